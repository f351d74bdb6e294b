' Runs the entry side of a document form used for orders (BC), credits and other returns. When the
' customer code changes, it reloads the customer name and addresses and may find an existing
' draft. Articles are picked through a selection dialog, and each pick becomes one or more
' validated lines: the main item, U_Calib and U_Etui accessory lines, then the linked items listed
' in ITT1. The line-entry text boxes are laid out to follow the list's column widths, which are
' saved per document type on close and restored after the form is shown. Static flags keep
' handlers that open dialogs from re-entering themselves.
Imports ADODB
Imports ObsaTix

Partial Public Class frmReprise
    Inherits clsFrmDocBase

    Public DocEntry As Integer = -1
    Public DATES As String = ""
    ''' <summary>
    ''' Read by LoadPrice: ContreGratuite forces a 100 % discount on every line priced there,
    ''' whatever the item's own discount.
    ''' </summary>
    Public TypeReprise As enTypeReprise = enTypeReprise.PourAvoir
    Public IsReadOnly As Boolean = False
    ''' <summary>
    ''' Sort state for LVLignes: clicking the sorted column again flips TriAsc, while clicking
    ''' another column keeps the current direction.
    ''' </summary>
    Public TriCol As Integer = 0
    Public TriAsc As Boolean = True
    ''' <summary>
    ''' Set by bAnnuler so that FormClosing skips its warning about an empty document.
    ''' </summary>
    Public FermetureAutorisee As Boolean = False
    Public EMailClient As String = ""
    Public FaxClient As String = ""

    ''' <summary>
    ''' Static locals in an instance method are kept per form instance. Running blocks nested calls
    ''' raised while this one updates controls, and LastCardCode makes a repeated call with
    ''' unchanged text a no-op.
    ''' </summary>
    Friend Sub CheckCardCode()
        Static Running As Boolean = False

        If Running Then Exit Sub
        Running = True

        Static LastCardCode As String = ""

        ' Running is reset before the early exit; otherwise every later call would be blocked.
        If tCardCode2.Text = LastCardCode Then
            Running = False
            Exit Sub
        Else
            LastCardCode = tCardCode2.Text
        End If

        LoadCardNameAndCo()
        ' For the ClientComptoir code, the free-text address boxes keep what the user typed
        ' instead of being replaced.
        If tCardCode2.Text.Trim <> ClientComptoir Then
            LoadAddresses()
        Else
            LoadAddresses(True)
        End If

        ' The ID is recomputed and the entry unlocked only when a non-empty code sits in an
        ' enabled box; for BC the existing ID is left as is.
        If tCardCode2.Enabled AndAlso tCardCode2.Text <> "" Then
            If TypeDoc <> enTypeDoc.BC Then tId.Text = CalculID()
            SetReadOnly(False, True)
        End If

        Running = False
    End Sub

    ''' <summary>
    ''' Has its own LastCardCode, separate from CheckCardCode's, so the three queries run only once
    ''' per distinct customer code. The combos list the customer's billing (B) and shipping (S)
    ''' address names from CRD1, and their text is then set to the OCRD defaults.
    ''' </summary>
    Friend Sub LoadAddresses(Optional pPreserveText As Boolean = False)
        Dim rs As New Recordset, SQL As String, AdrLiv As String, AdrFact As String
        Static LastCardCode As String = ""

        If tCardCode2.Text <> LastCardCode Then
            LastCardCode = tCardCode2.Text
            AdrLiv = ""
            AdrFact = ""
            ' The typed addresses are saved before the combos are reset and restored at the end,
            ' so any change those steps cause to tAdrLiv/tAdrFact is undone.
            If pPreserveText Then
                AdrLiv = tAdrLiv.Text
                AdrFact = tAdrFact.Text
            End If

            'Adresse de facturation
            SQL = "SELECT Address FROM CRD1 WHERE CardCode='" & StrClean(tCardCode2.Text, False) & "' AND AdresType='B'"
            rs.Open(SQL, ADOcn)
            cAdrFact.Items.Clear()
            cAdrFact.Text = ""
            Do While Not rs.EOF
                Me.cAdrFact.Items.Add(rs.Fields(0).Value)
                rs.MoveNext()
            Loop
            rs.Close()
            'Adresse de livraison
            SQL = "SELECT Address FROM CRD1 WHERE CardCode='" & StrClean(tCardCode2.Text, False) & "' AND AdresType='S'"
            rs.Open(SQL, ADOcn)
            cAdrLiv.Items.Clear()
            cAdrLiv.Text = ""
            Do While Not rs.EOF
                Me.cAdrLiv.Items.Add(rs.Fields(0).Value)
                rs.MoveNext()
            Loop
            rs.Close()

            'Adresses par défaut
            SQL = "SELECT ShipToDef, BillToDef FROM OCRD WHERE CardCode='" & StrClean(tCardCode2.Text, False) & "'"
            rs.Open(SQL, ADOcn)
            ' An unknown customer leaves both combos empty.
            If Not rs.EOF Then
                cAdrLiv.Text = GetStr(rs.Fields("ShipToDef").Value, False)
                cAdrFact.Text = GetStr(rs.Fields("BillToDef").Value, False)
            End If
            rs.Close()

            If pPreserveText Then
                tAdrLiv.Text = AdrLiv
                tAdrFact.Text = AdrFact
            End If
        End If

    End Sub

    ''' <summary>
    ''' Looks for a document still marked 'Nouveau' for this customer: in ORDR for BC, in ORIN
    ''' otherwise. Only the first row found is loaded; with no row, the form is left unchanged.
    ''' </summary>
    Friend Sub LoadExistingDoc()
        Dim rs As New Recordset
        Dim SQL As String

        If Me.TypeDoc = clsFrmDocBase.enTypeDoc.BC Then
            SQL = "SELECT DocEntry FROM ORDR WHERE CardCode='" & StrClean(tCardCode2.Text, False) & "' AND B1MStatut='Nouveau'"
        Else
            SQL = "SELECT DocEntry FROM ORIN WHERE CardCode='" & StrClean(tCardCode2.Text, False) & "' AND B1MStatut='Nouveau'"
        End If
        rs.Open(SQL, ADOcn)
        If Not rs.EOF Then
            LoadDoc(CInt(rs.Fields("DocEntry").Value), False)
        End If
        rs.Close()
    End Sub

    Private Sub bSelArticle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSelArticle.Click
        SelectArticle()
    End Sub

    ''' <summary>
    ''' Opens the article picker modally, with its mode matched to TypeDoc; other document types
    ''' keep the dialog's default mode. Persiste mode plus DocAppelant lets the dialog work against
    ''' this form while it stays open.
    ''' </summary>
    Private Sub SelectArticle()
        Dim F As New frmSelArticle

        Select Case Me.TypeDoc
            Case clsFrmDocBase.enTypeDoc.BC
                F.SetMode(frmSelArticle.enMode.BC)
            Case clsFrmDocBase.enTypeDoc.Avoir
                F.SetMode(frmSelArticle.enMode.AVOIR)
            Case clsFrmDocBase.enTypeDoc.RetourMarmotte
                F.SetMode(frmSelArticle.enMode.RETOURMARMOTTE)
        End Select

        F.DocAppelant = Me
        ' "*" means no search term, so the dialog opens with an empty search.
        If tItemCode.Text.Trim <> "*" Then F.tRecherche.Text = tItemCode.Text
        F.CardCode = tCardCode2.Text
        F.SetModeSaisie(frmSelArticle.enModeSaisie.Persiste)

        ' Returns of this type show none of the option, stock or traffic-light controls.
        If TypeDoc = clsFrmDocBase.enTypeDoc.RetourMarmotte Then
            F.lCalibre.Visible = False
            F.bCalibreNon.Visible = False
            F.bCalibreOui.Visible = False
            F.lEtui.Visible = False
            F.bEtuiNon.Visible = False
            F.bEtuiOui.Visible = False
            F.lGratuit.Visible = False
            F.bGratuitNon.Visible = False
            F.bGratuitOui.Visible = False
            F.lUP.Visible = False
            F.bUPNon.Visible = False
            F.bUPOui.Visible = False
            F.lStock.Visible = False
            F.FeuVert.Visible = False
            F.FeuRouge.Visible = False
            F.FeuJaune.Visible = False
        End If

        F.ShowDialog()

        tQte.Focus()
    End Sub

    ''' <summary>
    ''' An empty code clears the description. A code not found in OITM opens the picker, so typing
    ''' an unknown code turns into a search.
    ''' </summary>
    Private Sub LoadDscription()
        Dim rs As New Recordset

        If tItemCode.Text.Trim = "" Then
            tDscription.Text = ""
            Exit Sub
        End If

        rs.Open("SELECT ItemName FROM OITM WHERE ItemCode='" & StrClean(tItemCode.Text, False) & "'", ADOcn)
        If rs.EOF Then
            SelectArticle()
        Else
            tDscription.Text = rs.Fields(0).Value
        End If
        rs.Close()
    End Sub

    ''' <summary>
    ''' The guard is needed because LoadDscription can open the picker, which moves focus and can
    ''' raise LostFocus again before this call ends.
    ''' </summary>
    Private Sub tItemCode_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tItemCode.LostFocus
        Static Running As Boolean = False

        If Running Then Exit Sub
        Running = True

        LoadDscription()
        LoadPrice()
        If Me.TypeDoc = clsFrmDocBase.enTypeDoc.BC Then
            LoadDispo()
        End If

        Running = False
    End Sub

    ''' <summary>
    ''' Fills price, discount and, for credits, age and markdown for the item in tItemCode, then
    ''' lets ActualisePrix recompute the line.
    ''' </summary>
    Private Sub LoadPrice()
        Dim DiscPrcnt, PriceBefDi As Double, Ancien As Integer

        PriceBefDi = GetItemPriceBefDi(tItemCode.Text, tCardCode2.Text)
        If TypeReprise = enTypeReprise.ContreGratuite Then
            DiscPrcnt = 100
        Else
            ' A line already showing "100 %" stays free instead of getting the item's normal
            ' discount.
            If tDiscPrcnt.Text = "100 %" Then
                DiscPrcnt = 100
            Else
                DiscPrcnt = GetItemDiscPrcnt(tItemCode.Text, tCardCode2.Text)
            End If
        End If

        If TypeDoc = clsFrmDocBase.enTypeDoc.Avoir Then
            ' Age is computed in days and shown in years to one decimal, e.g. 548 days gives
            ' 548/365 ≈ 1.50, shown as 1.5. The applied rate starts out equal to the computed
            ' rate.
            Ancien = CalculAncienneteJours(tItemCode.Text)
            tU_ANCIENNETE.Text = Math.Round(Ancien / 365, 1)
            tU_TX_CALCUL.Text = CalculDecote(Ancien).ToString & " %"
            tU_TX_APPLI.Text = tU_TX_CALCUL.Text
        Else
            ' Ancienneté et décote ne valent que pour les reprises.
            tU_ANCIENNETE.Text = ""
            tU_TX_CALCUL.Text = ""
            tU_TX_APPLI.Text = ""
        End If

        ' E.g. 12.5 gives "12.50 €". The discount is shown as the raw number plus " %", e.g. "15
        ' %".
        tPriceBefDi.Text = Format(PriceBefDi, "0.00 €")
        tDiscPrcnt.Text = DiscPrcnt.ToString & " %"

        ActualisePrix()
    End Sub

    Private Sub LoadDispo()
    End Sub

    ''' <summary>
    ''' Appends six labelled lines to the comment, each starting with a line break. This runs
    ''' however the dialog was closed, so empty fields still add their labels.
    ''' </summary>
    Private Sub DemandeInfosClientComptoir()
        Dim F As New frmInfosClientComptoir

        F.DocAppelant = Me
        F.ShowDialog()

        tCommentaire.Text &= vbCrLf & "Nom client: " & F.tEnseigne.Text
        tCommentaire.Text &= vbCrLf & "Centrale: " & F.tGroupe.Text
        tCommentaire.Text &= vbCrLf & "Tel: " & F.tTel.Text
        tCommentaire.Text &= vbCrLf & "Fax: " & F.tFax.Text
        tCommentaire.Text &= vbCrLf & "EMail: " & F.tEMail.Text
        tCommentaire.Text &= vbCrLf & "Contact: " & F.tContact.Text

    End Sub

    ''' <summary>
    ''' Each line is built in the shared entry boxes and committed by ValideLigne, in this order:
    ''' the chosen item, then its U_Calib and U_Etui items, then its ITT1 children. An empty
    ''' ItemCode clears tItemCode and adds nothing.
    ''' </summary>
    Public Sub ValideLigneFromSel(ByVal F As frmSelArticle)
        Dim rs As New Recordset

        tItemCode.Text = F.ItemCode
        If tItemCode.Text = "" Then Exit Sub

        tQte.Value = F.tQte.Value
        LoadDscription()
        ' For BC, the dialog's own prices are used. Gratuit or UP zeroes price and total.
        ' Otherwise the dialog's discount is formatted with a percent pattern, which multiplies by
        ' 100: 15 becomes 0.15, shown as "15.00 %". The total is price × quantity, e.g. 4.20 × 3 =
        ' "12.60 €".
        If TypeDoc = clsFrmDocBase.enTypeDoc.BC Then
            tPriceBefDi.Text = Format(F.PriceBefDi, "0.00 €")
            If F.Gratuit OrElse F.UP Then
                tDiscPrcnt.Text = "100 %"
                tPrice.Text = "0 €"
                tTotal.Text = "0 €"
            Else
                tDiscPrcnt.Text = Format(F.DiscPrcnt / 100, "0.00 %")
                tPrice.Text = Format(F.Price, "0.00 €")
                tTotal.Text = Format(F.Price * CDbl(F.tQte.Value), "0.00 €")
            End If
            LoadDispo()
        Else
            LoadPrice()
        End If

        ValideLigne(False, False)

        'Ligne auxiliaire calibre / étui
        If F.Calibre OrElse F.Etui Then
            rs.Open("SELECT U_Calib, U_Etui FROM OITM WHERE ItemCode='" & StrClean(F.ItemCode, False) & "'", ADOcn)
            If Not rs.EOF Then
                If F.Calibre AndAlso GetStr(rs.Fields("U_Calib").Value, False) <> "" Then
                    tItemCode.Text = rs.Fields("U_Calib").Value
                    tQte.Value = F.tQte.Value
                    LoadDscription()
                    If Me.TypeDoc = clsFrmDocBase.enTypeDoc.BC Then
                        LoadPrice()
                        If F.Gratuit Then
                            tDiscPrcnt.Text = "100 %"
                            tPrice.Text = "0 €"
                            tTotal.Text = "0 €"
                        Else
                            tDiscPrcnt.Text = Format(F.DiscPrcnt / 100, "0.00 %")
                        End If
                    Else
                        LoadPrice()
                    End If
                    ValideLigne(False, False)
                End If
                If F.Etui AndAlso GetStr(rs.Fields("U_Etui").Value, False) <> "" Then
                    tItemCode.Text = rs.Fields("U_Etui").Value
                    tQte.Value = F.tQte.Value
                    LoadDscription()
                    If Me.TypeDoc = clsFrmDocBase.enTypeDoc.BC Then
                        LoadPrice()
                        If F.Gratuit Then
                            tDiscPrcnt.Text = "100 %"
                            tPrice.Text = "0 €"
                            tTotal.Text = "0 €"
                        Else
                            tDiscPrcnt.Text = Format(F.DiscPrcnt / 100, "0.00 %")
                        End If
                    Else
                        LoadPrice()
                    End If
                    ValideLigne(False, False)
                End If
            End If
            rs.Close()
        End If

        'Lignes auxiliaires liens articles connexes
        rs.Open("SELECT Code, Quantity FROM ITT1 WHERE Father='" & StrClean(F.ItemCode, False) & "' ORDER BY ChildNum", ADOcn)
        Dim Qte As Double = xVal(F.tQte.Value)
        Do While Not rs.EOF
            tItemCode.Text = GetStr(rs.Fields("Code").Value, False)
            tQte.Value = Qte * GetVal(rs.Fields("Quantity").Value, 0)
            LoadDscription()
            LoadPrice()
            ' Each child code is also listed in the dialog's recent-additions list.
            F.lbDerniersAjouts.Items.Add(tItemCode.Text)
            ValideLigne(False, False)
            rs.MoveNext()
        Loop
        rs.Close()

    End Sub

#Region "Gestion des colonnes"

    ''' <summary>
    ''' Chains the entry boxes from left to right, each starting at the previous box's right edge
    ''' and taking its column's width, so a column of width 0 collapses its box. The select button
    ''' sits inside the right end of the item-code box.
    ''' </summary>
    Private Sub RedimTextBoxs()
        Try
            Me.tItemCode.Width = Me.LVLignes.Columns(icItemCode).Width + 1
            Me.bSelArticle.Top = Me.tItemCode.Top
            Me.bSelArticle.Left = Me.tItemCode.Left + Me.tItemCode.Width - Me.bSelArticle.Width
            Me.tDscription.Left = Me.tItemCode.Left + Me.tItemCode.Width
            Me.tDscription.Width = Me.LVLignes.Columns(icDscription).Width
            Me.tQte.Left = Me.tDscription.Left + Me.tDscription.Width
            Me.tQte.Width = Me.LVLignes.Columns(icQuantity).Width
            Me.tPriceBefDi.Left = Me.tQte.Left + Me.tQte.Width
            Me.tPriceBefDi.Width = Me.LVLignes.Columns(icPriceBefDi).Width
            Me.tDiscPrcnt.Left = Me.tPriceBefDi.Left + Me.tPriceBefDi.Width
            Me.tDiscPrcnt.Width = Me.LVLignes.Columns(icDiscPrcnt).Width
            Me.tU_ANCIENNETE.Left = Me.tDiscPrcnt.Left + Me.tDiscPrcnt.Width
            Me.tU_ANCIENNETE.Width = Me.LVLignes.Columns(icU_ANCIENNETE).Width
            Me.tU_TX_CALCUL.Left = Me.tU_ANCIENNETE.Left + Me.tU_ANCIENNETE.Width
            Me.tU_TX_CALCUL.Width = Me.LVLignes.Columns(icU_TX_CALCUL).Width
            Me.tU_TX_APPLI.Left = Me.tU_TX_CALCUL.Left + Me.tU_TX_CALCUL.Width
            Me.tU_TX_APPLI.Width = Me.LVLignes.Columns(icU_TX_APPLI).Width
            Me.tPrice.Left = Me.tU_TX_APPLI.Left + Me.tU_TX_APPLI.Width
            Me.tPrice.Width = Me.LVLignes.Columns(icPrice).Width
            Me.tTotal.Left = Me.tPrice.Left + Me.tPrice.Width
            Me.tTotal.Width = Me.LVLignes.Columns(icTotal).Width

            ' tDocTotal lives in Panel2, so the panel's offset is subtracted to line it up under
            ' tTotal.
            Me.tDocTotal.Left = Me.tTotal.Left - Me.Panel2.Left
            Me.tDocTotal.Width = Me.tTotal.Width
        Catch ex As Exception
            ' A layout error is shown to the user rather than thrown out of the column-resize
            ' events.
            frmMessageBoxOO.ShowMsg(ex.Message, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.erreur)
        End Try
    End Sub

    ''' <summary>
    ''' Works the other way round: the description column follows the box's width, which is why it
    ''' is called on resize and style changes.
    ''' </summary>
    Private Sub RedimColDesc()
        Me.LVLignes.Columns(icDscription).Width = Me.tDscription.Width
    End Sub

    Private Sub LVLignes_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LVLignes.ColumnClick
        If e.Column = TriCol Then TriAsc = Not TriAsc
        TriCol = e.Column
        Me.LVLignes.ListViewItemSorter = New MyListViewItemComparer(TriCol, TriAsc)
    End Sub

    Private Sub LVLignes_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles LVLignes.ColumnWidthChanged
        RedimTextBoxs()
    End Sub

    ''' <summary>
    ''' Handling both Changing and Changed keeps the boxes following the column while it is dragged,
    ''' not only once the drag ends.
    ''' </summary>
    Private Sub LVLignes_ColumnWidthChanging(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnWidthChangingEventArgs) Handles LVLignes.ColumnWidthChanging
        RedimTextBoxs()
    End Sub

    Private Sub SaveColsSize()
        Dim i As Integer

        For i = 0 To Me.LVLignes.Columns.Count - 1
            ' Widths are stored per column Tag under a key per document type, so each document
            ' type keeps its own layout.
            LocalSaveSetting("B1MC", "RColsWidth_" & TypeDoc.ToString, LVLignes.Columns(i).Tag, LVLignes.Columns(i).Width)
        Next
    End Sub
    Public Sub LoadColsSize()
        Dim w As String, i As Integer

        For i = 0 To Me.LVLignes.Columns.Count - 1
            ' "*" marks a width that was never saved; the designer width is then kept. A column
            ' hidden by SetTypeDoc (width 0) stays hidden.
            w = LocalGetSetting("B1MC", "RColsWidth_" & TypeDoc.ToString, LVLignes.Columns(i).Tag, "*")
            If w <> "*" AndAlso LVLignes.Columns(i).Width > 0 Then
                LVLignes.Columns(i).Width = CInt(w)
            End If
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Closing is refused when a customer is entered, OK is available and there are no lines,
    ''' unless closing came from Annuler. Size, position and column widths are saved even when the
    ''' close is cancelled.
    ''' </summary>
    Private Sub frmReprise_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Si le client n'est pas encore valide, pas la peine d'avertir l'utilisateur
        If Not FermetureAutorisee AndAlso Me.bOk.Enabled AndAlso Me.tCardCode2.Text.Trim <> "" AndAlso Me.LVLignes.Items.Count = 0 Then
            frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strOkOuAnnulerPourFermer, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.avertissement)
            e.Cancel = True
        End If

        WinFormSaveSizePos(Me, "", False)
        SaveColsSize()
    End Sub

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        LoadTypesExpe()
        LoadOrigines()

        ' The due date defaults to one day after the document date.
        dDocDate.Value = Now()
        dDocDueDate.Value = dDocDate.Value.AddDays(1)
    End Sub

    Private Sub frmReprise_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetFont(Me, FontStyle.Regular)

        ' The lists are filled only while cARMode is empty; defaults are then "No" for the mode
        ' and "not valued" for the valuation.
        If cARMode.Text = "" Then
            cARMode.Items.Clear()
            cARMode.Items.Add(B1MTranslate.Resources.Resources.strNon)
            cARMode.Items.Add(B1MTranslate.Resources.Resources.strParEMail)
            cARMode.Items.Add(B1MTranslate.Resources.Resources.strParFax)
            cARValo.Items.Clear()
            cARValo.Items.Add(B1MTranslate.Resources.Resources.strChiffré)
            cARValo.Items.Add(B1MTranslate.Resources.Resources.strNonChiffré)

            If cARMode.SelectedIndex < 0 Then cARMode.Text = B1MTranslate.Resources.Resources.strNon
            If cARValo.SelectedIndex < 0 Then cARValo.Text = B1MTranslate.Resources.Resources.strNonChiffré

            ' With no customer yet, the form starts locked.
            If tCardCode2.Text = "" AndAlso tCardCode2.Visible Then SetReadOnly(True, True)
            If TypeDoc = clsFrmDocBase.enTypeDoc.RetourMarmotte Then
                Me.lDateCde.Text = B1MTranslate.Resources.Resources.strDocDateRetoursMarmotte
            End If

        End If

    End Sub

    ''' <summary>
    ''' For RetourMarmotte and Inventaire, saved widths are ignored and the description column takes
    ''' the width left after the item code and quantity columns, minus 4. Changing that width raises
    ''' ColumnWidthChanged, which lays out the boxes again before RedimColDesc copies the box width
    ''' back.
    ''' </summary>
    Public Overrides Sub DoAfterShow()
        If Me.TypeDoc = clsFrmDocBase.enTypeDoc.RetourMarmotte OrElse Me.TypeDoc = clsFrmDocBase.enTypeDoc.Inventaire Then
            LVLignes.Columns(icDscription).Width = LVLignes.Width - (LVLignes.Columns(icItemCode).Width + LVLignes.Columns(icQuantity).Width + 4)
        Else
            LoadColsSize()
        End If
        RedimColDesc()
    End Sub

    Private Sub frmReprise_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        RedimColDesc()
    End Sub

    Private Sub frmReprise_StyleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.StyleChanged
        RedimColDesc()
    End Sub

    Private Sub frmReprise_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
    End Sub

    Private Sub bAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bAnnuler.Click
        FermetureAutorisee = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the main entry boxes are cleared; the age and rate boxes keep their values.
    ''' </summary>
    Private Sub ClearTextBoxs()
        tItemCode.Text = ""
        tDscription.Text = ""
        tQte.Text = ""
        tPriceBefDi.Text = ""
        tDiscPrcnt.Text = ""
        tPrice.Text = ""
        tTotal.Text = ""
    End Sub

End Class
