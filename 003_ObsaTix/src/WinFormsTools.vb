''' <summary>
''' Outils pour les contrôles WinForms : suspension du dessin sans appel propre à Windows
''' (SuspendLayout/ResumeLayout et un indicateur de dessin suspendu par contrôle).
''' </summary>
Public Class WinFormsTools
    Private Shared DessinSuspendu As New List(Of Control)

    ''' <summary>
    ''' Suspend la mise en page et le dessin du contrôle jusqu'à ResumeDrawing
    ''' </summary>
    Public Shared Sub SuspendDrawing(ByVal pControl As Control)
        If DessinSuspendu.Contains(pControl) Then Exit Sub
        DessinSuspendu.Add(pControl)
        pControl.SuspendLayout()
    End Sub

    ''' <summary>
    ''' Reprend la mise en page et redessine le contrôle (sans effet s'il n'était pas suspendu)
    ''' </summary>
    Public Shared Sub ResumeDrawing(ByVal pControl As Control)
        If Not DessinSuspendu.Remove(pControl) Then Exit Sub
        pControl.ResumeLayout(True)
        pControl.Refresh()
    End Sub
End Class
