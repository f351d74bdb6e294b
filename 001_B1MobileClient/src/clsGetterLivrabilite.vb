''' <summary>
''' Integrates the downloaded Livrabilite table as one step with no key or parent. The path is
''' chosen only by whether the local table already has rows, and that step's result is returned.
''' </summary>
Public Class clsGetterLivrabilite
    Inherits clsDefaultGetter

    Sub New()
        MyBase.New("LIVRABILITE")
    End Sub

    Private PBGlobale As ProgressBar
    Private PBEtape As ProgressBar

    Protected Overrides Function DoIntegreData(Optional pPrgBarGlobale As ProgressBar = Nothing,
                                               Optional pPrgBarEtape As ProgressBar = Nothing,
                                               Optional lInfos As TextBox = Nothing) As Boolean
        Dim Tables() As String = {"Livrabilite"}
        Dim KeyFields() As String = {""}
        Return IntegreAutoTables(Tables, KeyFields, Nothing, pPrgBarGlobale, pPrgBarEtape, Nothing)
    End Function
End Class
