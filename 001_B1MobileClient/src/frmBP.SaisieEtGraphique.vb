' Lets the user maintain one business partner, identified by strCardCode, and shows its revenue
' figures. The contact and address buttons build SQL text from the controls in TableLayoutPanel5
' and TableLayoutPanel7, run it through modB1MobileClient.ExecuteQuery, and then mark the
' partner's OCRD row 'Modifié'. Each field-change handler flags the form as modified, and other
' handlers open mail links, other forms, and keep grid widths and window size in step. LoadGraphCa
' reads StatsClient into the dGraph_* fields and bGraph_Inited, then invalidates the panel.
' CaGraph_Paint draws from those fields, so LoadGraphCa must run first for a partner's figures to
' appear.
Imports ObsaTix
Imports ObsaTix.Objets

Partial Public Class frmBP
    Inherits System.Windows.Forms.Form

#Region "Data"

#End Region

#Region "ContactsV2"

    ' MAJ contact
    '
    Private Sub bModCon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bModCon.Click

        ' Saves the contact form: with no list selection it inserts a new OCPR row, otherwise it
        ' updates the selected contact, then flags the partner as modified and resets the contact
        ' panel to add mode.
        Dim SQL As String

        If CntName.Text.Trim = "" Then
            ObsaTix.frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strNomContactObligatoire, 1, "OK", Nothing, Nothing, Nothing, ObsaTix.frmMessageBoxOO.en_TypeMsg.information)
            Exit Sub
        End If

        ' Selection picks the path, so bNouvCon clears the selection to force an insert on the
        ' next click.
        If LVContacts.SelectedItems.Count < 1 Then

            ' Creation nouveau contact

            If LVContacts.Items.ContainsKey(CntName.Text.Trim) Then
                ' List items are added with the contact name as key, so ContainsKey rejects a
                ' second contact with the same trimmed name before any SQL runs.
                ObsaTix.frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strContactExisteDeja, 1, "OK", Nothing, Nothing, Nothing, ObsaTix.frmMessageBoxOO.en_TypeMsg.information)
                Exit Sub
            End If

            ' insert ... into
            SQL = "INSERT INTO OCPR (CardCode,"

            ' Colonnes
            For Each ctl As Control In TableLayoutPanel5.Controls
                If ctl.GetType.ToString = GetType(TextBox).ToString Or ctl.GetType.ToString = GetType(ComboBox).ToString Then
                    ' Column names are the control names minus their first three characters, e.g.
                    ' a control named CntName gives column [Name].
                    SQL = SQL & "[" & DirectCast(ctl, TextBox).Name.Substring(3) & "], "
                End If
            Next

            ' enlever la derniere virgule
            SQL = SQL.Substring(0, SQL.Length - 2)

            ' CardCode is listed first among the columns and gets the partner code as its first
            ' value.
            SQL = SQL & ") VALUES ('" & StrClean(strCardCode, False) & "', "

            ' valeurs
            For Each ctl As Control In TableLayoutPanel5.Controls
                ' This loop walks the same Controls collection in the same order as the column
                ' loop, so the nth value lines up with the nth column; single quotes are doubled
                ' to keep each value inside its SQL literal.
                If (ctl.GetType.ToString = GetType(TextBox).ToString) Or (ctl.GetType.ToString = GetType(ComboBox).ToString) Then
                    SQL = SQL & "'" & DirectCast(ctl, TextBox).Text.Replace("'", "''") & "', "
                End If
            Next

            ' enlever la derniere virgule
            SQL = SQL.Substring(0, SQL.Length - 2) & ")"

            modB1MobileClient.ExecuteQuery(SQL)

            ' The item gets the name as both key and text, which is what the duplicate check and
            ' the UPDATE/DELETE WHERE clauses rely on.
            LVContacts.Items.Add(CntName.Text.Trim(), CntName.Text.Trim(), -1)
        Else
            ' Update contact existant

            SQL = "UPDATE OCPR SET "
            ' The helper receives SQL and the prefix length 3; the next line assumes the result
            ' ends with a two-character separator to trim.
            GenerateUpdForControls(TableLayoutPanel5, SQL, 3)

            ' enlever la derniere virgule
            SQL = SQL.Substring(0, SQL.Length - 2)

            ' place clause where
            SQL = SQL & " WHERE [CardCode] = '" & StrClean(strCardCode, False) & "' AND [Name] = '" & StrClean(LVContacts.SelectedItems(0).Text, False) & "'"

            ' The WHERE clause still uses the selected item's old text, so the item is renamed
            ' only after this query has run.
            modB1MobileClient.ExecuteQuery(SQL)

            LVContacts.SelectedItems(0).Text = CntName.Text.Trim()
            LVContacts.SelectedItems(0).Name = CntName.Text.Trim()

        End If

        ' changer le statut

        SQL = "UPDATE OCRD SET B1MStatut='Modifié' WHERE CardCode='" & StrClean(strCardCode, False) & "'"
        ' Every contact write ends by setting B1MStatut on the partner row.
        modB1MobileClient.ExecuteQuery(SQL)

        UnSelectContact()
        ClearContactTextBox()
        Me.bModCon.Text = "&Ajouter"
    End Sub

    ''' <summary>
    ''' Puts the contact panel in add mode: nothing selected, empty fields, editable, and delete
    ''' disabled.
    ''' </summary>
    Private Sub bNouvCon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bNouvCon.Click
        UnSelectContact()
        ClearContactTextBox()
        bModCon.Text = "&Ajouter"

        SetReadOnly_Tab_Contacts(False)
        bSupCon.Enabled = False

    End Sub

    Private Sub bSupCon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bSupCon.Click
        Dim SQL As String

        ' With nothing selected there is no contact to delete, so the button is just disabled.
        If LVContacts.SelectedItems.Count < 1 Then
            bSupCon.Enabled = False
            Exit Sub

        End If

        ' The row is found by partner code plus the name shown in the selected item.
        SQL = "DELETE FROM OCPR WHERE CardCode='" & StrClean(strCardCode, False) & "' AND [Name]='" & StrClean(LVContacts.SelectedItems(0).Text, False) & "'"
        modB1MobileClient.ExecuteQuery(SQL)

        ' changer le statut

        SQL = "UPDATE OCRD SET B1MStatut='Modifié' WHERE CardCode='" & StrClean(strCardCode, False) & "'"
        modB1MobileClient.ExecuteQuery(SQL)

        ' The list item is removed only after both queries have run.
        LVContacts.SelectedItems(0).Remove()
        Me.bModCon.Text = "&Ajouter"

    End Sub

