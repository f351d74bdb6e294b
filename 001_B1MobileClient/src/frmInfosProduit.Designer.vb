<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfosProduit
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInfosProduit))
        Me.lTitre = New System.Windows.Forms.Label()
        Me.LVListeDocs = New System.Windows.Forms.ListView()
        Me.DocEntry = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DocNum = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DocDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CardCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.CardName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Qte = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.bFermer = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lTitre
        '
        resources.ApplyResources(Me.lTitre, "lTitre")
        Me.lTitre.Name = "lTitre"
        '
        'LVListeDocs
        '
        Me.LVListeDocs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.DocEntry, Me.DocNum, Me.DocDate, Me.CardCode, Me.CardName, Me.Qte})
        resources.ApplyResources(Me.LVListeDocs, "LVListeDocs")
        Me.LVListeDocs.FullRowSelect = True
        Me.LVListeDocs.GridLines = True
        Me.LVListeDocs.MultiSelect = False
        Me.LVListeDocs.Name = "LVListeDocs"
        Me.LVListeDocs.UseCompatibleStateImageBehavior = False
        Me.LVListeDocs.View = System.Windows.Forms.View.Details
        '
        'DocEntry
        '
        Me.DocEntry.Tag = "DocEntry"
        resources.ApplyResources(Me.DocEntry, "DocEntry")
        '
        'DocNum
        '
        Me.DocNum.Tag = "DocNum"
        resources.ApplyResources(Me.DocNum, "DocNum")
        '
        'DocDate
        '
        Me.DocDate.Tag = "DocDate"
        resources.ApplyResources(Me.DocDate, "DocDate")
        '
        'CardCode
        '
        Me.CardCode.Tag = "CardCode"
        resources.ApplyResources(Me.CardCode, "CardCode")
        '
        'CardName
        '
        Me.CardName.Tag = "CardName"
        resources.ApplyResources(Me.CardName, "CardName")
        '
        'Qte
        '
        Me.Qte.Tag = "Qte"
        resources.ApplyResources(Me.Qte, "Qte")
        '
        'bFermer
        '
        resources.ApplyResources(Me.bFermer, "bFermer")
        Me.bFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bFermer.Name = "bFermer"
        Me.bFermer.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.bFermer, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'frmInfosProduit
        '
        Me.AcceptButton = Me.bFermer
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.bFermer
        Me.Controls.Add(Me.LVListeDocs)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.lTitre)
        Me.Name = "frmInfosProduit"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lTitre As System.Windows.Forms.Label
    Friend WithEvents LVListeDocs As System.Windows.Forms.ListView
    Friend WithEvents CardCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents CardName As System.Windows.Forms.ColumnHeader
    Friend WithEvents DocNum As System.Windows.Forms.ColumnHeader
    Friend WithEvents Qte As System.Windows.Forms.ColumnHeader
    Friend WithEvents DocDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents DocEntry As System.Windows.Forms.ColumnHeader
    Friend WithEvents bFermer As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
