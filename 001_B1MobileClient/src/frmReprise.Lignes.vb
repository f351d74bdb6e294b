' Handles the line grid and header checks of the reprise document form. The edit boxes feed
' ValideLigne, which adds, inserts or updates rows in LVLignes. Selecting a row copies it back
' into the boxes through LoadLigne. Changes to the quantity, base price or applied rate recompute
' the net price and total through ActualisePrix. bOk checks the client, the lines, the
' counter-client details and the return order before calling SaveDoc. Other handlers move rows,
' fill addresses from CRD1, and build a per-day document number kept in local settings.
Imports ObsaTix


Partial Public Class frmReprise
    Inherits clsFrmDocBase


#Region "Tri des lignes"


    ''' <summary>
    ''' Sorts ListView rows by the text of one sub-item column. Descending order swaps the two
    ''' arguments instead of negating the result. If a cast or a column index fails, the comparer
    ''' returns 1 rather than throwing.
    ''' </summary>
    Class MyListViewItemComparer
        Implements IComparer

        ''' <summary>
        ''' Sub-item index being compared. The parameterless constructor uses column 0, the item
        ''' text itself.
        ''' </summary>
        Private col As Integer
        Public TriAsc As Boolean = True

        Public Sub New()
            col = 0
        End Sub

        Public Sub New(ByVal column As Integer, Optional ByVal pTriAsc As Boolean = True)
            col = column
            TriAsc = pTriAsc
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Try
                If TriAsc Then
                    Compare = String.Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
                Else
                    Compare = String.Compare(DirectCast(y, ListViewItem).SubItems(col).Text, DirectCast(x, ListViewItem).SubItems(col).Text)
                End If
            Catch ex As Exception
                Compare = 1
            End Try
        End Function
    End Class
#End Region


    ''' <summary>
    ''' CalculID reads this value: PourAvoir gives the prefix "RA", and any other value gives "RS".
    ''' </summary>
    Public Enum enTypeReprise
        PourAvoir = 0
        ContreGratuite = 1
    End Enum


    ''' <summary>
    ''' Commits the edit boxes to the grid. With no selection, or with DoInsert, it creates a row;
    ''' otherwise it overwrites the selected row. The client check is skipped for RetourMarmotte and
    ''' Inventaire documents.
    ''' </summary>
    Public Sub ValideLigne(Optional ByVal DoInsert As Boolean = False, Optional ByVal InsertAfter As Boolean = False)
        Dim ALI As ListViewItem
        Dim rs As New ADODB.Recordset

        If Not Me.TypeDoc = enTypeDoc.RetourMarmotte AndAlso Not Me.TypeDoc = enTypeDoc.Inventaire AndAlso Me.tCardCode2.Text.Trim = "" Then
            frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strDabordSelectionnerClient, 1, "OK", , , , ObsaTix.frmMessageBoxOO.en_TypeMsg.erreur)
            Exit Sub
        End If

        If Me.tItemCode.Text.Trim <> "" Then
            If Me.TypeDoc = enTypeDoc.RetourMarmotte Then
                ' For RetourMarmotte the item must pass this query or the line is dropped silently, with no
                ' message.
                rs.Open("SELECT 1 FROM OITM WHERE ItemCode='" & Objets.StrClean(Me.tItemCode.Text, False) & "' AND ((OnHandMarmotte>0 OR U_TYPEPRODUIT='PLV') OR ItemCode IN (SELECT Code FROM ITT1))", ADOcn)
                If rs.EOF Then
                    rs.Close()
                    Exit Sub
                Else
                    rs.Close()
                End If
            End If
            ' Recomputes tPrice and tTotal from the current boxes so the row stores an up-to-date
            ' net price and total.
            ActualisePrix()
        End If

        ' Insertion needs a selected row as its anchor; with DoInsert and no selection, the row is
        ' appended instead. Example: the row at index 3 is selected. InsertAfter False puts the
        ' new row at 3 and pushes the old one to 4. InsertAfter True puts it at 4.
        If Me.LVLignes.SelectedItems.Count = 0 OrElse DoInsert Then
            If DoInsert AndAlso Me.LVLignes.SelectedItems.Count > 0 Then
                Dim InsertAt As Integer = Me.LVLignes.SelectedItems(0).Index
                If InsertAfter Then InsertAt += 1
                ALI = Me.LVLignes.Items.Insert(InsertAt, Me.tItemCode.Text)
            Else
                ALI = Me.LVLignes.Items.Add(Me.tItemCode.Text)
            End If
            ' The order of these Add calls sets the column positions that the ic indexes read back
            ' in LoadLigne and in the update branch below.
            ALI.SubItems.Add(Me.tDscription.Text)
            ALI.SubItems.Add(Me.tQte.Text)
            ALI.SubItems.Add(Format(Objets.xVal(Me.tPriceBefDi.Text), "0.00 €"))
            ALI.SubItems.Add(Me.tDiscPrcnt.Text)
            ALI.SubItems.Add(Me.tU_ANCIENNETE.Text)
            ALI.SubItems.Add(Me.tU_TX_CALCUL.Text)
            ALI.SubItems.Add(Objets.xVal(Me.tU_TX_APPLI.Text).ToString & " %")
            ALI.SubItems.Add(Me.tPrice.Text)
            ALI.SubItems.Add(Me.tTotal.Text)
        Else
            ALI = Me.LVLignes.SelectedItems(0)
            ALI.Text = Me.tItemCode.Text
            ALI.SubItems(icDscription).Text = Me.tDscription.Text
            ALI.SubItems(icQuantity).Text = Me.tQte.Text
            ' For Inventaire only the code, description and quantity are updated; the price
            ' columns keep their previous text.
            If Not Me.TypeDoc = enTypeDoc.Inventaire Then
                ALI.SubItems(icPriceBefDi).Text = Format(Objets.xVal(Me.tPriceBefDi.Text), "0.00 €")
                ALI.SubItems(icDiscPrcnt).Text = Me.tDiscPrcnt.Text
                ALI.SubItems(icU_ANCIENNETE).Text = Me.tU_ANCIENNETE.Text
                ALI.SubItems(icU_TX_CALCUL).Text = Me.tU_TX_CALCUL.Text
                ALI.SubItems(icU_TX_APPLI).Text = Objets.xVal(Me.tU_TX_APPLI.Text).ToString & " %"
                ALI.SubItems(icPrice).Text = Me.tPrice.Text
                ALI.SubItems(icTotal).Text = Me.tTotal.Text
            End If
        End If

        ' Clearing the selection first means the following ClearTextBoxs leaves no row bound to
        ' the boxes. With DoInsert, reselecting the new row fires SelectedIndexChanged, which
        ' loads the row back into the boxes and re-enables the row buttons.
        DeSelectLines()
        ClearTextBoxs()
        RefreshDocTotal()
        If DoInsert Then ALI.Selected = True
    End Sub

    ''' <summary>
    ''' Sets the quantity through Value and the base price and applied rate through Text, and each
    ''' of these fires ActualisePrix. Writing tPrice and tTotal last keeps the row's stored values
    ''' rather than those recomputed along the way. RetourMarmotte and Inventaire rows only load
    ''' code, description and quantity.
    ''' </summary>
    Private Sub LoadLigne()
        If Me.LVLignes.SelectedItems.Count = 0 Then Exit Sub
        Dim ALI As ListViewItem = Me.LVLignes.SelectedItems(0)

        Me.tItemCode.Text = ALI.SubItems(icItemCode).Text
        Me.tDscription.Text = ALI.SubItems(icDscription).Text
        Me.tQte.Value = xVal(ALI.SubItems(icQuantity).Text)
        If Not Me.TypeDoc = enTypeDoc.RetourMarmotte AndAlso Not Me.TypeDoc = enTypeDoc.Inventaire Then
            Me.tPriceBefDi.Text = ALI.SubItems(icPriceBefDi).Text
            Me.tDiscPrcnt.Text = ALI.SubItems(icDiscPrcnt).Text
            Me.tU_ANCIENNETE.Text = ALI.SubItems(icU_ANCIENNETE).Text
            Me.tU_TX_CALCUL.Text = ALI.SubItems(icU_TX_CALCUL).Text
            Me.tU_TX_APPLI.Text = ALI.SubItems(icU_TX_APPLI).Text
            Me.tPrice.Text = ALI.SubItems(icPrice).Text
            Me.tTotal.Text = ALI.SubItems(icTotal).Text
        End If
    End Sub

    ''' <summary>
    ''' Each deselection raises LVLignes_SelectedIndexChanged, which re-enables the buttons.
    ''' Disabling them after the loop is what leaves them off.
    ''' </summary>
    Private Sub DeSelectLines()
        While Me.LVLignes.SelectedItems.Count > 0
            Me.LVLignes.SelectedItems(0).Selected = False
        End While
        Me.bSupprimer.Enabled = False
        Me.bInserer.Enabled = False
        Me.bUP.Enabled = False
        Me.bDown.Enabled = False
    End Sub

    Private Sub bValideLigne_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bValideLigne.Click
        ValideLigne(False)
    End Sub

    Private Sub LVLignes_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles LVLignes.DoubleClick
        If Me.IsReadOnly Then Exit Sub
        SelectArticle()
    End Sub

    Private Delegate Sub dgRedimTextBoxs()
    ''' <summary>
    ''' BeginInvoke queues RedimTextBoxs to run after the current event returns, so the boxes are
    ''' sized against the updated layout.
    ''' </summary>
    Private Sub LVLignes_FontChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LVLignes.FontChanged
        Dim m_dgRedimTextBoxs As New dgRedimTextBoxs(AddressOf Me.RedimTextBoxs)
        Me.BeginInvoke(m_dgRedimTextBoxs)
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.SelectedIndexChanged
        Try
            Dim m_dgRedimTextBoxs As New dgRedimTextBoxs(AddressOf Me.RedimTextBoxs)
            Me.BeginInvoke(m_dgRedimTextBoxs)
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Loading happens even in read-only mode so the row can be viewed; only the editing buttons
    ''' stay disabled.
    ''' </summary>
    Private Sub LVLignes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LVLignes.SelectedIndexChanged
        LoadLigne()
        If Me.IsReadOnly Then Exit Sub
        Me.bSupprimer.Enabled = True
        Me.bInserer.Enabled = True
        Me.bUP.Enabled = True
        Me.bDown.Enabled = True
    End Sub

    Private Sub bOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bOk.Click
        If Not TypeDoc = enTypeDoc.RetourMarmotte AndAlso Not TypeDoc = enTypeDoc.Inventaire AndAlso Me.tCardCode2.Text.Trim = "" Then
            frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strLeClientDoitEtreRenseigné, 1, "OK", , , , ObsaTix.frmMessageBoxOO.en_TypeMsg.erreur)
            Exit Sub
        End If

        If Me.LVLignes.Items.Count < 1 Then
            frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strAucuneLigne, 1, "OK", , , , ObsaTix.frmMessageBoxOO.en_TypeMsg.erreur)
            Exit Sub
        End If

        ' When the counter client is used, the comment must contain all six labels, or the user is
        ' asked for the details. Both addresses are then required, and a failure switches to the
        ' logistics tab. The non-empty test on ClientComptoir stops an empty client code from
        ' matching an empty setting.
        If Me.tCardCode2.Text.Trim.ToUpper = ClientComptoir.Trim.ToUpper AndAlso ClientComptoir.Trim <> "" Then
            Dim lCommentaire As String = Me.tCommentaire.Text
            If lCommentaire.IndexOf("Nom client:") < 0 OrElse lCommentaire.IndexOf("Centrale:") < 0 OrElse lCommentaire.IndexOf("Tel:") < 0 OrElse lCommentaire.IndexOf("Fax:") < 0 OrElse lCommentaire.IndexOf("EMail:") < 0 OrElse lCommentaire.IndexOf("Contact:") < 0 Then
                DemandeInfosClientComptoir()
            End If

            If Me.tAdrLiv.Text.Trim = "" Or Me.tAdrFact.Text.Trim = "" Then
                frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strLesAdressesDeLivraisonEtFacturationSontObligatoiresLorsDeLutilisationDuClientComptoir, 1, "OK", , , , ObsaTix.frmMessageBoxOO.en_TypeMsg.erreur)
                Me.TabControl1.SelectedTab = Me.TabLogistique
                Exit Sub
            End If

        End If


        If Me.tReprCmde.Text = "" AndAlso TypeDoc = enTypeDoc.Avoir Then
            ' Button 1 (OK) continues saving without a return order; any other answer cancels.
            If frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strReprCmdeNonRens, 1, "OK", B1MTranslate.Resources.Resources.str_Annuler, , , ObsaTix.frmMessageBoxOO.en_TypeMsg.erreur) <> 1 Then Exit Sub
        End If

        If SaveDoc() Then
            Me.Close()
            ' The form is closed before the master list reloads; the reload happens only when
            ' DocEntry is negative.
            If DocEntry < 0 Then CType(frmMasterInstance, frmMaster).ReloadListeDocs()
        End If

    End Sub

    Private Sub bSupprimer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bSupprimer.Click
        If Me.LVLignes.SelectedItems.Count < 1 Then Exit Sub
        ' A single row is removed without confirmation. Several rows need a yes answer, with the
        ' count substituted for %0.
        If Me.LVLignes.SelectedItems.Count = 1 Then
            Me.LVLignes.SelectedItems(0).Remove()
            RefreshDocTotal()
            Exit Sub
        End If
        If frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strConfirmeSupprLignes.Replace("%0", Me.LVLignes.SelectedItems.Count.ToString), 2, B1MTranslate.Resources.Resources.strOui, B1MTranslate.Resources.Resources.strNon) <> 1 Then Exit Sub

        ' Removing always takes index 0, because each Remove shrinks SelectedItems.
        While (Me.LVLignes.SelectedItems.Count > 0)
            Me.LVLignes.SelectedItems(0).Remove()
        End While
        RefreshDocTotal()
    End Sub


    Private Sub cAdrLiv_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cAdrLiv.SelectedIndexChanged
        Dim Sql As String
        Dim rs As New ADODB.Recordset

        ' Fetches the ship-to address ('S') named in the combo. Its fields are joined with line
        ' breaks, each doubled break is collapsed, and ZipCode and City share one line.
        Sql = "SELECT Street, Block, ZipCode, City, County, Country, State FROM CRD1 WHERE CardCode='" & Objets.StrClean(Me.tCardCode2.Text, False) & "' AND AdresType='S' AND Address='" & Objets.StrClean(Me.cAdrLiv.Text, False) & "'"
        rs.Open(Sql, ADOcn)
        If Not rs.EOF Then Me.tAdrLiv.Text = (rs("Street").Value + ControlChars.NewLine + rs("Block").Value + ControlChars.NewLine + rs("ZipCode").Value + " " + rs("City").Value + ControlChars.NewLine + rs("County").Value + ControlChars.NewLine + rs("Country").Value + ControlChars.NewLine + rs("State").Value).ToString.Replace(ControlChars.NewLine & ControlChars.NewLine, ControlChars.NewLine)
        rs.Close()

    End Sub

    Private Sub cAdrFact_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cAdrFact.SelectedIndexChanged
        Dim Sql As String
        Dim rs As New ADODB.Recordset

        ' Same as the delivery address, but for bill-to entries ('B').
        Sql = "SELECT Street, Block, ZipCode, City, County, Country, State FROM CRD1 WHERE CardCode='" & Objets.StrClean(Me.tCardCode2.Text, False) & "' AND AdresType='B' AND Address='" & Objets.StrClean(Me.cAdrFact.Text, False) & "'"
        rs.Open(Sql, ADOcn)
        If Not rs.EOF Then Me.tAdrFact.Text = (rs("Street").Value + ControlChars.NewLine + rs("Block").Value + ControlChars.NewLine + rs("ZipCode").Value + " " + rs("City").Value + ControlChars.NewLine + rs("County").Value + ControlChars.NewLine + rs("Country").Value + ControlChars.NewLine + rs("State").Value).ToString.Replace(ControlChars.NewLine & ControlChars.NewLine, ControlChars.NewLine)
        rs.Close()
    End Sub

    Private Sub bInserer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bInserer.Click
        ' Inserts above the selected row, since InsertAfter is False.
        ValideLigne(True, False)
    End Sub

    Private Sub bUP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bUP.Click
        ' Each selected row is cloned, the clone is inserted one position higher, and the original
        ' is removed. The selected clone then precedes the unprocessed rows in SelectedItems, so
        ' position ligne always reaches the next unmoved row. Example: rows 2 and 3 selected end
        ' up at 1 and 2. Nothing moves if the first selected row is already at index 0.
        If Me.LVLignes.SelectedItems.Count = 0 OrElse Me.LVLignes.SelectedItems(0).Index <= 0 Then Exit Sub
        For ligne As Integer = 0 To Me.LVLignes.SelectedItems.Count - 1
            Dim oILi As ListViewItem = Me.LVLignes.SelectedItems(ligne).Clone
            Me.LVLignes.Items.Insert(Me.LVLignes.SelectedIndices(ligne) - 1, oILi)
            Me.LVLignes.SelectedItems(ligne).Remove()
            oILi.Selected = True
        Next
    End Sub

    Private Sub bDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bDown.Click
        ' Rows are moved from the last selected one backwards. The clone is inserted at index + 2
        ' because the original still occupies its slot; removing the original then leaves the
        ' clone one row lower. Example: row 4 of 6 is cloned to 6, the original is removed, and
        ' the clone settles at 5. Nothing moves if the last selected row is already at the end.
        If Me.LVLignes.SelectedItems.Count = 0 OrElse Me.LVLignes.SelectedItems(Me.LVLignes.SelectedItems.Count - 1).Index >= Me.LVLignes.Items.Count - 1 Then Exit Sub
        For ligne As Integer = 0 To Me.LVLignes.SelectedItems.Count - 1
            Dim oILi As ListViewItem = Me.LVLignes.SelectedItems(Me.LVLignes.SelectedItems.Count - 1 - ligne).Clone
            Me.LVLignes.Items.Insert(Me.LVLignes.SelectedIndices(Me.LVLignes.SelectedItems.Count - 1 - ligne) + 2, oILi)
            Me.LVLignes.SelectedItems(Me.LVLignes.SelectedItems.Count - 1 - ligne).Remove()
            oILi.Selected = True
        Next
    End Sub

    ''' <summary>
    ''' The business-partner form is shown as an MDI child only when LoadBP succeeds for the current
    ''' client code.
    ''' </summary>
    Private Sub iBP2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles iBP2.Click
        Dim frmBP As New frmBP
        If frmBP.LoadBP(Me.tCardCode2.Text) Then
            frmBP.MdiParent = modB1MobileClient.frmMasterInstance
            Objets.WinFormLoadSizePos(frmBP, "", False)
            frmBP.Show()
        End If
    End Sub

    Private Sub cARMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cARMode.SelectedIndexChanged
        If Me.cARMode.SelectedIndex = -1 Then Exit Sub
        ' The recipient box is hidden when the mode is "Non". For e-mail, an address containing
        ' "@" is kept, otherwise EMailClient is filled in. For fax, FaxClient replaces a value
        ' that looks like an e-mail address or is blank.
        Me.tARDest.Visible = Me.cARMode.SelectedItem.ToString <> B1MTranslate.Resources.Resources.strNon
        If Me.tARDest.Visible Then
            If Me.cARMode.Text = B1MTranslate.Resources.Resources.strParEMail Then
                If Not Me.tARDest.Text.Contains("@") Then Me.tARDest.Text = EMailClient
            ElseIf Me.cARMode.Text = B1MTranslate.Resources.Resources.strParFax Then
                If Me.tARDest.Text.Contains("@") Or Me.tARDest.Text.Trim = "" Then Me.tARDest.Text = FaxClient
            End If
        End If
    End Sub

    Private Sub tQte_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tQte.ValueChanged
        ActualisePrix()
    End Sub

    Private Sub tPriceBefDi_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tPriceBefDi.TextChanged
        ActualisePrix()
    End Sub

    Private Sub tPrice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tPrice.TextChanged
        ' For BC the total is price × quantity. For Avoir, tPrice is read as a percentage of the
        ' base price. Example: base 20, tPrice 25, quantity 3 gives 60 − 15 = 45. ActualisePrix
        ' writes tTotal after tPrice, so its own total replaces the one set here.
        Select Case Me.TypeDoc
            Case enTypeDoc.BC
                If Me.tPrice.Text.Trim = "" Then
                    Me.tTotal.Text = ""
                    Exit Sub
                End If
                Me.tTotal.Text = Format(xVal(Me.tPrice.Text) * Convert.ToDouble(Me.tQte.Value), "0.00 €")
            Case enTypeDoc.Avoir
                If Me.tPriceBefDi.Text.Trim = "" Then
                    Me.tTotal.Text = ""
                    Exit Sub
                End If
                Me.tTotal.Text = Format(xVal(Me.tPriceBefDi.Text) * Convert.ToDouble(Me.tQte.Value) - xVal(Me.tPriceBefDi.Text) * xVal(Me.tPrice.Text) / 100 * Convert.ToDouble(Me.tQte.Value), "0.00 €")
        End Select
    End Sub

    ''' <summary>
    ''' For Avoir, the discount and tPrice are reset to zero percent, so the total becomes base
    ''' price × quantity.
    ''' </summary>
    Private Sub cTypeL_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Select Case Me.TypeDoc
            Case enTypeDoc.Avoir
                Me.tDiscPrcnt.Text = Format(0, "0.00 %")
                Me.tPrice.Text = Format(0, "0.00 %")
                If Me.tPriceBefDi.Text.Trim = "" Then
                    Me.tTotal.Text = ""
                    Exit Sub
                End If
                Me.tTotal.Text = Format(xVal(Me.tPriceBefDi.Text) * Convert.ToDouble(Me.tQte.Value) - xVal(Me.tPriceBefDi.Text) * xVal(Me.tPrice.Text) / 100 * Convert.ToDouble(Me.tQte.Value), "0.00 €")
        End Select
    End Sub

    Private Sub bSelCmde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSelCmde.Click
        Dim oFrmSelCmde As New frmSelCmde
        ' Opens the default frmSelCmde instance modally, passing the client code and the tReprCmde
        ' box.
        My.Forms.frmSelCmde.ShowDialog(Me.tCardCode2.Text, Me.tReprCmde)
    End Sub


    ''' <summary>
    ''' Applies the discount and then the applied rate multiplicatively. Example: base 100, discount
    ''' 10, rate 20 gives 100 × 0.9 × 0.8 = 72; with quantity 2 the total is 144.
    ''' </summary>
    Private Sub ActualisePrix()
        Dim PrxBefDi As Double = xVal(Me.tPriceBefDi.Text)
        Dim PrcntRemise As Double = xVal(Me.tDiscPrcnt.Text)
        Dim NewPrice As Double = PrxBefDi * ((100 - PrcntRemise) / 100) * ((100 - xVal(Me.tU_TX_APPLI.Text)) / 100)
        ' La quantité est lue dans le texte : une saisie au clavier n'est pas toujours encore validée
        ' dans Value quand la ligne est validée.
        Dim Total As Double = NewPrice * xVal(Me.tQte.Text)

        Me.tPrice.Text = Format(NewPrice, "0.00 €")
        Me.tTotal.Text = Format(Total, "0.00 €")
    End Sub

    Private Sub tU_TX_APPLI_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tU_TX_APPLI.TextChanged
        ActualisePrix()
    End Sub

    Private Function CalculID() As String
        ' Returns an empty ID when there is no client, except for RetourMarmotte documents.
        If tCardCode2.Text = "" AndAlso Not TypeDoc = enTypeDoc.RetourMarmotte Then Return ""

        Dim PreCode As String, NumJour As String, NumDoc As Integer

        NumJour = Format(dDocDate.Value, "yyyyMMdd")


        If TypeReprise = enTypeReprise.PourAvoir Then
            PreCode = "RA" 'Reprise Avoir
        Else
            PreCode = "RS" 'Reprise Sortie
        End If

        If TypeDoc = enTypeDoc.RetourMarmotte Then PreCode = "RM"

        Dim Key As String = "Num" & PreCode
        ' Each prefix keeps its own counter in local settings. A stored date that differs from the
        ' document date restarts the counter at 1; otherwise it takes the stored number + 1. The
        ' number is saved on every call, so each call uses one up.
        If LocalGetSetting("B1MC", Key, "Date", "") <> NumJour Then
            NumDoc = 1
            LocalSaveSetting("B1MC", Key, "Date", NumJour)
        Else
            NumDoc = xVal(LocalGetSetting("B1MC", Key, "LastNum", "0")) + 1
        End If
        LocalSaveSetting("B1MC", Key, "LastNum", NumDoc)


        ' The salesperson code is padded to three digits. Example: the third "RA" ID of the day
        ' for salesperson 7 ends in "-007-" followed by the yyyyMMdd date and "-3".
        Return PreCode & "-" & Me.tCardCode2.Text & "-" & Format(xVal(SlpCode), "000") & "-" & NumJour & "-" & NumDoc.ToString
    End Function

    Public Sub SetNewID()
        Me.tId.Text = CalculID()
    End Sub

    Private Sub TableLayoutPanel5_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TableLayoutPanel5.Paint

    End Sub

    ''' <summary>
    ''' Selects the whole quantity text on entry so that typing replaces the value instead of
    ''' appending to it.
    ''' </summary>
    Private Sub tQte_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles tQte.Enter
        Dim oNUD As NumericUpDown = DirectCast(sender, NumericUpDown)
        oNUD.Select(0, oNUD.Text.Length)
    End Sub

End Class
