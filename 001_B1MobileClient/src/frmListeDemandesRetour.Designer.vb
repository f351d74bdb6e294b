<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmListeDemandesRetour
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListeDemandesRetour))
        Me.lvDemandes = New System.Windows.Forms.ListView()
        Me.ItemCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.DateDemande = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.bFermer = New System.Windows.Forms.Button()
        Me.bRenvoi = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvDemandes
        '
        resources.ApplyResources(Me.lvDemandes, "lvDemandes")
        Me.lvDemandes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ItemCode, Me.DateDemande})
        Me.lvDemandes.FullRowSelect = True
        Me.lvDemandes.GridLines = True
        Me.lvDemandes.MultiSelect = False
        Me.lvDemandes.Name = "lvDemandes"
        Me.lvDemandes.UseCompatibleStateImageBehavior = False
        Me.lvDemandes.View = System.Windows.Forms.View.Details
        '
        'ItemCode
        '
        resources.ApplyResources(Me.ItemCode, "ItemCode")
        '
        'DateDemande
        '
        resources.ApplyResources(Me.DateDemande, "DateDemande")
        '
        'bFermer
        '
        resources.ApplyResources(Me.bFermer, "bFermer")
        Me.bFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bFermer.Name = "bFermer"
        Me.bFermer.UseVisualStyleBackColor = True
        '
        'bRenvoi
        '
        resources.ApplyResources(Me.bRenvoi, "bRenvoi")
        Me.bRenvoi.Name = "bRenvoi"
        Me.bRenvoi.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.bRenvoi, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.bFermer, 3, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'frmListeDemandesRetour
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.lvDemandes)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmListeDemandesRetour"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lvDemandes As ListView
    Friend WithEvents ItemCode As ColumnHeader
    Friend WithEvents DateDemande As ColumnHeader
    Friend WithEvents bFermer As Button
    Friend WithEvents bRenvoi As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
