Public Class clsSynchroFromExtern

    Public Shared Sub DoSynchro(ByVal pLogin As String, Optional ByVal pProgressBarEtape As Windows.Forms.ProgressBar = Nothing)
        Dim OldUser As String
        OldUser = B1MLogin
        ' The steps below run as pLogin; the previous login is restored afterwards.
        B1MLogin = pLogin

        GetACK()

        ScanDownloadAndRunDataUpdate()
        SendDatas(pProgressBarEtape, False)

        B1MLogin = OldUser
    End Sub
End Class
