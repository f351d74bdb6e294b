Imports ObsaTix
Imports ObsaTix.Objets

Public Class frmSelArticle

    Public Enum enMode
        BC
        AVOIR
        RETOURMARMOTTE
    End Enum

    ''' <summary>
    ''' Unique : la fenêtre se ferme après la validation d'un article.
    ''' Persiste : elle reste ouverte et chaque article validé s'ajoute à lbDerniersAjouts.
    ''' </summary>
    Public Enum enModeSaisie
        Unique
        Persiste
    End Enum

    ' Formulaire document qui reçoit les lignes : il doit offrir ValideLigneFromSel(frmSelArticle).
    Public DocAppelant As Object
    Public CardCode As String = ""

    ' Article en cours et valeurs lues par DocAppelant.ValideLigneFromSel.
    Public ItemCode As String = ""
    Public PriceBefDi As Double
    Public DiscPrcnt As Double
    Public Price As Double
    Public Gratuit As Boolean
    Public UP As Boolean
    Public Calibre As Boolean
    Public Etui As Boolean

    Private Mode As enMode = enMode.BC
    Private ModeSaisie As enModeSaisie = enModeSaisie.Unique
    Private Stock As Double

    Public Sub SetMode(ByVal pMode As enMode)
        Mode = pMode
        ' Gratuit, UP et stock ne servent qu'aux commandes : pour les autres documents, le prix est
        ' recalculé par le formulaire appelant et le stock n'a pas de sens.
        Dim tBC As Boolean = (Mode = enMode.BC)
        lGratuit.Visible = tBC
        bGratuitNon.Visible = tBC
        bGratuitOui.Visible = tBC
        lUP.Visible = tBC
        bUPNon.Visible = tBC
        bUPOui.Visible = tBC
        lStock.Visible = tBC
        lStockInfo.Visible = tBC
        FeuVert.Visible = tBC
        FeuJaune.Visible = tBC
        FeuRouge.Visible = tBC
        lPrix.Visible = (Mode <> enMode.RETOURMARMOTTE)
        lPrixValeur.Visible = (Mode <> enMode.RETOURMARMOTTE)
    End Sub

    Public Sub SetModeSaisie(ByVal pModeSaisie As enModeSaisie)
        ModeSaisie = pModeSaisie
        pDerniersAjouts.Visible = (ModeSaisie = enModeSaisie.Persiste)
        bFermer.Text = IIf(ModeSaisie = enModeSaisie.Persiste, "Fermer", "Annuler")
    End Sub

    ''' <summary>
    ''' Articles locaux (OITM) dont le code ou la désignation contient le texte saisi. En retour de
    ''' montures sorties de collection, seuls les articles que frmReprise accepte pour ce document
    ''' sont proposés (même condition que ValideLigne).
    ''' </summary>
    Public Sub LoadListe()
        Dim rs As ADODB.Recordset
        Dim SQL As String
        Dim Recherche As String = "%" & Me.tRecherche.Text.Trim & "%"
        Dim li As ListViewItem

        SQL = "SELECT ItemCode, ItemName FROM OITM WHERE (ItemCode LIKE ? OR ItemName LIKE ?)"
        If Mode = enMode.RETOURMARMOTTE Then
            SQL &= " AND ((OnHandMarmotte>0 OR U_TYPEPRODUIT='PLV') OR ItemCode IN (SELECT Code FROM ITT1))"
        End If
        SQL &= " ORDER BY ItemCode"

        Me.lvArticles.BeginUpdate()
        Me.lvArticles.Items.Clear()
        rs = OuvreRequete(SQL, Recherche, Recherche)
        Do While Not rs.EOF
            li = Me.lvArticles.Items.Add(GetStr(rs.Fields("ItemCode").Value, False))
            li.SubItems.Add(GetStr(rs.Fields("ItemName").Value, False))
            rs.MoveNext()
        Loop
        rs.Close()
        Me.lvArticles.EndUpdate()

        ' Un seul résultat, ou un code saisi en entier, est présélectionné : Entrée le valide.
        For Each li In Me.lvArticles.Items
            If Me.lvArticles.Items.Count = 1 OrElse String.Compare(li.Text, Me.tRecherche.Text.Trim, True) = 0 Then
                li.Selected = True
                li.EnsureVisible()
                Exit For
            End If
        Next
        If Me.lvArticles.SelectedItems.Count = 0 Then LoadArticle("")
        Me.lNbArticles.Text = Me.lvArticles.Items.Count.ToString & " article(s)"
    End Sub

    ''' <summary>
    ''' Charge l'article en cours : désignation, prix du client, calibre/étui possibles, stock.
    ''' </summary>
    Private Sub LoadArticle(ByVal pItemCode As String)
        Dim rs As ADODB.Recordset

        ItemCode = pItemCode
        PriceBefDi = 0
        DiscPrcnt = 0
        Price = 0
        Me.lArticle.Text = ""
        Me.lPrixValeur.Text = ""
        Me.lStockInfo.Text = ""
        Me.bCalibreOui.Enabled = False
        Me.bEtuiOui.Enabled = False
        Me.bInfosProduit.Enabled = (ItemCode <> "")
        Me.bValider.Enabled = (ItemCode <> "")

        If ItemCode <> "" Then
            rs = OuvreRequete("SELECT ItemName, U_Calib, U_Etui FROM OITM WHERE ItemCode=?", ItemCode)
            If Not rs.EOF Then
                Me.lArticle.Text = ItemCode & " - " & GetStr(rs.Fields("ItemName").Value, False)
                Me.bCalibreOui.Enabled = GetStr(rs.Fields("U_Calib").Value, False) <> ""
                Me.bEtuiOui.Enabled = GetStr(rs.Fields("U_Etui").Value, False) <> ""
            End If
            rs.Close()

            If Mode = enMode.BC Then Stock = GetItemStock(ItemCode, enTypeDepot.Entrepot)
            If Mode <> enMode.RETOURMARMOTTE Then
                PriceBefDi = GetItemPriceBefDi(ItemCode, CardCode)
                DiscPrcnt = GetItemDiscPrcnt(ItemCode, CardCode)
                ' Même calcul que frmReprise.ActualisePrix, sans taux appliqué.
                Price = PriceBefDi * (100 - DiscPrcnt) / 100
            End If
        End If
        If Not Me.bCalibreOui.Enabled Then Calibre = False
        If Not Me.bEtuiOui.Enabled Then Etui = False

        AfficheOptions()
        AffichePrix()
        AfficheStock()
    End Sub

    Private Sub AffichePrix()
        If ItemCode = "" Then
            Me.lPrixValeur.Text = ""
        ElseIf Gratuit OrElse UP Then
            Me.lPrixValeur.Text = "brut " & Format(PriceBefDi, "0.00 €") & "   remise 100 %   net " & Format(0, "0.00 €")
        Else
            Me.lPrixValeur.Text = "brut " & Format(PriceBefDi, "0.00 €") & "   remise " & Format(DiscPrcnt / 100, "0.00 %") & "   net " & Format(Price, "0.00 €")
        End If
    End Sub

    ''' <summary>
    ''' Feu vert : le stock de l'entrepôt couvre la quantité ; jaune : stock insuffisant, ou nul avec
    ''' une prochaine disponibilité connue (ProchainesDispos) ; rouge : ni stock ni date.
    ''' </summary>
    Private Sub AfficheStock()
        Dim rs As ADODB.Recordset
        Dim ProchaineDispo As Date = Date.MinValue

        Me.FeuVert.BackColor = Color.DarkGray
        Me.FeuJaune.BackColor = Color.DarkGray
        Me.FeuRouge.BackColor = Color.DarkGray
        Me.lStockInfo.Text = ""
        If ItemCode = "" OrElse Mode <> enMode.BC Then Exit Sub

        ' La plus proche date à venir.
        rs = OuvreRequete("SELECT ShipDate FROM ProchainesDispos WHERE ItemCode=?", ItemCode)
        Do While Not rs.EOF
            Dim d As Date = GetDate(rs.Fields("ShipDate").Value, Date.MinValue)
            If d >= Date.Today AndAlso (ProchaineDispo = Date.MinValue OrElse d < ProchaineDispo) Then ProchaineDispo = d
            rs.MoveNext()
        Loop
        rs.Close()

        Me.lStockInfo.Text = "Stock : " & Stock.ToString
        If Stock >= CDbl(Me.tQte.Value) Then
            Me.FeuVert.BackColor = Color.LimeGreen
        ElseIf Stock > 0 OrElse ProchaineDispo <> Date.MinValue Then
            Me.FeuJaune.BackColor = Color.Gold
        Else
            Me.FeuRouge.BackColor = Color.Red
        End If
        If ProchaineDispo <> Date.MinValue Then
            Me.lStockInfo.Text = (Me.lStockInfo.Text & "   Prochaine dispo : " & Format(ProchaineDispo, "dd/MM/yyyy")).Trim
        End If
    End Sub

    ' Le bouton choisi de chaque paire est mis en évidence.
    Private Sub AfficheOptions()
        MarqueChoix(Me.bCalibreOui, Me.bCalibreNon, Calibre)
        MarqueChoix(Me.bEtuiOui, Me.bEtuiNon, Etui)
        MarqueChoix(Me.bGratuitOui, Me.bGratuitNon, Gratuit)
        MarqueChoix(Me.bUPOui, Me.bUPNon, UP)
    End Sub

    Private Sub MarqueChoix(ByVal pOui As Button, ByVal pNon As Button, ByVal pValeur As Boolean)
        pOui.BackColor = IIf(pValeur, Color.SteelBlue, SystemColors.Control)
        pOui.ForeColor = IIf(pValeur, Color.White, SystemColors.ControlText)
        pNon.BackColor = IIf(pValeur, SystemColors.Control, Color.SteelBlue)
        pNon.ForeColor = IIf(pValeur, SystemColors.ControlText, Color.White)
    End Sub

    Private Sub bOption_Click(sender As Object, e As EventArgs) Handles bCalibreNon.Click, bCalibreOui.Click, bEtuiNon.Click, bEtuiOui.Click, bGratuitNon.Click, bGratuitOui.Click, bUPNon.Click, bUPOui.Click
        If sender Is bCalibreNon OrElse sender Is bCalibreOui Then Calibre = (sender Is bCalibreOui)
        If sender Is bEtuiNon OrElse sender Is bEtuiOui Then Etui = (sender Is bEtuiOui)
        If sender Is bGratuitNon OrElse sender Is bGratuitOui Then Gratuit = (sender Is bGratuitOui)
        If sender Is bUPNon OrElse sender Is bUPOui Then UP = (sender Is bUPOui)
        AfficheOptions()
        AffichePrix()
    End Sub

    Private Sub Valider()
        If ItemCode = "" Then
            frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strSelectionnerLigne, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.information)
            Exit Sub
        End If

        If ModeSaisie = enModeSaisie.Persiste Then Me.lbDerniersAjouts.Items.Add(ItemCode)
        ' Appel tardif : DocAppelant est le formulaire document (frmReprise).
        If DocAppelant IsNot Nothing Then DocAppelant.ValideLigneFromSel(Me)

        If ModeSaisie = enModeSaisie.Persiste Then
            Me.lbDerniersAjouts.TopIndex = Math.Max(0, Me.lbDerniersAjouts.Items.Count - 1)
            ' Gratuit et UP valent pour une seule ligne ; calibre et étui restent choisis.
            Gratuit = False
            UP = False
            Me.tQte.Value = 1
            AfficheOptions()
            Me.tRecherche.Focus()
            Me.tRecherche.SelectAll()
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub frmSelArticle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetFont(Me, FontStyle.Regular)
        LVLoadColsSize(Me, lvArticles, "", False, "")
        LoadListe()
        Me.tRecherche.SelectAll()
    End Sub

    Private Sub frmSelArticle_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Fermée sans validation en saisie unique : aucun article rendu.
        If ModeSaisie = enModeSaisie.Unique AndAlso Me.DialogResult <> DialogResult.OK Then ItemCode = ""
        WinFormSaveSizePos(Me, "", False)
        LVSaveColsSize(Me, lvArticles, "", False, "")
    End Sub

    Private Sub tRecherche_TextChanged(sender As Object, e As EventArgs) Handles tRecherche.TextChanged
        ' Avant l'affichage, le texte est seulement prérempli ; Load fait la première recherche.
        If Me.IsHandleCreated Then LoadListe()
    End Sub

    Private Sub tRecherche_KeyDown(sender As Object, e As KeyEventArgs) Handles tRecherche.KeyDown
        ' Flèche bas : passe dans la liste pour choisir au clavier.
        If e.KeyCode = Keys.Down AndAlso Me.lvArticles.Items.Count > 0 Then
            If Me.lvArticles.SelectedItems.Count = 0 Then Me.lvArticles.Items(0).Selected = True
            Me.lvArticles.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub lvArticles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvArticles.SelectedIndexChanged
        If Me.lvArticles.SelectedItems.Count > 0 Then
            LoadArticle(Me.lvArticles.SelectedItems(0).Text)
        Else
            LoadArticle("")
        End If
    End Sub

    Private Sub tQte_ValueChanged(sender As Object, e As EventArgs) Handles tQte.ValueChanged
        AfficheStock()
    End Sub

    Private Sub lvArticles_DoubleClick(sender As Object, e As EventArgs) Handles lvArticles.DoubleClick
        Valider()
    End Sub

    Private Sub bValider_Click(sender As Object, e As EventArgs) Handles bValider.Click
        Valider()
    End Sub

    Private Sub bFermer_Click(sender As Object, e As EventArgs) Handles bFermer.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ' Liste des commandes qui contiennent l'article en cours.
    Private Sub bInfosProduit_Click(sender As Object, e As EventArgs) Handles bInfosProduit.Click
        If ItemCode = "" Then Exit Sub
        Dim f As New frmInfosProduit
        f.ItemCode = ItemCode
        f.LoadListe()
        f.ShowDialog(Me)
        f.Close()
    End Sub
End Class
