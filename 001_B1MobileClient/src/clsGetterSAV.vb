''' <summary>
''' Integrates the SAV data into OSCL keyed by callID and OSCT keyed by callTypeID. It passes
''' Nothing for the sync list and returns the IntegreAutoTables result with no cleanup afterwards.
''' </summary>
Public Class clsGetterSAV
    Inherits clsDefaultGetter

    Private PBGlobale As ProgressBar
    Private PBEtape As ProgressBar

    Public Sub New()
        MyBase.New("SAV")
    End Sub

    Protected Overrides Function DoIntegreData(Optional pPrgBarGlobale As ProgressBar = Nothing, Optional pPrgBarEtape As ProgressBar = Nothing, Optional lInfos As TextBox = Nothing) As Boolean
        Dim ATables() As String = {"OSCL", "OSCT"}
        Dim ATablesPK() As String = {"callID", "callTypeID"}

        Return IntegreAutoTables(ATables, ATablesPK, Nothing, pPrgBarGlobale, pPrgBarEtape, Nothing)
    End Function

End Class
