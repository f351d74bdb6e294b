' Fills the secondary tabs of the customer form and handles saving, browsing between customers and
' opening related documents. The loaders read the current customer code in strCardCode, query the
' shared ADO connection ADOcn, and fill list views or grids. The sales statistics loader builds a
' column list whose positions must match the fixed indexes used by FormatCellsOfdgStats. SaveBP
' walks the control tree through GenerateUpdForControls to build one UPDATE of OCRD. The Move
' routines find a neighbouring code with MIN or MAX, wrap around at either end, and pass the code
' to LoadBP.
Imports System.Windows.Forms
Imports System.Data
Imports ObsaTix

Partial Public Class frmBP
    Inherits System.Windows.Forms.Form

#Region "Controles"

#End Region

#Region "SAV"
    ''' <summary>
    ''' Rebuilds the service-call list for the current customer, newest callID first. The item text
    ''' is the callID. Every other column whose Tag names a query field gets that field as a
    ''' subitem, so adding a tagged column is enough to show another field. Columns with an empty
    ''' Tag are skipped.
    ''' </summary>
    Public Sub LoadBPSAV()
        Dim rsSAV As New ADODB.Recordset
        Dim strReq As String
        Dim LVIadded As ListViewItem

        LVSAV.Items.Clear()
        ' Status -1, -2 and -3 become the three French labels, and any other value becomes '?'.
        ' The left joins keep calls that have no call type or contact.
        strReq = "SELECT T1.*, IIF(status=-1,'Clôturé',IIF(status=-2,'En cours',IIF(status=-3,'Ouvert','?'))) as strStatus, T2.Name as strCallType, T3.Name as Contact FROM (OSCL T1 LEFT JOIN OSCT T2 ON T2.callTypeID=T1.callType) LEFT JOIN OCPR T3 ON T3.CntctCode=T1.contctCode WHERE customer='" & Objets.StrClean(strCardCode, False) & "' ORDER BY callID DESC"
        rsSAV.Open(strReq, ADOcn)
        Do Until rsSAV.EOF
            LVIadded = LVSAV.Items.Add(rsSAV.Fields("callID").Value)
            For Each colsh As ColumnHeader In LVSAV.Columns
                If colsh.Tag <> "" AndAlso colsh.Tag <> "callID" Then
                    Dim temp As String = Objets.GetStr(rsSAV.Fields(colsh.Tag).Value, False)
                    ' When GetStr yields an empty string, that string is added so the cell stays
                    ' blank. Otherwise the raw field value is added.
                    If temp = "" Then
                        LVIadded.SubItems.Add(temp)
                    Else
                        LVIadded.SubItems.Add(rsSAV.Fields(colsh.Tag).Value)
                    End If
                End If
            Next
            rsSAV.MoveNext()
        Loop
        rsSAV.Close()
    End Sub
#End Region

