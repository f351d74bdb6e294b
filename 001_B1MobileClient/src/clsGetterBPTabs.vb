' Rebuilds the tables named in the MG2S_B1M_BPTAB registry from the matching DataTables in DS,
' skipping INFOS, then passes all names, registry first, to IntegreAutoTables.
Imports ObsaTix
Imports System.Windows.Forms
Public Class clsGetterBPTabs
    Inherits clsDefaultGetter
    Private PBGlobale As ProgressBar
    Private PBEtape As ProgressBar
    Sub New()
        MyBase.New("BPTABS")
    End Sub

    Protected Overrides Function DoIntegreData(Optional pPrgBarGlobale As ProgressBar = Nothing, Optional pPrgBarEtape As ProgressBar = Nothing, Optional lInfos As TextBox = Nothing) As Boolean
        ' Slot 0 is the registry itself, keyed by "TableName"; the listed tables get empty column
        ' names.
        Dim ltable_name() As String = New String() {"MG2S_B1M_BPTAB"}
        Dim lcol_name() As String = New String() {"TableName"}
        ' Stays 0 when DS lacks the registry, so the method returns True without integrating.
        Dim linsert As Integer = 0
        Dim lname As String
        Dim lDTTemp As DataTable
        If Not DS.Tables("MG2S_B1M_BPTAB") Is Nothing Then
            lDTTemp = DS.Tables("MG2S_B1M_BPTAB")
            linsert += 1
            Try
                ExecuteQuery(ADOTools.BuildCreateTableSQLFromDataTable(lDTTemp, "MG2S_B1M_BPTAB", True))
            Catch ex As Exception

            End Try
            For Each lDRTemp As DataRow In lDTTemp.Rows
                lname = lDRTemp("TableName")
                If lname <> "INFOS" Then
                    linsert += 1
                    ' The arrays grow by one per name; two listed tables give linsert 3 and three
                    ' slots.
                    ReDim Preserve ltable_name(linsert - 1)
                    ltable_name(linsert - 1) = lname
                    ReDim Preserve lcol_name(linsert - 1)
                    lcol_name(linsert - 1) = ""

                    Try
                        ' Doubling "]" keeps a name like a]b inside the brackets; a failed drop,
                        ' such as for a missing table, is ignored.
                        ExecuteQuery("DROP TABLE [" & Replace(lname, "]", "]]") & "]")
                    Catch ex As Exception

                    End Try
                    ' Unlike the drop, a failure here is not caught.
                    ExecuteQuery(ADOTools.BuildCreateTableSQLFromDataTable(DS.Tables(lname), lname, True))
                End If
            Next
        End If
        If linsert > 0 Then
            Return IntegreAutoTables(ltable_name, lcol_name, Nothing, pPrgBarGlobale, pPrgBarEtape, Nothing)
        Else
            Return True
        End If
    End Function

End Class
