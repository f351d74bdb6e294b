' Builds the smartphone's outgoing batch and pushes it to the server by FTP. SendDatas reads
' pending orders, returns, transfers, business partners and activities, with their lines and QCM
' answers, into one DataSet, and adds the inventory when asked. It gzips the DataSet's XML and
' schema with a key built from the login and HK, uploads both, and then calls SendServerNotif so
' the server knows a batch is waiting. SendHK uploads the encrypted HK first while the local HKACK
' setting is false. Record statuses move to 'Envoyé' only after every upload has succeeded, and
' then the master form's lists are reloaded.
Imports ObsaTix
Imports IXVINOR_GZip

''' <summary>
''' Gère toute la partie d'envoi des données vers la DB côté Client (Smartphone)
''' </summary>
Module modSender
    ''' <summary>
    ''' Overwrites an empty notification file in TEMP and uploads it, so only its arrival carries
    ''' meaning. On failure it logs FTP.LastErrorMessage and returns False, which SendDatas treats
    ''' as a failed batch.
    ''' </summary>
    Public Function SendServerNotif() As Boolean
        AddLog("SendNotif : Start", 4)
        My.Computer.FileSystem.WriteAllText(TEMP + NomFicNotif, "", False)
        If FTP.FTPSend(TEMP + NomFicNotif, FTPDirNotif, Nothing, True, "", False, Nothing) = False Then
            AddLog("ECHEC: L'envoi du fichier " + NomFicNotif + " a échoué : " + FTP.LastErrorMessage, False)
            Return False
        End If
        AddLog("SendNotif : Done", 4)
        Return True
    End Function
    ''' <summary>
    ''' Envoie la HK au serveur
    ''' </summary>
    Public Sub SendHK()
        ' The file name is a SHA1 of the login plus ":HK", so each user always gets the same name,
        ' and the HK is encrypted with a key tied to that login. SendServerNotif runs after the
        ' upload.
        Dim tmpFic As String = SHA1("de:" + B1MLogin + ":HK", False)
        FileWrite(tmpFic, StrCrypt(HK, "CLE_CHIFFREMENT_A_DEFINIR" + B1MLogin), False, False, Nothing)
        FTP.FTPSend(tmpFic, FTPDirSend, Nothing, True, "", True, Nothing)
        SendServerNotif()
    End Sub
    ''' <summary>
    ''' Envoi les données vers le serveur
    ''' </summary>
    Public Sub SendDatas(Optional ByVal pPrgBar As ProgressBar = Nothing, Optional ByVal pReSend As Boolean = False)
        Dim strSQL As String
        Dim rs As New ADODB.Recordset
        Dim sdMobile As New DataSet
        Dim adp As New RecordsetAdapter
        Dim NomZipData As String
        Dim NomZipSchema As String
        Dim StrPassWord As String = ""
        Dim wSQLConditions As String = ""
        Dim EnvoiOk As Boolean = False
        Try
            ' StrPassWord receives HK only once the server has acknowledged it through HKACK.
            ' Otherwise HK is uploaded first and the batch key is built without it.
            HKACK = LocalGetSetting("B1MC", B1MLogin, "HKACK", False)
            If HKACK Then
                StrPassWord = HK
            Else
                SendHK()
            End If
            ' Both names are SHA1 hashes of the login with fixed suffixes, so they are the same
            ' for every batch of one user.
            NomZipData = SHA1("de:" + B1MLogin + ":DATAS", False)
            NomZipSchema = SHA1("de:" + B1MLogin + ":DATAS:XSD", False)
            ' A resend picks only records already marked 'Envoyé'. A normal send picks every
            ' non-empty status except 'Ok', so 'Nouveau', 'Modifié' and also 'Envoyé' records go
            ' out.
            If pReSend Then
                wSQLConditions = " B1MStatut='Envoyé' "
            Else
                wSQLConditions = " B1MStatut<>'Ok' "
            End If
            ' Each line table is selected through a subquery on its header with the same
            ' condition, so lines travel with their headers. Fill closes rs after each table so
            ' the same Recordset can be reopened.
            strSQL = "SELECT * FROM ORDR WHERE B1MStatut<>'' AND " + wSQLConditions + " AND Transmettre='O'"
            rs.Open(strSQL, ADOcn)
            adp.Fill(sdMobile, rs, "ORDR")
            strSQL = "SELECT * FROM RDR1" +
                " WHERE DocEntry IN (SELECT DocEntry FROM ORDR WHERE B1MStatut<>'' AND " + wSQLConditions + " AND Transmettre='O')"
            rs.Open(strSQL, ADOcn)
            adp.Fill(sdMobile, rs, "RDR1")

            strSQL = "SELECT * FROM RDR10" +
                " WHERE DocEntry IN (SELECT DocEntry FROM ORDR WHERE B1MStatut<>'' AND " + wSQLConditions + " AND Transmettre='O')"
            rs.Open(strSQL, ADOcn)
            adp.Fill(sdMobile, rs, "RDR10")


            strSQL = "SELECT * FROM ORIN WHERE B1MStatut<>'' AND " + wSQLConditions + " AND Transmettre<>'N'"
            rs.Open(strSQL, ADOcn)
            adp.Fill(sdMobile, rs, "ORIN")
            strSQL = "SELECT * FROM RIN1" +
                " WHERE DocEntry IN (SELECT DocEntry FROM ORIN WHERE B1MStatut<>'' AND " + wSQLConditions + " AND Transmettre='O')"
            rs.Open(strSQL, ADOcn)
            adp.Fill(sdMobile, rs, "RIN1")

            strSQL = "SELECT * FROM RIN10" +
                   " WHERE DocEntry IN (SELECT DocEntry FROM ORIN WHERE B1MStatut<>'' AND " + wSQLConditions + " AND Transmettre='O')"
            rs.Open(strSQL, ADOcn)
            adp.Fill(sdMobile, rs, "RIN10")
            strSQL = "SELECT * FROM OWTR WHERE B1MStatut<>'' AND " + wSQLConditions + " AND Transmettre<>'N'"
            rs.Open(strSQL, ADOcn)
            adp.Fill(sdMobile, rs, "OWTR")
            strSQL = "SELECT * FROM WTR1" +
                    " WHERE DocEntry IN (SELECT DocEntry FROM OWTR WHERE B1MStatut<>'' AND " + wSQLConditions + " AND Transmettre='O')"
            rs.Open(strSQL, ADOcn)
            adp.Fill(sdMobile, rs, "WTR1")

            ' Business partners have no Transmettre filter, and their addresses (CRD1) and
            ' contacts (OCPR) follow by CardCode.
            strSQL = "SELECT * FROM OCRD WHERE B1MStatut<>'' AND " + wSQLConditions + ""
            rs.Open(strSQL, ADOcn)
            adp.Fill(sdMobile, rs, "OCRD")
            strSQL = "SELECT * FROM CRD1" +
                    " WHERE CardCode IN (SELECT CardCode FROM OCRD WHERE B1MStatut<>'' AND " + wSQLConditions + ")"
            rs.Open(strSQL, ADOcn)
            adp.Fill(sdMobile, rs, "CRD1")
            strSQL = "SELECT * FROM OCPR" +
          " WHERE CardCode IN (SELECT CardCode FROM OCRD WHERE B1MStatut<>'' AND " + wSQLConditions + ")"
            rs.Open(strSQL, ADOcn)
            adp.Fill(sdMobile, rs, "OCPR")

            ' Activities in 'Brouillon' are never sent, whatever wSQLConditions holds.
            strSQL = "SELECT * FROM OCLG WHERE B1MStatut<>'' AND B1MStatut<>'Brouillon' AND " + wSQLConditions + ""
            rs.Open(strSQL, ADOcn)
            adp.Fill(sdMobile, rs, "OCLG")


            ' Answers are taken for activities of the current sales rep, matched on SlpCode or
            ' U_SlpCode, where ClgCode is at least 1000000 or the status is not 'Ok'. For example,
            ' a SlpCode of 12 gives "T2.SlpCode=12 OR T2.U_SlpCode=12".
            strSQL = "SELECT T1.ClgCode,T1.LineNum,T1.Answer FROM (IXVINOR_B1M_QCM_ANSWERS T1" +
                " INNER JOIN OCLG T2 ON (T2.ClgCode=T1.ClgCode AND (T1.ClgCode>=1000000 OR T2.B1MStatut<>'Ok') AND (T2.SlpCode=" + CLng(SlpCode).ToString() + " OR T2.U_SlpCode=" + CLng(SlpCode).ToString() + ")))"
            rs.Open(strSQL, ADOcn)
            adp.Fill(sdMobile, rs, "IXVINOR_B1M_QCM_ANSWERS")

            ' The flag is cleared as soon as the table is read, before any upload, so the
            ' inventory is included only in this batch; a failed send sets it again.
            If CBool(LocalGetSetting("B1MC", B1MLogin, "EnvoiInventaire", False)) = True Then
                strSQL = "SELECT * FROM Inventaire"
                rs.Open(strSQL, ADOcn)
                adp.Fill(sdMobile, rs, "Inventaire")
                LocalSaveSetting("B1MC", B1MLogin, "EnvoiInventaire", False)
            End If


            ' The sub returns without uploading only when ORDR, ORIN, OWTR, OCRD, the inventory
            ' and OCLG are all empty. Line tables and QCM answers alone never trigger a send.
            If sdMobile.Tables("ORDR").Rows.Count = 0 _
                    AndAlso sdMobile.Tables("ORIN").Rows.Count = 0 _
                    AndAlso sdMobile.Tables("OWTR").Rows.Count = 0 _
                    AndAlso sdMobile.Tables("OCRD").Rows.Count = 0 Then
                If sdMobile.Tables("Inventaire") Is Nothing OrElse sdMobile.Tables("Inventaire").Rows.Count = 0 Then
                    If sdMobile.Tables("OCLG").Rows.Count = 0 Then
                        Exit Sub
                    End If
                End If
            End If
            ' The data and schema files share this key.
            Dim tmpDataStr As String = "CLE_CHIFFREMENT_A_DEFINIR" + B1MLogin + StrPassWord
            StrToGzFile(sdMobile.GetXml, TEMP + NomZipData, tmpDataStr)
            Try ' On vérifie le fichier existe bien (pas de compression 0 octet !)
                ' If reading the file back throws, it is written and checked once more. A second
                ' failure goes to the outer Catch and then to the caller.
                GzFileToStr(TEMP + NomZipData, tmpDataStr)
            Catch ex As Exception
                StrToGzFile(sdMobile.GetXml, TEMP + NomZipData, tmpDataStr)
                GzFileToStr(TEMP + NomZipData, tmpDataStr)
            End Try
            StrToGzFile(sdMobile.GetXmlSchema, TEMP + NomZipSchema, tmpDataStr)

            If Not pPrgBar Is Nothing Then
                pPrgBar.Value = pPrgBar.Minimum
                ' The range is the sum of both compressed sizes so the bar fills once across the
                ' two uploads. For example, 30 and 2 give Maximum = Minimum + 32.
                pPrgBar.Maximum = pPrgBar.Minimum + FileSize(TEMP + NomZipData, True) + FileSize(TEMP + NomZipSchema, True)
                Application.DoEvents()
            End If
            ' The data goes before the schema, and the notification follows both. If one of them
            ' fails, the statuses stay as they are and the error reaches the caller.
            EnvoiOk = FTP.FTPSend(TEMP + NomZipData, FTPDirSend, pPrgBar, False, "", True, Nothing)
            Application.DoEvents()
            EnvoiOk = EnvoiOk AndAlso FTP.FTPSend(TEMP + NomZipSchema, FTPDirSend, pPrgBar, False, "", True, Nothing)
            Application.DoEvents()
            EnvoiOk = EnvoiOk AndAlso SendServerNotif()
            If Not EnvoiOk Then Throw New Exception("L'envoi des données au serveur a échoué : " & FTP.LastErrorMessage)
            ' This is reached only after both files and the notification went out. A resend leaves
            ' statuses alone. Headers move from 'Nouveau' with Transmettre='O', and partners and
            ' activities from 'Modifié'. Records sent with any other status keep it.
            If pReSend = False Then
                ExecuteQuery("UPDATE ORDR SET B1MStatut='Envoyé' WHERE B1MStatut='Nouveau' AND Transmettre='O'")
                ExecuteQuery("UPDATE ORIN SET B1MStatut='Envoyé' WHERE B1MStatut='Nouveau' AND Transmettre='O'")
                ExecuteQuery("UPDATE OWTR SET B1MStatut='Envoyé' WHERE B1MStatut='Nouveau' AND Transmettre='O'")
                ExecuteQuery("UPDATE OCRD SET B1MStatut='Envoyé' WHERE B1MStatut='Modifié'")
                ExecuteQuery("UPDATE OCLG SET B1MStatut='Envoyé' WHERE B1MStatut='Modifié'")
            End If
            ' frmMasterInstance must hold a frmMaster, otherwise CType throws after the data has
            ' already been sent.
            CType(frmMasterInstance, frmMaster).ReloadListeDocs()
            CType(frmMasterInstance, frmMaster).ReloadListeDemandesRetour()
            CType(frmMasterInstance, frmMaster).ReloadListeVisites()
        Catch ex As Exception
            ' The inventory flag is set again only when the inventory was read and the upload did
            ' not succeed. Errors after a successful send leave it cleared. The exception is
            ' rethrown unchanged.
            If Not EnvoiOk AndAlso sdMobile.Tables("Inventaire") IsNot Nothing Then LocalSaveSetting("B1MC", B1MLogin, "EnvoiInventaire", True)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Remplit un DataSet depuis un Recordset comme OleDbDataAdapter.Fill(DataSet, Recordset, String),
    ''' hors COM aussi, et ferme le Recordset.
    ''' </summary>
    Private Class RecordsetAdapter
        ''' <summary>
        ''' Converts the recordset into a DataTable named pTable and adds it to the DataSet, so the
        ''' name must not already exist there. Closing the recordset lets SendDatas reopen it with
        ''' the next query.
        ''' </summary>
        Public Sub Fill(pDS As DataSet, pRS As ADODB.Recordset, pTable As String)
            pDS.Tables.Add(ADOTools.RecordSetToDataTable(pRS, pTable))
            pRS.Close()
        End Sub
    End Class

End Module
