' Client FTP sur System.Net.FtpWebRequest : les membres qu'utilise FTPClientHelper.
Imports System.IO
Imports System.Net

Namespace Global.Utilities.FTP
    ''' <summary>
    ''' Each public operation builds a new FtpWebRequest through Requete with KeepAlive off, so
    ''' calls share no connection; only LastErrorMessage and the two byte counters carry over
    ''' between calls. The Upload_Thread, Download_Thread and ListDirectory_Thread subs take no
    ''' arguments and read them from the Upload_*, Download_* and CurrentDirectory properties, so
    ''' they can serve as thread entry points, with results read back afterwards.
    ''' </summary>
    Public Class FTPclient
        ' Hostname peut porter le port : "serveur:2121".
        Public Property Hostname As String = ""
        Public Property Username As String = ""
        Public Property Password As String = ""
        Public Property UsePassiveMode As Boolean = True
        Public Property UseSSL As Boolean = False
        ' Les chemins distants qui ne commencent pas par "/" partent de ce répertoire.
        Public Property CurrentDirectory As String = "/"
        ' Nombre d'essais d'une commande ; une erreur rendue par le serveur (fichier absent, refus) n'est pas réessayée.
        Public Property Retry As Integer = 3
        ' "" quand la dernière commande a réussi.
        Public Property LastErrorMessage As String = ""

        Public Property Upload_FileSource As String = ""
        Public Property Upload_FileDestination As String = ""
        Public Property Download_FileSource As String = ""
        Public Property Download_FileDestination As String = ""
        Public Property ListDirectory_Result As New List(Of String)

        ' Compteurs lus par le fil de l'interface pendant les transferts.
        Private _BytesWritten As Long
        Private _BytesRead As Long
        Public ReadOnly Property BytesWritten As Long
            Get
                Return _BytesWritten
            End Get
        End Property
        Public ReadOnly Property BytesRead As Long
            Get
                Return _BytesRead
            End Get
        End Property

        ''' <summary>
        ''' Backslashes become slashes, and a path without a leading slash is placed under
        ''' CurrentDirectory; repeated slashes are then collapsed. For example, CurrentDirectory
        ''' "/in/" with "a.txt" gives "//in//a.txt", which becomes "/in/a.txt". A single Replace can
        ''' leave a double slash behind ("///" becomes "//"), so the loop runs until none remain.
        ''' </summary>
        Private Function CheminComplet(ByVal pChemin As String) As String
            Dim Chemin As String = pChemin.Replace("\", "/")
            If Not Chemin.StartsWith("/") Then Chemin = "/" & CurrentDirectory & "/" & Chemin
            Do While Chemin.Contains("//")
                Chemin = Chemin.Replace("//", "/")
            Loop
            Return Chemin
        End Function

        Private Function Requete(ByVal pChemin As String, ByVal pMethode As String) As FtpWebRequest
            Dim Hote As String = Hostname.TrimEnd("/"c)
            If Not Hote.ToLower.StartsWith("ftp://") Then Hote = "ftp://" & Hote
            Dim R As FtpWebRequest = CType(WebRequest.Create(Hote & CheminComplet(pChemin)), FtpWebRequest)
            R.Method = pMethode
            R.Credentials = New NetworkCredential(Username, Password)
            R.UsePassive = UsePassiveMode
            R.EnableSsl = UseSSL
            ' Binary mode transfers bytes unchanged, with no line-ending conversion.
            R.UseBinary = True
            R.KeepAlive = False
            Return R
        End Function

        ' Lance la commande jusqu'à Retry fois ; LastErrorMessage reçoit "" ou le message de la dernière erreur.
        Private Function Executer(Of T)(ByVal pCommande As Func(Of T)) As T
            ' Essai starts at 1 on the first attempt, so a Retry of 0 or less behaves like 1. Only
            ' WebExceptions without a server reply, such as timeouts or refused connections, are
            ' retried. A ProtocolError, or any other exception type, is rethrown immediately with
            ' LastErrorMessage already set.
            Dim Essai As Integer = 0
            Do
                Essai += 1
                Try
                    Dim Resultat As T = pCommande()
                    LastErrorMessage = ""
                    Return Resultat
                Catch ex As Exception
                    LastErrorMessage = ex.Message
                    If Essai >= Retry OrElse Not TypeOf ex Is WebException OrElse CType(ex, WebException).Status = WebExceptionStatus.ProtocolError Then Throw
                End Try
            Loop
        End Function

        ' Même chose, mais l'erreur donne False au lieu d'une exception.
        Private Function Essayer(ByVal pChemin As String, ByVal pMethode As String, Optional ByVal pRenommerEn As String = "") As Boolean
            Try
                ' The rename target also goes through CheminComplet, so a relative target lands
                ' under CurrentDirectory. The response is closed at once because only success or
                ' failure is needed.
                Return Executer(Function()
                                    Dim R As FtpWebRequest = Requete(pChemin, pMethode)
                                    If pRenommerEn <> "" Then R.RenameTo = CheminComplet(pRenommerEn)
                                    R.GetResponse().Close()
                                    Return True
                                End Function)
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Data is copied in 32768-byte chunks, and each chunk is added to the counter passed
        ''' ByRef. Because that counter is the _BytesWritten or _BytesRead field itself, its value
        ''' grows during the transfer and can be polled for progress.
        ''' </summary>
        Private Shared Sub Copier(ByVal pSource As Stream, ByVal pDestination As Stream, ByRef pCompteur As Long)
            Dim Tampon(32767) As Byte
            Dim Lus As Integer = pSource.Read(Tampon, 0, Tampon.Length)
            Do While Lus > 0
                pDestination.Write(Tampon, 0, Lus)
                pCompteur += Lus
                Lus = pSource.Read(Tampon, 0, Tampon.Length)
            Loop
        End Sub

        Public Function FtpCreateDirectory(ByVal pRepertoire As String) As Boolean
            Return Essayer(pRepertoire, WebRequestMethods.Ftp.MakeDirectory)
        End Function

        Public Function FtpDelete(ByVal pFichier As String) As Boolean
            Return Essayer(pFichier, WebRequestMethods.Ftp.DeleteFile)
        End Function

        ' pSansUsage : gardé pour l'appel de FTPClientHelper, sans effet.
        Public Function FtpRename(ByVal pSource As String, ByVal pDestination As String, ByVal pSansUsage As Boolean) As Boolean
            Return Essayer(pSource, WebRequestMethods.Ftp.Rename, pDestination)
        End Function

        ' Taille lue dans la ligne de LIST du fichier : le SIZE de FtpWebRequest sous Mono part sans "TYPE I",
        ' et des serveurs (pyftpdlib) le refusent alors. Lève une exception dont le message contient "(550)"
        ' quand le fichier n'existe pas. pSansUsage : gardé pour l'appel de FTPClientHelper, sans effet.
        Public Function GetFileSize(ByVal pFichier As String, ByVal pSansUsage As Boolean) As Long
            ' LIST with the full file path returns a single line describing that file, so its
            ' first line is enough.
            Return Executer(Function()
                                Dim Ligne As String
                                Using Rep As FtpWebResponse = CType(Requete(pFichier, WebRequestMethods.Ftp.ListDirectoryDetails).GetResponse(), FtpWebResponse),
                                      Lecteur As New StreamReader(Rep.GetResponseStream())
                                    Ligne = Lecteur.ReadLine()
                                End Using
                                ' An empty listing is raised as a ProtocolError so that Executer
                                ' does not retry it, and FtpFileExists reads it as a missing file.
                                If Ligne Is Nothing OrElse Ligne.Trim = "" Then Throw New WebException("(550) Fichier introuvable : " & pFichier, WebExceptionStatus.ProtocolError)
                                ' Format Unix : "-rw-r--r-- 1 user group 1234 Dec 15 19:26 a.txt" ; format DOS : "12-15-26 07:26PM 1234 a.txt".
                                Dim Champs() As String = Ligne.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                                ' A line beginning with a digit is DOS format, where the size is
                                ' field 2, as in "12-15-26","07:26PM","1234". Otherwise the line
                                ' is Unix format, where fields 0 to 4 are the permissions, link
                                ' count, user, group and size, so field 4 holds 1234.
                                Return CLng(If(Char.IsDigit(Ligne(0)), Champs(2), Champs(4)))
                            End Function)
        End Function

        Public Function GetFileDateTime(ByVal pFichier As String) As Date
            Return Executer(Function()
                                Using Rep As FtpWebResponse = CType(Requete(pFichier, WebRequestMethods.Ftp.GetDateTimestamp).GetResponse(), FtpWebResponse)
                                    Return Rep.LastModified
                                End Using
                            End Function)
        End Function

        Public Function FtpFileExists(ByVal pFichier As String) As Boolean
            ' Any exception counts as absent, including a network failure that persists after all
            ' retries.
            Try
                GetFileSize(pFichier, False)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Function Upload(ByVal pFichierLocal As String, ByVal pFichierDistant As String) As Boolean
            Try
                Return Executer(Function()
                                    ' The counter is reset inside the lambda, so each retry counts
                                    ' its progress from zero again.
                                    _BytesWritten = 0
                                    Dim R As FtpWebRequest = Requete(pFichierDistant, WebRequestMethods.Ftp.UploadFile)
                                    Using Source As FileStream = File.OpenRead(pFichierLocal), Flux As Stream = R.GetRequestStream()
                                        Copier(Source, Flux, _BytesWritten)
                                    End Using
                                    ' The response is read only after the upload stream is closed.
                                    ' This confirms the server finished storing the file, and an
                                    ' error here still leads to a retry of the whole upload.
                                    R.GetResponse().Close()
                                    Return True
                                End Function)
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Sub Upload_Thread()
            ' The Boolean result is discarded, so the outcome is known only through
            ' LastErrorMessage.
            Upload(Upload_FileSource, Upload_FileDestination)
        End Sub

        Public Function Download(ByVal pFichierDistant As String, ByVal pFichierLocal As String, ByVal pEcraser As Boolean) As Boolean
            ' When overwriting is not allowed and the local file already exists, the server is not
            ' contacted. LastErrorMessage is set here directly, because Executer never runs.
            If Not pEcraser AndAlso File.Exists(pFichierLocal) Then
                LastErrorMessage = "Le fichier local existe déjà : " & pFichierLocal
                Return False
            End If
            Try
                Return Executer(Function()
                                    _BytesRead = 0
                                    Using Rep As FtpWebResponse = CType(Requete(pFichierDistant, WebRequestMethods.Ftp.DownloadFile).GetResponse(), FtpWebResponse),
                                          Flux As Stream = Rep.GetResponseStream(), Destination As FileStream = File.Create(pFichierLocal)
                                        Copier(Flux, Destination, _BytesRead)
                                    End Using
                                    Return True
                                End Function)
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Sub Download_Thread()
            ' Always called with overwrite on, so an existing local file is replaced.
            Download(Download_FileSource, Download_FileDestination, True)
        End Sub

        ' Noms simples des fichiers de CurrentDirectory, dans ListDirectory_Result.
        Public Sub ListDirectory_Thread()
            Try
                ListDirectory_Result = Executer(Function()
                                                    Dim Noms As New List(Of String)
                                                    ' The request targets CurrentDirectory even if it is
                                                    ' given without slashes; CheminComplet then removes
                                                    ' the doubled slashes.
                                                    Using Rep As FtpWebResponse = CType(Requete("/" & CurrentDirectory & "/", WebRequestMethods.Ftp.ListDirectory).GetResponse(), FtpWebResponse),
                                                          Lecteur As New StreamReader(Rep.GetResponseStream())
                                                        Dim Ligne As String = Lecteur.ReadLine()
                                                        Do While Ligne IsNot Nothing
                                                            ' Some servers return each name with its path in
                                                            ' front. Only the text after the last slash is kept,
                                                            ' and blank lines are skipped.
                                                            If Ligne.Trim <> "" Then Noms.Add(Ligne.Trim.Substring(Ligne.Trim.LastIndexOf("/") + 1))
                                                            Ligne = Lecteur.ReadLine()
                                                        Loop
                                                    End Using
                                                    Return Noms
                                                End Function)
            Catch ex As Exception
                ' A failure leaves an empty list, just as an empty directory does; only
                ' LastErrorMessage tells the two apart.
                ListDirectory_Result = New List(Of String)
            End Try
        End Sub
    End Class
End Namespace
