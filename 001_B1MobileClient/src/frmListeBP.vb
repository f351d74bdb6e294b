Imports ObsaTix
Imports ObsaTix.Objets

Public Class frmListeBP

    ''' <summary>
    ''' Selection : fenêtre modale qui rend le code choisi dans CardCode ("" si annulée).
    ''' Consultation : fenêtre fille de la fenêtre principale, un client ouvert affiche sa fiche.
    ''' </summary>
    Public Enum enMode
        Selection
        Consultation
    End Enum

    Public CardCode As String = ""
    ' Non vide : seuls les points de vente liés à ce client sont listés (même client de consolidation)
    Public CardCodePDV As String = ""
    Private Mode As enMode = enMode.Consultation

    Public Sub SetMode(ByVal pMode As enMode)
        Mode = pMode
        If Mode = enMode.Selection Then
            Me.Text = "Sélection d'un client"
            Me.bOk.Text = "Choisir"
            Me.bAnnuler.Text = "Annuler"
            Me.ShowInTaskbar = False
        Else
            Me.Text = "Liste des clients"
            Me.bOk.Text = "Ouvrir la fiche"
            Me.bAnnuler.Text = "Fermer"
        End If
    End Sub

    ''' <summary>
    ''' Recherche dans les clients locaux (OCRD) ceux dont le code ou le nom contient le texte saisi.
    ''' Un texte vide liste tous les clients. En sélection, les clients inactifs (Actif='N') sont
    ''' écartés, comme le font les formulaires appelants lorsqu'ils contrôlent le code rendu.
    ''' </summary>
    Public Sub LoadListe()
        Dim rs As ADODB.Recordset
        Dim SQL As String
        Dim Recherche As String = "%" & Me.tRecherche.Text.Trim & "%"
        Dim li As ListViewItem

        SQL = "SELECT CardCode, CardName, MailZipCod, MailCity, Phone1, GroupName FROM OCRD WHERE (CardCode LIKE ? OR CardName LIKE ?)"
        If Mode = enMode.Selection Then SQL &= " AND Actif<>'N'"
        If CardCodePDV <> "" Then SQL &= " AND CardCode IN (SELECT L.CardCode FROM OCRD C, OCRD L WHERE C.CardCode=? AND L.CardCode<>C.CardCode AND ((C.CBPCardName<>'' AND (L.CBPCardName=C.CBPCardName OR L.CardName=C.CBPCardName)) OR L.CBPCardName=C.CardName))"
        SQL &= " ORDER BY CardName, CardCode"

        Me.LVClients.BeginUpdate()
        Me.LVClients.Items.Clear()
        If CardCodePDV <> "" Then rs = OuvreRequete(SQL, Recherche, Recherche, CardCodePDV) Else rs = OuvreRequete(SQL, Recherche, Recherche)
        Do While Not rs.EOF
            li = Me.LVClients.Items.Add(GetStr(rs.Fields("CardCode").Value, False))
            For Each col As ColumnHeader In Me.LVClients.Columns
                If col.Tag = "" OrElse col.Tag = "CardCode" Then Continue For
                li.SubItems.Add(GetStr(rs.Fields(col.Tag.ToString).Value, False))
            Next
            rs.MoveNext()
        Loop
        rs.Close()
        Me.LVClients.EndUpdate()

        ' Un seul résultat, ou un code saisi en entier, est présélectionné : Entrée le valide.
        For Each li In Me.LVClients.Items
            If Me.LVClients.Items.Count = 1 OrElse String.Compare(li.Text, Me.tRecherche.Text.Trim, True) = 0 Then
                li.Selected = True
                li.EnsureVisible()
                Exit For
            End If
        Next
        Me.lNbClients.Text = Me.LVClients.Items.Count.ToString & " client(s)"
    End Sub

    Private Sub Valider()
        If Me.LVClients.SelectedItems.Count = 0 Then
            frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strSelectionnerLigne, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.information)
            Exit Sub
        End If

        If Mode = enMode.Selection Then
            CardCode = Me.LVClients.SelectedItems(0).Text
            Me.DialogResult = DialogResult.OK
        Else
            Dim f As New frmBP
            If f.LoadBP(Me.LVClients.SelectedItems(0).Text) Then
                f.MdiParent = modB1MobileClient.frmMasterInstance
                Objets.WinFormLoadSizePos(f, "", False)
                f.Show()
            End If
        End If
    End Sub

    Private Sub frmListeBP_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetFont(Me, FontStyle.Regular)
        LVLoadColsSize(Me, LVClients, "", False, "")
        LoadListe()
        Me.tRecherche.SelectAll()
    End Sub

    Private Sub frmListeBP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        WinFormSaveSizePos(Me, "", False)
        LVSaveColsSize(Me, LVClients, "", False, "")
    End Sub

    Private Sub tRecherche_TextChanged(sender As Object, e As EventArgs) Handles tRecherche.TextChanged
        ' La liste n'existe qu'une fois la fenêtre chargée ; avant, le texte est seulement prérempli.
        If Me.IsHandleCreated Then LoadListe()
    End Sub

    Private Sub tRecherche_KeyDown(sender As Object, e As KeyEventArgs) Handles tRecherche.KeyDown
        ' Flèche bas : passe dans la liste pour choisir au clavier.
        If e.KeyCode = Keys.Down AndAlso Me.LVClients.Items.Count > 0 Then
            If Me.LVClients.SelectedItems.Count = 0 Then Me.LVClients.Items(0).Selected = True
            Me.LVClients.Focus()
            e.Handled = True
        End If
    End Sub

    Private Sub bOk_Click(sender As Object, e As EventArgs) Handles bOk.Click
        Valider()
    End Sub

    Private Sub LVClients_DoubleClick(sender As Object, e As EventArgs) Handles LVClients.DoubleClick
        Valider()
    End Sub

    Private Sub bAnnuler_Click(sender As Object, e As EventArgs) Handles bAnnuler.Click
        CardCode = ""
        If Mode = enMode.Selection Then
            Me.DialogResult = DialogResult.Cancel
        Else
            Me.Close()
        End If
    End Sub
End Class
