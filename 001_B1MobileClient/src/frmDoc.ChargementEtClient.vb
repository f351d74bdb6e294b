' Loads a credit note into the document form from its header (ORIN), its lines (RIN1) and the text
' lines after them (RIN10), or loads an inventory list, all through ADO recordsets on ADOcn. It
' also handles the customer part of the form. A customer code change goes through CheckCardCode,
' which calls LoadCardNameAndCo and then LoadAddresses, and then sets line editing and price
' editing through SetReadOnly and SetPriceReadOnly. LoadAddresses remembers the last code it read,
' so the CRD1 and OCRD queries run again only when the code changes. RefreshDocTotal reads the
' line total from the column filled in by the line loader.
Imports ObsaTix
Imports ADODB

Partial Public Class frmDoc
    Inherits clsFrmDocBase

    ''' <summary>
    ''' When pDuplique is True, DocEntry and DATES keep their current values and the form is never
    ''' made read-only, so the loaded lines can start a new document. Every query still uses
    ''' pDocEntry.
    ''' </summary>
    Public Sub LoadDoc_Avoir(ByVal pDocEntry As Integer, Optional ByVal pDuplique As Boolean = False)
        Dim lsSQL As String
        Dim lrs As New Recordset
        Dim lrs2 As New Recordset
        Dim lli As ListViewItem

        If Not pDuplique Then DocEntry = pDocEntry
        lsSQL = "SELECT * FROM ORIN WHERE DocEntry=" & pDocEntry.ToString
        lrs.Open(lsSQL, ADOcn)
        If lrs.EOF = False Then
            If Not pDuplique Then DATES = Objets.GetStr(lrs.Fields("U_MG2S_B1M_DATES").Value)
            cTransmettre.Checked = Objets.GetStr(lrs.Fields("Transmettre").Value) = "O"
            tCardCode.Text = lrs.Fields("CardCode").Value
            ' With True, the customer list opens if the code is not an active OCRD customer. The
            ' next line then overwrites the name with the one stored on the credit note.
            LoadCardNameAndCo(True)
            tCardName.Text = lrs.Fields("CardName").Value
            ' This fills the address combos and sets the default codes from OCRD. The codes stored
            ' on the document are set over them just below. Nothing is reloaded if the card code
            ' equals the last one read.
            LoadAddresses(False)
            ' Any error while setting the address codes is ignored, and the address texts below
            ' are still loaded. A NULL code reads as empty, so the other code is still set.
            Try
                cAdrFact.Text = GetStr(lrs.Fields("PayToCode").Value)
                cAdrLiv.Text = GetStr(lrs.Fields("ShipToCode").Value)
            Catch ex As Exception

            End Try
            ' The first Replace turns CRLF into CR and the second turns every CR into CRLF, so
            ' CR-only and mixed endings all become CRLF. For example, "A" CRLF "B" CR "C" ends as
            ' "A" CRLF "B" CRLF "C". A lone LF is left unchanged.
            tAdrFact.Text = lrs.Fields("Address").Value.ToString.Replace(vbCrLf, vbCr).Replace(vbCr, vbCrLf)
            tAdrLiv.Text = lrs.Fields("Address2").Value.ToString.Replace(vbCrLf, vbCr).Replace(vbCr, vbCrLf)
            tNumAtCard.Text = lrs.Fields("NumAtCard").Value
            dDocDate.Text = lrs.Fields("DocDate").Value
            dDocDueDate.Text = lrs.Fields("DocDueDate").Value
            tCommentaire.Text = Objets.GetStr(lrs.Fields("Comments").Value).ToString.Replace(vbCrLf, vbCr).Replace(vbCr, vbCrLf)
            ' Items are Duplets matched on Code. If several match, the last one wins. If none
            ' match, SelectedIndex keeps its previous value.
            For i As Integer = 0 To cTrsnpCode.Items.Count - 1
                If CType(cTrsnpCode.Items(i), Duplet).Code = Objets.GetVal(lrs.Fields("TrnspCode").Value) Then
                    cTrsnpCode.SelectedIndex = i
                End If
            Next
            For i As Integer = 0 To cU_MG2S_B1M_ORIGDOC.Items.Count - 1
                If CType(cU_MG2S_B1M_ORIGDOC.Items(i), Duplet).Code = Objets.GetStr(lrs.Fields("U_MG2S_B1M_ORIGDOC").Value) Then
                    cU_MG2S_B1M_ORIGDOC.SelectedIndex = i
                End If
            Next

            ' Only "EMail" and "Fax" show the recipient box. Any other value, including empty,
            ' shows "Non" and leaves the box's visibility as it was.
            Select Case GetStr(lrs.Fields("U_MG2S_B1M_ARMODE").Value)
                Case "EMail"
                    cARMode.Text = B1MTranslate.Resources.Resources.strParEMail
                    tARDest.Visible = True
                Case "Fax"
                    cARMode.Text = B1MTranslate.Resources.Resources.strParFax
                    tARDest.Visible = True
                Case Else
                    cARMode.Text = B1MTranslate.Resources.Resources.strNon
            End Select
            If GetStr(lrs.Fields("U_MG2S_B1M_ARVALO").Value) = "O" Then
                cARValo.Text = B1MTranslate.Resources.Resources.strChiffré
            Else
                cARValo.Text = B1MTranslate.Resources.Resources.strNonChiffré
            End If
            tARDest.Text = GetStr(lrs.Fields("U_MG2S_B1M_ARDEST").Value)
            ' The document is locked only when it is not being duplicated and its status is
            ' neither "Nouveau" nor one starting with "Echec". SetPriceReadOnly runs in both
            ' cases, so the price box follows the same decision.
            Dim lbReadOnly = Not pDuplique AndAlso GetStr(lrs.Fields("B1MStatut").Value) <> "Nouveau" AndAlso Not GetStr(lrs.Fields("B1MStatut").Value).StartsWith("Echec")
            If lbReadOnly Then
                SetReadOnly()
            End If
            SetPriceReadOnly(lbReadOnly)

            lrs.Close()

            Dim lsFilter As String = ""
            ' "T" shows all lines, and "P" appends the setting's text as a raw SQL condition. Any
            ' other value keeps only the salesperson's lines. An empty SlpCode setting would give
            ' "SlpCode=", so "0" is appended to make "SlpCode=0".
            Select Case ReadSetting("U_MG2S_B1MFLTAVL", True)
                Case "T"
                    lsFilter = ""
                Case "P"
                    lsFilter = "AND (" & ReadSetting("U_MG2S_B1MFLTAVLP", True) & ")"
                Case Else ' C'est l'option par défaut pour toutes les autres valeurs
                    lsFilter = " AND SlpCode=" & ReadSetting("SlpCode", True)
                    If lsFilter.EndsWith("=") Then lsFilter &= "0"
            End Select
            lrs.Open("SELECT * FROM RIN1 WHERE DocEntry=" & pDocEntry.ToString & " " & lsFilter & " ORDER BY VisOrder", ADOcn)
            LVLignes.Items.Clear()
            Do Until lrs.EOF
                ' Column 0 is the item code, and subitems 1 to 7 hold description, quantity,
                ' price, computed reprise, discount, line total and line type. RefreshDocTotal
                ' depends on the line total being at index 6.
                lli = LVLignes.Items.Add(lrs.Fields("ItemCode").Value)
                lli.SubItems.Add(lrs.Fields("Dscription").Value)
                lli.SubItems.Add(lrs.Fields("Quantity").Value)
                lli.SubItems.Add(Format(lrs.Fields("PriceBefDi").Value, "0.00 €"))
                lli.SubItems.Add(lrs.Fields("RepriseCalculee").Value.ToString & " %")
                lli.SubItems.Add(lrs.Fields("DiscPrcnt").Value.ToString & " %")
                lli.SubItems.Add(Format(lrs.Fields("LineTotal").Value, "0.00 €"))
                lli.SubItems.Add(TranslateTypeLigneInForeignLanguage(lrs.Fields("U_TYPE").Value))

                ' Text lines attached after this line are inserted directly below it, in OrderNum
                ' order. They have an empty item code and a blank in column 6, so they add nothing
                ' meaningful to the total.
                lrs2.Open("SELECT * FROM RIN10 WHERE DocEntry=" & pDocEntry.ToString & " AND AftLineNum=" & lrs.Fields("LineNum").Value.ToString & " ORDER BY OrderNum", ADOcn)
                Do Until lrs2.EOF
                    lli = LVLignes.Items.Add("")
                    lli.SubItems.Add(lrs2.Fields("LineText").Value)
                    lli.SubItems.Add(" ")
                    lli.SubItems.Add(" ")
                    lli.SubItems.Add(" ")
                    lli.SubItems.Add(" ")
                    lli.SubItems.Add(" ")
                    lli.SubItems.Add("Non")
                    lli.SubItems.Add("Non")
                    lli.SubItems.Add("Non")
                    lrs2.MoveNext()
                Loop
                lrs2.Close()
                lrs.MoveNext()
            Loop

            ' The total is recomputed from the rows just loaded, not read from the header.
            RefreshDocTotal()
        End If
        ' Lignes lues, ou en-tête introuvable : le Recordset est refermé dans les deux cas.
        lrs.Close()

    End Sub


    ''' <summary>
    ''' Reads every row of the Inventaire table into three columns only. The transmit box takes the
    ''' local EnvoiInventaire setting for the current login, defaulting to False.
    ''' </summary>
    Public Sub LoadDoc_Inventaire()
        Dim lrs As New Recordset
        Dim lli As ListViewItem
        Dim lrs2 As New Recordset

        lrs.Open("SELECT * FROM Inventaire", ADOcn)
        LVLignes.Items.Clear()
        Do Until lrs.EOF
            lli = LVLignes.Items.Add(lrs.Fields("ItemCode").Value)
            lli.SubItems.Add(lrs.Fields("Dscription").Value)
            lli.SubItems.Add(lrs.Fields("Quantity").Value)
            lrs.MoveNext()
        Loop
        lrs.Close()

        cTransmettre.Checked = LocalGetSetting("B1MC", B1MLogin, "EnvoiInventaire", False)
    End Sub


    ''' <summary>
    ''' Fills the combo with three fixed Duplets, coded "0", "1" and "2". Code "0" has an empty
    ''' label, so it can stand for "no information".
    ''' </summary>
    Public Sub LoadInfoPorts()
        Dim lrs As New Recordset
        Dim ld As Duplet

        cInfoPort.Items.Clear()
        ld = New Duplet("", "", Duplet.enTypeString.String)
        ld.Code = "0"
        ld.Value = ""
        cInfoPort.Items.Add(ld)
        ld = New Duplet("", "", Duplet.enTypeString.String)
        ld.Code = "1"
        ld.Value = "Dû"
        cInfoPort.Items.Add(ld)
        ld = New Duplet("", "", Duplet.enTypeString.String)
        ld.Code = "2"
        ld.Value = "Franco exceptionnel"
        cInfoPort.Items.Add(ld)
    End Sub

    ''' <summary>
    ''' Inventory documents have no total, so the box is left unchanged for them. Otherwise subitem
    ''' 6 of every row is summed through xVal. A sum of 20 shows as 20.00 € with the current
    ''' culture's decimal separator.
    ''' </summary>
    Public Sub RefreshDocTotal()
        Dim lTot As Double

        If TypeDoc <> enTypeDoc.Inventaire Then
            For i As Integer = 0 To LVLignes.Items.Count - 1
                lTot += xVal(LVLignes.Items(i).SubItems(6).Text)
            Next
            tDocTotal.Text = Format(lTot, "0.00 €")
        End If
    End Sub

    ''' <summary>
    ''' A locked document always disables the price. Otherwise sOriginePrixMode decides, and
    ''' "SAPsaufchoix" follows IsForcedPrice. An unknown mode leaves tPrice.Enabled as it was.
    ''' </summary>
    Protected Sub SetPriceReadOnly(pIsReadOnly As Boolean)
        If pIsReadOnly Then
            tPrice.Enabled = False
        Else
            Select Case sOriginePrixMode
                Case "ToujoursB1Mobile"
                    tPrice.Enabled = True
                Case "ToujoursSAP"
                    tPrice.Enabled = False
                Case "SAPsaufchoix"
                    tPrice.Enabled = IsForcedPrice
                Case Else
            End Select
        End If
    End Sub

    ''' <summary>
    ''' IsReadOnly is always updated. With pOnlyLines True, only the line-entry controls change and
    ''' the header controls keep their state; CheckCardCode uses this to unlock lines once a
    ''' customer is set.
    ''' </summary>
    Public Sub SetReadOnly(Optional ByVal pReadOnly As Boolean = True, Optional ByVal pOnlyLines As Boolean = False)
        Dim lbEditMode As Boolean
        IsReadOnly = pReadOnly
        lbEditMode = (Not IsReadOnly)

        If Not pOnlyLines Then
            bOK.Enabled = lbEditMode
            tCardCode.Enabled = lbEditMode
            bSelClient.Enabled = lbEditMode
            tNumAtCard.Enabled = lbEditMode
            dDocDate.Enabled = lbEditMode
            dDocDueDate.Enabled = lbEditMode
            cAdrFact.Enabled = lbEditMode
            cAdrLiv.Enabled = lbEditMode
            tAdrFact.Enabled = lbEditMode
            tAdrLiv.Enabled = lbEditMode
            cTrsnpCode.Enabled = lbEditMode
            cARMode.Enabled = lbEditMode
            cARValo.Enabled = lbEditMode
            tARDest.Enabled = lbEditMode
            cU_MG2S_B1M_ORIGDOC.Enabled = lbEditMode
            cInfoPort.Enabled = lbEditMode
            cDepot.Enabled = lbEditMode
            tCommercial.Enabled = lbEditMode
            dShipDate.Enabled = lbEditMode
        End If
        tItemCode.Enabled = lbEditMode
        tQte.Enabled = lbEditMode
        cTypeL.Enabled = lbEditMode
        bSelArticle.Enabled = lbEditMode
        bValideLigne.Enabled = lbEditMode
        bSupprimer.Enabled = lbEditMode
        bInserer.Enabled = lbEditMode
        bUP.Enabled = lbEditMode
        bDown.Enabled = lbEditMode
    End Sub

    Private Sub bSelClient_Click(sender As System.Object, e As System.EventArgs)
        SelectClient()
    End Sub

    ''' <summary>
    ''' The list opens modally, prefilled with the current code unless that code is "*". Whatever
    ''' CardCode the list returns is copied back, even an empty one. CheckCardCode then runs with
    ''' False, so an unknown code does not reopen the list.
    ''' </summary>
    Private Sub SelectClient()
        Dim frm As New frmListeBP
        frm.SetMode(frmListeBP.enMode.Selection)
        If tCardCode.Text.Trim() <> "*" Then
            frm.tRecherche.Text = tCardCode.Text
        End If
        frm.ShowDialog()
        tCardCode.Text = frm.CardCode
        frm.Close()
        CheckCardCode(False)
        tNumAtCard.Focus()
    End Sub

    Friend Sub LoadCardNameAndCo(ByVal Optional pOpenfrmListeBP As Boolean = True)
        Dim lrs As New Recordset
        Dim lrsTmp As New Recordset
        Dim lsErr As String = ""
        Dim lsListBrillantTools As String

        ' An empty code clears every customer field, including the stored e-mail and fax, and
        ' returns without querying.
        If tCardCode.Text.Trim = "" Then
            tCardName.Text = ""
            GroupName.Text = ""
            ChannlBP.Text = ""
            CBPCardName.Text = ""
            EMailClient = ""
            FaxClient = ""
            Exit Sub
        End If

        ' Only customers whose Actif flag is not 'N' are found, so an inactive code is handled
        ' like an unknown one.
        lrs.Open("SELECT CardName, GroupName, ChannlBP, CBPCardName, E_Mail, Fax FROM OCRD WHERE CardCode='" & StrClean(tCardCode.Text) & "' and Actif<>'N'", ADOcn)

        If lrs.EOF Then
            lrs.Close()
            If pOpenfrmListeBP Then
                SelectClient()
            End If
        Else
            lsListBrillantTools = ""
            ' For order documents in this mode, every line's item code is checked against the
            ' customer. Each rejected code is collected and followed by ", ".
            If IsBelriLorMode() And TypeDoc = enTypeDoc.BC Then
                'Vérif que tous les articles présents sont autorisés pour le client
                For i As Integer = 0 To LVLignes.Items.Count - 1
                    lsErr = modB1MobileClient.IsArticleBrillantToolsOK(lrsTmp, LVLignes.Items(i).Text, tCardCode.Text)
                    If lsErr <> "" Then
                        lsListBrillantTools &= LVLignes.Items(i).Text & ", "
                    End If
                Next
                If lsListBrillantTools.Trim.Length > 0 Then
                    ' This removes the trailing separator. "A1, B2, " trims to "A1, B2,", and Left
                    ' with the untrimmed length 8 minus 2 keeps 6 characters, giving "A1, B2".
                    lsListBrillantTools = Strings.Left(lsListBrillantTools.Trim, lsListBrillantTools.Length - 2)
                End If
            End If
            If lsListBrillantTools = "" Then
                tCardName.Text = lrs.Fields("CardName").Value
                GroupName.Text = lrs.Fields("GroupName").Value
                ChannlBP.Text = lrs.Fields("ChannlBP").Value
                CBPCardName.Text = lrs.Fields("CBPCardName").Value
                If TypeDoc = enTypeDoc.BC Then
                    ' The discount box is enabled only for the counter customer, compared without
                    ' regard to case.
                    tDiscPrcnt.Enabled = (tCardCode.Text.Trim.ToUpper = ClientComptoir.ToUpper)
                End If
                EMailClient = lrs.Fields("E_Mail").Value
                FaxClient = lrs.Fields("Fax").Value

                tARDest.Text = ""
                ' The recipient is cleared first, and the mode handler is then re-run with Nothing
                ' arguments so the controls it drives match the new customer.
                cARMode_SelectedIndexChanged(Nothing, Nothing)
            Else
                lsErr = "Le client '" & tCardCode.Text & "' n'est pas autorisé à commander la/les référence(s) Brilliant tools : " & lsListBrillantTools
                MsgBox(lsErr)
                ' When an item is rejected, the code is cleared and the name, group and contact
                ' fields keep their previous values.
                tCardCode.Text = ""
            End If
            lrs.Close()
        End If
    End Sub

    Private Sub tCardCode_LostFocus(sender As Object, e As System.EventArgs)
        CheckCardCode()
    End Sub

    Friend Sub CheckCardCode(Optional pOpenfrmListeBP As Boolean = True)
        ' The Static flag is kept per form instance and blocks re-entry. While a check is running,
        ' a further call with pOpenfrmListeBP True is ignored, but a call with False, as from
        ' SelectClient, still runs.
        Static sbEnMAJ As Boolean = False
        Dim lbEditMode As Boolean

        If Not (sbEnMAJ And pOpenfrmListeBP) Then
            sbEnMAJ = True
            LoadCardNameAndCo(pOpenfrmListeBP:=pOpenfrmListeBP)
            LoadAddresses()
            ' Line editing is unlocked only when the code box is enabled and holds a code. The
            ' price box is locked otherwise.
            lbEditMode = (tCardCode.Enabled AndAlso (tCardCode.Text <> ""))
            If lbEditMode Then
                SetReadOnly(False, True)
            End If
            SetPriceReadOnly(Not lbEditMode)
            sbEnMAJ = False
        End If
    End Sub

    ''' <summary>
    ''' sDerniereLecture is kept per form instance. When the code matches it, the whole method does
    ''' nothing, pPreserveText included. With pPreserveText True, the address texts typed by the
    ''' user survive the reload.
    ''' </summary>
    Friend Sub LoadAddresses(Optional ByVal pPreserveText As Boolean = False)
        Dim lsSQL As String
        Dim lrs As New Recordset
        Static sDerniereLecture As String = ""
        Dim lsTextAdrLiv As String
        Dim lsTextAdrFact As String

        If tCardCode.Text <> sDerniereLecture Then
            sDerniereLecture = tCardCode.Text
            lsTextAdrLiv = ""
            lsTextAdrFact = ""
            If pPreserveText Then
                lsTextAdrLiv = tAdrLiv.Text
                lsTextAdrFact = tAdrFact.Text
            End If

            ' Billing address codes fill cAdrFact and, below, shipping codes fill cAdrLiv. Both
            ' combo texts are emptied before the defaults are applied.
            lsSQL = "SELECT Address FROM CRD1 WHERE CardCode='" & StrClean(tCardCode.Text) & "' AND AdresType='B'"
            lrs.Open(lsSQL, ADOcn)
            cAdrFact.Items.Clear()
            cAdrFact.Text = ""
            Do Until lrs.EOF
                cAdrFact.Items.Add(lrs.Fields(0).Value)
                lrs.MoveNext()
            Loop
            lrs.Close()

            lsSQL = "SELECT Address FROM CRD1 WHERE CardCode='" & StrClean(tCardCode.Text) & "' AND AdresType='S'"
            lrs.Open(lsSQL, ADOcn)
            cAdrLiv.Items.Clear()
            cAdrLiv.Text = ""
            Do Until lrs.EOF
                cAdrLiv.Items.Add(lrs.Fields(0).Value)
                lrs.MoveNext()
            Loop
            lrs.Close()

            'Valeurs par defaut
            lsSQL = "SELECT ShipToDef, BillToDef FROM OCRD WHERE CardCode='" & StrClean(tCardCode.Text) & "'"
            ' The customer's default codes are set as combo text even when they are missing from
            ' the lists. If no OCRD row exists, both combos stay empty.
            lrs.Open(lsSQL, ADOcn)
            If Not lrs.EOF Then
                cAdrLiv.Text = GetStr(lrs.Fields("ShipToDef").Value)
                cAdrFact.Text = GetStr(lrs.Fields("BillToDef").Value)
            End If
            lrs.Close()

            If pPreserveText Then
                tAdrLiv.Text = lsTextAdrLiv
                tAdrFact.Text = lsTextAdrFact
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks for a document of this customer still in status "Nouveau", in ORDR for orders and in
    ''' ORIN otherwise. If several exist, only the first row returned is loaded through LoadDoc.
    ''' </summary>
    Friend Sub LoadExistingDoc()
        Dim lrs As New Recordset

        If TypeDoc = enTypeDoc.BC Then
            lrs.Open("SELECT DocEntry FROM ORDR WHERE CardCode='" & StrClean(tCardCode.Text) & "' AND B1MStatut='Nouveau'", ADOcn)
        Else
            lrs.Open("SELECT DocEntry FROM ORIN WHERE CardCode='" & StrClean(tCardCode.Text) & "' AND B1MStatut='Nouveau'", ADOcn)
        End If
        If Not lrs.EOF Then
            LoadDoc(lrs.Fields("DocEntry").Value)
        End If
        lrs.Close()
    End Sub

    ''' <summary>
    ''' The document date is passed to the item selection.
    ''' </summary>
    Private Sub bSelArticle_Click(sender As System.Object, e As System.EventArgs)
        SelectArticle(dDocDate.Value)
    End Sub

End Class
