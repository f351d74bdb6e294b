Public Class frmInfosClientComptoir

    Public DocAppelant As Form

    Private Sub bValider_Click(sender As Object, e As EventArgs) Handles bValider.Click
        ' Hidden rather than closed, so the caller can still read the entered fields.
        Me.Hide()
    End Sub

    Private Sub frmInfosClientComptoir_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetFont(Me, FontStyle.Regular)
        SetFont(Me.Label7, FontStyle.Bold)
    End Sub
End Class
