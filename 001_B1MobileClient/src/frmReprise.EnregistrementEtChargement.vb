' Saves and loads the lists and documents behind this return form, writing through ExecuteQuery
' and reading through ADODB recordsets on ADOcn. SaveDoc_Inventaire replaces the whole Inventaire
' table with the rows of LVLignes. SaveDoc_RetourMarmotte writes one OWTR header and its WTR1
' lines in a single transaction, then removes the saved items from DemandesRetour. LoadDoc picks a
' loader by TypeDoc; LoadDoc_BC fills the header controls and LVLignes from ORDR, RDR1 and RDR10.
' LoadTypesExpe and LoadOrigines must run before LoadDoc_BC, because it selects entries in the
' combos they fill.
Imports ObsaTix
Imports ObsaTix.Objets


Partial Public Class frmReprise
    Inherits clsFrmDocBase

#Region "Gestion de la sauvegarde des documents"
    ''' <summary>
    ''' Returns True once the transaction commits; on any error it rolls back, logs, shows the
    ''' message and returns False.
    ''' </summary>
    Public Function SaveDoc_Inventaire() As Boolean

        ' The delete and every insert share one transaction, so a failed row leaves the previous
        ' inventory in place.
        ExecuteQuery("BEGIN TRANSACTION")
        Try
            ' Saving is a full replace: existing rows are cleared, then one row is written per
            ' list row.
            ExecuteQuery("DELETE FROM Inventaire")
            ' LineNum is the list index, so blank-code rows get a number here too, unlike in
            ' SaveDoc_RetourMarmotte.
            For i1 = 0 To LVLignes.Items.Count - 1
                ExecuteQuery("INSERT INTO Inventaire (LineNum, ItemCode, Dscription, Quantity)" _
                                 & " VALUES ( " & i1.ToString & ", '" & StrClean(LVLignes.Items(i1).Text, False) _
                                 & "', '" & StrClean(LVLignes.Items(i1).SubItems(icDscription).Text, False) _
                                 & "', " & ValClean(
                                 xVal(LVLignes.Items(i1).SubItems(icQuantity).Text), False, True, True) & ")")
            Next
            ' The checkbox state is stored per login under the "EnvoiInventaire" key.
            LocalSaveSetting("B1MC", B1MLogin, "EnvoiInventaire", cTransmettre.Checked)
            ExecuteQuery("COMMIT TRANSACTION")
            Return True
        Catch Ex As Exception
            ExecuteQuery("ROLLBACK TRANSACTION")
            AddLog("Echec d'enregistrement de l'inventaire : " & Ex.Message & Ex.StackTrace, True)
            frmMessageBoxOO.ShowMsg("L'enregistrement de l'inventaire : " & Ex.Message, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.erreur)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Creates a return (DocEntry &lt; 0) or rewrites an existing one under the same DocEntry, then
    ''' removes the saved items from DemandesRetour and refreshes frmMaster's list.
    ''' </summary>
    Public Function SaveDoc_RetourMarmotte() As Boolean
        Dim lRS As New ADODB.Recordset
        Dim lNewDocEntry As Integer
        Dim lTrsnpCode As String
        Dim lU_IXVINOR_B1M_ORIGDOC As String
        Dim lTransmettre As String

        ExecuteQuery("BEGIN TRANSACTION")
        Try
            ' The stamp is set only when empty; LoadDoc_BC fills DATES from the stored document
            ' unless duplicating, so an edited document keeps its first stamp.
            If DATES = "" Then DATES = Format(Date.Now, "yyyyMMddHHmmss")

            If DocEntry < 0 Then
                ' New numbers come from the highest OWTR DocEntry plus one; an empty table gives
                ' NULL and falls back to 1000000.
                lRS.Open("SELECT Max(DocEntry)+1 FROM OWTR", ADOcn)
                If lRS.EOF OrElse IsDBNull(lRS.Fields(0).Value) Then
                    lNewDocEntry = 1000000
                Else
                    lNewDocEntry = CInt(lRS.Fields(0).Value)
                End If
                ' Keeps these numbers at 1000000 or more. Example: highest DocEntry 500 gives 501,
                ' raised to 1000000; highest 1000005 gives 1000006.
                If lNewDocEntry < 999999 Then lNewDocEntry = 1000000
                lRS.Close()
            Else
                ' Editing deletes the header and all lines and reinserts them under the same
                ' DocEntry; inside the transaction a failure restores the old rows.
                ExecuteQuery("DELETE FROM OWTR WHERE DocEntry=" & DocEntry.ToString)
                ExecuteQuery("DELETE FROM WTR1 WHERE DocEntry=" & DocEntry.ToString)
                lNewDocEntry = DocEntry
            End If

            ' With no carrier selected, SQL NULL is stored; otherwise the Duplet code goes into
            ' the INSERT unquoted.
            If cTrsnpCode.SelectedIndex < 0 Then
                lTrsnpCode = "NULL"
            Else
                lTrsnpCode = CType(cTrsnpCode.SelectedItem, Duplet).Code
            End If

            ' As for TrnspCode, no selection stores an SQL NULL; a code is written quoted.
            If cU_IXVINOR_B1M_ORIGDOC.SelectedIndex < 0 Then
                lU_IXVINOR_B1M_ORIGDOC = "NULL"
            Else
                lU_IXVINOR_B1M_ORIGDOC = "'" & StrClean(CType(cU_IXVINOR_B1M_ORIGDOC.SelectedItem, Duplet).Code, False) & "'"
            End If

            ' Transmettre is stored as "O" or "N"; LoadDoc_BC reads back "O" as checked.
            lTransmettre = "N" : If cTransmettre.Checked Then lTransmettre = "O"

            ' Header constants: DocNum -1, DocType 'I', DocStatus 'O', B1MStatut 'Nouveau',
            ' CANCELED 'N', TypeReprise 'RM'; ARMODE and ARVALO are written as empty strings.
            ' 'Nouveau' is one of the statuses LoadDoc_BC leaves editable.
            ExecuteQuery("INSERT INTO OWTR (SeriesName, DocEntry, DocNum, DocType, DocStatus," _
                         & " DocDate, DocDueDate, CardCode, CardName," _
                         & " Address, NumAtCard, Address2, ShipToCode, PayToCode, B1MStatut, Comments," _
                         & " TrnspCode," _
                         & " U_IXVINOR_B1M_ARMODE, U_IXVINOR_B1M_ARVALO," _
                         & " U_IXVINOR_B1M_ARDEST, U_IXVINOR_B1M_ORIGDOC, U_IXVINOR_B1M_DATES, " _
                         & " Transmettre, CANCELED, U_IXVINOR_B1M_REPRCMD, U_IXVINOR_B1M_REPRID, TypeReprise)" _
                         & " VALUES ('Vente', " & lNewDocEntry.ToString & ", -1, 'I', 'O'" _
                         & ", " & Date2SQL(dDocDate.Value, True, False) & ", " & Date2SQL(dDocDueDate.Value, True, False) _
                         & ", '" & StrClean(tCardCode2.Text, False) _
                         & "', '" & StrClean(tCardName.Text, False) _
                         & "','" & StrClean(tAdrFact.Text, False) _
                         & "','" & StrClean(tNumAtCard.Text, False) _
                         & "','" & StrClean(tAdrLiv.Text, False) _
                         & "', '" & StrClean(cAdrLiv.Text, False) _
                         & "','" & StrClean(cAdrFact.Text, False) & "','Nouveau" _
                         & "','" & StrClean(tCommentaire.Text, False) _
                         & "', " & lTrsnpCode _
                         & ", '', '" _
                         & "','" & StrClean(tARDest.Text, False) _
                         & "'," & lU_IXVINOR_B1M_ORIGDOC _
                         & ",'" & StrClean(DATES, False) _
                         & "','" & StrClean(lTransmettre, False) _
                         & "','N" _
                         & "', '" & StrClean(tReprCmde.Text, False) _
                         & "', '" & StrClean(tId.Text, False) _
                         & "','RM'" _
                         & ")")

            Dim lNbTextes As Integer = 0
            Dim i1 As Integer = 0
            ' Rows with a blank item code are free-text rows (LoadDoc_BC adds them that way) and
            ' are not saved. lNbTextes counts the skipped rows, so LineNum and VisOrder stay
            ' contiguous. Example: item, text, item gives 0, skipped, 1.
            Do While i1 <= LVLignes.Items.Count - 1
                If LVLignes.Items(i1).Text.Trim = "" Then
                    lNbTextes += 1
                    i1 += 1
                Else
                    ' Supprimer de DemandesRetour l'article scanné
                    ExecuteQuery("INSERT INTO WTR1 (DocEntry, LineNum, LineStatus, ItemCode, Dscription, Quantity" _
                               & ", PriceBefDi, DiscPrcnt, U_ANCIENNETE, U_TX_CALCUL, U_TX_APPLI" _
                               & ", Price, LineTotal, ShipDate, SlpCode, VisOrder) VALUES ( " & lNewDocEntry.ToString _
                               & ", " & (i1 - lNbTextes).ToString & ", 'O'" _
                               & ", '" & StrClean(LVLignes.Items(i1).Text, False) _
                               & "', '" & StrClean(LVLignes.Items(i1).SubItems(icDscription).Text, False) _
                               & "', " & ValClean(xVal(LVLignes.Items(i1).SubItems(icQuantity).Text), False, True, True) _
                               & ", 0, 0" _
                               & ", 0, 0, 0" _
                               & ", 0, 0" _
                               & ", " & Date2SQL(dDocDueDate.Value, True, False) _
                               & ", " & SlpCode.ToString _
                               & ", " & (i1 - lNbTextes).ToString _
                               & ")")

                    ' The DELETE matches on ItemCode alone, so every DemandesRetour row for that
                    ' item goes, inside the same transaction as the insert.
                    ExecuteQuery("DELETE FROM DemandesRetour WHERE ItemCode='" & StrClean(LVLignes.Items(i1).Text, False) & "'")

                    i1 += 1
                End If
            Loop

            ExecuteQuery("COMMIT TRANSACTION")

            ' Runs only after the commit, so the master list shows the requests the save removed.
            frmMaster.ReloadListeDemandesRetour()

            Return True
        Catch ex As Exception
            ExecuteQuery("ROLLBACK TRANSACTION")
            AddLog("Echec d'enregistrement d'une reprise : " & ex.Message & ex.StackTrace, True)
            frmMessageBoxOO.ShowMsg("L'enregistrement de la reprise a échoué : " & ex.Message, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.erreur)
            Return False
        End Try

    End Function
