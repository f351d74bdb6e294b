Imports ObsaTix
Imports ADODB

''' <summary>
''' Gère toute la partie de réception des données du serveur côté Client
''' </summary>
Module modGetter

    ''' <summary>
    ''' Applies the server's acknowledgements for orders, credit notes, transfers and partners. The
    ''' file exists only once the server holds HK, so reading it sets HKACK.
    ''' </summary>
    Public Sub GetACK(Optional ByVal PB As ProgressBar = Nothing)
        Dim HFic As String = SHA1("pour:" & B1MLogin & ":DATAS:ACK", False)
        Dim sLine As String = ""
        Dim ACKrow() As String
        Dim FileNb As Integer
        Dim RQ As String
        Dim RS As New ADODB.Recordset
        Dim DocEntry As Integer = -999
        Dim Tables As New Dictionary(Of String, String) From {{"C", "ORDR"}, {"A", "ORIN"}, {"T", "OWTR"}}

        If FTP.FTPGet(HFic, "", "", PB, True, True, False) Then
            FileNb = FreeFile()
            FileOpen(FileNb, TEMP & HFic, OpenMode.Input)
            While Not EOF(FileNb)
                ' Input stops at commas and quotes, so each encrypted line must contain
                ' neither to be read whole.
                Input(FileNb, sLine)
                sLine = StrDecrypt(sLine, "CLE_CHIFFREMENT_A_DEFINIR" & B1MLogin & HK, False).Trim()
                ' Fields are separated by '·'. Field 0 is the type: C for order, A for credit
                ' note, T for transfer, P for partner. Field 1 is the date key or CardCode, and
                ' field 2 is 'Ok' or a status text, stored as the document's status.
                ACKrow = sLine.Split("·"c)
                If Tables.ContainsKey(ACKrow(0)) Then
                    RS.Open("SELECT DocEntry FROM " & Tables(ACKrow(0)) & " WHERE U_IXVINOR_B1M_DATES='" & StrClean(ACKrow(1), False) & "'", ADOcn, CursorTypeEnum.adOpenUnspecified, LockTypeEnum.adLockUnspecified, CommandTypeEnum.adCmdUnspecified)
                    If RS.EOF = False Then
                        DocEntry = CInt(RS.Fields(0).Value)
                    Else
                        ' -999 marks a document not found locally, and the query below still
                        ' runs with it.
                        DocEntry = -999
                    End If
                    RS.Close()
                    RQ = "UPDATE " & Tables(ACKrow(0)) & " SET B1MStatut='" & StrClean(ACKrow(2), False) & "' WHERE DocEntry=" & DocEntry.ToString
                    ExecuteQuery(RQ)
                ElseIf ACKrow(0) = "P" Then
                    RQ = "UPDATE OCRD SET B1MStatut='"
                    If ACKrow(2) = "Ok" Then
                        ' Clearing the status to '' marks the partner as server data again.
                        RQ &= "'"
                    Else
                        RQ &= StrClean(ACKrow(2), False) & "'"
                    End If
                    RQ &= " WHERE CardCode='" & StrClean(ACKrow(1), False) & "'"
                    ExecuteQuery(RQ)
                End If
            End While
            FileClose(FileNb)
            HKACK = True
            LocalSaveSetting("B1MC", B1MLogin, "HKACK", True)
            ' The file is deleted only after every line is applied. If processing fails, it
            ' stays on the server and is processed again next time.
            FTP.FTPDelete(HFic, "")
            AddLog(B1MTranslate.Resources.Resources.strModGetter_GetACK, 4)
        End If
    End Sub

    ''' <summary>
    ''' Télécharge et intègre chaque type de données que le serveur a publié. Un type absent,
    ''' illisible ou en échec est journalisé sans arrêter les autres.
    ''' </summary>
    Public Sub ScanDownloadAndRunDataUpdate(Optional pPrgBarGlobale As ProgressBar = Nothing, Optional pPrgBarEtape As ProgressBar = Nothing)
        Dim Getters() As clsDefaultGetter = {New clsGetterPartenaires, New clsGetterArticle, New clsGetterTarifs, New clsGetterCommandes,
            New clsGetterAvoirsRetours, New clsGetterActivites, New clsGetterDemandesRetour, New clsGetterLivrabilite,
            New clsGetterSAV, New clsGetterStats, New clsGetterBPTabs}
        For Each G As clsDefaultGetter In Getters
            If SyncInterruptRequested Then Exit For
            Try
                If G.DownloadData(pPrgBarEtape) Then
                    G.DecryptDecompress()
                    G.IntegreData(pPrgBarGlobale, pPrgBarEtape)
                    AddLog("Synchro " & G.GetterType & " : intégré", 4)
                Else
                    AddLog("Synchro " & G.GetterType & " : rien à télécharger (" & G.LastErrorMessage & ")", 4)
                End If
            Catch ex As Exception
                AddLog("Synchro " & G.GetterType & " : ECHEC " & ex.Message, 2)
            End Try
        Next
    End Sub

End Module
