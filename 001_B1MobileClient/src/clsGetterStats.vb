''' <summary>
''' Loads four statistics tables. First it adds to DS three tables holding each client table's
''' distinct CardCode values, which serve as parents for the key CardCode or "CardCode,FirmName".
''' StatsInfos goes in without a key. The three arrays are matched by index and must stay aligned,
''' and the distinct tables must exist before IntegreAutoTables reads them.
''' </summary>
Public Class clsGetterStats
    Inherits clsDefaultGetter

    Sub New()
        MyBase.New("STATS")
    End Sub

    Private PBGlobale As ProgressBar
    Private PBEtape As ProgressBar

    Protected Overrides Function DoIntegreData(Optional pPrgBarGlobale As ProgressBar = Nothing,
                                               Optional pPrgBarEtape As ProgressBar = Nothing,
                                               Optional lInfos As TextBox = Nothing) As Boolean
        Dim Tables() As String = {"StatsInfos", "StatsClient", "StatsClientMarques", "StatsClientMarquesReprises"}
        Dim KeyFields() As String = {"", "CardCode", "CardCode,FirmName", "CardCode,FirmName"}
        Dim ParentTables() As String = {"", "DistinctStatsClient:CardCode", "DistinctStatsClientMarques:CardCode", "DistinctStatsClientMarquesReprises:CardCode"}

        DS.Tables.Add(DS.Tables("StatsClient").DefaultView.ToTable("DistinctStatsClient", True, "CardCode"))
        DS.Tables.Add(DS.Tables("StatsClientMarques").DefaultView.ToTable("DistinctStatsClientMarques", True, "CardCode"))
        DS.Tables.Add(DS.Tables("StatsClientMarquesReprises").DefaultView.ToTable("DistinctStatsClientMarquesReprises", True, "CardCode"))
        Return IntegreAutoTables(Tables, KeyFields, ParentTables, pPrgBarGlobale, pPrgBarEtape, Nothing)
    End Function
End Class
