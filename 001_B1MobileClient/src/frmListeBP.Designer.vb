<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListeBP
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pRecherche = New System.Windows.Forms.Panel()
        Me.lRecherche = New System.Windows.Forms.Label()
        Me.tRecherche = New System.Windows.Forms.TextBox()
        Me.lNbClients = New System.Windows.Forms.Label()
        Me.LVClients = New System.Windows.Forms.ListView()
        Me.colCardCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCardName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colZipCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCity = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPhone = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colGroupe = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pBoutons = New System.Windows.Forms.Panel()
        Me.bOk = New System.Windows.Forms.Button()
        Me.bAnnuler = New System.Windows.Forms.Button()
        Me.pRecherche.SuspendLayout()
        Me.pBoutons.SuspendLayout()
        Me.SuspendLayout()
        '
        'pRecherche
        '
        Me.pRecherche.Controls.Add(Me.lRecherche)
        Me.pRecherche.Controls.Add(Me.tRecherche)
        Me.pRecherche.Controls.Add(Me.lNbClients)
        Me.pRecherche.Dock = System.Windows.Forms.DockStyle.Top
        Me.pRecherche.Location = New System.Drawing.Point(0, 0)
        Me.pRecherche.Name = "pRecherche"
        Me.pRecherche.Size = New System.Drawing.Size(684, 36)
        Me.pRecherche.TabIndex = 0
        '
        'lRecherche
        '
        Me.lRecherche.AutoSize = True
        Me.lRecherche.Location = New System.Drawing.Point(8, 11)
        Me.lRecherche.Name = "lRecherche"
        Me.lRecherche.Size = New System.Drawing.Size(150, 13)
        Me.lRecherche.TabIndex = 0
        Me.lRecherche.Text = "Rechercher (code ou nom) :"
        '
        'tRecherche
        '
        Me.tRecherche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tRecherche.Location = New System.Drawing.Point(172, 8)
        Me.tRecherche.Name = "tRecherche"
        Me.tRecherche.Size = New System.Drawing.Size(390, 20)
        Me.tRecherche.TabIndex = 1
        '
        'lNbClients
        '
        Me.lNbClients.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lNbClients.Location = New System.Drawing.Point(568, 11)
        Me.lNbClients.Name = "lNbClients"
        Me.lNbClients.Size = New System.Drawing.Size(108, 13)
        Me.lNbClients.TabIndex = 2
        Me.lNbClients.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LVClients
        '
        Me.LVClients.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCardCode, Me.colCardName, Me.colZipCode, Me.colCity, Me.colPhone, Me.colGroupe})
        Me.LVClients.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LVClients.FullRowSelect = True
        Me.LVClients.GridLines = True
        Me.LVClients.HideSelection = False
        Me.LVClients.Location = New System.Drawing.Point(0, 36)
        Me.LVClients.MultiSelect = False
        Me.LVClients.Name = "LVClients"
        Me.LVClients.Size = New System.Drawing.Size(684, 345)
        Me.LVClients.TabIndex = 1
        Me.LVClients.UseCompatibleStateImageBehavior = False
        Me.LVClients.View = System.Windows.Forms.View.Details
        '
        'colCardCode
        '
        Me.colCardCode.Tag = "CardCode"
        Me.colCardCode.Text = "Code"
        Me.colCardCode.Width = 90
        '
        'colCardName
        '
        Me.colCardName.Tag = "CardName"
        Me.colCardName.Text = "Nom"
        Me.colCardName.Width = 210
        '
        'colZipCode
        '
        Me.colZipCode.Tag = "MailZipCod"
        Me.colZipCode.Text = "CP"
        Me.colZipCode.Width = 60
        '
        'colCity
        '
        Me.colCity.Tag = "MailCity"
        Me.colCity.Text = "Ville"
        Me.colCity.Width = 130
        '
        'colPhone
        '
        Me.colPhone.Tag = "Phone1"
        Me.colPhone.Text = "Téléphone"
        Me.colPhone.Width = 95
        '
        'colGroupe
        '
        Me.colGroupe.Tag = "GroupName"
        Me.colGroupe.Text = "Groupe"
        Me.colGroupe.Width = 90
        '
        'pBoutons
        '
        Me.pBoutons.Controls.Add(Me.bOk)
        Me.pBoutons.Controls.Add(Me.bAnnuler)
        Me.pBoutons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pBoutons.Location = New System.Drawing.Point(0, 381)
        Me.pBoutons.Name = "pBoutons"
        Me.pBoutons.Size = New System.Drawing.Size(684, 40)
        Me.pBoutons.TabIndex = 2
        '
        'bOk
        '
        Me.bOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bOk.Location = New System.Drawing.Point(452, 7)
        Me.bOk.Name = "bOk"
        Me.bOk.Size = New System.Drawing.Size(110, 26)
        Me.bOk.TabIndex = 0
        Me.bOk.Text = "Ouvrir la fiche"
        Me.bOk.UseVisualStyleBackColor = True
        '
        'bAnnuler
        '
        Me.bAnnuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bAnnuler.Location = New System.Drawing.Point(568, 7)
        Me.bAnnuler.Name = "bAnnuler"
        Me.bAnnuler.Size = New System.Drawing.Size(108, 26)
        Me.bAnnuler.TabIndex = 1
        Me.bAnnuler.Text = "Fermer"
        Me.bAnnuler.UseVisualStyleBackColor = True
        '
        'frmListeBP
        '
        Me.AcceptButton = Me.bOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bAnnuler
        Me.ClientSize = New System.Drawing.Size(684, 421)
        Me.Controls.Add(Me.LVClients)
        Me.Controls.Add(Me.pBoutons)
        Me.Controls.Add(Me.pRecherche)
        Me.MinimumSize = New System.Drawing.Size(480, 300)
        Me.Name = "frmListeBP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Liste des clients"
        Me.pRecherche.ResumeLayout(False)
        Me.pRecherche.PerformLayout()
        Me.pBoutons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pRecherche As System.Windows.Forms.Panel
    Friend WithEvents lRecherche As System.Windows.Forms.Label
    Friend WithEvents tRecherche As System.Windows.Forms.TextBox
    Friend WithEvents lNbClients As System.Windows.Forms.Label
    Friend WithEvents LVClients As System.Windows.Forms.ListView
    Friend WithEvents colCardCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCardName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colZipCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCity As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPhone As System.Windows.Forms.ColumnHeader
    Friend WithEvents colGroupe As System.Windows.Forms.ColumnHeader
    Friend WithEvents pBoutons As System.Windows.Forms.Panel
    Friend WithEvents bOk As System.Windows.Forms.Button
    Friend WithEvents bAnnuler As System.Windows.Forms.Button
End Class
