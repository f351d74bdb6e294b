Imports ObsaTix
Imports Translate = B1MobileClient.B1MTranslate.Resources.Resources

''' <summary>
''' Fenêtre principale (conteneur MDI) : menu d'ouverture des écrans et liste des documents locaux
''' pas encore acquittés par le serveur.
''' </summary>
Public Class frmMaster

    Private Sub frmMaster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The instance is published before startup runs, so that client records opened from the
        ' client list can use this window as their MDI parent.
        frmMasterInstance = Me
        Try
            Demarrer()
        Catch ex As Exception
            frmMessageBoxOO.ShowMsg("Démarrage impossible : " & ex.Message, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.erreur)
            Me.Close()
            ' On a failed start, leaving here skips the title and the document list, since the
            ' window is already closing.
            Exit Sub
        End Try
        ' With an empty login, the title keeps its designer value.
        If B1MLogin <> "" Then Me.Text = "B1MobileClient - " & B1MLogin
        ReloadListeDocs()
    End Sub

#Region "Listes"
    ''' <summary>
    ''' Commandes, reprises et retours de montures saisis ici dont le statut n'est pas encore 'Ok'
    ''' (les documents venus du serveur ont un statut vide).
    ''' </summary>
    Public Sub ReloadListeDocs()
        ' One Recordset serves all three tables, so it must be closed at the end of each pass
        ' before it is reopened on the next table.
        Dim rs As New ADODB.Recordset
        Dim li As ListViewItem
        lvDocs.BeginUpdate()
        lvDocs.Items.Clear()
        ' The array order sets the display order: orders first, then returns, then transfers.
        ' Within each table, rows follow DocEntry order.
        For Each Table As String In {"ORDR", "ORIN", "OWTR"}
            ' Under SQL comparison rules, a NULL status fails both tests, so such rows are left
            ' out as well.
            rs.Open("SELECT DocEntry, DocDate, CardCode, CardName, B1MStatut FROM " & Table & " WHERE B1MStatut<>'Ok' AND B1MStatut<>'' ORDER BY DocEntry", ADOcn)
            Do While Not rs.EOF
                Select Case Table
                    Case "ORDR" : li = lvDocs.Items.Add(Translate.strCommande)
                    Case "ORIN" : li = lvDocs.Items.Add(Translate.strReprise)
                    Case Else : li = lvDocs.Items.Add(Translate.strRetourDeMonturesSortiesDeCollection)
                End Select
                ' The table name kept in Tag is what the double-click handler uses to choose the
                ' document type.
                li.Tag = Table
                ' DocEntry must stay in SubItems(1), because lvDocs_DoubleClick reads it back from
                ' there with CInt.
                li.SubItems.Add(GetStr(rs.Fields("DocEntry").Value))
                li.SubItems.Add(Format(GetDate(rs.Fields("DocDate").Value, Nothing), "dd/MM/yyyy"))
                li.SubItems.Add(GetStr(rs.Fields("CardCode").Value))
                li.SubItems.Add(GetStr(rs.Fields("CardName").Value))
                li.SubItems.Add(GetStr(rs.Fields("B1MStatut").Value))
                rs.MoveNext()
            Loop
            rs.Close()
        Next
        lvDocs.EndUpdate()
    End Sub

    Public Sub ReloadListeDemandesRetour()
        ' Only list windows that are already open are refreshed; if none is open, nothing happens.
        For Each f As Form In Me.MdiChildren
            If TypeOf f Is frmListeDemandesRetour Then CType(f, frmListeDemandesRetour).LoadListe()
        Next
    End Sub

    Public Sub ReloadListeVisites()
        For Each f As Form In Me.MdiChildren
            If TypeOf f Is frmListeVisites Then CType(f, frmListeVisites).LoadListe()
        Next
    End Sub

    Private Sub lvDocs_DoubleClick(sender As Object, e As EventArgs) Handles lvDocs.DoubleClick
        If lvDocs.SelectedItems.Count = 0 Then Exit Sub
        Dim li As ListViewItem = lvDocs.SelectedItems(0)
        ' Every row opens in frmReprise, and the tag picks its type: ORDR gives BC, ORIN gives
        ' Avoir, and anything else gives RetourMarmotte.
        Dim f As New frmReprise
        Select Case CStr(li.Tag)
            Case "ORDR" : f.SetTypeDoc(clsFrmDocBase.enTypeDoc.BC)
            Case "ORIN" : f.SetTypeDoc(clsFrmDocBase.enTypeDoc.Avoir)
            Case Else : f.SetTypeDoc(clsFrmDocBase.enTypeDoc.RetourMarmotte)
        End Select
        ' The document is loaded before the window is shown, so it first appears already filled.
        f.LoadDoc(CInt(li.SubItems(1).Text), False)
        AfficheFille(f)
    End Sub
