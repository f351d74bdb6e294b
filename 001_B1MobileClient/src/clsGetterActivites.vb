Public Class clsGetterActivites
    Inherits clsDefaultGetter

    Private PBGlobale As ProgressBar
    Private PBEtape As ProgressBar

    Public Sub New()
        MyBase.New("ACTIVITES")
    End Sub

    Protected Overrides Function DoIntegreData(Optional pPrgBarGlobale As ProgressBar = Nothing, Optional pPrgBarEtape As ProgressBar = Nothing, Optional lInfos As TextBox = Nothing) As Boolean
        Dim ATables() As String = {"OCLG", "OCLT", "OCLS", "OCLO", "OSLP"}
        Dim ATablesPK() As String = {"ClgCode", "Code", "Code", "Code", "SlpCode"}

        Dim lRes As Boolean = IntegreAutoTables(ATables, ATablesPK, Nothing, pPrgBarGlobale, pPrgBarEtape, Nothing)

        If lRes Then
            ' Unlike documents, activities mark local rows by ClgCode of 1000000 or more. Such a
            ' row is removed when a lower ClgCode shares its U_IXVINOR_B1M_DATES.
            ExecuteQuery("DELETE FROM OCLG WHERE ClgCode>=1000000 AND U_IXVINOR_B1M_DATES IN (SELECT U_IXVINOR_B1M_DATES FROM OCLG WHERE ClgCode<1000000)")
        End If

        Return lRes
    End Function

End Class
