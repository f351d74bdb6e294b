Public Class frmInfosClientComptoir

    Public DocAppelant As Form

    Private Sub bValider_Click(sender As Object, e As EventArgs) Handles bValider.Click
        ' Fin de la saisie modale : la fenêtre est masquée sans être libérée, l'appelant lit encore
        ' les champs saisis.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmInfosClientComptoir_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetFont(Me, FontStyle.Regular)
        SetFont(Me.Label7, FontStyle.Bold)
    End Sub
End Class