#End Region

#Region "TextChanged"

    Private Sub CardName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SetModifiee(True)
    End Sub

    ''' <summary>
    ''' Every handler in this region only calls SetModifiee(True), so any edit or tick in these
    ''' fields marks the form as modified.
    ''' </summary>
    Private Sub GroupName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupName.TextChanged
        SetModifiee(True)
    End Sub

    Private Sub ChannlBP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChannlBP.TextChanged
        SetModifiee(True)
    End Sub

    Private Sub CBPCardName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBPCardName.TextChanged
        SetModifiee(True)
    End Sub

    Private Sub Phone1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Phone1.TextChanged
        SetModifiee(True)
    End Sub

    Private Sub Fax_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Fax.TextChanged
        SetModifiee(True)
    End Sub

    Private Sub E_Mail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles E_Mail.TextChanged
        SetModifiee(True)
    End Sub

    Private Sub strU_ImpCom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles strU_ImpCom.SelectedIndexChanged
        SetModifiee(True)
    End Sub

    Private Sub U_IXVINOR_B1M_HOROUV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles U_IXVINOR_B1M_HOROUV.TextChanged
        SetModifiee(True)
    End Sub

    Private Sub U_IXVINOR_B1M_HORFERM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles U_IXVINOR_B1M_HORFERM.TextChanged
        SetModifiee(True)
    End Sub

    Private Sub U_IXVINOR_B1M_HDEJFERM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles U_IXVINOR_B1M_HDEJFERM.TextChanged
        SetModifiee(True)
    End Sub

    Private Sub U_IXVINOR_B1M_HDEJOUV_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles U_IXVINOR_B1M_HDEJOUV.TextChanged
        SetModifiee(True)
    End Sub

    Private Sub cLundi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cLundi.CheckedChanged
        SetModifiee(True)
    End Sub

    Private Sub cMardi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cMardi.CheckedChanged
        SetModifiee(True)
    End Sub

    Private Sub cMercredi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cMercredi.CheckedChanged
        SetModifiee(True)
    End Sub

    Private Sub cJeudi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cJeudi.CheckedChanged
        SetModifiee(True)
    End Sub

    Private Sub cVendredi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cVendredi.CheckedChanged
        SetModifiee(True)
    End Sub

    Private Sub cSamedi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cSamedi.CheckedChanged
        SetModifiee(True)
    End Sub

    Private Sub cDimanche_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cDimanche.CheckedChanged
        SetModifiee(True)
    End Sub

    Private Sub QryGroup17_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QryGroup17.CheckedChanged
        SetModifiee(True)
    End Sub

    Public Sub ClearContactTextBox()
        For Each t As Control In TableLayoutPanel5.Controls
            ' The type check compares exact type names, so controls derived from TextBox or
            ' ComboBox do not match and are left as they are.
            If t.GetType.ToString = GetType(TextBox).ToString Or t.GetType.ToString = GetType(ComboBox).ToString Then
                DirectCast(t, TextBox).Text = ""
            End If
        Next
    End Sub

    Public Sub UnSelectContact()
        ' Deselecting removes the item from SelectedItems, so index 0 is always read again until
        ' the collection is empty.
        While LVContacts.SelectedItems.Count > 0
            LVContacts.SelectedItems(0).Selected = False
        End While
    End Sub

    ''
    ' Effacer les champs Adresses.
    '
    Public Sub ClearAdrTextBox()
        ' Same exact-type filter as ClearContactTextBox, applied to the address panel.
        For Each t As Control In TableLayoutPanel7.Controls
            If t.GetType.ToString = GetType(TextBox).ToString Or t.GetType.ToString = GetType(ComboBox).ToString Then
                DirectCast(t, TextBox).Text = ""
            End If
        Next
    End Sub

    Public Sub UnSelectAdr()
        ' A null SelectedNode is what makes bModAdr take its insert path.
        TVAdresses.SelectedNode = Nothing
    End Sub

    ''' <summary>
    ''' Puts the address panel in add mode and disables delete, which needs a selected node.
    ''' </summary>
    Private Sub bNouvAdr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bNouvAdr.Click
        UnSelectAdr()
        ClearAdrTextBox()
        bModAdr.Text = "&Ajouter"

        SetReadOnly_Tab_Adresses(False)

        bSupAdr.Enabled = False
    End Sub


    Private Sub bModAdr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles bModAdr.Click

        Dim SQL As String
        ' Used only for the existence check before an insert.
        Dim RecSet As New ADODB.Recordset

        ' Add / Update Adresse

        ' Verifier les champs a renseigner
        If Address.Text.Trim = "" Then
            frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strIdAdresseObliagtoire, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.information)
            Exit Sub
        End If

        ' depart
        If TVAdresses.SelectedNode Is Nothing Then

            ' add 
            ' check pk
            SQL = "SELECT 1 FROM CRD1 WHERE CardCode='" & StrClean(strCardCode, False) & "' AND Address='" & StrClean(Me.Address.Text, False) & "' AND AdresType='"
            ' The address type comes from the AdrTypeFact check box: 'B' when it is checked, 'S'
            ' otherwise; this choice recurs in every CRD1 statement.
            If AdrTypeFact.Checked Then
                SQL = SQL & "B'"
            Else
                SQL = SQL & "S'"
            End If
            RecSet.Open(SQL, ADOcn)
            '
            If Not RecSet.EOF Then
                frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strAdresseExisteDeja, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.information)
                Exit Sub
            End If

            ' insert ... into
            SQL = "INSERT INTO CRD1 (CardCode, AdresType, "

            ' Colonnes
            For Each ctl As Control In TableLayoutPanel7.Controls
                If ctl.GetType.ToString = GetType(TextBox).ToString Or ctl.GetType.ToString = GetType(ComboBox).ToString Then
                    ' Unlike contacts, the full control name is used as the column name, so these
                    ' controls must be named exactly like CRD1 columns.
                    SQL = SQL & "[" & DirectCast(ctl, TextBox).Name & "], "
                End If
            Next

            ' enlever la derniere virgule
            SQL = SQL.Substring(0, SQL.Length - 2)

            ' valeurs
            SQL = SQL & ")" & " VALUES ('" & StrClean(strCardCode, False) & "', "

            If AdrTypeFact.Checked Then
                SQL = SQL & "'B', "
            Else
                SQL = SQL & "'S' ,"
            End If

            ' Values follow the same control order as the column list, after CardCode and
            ' AdresType.
            For Each ctl As Control In TableLayoutPanel7.Controls
                If (ctl.GetType.ToString = GetType(TextBox).ToString) Or (ctl.GetType.ToString = GetType(ComboBox).ToString) Then
                    SQL = SQL & "'" & DirectCast(ctl, TextBox).Text.Replace("'", "''") & "', "
                End If
            Next

            ' enlever la derniere virgule
            SQL = SQL.Substring(0, SQL.Length - 2) & ")"

            ' execute
            modB1MobileClient.ExecuteQuery(SQL)
        Else

            ' update

            SQL = "UPDATE CRD1 SET "
            ' Prefix length 0 matches the unstripped control names used in the insert.
            GenerateUpdForControls(TableLayoutPanel7, SQL, 0)

            ' enlever la derniere virgule
            SQL = SQL.Substring(0, SQL.Length - 2)

            ' valeurs
            SQL = SQL & " WHERE CardCode='" & StrClean(strCardCode, False) & "' AND Address='" & StrClean(TVAdresses.SelectedNode.Text, False) & "' AND AdresType='"
            If AdrTypeFact.Checked Then
                SQL = SQL & "B'"
            Else
                SQL = SQL & "S'"
            End If
            ' execute
            modB1MobileClient.ExecuteQuery(SQL)
        End If

        ' update database
        ' changer le statut

        SQL = "UPDATE OCRD SET B1MStatut='Modifié' WHERE CardCode='" & StrClean(strCardCode, False) & "'"

        ' Status is set after either path, then the tree is reloaded from the database.
        modB1MobileClient.ExecuteQuery(SQL)

        ' refresh
        LoadBPAdresses()

        ' clean up
        ClearAdrTextBox()
        bModAdr.Text = "&Ajouter"

    End Sub

    Private Sub bSupAdr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles bSupAdr.Click
        Dim SQL As String

        ' Delete Adresses

        ' delete from
        SQL = "DELETE FROM CRD1  WHERE CardCode='" & StrClean(strCardCode, False) & "' AND Address='" & StrClean(TVAdresses.SelectedNode.Text, False) & "' AND AdresType='"
        If AdrTypeFact.Checked Then
            SQL = SQL & "B'"
        Else
            SQL = SQL & "S'"
        End If

        ' execute query
        modB1MobileClient.ExecuteQuery(SQL)

        ' changer le statut

        SQL = "UPDATE OCRD SET B1MStatut='Modifié' WHERE CardCode='" & StrClean(strCardCode, False) & "'"
        modB1MobileClient.ExecuteQuery(SQL)
        LoadBPAdresses()

    End Sub

#End Region

#Region "EVENT"

    ' Envoie un eMail vers la fiche BP

    Private Sub bMailTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bMailTo.Click
        ' A mailto: URI opens the system's default mail handler addressed to the partner's e-mail
        ' field.
        System.Diagnostics.Process.Start("mailto:" + E_Mail.Text)
    End Sub

    'Envoie un eMail vers l'adresse de la personne dans "Contacts"
    '
    Private Sub bEmailContact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bEmailContact.Click
        ' Same mailto: launch, using the contact's e-mail field.
        System.Diagnostics.Process.Start("mailto:" + CntE_MailL.Text)
    End Sub

    ' Redimensionnement du bouton "EMail" en fonction de la taille des CtrlEMail dans l'écran détail du PDV.
    '
    Private Sub EMail_FontChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CntE_MailL.FontChanged, bMailTo.FontChanged, bEmailContact.FontChanged

        Dim strCtrlName As String
        Dim lHeight As Integer
        strCtrlName = (CType(sender, System.Windows.Forms.Control)).Name

        ' Makes each mail button a square as tall as its text box's preferred height and aligns it
        ' to that box; a font change on CntE_MailL resizes the contact button the same way as a
        ' change on that button.
        Select Case strCtrlName
            Case bMailTo.Name
                lHeight = E_Mail.PreferredHeight
                bMailTo.Width = lHeight
                bMailTo.Height = lHeight
                bMailTo.Top = E_Mail.Top

            Case bEmailContact.Name
                lHeight = CntE_MailL.PreferredHeight
                bEmailContact.Width = lHeight
                bEmailContact.Height = lHeight
                bEmailContact.Top = CntE_MailL.Top

            Case CntE_MailL.Name
                lHeight = CntE_MailL.PreferredHeight
                bEmailContact.Width = lHeight
                bEmailContact.Height = lHeight
                bEmailContact.Top = CntE_MailL.Top
        End Select
    End Sub

#End Region

#Region "LOAD"

    Private Sub frmBP_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the window size and position; frmBP_Load restores it with WinFormLoadSizePos.
        WinFormSaveSizePos(Me, "", False)
    End Sub

    Private Sub frmBP_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        modB1MobileClient.SetFont(Me, FontStyle.Regular)

        BigTitle(Me)

        ' The TabHistoSAV tab is taken out of the tab control whenever the form loads.
        Me.Tabs.TabPages.Remove(Me.TabHistoSAV)

        WinFormLoadSizePos(Me, "", False)

        ' These controls appear only when IsBelriLorMode returns True.
        bDemandeLivr.Visible = IsBelriLorMode()
        TableLayoutPanelKSGroupements.Visible = IsBelriLorMode()
        TableLayoutKSClientActif.Visible = IsBelriLorMode()

    End Sub

#End Region

    ''' <summary>
    ''' Keeps the totals grid's columns as wide as the same-index columns of the stats grid, and
    ''' does nothing while the stats grid has fewer than 6 columns.
    ''' </summary>
    Private Sub dgStatsMarque_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgStatsMarque.ColumnWidthChanged
        ' Any exception, such as a totals column index missing in the stats grid, is caught and
        ' ignored.
        Try
            If Me.dgStatsMarque.Columns.Count < 6 Then Exit Sub
            For Each Col As DataGridViewColumn In Me.dgStatsMarquesTotaux.Columns
                Col.Width = Me.dgStatsMarque.Columns(Col.Index).Width
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same width mirroring for the buyback stats grid and its totals grid.
    ''' </summary>
    Private Sub dgStatsMarqueReprises_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgStatsMarqueReprises.ColumnWidthChanged
        Try
            If Me.dgStatsMarqueReprises.Columns.Count < 6 Then Exit Sub
            For Each Col As DataGridViewColumn In Me.dgStatsMarqueReprisesTotaux.Columns
                Col.Width = Me.dgStatsMarqueReprises.Columns(Col.Index).Width
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens a visit form as an MDI child of the master form, restores its saved size, and passes
    ''' this partner's code before showing it.
    ''' </summary>
    Private Sub bVisite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bVisite.Click

        Dim frm As frmVisite

        frm = New frmVisite

        frm.MdiParent = frmMasterInstance

        WinFormLoadSizePos(frm, "", False)

        frm.CardCode.Text = CardCode.Text
        frm.CheckCardCode(False)

        frm.Show()

    End Sub

    Private Sub bPDVlies_Click(sender As Object, e As EventArgs) Handles bPDVlies.Click

        ' Passes this partner's code and the master form to ShowPDVliés.
        ShowPDVliés(Me.CardCode.Text, frmMasterInstance, False)

    End Sub

