<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVisite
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVisite))
    Me.Label2 = New System.Windows.Forms.Label()
    Me.CntctType = New System.Windows.Forms.ComboBox()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.CntctCode = New System.Windows.Forms.ComboBox()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.CardCode = New System.Windows.Forms.TextBox()
    Me.CardName = New System.Windows.Forms.TextBox()
    Me.Recontact = New System.Windows.Forms.DateTimePicker()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.Notes = New System.Windows.Forms.TextBox()
    Me.bOk = New System.Windows.Forms.Button()
    Me.bAnnuler = New System.Windows.Forms.Button()
    Me.Details = New System.Windows.Forms.TextBox()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.U_IXVINOR_NbPieces = New System.Windows.Forms.TextBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me._dt_U_IXVINOR_ProcRapp = New System.Windows.Forms.DateTimePicker()
    Me.Label5 = New System.Windows.Forms.Label()
    Me._dt_U_IXVINOR_ProcVisite = New System.Windows.Forms.DateTimePicker()
    Me.bSelClient = New System.Windows.Forms.Button()
    Me.TabControl1 = New System.Windows.Forms.TabControl()
    Me.tabDetails = New System.Windows.Forms.TabPage()
    Me.PanelKS = New System.Windows.Forms.Panel()
    Me.CheckBoxAlerteDirco = New System.Windows.Forms.CheckBox()
    Me.lNotesADV = New System.Windows.Forms.Label()
    Me.lNotesDirCo = New System.Windows.Forms.Label()
    Me.lNotesSAV = New System.Windows.Forms.Label()
    Me.lNotesClients = New System.Windows.Forms.Label()
    Me.tbNotesSAV = New System.Windows.Forms.TextBox()
    Me.tbNotesADV = New System.Windows.Forms.TextBox()
    Me.tbNotesDirCo = New System.Windows.Forms.TextBox()
    Me.tbNotesClients = New System.Windows.Forms.TextBox()
    Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
    Me.tabQcm = New System.Windows.Forms.TabPage()
    Me.LvQcm = New System.Windows.Forms.ListView()
    Me.ItemCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.Question = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.n0 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.n1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.n2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.n3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.n4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
    Me.tabMemo = New System.Windows.Forms.TabPage()
    Me.tMemo = New System.Windows.Forms.TextBox()
    Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
    Me.lDestinataireMemo = New System.Windows.Forms.Label()
    Me.cMemoDestinataire = New System.Windows.Forms.ComboBox()
    Me.TextBox1 = New System.Windows.Forms.TextBox()
    Me.cTransmettre = New System.Windows.Forms.CheckBox()
    Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
    Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
    Me.strBeginTime = New B1MobileClient.ctrlHourSelect()
    Me.TabControl1.SuspendLayout()
    Me.tabDetails.SuspendLayout()
    Me.PanelKS.SuspendLayout()
    Me.TableLayoutPanel3.SuspendLayout()
    Me.tabQcm.SuspendLayout()
    Me.tabMemo.SuspendLayout()
    Me.TableLayoutPanel4.SuspendLayout()
    Me.TableLayoutPanel1.SuspendLayout()
    Me.TableLayoutPanel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'Label2
    '
    resources.ApplyResources(Me.Label2, "Label2")
    Me.TableLayoutPanel2.SetColumnSpan(Me.Label2, 2)
    Me.Label2.Name = "Label2"
    '
    'CntctType
    '
    Me.TableLayoutPanel2.SetColumnSpan(Me.CntctType, 3)
    resources.ApplyResources(Me.CntctType, "CntctType")
    Me.CntctType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.CntctType.FormattingEnabled = True
    Me.CntctType.Name = "CntctType"
    '
    'Label6
    '
    resources.ApplyResources(Me.Label6, "Label6")
    Me.Label6.Name = "Label6"
    '
    'CntctCode
    '
    Me.TableLayoutPanel2.SetColumnSpan(Me.CntctCode, 4)
    resources.ApplyResources(Me.CntctCode, "CntctCode")
    Me.CntctCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.CntctCode.FormattingEnabled = True
    Me.CntctCode.Name = "CntctCode"
    '
    'Label8
    '
    resources.ApplyResources(Me.Label8, "Label8")
    Me.Label8.Name = "Label8"
    '
    'CardCode
    '
    Me.TableLayoutPanel2.SetColumnSpan(Me.CardCode, 2)
    resources.ApplyResources(Me.CardCode, "CardCode")
    Me.CardCode.Name = "CardCode"
    '
    'CardName
    '
    Me.TableLayoutPanel2.SetColumnSpan(Me.CardName, 5)
    resources.ApplyResources(Me.CardName, "CardName")
    Me.CardName.Name = "CardName"
    Me.CardName.ReadOnly = True
    '
    'Recontact
    '
    resources.ApplyResources(Me.Recontact, "Recontact")
    Me.Recontact.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.Recontact.Name = "Recontact"
    '
    'Label11
    '
    resources.ApplyResources(Me.Label11, "Label11")
    Me.Label11.Name = "Label11"
    '
    'Notes
    '
    resources.ApplyResources(Me.Notes, "Notes")
    Me.Notes.Name = "Notes"
    '
    'bOk
    '
    resources.ApplyResources(Me.bOk, "bOk")
    Me.bOk.Name = "bOk"
    Me.bOk.UseVisualStyleBackColor = True
    '
    'bAnnuler
    '
    resources.ApplyResources(Me.bAnnuler, "bAnnuler")
    Me.bAnnuler.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.bAnnuler.Name = "bAnnuler"
    Me.bAnnuler.UseVisualStyleBackColor = True
    '
    'Details
    '
    Me.TableLayoutPanel2.SetColumnSpan(Me.Details, 8)
    resources.ApplyResources(Me.Details, "Details")
    Me.Details.Name = "Details"
    '
    'Label10
    '
    resources.ApplyResources(Me.Label10, "Label10")
    Me.Label10.Name = "Label10"
    '
    'Label3
    '
    resources.ApplyResources(Me.Label3, "Label3")
    Me.Label3.Name = "Label3"
    '
    'U_IXVINOR_NbPieces
    '
    resources.ApplyResources(Me.U_IXVINOR_NbPieces, "U_IXVINOR_NbPieces")
    Me.U_IXVINOR_NbPieces.Name = "U_IXVINOR_NbPieces"
    '
    'Label4
    '
    resources.ApplyResources(Me.Label4, "Label4")
    Me.Label4.Name = "Label4"
    '
    '_dt_U_IXVINOR_ProcRapp
    '
    resources.ApplyResources(Me._dt_U_IXVINOR_ProcRapp, "_dt_U_IXVINOR_ProcRapp")
    Me._dt_U_IXVINOR_ProcRapp.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me._dt_U_IXVINOR_ProcRapp.Name = "_dt_U_IXVINOR_ProcRapp"
    '
    'Label5
    '
    resources.ApplyResources(Me.Label5, "Label5")
    Me.Label5.Name = "Label5"
    '
    '_dt_U_IXVINOR_ProcVisite
    '
    resources.ApplyResources(Me._dt_U_IXVINOR_ProcVisite, "_dt_U_IXVINOR_ProcVisite")
    Me._dt_U_IXVINOR_ProcVisite.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me._dt_U_IXVINOR_ProcVisite.Name = "_dt_U_IXVINOR_ProcVisite"
    '
    'bSelClient
    '
    Me.bSelClient.BackgroundImage = Global.B1MobileClient.B1MTranslate.Resources.Resources.search
    resources.ApplyResources(Me.bSelClient, "bSelClient")
    Me.bSelClient.Name = "bSelClient"
    Me.bSelClient.UseVisualStyleBackColor = True
    '
    'TabControl1
    '
    Me.TabControl1.Controls.Add(Me.tabDetails)
    Me.TabControl1.Controls.Add(Me.tabQcm)
    Me.TabControl1.Controls.Add(Me.tabMemo)
    resources.ApplyResources(Me.TabControl1, "TabControl1")
    Me.TabControl1.Name = "TabControl1"
    Me.TabControl1.SelectedIndex = 0
    '
    'tabDetails
    '
    Me.tabDetails.Controls.Add(Me.PanelKS)
    Me.tabDetails.Controls.Add(Me.TableLayoutPanel3)
    resources.ApplyResources(Me.tabDetails, "tabDetails")
    Me.tabDetails.Name = "tabDetails"
    Me.tabDetails.UseVisualStyleBackColor = True
    '
    'PanelKS
    '
    Me.PanelKS.Controls.Add(Me.CheckBoxAlerteDirco)
    Me.PanelKS.Controls.Add(Me.lNotesADV)
    Me.PanelKS.Controls.Add(Me.lNotesDirCo)
    Me.PanelKS.Controls.Add(Me.lNotesSAV)
    Me.PanelKS.Controls.Add(Me.lNotesClients)
    Me.PanelKS.Controls.Add(Me.tbNotesSAV)
    Me.PanelKS.Controls.Add(Me.tbNotesADV)
    Me.PanelKS.Controls.Add(Me.tbNotesDirCo)
    Me.PanelKS.Controls.Add(Me.tbNotesClients)
    resources.ApplyResources(Me.PanelKS, "PanelKS")
    Me.PanelKS.Name = "PanelKS"
    '
    'CheckBoxAlerteDirco
    '
    resources.ApplyResources(Me.CheckBoxAlerteDirco, "CheckBoxAlerteDirco")
    Me.CheckBoxAlerteDirco.Name = "CheckBoxAlerteDirco"
    Me.CheckBoxAlerteDirco.UseVisualStyleBackColor = True
    '
    'lNotesADV
    '
    resources.ApplyResources(Me.lNotesADV, "lNotesADV")
    Me.lNotesADV.Name = "lNotesADV"
    '
    'lNotesDirCo
    '
    resources.ApplyResources(Me.lNotesDirCo, "lNotesDirCo")
    Me.lNotesDirCo.Name = "lNotesDirCo"
    '
    'lNotesSAV
    '
    resources.ApplyResources(Me.lNotesSAV, "lNotesSAV")
    Me.lNotesSAV.Name = "lNotesSAV"
    '
    'lNotesClients
    '
    resources.ApplyResources(Me.lNotesClients, "lNotesClients")
    Me.lNotesClients.Name = "lNotesClients"
    '
    'tbNotesSAV
    '
    resources.ApplyResources(Me.tbNotesSAV, "tbNotesSAV")
    Me.tbNotesSAV.Name = "tbNotesSAV"
    '
    'tbNotesADV
    '
    resources.ApplyResources(Me.tbNotesADV, "tbNotesADV")
    Me.tbNotesADV.Name = "tbNotesADV"
    '
    'tbNotesDirCo
    '
    resources.ApplyResources(Me.tbNotesDirCo, "tbNotesDirCo")
    Me.tbNotesDirCo.Name = "tbNotesDirCo"
    '
    'tbNotesClients
    '
    resources.ApplyResources(Me.tbNotesClients, "tbNotesClients")
    Me.tbNotesClients.Name = "tbNotesClients"
    '
    'TableLayoutPanel3
    '
    resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
    Me.TableLayoutPanel3.Controls.Add(Me.Notes, 0, 0)
    Me.TableLayoutPanel3.Controls.Add(Me.Label3, 0, 1)
    Me.TableLayoutPanel3.Controls.Add(Me.Label4, 0, 2)
    Me.TableLayoutPanel3.Controls.Add(Me.U_IXVINOR_NbPieces, 1, 1)
    Me.TableLayoutPanel3.Controls.Add(Me._dt_U_IXVINOR_ProcVisite, 1, 3)
    Me.TableLayoutPanel3.Controls.Add(Me.Label5, 0, 3)
    Me.TableLayoutPanel3.Controls.Add(Me._dt_U_IXVINOR_ProcRapp, 1, 2)
    Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
    '
    'tabQcm
    '
    Me.tabQcm.Controls.Add(Me.LvQcm)
    resources.ApplyResources(Me.tabQcm, "tabQcm")
    Me.tabQcm.Name = "tabQcm"
    Me.tabQcm.UseVisualStyleBackColor = True
    '
    'LvQcm
    '
    Me.LvQcm.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ItemCode, Me.Question, Me.n0, Me.n1, Me.n2, Me.n3, Me.n4})
    resources.ApplyResources(Me.LvQcm, "LvQcm")
    Me.LvQcm.FullRowSelect = True
    Me.LvQcm.GridLines = True
    Me.LvQcm.HideSelection = False
    Me.LvQcm.Name = "LvQcm"
    Me.LvQcm.UseCompatibleStateImageBehavior = False
    Me.LvQcm.View = System.Windows.Forms.View.Details
    '
    'ItemCode
    '
    Me.ItemCode.Tag = "ItemCode"
    resources.ApplyResources(Me.ItemCode, "ItemCode")
    '
    'Question
    '
    Me.Question.Tag = "Question"
    resources.ApplyResources(Me.Question, "Question")
    '
    'n0
    '
    resources.ApplyResources(Me.n0, "n0")
    '
    'n1
    '
    resources.ApplyResources(Me.n1, "n1")
    '
    'n2
    '
    resources.ApplyResources(Me.n2, "n2")
    '
    'n3
    '
    resources.ApplyResources(Me.n3, "n3")
    '
    'n4
    '
    resources.ApplyResources(Me.n4, "n4")
    '
    'tabMemo
    '
    Me.tabMemo.Controls.Add(Me.tMemo)
    Me.tabMemo.Controls.Add(Me.TableLayoutPanel4)
    resources.ApplyResources(Me.tabMemo, "tabMemo")
    Me.tabMemo.Name = "tabMemo"
    Me.tabMemo.UseVisualStyleBackColor = True
    '
    'tMemo
    '
    Me.tMemo.AcceptsReturn = True
    resources.ApplyResources(Me.tMemo, "tMemo")
    Me.tMemo.Name = "tMemo"
    '
    'TableLayoutPanel4
    '
    resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
    Me.TableLayoutPanel4.Controls.Add(Me.lDestinataireMemo, 0, 0)
    Me.TableLayoutPanel4.Controls.Add(Me.cMemoDestinataire, 1, 0)
    Me.TableLayoutPanel4.Controls.Add(Me.TextBox1, 2, 0)
    Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
    '
    'lDestinataireMemo
    '
    resources.ApplyResources(Me.lDestinataireMemo, "lDestinataireMemo")
    Me.lDestinataireMemo.Name = "lDestinataireMemo"
    '
    'cMemoDestinataire
    '
    resources.ApplyResources(Me.cMemoDestinataire, "cMemoDestinataire")
    Me.cMemoDestinataire.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cMemoDestinataire.FormattingEnabled = True
    Me.cMemoDestinataire.Name = "cMemoDestinataire"
    '
    'TextBox1
    '
    resources.ApplyResources(Me.TextBox1, "TextBox1")
    Me.TextBox1.Name = "TextBox1"
    '
    'cTransmettre
    '
    resources.ApplyResources(Me.cTransmettre, "cTransmettre")
    Me.cTransmettre.Checked = True
    Me.cTransmettre.CheckState = System.Windows.Forms.CheckState.Checked
    Me.cTransmettre.Name = "cTransmettre"
    Me.cTransmettre.UseVisualStyleBackColor = True
    '
    'TableLayoutPanel1
    '
    resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
    Me.TableLayoutPanel1.Controls.Add(Me.bAnnuler, 4, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.cTransmettre, 1, 0)
    Me.TableLayoutPanel1.Controls.Add(Me.bOk, 3, 0)
    Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
    '
    'TableLayoutPanel2
    '
    resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
    Me.TableLayoutPanel2.Controls.Add(Me.Label2, 1, 0)
    Me.TableLayoutPanel2.Controls.Add(Me.Label6, 1, 1)
    Me.TableLayoutPanel2.Controls.Add(Me.Label11, 7, 0)
    Me.TableLayoutPanel2.Controls.Add(Me.Recontact, 8, 0)
    Me.TableLayoutPanel2.Controls.Add(Me.strBeginTime, 9, 0)
    Me.TableLayoutPanel2.Controls.Add(Me.Label8, 1, 2)
    Me.TableLayoutPanel2.Controls.Add(Me.CardName, 5, 1)
    Me.TableLayoutPanel2.Controls.Add(Me.bSelClient, 4, 1)
    Me.TableLayoutPanel2.Controls.Add(Me.Label10, 1, 3)
    Me.TableLayoutPanel2.Controls.Add(Me.CardCode, 2, 1)
    Me.TableLayoutPanel2.Controls.Add(Me.CntctCode, 2, 2)
    Me.TableLayoutPanel2.Controls.Add(Me.Details, 2, 3)
    Me.TableLayoutPanel2.Controls.Add(Me.CntctType, 3, 0)
    Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
    '
    'strBeginTime
    '
    Me.strBeginTime.AutoValidateHeure = True
    Me.strBeginTime.DefaultValue = "09:00"
    resources.ApplyResources(Me.strBeginTime, "strBeginTime")
    Me.strBeginTime.EndHour = 21
    Me.strBeginTime.Name = "strBeginTime"
    '
    'frmVisite
    '
    Me.AcceptButton = Me.bOk
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.CancelButton = Me.bAnnuler
    Me.Controls.Add(Me.TabControl1)
    Me.Controls.Add(Me.TableLayoutPanel2)
    Me.Controls.Add(Me.TableLayoutPanel1)
    Me.Name = "frmVisite"
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
    Me.TabControl1.ResumeLayout(False)
    Me.tabDetails.ResumeLayout(False)
    Me.PanelKS.ResumeLayout(False)
    Me.PanelKS.PerformLayout()
    Me.TableLayoutPanel3.ResumeLayout(False)
    Me.TableLayoutPanel3.PerformLayout()
    Me.tabQcm.ResumeLayout(False)
    Me.tabMemo.ResumeLayout(False)
    Me.tabMemo.PerformLayout()
    Me.TableLayoutPanel4.ResumeLayout(False)
    Me.TableLayoutPanel4.PerformLayout()
    Me.TableLayoutPanel1.ResumeLayout(False)
    Me.TableLayoutPanel1.PerformLayout()
    Me.TableLayoutPanel2.ResumeLayout(False)
    Me.TableLayoutPanel2.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents CntctType As System.Windows.Forms.ComboBox
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents CntctCode As System.Windows.Forms.ComboBox
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents CardCode As System.Windows.Forms.TextBox
  Friend WithEvents CardName As System.Windows.Forms.TextBox
  Friend WithEvents bOk As System.Windows.Forms.Button
  Friend WithEvents bAnnuler As System.Windows.Forms.Button
  Friend WithEvents Recontact As System.Windows.Forms.DateTimePicker
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents Notes As System.Windows.Forms.TextBox
  Friend WithEvents Details As System.Windows.Forms.TextBox
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents U_IXVINOR_NbPieces As System.Windows.Forms.TextBox
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents _dt_U_IXVINOR_ProcRapp As System.Windows.Forms.DateTimePicker
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents _dt_U_IXVINOR_ProcVisite As System.Windows.Forms.DateTimePicker
  Friend WithEvents bSelClient As System.Windows.Forms.Button
  Friend WithEvents strBeginTime As ctrlHourSelect
  Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
  Friend WithEvents cTransmettre As System.Windows.Forms.CheckBox
  Friend WithEvents tabDetails As System.Windows.Forms.TabPage
  Friend WithEvents tabQcm As System.Windows.Forms.TabPage
  Friend WithEvents LvQcm As System.Windows.Forms.ListView
  Friend WithEvents ItemCode As System.Windows.Forms.ColumnHeader
  Friend WithEvents Question As System.Windows.Forms.ColumnHeader
  Friend WithEvents tabMemo As System.Windows.Forms.TabPage
  Friend WithEvents lDestinataireMemo As System.Windows.Forms.Label
  Friend WithEvents tMemo As System.Windows.Forms.TextBox
  Friend WithEvents cMemoDestinataire As System.Windows.Forms.ComboBox
  Friend WithEvents n0 As System.Windows.Forms.ColumnHeader
  Friend WithEvents n1 As System.Windows.Forms.ColumnHeader
  Friend WithEvents n2 As System.Windows.Forms.ColumnHeader
  Friend WithEvents n3 As System.Windows.Forms.ColumnHeader
  Friend WithEvents n4 As System.Windows.Forms.ColumnHeader
  Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
  Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
  Friend WithEvents PanelKS As System.Windows.Forms.Panel
  Friend WithEvents tbNotesSAV As System.Windows.Forms.TextBox
  Friend WithEvents tbNotesADV As System.Windows.Forms.TextBox
  Friend WithEvents tbNotesDirCo As System.Windows.Forms.TextBox
  Friend WithEvents tbNotesClients As System.Windows.Forms.TextBox
  Friend WithEvents lNotesADV As System.Windows.Forms.Label
  Friend WithEvents lNotesDirCo As System.Windows.Forms.Label
  Friend WithEvents lNotesSAV As System.Windows.Forms.Label
  Friend WithEvents lNotesClients As System.Windows.Forms.Label
  Friend WithEvents CheckBoxAlerteDirco As System.Windows.Forms.CheckBox
End Class
