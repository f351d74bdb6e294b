''' <summary>
''' Modal prompt whose shared ShowInput fills in the title, message and default text, shows the form
''' and reads the box back. The button handlers set DialogResult, and ShowInput tests it to choose
''' between the typed text and an empty string.
''' </summary>
Public Class frmInputBox

    ''' <summary>Pose la question et renvoie la réponse saisie ; "" si l'utilisateur annule ou ferme.</summary>
    Public Shared Function ShowInput(pMessage As String, Optional pTitre As String = "", Optional pDefaut As String = "") As String
        Using frm As New frmInputBox
            frm.Text = pTitre
            frm.lMessage.Text = pMessage
            frm.tReponse.Text = pDefaut
            If frm.ShowDialog() <> DialogResult.OK Then Return ""
            Return frm.tReponse.Text
        End Using
    End Function

        Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

        Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Runs on every activation, so the text box gets focus again whenever the dialog comes back to
    ''' the front.
    ''' </summary>
    Private Sub frmInputBox_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        tReponse.Focus()
    End Sub
End Class
