' Sets up the return or order form for one document type and saves what was entered as a
' provisional document in the local database. SetTypeDoc must run first: it records TypeDoc and
' hides the controls and columns that type does not use. SaveDoc then sends the save to the writer
' for that TypeDoc. SaveDoc_BC writes to ORDR, RDR1 and RDR10, and SaveDoc_Avoir writes to ORIN,
' RIN1 and RIN10. Each writer runs inside one SQL transaction: it picks or reuses a DocEntry,
' writes the header, then turns the list rows into item lines and comment texts.
Imports ADODB
Imports ObsaTix
Imports ObsaTix.Objets
Imports ObsaTix.frmMessageBoxOO
Imports Translate = B1MobileClient.B1MTranslate.Resources.Resources

Partial Public Class frmReprise
    Inherits clsFrmDocBase

    ''' <summary>
    ''' Stores the type in TypeDoc, which SaveDoc reads later, then adapts title, controls and
    ''' columns. Columns are hidden by giving them zero width, so column indexes such as icPrice
    ''' keep pointing at the same subitems. Any other type shows an error and closes the form.
    ''' </summary>
    Public Overrides Sub SetTypeDoc(pTypeDoc As enTypeDoc)
        TypeDoc = pTypeDoc

        Select Case pTypeDoc
            Case enTypeDoc.Avoir
                Me.Text = Translate.strReprise

            Case enTypeDoc.BC
                Me.Text = Translate.strCommande
                ' Une commande n'a ni commande reprise, ni ancienneté, ni décote.
                tReprCmde.Visible = False
                lReprCmd.Visible = False
                bSelCmde.Visible = False
                LVLignes.Columns(icU_ANCIENNETE).Width = 0
                LVLignes.Columns(icU_TX_CALCUL).Width = 0
                LVLignes.Columns(icU_TX_APPLI).Width = 0
                RedimTextBoxs()

            Case enTypeDoc.RetourMarmotte, enTypeDoc.Inventaire
                iBP2.Visible = False
                tCardCode2.Visible = False
                bSelClient2.Visible = False
                tCardName.Visible = False
                lGroupe.Visible = False
                GroupName.Visible = False
                lProprietaire.Visible = False
                ChannlBP.Visible = False
                CBPCardName.Visible = False
                lReference.Visible = False
                tNumAtCard.Visible = False
                lDateLivr.Visible = False
                dDocDueDate.Visible = False
                lAR.Visible = False
                cARMode.Visible = False
                cARValo.Visible = False
                cU_IXVINOR_B1M_ORIGDOC.Visible = False
                tReprCmde.Visible = False
                lReprCmd.Visible = False
                bSelCmde.Visible = False
                ' Moving the top up by 60 and growing the height by 60 leaves the bottom edge
                ' where it was, so the tabs take over the space freed by the hidden header fields.
                TabControl1.Top -= 60
                TabControl1.Height += 60
                LVLignes.Columns(icPriceBefDi).Width = 0
                LVLignes.Columns(icDiscPrcnt).Width = 0
                LVLignes.Columns(icPrice).Width = 0
                LVLignes.Columns(icTotal).Width = 0
                LVLignes.Columns(icU_ANCIENNETE).Width = 0
                LVLignes.Columns(icU_TX_CALCUL).Width = 0
                LVLignes.Columns(icU_TX_APPLI).Width = 0
                ' For a return the quantity is fixed at 1 and cannot be edited. An inventory
                ' re-enables the box below but keeps "1" as its starting value.
                tQte.Enabled = False
                tQte.Value = "1"
                RedimTextBoxs()
                tDocTotal.Visible = False
                ' Removing these pages takes the logistics and comment tabs out of the tab strip
                ' for both returns and inventories.
                TabControl1.TabPages.Remove(TabLogistique)
                TabControl1.TabPages.Remove(TabCommentaire)
                Me.Text = Translate.strRetourDeMonturesSortiesDeCollection
                lClient.Text = Translate.strRetourDeMonturesSortiesDeCollection
                ' L'inventaire n'a pas de client non plus, mais sa quantité se saisit.
                If pTypeDoc = enTypeDoc.Inventaire Then
                    tQte.Enabled = True
                    Me.Text = Translate.strSaisiedInventaire
                    lClient.Text = Translate.strSaisiedInventaire
                End If
            Case Else
                ' An unknown type leaves TypeDoc set but closes the form, so SaveDoc is never
                ' reached for it.
                frmMessageBoxOO.ShowMsg(Translate.strTypeDeDocumentInattendu, MsgBoxStyle.OkOnly, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.erreur)
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Stores the reprise kind that SaveDoc_Avoir writes to TypeReprise: PourAvoir gives "RA" and
    ''' every other value gives "RS". Only ContreGratuite changes the title.
    ''' </summary>
    Public Sub SetTypeReprise(pTypeReprise As enTypeReprise)
        TypeReprise = pTypeReprise
        If TypeReprise = enTypeReprise.ContreGratuite Then
            Me.Text = Translate.strRepriseContreGratuiteRSF
        End If
    End Sub

    ''' <summary>
    ''' Sends the save to the writer for TypeDoc and keeps its result in FermetureAutorisee, which
    ''' is also returned. With any other TypeDoc nothing is saved and the previous
    ''' FermetureAutorisee is returned unchanged.
    ''' </summary>
    Public Function SaveDoc() As Boolean
        Select Case TypeDoc
            Case enTypeDoc.BC
                FermetureAutorisee = SaveDoc_BC()
            Case enTypeDoc.Avoir
                FermetureAutorisee = SaveDoc_Avoir()
            Case enTypeDoc.Inventaire
                FermetureAutorisee = SaveDoc_Inventaire()
            Case enTypeDoc.RetourMarmotte
                FermetureAutorisee = SaveDoc_RetourMarmotte()
        End Select
        Return FermetureAutorisee
    End Function

    ''' <summary>
    ''' Saves an order. It returns True after a commit, and False after a rollback, a log entry and
    ''' a warning.
    ''' </summary>
    Public Function SaveDoc_BC() As Boolean
        Dim rs As New Recordset
        Dim tDocEntry, tLigne, tNbTextes As Integer, tsql As String
        Dim tCodeARValo As String, tTransmettre As String
        Dim tARMode As String
        Dim tARValo As String

        ' The transaction opens before the Try, so every failure inside it, even reading a combo,
        ' reaches the rollback in the Catch.
        ExecuteQuery("BEGIN TRANSACTION")
        Try
            ' DATES is set only when it is empty, so saving the same document again keeps its
            ' first timestamp.
            If DATES = "" Then DATES = Format(DateTime.Now, "yyyyMMddHHmmss")
            'Recuperation DocEntry Provisoire
            If DocEntry < 0 Then
                rs.Open("SELECT Max(DocEntry)+1 FROM ORDR", ADOcn)
                If rs.EOF OrElse IsDBNull(rs.Fields(0).Value) Then
                    tDocEntry = 1000000
                Else
                    tDocEntry = rs.Fields(0).Value
                End If
                If tDocEntry < 999999 Then tDocEntry = 1000000
                rs.Close()
            Else
                'Annule document existant
                ExecuteQuery("DELETE FROM ORDR WHERE DocEntry=" & DocEntry.ToString)
                ExecuteQuery("DELETE FROM RDR1 WHERE DocEntry=" & DocEntry.ToString)
                ExecuteQuery("DELETE FROM RDR10 WHERE DocEntry=" & DocEntry.ToString)
                tDocEntry = DocEntry
            End If
            Dim tTrnspCode As String
            ' The transport code is inserted unquoted, either as the SQL keyword NULL or as the
            ' selected code.
            If cTrsnpCode.SelectedIndex < 0 Then
                tTrnspCode = "NULL"
            Else
                tTrnspCode = DirectCast(cTrsnpCode.SelectedItem, Duplet).Code
            End If

            ' Like TrnspCode, no selection stores an SQL NULL; a code is written quoted.
            Dim tOrigDoc As String
            If cU_IXVINOR_B1M_ORIGDOC.SelectedIndex < 0 Then
                tOrigDoc = "NULL"
            Else
                tOrigDoc = "'" & StrClean(DirectCast(cU_IXVINOR_B1M_ORIGDOC.SelectedItem, Duplet).Code, False) & "'"
            End If

            ' An acknowledgement mode must be selected, since ToString on a missing item throws
            ' and the save rolls back. The translated display text is turned into a fixed stored
            ' value, so the database does not depend on the UI language.
            Select Case cARMode.SelectedItem.ToString
                Case Translate.strParEMail
                    tARMode = "EMail"
                Case Translate.strParFax
                    tARMode = "Fax"
                Case Else
                    tARMode = "(aucun)"
            End Select
            tCodeARValo = ""
            If cARValo.SelectedItem IsNot Nothing Then tCodeARValo = cARValo.SelectedItem.ToString

            ' Only the "Chiffré" choice stores "O". No selection, or any other choice, stores "N".
            If tCodeARValo = Translate.strChiffré Then
                tARValo = "O"
            Else
                tARValo = "N"
            End If

            tTransmettre = "N"
            If cTransmettre.Checked Then tTransmettre = "O"

            ' The header always starts with DocNum -1, status 'Nouveau' and CANCELED 'N'. The
            ' dates are parsed from the pickers' text with CDate, and each text value passes
            ' through StrClean before being quoted.
            tsql = "INSERT INTO ORDR (SeriesName, DocEntry, DocNum, DocType, DocStatus, DocDate, DocDueDate, CardCode, CardName, Address, NumAtCard, Address2, ShipToCode, PayToCode, B1MStatut, Comments, TrnspCode, U_IXVINOR_B1M_ARMODE, U_IXVINOR_B1M_ARVALO, U_IXVINOR_B1M_ARDEST, U_IXVINOR_B1M_ORIGDOC, U_IXVINOR_B1M_DATES, Transmettre,CANCELED) VALUES ('Vente', " & tDocEntry.ToString & ", -1, 'I', 'O', " & StrClean(Date2SQL(CDate(dDocDate.Text), True, False), False) & ", " & StrClean(Date2SQL(CDate(dDocDueDate.Text), True, False), False) & ", '" & StrClean(tCardCode2.Text, False) & "', '" & StrClean(tCardName.Text, False) & "','" & StrClean(tAdrFact.Text, False) & "','" & StrClean(tNumAtCard.Text, False) & "','" & StrClean(tAdrLiv.Text, False) & "', '" & StrClean(cAdrLiv.Text, False) & "','" & StrClean(cAdrFact.Text, False) & "','Nouveau','" & StrClean(tCommentaire.Text, False) & "', " & tTrnspCode & ", '" & StrClean(tARMode, False) & "', '" & StrClean(tARValo, False) & "','" & StrClean(tARDest.Text, False) & "'," & tOrigDoc & ",'" & StrClean(DATES, False) & "','" & StrClean(tTransmettre, False) & "','N')"

            ExecuteQuery(tsql)

            tLigne = 0
            tNbTextes = 0
            ' Walks the list rows in order. Item rows go to RDR1, and each run of blank-code rows
            ' goes to RDR10 as texts placed after the preceding item line.
            While tLigne <= LVLignes.Items.Count - 1

                If LVLignes.Items(tLigne).Text.Trim = "" Then
                    ' A row with a blank item code is a comment row. tNbTextes counts the comment rows
                    ' written so far, so tLigne - tNbTextes is the LineNum of the last item row before this
                    ' one. For rows [item, item, blank] that gives 2 - 1 = 1, and a leading
                    ' comment gets -1.
                    Do While tLigne <= LVLignes.Items.Count - 1 AndAlso LVLignes.Items(tLigne).Text.Trim = ""
                        tNbTextes += 1
                        tsql = "INSERT INTO RDR10 (DocEntry, LineSeq, AftLineNum, OrderNum, LineText) VALUES ( " & tDocEntry.ToString & ", " & tNbTextes.ToString & ", " & (tLigne - tNbTextes).ToString & ", " & tNbTextes.ToString & ", '" & StrClean(LVLignes.Items(tLigne).SubItems(icDscription).Text, False) & "')"
                        ExecuteQuery(tsql)
                        tLigne += 1
                    Loop
                    ' Skips the increment below, because the inner loop has already moved tLigne to
                    ' the next item row or to the end.
                    Continue While
                End If

                ' Ligne d'article : LineNum et VisOrder ne comptent que les lignes d'articles (tLigne - tNbTextes).
                OuvreRequete("INSERT INTO RDR1 (DocEntry, LineNum, VisOrder, ItemCode, Dscription, Quantity, PriceBefDi, DiscPrcnt, Price, LineTotal, ShipDate, OpenQty, SlpCode) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", tDocEntry, tLigne - tNbTextes, tLigne - tNbTextes, LVLignes.Items(tLigne).Text, LVLignes.Items(tLigne).SubItems(icDscription).Text, xVal(LVLignes.Items(tLigne).SubItems(icQuantity).Text), xVal(LVLignes.Items(tLigne).SubItems(icPriceBefDi).Text), xVal(LVLignes.Items(tLigne).SubItems(icDiscPrcnt).Text), xVal(LVLignes.Items(tLigne).SubItems(icPrice).Text), xVal(LVLignes.Items(tLigne).SubItems(icTotal).Text), dDocDueDate.Value, xVal(LVLignes.Items(tLigne).SubItems(icQuantity).Text), If(SlpCode = "", DBNull.Value, CObj(xVal(SlpCode))))
                tLigne += 1

            End While

            ExecuteQuery("COMMIT TRANSACTION")
            Return True
        Catch ex As Exception
            ' Rolls back the whole document, including any delete of the earlier version, and logs
            ' the stack trace. False tells SaveDoc that the form must stay open.
            ExecuteQuery("ROLLBACK TRANSACTION")
            AddLog("Echec d'enregistrement d'une commande : " & ex.Message & ex.StackTrace, True)
            frmMessageBoxOO.ShowMsg("L'enregistrement de la commande a échoué : " & ex.Message, MsgBoxStyle.OkOnly, "OK", Nothing, Nothing, Nothing, en_TypeMsg.avertissement)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Saves a reprise (credit document) in the same steps as SaveDoc_BC, using ORIN, RIN1 and
    ''' RIN10. The header also carries the reprise order, the reprise id and the reprise kind, and
    ''' the lines carry the age and rate columns.
    ''' </summary>
    Public Function SaveDoc_Avoir() As Boolean
        Dim rs As New Recordset
        Dim tDocEntry As Integer, tsql As String
        Dim tCodeARValo As String, tTransmettre As String
        Dim tARMode As String
        Dim tARValo As String

        ' As for orders, the transaction opens before the Try so that the Catch can always roll it
        ' back.
        ExecuteQuery("BEGIN TRANSACTION")
        Try
            If DATES = "" Then DATES = Format(DateTime.Now, "yyyyMMddHHmmss")
            'Recuperation DocEntry Provisoire
            If DocEntry < 0 Then
                ' Same numbering as for orders but taken from ORIN: below the floor, or with an
                ' empty table, the provisional entry is 1000000.
                rs.Open("SELECT Max(DocEntry)+1 FROM ORIN", ADOcn)
                If rs.EOF OrElse IsDBNull(rs.Fields(0).Value) Then
                    tDocEntry = 1000000
                Else
                    tDocEntry = rs.Fields(0).Value
                End If
                If tDocEntry < 999999 Then tDocEntry = 1000000
                rs.Close()
            Else
                'Annule document existant
                ExecuteQuery("DELETE FROM ORIN WHERE DocEntry=" & DocEntry.ToString)
                ExecuteQuery("DELETE FROM RIN1 WHERE DocEntry=" & DocEntry.ToString)
                ExecuteQuery("DELETE FROM RIN10 WHERE DocEntry=" & DocEntry.ToString)
                tDocEntry = DocEntry
            End If
            Dim tTrnspCode As String
            If cTrsnpCode.SelectedIndex < 0 Then
                tTrnspCode = "NULL"
            Else
                tTrnspCode = DirectCast(cTrsnpCode.SelectedItem, Duplet).Code
            End If

            ' Like TrnspCode, no selection stores an SQL NULL; a code is written quoted.
            Dim tOrigDoc As String
            If cU_IXVINOR_B1M_ORIGDOC.SelectedIndex < 0 Then
                tOrigDoc = "NULL"
            Else
                tOrigDoc = "'" & StrClean(DirectCast(cU_IXVINOR_B1M_ORIGDOC.SelectedItem, Duplet).Code, False) & "'"
            End If

            ' The same mapping as for orders: the selection is required, and the translated label
            ' becomes "EMail", "Fax" or "(aucun)".
            Select Case cARMode.SelectedItem.ToString
                Case Translate.strParEMail
                    tARMode = "EMail"
                Case Translate.strParFax
                    tARMode = "Fax"
                Case Else
                    tARMode = "(aucun)"
            End Select

            tCodeARValo = ""
            If cARValo.SelectedItem IsNot Nothing Then tCodeARValo = cARValo.SelectedItem.ToString

            ' Only the "Chiffré" choice stores "O"; no selection, or anything else, stores "N".
            If tCodeARValo = Translate.strChiffré Then
                tARValo = "O"
            Else
                tARValo = "N"
            End If

            tTransmettre = "N"
            If cTransmettre.Checked Then tTransmettre = "O"

            tsql = "INSERT INTO ORIN (SeriesName, DocEntry, DocNum, DocType, DocStatus, DocDate, DocDueDate, CardCode, CardName, Address, NumAtCard, Address2, ShipToCode, PayToCode, B1MStatut, Comments, TrnspCode, U_IXVINOR_B1M_ARMODE, U_IXVINOR_B1M_ARVALO, U_IXVINOR_B1M_ARDEST, U_IXVINOR_B1M_ORIGDOC, U_IXVINOR_B1M_DATES,  Transmettre, CANCELED, U_IXVINOR_B1M_REPRCMD, U_IXVINOR_B1M_REPRID, TypeReprise) " &
                   "VALUES ('Vente', " & tDocEntry.ToString & ", -1, 'I', 'O', " & Date2SQL(dDocDate.Value, True, False) & ", " & Date2SQL(dDocDueDate.Value, True, False) & ", '" & StrClean(tCardCode2.Text, False) & "', '" & StrClean(tCardName.Text, False) & "','" & StrClean(tAdrFact.Text, False) & "','" & StrClean(tNumAtCard.Text, False) & "','" & StrClean(tAdrLiv.Text, False) & "', '" & StrClean(cAdrLiv.Text, False) & "','" & StrClean(cAdrFact.Text, False) & "','Nouveau','" & StrClean(tCommentaire.Text, False) & "', " & tTrnspCode & ", '" & StrClean(tARMode, False) & "', '" & StrClean(tARValo, False) & "','" & StrClean(tARDest.Text, False) & "'," & tOrigDoc & ",'" & StrClean(DATES, False) & "','" & StrClean(tTransmettre, False) & "','N', '" & StrClean(tReprCmde.Text, False) & "', '" & StrClean(tId.Text, False) & "','" & IIf(TypeReprise = enTypeReprise.PourAvoir, "RA", "RS") & "')"
            ExecuteQuery(tsql)

            Dim tLigne As Integer, tNbTextes As Integer
            tLigne = 0
            tNbTextes = 0

            ' Same row walk as for orders. LineNum counts only item rows, so with rows [blank,
            ' item] the text gets AftLineNum -1 and the item gets LineNum 0.
            While tLigne <= LVLignes.Items.Count - 1

                If LVLignes.Items(tLigne).Text.Trim = "" Then

                    ' tNbTextes counts comment rows, so tLigne - tNbTextes stays the LineNum of the item row just
                    ' before them. An example is [item, blank] giving AftLineNum 1 - 1 = 0.
                    Do While tLigne <= LVLignes.Items.Count - 1 AndAlso LVLignes.Items(tLigne).Text.Trim = ""
                        tNbTextes += 1
                        ExecuteQuery("INSERT INTO RIN10 (DocEntry, LineSeq, AftLineNum, OrderNum, LineText) VALUES ( " & tDocEntry.ToString & ", " & tNbTextes.ToString & ", " & (tLigne - tNbTextes).ToString & ", " & tNbTextes.ToString & ", '" & StrClean(LVLignes.Items(tLigne).SubItems(icDscription).Text, False) & "')")
                        tLigne += 1
                    Loop
                    Continue While
                End If

                ' This line is built as SQL text: every number goes through xVal and then
                ' ValClean, and every string through StrClean. LineStatus is always 'O', VisOrder
                ' equals LineNum, and the module's SlpCode is written as a number.
                ExecuteQuery("INSERT INTO RIN1 (DocEntry, LineNum, LineStatus, ItemCode, Dscription, Quantity, PriceBefDi, DiscPrcnt, U_ANCIENNETE, U_TX_CALCUL, U_TX_APPLI, Price, LineTotal, ShipDate, SlpCode, VisOrder) " &
                "VALUES ( " & tDocEntry.ToString & ", " & (tLigne - tNbTextes).ToString & ", 'O', '" & StrClean(LVLignes.Items(tLigne).Text, False) & "', '" & StrClean(LVLignes.Items(tLigne).SubItems(icDscription).Text, False) & "', " & ValClean(xVal(LVLignes.Items(tLigne).SubItems(icQuantity).Text), False, True, True) & ", " & ValClean(xVal(LVLignes.Items(tLigne).SubItems(icPriceBefDi).Text), False, True, True) & ", " & ValClean(xVal(LVLignes.Items(tLigne).SubItems(icDiscPrcnt).Text), False, True, True) & ", " & ValClean(xVal(LVLignes.Items(tLigne).SubItems(icU_ANCIENNETE).Text), False, True, True) & ", " & ValClean(xVal(LVLignes.Items(tLigne).SubItems(icU_TX_CALCUL).Text), False, True, True) & ", " & ValClean(xVal(LVLignes.Items(tLigne).SubItems(icU_TX_APPLI).Text), False, True, True) & ", " & ValClean(xVal(LVLignes.Items(tLigne).SubItems(icPrice).Text), False, True, True) & ", " & ValClean(xVal(LVLignes.Items(tLigne).SubItems(icTotal).Text), False, True, True) & ", " & Date2SQL(dDocDueDate.Value, True, False) & ", " & modB1MobileClient.SlpCode.ToString & ", " & (tLigne - tNbTextes).ToString & ")")
                tLigne += 1

            End While

            ' The commit happens only after the header and all lines are written, so other readers
            ' never see half a reprise.
            ExecuteQuery("COMMIT TRANSACTION")
            Return True
        Catch ex As Exception
            ' Rolls back the header, the lines and any delete of the earlier version. False keeps
            ' the form open.
            ExecuteQuery("ROLLBACK TRANSACTION")
            AddLog("Echec d'enregistrement d'une reprise : " & ex.Message & ex.StackTrace, True)
            frmMessageBoxOO.ShowMsg("L'enregistrement de la reprise a échoué : " & ex.Message, MsgBoxStyle.OkOnly, "OK", Nothing, Nothing, Nothing, en_TypeMsg.avertissement)
            Return False
        End Try
    End Function

End Class
