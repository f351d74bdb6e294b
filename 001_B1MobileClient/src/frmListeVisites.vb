' Lists visit records (OCLG rows joined to their business partner and contact type) belonging to
' the current sales employee and to any supervised or advised employees, filling an all-visits
' list and a this-week list from one query. LoadListe builds and runs the query, sorting by the
' SELECT position held in OrderBy and the direction in OrderByDesc. The column-click handler
' changes those two fields and reloads. Both lists share the double-click handler, which opens a
' visit, and the selection handler, which enables deletion; the delete button checks the selected
' row again before removing it and reloading.
Imports ObsaTix
Imports ObsaTix.Objets
Public Class frmListeVisites


    ''' <summary>
    ''' A 1-based position in the SELECT list, used directly in ORDER BY; it starts at 1 (ClgCode),
    ''' sorted descending.
    ''' </summary>
    Private OrderBy As Integer = 1
    Private OrderByDesc As Boolean = True
    Public Sub LoadListe()
        Dim sysDate As DateTime = Date.Now
        Dim weekday As Integer = sysDate.DayOfWeek

        ' For the week test, FinSemaine becomes the coming Sunday at 23:59:59 and DebutSemaine this
        ' week's Monday at 00:00. On a Wednesday (DayOfWeek 3), FinSemaine is 4 days ahead and
        ' DebutSemaine 2 days back.
        If weekday = 0 Then
            weekday = 7  ' convert Sunday from 0 to 7
        End If
        ' Sunday was turned into 7, so this gives the days left until Sunday: Sunday gives 0 and
        ' Monday gives 6.
        weekday = 7 - weekday

        Dim FinSemaine As DateTime = DateAdd(DateInterval.Day, weekday, sysDate)
        FinSemaine = New DateTime(FinSemaine.Year, FinSemaine.Month, FinSemaine.Day, 23, 59, 59)

        weekday = sysDate.DayOfWeek

        If weekday = 0 Then
            weekday = 7  ' convert Sunday from 0 to 7
        End If
        ' With Sunday as 7, Sunday gives -6 days back, so the week runs from Monday to Sunday.
        weekday = 1 - weekday
        Dim DebutSemaine As DateTime = DateAdd(DateInterval.Day, weekday, sysDate)
        DebutSemaine = New DateTime(DebutSemaine.Year, DebutSemaine.Month, DebutSemaine.Day, 0, 0, 0)

        Dim rs As ADODB.Recordset = New ADODB.Recordset
        Try

            Dim sSQL = "SELECT T1.ClgCode, T1.CardCode, T5.CardName, T1.Recontact as [Date], " _
                & " IIF(IsNull(T2.Name),'',T2.Name) as strCntctType, T1.Details, T1.U_IXVINOR_NbPieces, T1.U_IXVINOR_ProcRapp, T1.U_IXVINOR_ProcVisite, T1.B1MStatut "
            sSQL += "FROM ((((OCLG T1 "
            sSQL += "LEFT JOIN OCLT T2 ON T2.Code=T1.CntctType) "
            sSQL += "LEFT JOIN OCLS T3 ON T3.Code=T1.CntctSbjct) "
            sSQL += "LEFT JOIN trnOCLGAction T4 ON T4.Code=T1.Action) "
            sSQL += "INNER JOIN OCRD T5 ON T5.CardCode=T1.CardCode) "
            sSQL += "LEFT JOIN OCLO T6 ON T6.Code=T1.Location "
            sSQL += "WHERE ("
            ' A visit matches on either salesperson column, and the optional lists are spliced in
            ' as raw text only when they are not blank. The whole OR group is closed by the
            ' parenthesis below, so the optional AND filter applies to every branch.
            sSQL += "T1.U_SlpCode=" & B1MobileClient.SlpCode.ToString & " "
            sSQL += " OR T1.SlpCode=" & B1MobileClient.SlpCode.ToString & " "
            If SlpCodesSupervised.Trim <> "" Then
                sSQL += " OR T1.SlpCode IN (" & SlpCodesSupervised & ") OR T1.U_SlpCode IN (" & SlpCodesSupervised & ") "
            End If
            If AdvisedSlpCodes.Trim <> "" Then
                sSQL += " OR T1.SlpCode IN (" & AdvisedSlpCodes & ") OR T1.U_SlpCode IN (" & AdvisedSlpCodes & ") "
            End If
            sSQL += ") "
            ' Only visits whose contact type name starts with B1M are kept here; a missing type
            ' becomes '' and is therefore excluded.
            If IsBelriLorMode() Then
                sSQL += "AND IIF(IsNull(T2.Name),'',T2.Name) LIKE 'B1M%' "
            End If
            sSQL += "ORDER BY " & OrderBy.ToString & IIf(OrderByDesc, " DESC ", " ASC ")


            ' Both lists are cleared before the query opens, so if it fails they stay empty rather
            ' than showing stale rows.
            lvVisites.Items.Clear()
            lvVisitesWeek.Items.Clear()
            rs.Open(sSQL, ADOcn)
            Do Until rs.EOF
                Dim itm As ListViewItem
                Dim bWeek As Boolean = False
                Try
                    ' Field 3 is Recontact. A null or unconvertible value leaves bWeek False, so
                    ' that row appears only in the full list.
                    Dim dtLine As DateTime = CType(rs.Fields(3).Value, Date)
                    bWeek = dtLine >= DebutSemaine AndAlso dtLine <= FinSemaine
                Catch ex As Exception

                End Try
                ' Column i of each list shows field i, which is SELECT position i+1; the
                ' column-click handler relies on this mapping.
                itm = lvVisites.Items.Add(GetStr(rs.Fields(0).Value))
                For inc As Integer = 1 To rs.Fields.Count - 1
                    itm.SubItems.Add(GetObj(rs.Fields(inc).Value))
                Next
                If bWeek Then
                    itm = lvVisitesWeek.Items.Add(GetStr(rs.Fields(0).Value))
                    For inc As Integer = 1 To rs.Fields.Count - 1
                        itm.SubItems.Add(GetObj(rs.Fields(inc).Value))
                    Next
                End If
                rs.MoveNext()
            Loop
        Catch ex As Exception
            frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strFrmListeVisites_LoadErr & " " & ex.Message & vbNewLine & ex.StackTrace, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.erreur)
        End Try
        ' The close is guarded because Open may have thrown before the recordset opened.
        If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
    End Sub

    Private Sub frmListeVisites_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the window layout and the full list's column widths, which the Load handler reads
        ' back before the first load.
        WinFormSaveSizePos(Me, "", False)
        LVSaveColsSize(Me, lvVisites, "", False, "")
    End Sub

    Private Sub frmListeVisites_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        B1MobileClient.SetFont(Me)
        B1MobileClient.BigTitle(Me)

        LVLoadColsSize(Me, lvVisites, "", False, "")
        LoadListe()

    End Sub

    Private Sub bFermer_Click(sender As Object, e As EventArgs) Handles bFermer.Click
        Me.Close()
    End Sub

    Private Sub bNouveau_Click(sender As Object, e As EventArgs) Handles bNouveau.Click
        Dim frm As New frmVisite
        frm.MdiParent = Me.ParentForm
        WinFormLoadSizePos(frm, "", False)
        frm.Show()
    End Sub

    Private Sub lvVisites_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles lvVisites.ColumnClick
        ' e.Column is 0-based, so adding 1 gives the matching ORDER BY position. Clicking the same
        ' column flips the direction, while clicking a new column keeps the current direction.
        Dim iCol = e.Column + 1
        If OrderBy = iCol Then
            OrderByDesc = Not OrderByDesc
        Else
            OrderBy = iCol
        End If
        LoadListe()
    End Sub

    Private Sub lvVisites_DoubleClick(sender As Object, e As EventArgs) Handles lvVisites.DoubleClick, lvVisitesWeek.DoubleClick
        Try
            ' The cast holds because only the two ListViews raise this handler.
            Dim lv As ListView = sender
            If lv.SelectedItems.Count > 0 Then
                Dim frm As New frmVisite
                frm.MdiParent = frmMasterInstance
                WinFormLoadSizePos(frm, "", False)
                ' The item text is ClgCode, the first field of the query.
                frm.LoadVisite(lv.SelectedItems(0).Text, False)
                frm.Show()
            End If
        Catch ex As Exception
            frmMessageBoxOO.ShowMsg(ex.Message & vbNewLine & ex.StackTrace, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.erreur)
        End Try
    End Sub

    Private Sub lvVisites_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvVisites.SelectedIndexChanged, lvVisitesWeek.SelectedIndexChanged
        Dim lv As ListView = sender

        If lv.SelectedItems.Count > 0 Then
            Dim ClgCode As Integer = xVal(lv.SelectedItems(0).Text)
            ' The last subitem is B1MStatut, the final field in the SELECT list.
            Dim State As String = lv.SelectedItems(0).SubItems(lv.SelectedItems(0).SubItems.Count - 1).Text
            ' Deletion is allowed only for a ClgCode of at least 1000000 whose status is neither
            ' "Envoyé" nor "Ok".
            If ClgCode >= 1000000 And State <> "Envoyé" And State <> "Ok" Then
                bSupprimer.Enabled = True
            Else
                bSupprimer.Enabled = False
            End If
        Else
            bSupprimer.Enabled = False
        End If
    End Sub

    Private Sub bSupprimer_Click(sender As Object, e As EventArgs) Handles bSupprimer.Click
        Dim Lv As ListView
        ' The list is chosen by the active tab, because the button can be enabled from either
        ' list. The same rule is checked again below before deleting.
        If (tabVisites.SelectedTab.Name = "TabAll") Then
            Lv = lvVisites
        Else
            Lv = lvVisitesWeek
        End If
        If Lv.SelectedItems.Count > 0 Then
            Dim ClgCode As Integer = xVal(Lv.SelectedItems(0).Text)
            Dim State As String = Lv.SelectedItems(0).SubItems(Lv.SelectedItems(0).SubItems.Count - 1).Text
            If ClgCode >= 1000000 And State <> "Envoyé" And State <> "Ok" Then
                ' Both deletes are keyed by ClgCode. Both lists are then reloaded.
                modB1MobileClient.ExecuteQuery("DELETE FROM OCLG WHERE ClgCode=" & ClgCode.ToString)
                modB1MobileClient.ExecuteQuery("DELETE FROM IXVINOR_B1M_QCM_ANSWERS WHERE ClgCode=" & ClgCode.ToString)
                LoadListe()
            End If
        End If
    End Sub

End Class
