''' <summary>
''' Integrates the AVOIRS data into the header tables ORIN and OWTR and their line tables RIN1,
''' RIN10 and WTR1, each keyed by position in ATablesPK, with no sync entries. Only after a
''' successful integration, rows with DocNum -1 are removed from ORIN and OWTR when a numbered row
''' in the same table shares their U_IXVINOR_B1M_DATES. Line tables are cleared before their header
''' because they find the rows to drop through it; deleting the header first would leave those lines
''' behind.
''' </summary>
Public Class clsGetterAvoirsRetours
    Inherits clsDefaultGetter

    Private PBGlobale As ProgressBar
    Private PBEtape As ProgressBar

    Public Sub New()
        MyBase.New("AVOIRS")
    End Sub

    Protected Overrides Function DoIntegreData(Optional pPrgBarGlobale As ProgressBar = Nothing, Optional pPrgBarEtape As ProgressBar = Nothing, Optional lInfos As TextBox = Nothing) As Boolean
        Dim ATables() As String = {"ORIN", "RIN1", "RIN10", "OWTR", "WTR1"}
        Dim ATablesPK() As String = {"DocEntry", "DocEntry,LineNum", "DocEntry,LineSeq", "DocEntry", "DocEntry,LineNum"}

        Dim lRes As Boolean = IntegreAutoTables(ATables, ATablesPK, Nothing, pPrgBarGlobale, pPrgBarEtape, Nothing)

        If lRes Then
            ExecuteQuery("DELETE FROM RIN1 WHERE DocEntry IN (SELECT DocEntry FROM ORIN WHERE DocNum=-1 AND U_IXVINOR_B1M_DATES IN (SELECT U_IXVINOR_B1M_DATES FROM ORIN WHERE DocNum<>-1))")
            ExecuteQuery("DELETE FROM RIN10 WHERE DocEntry IN (SELECT DocEntry FROM ORIN WHERE DocNum=-1 AND U_IXVINOR_B1M_DATES IN (SELECT U_IXVINOR_B1M_DATES FROM ORIN WHERE DocNum<>-1))")
            ExecuteQuery("DELETE FROM ORIN WHERE DocNum=-1 AND U_IXVINOR_B1M_DATES IN (SELECT U_IXVINOR_B1M_DATES FROM ORIN WHERE DocNum<>-1)")

            ExecuteQuery("DELETE FROM WTR1 WHERE DocEntry IN (SELECT DocEntry FROM OWTR WHERE DocNum=-1 AND U_IXVINOR_B1M_DATES IN (SELECT U_IXVINOR_B1M_DATES FROM OWTR WHERE DocNum<>-1))")
            ExecuteQuery("DELETE FROM OWTR WHERE DocNum=-1 AND U_IXVINOR_B1M_DATES IN (SELECT U_IXVINOR_B1M_DATES FROM OWTR WHERE DocNum<>-1)")
        End If

        Return lRes
    End Function

End Class
