' Fills the delivery list view with the Livrabilite rows for the current card code, and sends a
' delivery request for that card code to the server. Loading adds one row per record, with DocNum
' as the first column and further sub-items read from the fields named by each column's Tag. The
' request button needs a WAN connection, writes an encrypted file holding the card code to TEMP,
' uploads it by FTP, and notifies the server only when the upload succeeds.
Imports ObsaTix
Imports ObsaTix.Objets

Partial Public Class frmBP
    Inherits System.Windows.Forms.Form

#Region "Livrabilite"
    Private Sub LoadLivrabilite()
        '-------------------------------------------------------------------------------------------
        '   Charge la livrabilite
        '-------------------------------------------------------------------------------------------
        Dim RS As New ADODB.Recordset
        Dim SQL, s As String
        Dim l As ListViewItem
        Dim c As ColumnHeader

        LVLivra.Items.Clear()
        Try
            ' Single quotes in the card code are doubled so they cannot end the SQL string literal
            ' early.
            SQL = "SELECT * FROM Livrabilite WHERE CardCode='" & Replace(strCardCode, "'", "''") & "'"
            RS.Open(SQL, ADOcn) 'Charge RS

            Do While Not RS.EOF
                l = LVLivra.Items.Add(GetStr(RS.Fields("DocNum").Value, False))
                For Each c In LVLivra.Columns
                    ' DocNum already fills the row's first column, so it is skipped here along
                    ' with untagged columns.
                    If c.Tag <> "" AndAlso c.Tag <> "DocNum" Then
                        Try
                            s = GetStr(RS.Fields(c.Tag).Value, False)
                            If s = "" Then
                                l.SubItems.Add(s)
                            Else
                                l.SubItems.Add(RS.Fields(c.Tag).Value)
                            End If
                        Catch ex As Exception
                            'Champs inconnu
                        End Try
                    End If
                Next

                RS.MoveNext()
            Loop
        Catch ex As Exception
            AddLog("Erreur en chargeant Livrabilite:" & ex.ToString, 0)
        End Try
        ' The recordset is closed only if Open succeeded, since a failed Open leaves it closed.
        If RS.State = ADODB.ObjectStateEnum.adStateOpen Then RS.Close()
        '-------------------------------------------------------------------------------------------
    End Sub
#End Region

#Region "Demande de livraison"
    Private Sub bDemandeLivr_Click(sender As Object, e As EventArgs) Handles bDemandeLivr.Click
        Dim err As String = ""

        If IsWANConnected(err, False) = False Then
            frmMessageBoxOO.ShowMsg("La connexion internet doit être active.", 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.erreur)
            Exit Sub
        End If

        Try
            ' The HK value is added to the key only when HKACK is true.
            Dim pwd As String = CStr(IIf(HKACK, HK, ""))
            ' The file name depends only on the card code, so repeated requests for one customer
            ' reuse the same name.
            Dim FicName As String = SHA1("livrabilite:" & strCardCode, False)
            FileWrite(TEMP & FicName, StrCrypt(strCardCode, "CLE_CHIFFREMENT_A_DEFINIR" & B1MLogin & pwd), False, False, Nothing)

            If FTP.FTPSend(TEMP & FicName, FTPDirSend & "/" & FTPDirSendLivrabilite, Nothing, True, "", True, Nothing) = True Then
                'Send notif
                SendServerNotif()
                frmMessageBoxOO.ShowMsg("La livrabilité a été demandée au serveur.", 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.information)
            Else
                frmMessageBoxOO.ShowMsg("L'envoi de la demande de livrabilité a échoué.", 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.information)
            End If
        Catch ex As Exception
            ' An exception here shows an error, while a failed upload above is shown as
            ' information.
            frmMessageBoxOO.ShowMsg("L'envoi de la demande de livrabilité a échoué.", 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.erreur)
        End Try
    End Sub
#End Region

End Class
