Imports System.Linq
Imports B1MobileClient
Imports ObsaTix.Objets
Imports PelbeTor

' Synchronisation par clsSynchroFromExtern.DoSynchro contre le serveur FTP de test de .ci/run ; le
' remplaçant du serveur ERP (stubs/B1Server) écrit et lit directement dans le dossier qu'il sert.
Public Class SyncTests
    Implements IDisposable

    ''' <summary>
    ''' Reads a test setting from the environment. An unset or empty variable falls back to pDefaut,
    ''' so the tests run against the local FTP defaults without configuration.
    ''' </summary>
    Private Shared Function Env(ByVal pNom As String, ByVal pDefaut As String) As String
        Dim V As String = Environment.GetEnvironmentVariable(pNom)
        Return If(String.IsNullOrEmpty(V), pDefaut, V)
    End Function

    ''' <summary>
    ''' This is the folder the FTP test server serves. The stub server and the hand-written
    ''' acknowledgement file work in it directly, so it must be the server's own directory.
    ''' </summary>
    Private ReadOnly Racine As String = Env("FTP_TEST_DIR", "")
    ''' <summary>
    ''' A fresh login for each test instance keeps each test's server files, registry key and state
    ''' apart. Only the first 8 hex digits of the GUID are kept.
    ''' </summary>
    Private ReadOnly Login As String = "sync" & Guid.NewGuid.ToString("N").Substring(0, 8)
    Private ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "b1sync" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Etat As String = Path.Combine(Dossier, "etat")

    ''' <summary>
    ''' Points the program's shared module state at this test's private folder: data and temp
    ''' folders, login, FTP folders and client, local database and master form. xUnit builds a new
    ''' instance for every test, so each test starts from an empty database.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Etat)
        DossierDonnees = Dossier
        TEMP = Path.Combine(Dossier, "Temp") & Path.DirectorySeparatorChar
        Directory.CreateDirectory(TEMP)
        B1MLogin = Login
        SlpCode = "-1"
        FTPDirSend = "envois" : FTPDirNotif = "notif" : NomFicNotif = "notif" : FTPDirSendLivrabilite = "livrabilite"
        FTP = New FTPClientHelper(Env("FTP_TEST_HOST", "127.0.0.1") & ":" & Env("FTP_TEST_PORT", "2122"), Env("FTP_TEST_USER", "b1test"), Env("FTP_TEST_PASSWORD", "b1test"), True, False, TEMP, "/", True)
        HK = "hk" & Login
        HKACK = False
        OuvreBaseLocale(Path.Combine(Dossier, "b1.db"))
        frmMasterInstance = New frmMaster
    End Sub

    ''' <summary>
    ''' Both connections are closed before the folder is deleted, because an open database file
    ''' would block Directory.Delete. The registry subtree for this login is removed, with no error
    ''' if it is absent.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ADOcn.Close()
        ADOcnSynchro.Close()
        frmMasterInstance.Dispose()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\B1MC\" & Login, False)
        DossierDonnees = ""
        Directory.Delete(Dossier, True)
    End Sub

    Private Function Valeur(ByVal pSql As String) As Object
        Return ObsaTix.ADOTools.GetSelect(ADOcn, pSql)
    End Function

    <Fact>
    Public Sub DoSynchro_IntegreLesDonneesPublieesEnvoieLesDocumentsEtAppliqueLAccuse()
        ' Stages the sample ERP data for this login in the served folder before the first
        ' synchronisation. Etat is where the stub later stores what it receives.
        B1Server.B1Server.Publish(Racine, Etat, Login, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "exemple-erp.xml"))
        ' Un type chiffré avec une autre clé est signalé sans arrêter les autres.
        IXVINOR_GZip.StrToGzFile("x", Path.Combine(Racine, SHA1("SERVER-" & Login, False), SHA1("pour:" & Login & ":STATS", False)), "autre clé")

        ' This first pass only downloads, so the counts below come from the published sample
        ' alone. The STATS failure is expected in the log because that file was encrypted with
        ' another key.
        clsSynchroFromExtern.DoSynchro(Login)
        Assert.Equal(2L, CLng(Valeur("SELECT COUNT(*) FROM OCRD")))
        Assert.Equal(3L, CLng(Valeur("SELECT COUNT(*) FROM ITM1")))
        Assert.Equal(2L, CLng(Valeur("SELECT COUNT(*) FROM RDR1 WHERE DocEntry=501")))
        Assert.Contains("Synchro STATS : ECHEC", File.ReadAllText(Path.Combine(Dossier, "B1MobileClient.log")))

        ' Seule la commande à transmettre part ; elle passe à 'Envoyé'.
        ExecuteQuery("INSERT INTO ORDR (DocEntry, DocNum, CardCode, B1MStatut, Transmettre, U_IXVINOR_B1M_DATES) VALUES (1000000, -1, 'C0002', 'Nouveau', 'O', '20261215100000')")
        ' With Transmettre set to 'N', this order must stay 'Nouveau' after the next pass and be
        ' absent from what the server receives.
        ExecuteQuery("INSERT INTO ORDR (DocEntry, DocNum, CardCode, B1MStatut, Transmettre, U_IXVINOR_B1M_DATES) VALUES (1000001, -1, 'C0001', 'Nouveau', 'N', '20261215110000')")
        ' Réponses au questionnaire : seules celles d'une visite à envoyer du commercial partent.
        ExecuteQuery("INSERT INTO OCLG (ClgCode, CardCode, U_SlpCode, B1MStatut) VALUES (900, 'C0001', -1, 'Ok')")
        ' Both visits belong to salesperson -1, but only the visit with status 'Modifié' should
        ' have its answers sent; visit 900 with 'Ok' must stay out of the sent data.
        ExecuteQuery("INSERT INTO OCLG (ClgCode, CardCode, U_SlpCode, B1MStatut) VALUES (1000005, 'C0001', -1, 'Modifié')")
        ExecuteQuery("INSERT INTO IXVINOR_B1M_QCM_ANSWERS (ClgCode, LineNum, Answer) VALUES (900, 1, 2)")
        ExecuteQuery("INSERT INTO IXVINOR_B1M_QCM_ANSWERS (ClgCode, LineNum, Answer) VALUES (1000005, 1, 3)")
        clsSynchroFromExtern.DoSynchro(Login)
        Assert.Equal("Envoyé", Valeur("SELECT B1MStatut FROM ORDR WHERE DocEntry=1000000"))
        Assert.Equal("Nouveau", Valeur("SELECT B1MStatut FROM ORDR WHERE DocEntry=1000001"))

        ' The stub collects what the client uploaded to the envois and livrabilite folders into
        ' Etat. Exactly one DATAS file is expected, and Single throws otherwise.
        B1Server.B1Server.Receive(Racine, Etat, Login, "envois", "livrabilite")
        Dim Recu As New DataSet
        Recu.ReadXml(Directory.GetFiles(Etat, "*-DATAS-*.xml").Single())
        ' Comparing whole arrays checks both that the wanted row was sent and that no other row
        ' was.
        Assert.Equal({"1000000"}, Recu.Tables("ORDR").Rows.Cast(Of DataRow).Select(Function(r) r("DocEntry").ToString()).ToArray())
        Assert.Equal({"1000005"}, Recu.Tables("IXVINOR_B1M_QCM_ANSWERS").Rows.Cast(Of DataRow).Select(Function(r) r("ClgCode").ToString()).ToArray())

        ' L'accusé du serveur met la commande à 'Ok' et confirme la HK.
        clsSynchroFromExtern.DoSynchro(Login)
        ' The third pass picks up the server's acknowledgement and moves the sent order from
        ' 'Envoyé' to 'Ok'.
        Assert.Equal("Ok", Valeur("SELECT B1MStatut FROM ORDR WHERE DocEntry=1000000"))
        Assert.True(HKACK)
    End Sub

    <Fact>
    Public Sub DoSynchro_EnvoiRefuse_EchoueSansChangerStatutsInventaireNiLogin()
        ' This sets up pending state that a failed send must leave intact: a transmittable order,
        ' an inventory line and this login's EnvoiInventaire flag.
        ExecuteQuery("INSERT INTO ORDR (DocEntry, DocNum, CardCode, B1MStatut, Transmettre, U_IXVINOR_B1M_DATES) VALUES (1000000, -1, 'C0002', 'Nouveau', 'O', '20261215100000')")
        ExecuteQuery("INSERT INTO Inventaire (LineNum, ItemCode, Quantity) VALUES (0, 'MT-100', 2)")
        LocalSaveSetting("B1MC", Login, "EnvoiInventaire", True)
        ' Serveur injoignable (port fermé), comme une coupure du réseau
        FTP = New FTPClientHelper(Env("FTP_TEST_HOST", "127.0.0.1") & ":1", Env("FTP_TEST_USER", "b1test"), Env("FTP_TEST_PASSWORD", "b1test"), True, False, TEMP, "/", True)
        ' B1MLogin gets a different value so the test can see whether DoSynchro overwrites it when
        ' it fails.
        B1MLogin = "autre"

        ' Port 1 should refuse the connection, so DoSynchro must throw rather than swallow the
        ' error. The asserts after it check that nothing was committed.
        Assert.ThrowsAny(Of Exception)(Sub() clsSynchroFromExtern.DoSynchro(Login))
        Assert.Equal("autre", B1MLogin)
        Assert.Equal("Nouveau", Valeur("SELECT B1MStatut FROM ORDR WHERE DocEntry=1000000"))
        Assert.True(CBool(LocalGetSetting("B1MC", Login, "EnvoiInventaire", False)))
    End Sub

    <Fact>
    Public Sub GetACK_EnregistreLesStatutsRendusParLeServeur()
        ' The U_IXVINOR_B1M_DATES values D1 and D2 are the keys the acknowledgement lines use to
        ' find the order and the transfer. The business partner is matched by CardCode instead.
        ExecuteQuery("INSERT INTO ORDR (DocEntry, B1MStatut, U_IXVINOR_B1M_DATES) VALUES (1000000, 'Envoyé', 'D1')")
        ExecuteQuery("INSERT INTO OWTR (DocEntry, B1MStatut, U_IXVINOR_B1M_DATES) VALUES (1000001, 'Envoyé', 'D2')")
        ExecuteQuery("INSERT INTO OCRD (CardCode, B1MStatut) VALUES ('C9', 'Envoyé')")
        ' Each line holds a type letter, a key and a status, separated by '·'. As the asserts
        ' show, C targets ORDR, T targets OWTR and P targets OCRD. A partner's 'Ok' clears its
        ' status to an empty string, while documents keep the status text.
        Dim Lignes() As String = {"C·D1·Echec : article inconnu", "T·D2·Ok", "P·C9·Ok"}
        Dim Ack As String = Path.Combine(Racine, SHA1("pour:" & Login & ":DATAS:ACK", False))
        ' Writes the acknowledgement straight into the served folder, bypassing the stub. Each
        ' line is encrypted separately with a key built from the login and HK.
        File.WriteAllLines(Ack, Lignes.Select(Function(l) StrCrypt(l, "CLE_CHIFFREMENT_A_DEFINIR" & Login & HK)))

        clsSynchroFromExtern.DoSynchro(Login)
        Assert.Equal("Echec : article inconnu", Valeur("SELECT B1MStatut FROM ORDR WHERE DocEntry=1000000"))
        Assert.Equal("Ok", Valeur("SELECT B1MStatut FROM OWTR WHERE DocEntry=1000001"))
        Assert.Equal("", Valeur("SELECT B1MStatut FROM OCRD WHERE CardCode='C9'"))
        Assert.True(HKACK)
        ' DoSynchro must delete the acknowledgement file once it has applied it.
        Assert.False(File.Exists(Ack))
    End Sub
End Class