#Region "Stats vente"
    ''' <summary>
    ''' Runs two queries on StatsClientMarques: one row per brand, then a single totals row. Both
    ''' tables go into one DataSet, and each grid picks its table through DataMember. Column headers
    ''' use the current year and the previous one, read from the clock on each call.
    ''' </summary>
    Public Sub LoadBPStatsVente()
        Dim strReq As String
        Dim ds As DataSet = New DataSet

        Dim annéeN As String = Year(Now).ToString
        Dim annéeNm1 As String = (Year(Now) - 1).ToString

        strReq = "SELECT FirmName as [Marque], " &
                 "QteNm1 as [Qte facturée " & annéeNm1 & "], "

        ' The column list changes with IsBelriLorMode: 7 columns without discount and freight, 13
        ' with them. FormatCellsOfdgStats indexes columns by position, so its flag must match the
        ' mode used here.
        If IsBelriLorMode() Then
            ' iif(isnull(...),0,...) shows a missing discount or freight value as 0 instead of a
            ' blank cell.
            strReq &= "iif(isnull(RemiseNm1),0,RemiseNm1)" & " as [Remise " & annéeNm1 & "], " &
                      "iif(isnull(FretNm1),0,FretNm1)" & " as [Fret " & annéeNm1 & "], "
        End If

        strReq &= "CANm1 as [CA facturé " & annéeNm1 & "], " &
        "QteNm1D as [Qte facturée " & annéeNm1 & " à date], "

        If IsBelriLorMode() Then
            strReq &= "iif(isnull(RemiseNm1D),0,RemiseNm1D)" & " as [Remise " & annéeNm1 & " à date], " &
                      "iif(isnull(FretNm1D),0,FretNm1D)" & " as [Fret " & annéeNm1 & " à date], "
        End If

        strReq &= "CANm1D as [CA facturé " & annéeNm1 & " à date], " &
                  "QteN as [Qte facturée " & annéeN & " à date], "

        If IsBelriLorMode() Then
            strReq &= "iif(isnull(RemiseN),0,RemiseN)" & " as [Remise " & annéeN & " à date], " &
                      "iif(isnull(FretN),0,FretN)" & " as [Fret " & annéeN & " à date], "
        End If

        strReq &= "CAN as [CA facturé " & annéeN & " à date] " &
                  "FROM StatsClientMarques " &
                  "WHERE CardCode='" & Objets.StrClean(strCardCode, False) & "' " &
                  "ORDER BY FirmName"

        ' The table name given here is the key that DataMember uses at the binding below, so the
        ' two strings must stay identical.
        Dim dt As DataTable = ADOTools.QueryToDataTable(ADOcn, strReq, "StatsClientMarques")
        ds.Tables.Add(dt)
        Me.dgStatsMarque.DataSource = ds
        Me.dgStatsMarque.DataMember = "StatsClientMarques"

        ' Formatting runs after binding because the grid columns only exist once the DataMember is
        ' set. The flag must follow the same IsBelriLorMode test that shaped the query.
        If IsBelriLorMode() Then
            Me.FormatCellsOfdgStats(Me.dgStatsMarque, True)
        Else
            Me.FormatCellsOfdgStats(Me.dgStatsMarque)
        End If

        ' The literal 'Total' fills the brand position so the totals grid has the same column
        ' indexes as the detail grid. The SUM list must follow the detail column order exactly,
        ' including the optional discount and freight blocks, or the positional formats land on
        ' the wrong columns.
        strReq = "SELECT 'Total', SUM(QteNm1), "

        If IsBelriLorMode() Then
            strReq &= "SUM(iif(isnull(RemiseNm1),0,RemiseNm1)), " &
                      "SUM(iif(isnull(FretNm1),0,FretNm1)), "
        End If

        strReq &= "SUM(CANm1), " &
                  "SUM(QteNm1D), "

        If IsBelriLorMode() Then
            strReq &= "SUM(iif(isnull(RemiseNm1D),0,RemiseNm1D)), " &
                      "SUM(iif(isnull(FretNm1D),0,FretNm1D)), "
        End If

        strReq &= "SUM(CANm1D), " &
                  "SUM(QteN), "

        If IsBelriLorMode() Then
            strReq &= "SUM(iif(isnull(RemiseN),0,RemiseN)), " &
                      "SUM(iif(isnull(FretN),0,FretN)), "
        End If

        strReq &= "SUM(CAN) " &
                  "FROM StatsClientMarques " &
                  "WHERE CardCode='" & Objets.StrClean(strCardCode, False) & "'"

        Dim dt2 As DataTable = ADOTools.QueryToDataTable(ADOcn, strReq, "StatsClientMarquesTotaux")
        ds.Tables.Add(dt2)
        Me.dgStatsMarquesTotaux.DataSource = ds
        Me.dgStatsMarquesTotaux.DataMember = "StatsClientMarquesTotaux"

        If IsBelriLorMode() Then
            Me.FormatCellsOfdgStats(Me.dgStatsMarquesTotaux, True)
        Else
            Me.FormatCellsOfdgStats(Me.dgStatsMarquesTotaux)
        End If

    End Sub
#End Region

#Region "Stats reprise"
    ''' <summary>
    ''' Same two-grid pattern over StatsClientMarquesReprises, with a fixed 7-column layout and no
    ''' discount or freight mode. FormatCellsOfdgStats is therefore called without the flag: columns
    ''' 1, 3 and 5 are quantities and 2, 4 and 6 are amounts.
    ''' </summary>
    Public Sub LoadBPStatsReprises()
        Dim strReq As String
        Dim ds As DataSet = New DataSet

        Dim annéeN As String = Year(Now).ToString
        Dim annéeNm1 As String = (Year(Now) - 1).ToString

        strReq = "SELECT FirmName as [Marque], " &
                 "QteNm1" & " as [Qte reprise " & annéeNm1 & "], " &
                 "CANm1" & " as [Avoir reprise " & annéeNm1 & "], " &
                 "QteNm1D" & " as [Qte reprise " & annéeNm1 & " à date], " &
                 "CANm1D" & " as [Avoir reprise " & annéeNm1 & " à date], " &
                 "QteN" & " as [Qte reprise " & annéeN & "], " &
                 "CAN" & " as [Avoir reprise " & annéeN & "] " &
                 "FROM StatsClientMarquesReprises " &
                 "WHERE CardCode='" & Objets.StrClean(strCardCode, False) & "' " &
                 "ORDER BY FirmName"

        Dim dt As DataTable = ADOTools.QueryToDataTable(ADOcn, strReq, "StatsClientMarquesReprises")
        ds.Tables.Add(dt)
        Me.dgStatsMarqueReprises.DataSource = ds
        Me.dgStatsMarqueReprises.DataMember = "StatsClientMarquesReprises"
        Me.FormatCellsOfdgStats(Me.dgStatsMarqueReprises)

        ' The sums mirror the detail columns one for one after the 'Total' label.
        strReq = "SELECT 'Total', SUM(QteNm1), SUM(CANm1), SUM(QteNm1D), SUM(CANm1D), SUM(QteN), SUM(CAN) " &
                 "FROM StatsClientMarquesReprises " &
                 "WHERE CardCode='" & Objets.StrClean(strCardCode, False) & "'"

        Dim dt2 As DataTable = ADOTools.QueryToDataTable(ADOcn, strReq, "StatsClientMarquesReprisesTotaux")
        ds.Tables.Add(dt2)
        Me.dgStatsMarqueReprisesTotaux.DataSource = ds
        Me.dgStatsMarqueReprisesTotaux.DataMember = "StatsClientMarquesReprisesTotaux"
        Me.FormatCellsOfdgStats(Me.dgStatsMarqueReprisesTotaux)
    End Sub
