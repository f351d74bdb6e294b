' Lists the sales orders that contain ItemCode, with the quantity for that item summed per order.
' Clicking a column header re-sorts the list by re-running the query. Double-clicking a row opens
' that order in frmReprise. Column widths are restored on load, and both form size and column
' widths are saved on close.
Imports ObsaTix.Objets

Public Class frmInfosProduit

    ''' <summary>
    ''' Inserted as-is into ORDER BY, so it must be a valid SQL column or expression.
    ''' </summary>
    Public SortKey As String = "DocDate"
    Public SortAsc As Boolean = False
    Public ItemCode As String = "N/A"

    Sub LoadListe()

        Dim Rs As New ADODB.Recordset
        LVListeDocs.Items.Clear()
        lTitre.Text = "Liste des commandes concernant l'article " & ItemCode
        ' ItemCode goes through StrClean before it is joined into the WHERE clause.
        Dim Sql As String = "SELECT T0.DocEntry, T1.DocNum, T1.DocDate, CardCode, CardName, SUM(Quantity) AS Qte FROM RDR1 T0 INNER JOIN ORDR T1 ON T0.DocEntry=T1.DocEntry" _
        & " WHERE T0.ItemCode='" & StrClean(ItemCode, False) & "'"
        Sql = Sql & " GROUP BY  T0.DocEntry, T1.DocNum, T1.DocDate, CardCode, CardName "

        Sql = Sql & " ORDER BY " & SortKey
        If Not SortAsc Then Sql = Sql & " DESC"

        Rs.Open(Sql, ADOcn)

        Dim Objx As ListViewItem

        While Not Rs.EOF
            ' The item text is DocEntry. Each column with a Tag adds one subitem from the field
            ' named by its Tag, so Tags must match query column names such as DocNum or Qte.
            Objx = LVListeDocs.Items.Add(Rs.Fields("DocEntry").Value)
            For Each col As ColumnHeader In LVListeDocs.Columns
                If col.Tag <> "" AndAlso col.Tag <> "DocEntry" Then
                    Objx.SubItems.Add(Rs.Fields(col.Tag.ToString).Value)
                End If
            Next

            Rs.MoveNext()
        End While
        Rs.Close()
    End Sub

    Private Sub bFermer_Click(sender As Object, e As EventArgs) Handles bFermer.Click
        Me.Close()
    End Sub

    Private Sub frmInfosProduit_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        WinFormSaveSizePos(Me, "", False)
        LVSaveColsSize(Me, LVListeDocs, "", False, "")
    End Sub

    Private Sub frmInfosProduit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        SetFont(Me, FontStyle.Regular)
        LVLoadColsSize(Me, LVListeDocs, "", False, "")

    End Sub

    Private Sub LVListeDocs_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles LVListeDocs.ColumnClick

        ' Clicking the current sort column flips the direction, while a different column keeps the
        ' current direction. For example, the default is DocDate descending, and clicking DocDate
        ' makes it ascending.
        Dim vSortKey As String = LVListeDocs.Columns(e.Column).Tag

        ' Qte is an alias, so sorting uses the aggregate expression itself.
        If vSortKey = "Qte" Then vSortKey = "SUM(Quantity)"
        If SortKey = vSortKey Then
            SortAsc = Not SortAsc
        Else
            SortKey = vSortKey
        End If


        LoadListe()
    End Sub

    Private Sub LVListeDocs_DoubleClick(sender As Object, e As EventArgs) Handles LVListeDocs.DoubleClick
        If LVListeDocs.SelectedItems.Count > 0 Then
            Dim Vfrm As New frmReprise
            Vfrm.SetTypeDoc(clsFrmDocBase.enTypeDoc.BC)
            ' The item text holds DocEntry and is converted to LoadDoc's Integer parameter.
            Vfrm.LoadDoc(LVListeDocs.SelectedItems(0).Text, False)
            Vfrm.StartPosition = FormStartPosition.Manual
            ' Manual start position lets the saved position take effect.
            WinFormLoadSizePos(Vfrm, "", False)

            Vfrm.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            Vfrm.Dispose()

        End If
    End Sub
End Class
