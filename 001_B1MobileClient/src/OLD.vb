' Synchronises a local database with a server over FTP for the user in B1MLogin, using lock files
' named by SHA1 hashes of "pour:" and "de:" strings to keep the client's get and send phases apart
' from the server's work. Each Send* lock method waits briefly for the opposing locks, then
' uploads this client's own lock; the matching Remove* method deletes it. oldGetDatas takes the
' get lock, downloads a schema, a data file and optionally an image archive, rebuilds the local
' tables while keeping partner rows with pending changes, reports the sync date through
' SendDateSync_old and releases the lock. GetACK_old applies the server's per-document
' acknowledgements under the same lock. Files are decoded with a key made of a fixed prefix, the
' login and, when the HKACK setting is on, HK.
Option Explicit On
#Region "Imports"

Imports System.Data.SqlClient
Imports System.IO
Imports ADODB
Imports ObsaTix.ADOTools
Imports System.Data
Imports System.Data.OleDb
Imports IXVINOR_GZip.IXVINOR_GZip
Imports System.Security.Cryptography
Imports ObsaTix.Objets
#End Region

Public Class OLD
    Public FTPRetry As Integer = 2

#Region "Verrouillage serveur"
    ''' <summary>
    ''' Waits for the server's send locks (the one for all users, then the one for this login), then
    ''' publishes this login's get lock. A lock that is still there after the wait raises an
    ''' ApplicationException, so callers must treat that as "retry later".
    ''' </summary>
    Public Sub SendLockGet()
        Dim HFicLock As String
        Dim ii As Integer = 0
        ' The root listing is taken once and only decides whether a wait is needed at all; the
        ' loops below poll FTPFileExist so they notice when the lock disappears.
        Dim FilesInRoot = FTP.FTPListDirectory("", True)
        HFicLock = SHA1("pour:tous:LOCKSEND", False)
        If FilesInRoot.Contains(HFicLock) Then
            ' ii is never reset, so both waits share one budget. The loop stops once ii reaches 6,
            ' after six one-second sleeps. For example, if the global lock takes 3 seconds to
            ' clear, the per-login wait gets only the remaining 3 tries before the exception.
            While FTP.FTPFileExist(HFicLock) AndAlso ii <= 5
                Application.DoEvents()
                ii += 1
                System.Threading.Thread.Sleep(1000)
            End While
            If ii > 5 Then
                Throw New ApplicationException("Le serveur est actuellement en train de mettre les données à jour ; veuillez réessayer dans quelques minutes.")
            End If
        End If
        Application.DoEvents()
        HFicLock = SHA1("pour:" & B1MLogin & ":LOCKSEND", False)
        If FilesInRoot.Contains(HFicLock) Then
            While FTP.FTPFileExist(HFicLock) AndAlso ii <= 5
                Application.DoEvents()
                ii += 1
                System.Threading.Thread.Sleep(1000)
            End While
            If ii > 5 Then
                Throw New ApplicationException("Le serveur est actuellement en train de mettre les données à jour ; veuillez réessayer dans quelques minutes.")
            End If
        End If
        Application.DoEvents()
        ' The own lock is written and uploaded only if it is not already in the root listing, so a
        ' lock left by an earlier run is reused rather than sent again.
        HFicLock = SHA1("de:" & B1MLogin & ":LOCKGET", False)
        If FilesInRoot.Contains(HFicLock) = False Then
            FileWrite(HFicLock, "", False, False, Nothing)
            FTP.FTPSend(HFicLock, "", Nothing, True, "", False, Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Deletes this login's get lock. It runs on both the success and the error paths of
    ''' oldGetDatas and GetACK_old, even when SendLockGet threw before uploading the lock.
    ''' </summary>
    Public Sub RemoveLockGet()
        Dim HFic As String = SHA1("de:" & B1MLogin & ":LOCKGET", False)
        FTP.FTPDelete(HFic, "")
    End Sub

    ''' <summary>
    ''' Mirror of SendLockGet for the send phase: waits on the server's LOCKGET files, then posts
    ''' "de:&lt;login&gt;:LOCKSEND". It does not call Application.DoEvents, so the UI thread stays
    ''' blocked for up to the same six seconds.
    ''' </summary>
    Public Sub SendLockSend()
        Dim HFicLock As String
        Dim ii As Integer = 0
        Dim FilesInRoot = FTP.FTPListDirectory("", True)
        HFicLock = SHA1("pour:tous:LOCKGET", False)
        If FilesInRoot.Contains(HFicLock) Then
            While FTP.FTPFileExist(HFicLock) AndAlso ii <= 5
                ii += 1
                System.Threading.Thread.Sleep(1000)
            End While
            If ii > 5 Then
                Throw New ApplicationException("Le serveur est actuellement en train de mettre des données à jour ; veuillez réessayer dans quelques minutes.")
            End If
        End If
        HFicLock = SHA1("pour:" & B1MLogin & ":LOCKGET", False)
        If FilesInRoot.Contains(HFicLock) Then
            While FTP.FTPFileExist(HFicLock) AndAlso ii <= 5
                ii += 1
                System.Threading.Thread.Sleep(1000)
            End While
            If ii > 5 Then
                Throw New ApplicationException("Le serveur est actuellement en train de mettre des données à jour ; veuillez réessayer dans quelques minutes.")
            End If
        End If
        HFicLock = SHA1("de:" & B1MLogin & ":LOCKSEND", False)
        If FilesInRoot.Contains(HFicLock) = False Then
            FileWrite(HFicLock, "", False, False, Nothing)
            FTP.FTPSend(HFicLock, "", Nothing, True, "", False, Nothing)
        End If
    End Sub

    Public Sub RemoveLockSend()
        Dim HFic As String = SHA1("de:" & B1MLogin & ":LOCKSEND", False)
        FTP.FTPDelete(HFic, "")
    End Sub
