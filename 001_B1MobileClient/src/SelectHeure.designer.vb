<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectHeure
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Heure = New System.Windows.Forms.TextBox()
        Me.cbHeure = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'Heure
        '
        Me.Heure.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Heure.Location = New System.Drawing.Point(0, 0)
        Me.Heure.Name = "Heure"
        Me.Heure.Size = New System.Drawing.Size(38, 20)
        Me.Heure.TabIndex = 0
        '
        'cbHeure
        '
        Me.cbHeure.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbHeure.FormattingEnabled = True
        Me.cbHeure.Location = New System.Drawing.Point(-1, -1)
        Me.cbHeure.Name = "cbHeure"
        Me.cbHeure.Size = New System.Drawing.Size(57, 21)
        Me.cbHeure.TabIndex = 1
        '
        'SelectHeure
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.Controls.Add(Me.Heure)
        Me.Controls.Add(Me.cbHeure)
        Me.Name = "SelectHeure"
        Me.Size = New System.Drawing.Size(59, 23)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Heure As System.Windows.Forms.TextBox
    Friend WithEvents cbHeure As System.Windows.Forms.ComboBox

End Class
