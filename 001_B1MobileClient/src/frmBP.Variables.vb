' Holds the form's state: an edit flag, read-only and active-client flags, and preset values for
' the graph. The constructor runs InitializeComponent first because the later steps use controls
' such as CaGraphPanel. It then restores the window size and position, applies SetReadOnlyToAuth
' and hooks CaGraph_Paint to the panel's Paint event. SetModifiee acts only when the flag actually
' changes, switching bFermer's caption between the update and OK resource strings.
Partial Public Class frmBP
    Inherits System.Windows.Forms.Form

#Region "Variables de classe"
    Private Modifiee As Boolean = False
    Public IsReadOnly As Boolean = False
    Public bTab_Contacts_IsReadOnly As Boolean = False
    Public bTab_Adresses_IsReadOnly As Boolean = False

    Public ClientActif As Boolean = True
    Protected BigBlackPen As New System.Drawing.Pen(Color.Black, 4)

#Region "Graph CA"
    Private dGraph_PONm1D As Double = 4000
    Private dGraph_PONm1 As Double = 4635
    Private dGraph_PON As Double = 3422

    Private dateGraph_EndLastYear As Date = Date.MinValue
    Private dateGraph_Today As Date = DateTime.Now
    Private strGraph_EndLastYear As Object = String.Empty
    Private bGraph_Inited As Boolean = False
#End Region
#End Region
    Public Sub New()
        MyBase.New()

        'Cet appel de procédure est obligatoire pour le Concepteur Windows Form.
        InitializeComponent()

        ObsaTix.Objets.WinFormLoadSizePos(Me, "", False)
        SetReadOnlyToAuth()

        AddHandler CaGraphPanel.Paint, AddressOf Me.CaGraph_Paint
    End Sub
    Public Sub SetModifiee(Optional ByVal pVal As Boolean = True)
        If Modifiee <> pVal Then
            Modifiee = pVal
            If pVal Then
                bFermer.Text = B1MTranslate.Resources.Resources.strMiseAJour
            Else
                bFermer.Text = B1MTranslate.Resources.Resources.strOk
            End If
        End If
    End Sub

End Class
