' Edits one visit row of OCLG. LoadVisite reads the row and its joined labels, fills each control
' named after a column through LoadControl, and then loads the questionnaire answers through
' InitQCM. The constructor fills the memo recipient list and builds an empty questionnaire grid.
' Every change handler sets Modifiee, and bOk_Click calls Save only when it is set. Save writes
' the visit in one transaction and rewrites the answers in a second. Qcm.lines holds the answers
' and is shared by the grid, the click handler and Save, while BelriLor mode switches which note
' fields are read, shown and written.
Imports System.Collections.Generic
Imports ObsaTix
Imports ObsaTix.Objets

Public Class frmVisite
  ''' <summary>
  ''' Any negative value makes Save allocate a new code. Save sets it to the written code after the
  ''' first commit.
  ''' </summary>
  Public ClgCode As Integer = -1
  ''' <summary>
  ''' Holds the U_IXVINOR_B1M_DATES value. Save fills it with the current time as yyyyMMddHHmmss
  ''' when it is empty, and LoadVisite leaves it empty when duplicating.
  ''' </summary>
  Public DATES As String = ""
  ''' <summary>
  ''' Filling the controls in LoadVisite raises the change handlers, so it resets this to False at
  ''' the end. bOk_Click closes without saving while it is False.
  ''' </summary>
  Public Modifiee As Boolean = False
  ''' <summary>
  ''' This flag and the next two are set by their note box's TextChanged handler, which also fires
  ''' when LoadVisite puts a non-empty note into the box. Save writes 'Y' to the matching alert
  ''' column only when the flag is set and the box is not empty.
  ''' </summary>
  Public NotesSAV As Boolean = False
  Public NotesADV As Boolean = False
  Public NotesDIRCO As Boolean = False


  ''' <summary>
  ''' One choice in the memo recipient combo. ToString makes the combo show SlpName.
  ''' </summary>
  Protected Class MemoDest
    Public SlpCode As String
    Public SlpName As String
    Public MemoMail As String

    Public Sub New(ByVal pCode As String, ByVal pName As String, ByVal pMemoMail As String)
      Me.SlpCode = pCode : Me.SlpName = pName : Me.MemoMail = pMemoMail
    End Sub

    Public Overrides Function ToString() As String
      Return Me.SlpName
    End Function
  End Class

  Protected Class CQcm
    ''' <summary>
    ''' Maps a question number to the chosen choice number, both starting at 1. A question with no
    ''' key counts as unanswered.
    ''' </summary>
    Public lines As New Dictionary(Of Integer, Integer)
  End Class
  Protected Qcm As New CQcm

  ''' <summary>
  ''' The memo list and an empty questionnaire grid exist before any LoadVisite call, so LoadVisite
  ''' can select a recipient and InitQCM can refill the grid.
  ''' </summary>
  Sub New()
    ' Cet appel est requis par le concepteur.
    InitializeComponent()

    ' Ajoutez une instruction quelconque après l'appel InitializeComponent().
    Objets.WinFormLoadSizePos(Me, "", False)
    InitMemo()
    refillLvQcm()
  End Sub

  ''' <summary>
  ''' Fills the recipient combo with active salespeople from OSLP, behind a placeholder entry, and
  ''' selects that placeholder.
  ''' </summary>
  Protected Sub InitMemo()
    Dim MemoList As New List(Of MemoDest)
    Dim rs As New ADODB.Recordset

    rs.Open("SELECT OSLP.SlpCode,OSLP.SlpName,OSLP.Memo" &
            " FROM OSLP" &
            " WHERE OSLP.Active = 'Y'", modB1MobileClient.ADOcn)

    ' The placeholder's code -2 is stored as the string "-2". bOk_Click refuses a non-empty memo
    ' while this entry is selected.
    MemoList.Add(New MemoDest(-2, "<sélectionner un commercial>", ""))
    While Not rs.EOF
      Dim item As New MemoDest(rs.Fields("SlpCode").Value, rs.Fields("SlpName").Value, GetStr(rs.Fields("Memo").Value, False))
      MemoList.Add(item)
      rs.MoveNext()
    End While
    rs.Close()
    Me.cMemoDestinataire.DataSource = MemoList

    ' The placeholder is added first, so this search stops at index 0.
    Dim idx As Integer = 0
    While idx < Me.cMemoDestinataire.Items.Count - 1
      If DirectCast(Me.cMemoDestinataire.Items(idx), MemoDest).SlpCode = -2 Then
        Exit While
      End If
      idx = idx + 1
    End While

    Me.cMemoDestinataire.SelectedIndex = idx
  End Sub

  ''' <summary>
  ''' Reads this visit's answers into Qcm.lines, one entry per LineNum, then rebuilds the grid. The
  ''' dictionary is not cleared first, and a failing query leaves it as it was.
  ''' </summary>
  Protected Sub InitQCM(ByVal pClgCode As Integer)
    Dim rs As New ADODB.Recordset

    Try
      rs.Open("SELECT LineNum,Answer FROM IXVINOR_B1M_QCM_ANSWERS WHERE ClgCode=" & pClgCode.ToString, modB1MobileClient.ADOcn)
      While Not rs.EOF
        Dim lLineNum As Integer = rs.Fields("LineNum").Value
        Dim lAnswer As Integer = rs.Fields("Answer").Value

        Qcm.lines(lLineNum) = lAnswer
        rs.MoveNext()
      End While
    Catch ex As Exception
    End Try
    rs.Close()
    refillLvQcm()
  End Sub
  ''' <summary>
  ''' Builds the questionnaire grid from local settings. Column 0 holds the question number, column
  ''' 1 the question text, and each further column one choice. For example, with 3 choices and an
  ''' answer of 2, the row reads number, text, " ", "X", " ".
  ''' </summary>
  Protected Sub refillLvQcm()
    LvQcm.SuspendLayout()
    LvQcm.Items.Clear()
    Try
      Dim lNbQuestionStr As String = LocalGetSetting("B1MC", "VisiteQcm", "NbQuestion", 0)
      Dim lNbChoixStr As String = LocalGetSetting("B1MC", "VisiteQcmChoix", "NbChoix", 0)
      ' Val gives 0 for a missing or non-numeric setting, so the grid is hidden in that case.
      Dim lNbQuestion As Integer = Val(lNbQuestionStr)

      If lNbQuestion = 0 Then
        LvQcm.Visible = False
        Exit Sub
      Else
        Dim lNbChoix As Integer = Val(lNbChoixStr)
        LvQcm.Columns.Clear()
        LvQcm.Columns.Add("").TextAlign = HorizontalAlignment.Left
        LvQcm.Columns.Add("").TextAlign = HorizontalAlignment.Left
        For i As Integer = 1 To lNbChoix
          Dim lChoix As String = LocalGetSetting("B1MC", "VisiteQcmChoix", i.ToString, "")
          LvQcm.Columns.Add(lChoix).TextAlign = HorizontalAlignment.Center
        Next
        For No As Integer = 1 To lNbQuestion
          Dim QcmAns As Integer = 0
          Dim lQuestion As String
          Try
            ' An unanswered question has no key and throws here. The throw is swallowed, QcmAns
            ' stays 0, and no column is marked.
            QcmAns = Qcm.lines(No)
          Catch ex As Exception
          End Try
          lQuestion = LocalGetSetting("B1MC", "VisiteQcm", No.ToString, "")
          Dim lLVItem As ListViewItem = LvQcm.Items.Add(No.ToString)
          ' The row Tag carries the question number that LvQcm_ClickItem uses as the dictionary
          ' key.
          lLVItem.Tag = No
          Dim lSubItem As ListViewItem.ListViewSubItem = lLVItem.SubItems.Add(lQuestion)
          ' Tag 0 on the question text makes clicks on it do nothing, because LvQcm_ClickItem
          ' needs a Tag above 0. Each choice cell gets its choice number as Tag.
          lSubItem.Tag = 0
          For j As Integer = 1 To lNbChoix
            If QcmAns = j Then
              lSubItem = lLVItem.SubItems.Add("X")
            Else
              lSubItem = lLVItem.SubItems.Add(" ")
            End If
            lSubItem.Tag = j
          Next
        Next
        ' The number and text columns fit their content, and the loop below sizes the choice
        ' columns to their header text.
        LvQcm.AutoResizeColumn(0, ColumnHeaderAutoResizeStyle.ColumnContent)
        LvQcm.AutoResizeColumn(1, ColumnHeaderAutoResizeStyle.ColumnContent)
        For i As Integer = 2 To LvQcm.Columns.Count - 3
          LvQcm.AutoResizeColumn(i, ColumnHeaderAutoResizeStyle.HeaderSize)
        Next
        LvQcm.ResumeLayout()
        LvQcm.Visible = True
      End If
    Catch ex As Exception
      ' Any error while building hides the grid instead of showing a partial one.
      LvQcm.Visible = False
    End Try
  End Sub
  ''' <summary>
  ''' Sub-item 0 is the number and 1 the question, so choice i lives at index i + 1, and Count - 2
  ''' is the number of choices. With 3 choices, Count is 5 and pVal 2 puts "X" in SubItems(3).
  ''' </summary>
  Private Sub SetLVItemVal(ByVal pLVItem As ListViewItem, ByVal pVal As Integer)
    For i As Integer = 1 To pLVItem.SubItems.Count - 2
      If i = pVal Then
        pLVItem.SubItems.Item(i + 1).Text = "X"
      Else
        pLVItem.SubItems.Item(i + 1).Text = " "
      End If
    Next
  End Sub
  Private Sub bAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bAnnuler.Click
    Me.Close()
  End Sub

  Private Sub frmVisite_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Stores the window size and position that the constructor and frmVisite_Load restore.
    Objets.WinFormSaveSizePos(Me, "", False)
  End Sub

  ''' <summary>
  ''' Fills the contact type combo once with Duplet code/name pairs from OCLT. The early exit lets
  ''' both frmVisite_Load and LoadVisite call it.
  ''' </summary>
  Public Sub LoadCombos()
    Dim rs As New ADODB.Recordset

    If Me.CntctType.Items.Count >= 1 Then Exit Sub

    ' In BelriLor mode only types whose name starts with B1M are offered.
    If IsBelriLorMode() Then
      rs.Open("SELECT * FROM OCLT WHERE Name LIKE 'B1M%'", modB1MobileClient.ADOcn)
    Else
      rs.Open("SELECT * FROM OCLT", modB1MobileClient.ADOcn)
    End If

    Me.CntctType.Items.Clear()
    While Not rs.EOF
      Me.CntctType.Items.Add(New Duplet(rs.Fields("Code").Value, rs.Fields("Name").Value, Duplet.enTypeString.Texte))
      rs.MoveNext()
    End While
  End Sub
  ''' <summary>
  ''' CardName stays disabled in both modes because LoadCardName fills it from the CardCode lookup.
  ''' </summary>
  Public Sub SetReadOnly(ByVal pReadOnly As Boolean)
    Me.CntctType.Enabled = Not pReadOnly
    Me.Recontact.Enabled = Not pReadOnly
    Me.strBeginTime.Enabled = Not pReadOnly
    Me.CardCode.Enabled = Not pReadOnly
    Me.bSelClient.Enabled = Not pReadOnly
    Me.CardName.Enabled = False
    Me.Details.Enabled = Not pReadOnly
    Me.Notes.Enabled = Not pReadOnly
    Me.U_IXVINOR_NbPieces.Enabled = Not pReadOnly
    Me._dt_U_IXVINOR_ProcRapp.Enabled = Not pReadOnly
    Me._dt_U_IXVINOR_ProcVisite.Enabled = Not pReadOnly
    Me.bOk.Enabled = Not pReadOnly
    Me.LvQcm.Enabled = Not pReadOnly
    Me.tMemo.Enabled = Not pReadOnly
    Me.cMemoDestinataire.Enabled = Not pReadOnly
  End Sub
  ''' <summary>
  ''' Copies the recordset field that has the same name as the control into it, recursing into
  ''' TableLayoutPanel children. Any error, such as a column missing from the query, is swallowed
  ''' and leaves the control unchanged. Types are matched exactly, so a subclass of TextBox is
  ''' skipped.
  ''' </summary>
  Private Sub LoadControl(ByRef ctrl As Control, ByRef Tb As ADODB.Recordset)
    Try
      Dim lCtrlName As String = ctrl.Name
      If lCtrlName.StartsWith("_dt_") Then
        If lCtrlName = "_dt_U_IXVINOR_ProcRapp" Or
         lCtrlName = "_dt_U_IXVINOR_ProcVisite" Then
          ' Dropping the four-character "_dt_" prefix turns "_dt_U_IXVINOR_ProcRapp" into the
          ' column name "U_IXVINOR_ProcRapp".
          Dim lFieldName As String = lCtrlName.Substring(4)
          ' A null date becomes 1899-12-31 and is then shown as DateTimePicker.MinimumDateTime.
          ' Save writes NULL for that value, so an empty date stays empty when the visit is saved
          ' again.
          Dim dt = GetDate(Tb.Fields(lFieldName).Value(), New Date(1899, 12, 31)).ToShortDateString
          If dt = New Date(1899, 12, 31).ToShortDateString Then
            dt = DateTimePicker.MinimumDateTime.ToShortDateString
          End If
          DirectCast(ctrl, DateTimePicker).Value = CDate(dt)
        End If
      ElseIf lCtrlName = "CntctType" Then
        ' The contact type is selected by its stored code, not by its display text.
        Duplet.SelectCodeInCB(DirectCast(ctrl, System.Windows.Forms.ComboBox), CStr(Tb.Fields("CntctType").Value))
      Else
        If ctrl.[GetType]().ToString() = GetType(System.Windows.Forms.TextBox).ToString Then
          DirectCast(ctrl, TextBox).Text = GetStr(Tb.Fields(lCtrlName).Value, False)
        ElseIf ctrl.[GetType]().ToString() = GetType(System.Windows.Forms.ComboBox).ToString Then
          DirectCast(ctrl, ComboBox).Text = GetStr(Tb.Fields(lCtrlName).Value, False)
        ElseIf ctrl.[GetType]().ToString() = GetType(System.Windows.Forms.DateTimePicker).ToString Then
          ' A date picker without a value is set to the current date and time.
          DirectCast(ctrl, DateTimePicker).Value = GetDate(Tb.Fields(lCtrlName).Value, Now)
        ElseIf ctrl.[GetType]().ToString() = GetType(ctrlHourSelect).ToString Then
          DirectCast(ctrl, ctrlHourSelect).Text = GetStr(Tb.Fields(lCtrlName).Value, False)
        ElseIf ctrl.[GetType]() Is GetType(System.Windows.Forms.TableLayoutPanel) Then
          For Each ctrlc As System.Windows.Forms.Control In ctrl.Controls
            LoadControl(ctrlc, Tb)
          Next
        End If
      End If
    Catch ex As Exception
    End Try
  End Sub
  ''' <summary>
  ''' Loads visit pClgCode into the form and returns False after closing it when the query returns
  ''' no row. The memo fields are taken from the T1.* columns.
  ''' </summary>
  Public Function LoadVisite(ByVal pClgCode As Integer, Optional ByVal pDuplique As Boolean = False) As Boolean
    Dim rs As New ADODB.Recordset
    Dim req As String

    If Me.CntctType.Items.Count < 1 Then LoadCombos()

    ' strBeginTime rebuilds HH:MM from the integer BeginTime. For example, 1430 gives Fix(14.3) =
    ' 14 and 1430 - 1400 = 30, so "14:30", the form that TimeToDblString converts back.
    req = "SELECT T1.*, T5.CardName, IIF(T5.CardType='C','Client',IIF(T5.CardType='S','Fournisseur','Prospect')) AS strCardType, T1.Tel AS Tel, " _
        & "      IIF(IsNull(T1.BeginTime),'',Format(Fix(BeginTime/100),'00')+':'+Format(BeginTime-(Fix(BeginTime/100)*100),'00')) as strBeginTime, " _
        & "      IIF(IsNull(T2.Name),'',T2.Name) as strCntctType, " _
        & "      IIF(IsNull(T3.Name),'',T3.Name) as strCntctSbjct, " _
        & "      IIF(IsNull(T4.Name),'',T4.Name) as strAction, " _
        & "      T6.Name AS strLocation, " _
        & "      T1.Recontact AS Recontact, " _
        & "      IIF(T1.Priority=0,'Infer.',IIF(T1.Priority=1,'Normal','Elevé')) AS strPriority, " _
        & "      T1.U_IXVINOR_NbPieces as U_IXVINOR_NbPieces, T1.U_IXVINOR_ProcRapp as U_IXVINOR_ProcRapp, T1.U_IXVINOR_ProcVisite as U_IXVINOR_ProcVisite, T1.U_IXVINOR_B1M_DATES as U_IXVINOR_B1M_DATES "
    ' These columns are selected only in BelriLor mode and read only in the same mode.
    If IsBelriLorMode() Then
      req &= ", T1.U_NOTES_CLIENTS AS U_NOTES_CLIENTS, T1.U_NOTES_SAV AS U_NOTES_SAV, T1.U_NOTES_ADV AS U_NOTES_ADV, T1.U_NOTES_DIRCO AS U_NOTES_DIRCO" &
              ", T1.U_ALERTE_DIRCO_TRAITEE AS U_ALERTE_DIRCO_TRAITEE "
    End If
    ' OCRD is inner joined, so a visit whose CardCode has no OCRD row returns nothing and is
    ' reported as inaccessible.
    req &= "FROM ((((OCLG T1 LEFT JOIN OCLT T2 ON T2.Code=T1.CntctType) LEFT JOIN OCLS T3 ON T3.Code=T1.CntctSbjct) LEFT JOIN trnOCLGAction T4 ON T4.Code=T1.Action) INNER JOIN OCRD T5 ON T5.CardCode=T1.CardCode) LEFT JOIN OCLO T6 ON T6.Code=T1.Location " _
        & "WHERE ClgCode=" & pClgCode.ToString


    ' The code and title are set before the existence check, so they also hold for the failure
    ' path.
    Me.ClgCode = pClgCode
    Me.Text = "Visite N°" & Me.ClgCode.ToString
    rs.Open(req, modB1MobileClient.ADOcn)
    If rs.EOF Then
      ObsaTix.frmMessageBoxOO.ShowMsg("Activité '" & pClgCode.ToString & "' inaccessible.", 1, "OK", Nothing, Nothing, Nothing, Global.ObsaTix.frmMessageBoxOO.en_TypeMsg.erreur)
      Me.Close()
      rs.Close()
      LoadVisite = False
      Exit Function
    End If


    If modB1MobileClient.IsBelriLorMode() Then
      AddLog(GetStr(rs.Fields("U_NOTES_CLIENTS").Value, False), 3)
      Me.tbNotesClients.Text = GetStr(rs.Fields("U_NOTES_CLIENTS").Value, False)
      Me.tbNotesSAV.Text = GetStr(rs.Fields("U_NOTES_SAV").Value, False)
      Me.tbNotesADV.Text = GetStr(rs.Fields("U_NOTES_ADV").Value, False)
      Me.tbNotesDirCo.Text = GetStr(rs.Fields("U_NOTES_DIRCO").Value, False)

      Me.CheckBoxAlerteDirco.Visible = True
      ' The checkbox is only ever checked here. A value other than "Y" leaves it in its current
      ' state.
      If GetStr(rs.Fields("U_ALERTE_DIRCO_TRAITEE").Value, False) = "Y" Then Me.CheckBoxAlerteDirco.Checked = True
    End If

    If Not pDuplique Then Me.DATES = GetStr(rs.Fields("U_IXVINOR_B1M_DATES").Value, False)
    ' A missing or null memo column makes this block throw. The catch then clears the memo and
    ' selects index 0, the placeholder. A recipient code not found in the list also ends on index
    ' 0.
    Try
      Dim lmemo As String
      Dim lmemoDest As Integer
      Dim selIdx As Integer = 0

      lmemo = GetStr(rs.Fields("U_IXVINOR_B1M_MEMO").Value, False)
      lmemoDest = rs.Fields("U_IXVINOR_B1M_MEMODEST").Value
      For idx As Integer = 0 To Me.cMemoDestinataire.Items.Count - 1
        If DirectCast(Me.cMemoDestinataire.Items(idx), MemoDest).SlpCode = lmemoDest Then
          selIdx = idx
          Exit For
        End If
      Next
      Me.cMemoDestinataire.SelectedIndex = selIdx
      Me.tMemo.Text = lmemo
    Catch exmmo As Exception
      Me.tMemo.Text = String.Empty
      Me.cMemoDestinataire.SelectedIndex = 0
    End Try


    Dim yStatus As String = GetStr(rs.Fields("B1MStatut").Value, False)
    ' lReadOnly is passed as the pReadOnly argument, so False leaves every input enabled.
    Dim lReadOnly = False
    SetReadOnly(lReadOnly)

    ' Controls are loaded from the top level and from the direct children of each tab page. Deeper
    ' controls are reached only through TableLayoutPanel recursion in LoadControl.
    For i As Integer = 0 To Me.Controls.Count - 1
      Dim ctrl As Control = Me.Controls(i)
      If ctrl.[GetType]().Name = "TabControl" Then
        Dim tab As TabControl = DirectCast(ctrl, TabControl)
        For it As Integer = 0 To tab.TabCount - 1
          Dim tabPage As TabPage = tab.TabPages(it)
          For c As Integer = 0 To tabPage.Controls.Count - 1
            LoadControl(tabPage.Controls(c), rs)
          Next
        Next
      Else
        LoadControl(ctrl, rs)
      End If
    Next

    ' Only the status "Brouillon" unchecks the transmit box. Save writes 'Brouillon' again while
    ' the box stays unchecked.
    If Not lReadOnly AndAlso (GetStr(rs.Fields("B1MStatut").Value, False) = "Brouillon") Then
      Me.cTransmettre.Checked = False
    End If

    Me.Modifiee = False
    ' Answers are loaded after Modifiee is reset. Building the grid raises none of the change
    ' handlers.
    InitQCM(pClgCode)
    LoadVisite = True
  End Function

  ''' <summary>
  ''' Restores size and position, fills the contact types, and shows the notes panel that fits the
  ''' current mode.
  ''' </summary>
  Private Sub frmVisite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    BigTitle(Me)
    Objets.WinFormLoadSizePos(Me, "", False)

    LoadCombos()
    ' The memo tab is removed in Renlero mode.
    If IsRenleroMode() Then Me.TabControl1.TabPages.Remove(Me.tabMemo)

    If IsBelriLorMode() Then
      Me.Notes.Visible = False
      Me.PanelKS.Visible = True
    Else
      Me.Notes.Visible = True
      Me.PanelKS.Visible = False
    End If

  End Sub

  ''' <summary>
  ''' Checks the fields before saving. Save repeats the notes check and adds the contact type and
  ''' client checks.
  ''' </summary>
  Private Sub bOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bOk.Click
    If ((Me.tbNotesClients.Text = "") And (IsBelriLorMode())) Then
      MsgBox("Le champ Notes - Clients est obligatoire, merci de le renseigner!", MsgBoxStyle.Exclamation)
      Exit Sub
    End If
    If Me.tMemo.Text.Trim <> "" Then
      ' Only a non-empty memo needs a real recipient. An empty memo may keep the placeholder.
      If Me.cMemoDestinataire.SelectedIndex < 0 OrElse CType(Me.cMemoDestinataire.SelectedItem, MemoDest).SlpCode = -2 Then
        MsgBox("Le destinataire du mémo n'est pas sélectionné !", MsgBoxStyle.Exclamation)
        Exit Sub
      End If
    End If

    If Me.Modifiee Then
      If Me.Save Then
        Me.Close()
      End If
    Else
      Me.Close()
    End If
  End Sub

  ''' <summary>
  ''' Turns "14:30" into "14.30" and passes it to Objets.xVal. The result is multiplied by 100 to
  ''' give BeginTime as HHMM, here 1430, and Str prefixes a space for a positive number. Given
  ''' "14:30:15", the text is cut at the last dot first, leaving "14.30".
  ''' </summary>
  Public Function TimeToDblString(ByVal pTime As String) As String
    Dim TimeDbl As String
    TimeDbl = pTime.Replace(":", ".")
    If TimeDbl.LastIndexOf(".") <> TimeDbl.IndexOf(".") Then TimeDbl = TimeDbl.Substring(0, TimeDbl.LastIndexOf("."))
    TimeToDblString = Str(Objets.xVal(TimeDbl) * 100)
  End Function
  ''' <summary>
  ''' Returns True only when both transactions committed. On any error it rolls back the open
  ''' transaction, shows the message and stack trace, and returns False, so bOk_Click keeps the form
  ''' open.
  ''' </summary>
  Public Function Save() As Boolean
    Dim req As String
    Dim rs As New ADODB.Recordset
    Dim Garde As Object() = Nothing

    AddLog("Sauvegarde en cours ", 3)

    Try
      If Me.CntctType.SelectedIndex < 0 Then
        Throw New Exception("Le type de rendez-vous doit être renseigné.")
      End If
      If Me.CardCode.Text = "" Then
        Throw New Exception("Le client doit être renseigné.")
      End If

      If modB1MobileClient.IsBelriLorMode() Then
        AddLog("IsBelriLorMode", 3)
        If Not (Me.tbNotesClients.Text <> "") Then
          Throw New Exception("Les Notes Clients doivent être renseignées.")
        End If
      End If


      If Me.DATES = "" Then
        Me.DATES = Format(Date.Now, "yyyyMMddHHmmss")
      End If

      modB1MobileClient.MySyncQuerying.BeginTrans()

      Dim lClgCode As Integer
      If Me.ClgCode < 0 Then
        ' A new code is the highest code plus 1, or 1000000 when the table is empty. Values below
        ' 999999 are raised to 1000000, so a highest code of 500 gives 1000000 and 1000004 gives
        ' 1000005.
        rs.Open("SELECT Max(ClgCode)+1 FROM OCLG", modB1MobileClient.ADOcn)
        If Not rs.EOF AndAlso Not IsDBNull(rs.Fields(0).Value) Then
          lClgCode = rs.Fields(0).Value
        Else
          lClgCode = 1000000
        End If
        If lClgCode < 999999 Then lClgCode = 1000000
        rs.Close()
      Else
        ' An existing visit is saved by deleting its row and inserting a new one in the same
        ' transaction. The columns that this form does not show are read first and written back
        ' after the INSERT below.
        rs = OuvreRequete("SELECT CntctSbjct, Action, Location, Priority, CntctCode, Tel, SlpCode FROM OCLG WHERE ClgCode=?", Me.ClgCode)
        ' Garde keeps the seven values in SELECT order, which is the parameter order of the UPDATE
        ' after the INSERT.
        If Not rs.EOF Then Garde = Enumerable.Range(0, rs.Fields.Count).Select(Function(i) rs.Fields(i).Value).ToArray()
        rs.Close()
        modB1MobileClient.ExecuteQuery("DELETE FROM OCLG WHERE ClgCode=" & Me.ClgCode.ToString)
        lClgCode = Me.ClgCode
      End If

      ' The column list and the VALUES list are built in the same order under the same mode tests.
      ' A column added to one needs its value at the same place in the other.
      req = "INSERT INTO OCLG (ClgCode, Recontact, BeginTime, CntctType, CardCode, Details, "
      If modB1MobileClient.IsBelriLorMode() Then
        req &= "U_NOTES_CLIENTS, U_NOTES_SAV, U_NOTES_ADV, U_NOTES_DIRCO, U_ALERTE_SAV, U_ALERTE_ADV, U_ALERTE_DIRCO, U_OPT1_SlpName, U_ALERTE_DIRCO_TRAITEE, "
      Else
        req &= "Notes, "
      End If
      req &= "U_IXVINOR_NbPieces, U_IXVINOR_ProcRapp,"
      req &= "U_IXVINOR_ProcVisite, B1MStatut, U_SlpCode, U_IXVINOR_B1M_DATES,U_IXVINOR_B1M_MEMO, U_IXVINOR_B1M_MEMODEST ) VALUES ("


      req &= lClgCode.ToString & ", " _
          & Objets.Date2SQL(Me.Recontact.Value, True, False) & ", " _
          & TimeToDblString(Me.strBeginTime.Text) & ", " _
          & Duplet.SelectedCodeInCB(Me.CntctType) & ", '" _
          & Objets.StrClean(Me.CardCode.Text, False) & "', '" _
          & Objets.StrClean(Me.Details.Text, False) & "', "
      If modB1MobileClient.IsBelriLorMode() Then
        req &= "'" & Objets.StrClean(Me.tbNotesClients.Text, False) & "', '" _
         & Objets.StrClean(Me.tbNotesSAV.Text, False) & "', '" _
         & Objets.StrClean(Me.tbNotesADV.Text, False) & "', '" _
         & Objets.StrClean(Me.tbNotesDirCo.Text, False) & "', "
        If Me.tbNotesSAV.Text <> "" And Me.NotesSAV = True Then
          req &= "'Y', "
        Else
          req &= "'N', "
        End If
        If Me.tbNotesADV.Text <> "" And Me.NotesADV = True Then
          req &= "'Y', "
        Else
          req &= "'N', "
        End If
        If Me.tbNotesDirCo.Text <> "" And Me.NotesDIRCO = True Then
          req &= "'Y', "
        Else
          req &= "'N', "
        End If
        ' U_OPT1_SlpName records the salesperson name held in modB1MobileClient, not the memo
        ' recipient.
        req &= "'" & Objets.StrClean(modB1MobileClient.SlpName, False) & "', "
        If Me.CheckBoxAlerteDirco.Checked = True Then
          req &= "'Y', "
        Else
          req &= "'N', "
        End If
      Else
        req &= "'" & Objets.StrClean(Me.Notes.Text, False) & "', "
      End If
      req &= Objets.ValClean(Me.U_IXVINOR_NbPieces.Text, False, True, True) & ", "
      ' MinimumDateTime is the empty marker that LoadControl sets for a null date, so it is
      ' written back as NULL.
      If (Me._dt_U_IXVINOR_ProcRapp.Value() = DateTimePicker.MinimumDateTime) Then
        req &= "NULL"
      Else
        req &= Objets.Date2SQL(Me._dt_U_IXVINOR_ProcRapp.Value, True, False)
      End If
      req &= ", "
      If (Me._dt_U_IXVINOR_ProcVisite.Value() = DateTimePicker.MinimumDateTime) Then
        req &= "NULL"
      Else
        req &= Objets.Date2SQL(Me._dt_U_IXVINOR_ProcVisite.Value, True, False)
      End If
      ' A checked transmit box stores 'Modifié', and an unchecked one stores 'Brouillon'.
      If Me.cTransmettre.Checked Then
        req &= ", 'Modifié', "
      Else
        req &= ", 'Brouillon', "
      End If

      ' With no selection the recipient column gets an empty string. With the placeholder it gets
      ' "-2".
      Dim MemoSelectedDest As MemoDest = CType(Me.cMemoDestinataire.SelectedItem, MemoDest)
      Dim MemoDestCode As String = ""
      If MemoSelectedDest IsNot Nothing Then
        MemoDestCode = MemoSelectedDest.SlpCode
      End If
      Dim lmemotext As String = Objets.StrClean(Me.tMemo.Text, False)
      ' Outside BelriLor mode the memo is cut to 254 characters after StrClean, so the cleaned
      ' length is what counts.
      If Not modB1MobileClient.IsBelriLorMode() AndAlso lmemotext.Length > 254 Then lmemotext = lmemotext.Substring(0, 254)
      req &= modB1MobileClient.SlpCode & ", '" & Objets.StrClean(Me.DATES, False) & "','" & lmemotext & "', '" & MemoDestCode & "')"
      AddLog("U_NOTES_CLIENTS: " & Objets.StrClean(Me.tbNotesClients.Text, False), 3)
      AddLog("Requete: " & req, 3)
      modB1MobileClient.ExecuteQuery(req)
      ' Runs only for an existing visit whose row was read before the DELETE. lClgCode is appended
      ' as the last parameter, which fills the WHERE clause.
      If Garde IsNot Nothing Then OuvreRequete("UPDATE OCLG SET CntctSbjct=?, Action=?, Location=?, Priority=?, CntctCode=?, Tel=?, SlpCode=? WHERE ClgCode=?", Garde.Concat({CObj(lClgCode)}).ToArray())

      modB1MobileClient.MySyncQuerying.CommitTrans()
      ' The visit now exists: a new try after a failed answer step saves it again, not a copy.
      Me.ClgCode = lClgCode

      ' The master list is reloaded after the visit commit and before the answers are written.
      DirectCast(modB1MobileClient.frmMasterInstance, frmMaster).ReloadListeVisites()

      ' The answers are replaced as a whole. Only questions with a key in Qcm.lines get a row, so
      ' an unanswered question has none.
      modB1MobileClient.MySyncQuerying.BeginTrans()
      req = "DELETE FROM IXVINOR_B1M_QCM_ANSWERS WHERE ClgCode=" & lClgCode.ToString
      modB1MobileClient.ExecuteQuery(req)
      For Each lineNum As Integer In Me.Qcm.lines.Keys
        Dim ansv As Integer = Qcm.lines(lineNum)
        req = "INSERT INTO IXVINOR_B1M_QCM_ANSWERS (ClgCode, LineNum, Answer) VALUES ( " &
               lClgCode.ToString & ", " &
               lineNum.ToString & ", " &
               ansv.ToString & ")"
        modB1MobileClient.ExecuteQuery(req)
      Next
      modB1MobileClient.MySyncQuerying.CommitTrans()

      Save = True
    Catch ex As Exception
      Try
        ' After the first commit, this undoes only the answer transaction. A failing rollback is
        ' ignored so that the error message still appears.
        modB1MobileClient.MySyncQuerying.RollbackTrans()
      Catch rex As Exception
      End Try
      ObsaTix.frmMessageBoxOO.ShowMsg("L'enregistrement a échoué : " & ex.Message & vbCrLf & vbCrLf & ex.StackTrace, 1, "OK", Nothing, Nothing, Nothing, Global.ObsaTix.frmMessageBoxOO.en_TypeMsg.erreur)
      Save = False
    End Try
  End Function

  ''' <summary>
  ''' Each change handler from here on sets Modifiee. The three note boxes also set their alert
  ''' flag, and together these decide whether bOk_Click calls Save.
  ''' </summary>
  Private Sub CntctType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CntctType.SelectedIndexChanged
    Me.Modifiee = True
  End Sub

  Private Sub Recontact_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Recontact.ValueChanged
    Me.Modifiee = True
  End Sub

  Private Sub strBeginTime_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles strBeginTime.TextChanged
    Me.Modifiee = True
  End Sub

  Private Sub CntctCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CntctCode.SelectedIndexChanged
    Me.Modifiee = True
  End Sub

  Private Sub Details_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Details.TextChanged
    Me.Modifiee = True
  End Sub
  Private Sub tbNotesClients_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbNotesClients.TextChanged
    Me.Modifiee = True
  End Sub

  Private Sub tbNotesSAV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbNotesSAV.TextChanged
    Me.Modifiee = True
    Me.NotesSAV = True
  End Sub

  Private Sub tbNotesADV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbNotesADV.TextChanged
    Me.Modifiee = True
    Me.NotesADV = True
  End Sub

  Private Sub tbNotesDirCo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbNotesDirCo.TextChanged
    Me.Modifiee = True
    Me.NotesDIRCO = True
  End Sub

  Private Sub U_IXVINOR_NbPieces_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles U_IXVINOR_NbPieces.TextChanged
    Me.Modifiee = True
  End Sub

  Private Sub _dt_U_IXVINOR_ProcRapp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _dt_U_IXVINOR_ProcRapp.ValueChanged
    Me.Modifiee = True
  End Sub

  Private Sub _dt_U_IXVINOR_ProcVisite_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _dt_U_IXVINOR_ProcVisite.ValueChanged
    Me.Modifiee = True
  End Sub

  Private Sub bSelClient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSelClient.Click
    SelectClient()
  End Sub
  ''' <summary>
  ''' Opens the business partner list in selection mode with the current code as search text, unless
  ''' the code is "*". Whatever code the list returns is then checked without opening the list
  ''' again.
  ''' </summary>
  Private Sub SelectClient()
    Dim BPform As New frmListeBP
    BPform.SetMode(frmListeBP.enMode.Selection)
    If Me.CardCode.Text.Trim <> "*" Then BPform.tRecherche.Text = Me.CardCode.Text
    BPform.ShowDialog()
    Me.CardCode.Text = BPform.CardCode
    BPform.Close()
    CheckCardCode(False)
    Me.Details.Focus()
  End Sub

  Private Sub CardCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CardCode.LostFocus
    CheckCardCode()
    Me.Details.Focus()
  End Sub
  ''' <summary>
  ''' The static flag stops a nested check that could open the list, for example one raised from
  ''' LostFocus while the selection dialog is showing, from opening a second list. Calls with
  ''' pOpenfrmListeBP False always run.
  ''' </summary>
  Friend Sub CheckCardCode(Optional ByVal pOpenfrmListeBP As Boolean = True)
    Static sAlreadyChecking As Boolean = False

    If sAlreadyChecking And pOpenfrmListeBP Then Exit Sub

    sAlreadyChecking = True
    LoadCardName(pOpenfrmListeBP)
    sAlreadyChecking = False
  End Sub
  ''' <summary>
  ''' An empty code clears the name. A code that is unknown or marked Actif 'N' opens the selection
  ''' list when allowed, and otherwise leaves the name as it was.
  ''' </summary>
  Friend Sub LoadCardName(Optional ByVal pOpenfrmListeBP As Boolean = True)
    Dim rs As New ADODB.Recordset

    If Me.CardCode.Text.Trim = "" Then
      Me.CardName.Text = ""
      Exit Sub
    End If


    rs.Open("SELECT CardName FROM OCRD WHERE CardCode='" & Objets.StrClean(Me.CardCode.Text, False) & "' and Actif<>'N'", modB1MobileClient.ADOcn)
    If rs.EOF Then
      If pOpenfrmListeBP Then SelectClient()
    Else
      Me.CardName.Text = rs.Fields("CardName").Value
      rs.Close()
    End If
  End Sub

  Private Sub tMemo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tMemo.TextChanged
    Me.Modifiee = True
  End Sub

  Private Sub cMemoDestinataire_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cMemoDestinataire.SelectedIndexChanged
    Me.Modifiee = True
  End Sub

  ''' <summary>
  ''' Hit-tests the click point, and only choice cells, whose Tag is above 0, change anything. For
  ''' example, clicking the third choice of question 4 sets Qcm.lines(4) to 3 and moves the "X" to
  ''' that cell.
  ''' </summary>
  Private Sub LvQcm_ClickItem(ByRef mousePosition As System.Drawing.Point)
    Dim info As ListViewHitTestInfo

    info = LvQcm.HitTest(mousePosition)
    If info.Item IsNot Nothing AndAlso info.SubItem IsNot Nothing Then
      Dim lsubItem As ListViewItem.ListViewSubItem = info.SubItem
      If lsubItem.Tag IsNot Nothing AndAlso lsubItem.Tag > 0 Then
        Dim lnewAnswer As Integer = lsubItem.Tag
        Dim lId As Integer = info.Item.Tag
        Qcm.lines(lId) = lnewAnswer
        SetLVItemVal(info.Item, lnewAnswer)
        Me.Modifiee = True
      End If
    End If
  End Sub
  Private Sub LvQcm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvQcm.Click
    ' MousePosition is in screen coordinates, so it is converted to grid coordinates before the
    ' hit test. The double-click handler does the same.
    Dim pos As Drawing.Point = LvQcm.PointToClient(MousePosition)

    LvQcm_ClickItem(pos)

  End Sub

  Private Sub LvQcm_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvQcm.DoubleClick
    Dim pos As Drawing.Point = LvQcm.PointToClient(MousePosition)

    LvQcm_ClickItem(pos)
  End Sub

  ''' <summary>
  ''' Keeps the selection button square and as tall as the code box after a font change.
  ''' </summary>
  Private Sub CardCode_FontChanged(sender As Object, e As EventArgs) Handles CardCode.FontChanged
    bSelClient.Height = CardCode.PreferredHeight
    bSelClient.Width = CardCode.PreferredHeight
  End Sub

  Private Sub cTransmettre_CheckedChanged(sender As Object, e As EventArgs) Handles cTransmettre.CheckedChanged
    Modifiee = True
  End Sub

  Private Sub Notes_TextChanged(sender As Object, e As EventArgs) Handles Notes.TextChanged
    Modifiee = True
  End Sub

  Private Sub CheckBoxAlerteDirco_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxAlerteDirco.CheckedChanged
    Modifiee = True
  End Sub
End Class
