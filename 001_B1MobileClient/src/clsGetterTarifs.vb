''' <summary>
''' Integrates the TARIFS data into OPLN by ListNum, OSPG by CardCode, ObjType and ObjKey, and ITM1
''' by ItemCode and PriceList, with no sync list. The IntegreAutoTables result is returned directly.
''' </summary>
Public Class clsGetterTarifs
    Inherits clsDefaultGetter

    Private PBGlobale As ProgressBar
    Private PBEtape As ProgressBar

    Public Sub New()
        MyBase.New("TARIFS")
    End Sub

    Protected Overrides Function DoIntegreData(Optional pPrgBarGlobale As ProgressBar = Nothing, Optional pPrgBarEtape As ProgressBar = Nothing, Optional lInfos As TextBox = Nothing) As Boolean
        Dim ATables() As String = {"OPLN", "OSPG", "ITM1"}
        Dim ATablesPK() As String = {"ListNum", "CardCode,ObjType,ObjKey", "ItemCode,PriceList"}

        Return IntegreAutoTables(ATables, ATablesPK, Nothing, pPrgBarGlobale, pPrgBarEtape, Nothing)
    End Function

End Class
