' Loads one business partner into this form and sets which parts of it can be edited. LoadBP reads
' the partner's row, fills the header controls whose names match its columns, then refreshes the
' addresses, contacts, orders, credit notes, activities, statistics and other tabs. Each of those
' loaders runs its own ADO query filtered on strCardCode, so LoadBP must set that field before
' calling them. Three recursive walkers descend through panels, tab controls, tab pages and table
' layouts so that a whole tab can be locked, cleared or filled in one call. SetReadOnlyToAuth
' turns the Auth* flags into header and per-tab read-only states.
Imports ObsaTix
Imports ObsaTix.Objets

Partial Public Class frmBP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Types are matched by their simple runtime type name, so a subclass of TextBox or ComboBox is
    ''' not matched and is left unchanged. TextBoxes get ReadOnly, while combo boxes,
    ''' ctrlHourSelect, radio buttons and check boxes are disabled instead. A child whose Name is a
    ''' key in pExcludedFieldWithKey is skipped together with everything inside it.
    ''' </summary>
    Public Sub SetReadOnlyForControls(ByRef pControl As System.Windows.Forms.Control, ByVal pReadOnlyValue As Boolean, Optional ByRef pExcludedFieldWithKey As Collection = Nothing)
        ' The same exclusion collection is passed down to every recursive call, so one set of
        ' names applies at all nesting levels.
        If pExcludedFieldWithKey Is Nothing Then pExcludedFieldWithKey = New Collection
        Dim refControl As System.Windows.Forms.Control
        For Each refControl In pControl.Controls
            If Not pExcludedFieldWithKey.Contains(refControl.Name) Then
                Select Case refControl.GetType().Name
                    Case (GetType(System.Windows.Forms.Panel)).Name, (GetType(System.Windows.Forms.TabControl)).Name, (GetType(System.Windows.Forms.TabPage)).Name, (GetType(System.Windows.Forms.TableLayoutPanel)).Name
                        Me.SetReadOnlyForControls(refControl, pReadOnlyValue, pExcludedFieldWithKey)
                    ' A SplitContainer is entered through Panel1 and Panel2 explicitly.
                    ' InitControls and LoadControls have no such case, so they do not reach
                    ' controls inside a SplitContainer.
                    Case (GetType(System.Windows.Forms.SplitContainer)).Name
                        Me.SetReadOnlyForControls(CType(refControl, System.Windows.Forms.SplitContainer).Panel1, pReadOnlyValue, pExcludedFieldWithKey)
                        Me.SetReadOnlyForControls(CType(refControl, System.Windows.Forms.SplitContainer).Panel2, pReadOnlyValue, pExcludedFieldWithKey)
                    Case (GetType(System.Windows.Forms.TextBox)).Name
                        CType(refControl, System.Windows.Forms.TextBox).ReadOnly = pReadOnlyValue
                    Case (GetType(System.Windows.Forms.ComboBox)).Name, (GetType(ctrlHourSelect)).Name, (GetType(System.Windows.Forms.RadioButton)).Name, (GetType(System.Windows.Forms.CheckBox)).Name
                        refControl.Enabled = Not pReadOnlyValue
                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' strCardType is toggled through Enabled, while the other header fields use ReadOnly. The
    ''' default True locks the header.
    ''' </summary>
    Protected Sub SetReadOnly_Header(Optional pVal As Boolean = True)
        strCardType.Enabled = Not pVal
        CardCode.ReadOnly = pVal
        CardName.ReadOnly = pVal
        GroupName.ReadOnly = pVal
        ChannlBP.ReadOnly = pVal
        CBPCardName.ReadOnly = pVal
    End Sub

    Protected Sub SetReadOnly_Tab_Details(Optional pVal As Boolean = True)
        Dim oExcludedFieldWithKey As New Collection
        ' Collection.Contains looks up keys, not values, so each name is also added as its key.
        ' These four controls keep their current state whatever pVal is.
        oExcludedFieldWithKey.Add("strU_ImpCom", "strU_ImpCom")
        oExcludedFieldWithKey.Add("SoldeEchu", "SoldeEchu")
        oExcludedFieldWithKey.Add("QryGroup17", "QryGroup17")
        oExcludedFieldWithKey.Add("strU_TYPESAV", "strU_TYPESAV")
        SetReadOnlyForControls(TabDetails, pVal, oExcludedFieldWithKey)
    End Sub

    Protected Sub SetReadOnly_Tab_Contacts(Optional pVal As Boolean = True)
        ' The flag is stored alongside the button states, mirroring the address tab.
        bTab_Contacts_IsReadOnly = pVal
        bNouvCon.Enabled = Not pVal
        bModCon.Enabled = Not pVal
        bSupCon.Enabled = Not pVal
        SetReadOnlyForControls(TabContacts, pVal)
    End Sub

    Protected Sub SetReadOnly_Tab_Adresses(Optional pVal As Boolean = True)
        ' LoadBPAdresses reads this flag, so it only re-enables the address buttons when the tab
        ' was last set editable.
        bTab_Adresses_IsReadOnly = pVal
        bNouvAdr.Enabled = Not pVal
        bModAdr.Enabled = Not pVal
        bSupAdr.Enabled = Not pVal
        SetReadOnlyForControls(TabAdresses, pVal)
    End Sub

    ''' <summary>
    ''' When AuthModBP is False, all sections are locked whatever the per-section flags say. When it
    ''' is True, the header still stays locked and each tab follows its own flag. For example, with
    ''' AuthModContactBP False, contacts and header are read-only while details and addresses depend
    ''' on their own flags.
    ''' </summary>
    Public Sub SetReadOnlyToAuth()
        Me.IsReadOnly = Not AuthModBP
        If AuthModBP Then
            SetReadOnly_Header(True)
            SetReadOnly_Tab_Details(Not AuthModDetailBP)
            SetReadOnly_Tab_Contacts(Not AuthModContactBP)
            SetReadOnly_Tab_Adresses(Not AuthModAddressBP)
        Else
            SetReadOnly_Header(True)
            SetReadOnly_Tab_Details(True)
            SetReadOnly_Tab_Contacts(True)
            SetReadOnly_Tab_Adresses(True)
        End If
    End Sub

    ''' <summary>
    ''' Returns False and closes the form when no row matches pCardCode. Otherwise it fills every
    ''' section and returns True. The SetModifiee(True) and SetModifiee(False) calls bracket the
    ''' load, and Modifiee is left False at the end.
    ''' </summary>
    Public Function LoadBP(ByVal pCardCode As String) As Boolean
        Dim tbLoad As New ADODB.Recordset
        SetModifiee(True)
        Me.strCardCode = pCardCode
        ' The OCRD.CardCode alias gives an unambiguous CardCode field, because * also returns
        ' StatsClient.CardCode. That second column is Null when the LEFT JOIN finds no stats row.
        tbLoad.Open("SELECT OCRD.CardCode AS CardCode, * FROM OCRD LEFT JOIN StatsClient ON StatsClient.CardCode=OCRD.CardCode WHERE OCRD.CardCode='" & StrClean(Me.strCardCode) & "'", ADOcn)
        If tbLoad.EOF Then
            frmMessageBoxOO.ShowMsg("Partenaire '" & pCardCode & "' inaccessible.", 1, "OK", Nothing, Nothing, "Chagement d'un partenaire", frmMessageBoxOO.en_TypeMsg.erreur)
            Me.Close()
            tbLoad.Close()
            Return (False)
        End If

        ' Every TextBox and ComboBox reached from the form must be named after a column of this
        ' query, since Fields() raises on an unknown name.
        Me.LoadBPHeaderControls(tbLoad)

        ' When AdvisedSlpCodes is non-blank, the overdue balance and its label are hidden.
        ' Otherwise the text just loaded is reformatted to two decimals with a literal space
        ' before the last three integer digits, for example 1234.5 becomes 1 234.50.
        If AdvisedSlpCodes.Trim <> "" Then
            Label5.Visible = False
            SoldeEchu.Visible = False
        Else
            SoldeEchu.Text = Format(xVal(SoldeEchu.Text), "# ##0.00")
        End If

        ReadU_IXVINOR_B1M_JOURSOUV(GetStr(tbLoad.Fields("U_IXVINOR_B1M_JOURSOUV").Value))

        ' Only exactly "Y" checks QryGroup17, and only exactly "Oui" marks the client active; any
        ' other value counts as false.
        Me.QryGroup17.Checked = (GetStr(tbLoad.Fields("QryGroup17").Value) = "Y")
        Me.ClientActif = (GetStr(tbLoad.Fields("Actif").Value) = "Oui")
        rCliActif.Checked = Me.ClientActif
        rCliInactif.Checked = Not Me.ClientActif
        ' An inactive client gets its four action buttons disabled.
        bCommande.Enabled = Me.ClientActif
        bReprise.Enabled = Me.ClientActif
        bRepriseGratuite.Enabled = Me.ClientActif
        bVisite.Enabled = Me.ClientActif

        '//Adresses
        Me.LoadBPAdresses()
        Me.LoadBPContacts()
        Me.LoadBPCommandes()
        Me.LoadBPAvoirs()
        Me.LoadBPActivites()
        ' These tab pages are removed, not hidden, when AdvisedSlpCodes is non-blank, and their
        ' loaders are skipped.
        If AdvisedSlpCodes.Trim <> "" Then
            Me.Tabs.TabPages.Remove(Me.TabStats)
        Else
            Me.LoadBPStatsVente()
        End If
        Me.LoadBPStatsReprises()
        If AdvisedSlpCodes.Trim <> "" Then
            Me.Tabs.TabPages.Remove(Me.TabGraphCA)
        Else
            Me.LoadGraphCa()
        End If
        Me.LoadLivrabilite()

        If AdvisedSlpCodes.Trim = "" Then Me.LoadBPTabsPersos()

        SetModifiee(False)
        Modifiee = False
        Return (True)

    End Function

#Region " Load BP Infos "
    Public Sub LoadBPHeaderControls(ByRef pTb As ADODB.Recordset)
        Me.LoadControls(Me, pTb)
    End Sub

    ''' <summary>
    ''' Clears the text of TextBoxes and combo-style controls, recursing through the same container
    ''' types as LoadControls. ctrlHourSelect is cast to ComboBox, so it must derive from it.
    ''' </summary>
    Public Sub InitControls(ByRef pControl As System.Windows.Forms.Control)
        Dim refControl As System.Windows.Forms.Control
        For Each refControl In pControl.Controls
            Select Case refControl.GetType().Name
                Case (GetType(System.Windows.Forms.Panel)).Name, (GetType(System.Windows.Forms.TabControl)).Name, (GetType(System.Windows.Forms.TabPage)).Name, (GetType(System.Windows.Forms.TableLayoutPanel)).Name
                    Me.InitControls(refControl)
                Case (GetType(System.Windows.Forms.TextBox)).Name
                    CType(refControl, System.Windows.Forms.TextBox).Text = ""
                Case (GetType(System.Windows.Forms.ComboBox)).Name, (GetType(ctrlHourSelect)).Name
                    CType(refControl, System.Windows.Forms.ComboBox).Text = ""
            End Select
        Next
    End Sub

    ''' <summary>
    ''' pNbSubString drops that many leading characters from each control Name before the column
    ''' lookup. For example, with 1, a TextBox named xCardName reads the field CardName.
    ''' </summary>
    Public Sub LoadControls(ByRef pControl As System.Windows.Forms.Control, ByRef pTb As ADODB.Recordset, Optional pNbSubString As Integer = 0)
        Dim refControl As System.Windows.Forms.Control
        Dim cFieldName As String
        For Each refControl In pControl.Controls
            cFieldName = refControl.Name
            If pNbSubString > 0 Then cFieldName = cFieldName.Substring(pNbSubString)
            Select Case refControl.GetType().Name
                Case (GetType(System.Windows.Forms.Panel)).Name, (GetType(System.Windows.Forms.TabControl)).Name, (GetType(System.Windows.Forms.TabPage)).Name, (GetType(System.Windows.Forms.TableLayoutPanel)).Name
                    Me.LoadControls(refControl, pTb, pNbSubString)
                Case (GetType(System.Windows.Forms.TextBox)).Name
                    CType(refControl, System.Windows.Forms.TextBox).Text = GetStr(pTb.Fields(cFieldName).Value)
                Case (GetType(System.Windows.Forms.ComboBox)).Name, (GetType(ctrlHourSelect)).Name
                    CType(refControl, System.Windows.Forms.ComboBox).Text = GetStr(pTb.Fields(cFieldName).Value)
            End Select
        Next
    End Sub
#End Region
#Region " Adresses "
    Public Sub LoadBPAdresses()
        Dim tb As New ADODB.Recordset
        Me.TVAdresses.Nodes.Clear()
        ' Rows are sorted by AdresType, so all "B" rows come first. The first loop stops at the
        ' first non-"B" row, and the second loop puts every remaining row under the delivery node.
        ' Any type that sorted before "B" would also land under delivery.
        tb.Open("SELECT AdresType, Address FROM CRD1 WHERE CardCode='" & StrClean(strCardCode) & "' ORDER BY AdresType, Address", ADOcn)

        Dim oNodAdrBill As TreeNode = Me.TVAdresses.Nodes.Add("Adresses de facturation")
        Do While Not tb.EOF AndAlso tb.Fields("AdresType").Value = "B"
            oNodAdrBill.Nodes.Add(tb.Fields("Address").Value)
            tb.MoveNext()
        Loop

        Dim oNodAdrShip As TreeNode = Me.TVAdresses.Nodes.Add("Adresses de livraison")
        Do Until tb.EOF
            oNodAdrShip.Nodes.Add(tb.Fields("Address").Value)
            tb.MoveNext()
        Loop
        tb.Close()
        Me.TVAdresses.ExpandAll()
        ' Clears the address detail panel so no fields remain from a previous partner.
        Me.InitControls(Me.SplitContainer2.Panel2)
        If Not Me.bTab_Adresses_IsReadOnly Then
            ' In editable mode, bModAdr is relabelled for adding, with the & making A its access
            ' key.
            Me.bModAdr.Text = "&Ajouter"
            Me.bModAdr.Enabled = True
            Me.bSupAdr.Enabled = True
        End If
    End Sub
#End Region
#Region " Contacts "
    Public Sub LoadBPContacts()
        Dim tb As New ADODB.Recordset
        Me.LVContacts.Items.Clear()
        Dim Requete As String = "SELECT [Name] FROM OCPR WHERE CardCode='" & StrClean(strCardCode) & "' ORDER BY [Name]"

        tb.Open(Requete, ADOcn)
        Do Until tb.EOF
            ' The contact name is used as both the item key and the item text. The -1 image index
            ' means no icon is shown.
            Me.LVContacts.Items.Add(GetStr(tb.Fields("Name").Value), GetStr(tb.Fields("Name").Value), -1)
            tb.MoveNext()
        Loop
        tb.Close()
        Me.InitControls(Me.SplitContainer1.Panel2)
        ' The first contact is preselected after the detail panel is cleared; an empty list leaves
        ' nothing selected.
        If Me.LVContacts.Items.Count > 0 Then Me.LVContacts.Items.Item(0).Selected = True
    End Sub
#End Region
#Region " Activités "
    Public Sub LoadBPActivites()
        Dim tb As New ADODB.Recordset
        Me.LVActivites.Items.Clear()
        Dim Requete As String = "SELECT T1.*, "
        ' BeginTime holds hours and minutes as one integer. For example, 930 gives Fix(9.3)=9
        ' shown as "09" and 930-900=30 shown as "30", so "09:30". A Null BeginTime gives an empty
        ' string.
        Requete &= "      IIF(IsNull(T1.BeginTime),'',Format(Fix(BeginTime/100),'00')+':'+Format(BeginTime-(Fix(BeginTime/100)*100),'00')) as strBeginTime, "
        Requete &= "      IIF(IsNull(T2.Name),'',T2.Name) as strCntctType, "
        Requete &= "      IIF(IsNull(T3.Name),'',T3.Name) as strCntctSbjct, "
        Requete &= "      IIF(IsNull(T4.Name),'',T4.Name) as strAction, "
        Requete &= "      T1.Details as Details, "
        Requete &= "      T5.[Memo] as [Memo], "
        Requete &= "      T5.SlpName as SlpName "
        Requete &= "FROM (((OCLG T1 "
        Requete &= "LEFT JOIN OCLT T2 ON T2.Code=T1.CntctType) "
        Requete &= "LEFT JOIN OCLS T3 ON T3.Code=T1.CntctSbjct) "
        Requete &= "LEFT JOIN trnOCLGAction T4 ON T4.Code=T1.Action) "
        Requete &= "LEFT JOIN OSLP T5 ON T5.SlpCode=T1.U_SlpCode "
        Requete &= "WHERE CardCode='" & StrClean(strCardCode) & "' "
        ' In this mode, only activities whose type name starts with B1M are listed. Activities
        ' with no type become "" and are excluded.
        If IsBelriLorMode() Then
            Requete &= "AND IIF(IsNull(T2.Name),'',T2.Name) LIKE 'B1M%' "
        End If
        Requete &= "ORDER BY Recontact DESC, BeginTime DESC"
        tb.Open(Requete, ADOcn)
        While Not tb.EOF
            ' Sub-items follow the designer order of the columns. Each tagged column other than
            ' ClgCode reads the field named by its Tag, and untagged columns are skipped.
            Dim oItem As System.Windows.Forms.ListViewItem = Me.LVActivites.Items.Add(tb.Fields("ClgCode").Value)
            Dim refCol As System.Windows.Forms.ColumnHeader
            For Each refCol In Me.LVActivites.Columns
                If refCol.Tag <> "" AndAlso refCol.Tag <> "ClgCode" Then
                    Dim cVal As String = GetStr(tb.Fields(refCol.Tag).Value)
                    ' Empty values are added as "". Other values are passed as the raw field value
                    ' and converted to text implicitly.
                    If cVal = "" Then
                        oItem.SubItems.Add(cVal)
                    Else
                        oItem.SubItems.Add(tb.Fields(refCol.Tag).Value)
                    End If

                End If
            Next
            tb.MoveNext()
        End While
        tb.Close()
    End Sub
#End Region
#Region " Header Docs "

#Region " Commandes "
    Public Sub LoadBPCommandes()
        Dim tb As New ADODB.Recordset
        Me.LVCommandes.Items.Clear()

        ' Sums RDR1 lines per order. QteLivTotal shows delivered/total, where delivered is
        ' Quantity minus OpenQty. For example, lines of 10 (4 open) and 5 (5 open) give " 6/ 15",
        ' because STR prefixes positive numbers with a space. An order with no lines shows " 0/
        ' 0".
        Dim Requete As String = "SELECT T0.DocEntry, T0.DocNum, T0.DocDate, T0.CardCode, T0.CardName, T0.NumAtCard, T0.DocDueDate, T0.DocStatus, IIF(T0.DocStatus='O','En cours','Terminé') AS strDocStatus, "
        Requete &= " STR(IIF(ISNULL(SUM(T1.Quantity)-SUM(T1.OpenQty)),0,SUM(T1.Quantity)-SUM(T1.OpenQty)))+'/'+STR(IIF(ISNULL(SUM(T1.Quantity)),0,SUM(T1.Quantity))) AS QteLivTotal, FORMAT(SUM(T1.LineTotal), ""Currency"") AS DocTotal "
        Requete &= " FROM ORDR T0 "
        Requete &= " LEFT JOIN RDR1 T1 ON T1.DocEntry=T0.DocEntry "
        Requete &= " WHERE T0.CardCode='" & StrClean(strCardCode) & "' "
        Requete &= " GROUP BY T0.DocEntry, T0.DocNum, T0.DocDate, T0.CardCode, T0.CardName, T0.NumAtCard, T0.DocDueDate, T0.DocStatus, IIF(T0.DocStatus='O','En cours','Terminé') "
        ' Within one date, DocNum is sorted as text, so 9 ranks above 10.
        Requete &= " ORDER BY T0.DocDate DESC, STR(DocNum) DESC"

        tb.Open(Requete, ADOcn)
        While Not tb.EOF
            Dim oItem As System.Windows.Forms.ListViewItem = Me.LVCommandes.Items.Add(tb.Fields("DocEntry").Value)
            Dim refCol As System.Windows.Forms.ColumnHeader
            For Each refCol In Me.LVCommandes.Columns
                ' Column Tags carry a one-character prefix that Substring(1) drops, so Tag
                ' "cDocNum" reads the field DocNum. The DocEntry column is skipped because the
                ' item text already holds it.
                If refCol.Tag <> "" AndAlso refCol.Tag <> "cDocEntry" Then
                    oItem.SubItems.Add(tb.Fields(refCol.Tag.ToString.Substring(1)).Value)
                End If
            Next
            tb.MoveNext()
        End While
        tb.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Uses the same tag-driven fill as LoadBPCommandes, but reads ORIN headers only, with no line
    ''' aggregation, into LVReprises.
    ''' </summary>
    Public Sub LoadBPAvoirs()
        Dim tb As New ADODB.Recordset
        Me.LVReprises.Items.Clear()
        Dim Requete As String = "SELECT DocEntry, DocNum, DocDate, CardCode, CardName, NumAtCard, DocDueDate, DocStatus, IIF(DocStatus='O','En cours','Terminé') AS strDocStatus FROM ORIN WHERE CardCode='" & StrClean(strCardCode) & "' ORDER BY DocNum DESC"
        tb.Open(Requete, ADOcn)
        While Not tb.EOF
            Dim oItem As System.Windows.Forms.ListViewItem = Me.LVReprises.Items.Add(tb.Fields("DocEntry").Value)
            Dim refCol As System.Windows.Forms.ColumnHeader
            For Each refCol In Me.LVReprises.Columns
                If refCol.Tag <> "" AndAlso refCol.Tag <> "cDocEntry" Then
                    oItem.SubItems.Add(tb.Fields(refCol.Tag.ToString.Substring(1)).Value)
                End If
            Next
            tb.MoveNext()
        End While
        tb.Close()
    End Sub
#End Region

End Class
