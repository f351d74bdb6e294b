''' <summary>
''' Integrates the ARTICLES data into OITM, ITT1 and ProchainesDispos through IntegreAutoTables,
''' with each table paired by position to its key columns and composite keys comma-separated. Only
''' ProchainesDispos has a sync entry, naming itself by ItemCode, and the result is returned
''' unchanged.
''' </summary>
Public Class clsGetterArticle
    Inherits clsDefaultGetter

    Private PBGlobale As ProgressBar
    Private PBEtape As ProgressBar

    Public Sub New()
        MyBase.New("ARTICLES")
    End Sub

    Protected Overrides Function DoIntegreData(Optional pPrgBarGlobale As ProgressBar = Nothing, Optional pPrgBarEtape As ProgressBar = Nothing, Optional lInfos As TextBox = Nothing) As Boolean
        Dim ATables() As String = {"OITM", "ITT1", "ProchainesDispos"}
        Dim ATablesPK() As String = {"ItemCode", "Father,ChildNum", "ItemCode,ShipDate"}
        Dim ATablesSync() As String = {"", "", "ProchainesDispos:ItemCode"}

        Return IntegreAutoTables(ATables, ATablesPK, ATablesSync, pPrgBarGlobale, pPrgBarEtape, Nothing)
    End Function

End Class
