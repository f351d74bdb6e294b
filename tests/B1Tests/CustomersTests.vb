Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports B1MobileClient

' Fiche client (frmBP) et liste des clients sur une base locale remplie par Data/Clients.sql.
<Collection("BaseLocale")>
Public Class CustomersTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temporary database file, so no test sees rows left by
    ''' another. Dispose deletes the file once the connections are closed.
    ''' </summary>
    Private ReadOnly Fichier As String = Path.Combine(Path.GetTempPath(), "B1MC_" & Guid.NewGuid.ToString("N") & ".db")
    ''' <summary>
    ''' This holds the label text of every message box the timer closed, in the order the boxes
    ''' appeared. Tests compare it with resource strings to check which refusals were shown.
    ''' </summary>
    Private ReadOnly Messages As New List(Of String)
    ''' <summary>
    ''' This is a Windows Forms timer, so it ticks only while a message loop runs, such as a modal
    ''' box's own loop or Application.DoEvents. That is why tests call DoEvents before reading
    ''' Messages.
    ''' </summary>
    Private ReadOnly Minuterie As New Timer With {.Interval = 50}

    Public Sub New()
        ' The database must be open on the new file before the script below runs its statements
        ' through ExecuteQuery.
        modB1MobileClient.OuvreBaseLocale(Fichier)
        Dim dossier As String = AppDomain.CurrentDomain.BaseDirectory
        ' This walks up one folder at a time from the test binaries until it finds the folder that
        ' contains tests/B1Tests/Data/Clients.sql, the root of the source tree.
        Do Until File.Exists(Path.Combine(dossier, "tests", "B1Tests", "Data", "Clients.sql"))
            dossier = Path.GetDirectoryName(dossier.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        ' The script is split on a semicolon followed by a line feed, so each statement must end
        ' its line with ";". A semicolon in the middle of a line stays inside the statement.
        For Each ordre As String In File.ReadAllText(Path.Combine(dossier, "tests", "B1Tests", "Data", "Clients.sql")).Split({";" & vbLf}, StringSplitOptions.RemoveEmptyEntries)
            ' A chunk is skipped only when it starts with "--" and has no line feed. A chunk such
            ' as "-- clients" plus a line feed plus an INSERT still runs, because the statement
            ' follows the comment line.
            If Not ordre.Trim.StartsWith("--") OrElse ordre.Contains(vbLf) Then ExecuteQuery(ordre)
        Next
        ' These edit rights are shared globals. A test that clears one, as the read-only test
        ' does, depends on the next constructor setting it back.
        AuthModBP = True : AuthModDetailBP = True : AuthModContactBP = True : AuthModAddressBP = True
        ' Chaque boîte de message est notée puis fermée
        AddHandler Minuterie.Tick, Sub()
                                       ' Only visible boxes are handled. ToList copies the forms
                                       ' first because closing a form changes
                                       ' Application.OpenForms while it is being enumerated.
                                       For Each f In Application.OpenForms.OfType(Of ObsaTix.frmMessageBoxOO).Where(Function(x) x.Visible).ToList
                                           Messages.Add(f.Controls.Find("lMsg", True)(0).Text)
                                           f.Close()
                                       Next
                                   End Sub
        Minuterie.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The timer is stopped first so that no tick runs during teardown, and both connections
        ' are closed before the file is deleted.
        Minuterie.Dispose()
        ADOcn.Close()
        ADOcnSynchro.Close()
        File.Delete(Fichier)
    End Sub

    Private Shared Function Ctl(Of T As Control)(f As Form, nom As String) As T
        ' The search covers nested containers such as tab pages. A missing name throws on (0), and
        ' a control of another type fails the DirectCast.
        Return DirectCast(f.Controls.Find(nom, True)(0), T)
    End Function

    ' Clic sur un bouton, même posé sur un onglet non affiché
    Private Shared Sub Clic(f As Form, nom As String)
        ' OnClick is protected, so it is reached through reflection. It raises Click directly,
        ' without the visibility check that PerformClick makes, so buttons on hidden tabs can be
        ' clicked.
        GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Ctl(Of Button)(f, nom), {EventArgs.Empty})
    End Sub

    Private Shared Function Texte(nom As String) As String
        ' The string is looked up in the application's own resources for the current UI culture,
        ' so expected texts follow the language the form uses.
        Return New Resources.ResourceManager("B1MobileClient.Resources", GetType(frmBP).Assembly).GetString(nom)
    End Function

    Private Shared Function Valeur(sql As String) As Object
        Dim rs As New ADODB.Recordset
        rs.Open(sql, ADOcn)
        ' This returns the first column of the first row, or Nothing when there is no row at all.
        ' A NULL column comes back as DBNull, not Nothing.
        Valeur = If(rs.EOF, Nothing, rs.Fields(0).Value)
        rs.Close()
    End Function

    Private Shared Function Fiche(code As String, Optional onglet As String = "TabDetails") As frmBP
        Dim f As New frmBP
        ' LoadBP must report success, otherwise the test fails here before any control is read.
        Assert.True(f.LoadBP(code))
        f.Show()
        ' The tab is chosen after Show, so tests can start on the page whose controls they use.
        Ctl(Of TabControl)(f, "Tabs").SelectedTab = Ctl(Of TabPage)(f, onglet)
        Return f
    End Function

    <Fact>
    Public Sub LoadBP_RemplitLEnTeteEtChaqueOnglet()
        Using f = Fiche("C0001")
            Assert.Equal("Optique du Centre", Ctl(Of TextBox)(f, "CardName").Text)
            ' The expected text is built with the same format pattern, so the digit and decimal
            ' separators follow the current culture.
            Assert.Equal(Format(1234.5, "# ##0.00"), Ctl(Of TextBox)(f, "SoldeEchu").Text)
            Assert.Equal("Par Email", Ctl(Of ComboBox)(f, "strU_ImpCom").Text)
            Assert.Equal("14:00", Ctl(Of ComboBox)(f, "U_IXVINOR_B1M_HDEJOUV").Text)
            Assert.True(Ctl(Of CheckBox)(f, "cSamedi").Checked)
            Assert.False(Ctl(Of CheckBox)(f, "cJeudi").Checked)
            Assert.Equal({"Jean Dupont", "Marie Klein"}, Ctl(Of ListView)(f, "LVContacts").Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
            Dim tv = Ctl(Of TreeView)(f, "TVAdresses")
            Assert.Equal("Siège", tv.Nodes(0).Nodes(0).Text)
            Assert.Equal("Magasin", tv.Nodes(1).Nodes(0).Text)
            Dim cde = Ctl(Of ListView)(f, "LVCommandes").Items(0)
            Assert.Equal({"10", "5010"}, {cde.Text, cde.SubItems(1).Text})
            Assert.Equal("8/ 12", cde.SubItems(8).Text.Trim)
            Assert.Equal("7020", Ctl(Of ListView)(f, "LVReprises").Items(0).SubItems(1).Text)
            Assert.Equal("09:30", Ctl(Of ListView)(f, "LVActivites").Items(0).SubItems(2).Text)
            Dim tot = Ctl(Of DataGridView)(f, "dgStatsMarquesTotaux").Rows(0)
            ' The grid's empty new-row placeholder is left out of the count.
            Assert.Equal(2, Ctl(Of DataGridView)(f, "dgStatsMarque").Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
            Assert.Equal(4635.0, CDbl(tot.Cells(2).Value))
            Assert.Equal(150.0, CDbl(Ctl(Of DataGridView)(f, "dgStatsMarqueReprisesTotaux").Rows(0).Cells(2).Value))
            Assert.Equal("M100", Ctl(Of ListView)(f, "LVLivra").Items(0).SubItems(2).Text)
            ' Onglet de données du serveur (table listée dans MG2S_B1M_BPTAB)
            Dim tab = Ctl(Of TabControl)(f, "Tabs").TabPages("TabPrixNets")
            Assert.Equal("Prix nets", tab.Text)
            ' A tab built from a server table holds a DataGrid bound to a DataTable as its first
            ' control.
            Assert.Equal(1, DirectCast(DirectCast(tab.Controls(0), DataGrid).DataSource, DataTable).Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Fermer_EnregistreLeDetailEtMarqueLeClientModifie()
        Using f = Fiche("C0001")
            Ctl(Of TextBox)(f, "Phone1").Text = "0388123456"
            Ctl(Of CheckBox)(f, "cSamedi").Checked = False
            ' Closing through bFermer is what saves the record. With Saturday unchecked, the
            ' stored day list keeps only the other checked days.
            Clic(f, "bFermer")
        End Using
        Assert.Equal("0388123456", Valeur("SELECT Phone1 FROM OCRD WHERE CardCode='C0001'"))
        Assert.Equal("Lundi, Mardi", Valeur("SELECT U_IXVINOR_B1M_JOURSOUV FROM OCRD WHERE CardCode='C0001'"))
        ' strU_ImpCom was not touched, so it must be written back with its loaded value.
        Assert.Equal("Par Email", Valeur("SELECT strU_ImpCom FROM OCRD WHERE CardCode='C0001'"))
        Assert.Equal("Modifié", Valeur("SELECT B1MStatut FROM OCRD WHERE CardCode='C0001'"))
    End Sub

    <Fact>
    Public Sub HeureDeReouverture_MarqueLaFicheAEnregistrer()
        Using f = Fiche("C0001")
            ' The button caption changes from strOk to strMiseAJour as soon as a field is edited.
            ' That caption shows the record has changes to save.
            Assert.Equal(Texte("strOk"), Ctl(Of Button)(f, "bFermer").Text)
            Ctl(Of ComboBox)(f, "U_IXVINOR_B1M_HDEJOUV").Text = "13:30"
            Assert.Equal(Texte("strMiseAJour"), Ctl(Of Button)(f, "bFermer").Text)
            Clic(f, "bFermer")
        End Using
        Assert.Equal("13:30", Valeur("SELECT U_IXVINOR_B1M_HDEJOUV FROM OCRD WHERE CardCode='C0001'"))
    End Sub

    <Fact>
    Public Sub SansDroitDeModification_LaFicheEstEnLectureSeuleEtNEnregistreRien()
        ' Only the main edit right is removed here. The constructor of the next test restores it.
        AuthModBP = False
        Using f = Fiche("C0001")
            Assert.True(Ctl(Of TextBox)(f, "Phone1").ReadOnly)
            Assert.False(Ctl(Of Button)(f, "bNouvCon").Enabled)
            Ctl(Of TextBox)(f, "Phone1").Text = "0000"
            Clic(f, "bFermer")
        End Using
        Assert.Equal("0388000000", Valeur("SELECT Phone1 FROM OCRD WHERE CardCode='C0001'"))
        ' The status stays at its seeded empty value, so nothing was marked as changed.
        Assert.Equal("", Valeur("SELECT B1MStatut FROM OCRD WHERE CardCode='C0001'"))
    End Sub

    <Fact>
    Public Sub Contacts_ModificationEtAjoutAvecRefusDuNomVideEtDuDoublon()
        Using f = Fiche("C0001", "TabContacts")
            Dim lv = Ctl(Of ListView)(f, "LVContacts")
            ' Selecting the second contact makes bModCon update Marie Klein rather than add a
            ' contact.
            lv.Items(1).Selected = True
            Ctl(Of TextBox)(f, "CntCellolar").Text = "0699999999"
            Clic(f, "bModCon")
            Assert.Equal("0699999999", Valeur("SELECT Cellolar FROM OCPR WHERE CardCode='C0001' AND Name='Marie Klein'"))
            Assert.Equal("Modifié", Valeur("SELECT B1MStatut FROM OCRD WHERE CardCode='C0001'"))

            Clic(f, "bNouvCon")
            ' After bNouvCon empties the fields, saving with no name is refused with
            ' strNomContactObligatoire.
            Clic(f, "bModCon")
            ' This name differs from Jean Dupont only in case and is refused as a duplicate, so
            ' the count below stays 1.
            Ctl(Of TextBox)(f, "CntName").Text = "jean dupont"
            Clic(f, "bModCon")
            ' DoEvents lets the timer record and close the pending message box.
            Application.DoEvents()
            Assert.Equal(1, CInt(Valeur("SELECT COUNT(*) FROM OCPR WHERE Name='Jean Dupont'")))
            Ctl(Of TextBox)(f, "CntName").Text = "Luc Martin"
            Ctl(Of TextBox)(f, "CntTel1").Text = "0633333333"
            Clic(f, "bModCon")
            Assert.Equal("0633333333", Valeur("SELECT Tel1 FROM OCPR WHERE CardCode='C0001' AND Name='Luc Martin'"))
            ' The list now holds the two seeded contacts plus Luc Martin.
            Assert.Equal(3, lv.Items.Count)
        End Using
        Application.DoEvents()
        ' Exactly two messages are expected, in this order: the empty name first, then the
        ' duplicate.
        Assert.Equal({Texte("strNomContactObligatoire"), Texte("strContactExisteDeja")}, Messages)
    End Sub

    <Fact>
    Public Sub Adresses_AjoutAvecRefusDeLIdVideEtDuDoublonPuisSuppression()
        Using f = Fiche("C0001", "TabAdresses")
            Clic(f, "bNouvAdr")
            ' A new address with an empty identifier is refused with strIdAdresseObliagtoire.
            Clic(f, "bModAdr")
            Application.DoEvents()
            Ctl(Of RadioButton)(f, "AdrTypeFact").Checked = True
            Ctl(Of TextBox)(f, "Address").Text = "Siège"
            ' "Siège" already exists as a billing address, so this save is refused as a duplicate.
            Clic(f, "bModAdr")
            Application.DoEvents()
            Ctl(Of RadioButton)(f, "AdrTypeLivr").Checked = True
            Ctl(Of TextBox)(f, "City").Text = "Kehl"
            ' The same identifier is accepted as a delivery address, so identifiers only have to
            ' be unique within one address type.
            Clic(f, "bModAdr")
            Assert.Equal("Kehl", Valeur("SELECT City FROM CRD1 WHERE CardCode='C0001' AND AdresType='S' AND Address='Siège'"))
            Dim tv = Ctl(Of TreeView)(f, "TVAdresses")
            ' Node 1 holds the delivery (type 'S') addresses: the seeded Magasin plus the new
            ' Siège.
            Assert.Equal(2, tv.Nodes(1).Nodes.Count)
            tv.SelectedNode = tv.Nodes(0).Nodes(0)
            ' Selecting a tree node loads that address into the entry fields.
            Assert.Equal("1 rue du Dôme", Ctl(Of TextBox)(f, "Street").Text)
            Clic(f, "bSupAdr")
            Assert.Equal(0, tv.Nodes(0).Nodes.Count)
            ' A Null result means no billing (type 'B') row is left at all.
            Assert.Null(Valeur("SELECT City FROM CRD1 WHERE AdresType='B'"))
        End Using
        Application.DoEvents()
        Assert.Equal({Texte("strIdAdresseObliagtoire"), Texte("strAdresseExisteDeja")}, Messages)
        Assert.Equal("Modifié", Valeur("SELECT B1MStatut FROM OCRD WHERE CardCode='C0001'"))
    End Sub

    <Fact>
    Public Sub Navigation_RechargeLaFicheDuSuivantEtRevientAuPremierApresLeDernier()
        Using f = Fiche("C0001")
            ' MoveNext reloads the whole form with the next client, including the day checkboxes
            ' and tabs.
            f.MoveNext()
            Assert.Equal("C0002", Ctl(Of TextBox)(f, "CardCode").Text)
            Assert.Equal({False, True}, {Ctl(Of CheckBox)(f, "cLundi").Checked, Ctl(Of CheckBox)(f, "cMardi").Checked})
            ' Reloading must not add a second copy of the server-data tab.
            Assert.Equal(1, Ctl(Of TabControl)(f, "Tabs").TabPages.Cast(Of TabPage).Count(Function(t) t.Name = "TabPrixNets"))
            f.MoveNext()
            ' The third client has the order button disabled.
            Assert.False(Ctl(Of Button)(f, "bCommande").Enabled)
            ' The third MoveNext wraps back to C0001, so the navigation order holds three clients.
            f.MoveNext()
            Assert.Equal("C0001", Ctl(Of TextBox)(f, "CardCode").Text)
            Assert.Equal(2, Ctl(Of ListView)(f, "LVContacts").Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub DemandeLivrabilite_DeposeLaDemandeChiffreeDansLeDossierDuServeur()
        ' This reads the environment variable n, or falls back to d when it is not set.
        Dim env = Function(n As String, d As String) If(Environment.GetEnvironmentVariable(n), d)
        TEMP = Path.GetTempPath() : B1MLogin = "rep1" : HKACK = False
        ' A send folder with a random name keeps this run's files apart from files left by other
        ' runs. The notification folder is the same folder.
        FTPDirSend = "e" & Guid.NewGuid.ToString("N") : FTPDirSendLivrabilite = "livrabilite" : FTPDirNotif = FTPDirSend : NomFicNotif = "notif"
        FTP = New PelbeTor.FTPClientHelper(env("FTP_TEST_HOST", "127.0.0.1") & ":" & env("FTP_TEST_PORT", "2122"), env("FTP_TEST_USER", "b1test"), env("FTP_TEST_PASSWORD", "b1test"), True, False, TEMP, "/", False)
        Assert.True(FTP.FTPMkDir(FTPDirSend))
        Using f = Fiche("C0001")
            Clic(f, "bDemandeLivr")
        End Using
        Application.DoEvents()
        Assert.Equal({"La livrabilité a été demandée au serveur."}, Messages)
        ' The remote file name is the SHA1 of "livrabilite:" followed by the client code, so the
        ' test can work out which file to fetch.
        Dim nom As String = ObsaTix.Objets.SHA1("livrabilite:C0001", False)
        ' Any local copy is removed first, so the read below sees only the freshly downloaded
        ' file.
        File.Delete(TEMP & nom)
        Assert.True(FTP.FTPGet(FTPDirSend & "/livrabilite/" & nom, TEMP.TrimEnd(Path.DirectorySeparatorChar)))
        ' The content must decrypt back to the client code, using a key formed from the fixed text
        ' followed by the login set above.
        Assert.Equal("C0001", ObsaTix.Objets.StrDecrypt(File.ReadAllText(TEMP & nom), "CLE_CHIFFREMENT_A_DEFINIR" & "rep1"))
        ' A notification file must also have been put in the send folder.
        Assert.True(FTP.FTPFileExist(FTPDirSend & "/notif"))
    End Sub

    <Fact>
    Public Sub Boutons_OuvrentCommandeReprisesEtVisitePourLeClient()
        Using f = Fiche("C0001")
            ' Each button opens its own form, and that form stays open after the client form is
            ' disposed.
            For Each b In {"bCommande", "bReprise", "bRepriseGratuite", "bVisite"}
                Clic(f, b)
            Next
        End Using
        Dim docs = Application.OpenForms.OfType(Of frmReprise).ToList
        Dim v = Application.OpenForms.OfType(Of frmVisite).Single
        Try
            ' The documents are read in the order they were opened: the order, then the two
            ' reprises. Each one must carry the client code.
            Assert.Equal({"C0001", "C0001", "C0001"}, docs.Select(Function(d) Ctl(Of TextBox)(d, "tCardCode2").Text))
            Assert.Equal("", Ctl(Of TextBox)(docs(0), "tId").Text)
            ' The two reprise kinds are told apart by their id prefixes, RA and RS.
            Assert.StartsWith("RA-C0001", Ctl(Of TextBox)(docs(1), "tId").Text)
            Assert.StartsWith("RS-C0001", Ctl(Of TextBox)(docs(2), "tId").Text)
            Assert.Equal("Optique du Centre", Ctl(Of TextBox)(v, "CardName").Text)
        Finally
            ' Disposing the opened forms keeps later OfType(...).Single lookups from finding them.
            docs.ForEach(Sub(d) d.Dispose())
            v.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub Historique_RouvreLaCommandeEtLActivite()
        Using f = Fiche("C0001", "TabHistoCdes")
            For Each nom In {"LVCommandes", "LVActivites"}
                Dim lv = Ctl(Of ListView)(f, nom)
                ' The tab holding each list is selected before its first item is chosen.
                Ctl(Of TabControl)(f, "Tabs").SelectedTab = CType(lv.Parent, TabPage)
                lv.Items(0).Selected = True
                ' OnDoubleClick is protected, so reflection is used to raise the double-click that
                ' reopens the chosen entry.
                GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(lv, {EventArgs.Empty})
            Next
        End Using
        Dim cde = Application.OpenForms.OfType(Of frmReprise).Single
        Dim v = Application.OpenForms.OfType(Of frmVisite).Single
        Try
            Assert.Equal(2, Ctl(Of ListView)(cde, "LVLignes").Items.Count)
            Assert.Equal("Visite N°30", v.Text)
        Finally
            cde.Dispose()
            v.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub PDVLies_ListeLesClientsDuMemeClientDeConsolidation()
        ' This lists the clients that share C0001's consolidation client, and C0002 must be the
        ' only one.
        ShowPDVliés("C0001", Nothing, False)
        Dim l = Application.OpenForms.OfType(Of frmListeBP).Single
        Try
            Assert.Equal({"C0002"}, Ctl(Of ListView)(l, "LVClients").Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
        Finally
            l.Close()
        End Try
    End Sub
End Class
