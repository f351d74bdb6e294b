Public Class clsGetterAvoirs
   Inherits clsDefaultGetter

   Private PBGlobale As ProgressBar
   Private PBEtape As ProgressBar

   Public Sub New()
      MyBase.New("AVOIRS")
   End Sub

   Protected Overrides Function DoIntegreData(Optional ByVal pPrgBarGlobale As ProgressBar = Nothing, Optional ByVal pPrgBarEtape As ProgressBar = Nothing, Optional ByVal lInfos As TextBox = Nothing) As Boolean
      Dim lTables() As String = {"ORIN", "RIN1", "RIN10"}
      ' Each key list pairs by index with lTables.
      Dim lKeys() As String = {"DocEntry", "DocEntry,LineNum", "DocEntry,LineSeq"}
      Dim Satus As Boolean

      Satus = IntegreAutoTables(lTables, lKeys, pPrgBarGlobale, pPrgBarEtape, Nothing)

      If Satus Then
         ' Lines and line notes are deleted first because their subqueries read ORIN; removing the
         ' headers first would orphan them. A draft (DocNum -1) goes once a numbered note shares
         ' its U_IXVINOR_B1M_DATES.
         ADOcn.Execute("DELETE FROM RIN1 WHERE DocEntry IN (SELECT DocEntry FROM ORIN WHERE DocNum=-1 AND U_IXVINOR_B1M_DATES IN (SELECT U_IXVINOR_B1M_DATES FROM ORIN WHERE DocNum<>-1))")
         ADOcn.Execute("DELETE FROM RIN10 WHERE DocEntry IN (SELECT DocEntry FROM ORIN WHERE DocNum=-1 AND U_IXVINOR_B1M_DATES IN (SELECT U_IXVINOR_B1M_DATES FROM ORIN WHERE DocNum<>-1))")
         ADOcn.Execute("DELETE FROM ORIN WHERE DocNum=-1 AND U_IXVINOR_B1M_DATES IN (SELECT U_IXVINOR_B1M_DATES FROM ORIN WHERE DocNum<>-1)")
      End If

      Return Satus
   End Function
End Class
