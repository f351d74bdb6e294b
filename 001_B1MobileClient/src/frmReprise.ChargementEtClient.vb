' Fills the return form from the local database, from one of three sources: a credit-note header
' with its lines and text rows (ORIN, RIN1, RIN10), a transfer header with its lines (OWTR, WTR1),
' or the whole Inventaire table. Each document loader opens an ADODB recordset on ADOcn and copies
' header fields into controls. It then closes the recordset, builds a line filter from settings,
' reopens the recordset for the lines and closes it at the end. After loading, the credit-note
' loader sums the displayed line totals, and both document loaders lock the form unless the stored
' status still allows editing. Customer entry goes through SelectClient and LoadCardNameAndCo, and
' a font handler rescales the icon and buttons to FontSizePt.
Imports ObsaTix
Imports ObsaTix.Objets

Partial Public Class frmReprise
    Inherits clsFrmDocBase

    ''' <summary>
    ''' With pDuplique True, the content is copied but DocEntry, DATES and the read-only lock are
    ''' not taken, so the copy stays a new, editable document. If no header row matches, no field or
    ''' line is touched, and only DocEntry may change.
    ''' </summary>
    Public Sub LoadDoc_Avoir(ByVal pDocEntry As Integer, Optional ByVal pDuplique As Boolean = False)
        Dim tRS As New ADODB.Recordset, t2RS As New ADODB.Recordset

        If Not pDuplique Then DocEntry = pDocEntry

        Dim tReq As String = "SELECT * FROM ORIN WHERE DocEntry=" & pDocEntry.ToString
        tRS.Open(tReq, ADOcn)

        If Not tRS.EOF Then
            tId.Text = GetStr(tRS.Fields("U_IXVINOR_B1M_REPRID").Value, False)
            ' Ids that begin with "RS" make a free-of-charge return. Any other id, including an
            ' empty one, makes a return for credit.
            If tId.Text.StartsWith("RS") Then
                SetTypeReprise(enTypeReprise.ContreGratuite)
            Else
                SetTypeReprise(enTypeReprise.PourAvoir)
            End If

            If Not pDuplique Then
                DATES = GetStr(tRS.Fields("U_IXVINOR_B1M_DATES").Value, False)
            End If
            cTransmettre.Checked = (GetStr(tRS.Fields("Transmettre").Value, False) = "O")
            tCardCode2.Text = tRS.Fields("CardCode").Value
            ' This runs before CardName is assigned, so the name stored on the document overwrites
            ' the one read from OCRD. If the code is not in OCRD, the selection dialog opens
            ' first.
            LoadCardNameAndCo()
            tCardName.Text = tRS.Fields("CardName").Value
            LoadAddresses(False)
            ' Any error here is ignored. A NULL code reads as empty, so the other code is still
            ' set.
            Try
                cAdrFact.Text = GetStr(tRS.Fields("PayToCode").Value, False)
                cAdrLiv.Text = GetStr(tRS.Fields("ShipToCode").Value, False)
            Catch ex As Exception
            End Try
            ' Every CRLF is first turned into CR, then every CR into CRLF, so lone CRs also show
            ' as line breaks. For example, "a\r\nb\rc" becomes "a\r\nb\r\nc".
            tAdrFact.Text = tRS.Fields("Address").Value.ToString.Replace(vbCrLf, vbCr).Replace(vbCr, vbCrLf)
            tAdrLiv.Text = tRS.Fields("Address2").Value.ToString.Replace(vbCrLf, vbCr).Replace(vbCr, vbCrLf)
            tNumAtCard.Text = tRS.Fields("NumAtCard").Value
            dDocDate.Value = tRS.Fields("DocDate").Value
            dDocDueDate.Value = tRS.Fields("DocDueDate").Value
            tCommentaire.Text = GetStr(tRS.Fields("Comments").Value, False).Replace(vbCrLf, vbCr).Replace(vbCr, vbCrLf)

            tReprCmde.Text = GetStr(tRS.Fields("U_IXVINOR_B1M_REPRCMD").Value, False)

            ' The loop does not stop at a match, so the last matching item wins. If nothing
            ' matches, the previous selection stays. A NULL code compares as 0.
            For i As Integer = 0 To cTrsnpCode.Items.Count - 1
                If DirectCast(cTrsnpCode.Items(i), Duplet).Code = GetVal(tRS.Fields("TrnspCode").Value, 0) Then
                    cTrsnpCode.SelectedIndex = i
                End If
            Next

            For i As Integer = 0 To cU_IXVINOR_B1M_ORIGDOC.Items.Count - 1
                If DirectCast(cU_IXVINOR_B1M_ORIGDOC.Items(i), Duplet).Code = GetStr(tRS.Fields("U_IXVINOR_B1M_ORIGDOC").Value, False) Then
                    cU_IXVINOR_B1M_ORIGDOC.SelectedIndex = i
                End If
            Next

            ' An empty or unknown mode shows the "no" text and leaves tARDest visibility as it
            ' was.
            Select Case GetStr(tRS.Fields("U_IXVINOR_B1M_ARMODE").Value, False)
                Case "EMail"
                    cARMode.Text = B1MTranslate.Resources.Resources.strParEMail
                    tARDest.Visible = True
                Case "Fax"
                    cARMode.Text = B1MTranslate.Resources.Resources.strParFax
                    tARDest.Visible = True
                Case Else
                    cARMode.Text = B1MTranslate.Resources.Resources.strNon
            End Select
            If GetStr(tRS.Fields("U_IXVINOR_B1M_ARVALO").Value, False) = "O" Then
                cARValo.Text = B1MTranslate.Resources.Resources.strChiffré
            Else
                cARValo.Text = B1MTranslate.Resources.Resources.strNonChiffré
            End If
            tARDest.Text = GetStr(tRS.Fields("U_IXVINOR_B1M_ARDEST").Value, False)

            ' Only a status of exactly "Nouveau", or one starting with "Echec", stays editable.
            ' Any other value, including empty, locks the form.
            If Not pDuplique Then
                If GetStr(tRS.Fields("B1MStatut").Value, False) <> "Nouveau" AndAlso
                        Not GetStr(tRS.Fields("B1MStatut").Value, False).StartsWith("Echec") Then SetReadOnly()
            End If

            tRS.Close()

            Dim strFLTAVL As String = ""
            ' "T" adds no filter. "P" adds the SQL condition stored in U_IXVINOR_B1MFLTAVLP,
            ' wrapped in parentheses. Any other value keeps lines for SlpCode -1 or the user's
            ' SlpCode. For example, an empty SlpCode gives " AND (SlpCode=-1 OR SlpCode=0)", and
            ' 12 gives "... OR SlpCode=12)".
            Select Case ReadSetting("U_IXVINOR_B1MFLTAVL", True, False)
                Case "T"
                    strFLTAVL = ""
                Case "P"
                    strFLTAVL = "AND (" & ReadSetting("U_IXVINOR_B1MFLTAVLP", True, False) & ")"
                Case Else
                    strFLTAVL = " AND (SlpCode=-1 OR SlpCode=" & ReadSetting("SlpCode", True, False)
                    If strFLTAVL.EndsWith("=") Then strFLTAVL = strFLTAVL & "0"
                    strFLTAVL = strFLTAVL & ")"
            End Select

            ' Ordering by VisOrder shows the lines in their document order.
            tReq = "SELECT * FROM RIN1 WHERE DocEntry=" & pDocEntry.ToString & " " & strFLTAVL & " ORDER BY VisOrder"
            tRS.Open(tReq, ADOcn)

            Dim tLV As ListViewItem

            LVLignes.Items.Clear()
            While Not tRS.EOF
                tLV = LVLignes.Items.Add(tRS.Fields("ItemCode").Value)
                tLV.SubItems.Add(tRS.Fields("Dscription").Value)
                tLV.SubItems.Add(tRS.Fields("Quantity").Value)
                ' RefreshDocTotal later reads the total back from these row texts, taking the
                ' column at index icTotal. Column positions and formats therefore decide what gets
                ' summed.
                tLV.SubItems.Add(Format(tRS.Fields("PriceBefDi").Value, "0.00 €"))
                tLV.SubItems.Add(tRS.Fields("DiscPrcnt").Value.ToString & " %")
                tLV.SubItems.Add(GetVal(tRS.Fields("U_ANCIENNETE").Value, 0).ToString)
                tLV.SubItems.Add(GetVal(tRS.Fields("U_TX_CALCUL").Value, 0).ToString & " %")
                tLV.SubItems.Add(GetVal(tRS.Fields("U_TX_APPLI").Value, 0).ToString & " %")
                tLV.SubItems.Add(tRS.Fields("Price").Value)
                tLV.SubItems.Add(Format(tRS.Fields("LineTotal").Value, "0.00 €"))

                ' Text rows attached after this line (AftLineNum equal to its LineNum) follow it
                ' as extra rows with an empty item code. t2RS is reused, so it must be closed
                ' before the next line reopens it.
                t2RS.Open("SELECT * FROM RIN10 WHERE DocEntry=" & pDocEntry.ToString & " AND " &
                          "AftLineNum=" & tRS.Fields("LineNum").Value.ToString & " ORDER BY OrderNum", ADOcn)
                While Not t2RS.EOF
                    tLV = LVLignes.Items.Add("")
                    tLV.SubItems.Add(t2RS.Fields("LineText").Value)
                    ' Nine filler subitems give text rows the same column count as item rows, so
                    ' every row has the total column.
                    tLV.SubItems.Add(" ")
                    tLV.SubItems.Add(" ")
                    tLV.SubItems.Add(" ")
                    tLV.SubItems.Add(" ")
                    tLV.SubItems.Add(" ")
                    tLV.SubItems.Add(" ")
                    tLV.SubItems.Add(" ")
                    tLV.SubItems.Add(" ")
                    t2RS.MoveNext()
                End While
                t2RS.Close()

                tRS.MoveNext()
            End While
            RefreshDocTotal()
        End If
        ' Lignes lues, ou en-tête introuvable : le Recordset est refermé dans les deux cas.
        tRS.Close()

    End Sub

    ''' <summary>
    ''' Loads every Inventaire row, with no DocEntry, filter, status lock or total. The transmit box
    ''' comes from a local per-login setting that defaults to False.
    ''' </summary>
    Public Sub LoadDoc_Inventaire()
        Dim tRS As New ADODB.Recordset

        Dim tReq As String = "SELECT * FROM Inventaire"
        tRS.Open(tReq, ADOcn)

        Dim tLV As ListViewItem

        LVLignes.Items.Clear()
        While Not tRS.EOF
            tLV = LVLignes.Items.Add(tRS.Fields("ItemCode").Value)
            tLV.SubItems.Add(tRS.Fields("Dscription").Value)
            tLV.SubItems.Add(tRS.Fields("Quantity").Value)

            tRS.MoveNext()
        End While
        tRS.Close()

        cTransmettre.Checked = LocalGetSetting("B1MC", B1MLogin, "EnvoiInventaire", False)

    End Sub

    ''' <summary>
    ''' Transfer variant: it has no customer, addresses or prices, only three columns per line and
    ''' no total refresh. RefreshDocTotal skips this type anyway.
    ''' </summary>
    Public Sub LoadDoc_RetourMarmotte(ByVal pDocEntry As Integer, Optional ByVal pDuplique As Boolean = False)
        Dim tRS As New ADODB.Recordset

        If Not pDuplique Then DocEntry = pDocEntry

        Dim tReq As String = "SELECT * FROM OWTR WHERE DocEntry=" & pDocEntry.ToString
        tRS.Open(tReq, ADOcn)

        If Not tRS.EOF Then
            If Not pDuplique Then
                DATES = GetStr(tRS.Fields("U_IXVINOR_B1M_DATES").Value, False)
            End If
            cTransmettre.Checked = (GetStr(tRS.Fields("Transmettre").Value, False) = "O")
            dDocDate.Value = tRS.Fields("DocDate").Value
            dDocDueDate.Value = tRS.Fields("DocDueDate").Value
            tReprCmde.Text = GetStr(tRS.Fields("U_IXVINOR_B1M_REPRCMD").Value, False)
            tId.Text = GetStr(tRS.Fields("U_IXVINOR_B1M_REPRID").Value, False)

            If Not pDuplique Then
                If GetStr(tRS.Fields("B1MStatut").Value, False) <> "Nouveau" AndAlso
                        Not GetStr(tRS.Fields("B1MStatut").Value, False).StartsWith("Echec") Then SetReadOnly()
            End If

            tRS.Close()

            Dim strFLTAVL As String = ""
            Select Case ReadSetting("U_IXVINOR_B1MFLTAVL", True, False)
                Case "T"
                    strFLTAVL = ""
                Case "P"
                    strFLTAVL = "AND (" & ReadSetting("U_IXVINOR_B1MFLTAVLP", True, False) & ")"
                Case Else
                    strFLTAVL = " AND (SlpCode=-1 OR SlpCode=" & ReadSetting("SlpCode", True, False)
                    If strFLTAVL.EndsWith("=") Then strFLTAVL = strFLTAVL & "0"
                    strFLTAVL = strFLTAVL & ")"
            End Select

            ' Same salesperson filter as the credit-note lines, applied to WTR1.
            tReq = "SELECT * FROM WTR1 WHERE DocEntry=" & pDocEntry.ToString & " " & strFLTAVL & " ORDER BY VisOrder"
            tRS.Open(tReq, ADOcn)

            Dim tLV As ListViewItem

            LVLignes.Items.Clear()
            While Not tRS.EOF
                tLV = LVLignes.Items.Add(tRS.Fields("ItemCode").Value)
                tLV.SubItems.Add(tRS.Fields("Dscription").Value)
                tLV.SubItems.Add(tRS.Fields("Quantity").Value)

                tRS.MoveNext()
            End While
        End If
        ' Lignes lues, ou en-tête introuvable : le Recordset est refermé dans les deux cas.
        tRS.Close()
    End Sub

    ''' <summary>
    ''' Adds up the xVal of each row's icTotal text and shows the sum with two decimals. For
    ''' RetourMarmotte and Inventaire, whose rows lack that column, tDocTotal is left untouched.
    ''' </summary>
    Public Sub RefreshDocTotal()
        Dim tTotalDoc As Double = 0

        If TypeDoc <> enTypeDoc.RetourMarmotte AndAlso TypeDoc <> enTypeDoc.Inventaire Then
            For i As Integer = 0 To LVLignes.Items.Count - 1
                tTotalDoc = tTotalDoc + xVal(LVLignes.Items(i).SubItems(icTotal).Text)
            Next
            tDocTotal.Text = Format(tTotalDoc, "0.00 €")
        End If
    End Sub

    ''' <summary>
    ''' SetReadOnly(False) re-enables the form. With pOnlyLines True, header controls keep their
    ''' state, but IsReadOnly still changes for the whole form.
    ''' </summary>
    Public Sub SetReadOnly(Optional pReadOnly As Boolean = True, Optional pOnlyLines As Boolean = False)
        IsReadOnly = pReadOnly
        Dim tEnable As Boolean = Not IsReadOnly

        If Not pOnlyLines Then
            bOk.Enabled = tEnable
            tCardCode2.Enabled = tEnable
            bSelClient2.Enabled = tEnable
            tNumAtCard.Enabled = tEnable
            dDocDate.Enabled = tEnable
            dDocDueDate.Enabled = tEnable
            cAdrFact.Enabled = tEnable
            cAdrLiv.Enabled = tEnable
            tAdrFact.Enabled = tEnable
            tAdrLiv.Enabled = tEnable
            cTrsnpCode.Enabled = tEnable
            cARMode.Enabled = tEnable
            cARValo.Enabled = tEnable
            tARDest.Enabled = tEnable
            cU_IXVINOR_B1M_ORIGDOC.Enabled = tEnable
        End If

        tItemCode.Enabled = tEnable
        tQte.Enabled = tEnable
        bSelArticle.Enabled = tEnable
        bValideLigne.Enabled = tEnable

        bSupprimer.Enabled = tEnable
        bInserer.Enabled = tEnable
        bUP.Enabled = tEnable
        bDown.Enabled = tEnable

        ' The order reference and its button follow the line state, not the header state.
        tReprCmde.Enabled = tEnable
        bSelCmde.Enabled = tEnable
    End Sub

    Private Sub bSelClient2_Click(sender As Object, e As EventArgs) Handles bSelClient2.Click
        SelectClient()
    End Sub

    ''' <summary>
    ''' A "*" code is not used to pre-fill the search. The code is then overwritten with whatever
    ''' CardCode the dialog holds after it closes. CheckCardCode validates it before focus moves on.
    ''' </summary>
    Private Sub SelectClient()
        Dim tfrmListeBP As New frmListeBP
        tfrmListeBP.SetMode(frmListeBP.enMode.Selection)
        If tCardCode2.Text.Trim <> "*" Then tfrmListeBP.tRecherche.Text = tCardCode2.Text
        tfrmListeBP.ShowDialog()
        tCardCode2.Text = tfrmListeBP.CardCode
        tfrmListeBP.Close()

        CheckCardCode()
        tNumAtCard.Focus()
    End Sub

    ''' <summary>
    ''' An empty code clears only the name, so group, channel and contacts keep their old values.
    ''' The code passes through StrClean before being quoted into the query.
    ''' </summary>
    Friend Sub LoadCardNameAndCo()
        Dim tRS As New ADODB.Recordset
        Dim tReq As String

        If tCardCode2.Text.Trim = "" Then
            tCardName.Text = ""
            Exit Sub
        End If
        tReq = "SELECT CardName, GroupName, ChannlBP, CBPCardName, E_Mail, Fax FROM OCRD WHERE CardCode='" &
               StrClean(tCardCode2.Text, False) & "'"
        tRS.Open(tReq, ADOcn)
        If tRS.EOF Then
            tRS.Close()
            ' The recordset is closed before the dialog, because the dialog path can come back
            ' here via CheckCardCode.
            SelectClient()
            Exit Sub
        End If
        tCardName.Text = tRS.Fields("CardName").Value
        GroupName.Text = tRS.Fields("GroupName").Value
        ChannlBP.Text = tRS.Fields("ChannlBP").Value
        CBPCardName.Text = tRS.Fields("CBPCardName").Value
        ' On a BC document, the discount field is editable only for the counter customer, compared
        ' without regard to case.
        If TypeDoc = enTypeDoc.BC Then tDiscPrcnt.Enabled = (tCardCode2.Text.Trim.ToUpper = ClientComptoir.ToUpper)

        EMailClient = tRS.Fields("E_Mail").Value
        FaxClient = tRS.Fields("Fax").Value
        ' The recipient is cleared and the mode handler rerun after EMailClient and FaxClient are
        ' updated, so the handler sees the new customer's contacts.
        tARDest.Text = ""
        cARMode_SelectedIndexChanged(Nothing, Nothing)
        tRS.Close()
    End Sub

    ''' <summary>
    ''' The scale is FontSizePt/8.25. At 8.25 pt the icon keeps its image size, and at 16.5 pt it
    ''' doubles. The buttons become squares as tall as the code box.
    ''' </summary>
    Private Sub tCardCode2_FontChanged(sender As Object, e As EventArgs) Handles tDocTotal.FontChanged, tCardCode2.FontChanged
        Dim tCtrl As System.Windows.Forms.Control = sender
        Select Case tCtrl.Name
            Case tCardCode2.Name
                Dim tHeight As Integer = iBP2.BackgroundImage.Height
                iBP2.Height = iBP2.BackgroundImage.Height * FontSizePt / 8.25
                iBP2.Width = iBP2.BackgroundImage.Width * FontSizePt / 8.25
                ' Centres the icon vertically against the code box's preferred height.
                iBP2.Top = tCardCode2.PreferredHeight / 2 - iBP2.Height / 2
                bSelClient2.Height = tCardCode2.PreferredHeight : bSelClient2.Width = tCardCode2.PreferredHeight
                bSelCmde.Height = tCardCode2.PreferredHeight : bSelCmde.Width = tCardCode2.PreferredHeight
                bSelArticle.Height = tCardCode2.PreferredHeight : bSelArticle.Width = tCardCode2.PreferredHeight
                bValideLigne.Height = tCardCode2.PreferredHeight : bValideLigne.Width = tCardCode2.PreferredHeight
            Case tDocTotal.Name
                ' 23 px at 8.25 pt, so at 16.5 pt the arrows become 46 px squares.
                bUP.Height = 23.0F * FontSizePt / 8.25 : bUP.Width = bUP.Height
                bDown.Height = bUP.Height : bDown.Width = bUP.Height
        End Select
    End Sub

    ''' <summary>
    ''' Leaving the code field always triggers validation, even when the code did not change.
    ''' </summary>
    Private Sub tCardCode2_LostFocus(sender As Object, e As EventArgs) Handles tCardCode2.LostFocus
        CheckCardCode()
    End Sub

End Class