#End Region

#Region "Menu"
    ''' <summary>Ouvre la fenêtre dans la zone MDI, à la taille et la place mémorisées.</summary>
    Private Sub AfficheFille(pFrm As Form)
        ' A form that is already disposed is dropped, because calling Show on it would throw.
        If pFrm.IsDisposed Then Exit Sub
        pFrm.MdiParent = Me
        ' Manual placement lets the stored size and position applied next take effect instead of
        ' the default MDI cascade.
        pFrm.StartPosition = FormStartPosition.Manual
        Objets.WinFormLoadSizePos(pFrm, "", False)
        pFrm.Show()
    End Sub

    Private Sub mListeClients_Click(sender As Object, e As EventArgs) Handles mListeClients.Click
        Dim f As New frmListeBP
        ' In consultation mode, choosing a client opens its record as another MDI child instead of
        ' returning a code.
        f.SetMode(frmListeBP.enMode.Consultation)
        AfficheFille(f)
    End Sub

    Private Sub mVisites_Click(sender As Object, e As EventArgs) Handles mVisites.Click
        AfficheFille(New frmListeVisites)
    End Sub

    Private Sub mDemandesRetour_Click(sender As Object, e As EventArgs) Handles mDemandesRetour.Click
        AfficheFille(New frmListeDemandesRetour)
    End Sub

    Private Sub mNouvelleCommande_Click(sender As Object, e As EventArgs) Handles mNouvelleCommande.Click
        Dim f As New frmReprise
        f.SetTypeDoc(clsFrmDocBase.enTypeDoc.BC)
        AfficheFille(f)
        ' DoAfterShow is called only once the form is visible; a new order starts without calling
        ' LoadDoc.
        f.DoAfterShow()
    End Sub

    Private Sub mInventaire_Click(sender As Object, e As EventArgs) Handles mInventaire.Click
        Dim f As New frmReprise
        f.SetTypeDoc(clsFrmDocBase.enTypeDoc.Inventaire)
        ' The inventory, unlike a new order, is loaded with 0 before it is shown.
        f.LoadDoc(0, False)
        AfficheFille(f)
        f.DoAfterShow()
    End Sub

    Private Sub mSynchro_Click(sender As Object, e As EventArgs) Handles mSynchro.Click
        ' The wait cursor is reset in Finally, whether the synchronisation succeeds or fails.
        Me.Cursor = Cursors.WaitCursor
        Try
            clsSynchroFromExtern.DoSynchro(B1MLogin)
            frmMessageBoxOO.ShowMsg("Synchronisation terminée.", 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.information)
        Catch ex As Exception
            ' The log gets both the message and the stack trace, while the user sees only the
            ' message.
            AddLog("Echec de la synchronisation : " & ex.Message & ex.StackTrace, 0)
            frmMessageBoxOO.ShowMsg("La synchronisation a échoué : " & ex.Message, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.erreur)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        ' The three lists are reloaded after success and after failure alike.
        ReloadListeDocs()
        ReloadListeDemandesRetour()
        ReloadListeVisites()
    End Sub

    ' Parcours des clients sur la fiche client active
    Private Sub frmMaster_MdiChildActivate(sender As Object, e As EventArgs) Handles Me.MdiChildActivate
        ' With no active child, or a child of another type, TypeOf gives False and all four
        ' navigation items are disabled.
        Dim ok As Boolean = TypeOf Me.ActiveMdiChild Is frmBP
        mPremier.Enabled = ok : mPrecedent.Enabled = ok : mSuivant.Enabled = ok : mDernier.Enabled = ok
    End Sub

    Private Sub mPremier_Click(sender As Object, e As EventArgs) Handles mPremier.Click
        ' The type check is repeated here, so a click that arrives while another child is active
        ' does nothing.
        If TypeOf Me.ActiveMdiChild Is frmBP Then CType(Me.ActiveMdiChild, frmBP).MoveFirst()
    End Sub

    Private Sub mPrecedent_Click(sender As Object, e As EventArgs) Handles mPrecedent.Click
        If TypeOf Me.ActiveMdiChild Is frmBP Then CType(Me.ActiveMdiChild, frmBP).MovePrevious()
    End Sub

    Private Sub mSuivant_Click(sender As Object, e As EventArgs) Handles mSuivant.Click
        If TypeOf Me.ActiveMdiChild Is frmBP Then CType(Me.ActiveMdiChild, frmBP).MoveNext()
    End Sub

    Private Sub mDernier_Click(sender As Object, e As EventArgs) Handles mDernier.Click
        If TypeOf Me.ActiveMdiChild Is frmBP Then CType(Me.ActiveMdiChild, frmBP).MoveLast()
    End Sub
#End Region

End Class
