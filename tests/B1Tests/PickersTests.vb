Imports System.Windows.Forms
Imports B1MobileClient

' Sélecteurs de clients (frmListeBP) et d'articles (frmSelArticle) sur la base locale.
<Collection("BaseLocale")>
Public Class PickersTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own database file, removed in Dispose.
    ''' </summary>
    Private ReadOnly Fichier As String = Path.Combine(Path.GetTempPath(), "B1MC_" & Guid.NewGuid.ToString("N") & ".db")

    ''' <summary>
    ''' Opens the local database on that file and adds three customers; C003 is inactive, with 'N'
    ''' where the others have 'Oui'.
    ''' </summary>
    Public Sub New()
        modB1MobileClient.OuvreBaseLocale(Fichier)
        ExecuteQuery("INSERT INTO OCRD (CardCode, CardName, Actif) VALUES ('C001', 'Optique Dupont', 'Oui')")
        ExecuteQuery("INSERT INTO OCRD (CardCode, CardName, Actif) VALUES ('C002', 'Lunettes Durand', 'Oui')")
        ExecuteQuery("INSERT INTO OCRD (CardCode, CardName, Actif) VALUES ('C003', 'Vision Dupré', 'N')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Both connections are closed first, because Windows can't delete a file that is still
        ' open.
        ADOcn.Close()
        ADOcnSynchro.Close()
        File.Delete(Fichier)
    End Sub

    Private Shared Function Ctl(Of T As Control)(f As Form, nom As String) As T
        ' Searches nested controls and takes the first match; an unknown name makes the (0) index
        ' throw.
        Return CType(f.Controls.Find(nom, True)(0), T)
    End Function

    Private Shared Function Codes(lv As ListView) As String
        ' The item text is the customer or article code, joined in list order.
        Return String.Join(",", lv.Items.Cast(Of ListViewItem).Select(Function(li) li.Text))
    End Function

    <Fact>
    Public Sub ListeBP_ChercheParCodeOuNom_LaSelectionEcarteLesInactifs()
        Using f As New frmListeBP
            f.SetMode(frmListeBP.enMode.Selection)
            ' "dup" matches the names of C001 and C003; selection mode leaves out the inactive
            ' C003.
            Ctl(Of TextBox)(f, "tRecherche").Text = "dup"
            f.LoadListe()
            Assert.Equal("C001", Codes(Ctl(Of ListView)(f, "LVClients")))

            ' The search also matches on the code: "002" finds C002.
            Ctl(Of TextBox)(f, "tRecherche").Text = "002"
            f.LoadListe()
            Assert.Equal("C002", Codes(Ctl(Of ListView)(f, "LVClients")))

            ' En consultation, les clients inactifs restent visibles.
            f.SetMode(frmListeBP.enMode.Consultation)
            Ctl(Of TextBox)(f, "tRecherche").Text = "dup"
            f.LoadListe()
            ' Consultation mode keeps inactive C003 in the results.
            Assert.Equal("C001,C003", Codes(Ctl(Of ListView)(f, "LVClients")))
        End Using
    End Sub

    <Fact>
    Public Sub SelArticle_RetourMarmotte_NeProposeQueLesArticlesAdmis()
        ' M100 has stock 2; M200 has none and no product type; P300 has none but is of type PLV.
        ExecuteQuery("INSERT INTO OITM (ItemCode, ItemName, OnHandMarmotte, U_TYPEPRODUIT) VALUES ('M100', 'Monture noire', 2, '')")
        ExecuteQuery("INSERT INTO OITM (ItemCode, ItemName, OnHandMarmotte, U_TYPEPRODUIT) VALUES ('M200', 'Monture dorée', 0, '')")
        ExecuteQuery("INSERT INTO OITM (ItemCode, ItemName, OnHandMarmotte, U_TYPEPRODUIT) VALUES ('P300', 'Présentoir', 0, 'PLV')")
        Using f As New frmSelArticle
            f.SetMode(frmSelArticle.enMode.RETOURMARMOTTE)
            f.LoadListe()
            ' RETOURMARMOTTE lists M100 for its stock and P300 for its PLV type, and leaves out
            ' M200.
            Assert.Equal("M100,P300", Codes(Ctl(Of ListView)(f, "lvArticles")))
            f.SetMode(frmSelArticle.enMode.BC)
            f.LoadListe()
            ' BC mode applies neither rule, so all three articles appear.
            Assert.Equal("M100,M200,P300", Codes(Ctl(Of ListView)(f, "lvArticles")))
        End Using
    End Sub
End Class
