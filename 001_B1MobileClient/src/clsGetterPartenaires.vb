''' <summary>
''' Integrates the PARTENAIRES data into OCRD, CRD1 and OCPR, each keyed on CardCode alone. The two
''' child tables pass OCRD:CardCode as their sync entry, and the IntegreAutoTables result is
''' returned with no further step.
''' </summary>
Public Class clsGetterPartenaires
    Inherits clsDefaultGetter

    Private PBGlobale As ProgressBar
    Private PBEtape As ProgressBar

    Public Sub New()
        MyBase.New("PARTENAIRES")
    End Sub

    Protected Overrides Function DoIntegreData(Optional pPrgBarGlobale As ProgressBar = Nothing, Optional pPrgBarEtape As ProgressBar = Nothing, Optional lInfos As TextBox = Nothing) As Boolean
        Dim ATables() As String = {"OCRD", "CRD1", "OCPR"}
        Dim ATablesPK() As String = {"CardCode", "CardCode", "CardCode"}
        Dim ATablesSync() As String = {"", "OCRD:CardCode", "OCRD:CardCode"}

        Return IntegreAutoTables(ATables, ATablesPK, ATablesSync, pPrgBarGlobale, pPrgBarEtape, Nothing)
    End Function

End Class