#End Region

#Region "TabPages perso"
    Public Sub LoadBPTabsPersos()
        Dim rsTabs As New ADODB.Recordset
        Dim rs As New ADODB.Recordset
        ' Each row of MG2S_B1M_BPTAB (écrite par clsGetterBPTabs) names a table to show as an extra read-only tab. Names
        ' that are not existing tables are skipped.
        If ADOTools.TableExists(ADOcn, "MG2S_B1M_BPTAB") = True Then
            rsTabs.Open("SELECT TableName, TableDesc FROM MG2S_B1M_BPTAB", ADOcn)
            While rsTabs.EOF = False
                Dim strTabName As String = Objets.GetStr(rsTabs.Fields("TableName").Value, False)
                If (ADOTools.TableExists(ADOcn, strTabName)) Then
                    Dim myTab As New TabPage
                    myTab.Name = strTabName
                    myTab.Text = Objets.GetStr(rsTabs.Fields("TableDesc").Value, False)
                    ' Each listed table must have a CardCode column. It is the filter here, and it
                    ' is looked up by name when it is hidden below. The recordset rs is reused for
                    ' every listed table, so it is closed before the next row.
                    rs.Open("SELECT * FROM [" & strTabName & "] WHERE CardCode='" & Objets.StrClean(strCardCode, False) & "'", ADOcn)
                    Dim dtTab As DataTable = ADOTools.RecordSetToDataTable(rs, "")
                    rs.Close()
                    Dim NewDG As New DataGrid
                    ' Setting ColumnMapping to Hidden keeps the customer code out of the displayed
                    ' grid while the column stays in the table.
                    dtTab.Columns("CardCode").ColumnMapping = MappingType.Hidden
                    NewDG.DataSource = dtTab
                    NewDG.ReadOnly = True
                    myTab.Controls.Add(NewDG)
                    ' Dock is set after the grid is added to the tab so it fills the page.
                    NewDG.Dock = DockStyle.Fill
                    ' L'onglet du client précédent est remplacé
                    If Me.Tabs.TabPages.ContainsKey(strTabName) Then Me.Tabs.TabPages.RemoveByKey(strTabName)
                    Me.Tabs.TabPages.Add(myTab)
                End If
                rsTabs.MoveNext()
            End While
            rsTabs.Close()
        End If
    End Sub
