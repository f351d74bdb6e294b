''' <summary>
''' Couple code / libellé placé dans une liste déroulante : la liste affiche ToString, le code sert aux requêtes.
''' </summary>
Public Class Duplet

    Public Enum enTypeString
        ''' <summary>Affiche le libellé</summary>
        Value
        ''' <summary>Affiche le libellé (codes texte)</summary>
        [String]
        ''' <summary>Affiche "code : libellé"</summary>
        DeuxPoints
        ''' <summary>Affiche le libellé sans espaces autour</summary>
        Texte
    End Enum

    Public Property Code As Object
    Public Property Value As Object
    Public Property TypeString As enTypeString

    Public Sub New(ByVal pCode As Object, ByVal pValue As Object, Optional ByVal pTypeString As enTypeString = enTypeString.Value)
        Code = pCode
        Value = pValue
        TypeString = pTypeString
    End Sub

    Public Overrides Function ToString() As String
        Select Case TypeString
            Case enTypeString.DeuxPoints
                Return Objets.GetStr(Code) & " : " & Objets.GetStr(Value)
            Case enTypeString.Texte
                Return Objets.GetStr(Value, True)
            Case Else
                Return Objets.GetStr(Value)
        End Select
    End Function

    ''' <summary>Sélectionne dans la liste le Duplet dont le code vaut pCode ; aucune sélection s'il n'y en a pas.</summary>
    Public Shared Sub SelectCodeInCB(ByVal pCB As ComboBox, ByVal pCode As String)
        For i As Integer = 0 To pCB.Items.Count - 1
            Dim d = TryCast(pCB.Items(i), Duplet)
            If d IsNot Nothing AndAlso Objets.GetStr(d.Code) = Objets.GetStr(pCode) Then
                pCB.SelectedIndex = i
                Exit Sub
            End If
        Next
        pCB.SelectedIndex = -1
    End Sub

    ''' <summary>Code du Duplet sélectionné, pour une requête SQL ; "NULL" si rien n'est sélectionné.</summary>
    Public Shared Function SelectedCodeInCB(ByVal pCB As ComboBox) As String
        Dim d = TryCast(pCB.SelectedItem, Duplet)
        If d Is Nothing OrElse Objets.GetStr(d.Code) = "" Then Return "NULL"
        Return Objets.GetStr(d.Code)
    End Function

End Class
