' Fills the order form from a stored sales order: the header from ORDR, the lines from RDR1 and
' the text lines from RDR10, all read through the shared ADOcn connection. LoadDoc_BC first sets
' the customer, salesperson, addresses, price mode and acknowledgement fields. It then picks the
' read-only state from the order status. Last, it lists the lines with their current stock and
' refreshes the totals. With pDuplique the order is read as a template: DocEntry, DATES and the
' order id are not taken from it, and the read-only state is not applied.
Imports ObsaTix.Objets
Imports ADODB

Partial Public Class frmDoc
    Inherits clsFrmDocBase

#Region "Loading"
    ''' <summary>
    ''' pDocEntry always selects the order to read. Only a normal load also stores it in DocEntry;
    ''' when duplicating, DocEntry keeps its current value.
    ''' </summary>
    Public Sub LoadDoc_BC(pDocEntry As Integer, Optional pDuplique As Boolean = False)
        Dim sSQL As String
        Dim rs_Doc As New ADODB.Recordset
        Dim rs_DOC10 As New ADODB.Recordset
        Dim lItm As ListViewItem

        If pDuplique = False Then
            DocEntry = pDocEntry
        End If

        sSQL = "SELECT * FROM ORDR WHERE DocEntry=" & pDocEntry.ToString
        rs_Doc.Open(sSQL, ADOcn, CursorTypeEnum.adOpenDynamic, _
                               LockTypeEnum.adLockOptimistic)

        If rs_Doc.EOF = False Then
            Me.tCardCode.Text = rs_Doc.Fields("CardCode").Value
            If pDuplique = True Then
                ' When duplicating, SetNewBC runs instead of copying DATES and the order id, so
                ' the copy does not carry the source order's identity.
                SetNewBC()
            Else
                DATES = GetStr(rs_Doc.Fields("U_IXVINOR_B1M_DATES").Value, False)
                Me.tId.Text = GetStr(rs_Doc.Fields("U_IXVINOR_B1M_BCID").Value, False)
            End If
            ' The box is checked only when the stored value is exactly "O"; NULL or any other
            ' value leaves it unchecked.
            Me.cTransmettre.Checked = GetStr(rs_Doc.Fields("Transmettre").Value, False) = "O"

            LoadCardNameAndCo(True)
            ' The name is set after LoadCardNameAndCo, so the name stored on the order is the one
            ' that remains shown.
            Me.tCardName.Text = rs_Doc.Fields("CardName").Value
            Me.cInfoPort.Text = GetStr(rs_Doc.Fields("U_IXVINOR_B1M_INFOPORT").Value, False)
            Me.cDepot.SelectedIndex = xVal(GetStr(rs_Doc.Fields("U_IXVINOR_B1M_TYPEDEPOT").Value, False))
            IsForcedPrice = GetStr(rs_Doc.Fields("U_IXVINOR_B1M_TRFMANUEL").Value, False) = "O"
            ' A manual price flag of "O" enables the price box and selects entry 1 of the
            ' force-price lists; any other value selects entry 0.
            If IsForcedPrice = True Then
                tPrice.Enabled = True

                cForcePrice.SelectedIndex = 1
                If IsBelriLorMode() Then cbForcePriceLigne.SelectedIndex = 1
            Else
                cForcePrice.SelectedIndex = 0
                If IsBelriLorMode() Then cbForcePriceLigne.SelectedIndex = 0
            End If

            ' The depot type is read again with a default of 0 and applied after the list is
            ' enabled. Line stock below is chosen from this index.
            Dim nDepot As Integer = GetVal(rs_Doc.Fields("U_IXVINOR_B1M_TYPEDEPOT").Value, 0) 'Type de depot
            cDepot.Enabled = True
            cDepot.SelectedIndex = nDepot

            _BC_SlpCode = GetStr(rs_Doc.Fields("SlpCode").Value, False)
            ' An empty salesperson shows an error, displays "-" and sets the code to -1. The same
            ' fallback is used when OSLP has no matching row.
            If _BC_SlpCode.ToString = "" Then
                ObsaTix.frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.strSlpCodeNotExistingInDoc_Msg,
                            1, "OK", Nothing, Nothing, B1MTranslate.Resources.strSlpCodeNotExistingInDoc_Title, _
                            ObsaTix.frmMessageBoxOO.en_TypeMsg.erreur)
                Me.tCommercial.Text = "-"
                _BC_SlpCode = -1
            Else
                sSQL = "SELECT OSLP.SlpName FROM OSLP WHERE OSLP.SlpCode=" & _BC_SlpCode.ToString
                rs_DOC10.Open(sSQL, ADOcn, CursorTypeEnum.adOpenDynamic, _
                                       LockTypeEnum.adLockOptimistic)
                If rs_DOC10.EOF = True Then
                    Me.tCommercial.Text = "-"
                    _BC_SlpCode = -1
                Else
                    Me.tCommercial.Text = rs_DOC10.Fields("SlpName").Value
                End If
                rs_DOC10.Close()
            End If
            ' The address lists are filled first, so the stored PayToCode and ShipToCode can be
            ' selected from them.
            LoadAddresses(False)
            ' An address code that cannot be set on the list is ignored; the address text below is
            ' still filled. A NULL code reads as empty, so the other code is still set.
            Try
                Me.cAdrFact.Text = GetStr(rs_Doc.Fields("PayToCode").Value, False)
                Me.cAdrLiv.Text = GetStr(rs_Doc.Fields("ShipToCode").Value, False)
            Catch ex As Exception
            End Try
            ' The two replaces turn both CRLF and a bare CR into CRLF. For example, "A" CR "B"
            ' CRLF "C" becomes "A" CR "B" CR "C" and then "A" CRLF "B" CRLF "C". A bare LF is left
            ' as it is.
            Me.tAdrFact.Text = rs_Doc.Fields("Address").Value.ToString.Replace(vbCrLf, vbCr).Replace(vbCr, vbCrLf)
            Me.tAdrLiv.Text = rs_Doc.Fields("Address2").Value.ToString.Replace(vbCrLf, vbCr).Replace(vbCr, vbCrLf)
            Me.tNumAtCard.Text = rs_Doc.Fields("NumAtCard").Value
            Me.dDocDate.Text = rs_Doc.Fields("DocDate").Value
            Me.dDocDueDate.Text = rs_Doc.Fields("DocDueDate").Value
            Me.tCommentaire.Text = GetStr(rs_Doc.Fields("Comments").Value, False).ToString.Replace(vbCrLf, vbCr).Replace(vbCr, vbCrLf)
            ' The loop does not stop at a match, so with duplicate codes the last match is
            ' selected. With no match, the selection stays unchanged.
            For i As Integer = 0 To Me.cTrsnpCode.Items.Count - 1
                If CType(Me.cTrsnpCode.Items(i), ObsaTix.Duplet).Code = GetVal(rs_Doc.Fields("TrnspCode").Value, 0) Then _
                Me.cTrsnpCode.SelectedIndex = i
            Next
            For i As Integer = 0 To Me.cU_IXVINOR_B1M_ORIGDOC.Items.Count - 1
                If CType(Me.cU_IXVINOR_B1M_ORIGDOC.Items(i), ObsaTix.Duplet).Code = GetStr(rs_Doc.Fields("U_IXVINOR_B1M_ORIGDOC").Value, False) Then _
                Me.cU_IXVINOR_B1M_ORIGDOC.SelectedIndex = i
            Next
            ' For any mode other than EMail or Fax, the recipient box's visibility is left as it
            ' was.
            Select Case GetStr(rs_Doc.Fields("U_IXVINOR_B1M_ARMODE").Value, False)
                Case "EMail" : Me.cARMode.Text = B1MTranslate.Resources.strParEMail : Me.tARDest.Visible = True
                Case "Fax" : Me.cARMode.Text = B1MTranslate.Resources.strParFax : Me.tARDest.Visible = True
                Case Else : Me.cARMode.Text = B1MTranslate.Resources.strNon
            End Select
            If GetStr(rs_Doc.Fields("U_IXVINOR_B1M_ARVALO").Value, False) = "O" Then
                Me.cARValo.Text = B1MTranslate.Resources.strChiffré
            Else : Me.cARValo.Text = B1MTranslate.Resources.strNonChiffré
            End If
            Me.tARDest.Text = GetStr(rs_Doc.Fields("U_IXVINOR_B1M_ARDEST").Value, False)

            Dim sReadOnly As Boolean
            ' The form locks only for a loaded order whose status is neither "Nouveau" nor starts
            ' with "Echec". A duplicate or a new or failed order stays editable.
            sReadOnly = pDuplique = False AndAlso GetStr(rs_Doc.Fields("B1MStatut").Value, False) <> "Nouveau" AndAlso Not GetStr(rs_Doc.Fields("B1MStatut").Value, False).StartsWith("Echec")
            If sReadOnly = True Then SetReadOnly(True, False)

            ' This runs in every case, so the price controls also follow the state when the form
            ' stays editable.
            SetPriceReadOnly(sReadOnly)

            ' In any other price-origin mode, the force-price controls keep their current
            ' visibility.
            If sOriginePrixMode = "SAPsaufchoix" Then
                cForcePrice.Visible = True
                lForcePrice.Visible = True
            End If

            ' The header recordset is closed here so the same object can be reopened for the
            ' lines.
            rs_Doc.Close()

            Dim sFltrCmdL As String = ""
            ' "T" lists every line. "P" adds the SQL condition kept in U_IXVINOR_B1MFLTCMDLP.
            ' Otherwise only lines with no salesperson (0 or NULL) or the current SlpCode are
            ' listed.
            Select Case ReadSetting("U_IXVINOR_B1MFLTCMDL", True, False)
                Case "T" : sFltrCmdL = ""
                Case "P" : sFltrCmdL = "AND (" & ReadSetting("U_IXVINOR_B1MFLTCMDLP", True, False) & ")"
                ' With SlpCode 5, this gives " AND (SlpCode=0 OR SlpCode IS NULL OR SlpCode=5)".
                ' If SlpCode renders empty, the string ends with "=", and "0" is appended to keep
                ' the SQL valid.
                Case Else : sFltrCmdL = " AND (SlpCode=0 OR SlpCode IS NULL OR SlpCode=" & SlpCode.ToString
                    If sFltrCmdL.EndsWith("=") Then sFltrCmdL &= "0"
                    sFltrCmdL &= ")"
            End Select
            ' VisOrder sorts the lines in their display order within the document.
            sSQL = "SELECT * FROM RDR1 WHERE DocEntry=" & pDocEntry.ToString & " " & sFltrCmdL & " ORDER BY VisOrder"
            rs_Doc.Open(sSQL, ADOcn, CursorTypeEnum.adOpenDynamic, _
                                   LockTypeEnum.adLockOptimistic)
            LVLignes.Items.Clear()
            While rs_Doc.EOF = False
                lItm = LVLignes.Items.Add(rs_Doc.Fields("ItemCode").Value)
                lItm.SubItems.Add(rs_Doc.Fields("Dscription").Value)
                lItm.SubItems.Add(rs_Doc.Fields("Quantity").Value)
                ' Prices and totals are shown with two decimals and a euro sign; the discount is
                ' shown as its raw value followed by " %".
                lItm.SubItems.Add(Format(rs_Doc.Fields("PriceBefDi").Value, "0.00 €"))
                lItm.SubItems.Add(rs_Doc.Fields("DiscPrcnt").Value.ToString & " %")
                lItm.SubItems.Add(Format(rs_Doc.Fields("Price").Value, "0.00 €"))
                lItm.SubItems.Add(Format(rs_Doc.Fields("LineTotal").Value, "0.00 €"))

                lItm.SubItems.Add(Me.TranslateTypeLigneInForeignLanguage(rs_Doc.Fields("U_TYPE").Value))

                lItm.SubItems.Add(Format(rs_Doc.Fields("ShipDate").Value, "dd/MM/yyyy"))
                lItm.SubItems.Add(GetVal(rs_Doc.Fields("OpenQty").Value, 0))

                ' Depot index 1 reads the line's stock from the commercial depot; any other index
                ' reads it from the warehouse.
                If Me.cDepot.SelectedIndex = 1 Then
                    lItm.SubItems.Add(GetItemStock(lItm.Text, enTypeDepot.Commercial).ToString)
                Else
                    lItm.SubItems.Add(GetItemStock(lItm.Text, enTypeDepot.Entrepot).ToString)
                End If

                ' This extra column is added only in this mode. The line's own forced-price flag
                ' wins; an empty flag falls back to the header's IsForcedPrice.
                If IsBelriLorMode() Then
                    If GetStr(rs_Doc.Fields("U_IXVINOR_B1M_TRFMLIG").Value, False) <> "" Then
                        'Forçage du prix sur la ligne
                        If rs_Doc.Fields("U_IXVINOR_B1M_TRFMLIG").Value = "O" Then lItm.SubItems.Add("Oui") Else lItm.SubItems.Add("Non")
                    Else
                        If IsForcedPrice Then lItm.SubItems.Add("Oui") Else lItm.SubItems.Add("Non")
                    End If
                End If

                ' Text rows attached after this line (AftLineNum equal to its LineNum) are added
                ' right below it, in OrderNum order.
                rs_DOC10.Open("SELECT * FROM RDR10 WHERE DocEntry=" & pDocEntry.ToString & _
                              " AND AftLineNum=" & rs_Doc.Fields("LineNum").Value.ToString & " ORDER BY OrderNum", _
                              ADOcn, CursorTypeEnum.adOpenDynamic, _
                              LockTypeEnum.adLockOptimistic)
                While rs_DOC10.EOF = False
                    ' A text row has empty item text and placeholder cells, so it has no item code
                    ' like the article rows do.
                    lItm = Me.LVLignes.Items.Add("")
                    lItm.SubItems.Add(rs_DOC10.Fields("LineText").Value)
                    lItm.SubItems.Add(" ")
                    lItm.SubItems.Add(" ")
                    lItm.SubItems.Add(" ")
                    lItm.SubItems.Add(" ")
                    lItm.SubItems.Add(" ")
                    lItm.SubItems.Add("Non")
                    lItm.SubItems.Add("Non")
                    lItm.SubItems.Add("Non")
                    rs_DOC10.MoveNext()
                End While
                rs_DOC10.Close()

                rs_Doc.MoveNext()
            End While
            ' The totals are refreshed only once every line and text row is in the list.
            Me.RefreshDocTotal()
        End If 'fin test : si rs_Doc.EOF et non
        ' Lignes lues, ou en-tête introuvable : le Recordset est refermé dans les deux cas.
        rs_Doc.Close()
    End Sub

#End Region

End Class
