''' <summary>
''' Integrates the COMMANDES data into ORDR and its line tables RDR1 and RDR10, keyed by DocEntry
''' and, for lines, also by LineNum or LineSeq. Both line tables pass ORDR:DocEntry as their sync
''' entry. The cleanup of DocNum -1 rows runs only when IntegreAutoTables succeeds, and either way
''' its result is what the method returns.
''' </summary>
Public Class clsGetterCommandes
    Inherits clsDefaultGetter

    Private PBGlobale As ProgressBar
    Private PBEtape As ProgressBar

    Public Sub New()
        MyBase.New("COMMANDES")
    End Sub

    Protected Overrides Function DoIntegreData(Optional pPrgBarGlobale As ProgressBar = Nothing, Optional pPrgBarEtape As ProgressBar = Nothing, Optional lInfos As TextBox = Nothing) As Boolean
        Dim ATables() As String = {"ORDR", "RDR1", "RDR10"}
        Dim ATablesPK() As String = {"DocEntry", "DocEntry,LineNum", "DocEntry,LineSeq"}
        Dim ATablesSync() As String = {"", "ORDR:DocEntry", "ORDR:DocEntry"}

        Dim lRes As Boolean = IntegreAutoTables(ATables, ATablesPK, ATablesSync, pPrgBarGlobale, pPrgBarEtape, Nothing)
        If lRes Then
            ' Drafts have DocNum -1 and are dropped once a numbered order shares their
            ' U_IXVINOR_B1M_DATES. The line tables go first because they find drafts through ORDR.
            ExecuteQuery("DELETE FROM RDR1 WHERE DocEntry IN (SELECT DocEntry FROM ORDR WHERE DocNum=-1 AND U_IXVINOR_B1M_DATES IN (SELECT U_IXVINOR_B1M_DATES FROM ORDR WHERE DocNum<>-1))")
            ExecuteQuery("DELETE FROM RDR10 WHERE DocEntry IN (SELECT DocEntry FROM ORDR WHERE DocNum=-1 AND U_IXVINOR_B1M_DATES IN (SELECT U_IXVINOR_B1M_DATES FROM ORDR WHERE DocNum<>-1))")
            ExecuteQuery("DELETE FROM ORDR WHERE DocNum=-1 AND U_IXVINOR_B1M_DATES IN (SELECT U_IXVINOR_B1M_DATES FROM ORDR WHERE DocNum<>-1)")
        End If

        Return lRes
    End Function

End Class
