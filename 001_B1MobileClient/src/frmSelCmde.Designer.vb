<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelCmde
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelCmde))
        Me.lvDocs = New System.Windows.Forms.ListView()
        Me.colNum = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colRef = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStatut = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colQteLivTotal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSync = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.bAnnuler = New System.Windows.Forms.Button()
        Me.bOk = New System.Windows.Forms.Button()
        Me.bConsult = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvDocs
        '
        resources.ApplyResources(Me.lvDocs, "lvDocs")
        Me.lvDocs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colNum, Me.colDate, Me.colRef, Me.colStatut, Me.colQteLivTotal, Me.colSync})
        Me.lvDocs.FullRowSelect = True
        Me.lvDocs.GridLines = True
        Me.lvDocs.MultiSelect = False
        Me.lvDocs.Name = "lvDocs"
        Me.lvDocs.UseCompatibleStateImageBehavior = False
        Me.lvDocs.View = System.Windows.Forms.View.Details
        '
        'colNum
        '
        Me.colNum.Tag = "cDocNum"
        resources.ApplyResources(Me.colNum, "colNum")
        '
        'colDate
        '
        Me.colDate.Tag = "cDocDate"
        resources.ApplyResources(Me.colDate, "colDate")
        '
        'colRef
        '
        Me.colRef.Tag = "NumAtCard"
        resources.ApplyResources(Me.colRef, "colRef")
        '
        'colStatut
        '
        Me.colStatut.Tag = "strDocStatus"
        resources.ApplyResources(Me.colStatut, "colStatut")
        '
        'colQteLivTotal
        '
        Me.colQteLivTotal.Tag = "QteLivTotal"
        resources.ApplyResources(Me.colQteLivTotal, "colQteLivTotal")
        '
        'colSync
        '
        Me.colSync.Tag = "Synchro"
        resources.ApplyResources(Me.colSync, "colSync")
        '
        'bAnnuler
        '
        resources.ApplyResources(Me.bAnnuler, "bAnnuler")
        Me.bAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bAnnuler.Name = "bAnnuler"
        Me.bAnnuler.UseVisualStyleBackColor = True
        '
        'bOk
        '
        resources.ApplyResources(Me.bOk, "bOk")
        Me.bOk.Name = "bOk"
        Me.bOk.UseVisualStyleBackColor = True
        '
        'bConsult
        '
        resources.ApplyResources(Me.bConsult, "bConsult")
        Me.bConsult.Name = "bConsult"
        Me.bConsult.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.bConsult, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.bAnnuler, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.bOk, 3, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'frmSelCmde
        '
        Me.AcceptButton = Me.bOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.bAnnuler
        Me.Controls.Add(Me.lvDocs)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmSelCmde"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvDocs As System.Windows.Forms.ListView
    Friend WithEvents bAnnuler As System.Windows.Forms.Button
    Friend WithEvents colDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRef As System.Windows.Forms.ColumnHeader
    Friend WithEvents bOk As System.Windows.Forms.Button
    Friend WithEvents colNum As System.Windows.Forms.ColumnHeader
    Friend WithEvents bConsult As System.Windows.Forms.Button
    Friend WithEvents colStatut As System.Windows.Forms.ColumnHeader
    Friend WithEvents colQteLivTotal As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSync As System.Windows.Forms.ColumnHeader
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
