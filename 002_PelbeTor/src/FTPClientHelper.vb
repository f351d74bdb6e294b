' Moves files to and from an FTP server through one FTPclient instance, with optional progress
' shown on a ProgressBar or sent to a callback. Connection settings, the remote current directory,
' byte counters and the client's last error all live on cnFTP, so every method works from what
' SetParams and the directory setters last stored there. When progress is wanted, a transfer runs
' the client's thread procedure on a worker thread while the calling thread polls the byte
' counter, pumps messages with Application.DoEvents and sleeps; otherwise it calls the client's
' blocking method. In rename mode a file passes through a ".sndtmp" or ".dwntmp" name, and its
' final name is only set by a rename after the transfer. Most methods report failure as False plus
' LastErrorMessage.
Imports System.Threading
Imports Utilities.FTP
Imports System.IO
Imports System.Windows.Forms
Imports ObsaTix.Objets

Public Class FTPClientHelper
    ''' <summary>
    ''' An empty remote directory becomes "/" here, and the FTP_CurrentDirectory setter then makes
    ''' sure it ends with a slash.
    ''' </summary>
    Public Sub New(Optional ByVal pServer As String = "", Optional ByVal pUserName As String = "", Optional ByVal pPassword As String = "", Optional pPassiveMode As Boolean = True, Optional pUseSSL As Boolean = False, Optional ByVal pLocal_CurrentDirectory As String = "", Optional ByVal pFTP_CurrentDirectory As String = "/", Optional pAutoDeleteOnGet As Boolean = False)
        SetParams(pServer:=pServer, pUserName:=pUserName, pPassword:=pPassword, pPassiveMode:=pPassiveMode, pUseSSL:=pUseSSL, pLocal_CurrentDirectory:=pLocal_CurrentDirectory, pFTP_CurrentDirectory:=IIf(pFTP_CurrentDirectory = "", "/", pFTP_CurrentDirectory), pAutoDeleteOnGet:=pAutoDeleteOnGet)
    End Sub

    ''' <summary>
    ''' Every method reads and writes this one instance, including its BytesWritten, BytesRead and
    ''' LastErrorMessage, so each call's result is read from state that the next call overwrites.
    ''' </summary>
    Public cnFTP As FTPclient = New FTPclient()
    ''' <summary>
    ''' Filled from cnFTP.LastErrorMessage or an exception message after a failure, but seldom
    ''' cleared on success, so it can still hold an older error after a call that returned True.
    ''' </summary>
    Public LastErrorMessage As String
    Public Sub SetParams(ByVal pServer As String, ByVal pUserName As String, ByVal pPassword As String, Optional ByVal pPassiveMode As Boolean = True, Optional pUseSSL As Boolean = False, Optional ByVal pLocal_CurrentDirectory As String = "", Optional ByVal pFTP_CurrentDirectory As String = "/", Optional pAutoDeleteOnGet As Boolean = False)
        cnFTP.Hostname = pServer
        cnFTP.Username = pUserName
        cnFTP.Password = pPassword
        cnFTP.UsePassiveMode = pPassiveMode
        cnFTP.UseSSL = pUseSSL


        Me.Local_CurrentDirectory = pLocal_CurrentDirectory
        Me.FTP_CurrentDirectory = pFTP_CurrentDirectory
        Me.AutoDeleteOnGet = pAutoDeleteOnGet
    End Sub

    Private _Local_CurrentDirectory As String
    Public Property Local_CurrentDirectory As String
        Get
            Return _Local_CurrentDirectory
        End Get
        Set(value As String)
            _Local_CurrentDirectory = value
        End Set
    End Property
    ''' <summary>
    ''' The directory is stored on cnFTP, not here, so SetCurrentDirectory and the temporary
    ''' switches in FTPDelete and FTPListDirectory change what this returns.
    ''' </summary>
    Public Property FTP_CurrentDirectory As String
        Get
            Return cnFTP.CurrentDirectory
        End Get
        Set(value As String)
            cnFTP.CurrentDirectory = value
            ' A trailing slash is forced, for example "/in" is stored as "/in/".
            If Not cnFTP.CurrentDirectory.EndsWith("/") Then cnFTP.CurrentDirectory &= "/"
        End Set
    End Property

    ''' <summary>
    ''' Read by FTPGet after a successful download: the remote file is deleted unless the caller
    ''' passes DontDelete.
    ''' </summary>
    Private _AutoDeleteOnGet As Boolean = False
    Public Property AutoDeleteOnGet As Boolean
        Get
            Return _AutoDeleteOnGet
        End Get
        Set(value As Boolean)
            _AutoDeleteOnGet = value
        End Set
    End Property

    ''' <summary>
    ''' Only FTPGet's blocking path passes this to cnFTP.Download; the threaded download path
    ''' doesn't use it.
    ''' </summary>
    Private _AutoOverwrite As Boolean = True
    Public Property AutoOverwrite As Boolean
        Get
            Return _AutoOverwrite
        End Get
        Set(value As Boolean)
            _AutoOverwrite = value
        End Set
    End Property

    ''' <summary>
    ''' Called on the caller's thread with the bytes written so far and the local file length, about
    ''' every 100 ms during an upload and once more when it ends.
    ''' </summary>
    Public Delegate Sub dlgFTPNotify(pVal As Integer, pMax As Integer)

    ''' <summary>
    ''' The remote path is pRepDestination &amp; "/" &amp; name, so an empty pRepDestination gives
    ''' "/name". On the progress path a short transfer throws instead of returning False.
    ''' </summary>
    Public Function FTPSend(ByVal pFichier As String, Optional ByVal pRepDestination As String = "", Optional ByVal PB As ProgressBar = Nothing, Optional InitPB As Boolean = True, Optional ByVal pFichierDestination As String = "", Optional pUseRename As Boolean = False, Optional pNotifySub As dlgFTPNotify = Nothing) As Boolean
        Dim Fichier As String = pFichierDestination
        If Fichier = "" Then Fichier = pFichier
        ' The name keeps only the part after the last separator, so "C:\out\a.txt" gives "a.txt";
        ' a separator at index 0 is kept because the test is > 0.
        If Fichier.LastIndexOf("/") > 0 Then Fichier = Fichier.Substring(Fichier.LastIndexOf("/") + 1)
        If Fichier.LastIndexOf("\") > 0 Then Fichier = Fichier.Substring(Fichier.LastIndexOf("\") + 1)
        ' Any error while creating the directory is ignored, and the upload then goes on and
        ' reports its own result.
        Try
            If pRepDestination <> "" Then
                cnFTP.FtpCreateDirectory(pRepDestination)
            End If
        Catch ex As Exception
            'do nothing
        End Try

        Dim ProgressBarStartVal As Integer = 0


        If PB IsNot Nothing OrElse pNotifySub IsNot Nothing Then
            Dim fi As New FileInfo(pFichier)
            Dim MaxTailleFichier As Long = fi.Length
            If PB IsNot Nothing Then
                ' With Minimum 0 and a 5000-byte file the bar runs from 0 to 5000; with InitPB
                ' False the bar keeps its range and progress is added to its current value, so
                ' several files can share one bar.
                If InitPB AndAlso MaxTailleFichier > 0 Then
                    PB.Value = PB.Minimum
                    PB.Maximum = PB.Value + MaxTailleFichier
                End If
                ProgressBarStartVal = PB.Value
            End If


            ' The thread procedure takes no arguments, so source and destination must be set on
            ' cnFTP before the thread starts.
            cnFTP.Upload_FileSource = pFichier
            cnFTP.Upload_FileDestination = pRepDestination
            If pUseRename Then
                cnFTP.Upload_FileDestination &= "/" & Fichier & ".sndtmp"
            Else
                cnFTP.Upload_FileDestination &= "/" & Fichier
            End If

            Dim ThreadUpload As New Threading.Thread(AddressOf cnFTP.Upload_Thread)
            ThreadUpload.Start()

            ' DoEvents keeps the window responsive while the caller's thread waits for the worker
            ' thread.
            Do While ThreadUpload.IsAlive

                If PB IsNot Nothing Then PB.Value = Min(ProgressBarStartVal + cnFTP.BytesWritten, PB.Maximum)
                If pNotifySub IsNot Nothing Then pNotifySub(cnFTP.BytesWritten, MaxTailleFichier)
                Application.DoEvents()
                Threading.Thread.Sleep(100)
            Loop
            ' One last update after the thread ends shows the bytes counted after the final poll.
            If PB IsNot Nothing Then PB.Value = Min(ProgressBarStartVal + cnFTP.BytesWritten, PB.Maximum)
            If pNotifySub IsNot Nothing Then pNotifySub(cnFTP.BytesWritten, MaxTailleFichier)

            ' Nothing on this path catches the exception, so the caller gets it; for example 4096
            ' bytes sent of 5000 gives "(4096/5000)" in the message.
            If cnFTP.BytesWritten <> MaxTailleFichier Then
                Throw New Exception(("Le nombre d'octets envoyés est différent de la taille du fichier (" & cnFTP.BytesWritten.ToString & "/" & MaxTailleFichier.ToString & ")  LastError=") + cnFTP.LastErrorMessage)
            End If

            ' An existing file under the final name is deleted first, then the ".sndtmp" file held
            ' in Upload_FileDestination is renamed onto it.
            If pUseRename Then
                If cnFTP.FtpFileExists(pRepDestination & "/" & Fichier) Then
                    cnFTP.FtpDelete(pRepDestination & "/" & Fichier)
                End If
                If cnFTP.FtpRename(cnFTP.Upload_FileDestination, pRepDestination & "/" & Fichier, True) = False Then
                    LastErrorMessage = cnFTP.LastErrorMessage
                    Return False
                End If
            End If

            ' An upload that sent every byte can still return False if the client recorded an
            ' error message.
            If cnFTP.LastErrorMessage = "" Then
                Return True
            Else
                LastErrorMessage = cnFTP.LastErrorMessage
                Return False
            End If
        Else
            ' Without progress reporting the same temporary-name steps run with the blocking
            ' Upload; the rename only happens when the upload succeeded.
            If pUseRename Then
                Dim FtpTransfertOK As Boolean = cnFTP.Upload(pFichier, pRepDestination & "/" & Fichier & ".sndtmp")
                If FtpTransfertOK Then
                    If cnFTP.FtpFileExists(pRepDestination & "/" & Fichier) Then
                        cnFTP.FtpDelete(pRepDestination & "/" & Fichier)
                    End If
                    FtpTransfertOK = cnFTP.FtpRename(pRepDestination & "/" & Fichier & ".sndtmp", pRepDestination & "/" & Fichier, False)
                End If
                LastErrorMessage = cnFTP.LastErrorMessage
                Return FtpTransfertOK
            Else
                FTPSend = cnFTP.Upload(pFichier, pRepDestination & "/" & Fichier)
                LastErrorMessage = cnFTP.LastErrorMessage
            End If
        End If
    End Function

    ''' <summary>
    ''' Retry is lowered to 1 for this call only; Finally puts the old value back even when the call
    ''' throws.
    ''' </summary>
    Public Function FTPMkDir(ByVal pRep As String) As Boolean

        Dim OldRetry As Integer = cnFTP.Retry
        cnFTP.Retry = 1
        Try
            Return cnFTP.FtpCreateDirectory(pRep)
        Finally
            cnFTP.Retry = OldRetry
        End Try

    End Function

    ''' <summary>
    ''' Only the progress path of FTPGet sets this field, and it keeps the last thread after that
    ''' thread ends; KillCurrentDownloadThread aborts it, after which FTPGet's polling loop ends and
    ''' its usual checks decide the result.
    ''' </summary>
    Private _CurrentDownloadThread As Thread
    Public Sub KillCurrentDownloadThread(Optional pStateInfo As Object = Nothing)
        If _CurrentDownloadThread IsNot Nothing Then
            If pStateInfo Is Nothing Then
                _CurrentDownloadThread.Abort()
            Else
                _CurrentDownloadThread.Abort(pStateInfo)
            End If
        End If

    End Sub
    ''' <summary>
    ''' True only while FTPGet's progress loop is waiting on the download thread.
    ''' </summary>
    Private _Downloading As Boolean = False
    Public ReadOnly Property Downloading As Boolean
        Get
            Return _Downloading
        End Get
    End Property
    ''' <summary>
    ''' The whole body sits in Try, so any exception, including the byte-count check, turns into
    ''' False with its message in LastErrorMessage.
    ''' </summary>
    Public Function FTPGet(ByVal pFileName As String, Optional ByVal pRepDestination As String = "", Optional ByVal pFichierDestination As String = "", Optional ByVal PB As ProgressBar = Nothing, Optional InitPB As Boolean = True, Optional DontDelete As Boolean = False, Optional pUseRename As Boolean = False) As Boolean

        Try
            Dim ProgressBarStartVal As Integer = 0
            Dim FileName As String = pFileName
            Dim Fichier As String = pFichierDestination
            If Fichier = "" Then Fichier = pFileName


            Dim Repertoire As String = pRepDestination
            If Repertoire = "" Then Repertoire = Local_CurrentDirectory
            ' A local folder such as "C:\in" becomes "C:\in\" before the file name is appended.
            If Not Repertoire.EndsWith("\") AndAlso Not Repertoire.EndsWith("/") Then Repertoire &= IO.Path.DirectorySeparatorChar

            ' With no destination name, "/out/a.txt" is saved as Repertoire & "a.txt".
            If Fichier.LastIndexOf("/") > 0 Then Fichier = Fichier.Substring(Fichier.LastIndexOf("/") + 1)
            If Fichier.LastIndexOf("\") > 0 Then Fichier = Fichier.Substring(Fichier.LastIndexOf("\") + 1)

            ' The remote file is moved to name.dwntmp before the transfer; each later exit deletes
            ' it or renames it back.
            If pUseRename Then
                FileName = pFileName & ".dwntmp"
                cnFTP.FtpRename(pFileName, FileName, False)
            End If


            ' The size is read from the server before the transfer and is used for the bar range
            ' and the byte check on the progress path.
            Dim MaxTailleFichier As Long = cnFTP.GetFileSize(FileName, False)
            If PB IsNot Nothing Then
                If InitPB AndAlso MaxTailleFichier > 0 Then
                    PB.Value = PB.Minimum
                    PB.Maximum = PB.Value + MaxTailleFichier
                End If
                ProgressBarStartVal = PB.Value
                cnFTP.Download_FileSource = FileName
                cnFTP.Download_FileDestination = Repertoire & Fichier

                ' The thread is kept in a field so that KillCurrentDownloadThread can abort it
                ' during the polling loop.
                _CurrentDownloadThread = New Thread(AddressOf cnFTP.Download_Thread)
                _CurrentDownloadThread.Start()
                _Downloading = True
                Do While _CurrentDownloadThread.IsAlive
                    PB.Value = Min(ProgressBarStartVal + cnFTP.BytesRead, PB.Maximum)
                    Application.DoEvents()
                    Thread.Sleep(50)
                Loop
                _Downloading = False

                PB.Value = Min(ProgressBarStartVal + cnFTP.BytesRead, PB.Maximum)


                ' The exception is caught below, which restores the original remote name in rename
                ' mode.
                If cnFTP.BytesRead <> MaxTailleFichier Then
                    Throw New Exception(("Le nombre d'octets reçus est différent de la taille du fichier (" & cnFTP.BytesRead.ToString & "/" & MaxTailleFichier.ToString & ")  LastError=") + cnFTP.LastErrorMessage)
                End If

                If cnFTP.LastErrorMessage = "" Then
                    ' On success the remote file is either deleted under its current name, the
                    ' temporary one in rename mode, or renamed back.
                    If _AutoDeleteOnGet AndAlso Not DontDelete Then
                        cnFTP.FtpDelete(FileName)
                    ElseIf pUseRename Then
                        cnFTP.FtpRename(FileName, pFileName, False)
                    End If

                    Return True
                Else
                    LastErrorMessage = cnFTP.LastErrorMessage
                    If pUseRename Then cnFTP.FtpRename(FileName, pFileName, False)
                    Return False
                End If
            Else
                ' The blocking path passes AutoOverwrite and clears LastErrorMessage on success.
                If cnFTP.Download(FileName, Repertoire & Fichier, AutoOverwrite) Then
                    LastErrorMessage = ""
                    If _AutoDeleteOnGet AndAlso Not DontDelete Then
                        cnFTP.FtpDelete(FileName)
                    ElseIf pUseRename Then
                        cnFTP.FtpRename(FileName, pFileName, False)
                    End If
                    Return True
                Else
                    LastErrorMessage = cnFTP.LastErrorMessage
                    If pUseRename Then cnFTP.FtpRename(FileName, pFileName, False)
                    Return False
                End If
            End If

        Catch ex As Exception
            LastErrorMessage = ex.Message
            ' The remote file takes back its name so that a later try finds it.
            If pUseRename Then cnFTP.FtpRename(pFileName & ".dwntmp", pFileName, False)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Unlike the FTP_CurrentDirectory setter, no trailing slash is added here.
    ''' </summary>
    Public Sub SetCurrentDirectory(ByVal pRepertoire As String)

        cnFTP.CurrentDirectory = pRepertoire
    End Sub

    ''' <summary>
    ''' A missing file is recognised by "(550)", the FTP reply code for an unavailable file, in the
    ''' exception message; with ZeroIfNotExist False, or any other error, the exception is rethrown
    ''' unchanged.
    ''' </summary>
    Public Function FTPGetFileSize(ByVal FileName As String, Optional ZeroIfNotExist As Boolean = True) As Long
        Try
            Return cnFTP.GetFileSize(FileName, False)
        Catch ex As Exception
            If ZeroIfNotExist AndAlso ex.Message.Contains("(550)") Then Return 0
            Throw
        End Try
    End Function


    Public Function FTPGetFileDateTime(ByVal FileName As String) As Date
        Return cnFTP.GetFileDateTime(FileName)
    End Function

    Public Function FTPFileExist(ByVal FileName As String) As Boolean
        Return cnFTP.FtpFileExists(FileName)
    End Function

    ''' <summary>
    ''' With a folder given, the current directory is switched for the delete and then set back to
    ''' its earlier value.
    ''' </summary>
    Public Function FTPDelete(ByVal pFichier As String, Optional ByVal pRepertoire As String = "") As Boolean

        If pRepertoire = "" Then
            Return cnFTP.FtpDelete(pFichier)
        Else
            Dim CurDir As String = cnFTP.CurrentDirectory
            cnFTP.CurrentDirectory = pRepertoire
            FTPDelete = cnFTP.FtpDelete(pFichier)
            cnFTP.CurrentDirectory = CurDir
        End If
    End Function

    ''' <summary>
    ''' The listing is read from cnFTP.ListDirectory_Result after the thread ends; on the
    ''' dedicated-thread path the caller's thread pumps messages while it waits.
    ''' </summary>
    Public Function FTPListDirectory(Optional ByVal pRepertoire As String = "", Optional pUseDedicatedThread As Boolean = True) As List(Of String)
        Dim CurDir As String = cnFTP.CurrentDirectory
        If pRepertoire <> "" Then cnFTP.CurrentDirectory = pRepertoire
        If pUseDedicatedThread Then
            Dim ThreadListDirectory = New Threading.Thread(AddressOf cnFTP.ListDirectory_Thread)
            ThreadListDirectory.Start()

            Do While ThreadListDirectory.IsAlive
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            Loop
        Else
            cnFTP.ListDirectory_Thread()
        End If

        ' The earlier directory is put back before the result is returned, so a listing in another
        ' folder leaves later relative paths unchanged.
        cnFTP.CurrentDirectory = CurDir
        LastErrorMessage = cnFTP.LastErrorMessage
        Return cnFTP.ListDirectory_Result
    End Function

    ''' <summary>
    ''' Passes straight through to cnFTP.Retry; FTPMkDir overrides it for the length of its own
    ''' call.
    ''' </summary>
    Public Property AutoRetry As Integer
        Get
            Return cnFTP.Retry
        End Get
        Set(value As Integer)
            cnFTP.Retry = value
        End Set
    End Property


End Class
