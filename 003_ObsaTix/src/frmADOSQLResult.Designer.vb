<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmADOSQLResult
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmADOSQLResult))
        Me.dgvSQLResult = New System.Windows.Forms.DataGridView()
        Me.bFermer = New System.Windows.Forms.Button()
        CType(Me.dgvSQLResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvSQLResult
        '
        Me.dgvSQLResult.AllowUserToAddRows = False
        Me.dgvSQLResult.AllowUserToDeleteRows = False
        Me.dgvSQLResult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvSQLResult.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSQLResult.Location = New System.Drawing.Point(12, 12)
        Me.dgvSQLResult.Name = "dgvSQLResult"
        Me.dgvSQLResult.ReadOnly = True
        Me.dgvSQLResult.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.LightGray
        Me.dgvSQLResult.Size = New System.Drawing.Size(539, 277)
        Me.dgvSQLResult.TabIndex = 0
        '
        'bFermer
        '
        Me.bFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bFermer.Location = New System.Drawing.Point(451, 295)
        Me.bFermer.Name = "bFermer"
        Me.bFermer.Size = New System.Drawing.Size(100, 24)
        Me.bFermer.TabIndex = 1
        Me.bFermer.Text = "&Fermer"
        Me.bFermer.UseVisualStyleBackColor = True
        '
        'frmADOSQLResult
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(563, 327)
        Me.Controls.Add(Me.bFermer)
        Me.Controls.Add(Me.dgvSQLResult)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmADOSQLResult"
        Me.Text = "Résultat de requête"
        CType(Me.dgvSQLResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvSQLResult As System.Windows.Forms.DataGridView
    Friend WithEvents bFermer As System.Windows.Forms.Button
End Class
