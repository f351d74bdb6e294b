<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlanifParams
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cPlanifUneFois_Date = New System.Windows.Forms.DateTimePicker()
        Me.lDays = New System.Windows.Forms.Label()
        Me.cPlanifName = New System.Windows.Forms.ComboBox()
        Me.lPlanif = New System.Windows.Forms.Label()
        Me.tLastExec = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cInterval = New System.Windows.Forms.ComboBox()
        Me.lInterval = New System.Windows.Forms.Label()
        Me.crExecPlanif = New System.Windows.Forms.RadioButton()
        Me.crExecRegul = New System.Windows.Forms.RadioButton()
        Me.tFreqScan = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lWeekDays = New System.Windows.Forms.CheckedListBox()
        Me.lHoraires = New System.Windows.Forms.DataGridView()
        Me.DebH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FinH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tPlanifDays = New System.Windows.Forms.TextBox()
        Me.chDefineRegulAv = New System.Windows.Forms.CheckBox()
        Me.lHeures = New System.Windows.Forms.Label()
        Me.bValider = New System.Windows.Forms.Button()
        Me.bAnnuler = New System.Windows.Forms.Button()
        Me.ldescDays = New System.Windows.Forms.Label()
        CType(Me.lHoraires, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cPlanifUneFois_Date
        '
        Me.cPlanifUneFois_Date.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.cPlanifUneFois_Date.Location = New System.Drawing.Point(142, 187)
        Me.cPlanifUneFois_Date.Name = "cPlanifUneFois_Date"
        Me.cPlanifUneFois_Date.Size = New System.Drawing.Size(240, 20)
        Me.cPlanifUneFois_Date.TabIndex = 90
        Me.cPlanifUneFois_Date.Visible = False
        '
        'lDays
        '
        Me.lDays.AutoSize = True
        Me.lDays.Location = New System.Drawing.Point(35, 190)
        Me.lDays.Name = "lDays"
        Me.lDays.Size = New System.Drawing.Size(47, 13)
        Me.lDays.TabIndex = 86
        Me.lDays.Text = "Jour(s) : "
        '
        'cPlanifName
        '
        Me.cPlanifName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cPlanifName.FormattingEnabled = True
        Me.cPlanifName.Items.AddRange(New Object() {"une fois", "chaque jour", "chaque semaine", "chaque mois"})
        Me.cPlanifName.Location = New System.Drawing.Point(142, 64)
        Me.cPlanifName.Name = "cPlanifName"
        Me.cPlanifName.Size = New System.Drawing.Size(240, 21)
        Me.cPlanifName.TabIndex = 85
        Me.cPlanifName.Visible = False
        '
        'lPlanif
        '
        Me.lPlanif.AutoSize = True
        Me.lPlanif.Location = New System.Drawing.Point(35, 67)
        Me.lPlanif.Name = "lPlanif"
        Me.lPlanif.Size = New System.Drawing.Size(73, 13)
        Me.lPlanif.TabIndex = 84
        Me.lPlanif.Text = "Planification : "
        Me.lPlanif.Visible = False
        '
        'tLastExec
        '
        Me.tLastExec.Location = New System.Drawing.Point(143, 257)
        Me.tLastExec.Name = "tLastExec"
        Me.tLastExec.ReadOnly = True
        Me.tLastExec.Size = New System.Drawing.Size(269, 20)
        Me.tLastExec.TabIndex = 78
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(26, 260)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(102, 13)
        Me.Label15.TabIndex = 79
        Me.Label15.Text = "Dernière exécution :"
        '
        'cInterval
        '
        Me.cInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cInterval.FormattingEnabled = True
        Me.cInterval.Items.AddRange(New Object() {"secondes", "minutes", "heures"})
        Me.cInterval.Location = New System.Drawing.Point(180, 64)
        Me.cInterval.Name = "cInterval"
        Me.cInterval.Size = New System.Drawing.Size(74, 21)
        Me.cInterval.TabIndex = 83
        '
        'lInterval
        '
        Me.lInterval.AutoSize = True
        Me.lInterval.Location = New System.Drawing.Point(35, 67)
        Me.lInterval.Name = "lInterval"
        Me.lInterval.Size = New System.Drawing.Size(48, 13)
        Me.lInterval.TabIndex = 82
        Me.lInterval.Text = "Intervale"
        '
        'crExecPlanif
        '
        Me.crExecPlanif.AutoSize = True
        Me.crExecPlanif.Location = New System.Drawing.Point(193, 35)
        Me.crExecPlanif.Name = "crExecPlanif"
        Me.crExecPlanif.Size = New System.Drawing.Size(90, 17)
        Me.crExecPlanif.TabIndex = 81
        Me.crExecPlanif.Text = "à heures fixes"
        Me.crExecPlanif.UseVisualStyleBackColor = True
        '
        'crExecRegul
        '
        Me.crExecRegul.AutoSize = True
        Me.crExecRegul.Checked = True
        Me.crExecRegul.Location = New System.Drawing.Point(193, 12)
        Me.crExecRegul.Name = "crExecRegul"
        Me.crExecRegul.Size = New System.Drawing.Size(121, 17)
        Me.crExecRegul.TabIndex = 80
        Me.crExecRegul.TabStop = True
        Me.crExecRegul.Text = "à intervales réguliers"
        Me.crExecRegul.UseVisualStyleBackColor = True
        '
        'tFreqScan
        '
        Me.tFreqScan.Location = New System.Drawing.Point(142, 65)
        Me.tFreqScan.Mask = "99"
        Me.tFreqScan.Name = "tFreqScan"
        Me.tFreqScan.Size = New System.Drawing.Size(32, 20)
        Me.tFreqScan.TabIndex = 77
        Me.tFreqScan.Text = "10"
        Me.tFreqScan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(66, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 13)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "Type de planification "
        '
        'lWeekDays
        '
        Me.lWeekDays.CheckOnClick = True
        Me.lWeekDays.FormattingEnabled = True
        Me.lWeekDays.Items.AddRange(New Object() {"Lundi", "Mardi", "Mercredi", "Jeudi", "Vendredi", "Samedi", "Dimanche"})
        Me.lWeekDays.Location = New System.Drawing.Point(142, 187)
        Me.lWeekDays.MultiColumn = True
        Me.lWeekDays.Name = "lWeekDays"
        Me.lWeekDays.Size = New System.Drawing.Size(269, 64)
        Me.lWeekDays.TabIndex = 93
        '
        'lHoraires
        '
        Me.lHoraires.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.lHoraires.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DebH, Me.FinH})
        Me.lHoraires.Location = New System.Drawing.Point(142, 91)
        Me.lHoraires.Name = "lHoraires"
        Me.lHoraires.Size = New System.Drawing.Size(269, 90)
        Me.lHoraires.TabIndex = 94
        Me.lHoraires.Visible = False
        '
        'DebH
        '
        DataGridViewCellStyle1.Format = "t"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.DebH.DefaultCellStyle = DataGridViewCellStyle1
        Me.DebH.HeaderText = "Heure début"
        Me.DebH.Name = "DebH"
        '
        'FinH
        '
        DataGridViewCellStyle2.Format = "t"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.FinH.DefaultCellStyle = DataGridViewCellStyle2
        Me.FinH.HeaderText = "Heure fin"
        Me.FinH.Name = "FinH"
        '
        'tPlanifDays
        '
        Me.tPlanifDays.Location = New System.Drawing.Point(143, 187)
        Me.tPlanifDays.Name = "tPlanifDays"
        Me.tPlanifDays.Size = New System.Drawing.Size(240, 20)
        Me.tPlanifDays.TabIndex = 95
        Me.tPlanifDays.Visible = False
        '
        'chDefineRegulAv
        '
        Me.chDefineRegulAv.AutoSize = True
        Me.chDefineRegulAv.Location = New System.Drawing.Point(260, 66)
        Me.chDefineRegulAv.Name = "chDefineRegulAv"
        Me.chDefineRegulAv.Size = New System.Drawing.Size(123, 17)
        Me.chDefineRegulAv.TabIndex = 96
        Me.chDefineRegulAv.Text = "Paramètres avancés"
        Me.chDefineRegulAv.UseVisualStyleBackColor = True
        '
        'lHeures
        '
        Me.lHeures.AutoSize = True
        Me.lHeures.Location = New System.Drawing.Point(35, 91)
        Me.lHeures.Name = "lHeures"
        Me.lHeures.Size = New System.Drawing.Size(56, 13)
        Me.lHeures.TabIndex = 97
        Me.lHeures.Text = "Heure(s) : "
        '
        'bValider
        '
        Me.bValider.Location = New System.Drawing.Point(165, 286)
        Me.bValider.Name = "bValider"
        Me.bValider.Size = New System.Drawing.Size(117, 27)
        Me.bValider.TabIndex = 98
        Me.bValider.Text = "&Valider"
        Me.bValider.UseVisualStyleBackColor = True
        '
        'bAnnuler
        '
        Me.bAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bAnnuler.Location = New System.Drawing.Point(294, 286)
        Me.bAnnuler.Name = "bAnnuler"
        Me.bAnnuler.Size = New System.Drawing.Size(117, 27)
        Me.bAnnuler.TabIndex = 99
        Me.bAnnuler.Text = "&Annuler"
        Me.bAnnuler.UseVisualStyleBackColor = True
        '
        'ldescDays
        '
        Me.ldescDays.AutoSize = True
        Me.ldescDays.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ldescDays.Location = New System.Drawing.Point(149, 210)
        Me.ldescDays.Name = "ldescDays"
        Me.ldescDays.Size = New System.Drawing.Size(192, 12)
        Me.ldescDays.TabIndex = 100
        Me.ldescDays.Text = "Saisir les jours (1-31) séparés par des virgules"
        Me.ldescDays.Visible = False
        '
        'frmPlanifParams
        '
        Me.AcceptButton = Me.bValider
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bAnnuler
        Me.ClientSize = New System.Drawing.Size(443, 334)
        Me.Controls.Add(Me.ldescDays)
        Me.Controls.Add(Me.bAnnuler)
        Me.Controls.Add(Me.bValider)
        Me.Controls.Add(Me.lHeures)
        Me.Controls.Add(Me.chDefineRegulAv)
        Me.Controls.Add(Me.tPlanifDays)
        Me.Controls.Add(Me.lHoraires)
        Me.Controls.Add(Me.lWeekDays)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cPlanifUneFois_Date)
        Me.Controls.Add(Me.lDays)
        Me.Controls.Add(Me.cPlanifName)
        Me.Controls.Add(Me.lPlanif)
        Me.Controls.Add(Me.tLastExec)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.cInterval)
        Me.Controls.Add(Me.lInterval)
        Me.Controls.Add(Me.crExecPlanif)
        Me.Controls.Add(Me.crExecRegul)
        Me.Controls.Add(Me.tFreqScan)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPlanifParams"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Définition de la planification "
        CType(Me.lHoraires, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cPlanifUneFois_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents lDays As System.Windows.Forms.Label
    Friend WithEvents cPlanifName As System.Windows.Forms.ComboBox
    Friend WithEvents lPlanif As System.Windows.Forms.Label
    Friend WithEvents tLastExec As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cInterval As System.Windows.Forms.ComboBox
    Friend WithEvents lInterval As System.Windows.Forms.Label
    Friend WithEvents crExecPlanif As System.Windows.Forms.RadioButton
    Friend WithEvents crExecRegul As System.Windows.Forms.RadioButton
    Friend WithEvents tFreqScan As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lWeekDays As System.Windows.Forms.CheckedListBox
    Friend WithEvents lHoraires As System.Windows.Forms.DataGridView
    Friend WithEvents DebH As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FinH As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tPlanifDays As System.Windows.Forms.TextBox
    Friend WithEvents chDefineRegulAv As System.Windows.Forms.CheckBox
    Friend WithEvents lHeures As System.Windows.Forms.Label
    Friend WithEvents bValider As System.Windows.Forms.Button
    Friend WithEvents bAnnuler As System.Windows.Forms.Button
    Friend WithEvents ldescDays As System.Windows.Forms.Label
End Class