#End Region

#Region "Méthodes diverses"
    ''' <summary>
    ''' Formats the statistics grids by position. Column 0 (brand or 'Total') is left-aligned and
    ''' every other column is right-aligned. Quantities use "0" and amounts use "c", the current
    ''' culture's currency format. With pRemiseFret, each year block is quantity, discount, freight,
    ''' amount, which gives quantities at 1, 5 and 9. Without it, the blocks are quantity and
    ''' amount, which gives quantities at 1, 3 and 5. The grid must have at least 13 or 7 columns
    ''' respectively.
    ''' </summary>
    Private Sub FormatCellsOfdgStats(dg As DataGridView, Optional pRemiseFret As Boolean = False)
        dg.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        dg.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        If pRemiseFret Then
            dg.Columns(1).DefaultCellStyle.Format = "0"
            dg.Columns(2).DefaultCellStyle.Format = "c"
            dg.Columns(3).DefaultCellStyle.Format = "c"
            dg.Columns(4).DefaultCellStyle.Format = "c"
            dg.Columns(5).DefaultCellStyle.Format = "0"
            dg.Columns(6).DefaultCellStyle.Format = "c"
            dg.Columns(7).DefaultCellStyle.Format = "c"
            dg.Columns(8).DefaultCellStyle.Format = "c"
            dg.Columns(9).DefaultCellStyle.Format = "0"
            dg.Columns(10).DefaultCellStyle.Format = "c"
            dg.Columns(11).DefaultCellStyle.Format = "c"
            dg.Columns(12).DefaultCellStyle.Format = "c"

            For i As Integer = 1 To 12
                dg.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dg.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
        Else
            dg.Columns(1).DefaultCellStyle.Format = "0"
            dg.Columns(2).DefaultCellStyle.Format = "c"
            dg.Columns(3).DefaultCellStyle.Format = "0"
            dg.Columns(4).DefaultCellStyle.Format = "c"
            dg.Columns(5).DefaultCellStyle.Format = "0"
            dg.Columns(6).DefaultCellStyle.Format = "c"

            For i As Integer = 1 To 6
                dg.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                dg.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
        End If


    End Sub

    ''' <summary>
    ''' Joins the checked day names in week order with ", ". Dimanche is appended without a
    ''' separator, so the trailing ", " only remains when Sunday is unchecked and is then removed.
    ''' Example: Lundi and Mercredi checked gives "Lundi, Mercredi, ", which is trimmed to "Lundi,
    ''' Mercredi". With no box checked the result is an empty string.
    ''' </summary>
    Private Function BuildU_IXVINOR_B1M_JOURSOUV() As String
        Dim strTagReturn As String = ""
        If cLundi.Checked = True Then
            strTagReturn = strTagReturn & "Lundi, "
        End If
        If cMardi.Checked = True Then
            strTagReturn = strTagReturn & "Mardi, "
        End If
        If cMercredi.Checked = True Then
            strTagReturn = strTagReturn & "Mercredi, "
        End If
        If cJeudi.Checked = True Then
            strTagReturn = strTagReturn & "Jeudi, "
        End If
        If cVendredi.Checked = True Then
            strTagReturn = strTagReturn & "Vendredi, "
        End If
        If cSamedi.Checked = True Then
            strTagReturn = strTagReturn & "Samedi, "
        End If
        If cDimanche.Checked = True Then
            strTagReturn = strTagReturn & "Dimanche"
        End If
        If strTagReturn.EndsWith(", ") = True Then
            strTagReturn = strTagReturn.Remove(strTagReturn.LastIndexOf(", "))
        End If
        Return strTagReturn
    End Function

    ''' <summary>
    ''' Matches three-letter prefixes anywhere in the text, ignoring case. The boxes of the
    ''' previous customer are cleared first (browsing reloads the same form).
    ''' </summary>
    Private Sub ReadU_IXVINOR_B1M_JOURSOUV(ByVal pU_IXVINOR_B1M_JOURSOUV As String)
        ' No full day name produced by BuildU_IXVINOR_B1M_JOURSOUV contains another day's prefix,
        ' so its output reads back exactly. For example, "Lundi, Mercredi" checks only cLundi and
        ' cMercredi.
        For Each c As CheckBox In {cLundi, cMardi, cMercredi, cJeudi, cVendredi, cSamedi, cDimanche}
            c.Checked = False
        Next
        If pU_IXVINOR_B1M_JOURSOUV.IndexOf("lun", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
            cLundi.Checked = True
        End If
        If pU_IXVINOR_B1M_JOURSOUV.IndexOf("mar", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
            cMardi.Checked = True
        End If
        If pU_IXVINOR_B1M_JOURSOUV.IndexOf("mer", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
            cMercredi.Checked = True
        End If
        If pU_IXVINOR_B1M_JOURSOUV.IndexOf("jeu", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
            cJeudi.Checked = True
        End If
        If pU_IXVINOR_B1M_JOURSOUV.IndexOf("ven", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
            cVendredi.Checked = True
        End If
        If pU_IXVINOR_B1M_JOURSOUV.IndexOf("sam", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
            cSamedi.Checked = True
        End If
        If pU_IXVINOR_B1M_JOURSOUV.IndexOf("dim", 0, StringComparison.CurrentCultureIgnoreCase) > -1 Then
            cDimanche.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Writes the form back to the customer's OCRD row in one UPDATE. The Substring removes the
    ''' final ", " left by the generated column list, which assumes at least one control contributed
    ''' a pair. The opening days are appended separately because check boxes produce nothing in
    ''' GenerateUpdForControls. Every save also sets B1MStatut to 'Modifié'.
    ''' </summary>
    Public Sub SaveBP()
        Dim strReq As String
        Dim jours As String = BuildU_IXVINOR_B1M_JOURSOUV()
        strReq = "UPDATE OCRD SET "
        strReq &= GenerateUpdHeadersControls()
        strReq = strReq.Substring(0, strReq.Length - 2)
        strReq &= ", U_IXVINOR_B1M_JOURSOUV='" & Objets.StrClean(jours, False) & "' "
        strReq &= ", B1MStatut='Modifié' WHERE CardCode='" & Objets.StrClean(strCardCode, False) & "'"
        ExecuteQuery(strReq)
    End Sub

    Public Function GenerateUpdHeadersControls() As String
        Dim strReq As String = ""
        GenerateUpdForControls(Me, strReq)
        Return strReq
    End Function

    ''' <summary>
    ''' Appends "[name]='value', " for each editable field under pControl. The control's Name is the
    ''' column name, after dropping its first pNbSubString characters when that count is positive.
    ''' Container types are matched by their exact type name and recursed into, so controls inside
    ''' other containers, such as a GroupBox or SplitContainer, are not reached. Read-only text
    ''' boxes and disabled hour selectors are skipped. Combo boxes are always written. Any other
    ''' control type adds nothing.
    ''' </summary>
    Public Sub GenerateUpdForControls(ByRef pControl As Control, ByRef pReq As String, Optional ByVal pNbSubString As Integer = 0)
        For Each ctrl As Control In pControl.Controls
            Dim strFieldName As String = ctrl.Name
            If pNbSubString > 0 Then
                strFieldName = strFieldName.Substring(pNbSubString)
            End If
            Dim strTypeName As String = ctrl.GetType().Name
            If strTypeName = GetType(Panel).Name OrElse strTypeName = GetType(TabControl).Name OrElse strTypeName = GetType(TabPage).Name OrElse strTypeName = GetType(TableLayoutPanel).Name Then
                GenerateUpdForControls(ctrl, pReq, pNbSubString)
            ElseIf strTypeName = GetType(TextBox).Name Then
                Dim txt As TextBox = CType(ctrl, TextBox)
                If Not txt.ReadOnly Then
                    pReq = pReq & "[" & strFieldName & "]='" & Objets.StrClean(txt.Text, False) & "', "
                End If
            ElseIf strTypeName = GetType(ComboBox).Name Then
                pReq = pReq & "[" & strFieldName & "]='" & Objets.StrClean(CType(ctrl, ComboBox).Text, False) & "', "
            ElseIf strTypeName = GetType(ctrlHourSelect).Name Then
                Dim hourSelect As ctrlHourSelect = CType(ctrl, ctrlHourSelect)
                If hourSelect.Enabled Then
                    pReq = pReq & "[" & strFieldName & "]='" & Objets.StrClean(hourSelect.Text, False) & "', "
                End If
            End If
        Next
    End Sub

#End Region

#Region "Navigation"
    ''' <summary>
    ''' Loads the customer with the smallest code. OCRD must hold at least one customer, because an
    ''' empty table gives a null that CStr cannot convert.
    ''' </summary>
    Public Sub MoveFirst()
        Dim strReq As String
        Dim rs As New ADODB.Recordset
        strReq = "SELECT MIN(CardCode) FROM OCRD"
        rs.Open(strReq, ADOcn)
        LoadBP(CStr(rs.Fields(0).Value))
        rs.Close()
    End Sub

    ''' <summary>
    ''' Moves to the smallest code greater than the current one, using the database's string
    ''' ordering of codes. An aggregate with no match returns one null row rather than no rows,
    ''' which is why DBNull is tested alongside EOF. Past the last code it wraps to MoveFirst.
    ''' </summary>
    Public Sub MoveNext()
        Dim strReq As String
        Dim rs As New ADODB.Recordset
        strReq = "SELECT MIN(CardCode) FROM OCRD WHERE CardCode>'" & Objets.StrClean(strCardCode, False) & "'"
        rs.Open(strReq, ADOcn)
        If rs.EOF = True OrElse IsDBNull(rs.Fields(0).Value) Then
            MoveFirst()
        Else
            LoadBP(CStr(rs.Fields(0).Value))
        End If
        rs.Close()
    End Sub

    ''' <summary>
    ''' Mirror of MoveNext: takes the largest code below the current one and wraps to MoveLast when
    ''' there is none.
    ''' </summary>
    Public Sub MovePrevious()
        Dim strReq As String
        Dim rs As New ADODB.Recordset
        strReq = "SELECT MAX(CardCode) FROM OCRD WHERE CardCode<'" & Objets.StrClean(strCardCode, False) & "'"
        rs.Open(strReq, ADOcn)
        If rs.EOF = True OrElse IsDBNull(rs.Fields(0).Value) Then
            MoveLast()
        Else
            LoadBP(CStr(rs.Fields(0).Value))
        End If
        rs.Close()
    End Sub

    Public Sub MoveLast()
        Dim strReq As String
        Dim rs As New ADODB.Recordset
        strReq = "SELECT MAX(CardCode) FROM OCRD"
        rs.Open(strReq, ADOcn)
        LoadBP(CStr(rs.Fields(0).Value))
        rs.Close()
    End Sub
#End Region

#Region "Adresses"
    ''' <summary>
    ''' Top-level nodes are group headings rather than addresses. Selecting one clears the selection
    ''' and stops. For a child node, the heading text decides the address type: S under "Adresses de
    ''' livraison", B otherwise. The radio buttons are disabled so they only display that type. The
    ''' row is looked up by customer, type and the node text as Address, and LoadControls copies it
    ''' into the detail panel. The edit buttons are enabled only when the addresses tab is not
    ''' read-only.
    ''' </summary>
    Private Sub TVAdresses_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVAdresses.AfterSelect
        Dim strAdrType As String
        Dim strReq As String
        Dim rs As New ADODB.Recordset

        If TVAdresses.SelectedNode.Parent Is Nothing Then
            TVAdresses.SelectedNode = Nothing
            Exit Sub
        End If

        AdrTypeFact.Enabled = False
        AdrTypeLivr.Enabled = False
        If TVAdresses.SelectedNode.Parent.Text = "Adresses de livraison" Then
            AdrTypeLivr.Checked = True
            strAdrType = "S"
        Else
            AdrTypeFact.Checked = True
            strAdrType = "B"
        End If
        strReq = "SELECT * FROM CRD1 WHERE CardCode='" & Objets.StrClean(strCardCode, False) & "' AND AdresType='" & Objets.StrClean(strAdrType, False) & "' AND Address='" & Objets.StrClean(TVAdresses.SelectedNode.Text, False) & "'"
        rs.Open(strReq, ADOcn)
        LoadControls(SplitContainer2.Panel2, rs, 0)
        rs.Close()
        If Not bTab_Adresses_IsReadOnly Then
            bModAdr.Enabled = True
            bModAdr.Text = "&Modifier"
            bSupAdr.Enabled = True
        End If
    End Sub
#End Region

#Region "Contacts"
    ''' <summary>
    ''' Keeps the single visible column as wide as the list minus 4 pixels. Resizing is skipped
    ''' while the list is 100 pixels or narrower, or before columns exist.
    ''' </summary>
    Private Sub LVContacts_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVContacts.Resize
        If LVContacts.Width > 100 AndAlso LVContacts.Columns.Count > 0 Then
            LVContacts.Columns(0).Width = LVContacts.Width - 4
        End If
    End Sub

    ''' <summary>
    ''' The event also fires when the selection is emptied, so the count check skips that case. The
    ''' contact is found by customer and the item text as Name, then copied into the detail panel.
    ''' The edit buttons follow the read-only flag of the contacts tab.
    ''' </summary>
    Private Sub LVContacts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVContacts.SelectedIndexChanged
        Dim strReq As String
        Dim rs As New ADODB.Recordset
        If LVContacts.SelectedItems.Count >= 1 Then
            strReq = "SELECT * FROM OCPR WHERE CardCode='" & Objets.StrClean(strCardCode, False) & "' AND [Name]='" & Objets.StrClean(LVContacts.SelectedItems(0).Text, False) & "'"
            rs.Open(strReq, ADOcn)
            LoadControls(SplitContainer1.Panel2, rs, 3)
            rs.Close()
            If Not bTab_Contacts_IsReadOnly Then
                bModCon.Enabled = True
                bModCon.Text = "&Modifier"
                bSupCon.Enabled = True
            End If
        End If
    End Sub

#End Region

#Region "Rouvrir docs"
    ''' <summary>
    ''' The first column holds the order number, which is converted with CInt and loaded into a BC
    ''' document form. LoadDoc can dispose the form when loading is refused, so IsDisposed is
    ''' checked before the form is attached to the MDI parent. Manual StartPosition lets the saved
    ''' size and position apply.
    ''' </summary>
    Private Sub LVCommandes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVCommandes.DoubleClick
        If LVCommandes.SelectedItems.Count > 0 Then
            Dim myDocForm As New frmReprise
            myDocForm.SetTypeDoc(clsFrmDocBase.enTypeDoc.BC)
            myDocForm.LoadDoc(CInt(LVCommandes.SelectedItems(0).Text), False)
            If myDocForm.IsDisposed Then Exit Sub ' chargement refusé : le document s'est fermé
            myDocForm.MdiParent = frmMasterInstance
            myDocForm.StartPosition = FormStartPosition.Manual
            Objets.WinFormLoadSizePos(myDocForm, "", False)
            myDocForm.Show()
        End If
    End Sub

    ''' <summary>
    ''' Same reopening sequence for return documents, loaded with the Avoir type.
    ''' </summary>
    Private Sub LVReprises_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVReprises.DoubleClick
        If LVReprises.SelectedItems.Count > 0 Then
            Dim myDocForm As New frmReprise
            myDocForm.SetTypeDoc(clsFrmDocBase.enTypeDoc.Avoir)
            myDocForm.LoadDoc(CInt(LVReprises.SelectedItems(0).Text), False)
            If myDocForm.IsDisposed Then Exit Sub ' chargement refusé : le document s'est fermé
            myDocForm.MdiParent = frmMasterInstance
            Objets.WinFormLoadSizePos(myDocForm, "", False)
            myDocForm.Show()
        End If
    End Sub

    ''' <summary>
    ''' Reopens an activity by the number in the first column into a visit form.
    ''' </summary>
    Private Sub LVActivites_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LVActivites.DoubleClick
        If LVActivites.SelectedItems.Count > 0 Then
            Dim myDocForm As New frmVisite
            myDocForm.LoadVisite(CInt(LVActivites.SelectedItems(0).Text), False)
            myDocForm.MdiParent = frmMasterInstance
            Objets.WinFormLoadSizePos(myDocForm, "", False)
            myDocForm.Show()
        End If
    End Sub
#End Region

#Region "Ouverture nouveau docs"
    Private Sub bCommande_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bCommande.Click
        Dim myDocForm As New frmReprise
        myDocForm.SetTypeDoc(clsFrmDocBase.enTypeDoc.BC)
        ' The new order takes its customer from the CardCode box on this form, and the code is
        ' checked before the form is shown. DoAfterShow runs only after Show.
        myDocForm.tCardCode2.Text = CardCode.Text
        myDocForm.CheckCardCode()
        myDocForm.MdiParent = frmMasterInstance
        myDocForm.StartPosition = FormStartPosition.Manual
        Objets.WinFormLoadSizePos(myDocForm, "", False)
        myDocForm.Show()
        myDocForm.DoAfterShow()
    End Sub
    ''' <summary>
    ''' Shared by both return buttons, which differ only in the return type passed here. The
    ''' sequence matches bCommande_Click: set the types and customer code, check the code, then show
    ''' the form and call DoAfterShow.
    ''' </summary>
    Private Sub NewReprise(pTypeReprise As frmReprise.enTypeReprise)
        Dim myDocForm As New frmReprise
        myDocForm.SetTypeDoc(clsFrmDocBase.enTypeDoc.Avoir)
        myDocForm.SetTypeReprise(pTypeReprise)
        myDocForm.tCardCode2.Text = CardCode.Text
        myDocForm.CheckCardCode()
        myDocForm.MdiParent = frmMasterInstance
        myDocForm.StartPosition = FormStartPosition.Manual
        Objets.WinFormLoadSizePos(myDocForm, "", False)
        myDocForm.Show()
        myDocForm.DoAfterShow()
    End Sub
    Private Sub bReprise_Click(sender As System.Object, e As System.EventArgs) Handles bReprise.Click
        NewReprise(frmReprise.enTypeReprise.PourAvoir)
    End Sub
    Private Sub bRepriseGratuite_Click(sender As System.Object, e As System.EventArgs) Handles bRepriseGratuite.Click
        NewReprise(frmReprise.enTypeReprise.ContreGratuite)
    End Sub
#End Region

#Region "Fermer"
    ''' <summary>
    ''' Saves only when the form was modified and the user may modify customers. The form closes in
    ''' every case, so unsaved changes without that right are discarded.
    ''' </summary>
    Private Sub bFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bFermer.Click
        If Modifiee AndAlso AuthModBP Then
            SaveBP()
        End If
        Close()
    End Sub
#End Region

End Class