#Region "Graph"
    ''' <summary>
    ''' CInt rounds to the nearest integer, halves to even, so 1234.6 gives "1235 €" and 2.5 gives
    ''' "2 €".
    ''' </summary>
    Private Function EuroStrForGraph(dEuro As Double) As String

        EuroStrForGraph = CInt(dEuro).ToString + " €"

    End Function


    ''' <summary>
    ''' Loads this partner's figures into the shared graph fields; with no StatsClient row or any
    ''' error, bGraph_Inited is False and the paint shows a message instead.
    ''' </summary>
    Protected Sub LoadGraphCa()
        Dim dPONm1 As Double = 0
        Dim dPONm1D As Double = 0
        Dim dPON As Double = 0
        Dim encRO As Double = 0
        Dim RSet As New ADODB.Recordset
        ' Les libellés du graphique sont recalculés pour ce client
        strGraph_CurrentDay = Nothing : dateGraph_EndLastYear = Nothing : CaGraphPanel.Invalidate()
        Try

            RSet.Open("SELECT * FROM StatsClient WHERE CardCode='" & Replace(strCardCode, "'", "''") & "'", modB1MobileClient.ADOcn)
            ' Only the first matching row is read; a DBNull field leaves its value at 0.
            If Not RSet.EOF Then
                Dim obj As Object
                obj = RSet.Fields("PONm1").Value
                If Not IsDBNull(obj) Then dPONm1 = CDbl(obj)
                obj = RSet.Fields("PONm1D").Value
                If Not IsDBNull(obj) Then dPONm1D = CDbl(obj)
                obj = RSet.Fields("PON").Value
                If Not IsDBNull(obj) Then dPON = CDbl(obj)
                obj = RSet.Fields("CANm1").Value
                If Not IsDBNull(obj) Then encRO = CDbl(obj)
                obj = RSet.Fields("POxN").Value
                If Not IsDBNull(obj) Then encRO = CDbl(obj)
                dGraph_PONm1D = dPONm1D
                dGraph_PONm1 = dPONm1
                dGraph_PON = dPON

                bGraph_Inited = True
            Else
                bGraph_Inited = False
            End If

        Catch ex As Exception
            bGraph_Inited = False
        End Try
        ' Runs on success and failure alike, closing the recordset only if Open succeeded.
        If RSet.State = ADODB.ObjectStateEnum.adStateOpen Then RSet.Close()
    End Sub

    Private Sub CaGraph_Paint(sender As Object, e As PaintEventArgs)
        Dim grph As Graphics = e.Graphics

        If FontArial Is Nothing Then FontArial = New Font("Arial", 10)

        ' Without loaded figures, only the translated missing-statistics message is drawn.
        If Not bGraph_Inited Then
            '   Affichage d'une bande blanche...
            Dim strMsg As String = B1MTranslate.Resources.Resources.strGraphStatManquante
            grph.DrawString(strMsg, FontArial, Brushes.Black, New PointF(CaGraphPanel.Left + 20, CaGraphPanel.Top + 26))
            Exit Sub
        End If

        Dim maxCA As Double = dGraph_PON

        If dGraph_PONm1 > maxCA Then maxCA = dGraph_PONm1
        If dGraph_PONm1D > maxCA Then maxCA = dGraph_PONm1D

        ' The top of the scale is the largest of the three amounts, at least 10, plus 15%
        ' headroom; e.g. 3000, 5000 and 2000 give 5000 × 1.15 = 5750.
        If maxCA < 10 Then maxCA = 10
        maxCA = 1.15 * maxCA

        ' dates en entête de graphique
        If dateGraph_EndLastYear = Nothing Then
            dateGraph_EndLastYear = New DateTime(dateGraph_Today.Year - 1, 12, 31, 23, 59, 59)
            strGraph_EndLastYear = dateGraph_EndLastYear.ToString("dd / MM / yyyy") + "      " + EuroStrForGraph(dGraph_PONm1)
        End If
        If strGraph_CurrentDay Is Nothing Then
            strGraph_CurrentDay = dateGraph_Today.ToString("dd / MM / yyyy") + "      " + EuroStrForGraph(dGraph_PON)
        End If

        Dim width_scale As Integer = 100

        ' afin que le graph ne soit pas collé aux bords du group manager.
        Dim graph_xmin As Integer = CaGraphPanel.Left + 10
        ' ymin is the bottom baseline at 90% of the panel height and ymax the top at 5%, so larger
        ' amounts give smaller y values.
        Dim graph_ymin As Integer = CaGraphPanel.Top + CInt((CaGraphPanel.Bottom - CaGraphPanel.Top) * 0.9)
        Dim graph_ymax As Integer = CaGraphPanel.Top + CInt((CaGraphPanel.Bottom - CaGraphPanel.Top) * 0.05)

        ' The rightmost 100 pixels are left for the scale labels.
        Dim graph_xmax As Integer = CaGraphPanel.Right - width_scale
        Dim graph_x1 As Integer = graph_xmax + 8

        ' Picks the tick step from 1, 2, 10, 20, 100, 200, 1000 and so on, using the first value
        ' not below a tenth of the scale; for 5750, q = 575 and the step is 1000.
        Dim q As Double = maxCA * 0.1
        Dim y_scale As Double = 1
        While y_scale < q
            If y_scale > q Then Exit While

            y_scale *= 2
            If y_scale > q Then Exit While

            y_scale *= 5
        End While

        ' The Double-to-Integer conversion rounds, so 5750 / 1000 = 5.75 gives 6 ticks, at 0 to
        ' 5000 €; the highest tick never exceeds maxCA.
        Dim nTicks As Integer = maxCA / y_scale

        '   Echelle - axe des ordonnées
        grph.DrawLine(Pens.Black, graph_xmax, graph_ymax, graph_xmax, graph_ymin)

        '   Echelle - graduations axe des ordonnées
        Dim curTickPos As Double = 0
        While nTicks > 0
            ' Maps an amount to pixels in proportion to the baseline-to-top height.
            Dim y_graph As Integer = graph_ymin - CInt(curTickPos * (graph_ymin - graph_ymax) / maxCA)
            Dim penToUse As Pen = Pens.LightGray
            ' The zero tick is the black baseline; the others are light gray grid lines.
            If curTickPos = 0 Then penToUse = Pens.Black

            grph.DrawLine(penToUse, graph_xmin, y_graph, graph_xmax, y_graph)
            grph.DrawLine(Pens.Black, graph_xmax, y_graph, graph_x1, y_graph)
            grph.DrawString(EuroStrForGraph(curTickPos), FontArial, Brushes.Black, New PointF(graph_x1, y_graph - 10))

            curTickPos = curTickPos + y_scale
            nTicks = nTicks - 1
        End While


        ' CA annuel N-1 : de 20% à 45% de la largeur
        ' CA en cours : de 55% à 80% de la largeur

        Dim graph_x0 As Integer = graph_xmin + CInt((graph_xmax - graph_xmin) * 0.2)
        Dim graph_x1_rect As Integer = graph_xmin + CInt((graph_xmax - graph_xmin) * (0.2 + 0.25))

        ' Bar height in pixels is proportional to the previous year's total; the label goes 20
        ' pixels above the bar top.
        Dim graph_h As Integer = (graph_ymin - graph_ymax) * dGraph_PONm1 / maxCA
        Dim graph_b As New SolidBrush(Color.LightBlue)
        '   CA annuel N-1
        grph.FillRectangle(graph_b, New Rectangle(graph_x0, graph_ymin - graph_h, graph_x1_rect - graph_x0, graph_h))
        grph.DrawString(strGraph_EndLastYear, FontArial, Brushes.Black, New PointF(graph_x0, graph_ymin - (graph_h + 20)))

        ' The current-year bar spans 55% to 80% of the plot width, leaving a 10% gap after the
        ' first bar.
        Dim graph_x2 As Integer = graph_xmin + CInt((graph_xmax - graph_xmin) * (0.2 + 0.25 + 0.1))
        Dim graph_x3 As Integer = graph_xmin + CInt((graph_xmax - graph_xmin) * (0.2 + 0.25 + 0.1 + 0.25))

        '   CA en cours
        graph_h = (graph_ymin - graph_ymax) * dGraph_PON / maxCA
        grph.FillRectangle(graph_b, New Rectangle(graph_x2, graph_ymin - graph_h, graph_x3 - graph_x2, graph_h))
        grph.DrawString(strGraph_CurrentDay, FontArial, Brushes.Black, New PointF(graph_x2, graph_ymin - (graph_h + 20)))

        Dim cur_yval As Double = dGraph_PONm1D
        ' The horizontal line marks the previous year's amount at the same date, at the height
        ' given by the same scale as the bars.
        Dim graph_ydate As Integer = (graph_ymin - graph_ymax) * cur_yval / maxCA
        ' The line's right end at 95% of the plot width.
        Dim graph_x4 As Integer = graph_xmin + CInt((graph_xmax - graph_xmin) * 0.95)

        grph.DrawLine(BigBlackPen, graph_xmin, graph_ymin - graph_ydate, graph_x4, graph_ymin - graph_ydate)

        Dim strCADateDuJour As String = B1MTranslate.Resources.Resources.strGraphCADateDuJour
        strCADateDuJour = strCADateDuJour + " "
        strCADateDuJour = strCADateDuJour + EuroStrForGraph(dGraph_PONm1D)
        ' The label ends 140 pixels left of the line's end and sits 20 pixels above the line.
        grph.DrawString(strCADateDuJour, FontArial, Brushes.Black, New PointF(graph_x4 - 140, graph_ymin - graph_ydate - 20))
    End Sub
#End Region

End Class
