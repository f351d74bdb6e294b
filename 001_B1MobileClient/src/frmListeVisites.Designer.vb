<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListeVisites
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListeVisites))
        Me.lvVisites = New System.Windows.Forms.ListView()
        Me.ClgCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CardCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CardName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Recontact = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Type = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Sujet = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.NbPieces = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ProcRapp = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ProcVisite = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Synchro = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.bFermer = New System.Windows.Forms.Button()
        Me.bNouveau = New System.Windows.Forms.Button()
        Me.tabVisites = New System.Windows.Forms.TabControl()
        Me.TabAll = New System.Windows.Forms.TabPage()
        Me.TabThisWeek = New System.Windows.Forms.TabPage()
        Me.lvVisitesWeek = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.bSupprimer = New System.Windows.Forms.Button()
        Me.tabVisites.SuspendLayout()
        Me.TabAll.SuspendLayout()
        Me.TabThisWeek.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvVisites
        '
        Me.lvVisites.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ClgCode, Me.CardCode, Me.CardName, Me.Recontact, Me.Type, Me.Sujet, Me.NbPieces, Me.ProcRapp, Me.ProcVisite, Me.Synchro})
        resources.ApplyResources(Me.lvVisites, "lvVisites")
        Me.lvVisites.FullRowSelect = True
        Me.lvVisites.GridLines = True
        Me.lvVisites.MultiSelect = False
        Me.lvVisites.Name = "lvVisites"
        Me.lvVisites.UseCompatibleStateImageBehavior = False
        Me.lvVisites.View = System.Windows.Forms.View.Details
        '
        'ClgCode
        '
        resources.ApplyResources(Me.ClgCode, "ClgCode")
        '
        'CardCode
        '
        resources.ApplyResources(Me.CardCode, "CardCode")
        '
        'CardName
        '
        resources.ApplyResources(Me.CardName, "CardName")
        '
        'Recontact
        '
        resources.ApplyResources(Me.Recontact, "Recontact")
        '
        'Type
        '
        resources.ApplyResources(Me.Type, "Type")
        '
        'Sujet
        '
        resources.ApplyResources(Me.Sujet, "Sujet")
        '
        'NbPieces
        '
        resources.ApplyResources(Me.NbPieces, "NbPieces")
        '
        'ProcRapp
        '
        resources.ApplyResources(Me.ProcRapp, "ProcRapp")
        '
        'ProcVisite
        '
        resources.ApplyResources(Me.ProcVisite, "ProcVisite")
        '
        'Synchro
        '
        resources.ApplyResources(Me.Synchro, "Synchro")
        '
        'bFermer
        '
        resources.ApplyResources(Me.bFermer, "bFermer")
        Me.bFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bFermer.Name = "bFermer"
        Me.bFermer.UseVisualStyleBackColor = True
        '
        'bNouveau
        '
        resources.ApplyResources(Me.bNouveau, "bNouveau")
        Me.bNouveau.Name = "bNouveau"
        Me.bNouveau.UseVisualStyleBackColor = True
        '
        'tabVisites
        '
        Me.tabVisites.Controls.Add(Me.TabAll)
        Me.tabVisites.Controls.Add(Me.TabThisWeek)
        resources.ApplyResources(Me.tabVisites, "tabVisites")
        Me.tabVisites.Name = "tabVisites"
        Me.tabVisites.SelectedIndex = 0
        '
        'TabAll
        '
        Me.TabAll.Controls.Add(Me.lvVisites)
        resources.ApplyResources(Me.TabAll, "TabAll")
        Me.TabAll.Name = "TabAll"
        Me.TabAll.UseVisualStyleBackColor = True
        '
        'TabThisWeek
        '
        Me.TabThisWeek.Controls.Add(Me.lvVisitesWeek)
        resources.ApplyResources(Me.TabThisWeek, "TabThisWeek")
        Me.TabThisWeek.Name = "TabThisWeek"
        Me.TabThisWeek.UseVisualStyleBackColor = True
        '
        'lvVisitesWeek
        '
        Me.lvVisitesWeek.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10})
        resources.ApplyResources(Me.lvVisitesWeek, "lvVisitesWeek")
        Me.lvVisitesWeek.FullRowSelect = True
        Me.lvVisitesWeek.GridLines = True
        Me.lvVisitesWeek.MultiSelect = False
        Me.lvVisitesWeek.Name = "lvVisitesWeek"
        Me.lvVisitesWeek.UseCompatibleStateImageBehavior = False
        Me.lvVisitesWeek.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        resources.ApplyResources(Me.ColumnHeader1, "ColumnHeader1")
        '
        'ColumnHeader2
        '
        resources.ApplyResources(Me.ColumnHeader2, "ColumnHeader2")
        '
        'ColumnHeader3
        '
        resources.ApplyResources(Me.ColumnHeader3, "ColumnHeader3")
        '
        'ColumnHeader4
        '
        resources.ApplyResources(Me.ColumnHeader4, "ColumnHeader4")
        '
        'ColumnHeader5
        '
        resources.ApplyResources(Me.ColumnHeader5, "ColumnHeader5")
        '
        'ColumnHeader6
        '
        resources.ApplyResources(Me.ColumnHeader6, "ColumnHeader6")
        '
        'ColumnHeader7
        '
        resources.ApplyResources(Me.ColumnHeader7, "ColumnHeader7")
        '
        'ColumnHeader8
        '
        resources.ApplyResources(Me.ColumnHeader8, "ColumnHeader8")
        '
        'ColumnHeader9
        '
        resources.ApplyResources(Me.ColumnHeader9, "ColumnHeader9")
        '
        'ColumnHeader10
        '
        resources.ApplyResources(Me.ColumnHeader10, "ColumnHeader10")
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.bSupprimer, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.bNouveau, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.bFermer, 3, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'bSupprimer
        '
        resources.ApplyResources(Me.bSupprimer, "bSupprimer")
        Me.bSupprimer.Name = "bSupprimer"
        Me.bSupprimer.UseVisualStyleBackColor = True
        '
        'frmListeVisites
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.tabVisites)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmListeVisites"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.tabVisites.ResumeLayout(False)
        Me.TabAll.ResumeLayout(False)
        Me.TabThisWeek.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvVisites As ListView
    Friend WithEvents CardCode As ColumnHeader
    Friend WithEvents CardName As ColumnHeader
    Friend WithEvents bFermer As Button
    Friend WithEvents bNouveau As Button
    Friend WithEvents Recontact As ColumnHeader
    Friend WithEvents Type As ColumnHeader
    Friend WithEvents Sujet As ColumnHeader
    Friend WithEvents NbPieces As ColumnHeader
    Friend WithEvents ProcRapp As ColumnHeader
    Friend WithEvents ProcVisite As ColumnHeader
    Friend WithEvents ClgCode As ColumnHeader
    Friend WithEvents Synchro As ColumnHeader
    Friend WithEvents tabVisites As TabControl
    Friend WithEvents TabAll As TabPage
    Friend WithEvents TabThisWeek As TabPage
    Friend WithEvents lvVisitesWeek As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents ColumnHeader4 As ColumnHeader
    Friend WithEvents ColumnHeader5 As ColumnHeader
    Friend WithEvents ColumnHeader6 As ColumnHeader
    Friend WithEvents ColumnHeader7 As ColumnHeader
    Friend WithEvents ColumnHeader8 As ColumnHeader
    Friend WithEvents ColumnHeader9 As ColumnHeader
    Friend WithEvents ColumnHeader10 As ColumnHeader
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents bSupprimer As Button
End Class