#End Region

#Region "Récupération des données (Inclus SendAck)"
    ''' <summary>
    ''' Full download and rebuild. The order is: lock, server settings, model database, progress
    ''' sizing, schema, data, table rebuild, images, sync-date report, unlock. Any exception is
    ''' logged, unlocks and is rethrown. With a Nothing PB or lInfos the progress and status updates
    ''' are skipped.
    ''' </summary>
    Public Sub oldGetDatas(Optional ByVal SaufImages As Boolean = False, Optional ByVal PB As ProgressBar = Nothing, Optional ByVal InitPB As Boolean = True, Optional ByVal lInfos As Label = Nothing)
        Dim HFic As String = SHA1("pour:" & B1MLogin & ":DATAS", False)
        Dim HFicXSD As String = SHA1("pour:" & B1MLogin & ":DATAS:XSD", False)
        Dim HFicImg As String = SHA1("pour:" & B1MLogin & ":IMG", False)
        Dim DS As New DataSet
        Dim RS As New ADODB.Recordset
        Try

            If lInfos IsNot Nothing Then
                lInfos.Text = "Verrouillage des données..."
                Application.DoEvents()
            End If
            SendLockGet()

            If lInfos IsNot Nothing Then
                lInfos.Text = "Récupération du paramétrage du serveur..."
                Application.DoEvents()
            End If
            GetServerSettings(False)
            ' HKACK is reread here because GetServerSettings runs just before; it decides whether
            ' HK becomes part of the decryption key for every file below.
            HKACK = LocalGetSetting("B1MC", B1MLogin, "HKACK", False)

            If lInfos IsNot Nothing Then
                lInfos.Text = "Mise à jour de la base de données modèle..."
                Application.DoEvents()
            End If
            GetNewDB()

            FTPError = ""

            Dim DataTemp() As Byte
            Dim SomeKey As String
            If HKACK Then SomeKey = HK Else SomeKey = ""

            If lInfos IsNot Nothing Then
                lInfos.Text = "Préparation de la récupération des données..."
                Application.DoEvents()
            End If

            If InitPB AndAlso PB IsNot Nothing Then
                PB.SuspendLayout()
                PB.Value = PB.Minimum
                ' The bar's range is the byte total of the files to download, on the assumption
                ' that FTPGet advances PB by bytes received. For example, a 1,000-byte schema and
                ' 50,000-byte data file on a bar starting at 0 give a maximum of 51,000.
                PB.Maximum = CInt(PB.Minimum + (FTP.FTPGetFileSize(HFic, True) + FTP.FTPGetFileSize(HFicXSD, True)))
                ' SaufImages leaves the images out of the progress total and of the download below.
                If SaufImages = False Then PB.Maximum += FTP.FTPGetFileSize(HFicImg, True)
                PB.ResumeLayout()
                Application.DoEvents()
            End If

            'Récupération de la structure de la tbl DESCRIPT
            If lInfos IsNot Nothing Then
                lInfos.Text = "Récupération du descriptif des données..."
                Application.DoEvents()
            End If
            If FTP.FTPGet(HFicXSD, "", "", PB, False, False, False) Then
                Try
                    ' The schema is decoded as UTF-16 (Encoding.Unicode) but the data below as
                    ' UTF-8, so the two files are expected in those encodings. A schema that fails
                    ' to load is ignored and ReadXml then infers the structure from the data.
                    DataTemp = System.Text.Encoding.Unicode.GetBytes(GzFileToStr(TEMP & HFicXSD, "<key-prefix>" & B1MLogin & SomeKey))
                    DS.ReadXmlSchema(New MemoryStream(DataTemp))
                Catch ex As Exception
                    'Il ne faut pas tuer le processus si ce fichier ne genne pas ; il sera recréé 
                End Try
            End If


            If lInfos IsNot Nothing Then
                lInfos.Text = "Récupération des données..."
                Application.DoEvents()
            End If
            If FTP.FTPGet(HFic, "", "", PB, False, False, False) Then

                If lInfos IsNot Nothing Then
                    lInfos.Text = "Décryptage et décompression des données..."
                    Application.DoEvents()
                End If
                DataTemp = System.Text.Encoding.UTF8.GetBytes(GzFileToStr(TEMP & HFic, "<key-prefix>" & B1MLogin & SomeKey))
                DS.ReadXml(New MemoryStream(DataTemp))

                If lInfos IsNot Nothing Then
                    lInfos.Text = "Intégration des données..."
                    Application.DoEvents()
                End If

                ST("Start")
                Try
                    ' SELECT INTO creates its target table, so a copy left over from an
                    ' interrupted run would make it fail. Such a copy may hold the only version of
                    ' unsent partner changes, so it is put back before it is dropped, and kept if
                    ' that fails. Errors are swallowed because the table usually does not exist.
                    Try : ExecuteQuery("DELETE FROM OCRD WHERE CardCode IN (SELECT CardCode FROM svgOCRD)") : ExecuteQuery("INSERT INTO OCRD SELECT * FROM svgOCRD") : ExecuteQuery("DROP TABLE svgOCRD")
                    Catch ex As Exception : End Try

                    Try : ExecuteQuery("DELETE FROM CRD1 WHERE CardCode IN (SELECT CardCode FROM svgCRD1)") : ExecuteQuery("INSERT INTO CRD1 SELECT * FROM svgCRD1") : ExecuteQuery("DROP TABLE svgCRD1")
                    Catch ex As Exception : End Try

                    Try : ExecuteQuery("DELETE FROM OCPR WHERE CardCode IN (SELECT CardCode FROM svgOCPR)") : ExecuteQuery("INSERT INTO OCPR SELECT * FROM svgOCPR") : ExecuteQuery("DROP TABLE svgOCPR")
                    Catch ex As Exception : End Try

                    'effacement des anciennes "*new"
                    Try : ExecuteQuery("DROP TABLE OITMnew")
                    Catch ex As Exception : End Try

                    Try : ExecuteQuery("DROP TABLE ORDRnew")
                    Catch ex As Exception : End Try

                    Try : ExecuteQuery("DROP TABLE RDR1new")
                    Catch ex As Exception : End Try

                    Try : ExecuteQuery("DROP TABLE RDR10new")
                    Catch ex As Exception : End Try

                    Try : ExecuteQuery("DROP TABLE ORINnew")
                    Catch ex As Exception : End Try

                    Try : ExecuteQuery("DROP TABLE RIN1new")
                    Catch ex As Exception : End Try

                    Try : ExecuteQuery("DROP TABLE RIN10new")
                    Catch ex As Exception : End Try

                Catch ex As Exception

                End Try
                ST("DROP")
                Application.DoEvents()

                'sauvegarde des mises à jour en cours
                VerifIndex("OCRD", "B1MStatut", "B1MStatut")
                ' Partners with a B1MStatut other than empty or 'Ok' carry local changes not yet
                ' confirmed by the server. They are copied aside, together with their CRD1 and
                ' OCPR rows, so the wholesale delete below does not lose them.
                ExecuteQuery("SELECT * INTO svgOCRD FROM OCRD WHERE B1MStatut<>'' AND B1MStatut<>'Ok'")
                ST("svgOCRD")
                VerifIndex("svgOCRD", "CardCode", "CardCode")
                ExecuteQuery("SELECT * INTO svgCRD1 FROM CRD1 WHERE CardCode IN (SELECT CardCode FROM svgOCRD)")
                VerifIndex("svgCRD1", "CardCode", "CardCode")
                ST("svgCRD1")
                VerifIndex("OCPR", "CardCode", "CardCode")
                ExecuteQuery("SELECT * INTO svgOCPR FROM OCPR WHERE CardCode IN (SELECT CardCode FROM svgOCRD)")
                VerifIndex("svgOCPR", "CardCode", "CardCode")
                ST("svgOCPR")

                'création des tables temporaires d'insertions
                ExecuteQuery("SELECT * INTO OITMnew FROM OITM WHERE 1=2")
                VerifIndex("OITMnew", "ItemCode", "ItemCode")
                ST("OITMnew")

                ExecuteQuery("SELECT * INTO ORDRnew FROM ORDR WHERE 1=2")

                ExecuteQuery("SELECT * INTO RDR1new FROM RDR1 WHERE 1=2")

                ExecuteQuery("SELECT * INTO RDR10new FROM RDR10 WHERE 1=2")

                ExecuteQuery("SELECT * INTO ORINnew FROM ORIN WHERE 1=2")

                ExecuteQuery("SELECT * INTO RIN1new FROM RIN1 WHERE 1=2")

                ExecuteQuery("SELECT * INTO RIN10new FROM RIN10 WHERE 1=2")

                ST("*new")
                Application.DoEvents()

                'Nettoyages préalables aux Inserts
                ExecuteQuery("DELETE FROM OCRD")
                ExecuteQuery("DELETE FROM CRD1")
                ExecuteQuery("DELETE FROM OCPR")
                ExecuteQuery("DELETE FROM OCLG")
                ExecuteQuery("DELETE FROM OCLT")
                ExecuteQuery("DELETE FROM OCLS")
                ExecuteQuery("DELETE FROM OCLO")
                ExecuteQuery("DELETE FROM OSLP")
                ExecuteQuery("DELETE FROM OSPG")
                ExecuteQuery("DELETE FROM ITM1")
                ExecuteQuery("DELETE FROM DernieresVentes")
                ExecuteQuery("DELETE FROM ProchainesDispos")
                ExecuteQuery("DELETE FROM OSCL")
                ExecuteQuery("DELETE FROM OSCT")
                ExecuteQuery("DELETE FROM OSHP")
                ExecuteQuery("DELETE FROM IXVINOR_B1M_ORIGINES")
                ExecuteQuery("DELETE FROM INFOS")
                ST("DELETES")
                Application.DoEvents()


                'Insert des données reçues
                DataSetToDB(DS, ADOcn, False, Nothing, Nothing)
                ST("DataSetToDB")

                'Nettoyages préalables aux restorations des mises à jour en cours
                ExecuteQuery("DELETE OCRD.* FROM OCRD INNER JOIN svgOCRD ON svgOCRD.CardCode=OCRD.CardCode")
                ExecuteQuery("DELETE CRD1.* FROM CRD1 INNER JOIN svgOCRD ON svgOCRD.CardCode=CRD1.CardCode")
                ExecuteQuery("DELETE OCPR.* FROM OCPR INNER JOIN svgOCRD ON svgOCRD.CardCode=OCPR.CardCode")
                ' Items present in OITMnew are replaced, and all other local items stay as they
                ' were.
                ExecuteQuery("DELETE OITM.* FROM OITM INNER JOIN OITMnew ON OITMnew.ItemCode=OITM.ItemCode")
                ST("DELETES2")
                Application.DoEvents()


                'Construction des tables pour Inserts, FK et CI
                VerifIndex("ORDR", "DocEntry", "DocEntry")
                VerifIndex("ORDR", "U_IXVINOR_B1M_DATES", "U_IXVINOR_B1M_DATES")
                ' OITM, ORDR and ORIN are not cleared above. A row is replaced only when it shares
                ' DocEntry, or the U_IXVINOR_B1M_DATES key, with a row in the matching *new table.
                ' This also drops a local pending document once the server copy arrives under the
                ' same date key.
                ExecuteQuery("DELETE FROM ORDR WHERE DocEntry IN (SELECT DocEntry FROM ORDRnew) OR U_IXVINOR_B1M_DATES IN (SELECT U_IXVINOR_B1M_DATES FROM ORDRnew)")
                Application.DoEvents()

                VerifIndex("RDR1", "DocEntry", "DocEntry")
                ' Removes order lines whose header is gone. The LEFT JOIN yields a NULL CardCode
                ' when no ORDR row has the line's DocEntry, which covers the headers deleted just
                ' above. The new lines are inserted after this cleanup.
                ExecuteQuery("DELETE RDR1.* FROM RDR1 LEFT JOIN ORDR ON ORDR.DocEntry=RDR1.DocEntry WHERE CardCode IS NULL")
                Application.DoEvents()

                VerifIndex("RDR10", "DocEntry", "DocEntry")
                ExecuteQuery("DELETE RDR10.* FROM RDR10 LEFT JOIN ORDR ON ORDR.DocEntry=RDR10.DocEntry WHERE CardCode IS NULL")
                ST("ORDR, RDR1, RDR10")
                Application.DoEvents()

                VerifIndex("ORIN", "DocEntry", "DocEntry")
                VerifIndex("ORIN", "U_IXVINOR_B1M_DATES", "U_IXVINOR_B1M_DATES")
                VerifIndex("ORINnew", "U_IXVINOR_B1M_DATES", "U_IXVINOR_B1M_DATES")
                ExecuteQuery("DELETE FROM ORIN WHERE DocEntry IN (SELECT DocEntry FROM ORINnew) OR U_IXVINOR_B1M_DATES IN (SELECT U_IXVINOR_B1M_DATES FROM ORINnew)")
                Application.DoEvents()

                VerifIndex("RIN1", "DocEntry", "DocEntry")
                ' Same orphan cleanup for credit-note lines, written with NOT IN instead of a LEFT
                ' JOIN.
                ExecuteQuery("DELETE FROM RIN1 WHERE DocEntry NOT IN (SELECT DocEntry FROM ORIN)")
                Application.DoEvents()

                VerifIndex("RIN10", "DocEntry", "DocEntry")
                ExecuteQuery("DELETE FROM RIN10 WHERE DocEntry NOT IN (SELECT DocEntry FROM ORIN)")
                Application.DoEvents()

                ST("ORIN, RIN1, RIN10")
                'Fin de la Construction des tables pour Inserts, FK et CI

                'Restoration des mises à jour en cours
                ExecuteQuery("INSERT INTO OCRD SELECT * FROM svgOCRD")
                ExecuteQuery("INSERT INTO CRD1 SELECT * FROM svgCRD1")
                ExecuteQuery("INSERT INTO OCPR SELECT * FROM svgOCPR")
                ST("INSERTS1")
                Application.DoEvents()

                'Mises à jour massives des données sures
                ExecuteQuery("INSERT INTO OITM SELECT * FROM OITMnew")
                ExecuteQuery("INSERT INTO ORDR SELECT * FROM ORDRnew")
                ExecuteQuery("INSERT INTO RDR1 SELECT * FROM RDR1new")
                ExecuteQuery("INSERT INTO RDR10 SELECT * FROM RDR10new")
                ExecuteQuery("INSERT INTO ORIN SELECT * FROM ORINnew")
                ExecuteQuery("INSERT INTO RIN1 SELECT * FROM RIN1new")
                ExecuteQuery("INSERT INTO RIN10 SELECT * FROM RIN10new")
                Application.DoEvents()
                ST("INSERTS2")

                ' Dropping the svg tables here means the recovery block at the start of the next
                ' run finds nothing to restore after a successful run.
                ExecuteQuery("DROP TABLE svgOCRD")
                ExecuteQuery("DROP TABLE svgCRD1")
                ExecuteQuery("DROP TABLE svgOCPR")

                'Suppressions des tables temporaires d'insertions
                ExecuteQuery("DROP TABLE OITMnew")
                ST("DROP TABLES")

            End If

            ' The image download runs even when the data file could not be fetched. The archive is
            ' unpacked into the images folder under AppPath with the same key as the data.
            If Not SaufImages AndAlso FTP.FTPGet(HFicImg, "", "", PB, False, False, False) Then
                If lInfos IsNot Nothing Then
                    lInfos.Text = "Téléchargement des images..."
                    Application.DoEvents()
                End If

                Dim MGGZImg As New IXVINOR_GZip.IXVINOR_GZipMultiFiles
                MGGZImg.ReadFromGz(TEMP & HFicImg, "<key-prefix>" & B1MLogin & SomeKey)
                MGGZImg.ExportAllFiles(AppPath + "images")
            End If

            If lInfos IsNot Nothing Then
                lInfos.Text = "Envoie de la notification de synchronisation réussie."
                Application.DoEvents()
            End If
            ' Reports the DateSync value now held in INFOS, which the delete and DataSetToDB steps
            ' above have just replaced.
            SendDateSync_old()

            If InitPB AndAlso PB IsNot Nothing Then
                PB.Value = PB.Maximum
            End If

            If lInfos IsNot Nothing Then
                lInfos.Text = "Déverrouillage..."
                Application.DoEvents()
            End If
            RemoveLockGet()

            If lInfos IsNot Nothing Then
                lInfos.Text = "Opération de récupération des données terminée."
                Application.DoEvents()
            End If
        Catch ex As Exception
            ' The message includes the last status text, which shows which step failed. The lock
            ' is released before rethrowing so the server is not left blocked by this client.
            Dim MsgErreur = "Une erreur s'est produite lors de la récupération ou l'intégration des données : " & vbCrLf & vbCrLf & ex.Message & ex.StackTrace
            If lInfos IsNot Nothing Then MsgErreur &= vbCrLf & vbCrLf & "lInfos.Text=" & lInfos.Text
            EventLog.WriteEntry("B1MC", MsgErreur, EventLogEntryType.Error)
            RemoveLockGet()
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Reads an acknowledgement file of encrypted lines. Each line, once decrypted, has the form
    ''' type·key·status. For C (ORDR) and A (ORIN) lines the key is matched on U_IXVINOR_B1M_DATES:
    ''' status 'Ok' deletes the document and its lines, and any other status is stored in B1MStatut.
    ''' For P lines the key is the OCRD CardCode.
    ''' </summary>
    Public Sub GetACK_old(Optional ByVal PB As ProgressBar = Nothing)
        Dim HFic As String = SHA1("pour:" & B1MLogin & ":DATAS:ACK", False)
        Dim sLine As String = ""
        Dim ACKrow() As String
        Dim good As Boolean
        Dim FileNb As Integer
        Dim RQ As String
        Dim RS As New ADODB.Recordset
        Dim DocEntry As Integer = -999

        SendLockGet()
        Try
            If FTP.FTPGet(HFic, "", "", PB, True, True, False) Then
                FileNb = FreeFile()
                FileOpen(FileNb, TEMP & HFic, OpenMode.Input)
                While Not EOF(FileNb)
                    Input(FileNb, sLine)
                    ' Each line is decrypted on its own, always with HK in the key, unlike the
                    ' data files where HK depends on HKACK.
                    sLine = StrDecrypt(sLine, "<key-prefix>" & B1MLogin & HK, False).Trim()
                    ACKrow = sLine.Split("·"c)
                    If ACKrow(0) = "C" Then
                        RS.Open("SELECT DocEntry FROM ORDR WHERE U_IXVINOR_B1M_DATES='" & StrClean(ACKrow(1), False) & "'", ADOcn, CursorTypeEnum.adOpenUnspecified, LockTypeEnum.adLockUnspecified, -1)
                        If RS.EOF = False Then
                            DocEntry = CInt(RS.Fields(0).Value)
                        Else
                            ' When no document has the given date key, DocEntry is set to -999 and
                            ' the DELETE or UPDATE statements run against that value. Without
                            ' this, the value from the previous line would be reused.
                            DocEntry = -999
                        End If
                        RS.Close()
                        If ACKrow(2) = "Ok" Then
                            RQ = "DELETE FROM ORDR WHERE DocEntry=" & DocEntry.ToString
                            ExecuteQuery(RQ)
                            RQ = "DELETE FROM RDR1 WHERE DocEntry=" & DocEntry.ToString
                            ExecuteQuery(RQ)
                            RQ = "DELETE FROM RDR10 WHERE DocEntry=" & DocEntry.ToString
                            ExecuteQuery(RQ)
                        Else
                            RQ = "UPDATE ORDR SET B1MStatut='" & StrClean(ACKrow(2), False) & "' WHERE DocEntry=" & DocEntry.ToString
                            ExecuteQuery(RQ)
                        End If
                    ElseIf ACKrow(0) = "A" Then
                        RS.Open("SELECT DocEntry FROM ORIN WHERE U_IXVINOR_B1M_DATES='" & StrClean(ACKrow(1), False) & "'", ADOcn, CursorTypeEnum.adOpenUnspecified, LockTypeEnum.adLockUnspecified, -1)
                        If RS.EOF = False Then
                            DocEntry = CInt(RS.Fields(0).Value)
                        Else
                            DocEntry = -999
                        End If
                        RS.Close()
                        If ACKrow(2) = "Ok" Then
                            RQ = "DELETE FROM ORIN WHERE DocEntry=" & DocEntry.ToString
                            ExecuteQuery(RQ)
                            RQ = "DELETE FROM RIN1 WHERE DocEntry=" & DocEntry.ToString
                            ExecuteQuery(RQ)
                            RQ = "DELETE FROM RIN10 WHERE DocEntry=" & DocEntry.ToString
                            ExecuteQuery(RQ)
                        Else
                            RQ = "UPDATE ORIN SET B1MStatut='" & StrClean(ACKrow(2), False) & "' WHERE DocEntry=" & DocEntry.ToString
                            ExecuteQuery(RQ)
                        End If
                    ElseIf ACKrow(0) = "P" Then
                        ' An 'Ok' partner acknowledgement sets B1MStatut to an empty string, which
                        ' drops the row out of the pending set that oldGetDatas preserves.
                        RQ = "UPDATE OCRD SET B1MStatut='"
                        If ACKrow(2) = "Ok" Then
                            RQ &= "'"
                        Else
                            RQ &= StrClean(ACKrow(2), False) & "'"
                        End If
                        RQ &= " WHERE CardCode='" & StrClean(ACKrow(1), False) & "'"
                        ExecuteQuery(RQ)
                    End If
                End While
                FileClose(FileNb)
                ' The file is deleted from the server only after every line has been applied, so a
                ' failure partway through leaves it there for the next attempt.
                FTP.FTPDelete(HFic, "")
            End If
            RemoveLockGet()
        Catch ex As Exception
            ' FileNb is still 0 if the failure happened before FreeFile, so nothing is closed in
            ' that case.
            If FileNb > 0 Then FileClose(FileNb)
            RemoveLockGet()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Uploads the first DateSync value from INFOS, encrypted with the same key rule as
    ''' oldGetDatas, under the "de:&lt;login&gt;:LASTSYNC" hash name. If INFOS is empty, nothing is
    ''' sent.
    ''' </summary>
    Public Sub SendDateSync_old()
        Dim sFileDest As String
        Dim RS As New ADODB.Recordset
        Dim SomeKey As String = ""

        HKACK = LocalGetSetting("B1MC", B1MLogin, "HKACK", False)
        If HKACK Then SomeKey = HK
        sFileDest = SHA1("de:" & B1MLogin & ":LASTSYNC", False)
        RS.Open("SELECT DateSync FROM INFOS", ADOcn, CursorTypeEnum.adOpenUnspecified, LockTypeEnum.adLockUnspecified, -1)
        If RS.EOF = False Then
            FileWrite(TEMP & sFileDest, StrCrypt(CStr(RS.Fields("DateSync").Value), "<key-prefix>" & B1MLogin & SomeKey), False, False, Nothing)
            FTP.FTPSend(TEMP & sFileDest, "", Nothing, True, "", False, Nothing)
        End If
        RS.Close()
    End Sub

#End Region


End Class
