<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelArticle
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
        Me.lNbArticles = New System.Windows.Forms.Label()
        Me.lvArticles = New System.Windows.Forms.ListView()
        Me.colItemCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colItemName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pDerniersAjouts = New System.Windows.Forms.Panel()
        Me.lbDerniersAjouts = New System.Windows.Forms.ListBox()
        Me.lDerniersAjouts = New System.Windows.Forms.Label()
        Me.pArticle = New System.Windows.Forms.Panel()
        Me.lArticle = New System.Windows.Forms.Label()
        Me.lPrix = New System.Windows.Forms.Label()
        Me.lPrixValeur = New System.Windows.Forms.Label()
        Me.lQte = New System.Windows.Forms.Label()
        Me.tQte = New System.Windows.Forms.NumericUpDown()
        Me.lCalibre = New System.Windows.Forms.Label()
        Me.bCalibreNon = New System.Windows.Forms.Button()
        Me.bCalibreOui = New System.Windows.Forms.Button()
        Me.lEtui = New System.Windows.Forms.Label()
        Me.bEtuiNon = New System.Windows.Forms.Button()
        Me.bEtuiOui = New System.Windows.Forms.Button()
        Me.lGratuit = New System.Windows.Forms.Label()
        Me.bGratuitNon = New System.Windows.Forms.Button()
        Me.bGratuitOui = New System.Windows.Forms.Button()
        Me.lUP = New System.Windows.Forms.Label()
        Me.bUPNon = New System.Windows.Forms.Button()
        Me.bUPOui = New System.Windows.Forms.Button()
        Me.lStock = New System.Windows.Forms.Label()
        Me.FeuRouge = New System.Windows.Forms.PictureBox()
        Me.FeuJaune = New System.Windows.Forms.PictureBox()
        Me.FeuVert = New System.Windows.Forms.PictureBox()
        Me.lStockInfo = New System.Windows.Forms.Label()
        Me.bInfosProduit = New System.Windows.Forms.Button()
        Me.bValider = New System.Windows.Forms.Button()
        Me.bFermer = New System.Windows.Forms.Button()
        Me.pRecherche.SuspendLayout()
        Me.pDerniersAjouts.SuspendLayout()
        Me.pArticle.SuspendLayout()
        CType(Me.tQte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FeuRouge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FeuJaune, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FeuVert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pRecherche
        '
        Me.pRecherche.Controls.Add(Me.lRecherche)
        Me.pRecherche.Controls.Add(Me.tRecherche)
        Me.pRecherche.Controls.Add(Me.lNbArticles)
        Me.pRecherche.Dock = System.Windows.Forms.DockStyle.Top
        Me.pRecherche.Location = New System.Drawing.Point(0, 0)
        Me.pRecherche.Size = New System.Drawing.Size(860, 36)
        Me.pRecherche.TabIndex = 0
        Me.pRecherche.Name = "pRecherche"
        '
        'lRecherche
        '
        Me.lRecherche.AutoSize = True
        Me.lRecherche.Location = New System.Drawing.Point(8, 11)
        Me.lRecherche.Size = New System.Drawing.Size(180, 13)
        Me.lRecherche.TabIndex = 0
        Me.lRecherche.Text = "Rechercher (code ou désignation) :"
        Me.lRecherche.Name = "lRecherche"
        '
        'tRecherche
        '
        Me.tRecherche.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tRecherche.Location = New System.Drawing.Point(200, 8)
        Me.tRecherche.Size = New System.Drawing.Size(530, 20)
        Me.tRecherche.TabIndex = 1
        Me.tRecherche.Name = "tRecherche"
        '
        'lNbArticles
        '
        Me.lNbArticles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lNbArticles.Location = New System.Drawing.Point(736, 11)
        Me.lNbArticles.Size = New System.Drawing.Size(116, 13)
        Me.lNbArticles.TabIndex = 2
        Me.lNbArticles.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lNbArticles.Name = "lNbArticles"
        '
        'lvArticles
        '
        Me.lvArticles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colItemCode, Me.colItemName})
        Me.lvArticles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvArticles.FullRowSelect = True
        Me.lvArticles.GridLines = True
        Me.lvArticles.HideSelection = False
        Me.lvArticles.Location = New System.Drawing.Point(0, 36)
        Me.lvArticles.MultiSelect = False
        Me.lvArticles.Size = New System.Drawing.Size(660, 350)
        Me.lvArticles.TabIndex = 1
        Me.lvArticles.UseCompatibleStateImageBehavior = False
        Me.lvArticles.View = System.Windows.Forms.View.Details
        Me.lvArticles.Name = "lvArticles"
        '
        'colItemCode
        '
        Me.colItemCode.Tag = "ItemCode"
        Me.colItemCode.Text = "Code"
        Me.colItemCode.Width = 150
        '
        'colItemName
        '
        Me.colItemName.Tag = "ItemName"
        Me.colItemName.Text = "Désignation"
        Me.colItemName.Width = 450
        '
        'pDerniersAjouts
        '
        Me.pDerniersAjouts.Controls.Add(Me.lbDerniersAjouts)
        Me.pDerniersAjouts.Controls.Add(Me.lDerniersAjouts)
        Me.pDerniersAjouts.Dock = System.Windows.Forms.DockStyle.Right
        Me.pDerniersAjouts.Location = New System.Drawing.Point(660, 36)
        Me.pDerniersAjouts.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.pDerniersAjouts.Size = New System.Drawing.Size(200, 350)
        Me.pDerniersAjouts.TabIndex = 3
        Me.pDerniersAjouts.Name = "pDerniersAjouts"
        '
        'lbDerniersAjouts
        '
        Me.lbDerniersAjouts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbDerniersAjouts.IntegralHeight = False
        Me.lbDerniersAjouts.Location = New System.Drawing.Point(4, 20)
        Me.lbDerniersAjouts.Size = New System.Drawing.Size(192, 330)
        Me.lbDerniersAjouts.TabIndex = 1
        Me.lbDerniersAjouts.Name = "lbDerniersAjouts"
        '
        'lDerniersAjouts
        '
        Me.lDerniersAjouts.Dock = System.Windows.Forms.DockStyle.Top
        Me.lDerniersAjouts.Location = New System.Drawing.Point(4, 0)
        Me.lDerniersAjouts.Size = New System.Drawing.Size(192, 20)
        Me.lDerniersAjouts.TabIndex = 0
        Me.lDerniersAjouts.Text = "Derniers ajouts :"
        Me.lDerniersAjouts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lDerniersAjouts.Name = "lDerniersAjouts"
        '
        'pArticle
        '
        Me.pArticle.Controls.Add(Me.lArticle)
        Me.pArticle.Controls.Add(Me.lPrix)
        Me.pArticle.Controls.Add(Me.lPrixValeur)
        Me.pArticle.Controls.Add(Me.lQte)
        Me.pArticle.Controls.Add(Me.tQte)
        Me.pArticle.Controls.Add(Me.lCalibre)
        Me.pArticle.Controls.Add(Me.bCalibreNon)
        Me.pArticle.Controls.Add(Me.bCalibreOui)
        Me.pArticle.Controls.Add(Me.lEtui)
        Me.pArticle.Controls.Add(Me.bEtuiNon)
        Me.pArticle.Controls.Add(Me.bEtuiOui)
        Me.pArticle.Controls.Add(Me.lGratuit)
        Me.pArticle.Controls.Add(Me.bGratuitNon)
        Me.pArticle.Controls.Add(Me.bGratuitOui)
        Me.pArticle.Controls.Add(Me.lUP)
        Me.pArticle.Controls.Add(Me.bUPNon)
        Me.pArticle.Controls.Add(Me.bUPOui)
        Me.pArticle.Controls.Add(Me.lStock)
        Me.pArticle.Controls.Add(Me.FeuRouge)
        Me.pArticle.Controls.Add(Me.FeuJaune)
        Me.pArticle.Controls.Add(Me.FeuVert)
        Me.pArticle.Controls.Add(Me.lStockInfo)
        Me.pArticle.Controls.Add(Me.bInfosProduit)
        Me.pArticle.Controls.Add(Me.bValider)
        Me.pArticle.Controls.Add(Me.bFermer)
        Me.pArticle.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pArticle.Location = New System.Drawing.Point(0, 386)
        Me.pArticle.Size = New System.Drawing.Size(860, 174)
        Me.pArticle.TabIndex = 2
        Me.pArticle.Name = "pArticle"
        '
        'lArticle
        '
        Me.lArticle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lArticle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lArticle.Location = New System.Drawing.Point(8, 8)
        Me.lArticle.Size = New System.Drawing.Size(670, 20)
        Me.lArticle.TabIndex = 0
        Me.lArticle.Name = "lArticle"
        '
        'lPrix
        '
        Me.lPrix.AutoSize = True
        Me.lPrix.Location = New System.Drawing.Point(8, 40)
        Me.lPrix.Size = New System.Drawing.Size(33, 13)
        Me.lPrix.TabIndex = 1
        Me.lPrix.Text = "Prix :"
        Me.lPrix.Name = "lPrix"
        '
        'lPrixValeur
        '
        Me.lPrixValeur.Location = New System.Drawing.Point(90, 40)
        Me.lPrixValeur.Size = New System.Drawing.Size(420, 13)
        Me.lPrixValeur.TabIndex = 2
        Me.lPrixValeur.Name = "lPrixValeur"
        '
        'lQte
        '
        Me.lQte.AutoSize = True
        Me.lQte.Location = New System.Drawing.Point(520, 40)
        Me.lQte.Size = New System.Drawing.Size(53, 13)
        Me.lQte.TabIndex = 3
        Me.lQte.Text = "Quantité :"
        Me.lQte.Name = "lQte"
        '
        'tQte
        '
        Me.tQte.Location = New System.Drawing.Point(590, 37)
        Me.tQte.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.tQte.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.tQte.Size = New System.Drawing.Size(80, 20)
        Me.tQte.TabIndex = 4
        Me.tQte.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.tQte.Name = "tQte"
        '
        'lCalibre
        '
        Me.lCalibre.AutoSize = True
        Me.lCalibre.Location = New System.Drawing.Point(8, 74)
        Me.lCalibre.Size = New System.Drawing.Size(50, 13)
        Me.lCalibre.TabIndex = 5
        Me.lCalibre.Text = "Calibre :"
        Me.lCalibre.Name = "lCalibre"
        '
        'bCalibreNon
        '
        Me.bCalibreNon.Location = New System.Drawing.Point(90, 68)
        Me.bCalibreNon.Size = New System.Drawing.Size(50, 26)
        Me.bCalibreNon.TabIndex = 6
        Me.bCalibreNon.Text = "Non"
        Me.bCalibreNon.UseVisualStyleBackColor = False
        Me.bCalibreNon.Name = "bCalibreNon"
        '
        'bCalibreOui
        '
        Me.bCalibreOui.Location = New System.Drawing.Point(142, 68)
        Me.bCalibreOui.Size = New System.Drawing.Size(50, 26)
        Me.bCalibreOui.TabIndex = 7
        Me.bCalibreOui.Text = "Oui"
        Me.bCalibreOui.UseVisualStyleBackColor = False
        Me.bCalibreOui.Name = "bCalibreOui"
        '
        'lEtui
        '
        Me.lEtui.AutoSize = True
        Me.lEtui.Location = New System.Drawing.Point(220, 74)
        Me.lEtui.Size = New System.Drawing.Size(50, 13)
        Me.lEtui.TabIndex = 8
        Me.lEtui.Text = "Étui :"
        Me.lEtui.Name = "lEtui"
        '
        'bEtuiNon
        '
        Me.bEtuiNon.Location = New System.Drawing.Point(302, 68)
        Me.bEtuiNon.Size = New System.Drawing.Size(50, 26)
        Me.bEtuiNon.TabIndex = 9
        Me.bEtuiNon.Text = "Non"
        Me.bEtuiNon.UseVisualStyleBackColor = False
        Me.bEtuiNon.Name = "bEtuiNon"
        '
        'bEtuiOui
        '
        Me.bEtuiOui.Location = New System.Drawing.Point(354, 68)
        Me.bEtuiOui.Size = New System.Drawing.Size(50, 26)
        Me.bEtuiOui.TabIndex = 10
        Me.bEtuiOui.Text = "Oui"
        Me.bEtuiOui.UseVisualStyleBackColor = False
        Me.bEtuiOui.Name = "bEtuiOui"
        '
        'lGratuit
        '
        Me.lGratuit.AutoSize = True
        Me.lGratuit.Location = New System.Drawing.Point(8, 106)
        Me.lGratuit.Size = New System.Drawing.Size(50, 13)
        Me.lGratuit.TabIndex = 11
        Me.lGratuit.Text = "Gratuit :"
        Me.lGratuit.Name = "lGratuit"
        '
        'bGratuitNon
        '
        Me.bGratuitNon.Location = New System.Drawing.Point(90, 100)
        Me.bGratuitNon.Size = New System.Drawing.Size(50, 26)
        Me.bGratuitNon.TabIndex = 12
        Me.bGratuitNon.Text = "Non"
        Me.bGratuitNon.UseVisualStyleBackColor = False
        Me.bGratuitNon.Name = "bGratuitNon"
        '
        'bGratuitOui
        '
        Me.bGratuitOui.Location = New System.Drawing.Point(142, 100)
        Me.bGratuitOui.Size = New System.Drawing.Size(50, 26)
        Me.bGratuitOui.TabIndex = 13
        Me.bGratuitOui.Text = "Oui"
        Me.bGratuitOui.UseVisualStyleBackColor = False
        Me.bGratuitOui.Name = "bGratuitOui"
        '
        'lUP
        '
        Me.lUP.AutoSize = True
        Me.lUP.Location = New System.Drawing.Point(220, 106)
        Me.lUP.Size = New System.Drawing.Size(50, 13)
        Me.lUP.TabIndex = 14
        Me.lUP.Text = "UP :"
        Me.lUP.Name = "lUP"
        '
        'bUPNon
        '
        Me.bUPNon.Location = New System.Drawing.Point(302, 100)
        Me.bUPNon.Size = New System.Drawing.Size(50, 26)
        Me.bUPNon.TabIndex = 15
        Me.bUPNon.Text = "Non"
        Me.bUPNon.UseVisualStyleBackColor = False
        Me.bUPNon.Name = "bUPNon"
        '
        'bUPOui
        '
        Me.bUPOui.Location = New System.Drawing.Point(354, 100)
        Me.bUPOui.Size = New System.Drawing.Size(50, 26)
        Me.bUPOui.TabIndex = 16
        Me.bUPOui.Text = "Oui"
        Me.bUPOui.UseVisualStyleBackColor = False
        Me.bUPOui.Name = "bUPOui"
        '
        'lStock
        '
        Me.lStock.AutoSize = True
        Me.lStock.Location = New System.Drawing.Point(8, 140)
        Me.lStock.Size = New System.Drawing.Size(41, 13)
        Me.lStock.TabIndex = 17
        Me.lStock.Text = "Stock :"
        Me.lStock.Name = "lStock"
        '
        'FeuRouge
        '
        Me.FeuRouge.BackColor = System.Drawing.Color.DarkGray
        Me.FeuRouge.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FeuRouge.Location = New System.Drawing.Point(90, 138)
        Me.FeuRouge.Size = New System.Drawing.Size(16, 16)
        Me.FeuRouge.TabIndex = 18
        Me.FeuRouge.TabStop = False
        Me.FeuRouge.Name = "FeuRouge"
        '
        'FeuJaune
        '
        Me.FeuJaune.BackColor = System.Drawing.Color.DarkGray
        Me.FeuJaune.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FeuJaune.Location = New System.Drawing.Point(110, 138)
        Me.FeuJaune.Size = New System.Drawing.Size(16, 16)
        Me.FeuJaune.TabIndex = 19
        Me.FeuJaune.TabStop = False
        Me.FeuJaune.Name = "FeuJaune"
        '
        'FeuVert
        '
        Me.FeuVert.BackColor = System.Drawing.Color.DarkGray
        Me.FeuVert.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FeuVert.Location = New System.Drawing.Point(130, 138)
        Me.FeuVert.Size = New System.Drawing.Size(16, 16)
        Me.FeuVert.TabIndex = 20
        Me.FeuVert.TabStop = False
        Me.FeuVert.Name = "FeuVert"
        '
        'lStockInfo
        '
        Me.lStockInfo.Location = New System.Drawing.Point(156, 140)
        Me.lStockInfo.Size = New System.Drawing.Size(420, 13)
        Me.lStockInfo.TabIndex = 21
        Me.lStockInfo.Name = "lStockInfo"
        '
        'bInfosProduit
        '
        Me.bInfosProduit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bInfosProduit.Location = New System.Drawing.Point(692, 34)
        Me.bInfosProduit.Size = New System.Drawing.Size(160, 28)
        Me.bInfosProduit.TabIndex = 22
        Me.bInfosProduit.Text = "Commandes de l'article"
        Me.bInfosProduit.UseVisualStyleBackColor = True
        Me.bInfosProduit.Name = "bInfosProduit"
        '
        'bValider
        '
        Me.bValider.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bValider.Location = New System.Drawing.Point(692, 98)
        Me.bValider.Size = New System.Drawing.Size(160, 28)
        Me.bValider.TabIndex = 23
        Me.bValider.Text = "Valider"
        Me.bValider.UseVisualStyleBackColor = True
        Me.bValider.Name = "bValider"
        '
        'bFermer
        '
        Me.bFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bFermer.Location = New System.Drawing.Point(692, 134)
        Me.bFermer.Size = New System.Drawing.Size(160, 28)
        Me.bFermer.TabIndex = 24
        Me.bFermer.Text = "Annuler"
        Me.bFermer.UseVisualStyleBackColor = True
        Me.bFermer.Name = "bFermer"
        '
        'frmSelArticle
        '
        Me.AcceptButton = Me.bValider
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bFermer
        Me.ClientSize = New System.Drawing.Size(860, 560)
        Me.Controls.Add(Me.lvArticles)
        Me.Controls.Add(Me.pDerniersAjouts)
        Me.Controls.Add(Me.pArticle)
        Me.Controls.Add(Me.pRecherche)
        Me.MinimumSize = New System.Drawing.Size(760, 420)
        Me.Name = "frmSelArticle"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sélection d'articles"
        Me.pRecherche.ResumeLayout(False)
        Me.pRecherche.PerformLayout()
        Me.pDerniersAjouts.ResumeLayout(False)
        Me.pDerniersAjouts.PerformLayout()
        Me.pArticle.ResumeLayout(False)
        Me.pArticle.PerformLayout()
        CType(Me.tQte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FeuRouge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FeuJaune, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FeuVert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pRecherche As System.Windows.Forms.Panel
    Friend WithEvents lRecherche As System.Windows.Forms.Label
    Friend WithEvents tRecherche As System.Windows.Forms.TextBox
    Friend WithEvents lNbArticles As System.Windows.Forms.Label
    Friend WithEvents lvArticles As System.Windows.Forms.ListView
    Friend WithEvents colItemCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents colItemName As System.Windows.Forms.ColumnHeader
    Friend WithEvents pDerniersAjouts As System.Windows.Forms.Panel
    Friend WithEvents lbDerniersAjouts As System.Windows.Forms.ListBox
    Friend WithEvents lDerniersAjouts As System.Windows.Forms.Label
    Friend WithEvents pArticle As System.Windows.Forms.Panel
    Friend WithEvents lArticle As System.Windows.Forms.Label
    Friend WithEvents lPrix As System.Windows.Forms.Label
    Friend WithEvents lPrixValeur As System.Windows.Forms.Label
    Friend WithEvents lQte As System.Windows.Forms.Label
    Friend WithEvents tQte As System.Windows.Forms.NumericUpDown
    Friend WithEvents lCalibre As System.Windows.Forms.Label
    Friend WithEvents bCalibreNon As System.Windows.Forms.Button
    Friend WithEvents bCalibreOui As System.Windows.Forms.Button
    Friend WithEvents lEtui As System.Windows.Forms.Label
    Friend WithEvents bEtuiNon As System.Windows.Forms.Button
    Friend WithEvents bEtuiOui As System.Windows.Forms.Button
    Friend WithEvents lGratuit As System.Windows.Forms.Label
    Friend WithEvents bGratuitNon As System.Windows.Forms.Button
    Friend WithEvents bGratuitOui As System.Windows.Forms.Button
    Friend WithEvents lUP As System.Windows.Forms.Label
    Friend WithEvents bUPNon As System.Windows.Forms.Button
    Friend WithEvents bUPOui As System.Windows.Forms.Button
    Friend WithEvents lStock As System.Windows.Forms.Label
    Friend WithEvents FeuRouge As System.Windows.Forms.PictureBox
    Friend WithEvents FeuJaune As System.Windows.Forms.PictureBox
    Friend WithEvents FeuVert As System.Windows.Forms.PictureBox
    Friend WithEvents lStockInfo As System.Windows.Forms.Label
    Friend WithEvents bInfosProduit As System.Windows.Forms.Button
    Friend WithEvents bValider As System.Windows.Forms.Button
    Friend WithEvents bFermer As System.Windows.Forms.Button
End Class
