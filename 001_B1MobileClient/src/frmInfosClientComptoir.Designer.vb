<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInfosClientComptoir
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInfosClientComptoir))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tEnseigne = New System.Windows.Forms.TextBox()
        Me.tGroupe = New System.Windows.Forms.TextBox()
        Me.tTel = New System.Windows.Forms.TextBox()
        Me.tFax = New System.Windows.Forms.TextBox()
        Me.tEMail = New System.Windows.Forms.TextBox()
        Me.tContact = New System.Windows.Forms.TextBox()
        Me.bValider = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'tEnseigne
        '
        resources.ApplyResources(Me.tEnseigne, "tEnseigne")
        Me.TableLayoutPanel1.SetColumnSpan(Me.tEnseigne, 2)
        Me.tEnseigne.Name = "tEnseigne"
        '
        'tGroupe
        '
        resources.ApplyResources(Me.tGroupe, "tGroupe")
        Me.TableLayoutPanel1.SetColumnSpan(Me.tGroupe, 2)
        Me.tGroupe.Name = "tGroupe"
        '
        'tTel
        '
        resources.ApplyResources(Me.tTel, "tTel")
        Me.TableLayoutPanel1.SetColumnSpan(Me.tTel, 2)
        Me.tTel.Name = "tTel"
        '
        'tFax
        '
        resources.ApplyResources(Me.tFax, "tFax")
        Me.TableLayoutPanel1.SetColumnSpan(Me.tFax, 2)
        Me.tFax.Name = "tFax"
        '
        'tEMail
        '
        resources.ApplyResources(Me.tEMail, "tEMail")
        Me.TableLayoutPanel1.SetColumnSpan(Me.tEMail, 2)
        Me.tEMail.Name = "tEMail"
        '
        'tContact
        '
        resources.ApplyResources(Me.tContact, "tContact")
        Me.TableLayoutPanel1.SetColumnSpan(Me.tContact, 2)
        Me.tContact.Name = "tContact"
        '
        'bValider
        '
        resources.ApplyResources(Me.bValider, "bValider")
        Me.bValider.Name = "bValider"
        Me.bValider.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label7, 2)
        Me.Label7.Name = "Label7"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.tContact, 2, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.bValider, 3, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.tEMail, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.tFax, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.tTel, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.tGroupe, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.tEnseigne, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 1, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'frmInfosClientComptoir
        '
        Me.AcceptButton = Me.bValider
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmInfosClientComptoir"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents tEnseigne As System.Windows.Forms.TextBox
    Friend WithEvents tGroupe As System.Windows.Forms.TextBox
    Friend WithEvents tTel As System.Windows.Forms.TextBox
    Friend WithEvents tFax As System.Windows.Forms.TextBox
    Friend WithEvents tEMail As System.Windows.Forms.TextBox
    Friend WithEvents tContact As System.Windows.Forms.TextBox
    Friend WithEvents bValider As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