#End Region

#Region "Gestion du chargement des documents"
    ''' <summary>
    ''' Rebuilds the carrier combo from OSHP; each entry is a Duplet whose Code is the TrnspCode
    ''' that SaveDoc_RetourMarmotte writes and LoadDoc_BC matches.
    ''' </summary>
    Public Sub LoadTypesExpe()
        Dim lRS As New ADODB.Recordset
        Dim lDuplet As Duplet

        cTrsnpCode.Items.Clear()
        lRS.Open("SELECT TrnspCode, TrnspName FROM OSHP", ADOcn)
        While Not lRS.EOF
            ' Each Duplet is built empty, then given its code, name and DeuxPoints display type.
            lDuplet = New Duplet("", "", Duplet.enTypeString.DeuxPoints)
            lDuplet.Code = CType(lRS.Fields("TrnspCode").Value, String)
            lDuplet.Value = CType(lRS.Fields("TrnspName").Value, String)
            lDuplet.TypeString = Duplet.enTypeString.DeuxPoints
            cTrsnpCode.Items.Add(lDuplet)
            lRS.MoveNext()
        End While
        lRS.Close()

    End Sub

    ''' <summary>
    ''' Same pattern as LoadTypesExpe, for the origin combo; its Code is what LoadDoc_BC matches
    ''' against U_IXVINOR_B1M_ORIGDOC.
    ''' </summary>
    Public Sub LoadOrigines()
        Dim lRS As New ADODB.Recordset
        Dim lDuplet As Duplet

        cU_IXVINOR_B1M_ORIGDOC.Items.Clear()
        lRS.Open("SELECT Code, Name FROM IXVINOR_B1M_ORIGINES", ADOcn)
        While Not lRS.EOF
            lDuplet = New Duplet("", "", Duplet.enTypeString.DeuxPoints)
            lDuplet.Code = CType(lRS.Fields("Code").Value, String)
            lDuplet.Value = CType(lRS.Fields("Name").Value, String)
            lDuplet.TypeString = Duplet.enTypeString.DeuxPoints
            cU_IXVINOR_B1M_ORIGDOC.Items.Add(lDuplet)
            lRS.MoveNext()
        End While
        lRS.Close()

    End Sub

    ''' <summary>
    ''' A TypeDoc outside the four handled cases loads nothing. Only the inventory loader takes no
    ''' entry number.
    ''' </summary>
    Public Overrides Sub LoadDoc(pDocEntry As Integer, Optional pDuplique As Boolean = False)
        Try
            Select Case TypeDoc
                Case enTypeDoc.BC
                    LoadDoc_BC(pDocEntry, pDuplique)
                Case enTypeDoc.Avoir
                    LoadDoc_Avoir(pDocEntry, pDuplique)
                Case enTypeDoc.Inventaire
                    LoadDoc_Inventaire()
                Case enTypeDoc.RetourMarmotte
                    LoadDoc_RetourMarmotte(pDocEntry, pDuplique)
            End Select
        Catch ex As Exception
            AddLog("Echec de chargement  : " & ex.Message & ex.StackTrace, True)
            frmMessageBoxOO.ShowMsg("Le chargement a échoué : " & ex.Message, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.erreur)
            ' On any load failure the form is closed rather than left partly filled;
            ' FermetureAutorisee is set first.
            FermetureAutorisee = True
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Fills the header controls from the ORDR row, then LVLignes from RDR1 lines, each followed by
    ''' its RDR10 free texts. An unknown DocEntry leaves the controls unchanged.
    ''' </summary>
    Public Sub LoadDoc_BC(pDocEntry As Integer, Optional pDuplique As Boolean = False)
        Dim lSQL As String
        Dim lSQLLig As String
        Dim lRS As New ADODB.Recordset
        Dim lRS2 As New ADODB.Recordset
        Dim i As Integer
        Dim lFiltreLignes As String

        ' When duplicating, neither DocEntry nor DATES is taken from the source, so a later save
        ' does not overwrite the source number or reuse its stamp.
        If pDuplique = False Then DocEntry = pDocEntry
        lSQL = "SELECT * FROM ORDR WHERE DocEntry=" & pDocEntry.ToString
        lRS.Open(lSQL, ADOcn)
        If Not lRS.EOF Then
            ' Traitement Document
            If pDuplique = False Then DATES = GetStr(lRS.Fields("U_IXVINOR_B1M_DATES").Value, False)
            cTransmettre.Checked = (GetStr(lRS.Fields("Transmettre").Value, False) = "O")

            tCardCode2.Text = CType(lRS.Fields("CardCode").Value, String)
            ' LoadCardNameAndCo runs before tCardName is set, so the name stored on the document
            ' wins over whatever that call fills in.
            LoadCardNameAndCo()
            tCardName.Text = CType(lRS.Fields("CardName").Value, String)

            ' Addresses must be loaded before the combo text is set. A NULL PayToCode or
            ' ShipToCode reads as empty, so the other code is still set.
            LoadAddresses(False)
            Try
                cAdrFact.Text = GetStr(lRS.Fields("PayToCode").Value, False)
                cAdrLiv.Text = GetStr(lRS.Fields("ShipToCode").Value, False)
            Catch ex As Exception
            End Try
            ' The two replaces turn every CR and CRLF into CRLF. Example: "A" CR "B" CRLF "C"
            ' becomes A CR B CR C, then A CRLF B CRLF C. A lone LF is left as is.
            tAdrFact.Text = lRS.Fields("Address").Value.ToString.Replace(vbCrLf, vbCr).Replace(vbCr, vbCrLf)
            tAdrLiv.Text = lRS.Fields("Address2").Value.ToString.Replace(vbCrLf, vbCr).Replace(vbCr, vbCrLf)
            tNumAtCard.Text = CType(lRS.Fields("NumAtCard").Value, String)
            dDocDate.Value = lRS.Fields("DocDate").Value
            dDocDueDate.Value = lRS.Fields("DocDueDate").Value

            tCommentaire.Text = GetStr(lRS.Fields("Comments").Value, False).Replace(vbCrLf, vbCr).Replace(vbCr, vbCrLf)

            ' The loop does not stop at a match, so the last matching entry is selected; with no
            ' match the previous selection stays.
            For i = 0 To cTrsnpCode.Items.Count - 1
                If CType(cTrsnpCode.Items(i), Duplet).Code = GetVal(lRS.Fields("TrnspCode").Value, 0) Then
                    cTrsnpCode.SelectedIndex = i
                End If
            Next
            For i = 0 To cU_IXVINOR_B1M_ORIGDOC.Items.Count - 1
                If CType(cU_IXVINOR_B1M_ORIGDOC.Items(i), Duplet).Code = GetStr(lRS.Fields("U_IXVINOR_B1M_ORIGDOC").Value, False) Then
                    cU_IXVINOR_B1M_ORIGDOC.SelectedIndex = i
                End If
            Next
            ' A mode other than EMail or Fax, NULL included, shows "Non" and leaves tARDest
            ' visibility as it was.
            Select Case GetStr(lRS.Fields("U_IXVINOR_B1M_ARMODE").Value, False)
                Case "EMail"
                    cARMode.Text = B1MTranslate.Resources.Resources.strParEMail
                    tARDest.Visible = True
                Case "Fax"
                    cARMode.Text = B1MTranslate.Resources.Resources.strParFax
                    tARDest.Visible = True
                Case Else
                    cARMode.Text = B1MTranslate.Resources.Resources.strNon
            End Select
            ' Only "O" shows as valued; any other value, NULL included, shows as not valued.
            If GetStr(lRS.Fields("U_IXVINOR_B1M_ARVALO").Value, False) = "O" Then
                cARValo.Text = B1MTranslate.Resources.Resources.strChiffré
            Else
                cARValo.Text = B1MTranslate.Resources.Resources.strNonChiffré
            End If
            tARDest.Text = GetStr(lRS.Fields("U_IXVINOR_B1M_ARDEST").Value, False)

            ' The form goes read-only unless duplicating or the status is "Nouveau" or begins with
            ' "Echec"; any other status, NULL included, locks it.
            If pDuplique = False AndAlso GetStr(lRS.Fields("B1MStatut").Value, False) <> "Nouveau" AndAlso Not GetStr(lRS.Fields("B1MStatut").Value, False).StartsWith("Echec") Then
                SetReadOnly(True, False)
            End If

            lRS.Close()

            ' Traitement Lignes
            lSQLLig = ""
            ' "T" loads every line; "P" adds the condition text from U_IXVINOR_B1MFLTCMDLP; any
            ' other value keeps lines with no salesperson (0 or NULL) or the current SlpCode.
            lFiltreLignes = ReadSetting("U_IXVINOR_B1MFLTCMDL", True, False)
            Select Case lFiltreLignes
                Case "T"
                    lSQLLig = ""
                Case "P"
                    lSQLLig = "AND (" & ReadSetting("U_IXVINOR_B1MFLTCMDLP", True, False) & ")"
                Case Else
                    lSQLLig = " AND (SlpCode=0 OR SlpCode IS NULL OR SlpCode=" & SlpCode.ToString
                    If lSQLLig.EndsWith("=") Then lSQLLig &= "0"
                    lSQLLig &= ")"
            End Select
            ' The " " before the filter supplies the space that the "P" branch lacks before its
            ' AND.
            lSQLLig = "SELECT * FROM RDR1 WHERE DocEntry=" & pDocEntry.ToString & " " & lSQLLig & " ORDER BY VisOrder"
            lRS.Open(lSQLLig, ADOcn)
            LVLignes.Items.Clear()
            Do While lRS.EOF = False
                ' Sub-items follow the list's column order, so the ic* indexes used when saving
                ' (icDscription, icQuantity) must match these positions.
                With LVLignes.Items.Add(lRS.Fields("ItemCode").Value)
                    .SubItems.Add(lRS.Fields("Dscription").Value)
                    .SubItems.Add(lRS.Fields("Quantity").Value)
                    .SubItems.Add(Format(lRS.Fields("PriceBefDi").Value, "0.00 €"))
                    .SubItems.Add(lRS.Fields("DiscPrcnt").Value.ToString & " %")
                    ' Colonnes de la liste (ic*) : ancienneté et taux sont sans objet pour une commande.
                    .SubItems.Add("")
                    .SubItems.Add("")
                    .SubItems.Add("0 %")
                    .SubItems.Add(Format(lRS.Fields("Price").Value, "0.00 €"))
                    .SubItems.Add(Format(lRS.Fields("LineTotal").Value, "0.00 €"))
                End With

                ' Traitement des textes libres
                lSQLLig = "SELECT * FROM RDR10 WHERE DocEntry=" & pDocEntry.ToString & " AND AftLineNum=" & lRS.Fields("LineNum").Value.ToString & " ORDER BY OrderNum"
                ' Free texts are added right after the line they follow, in OrderNum order, so the
                ' list keeps the document's layout.
                lRS2.Open(lSQLLig, ADOcn)
                Do While lRS2.EOF = False
                    ' Free-text rows have a blank item code with the text in the description
                    ' column; SaveDoc_RetourMarmotte skips such rows.
                    With LVLignes.Items.Add("")
                        .SubItems.Add(lRS2.Fields("LineText").Value)
                        .SubItems.Add(" ")
                        .SubItems.Add(" ")
                        .SubItems.Add(" ")
                        .SubItems.Add(" ")
                        .SubItems.Add(" ")
                        .SubItems.Add("Non")
                        .SubItems.Add("Non")
                        .SubItems.Add("Non")

                    End With
                    lRS2.MoveNext()
                Loop
                lRS2.Close()

                lRS.MoveNext()
            Loop

            ' The totals are refreshed only when the header was found and its lines loaded.
            RefreshDocTotal()
        End If
        ' Lignes lues, ou en-tête introuvable : le Recordset est refermé dans les deux cas.
        lRS.Close()

    End Sub

#End Region

End Class
