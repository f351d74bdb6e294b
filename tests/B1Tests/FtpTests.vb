Imports System.Linq
Imports System.Windows.Forms
Imports PelbeTor

' Transferts de FTPClientHelper contre le serveur FTP de test lancé par .ci/run (pyftpdlib).
Public Class FtpTests
    Implements IDisposable
    ''' <summary>
    ''' Returns the environment variable, or pDefaut when it is unset or empty, so CI can point the
    ''' tests at another server or account without editing code.
    ''' </summary>
    Private Shared Function Env(ByVal pNom As String, ByVal pDefaut As String) As String
        Dim V As String = Environment.GetEnvironmentVariable(pNom)
        Return If(String.IsNullOrEmpty(V), pDefaut, V)
    End Function
    Private Shared ReadOnly Serveur As String = Env("FTP_TEST_HOST", "127.0.0.1") & ":" & Env("FTP_TEST_PORT", "2122")

    ' Répertoire local sans séparateur final : FTPGet y ajoute "\" (FTPClientHelper.vb:222).
    Private ReadOnly Local As String = Path.Combine(Path.GetTempPath(), "ftpt" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' xUnit creates a new instance for each test, so every test gets its own remote directory and
    ''' never sees files left by another.
    ''' </summary>
    Private ReadOnly Rep As String = "t" & Guid.NewGuid.ToString("N")
    ''' <summary>
    ''' VB arrays take an upper bound, so this holds 200001 bytes; every size and progress check
    ''' compares against Contenu.Length.
    ''' </summary>
    Private ReadOnly Contenu(200000) As Byte

    ''' <summary>
    ''' If(pMotDePasse, ...) falls back to the configured password only when Nothing is passed,
    ''' which lets the error test pass a wrong one.
    ''' </summary>
    Private Function Client(Optional ByVal pMotDePasse As String = Nothing, Optional ByVal pAutoDelete As Boolean = False) As FTPClientHelper
        Return New FTPClientHelper(Serveur, Env("FTP_TEST_USER", "b1test"), If(pMotDePasse, Env("FTP_TEST_PASSWORD", "b1test")), True, False, Local, "/", pAutoDelete)
    End Function

    Private Function FichierLocal(ByVal pNom As String) As String
        Directory.CreateDirectory(Local)
        ' A seed of 1 refills Contenu with the same bytes on every call, so the file written and
        ' the array the asserts compare against always match.
        Call New Random(1).NextBytes(Contenu)
        File.WriteAllBytes(Path.Combine(Local, pNom), Contenu)
        Return Path.Combine(Local, pNom)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Only the local temporary directory is removed, with its contents; the remote directories
        ' stay on the test server.
        If Directory.Exists(Local) Then Directory.Delete(Local, True)
    End Sub

    <Fact>
    Public Sub FTPSend_EnvoieDirectEtRenommeSndtmp()
        Dim F = Client()
        Dim Src = FichierLocal("a.txt")
        Assert.True(F.FTPSend(Src, Rep))
        ' The remote size must equal the local byte count, 200001, which shows the transfer kept
        ' every byte.
        Assert.Equal(CLng(Contenu.Length), F.FTPGetFileSize(Rep & "/a.txt"))
        ' The extra arguments send the same source under the remote name b.txt; it is sent twice
        ' so that the second pass finds b.txt already on the server.
        Assert.True(F.FTPSend(Src, Rep, Nothing, True, "b.txt", True))
        Dim PB As New ProgressBar
        ' b.txt existe déjà : il est supprimé avant le renommage du .sndtmp.
        Assert.True(F.FTPSend(Src, Rep, PB, True, "b.txt", True))
        ' The bar ends at the file length, so its scale is bytes and not a percentage.
        Assert.Equal(Contenu.Length, PB.Value)
        Assert.True(F.FTPSend(Src, Rep, PB, True, "c.txt", False))
        ' The server's listing order isn't relied on, so the names are sorted; seeing exactly
        ' three names also shows no temporary upload file was left behind.
        Assert.Equal(New List(Of String)({"a.txt", "b.txt", "c.txt"}), F.FTPListDirectory(Rep, True).OrderBy(Function(n) n).ToList)
        Assert.Equal(3, F.FTPListDirectory(Rep, False).Count)
    End Sub

    <Fact>
    Public Sub FTPGet_RenommeDwntmpEtSupprimeSiAutoDelete()
        Dim F = Client()
        Dim Src = FichierLocal("src.txt")
        ' Setup only: the return values of these sends are not checked.
        F.FTPSend(Src, Rep, Nothing, True, "a.txt")
        F.FTPSend(Src, Rep, Nothing, True, "b.txt")
        F.FTPSend(Src, Rep, Nothing, True, "c.txt")
        ' Sans suppression : le fichier reprend son nom après le transfert.
        Assert.True(F.FTPGet(Rep & "/a.txt", "", "", Nothing, True, True, True))
        Assert.Equal(Contenu, File.ReadAllBytes(Path.Combine(Local, "a.txt")))
        ' AutoDeleteOnGet is still False here, so the remote file must survive the download.
        Assert.True(F.FTPFileExist(Rep & "/a.txt"))
        ' The property is read on each later FTPGet of the same client, so only b.txt and c.txt
        ' are deleted.
        F.AutoDeleteOnGet = True
        Dim PB As New ProgressBar
        Assert.True(F.FTPGet(Rep & "/b.txt", "", "", PB, True, False, True))
        Assert.Equal(Contenu.Length, PB.Value)
        Assert.Equal(Contenu, File.ReadAllBytes(Path.Combine(Local, "b.txt")))
        ' An explicit folder and name override the defaults, so c.txt is saved locally as c2.txt.
        Assert.True(F.FTPGet(Rep & "/c.txt", Local, "c2.txt"))
        Assert.Equal(Contenu, File.ReadAllBytes(Path.Combine(Local, "c2.txt")))
        ' Only a.txt remains, which shows that both gets made after AutoDeleteOnGet was set
        ' removed their source and left no temporary file.
        Assert.Equal(New List(Of String)({"a.txt"}), F.FTPListDirectory(Rep))
    End Sub

    <Fact>
    Public Sub FTPCommandes_TailleDateExistenceSuppressionRepertoire()
        Dim F = Client()
        Assert.True(F.FTPMkDir(Rep))
        ' A second FTPMkDir on an existing directory reports False instead of throwing.
        Assert.False(F.FTPMkDir(Rep))
        ' By default a missing file gives size 0; passing False makes the WebException reach the
        ' caller instead.
        Assert.Equal(0L, F.FTPGetFileSize(Rep & "/absent.txt"))
        Assert.Throws(Of System.Net.WebException)(Function() F.FTPGetFileSize(Rep & "/absent.txt", False))
        Assert.False(F.FTPFileExist(Rep & "/absent.txt"))
        Assert.False(F.FTPDelete("absent.txt", Rep))
        F.FTPSend(FichierLocal("a.txt"), Rep)
        ' The five-minute margin allows for a small clock difference between the server and the
        ' test machine.
        Assert.InRange(F.FTPGetFileDateTime(Rep & "/a.txt"), Now.AddMinutes(-5), Now.AddMinutes(5))
        ' The directory is accepted with or without a leading "/".
        Assert.True(F.FTPDelete("a.txt", "/" & Rep))
        Assert.False(F.FTPFileExist(Rep & "/a.txt"))
        Assert.Empty(F.FTPListDirectory(Rep))
    End Sub

    <Fact>
    Public Sub FTPErreurs_DonnentFalseEtLeMessage()
        Dim Src = FichierLocal("a.txt")
        Dim Mauvais = Client("mauvais")
        Assert.False(Mauvais.FTPSend(Src, Rep))
        ' LastErrorMessage keeps the FTP status code: 530 when the login is refused, 550 further
        ' down when the file is unavailable.
        Assert.Contains("(530)", Mauvais.LastErrorMessage)
        Assert.False(Mauvais.FTPGet("a.txt"))
        Assert.Contains("(530)", Mauvais.LastErrorMessage)
        Dim F = Client()
        Assert.False(F.FTPGet(Rep & "/absent.txt", "", "", Nothing, True, False, True))
        Assert.Contains("(550)", F.LastErrorMessage)
        ' The ProgressBar overload takes another transfer path, and it must report the same 550
        ' error.
        Assert.False(F.FTPGet(Rep & "/absent.txt", "", "", New ProgressBar))
        Assert.Contains("(550)", F.LastErrorMessage)
        ' Un transfert qui échoue (dossier local absent) rend au fichier distant son nom.
        F.FTPSend(Src, Rep)
        ' Local\absent doesn't exist, so writing the local file fails, both with and without a
        ' progress bar.
        Assert.False(F.FTPGet(Rep & "/a.txt", Path.Combine(Local, "absent"), "", Nothing, True, False, True))
        Assert.False(F.FTPGet(Rep & "/a.txt", Path.Combine(Local, "absent"), "", New ProgressBar, True, False, True))
        Assert.True(F.FTPFileExist(Rep & "/a.txt"))
    End Sub
End Class
