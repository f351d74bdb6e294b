Public Class clsSynchroFromExtern

    Public Shared Sub DoSynchro(ByVal pLogin As String, Optional ByVal pProgressBarEtape As Windows.Forms.ProgressBar = Nothing)
        Dim OldUser As String
        OldUser = B1MLogin
        ' The steps below run as pLogin; the previous login is restored afterwards, even when a
        ' step fails.
        B1MLogin = pLogin
        Try
            GetACK()

            ScanDownloadAndRunDataUpdate()
            SendDatas(pProgressBarEtape, False)
        Finally
            B1MLogin = OldUser
        End Try
    End Sub
End Class
