Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Shared helpers for DataGridView editing, numbering, export and clipboard paste.
''' </summary>
Public Class DataGridViewTools

    ''' <summary>
    ''' Supprime les lignes sélectionnés du DataGridView
    ''' </summary>
    ''' <param name="pDataGridView"></param>
    ''' <remarks></remarks>
    Public Shared Sub DeleteSelectedRows(ByVal pDataGridView As DataGridView)
        For Each row As DataGridViewRow In pDataGridView.SelectedRows
            ' The placeholder row for new entries is skipped, because DataGridView does not allow
            ' it to be removed.
            If Not (row.IsNewRow) Then pDataGridView.Rows.Remove(row)
        Next
    End Sub

    Public Shared Sub DeleteAllRow(ByVal pDataGridView As DataGridView, Optional ByVal pNoFail As Boolean = False)
        pDataGridView.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Méthode de remplacement
    '''     Dans le texte - remplace les chaines de caractères sélectionnée dans le texte et laisse le reste en place
    '''     Celluleentiere - remplace toute la chaine de caractère de la cellule si celle ci contient la chaine recherchée
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enTypeRemplace
        RemplaceDansTexte
        RemplaceContenuCelluleEntier
    End Enum

    ''' <summary>
    ''' Champ selection, recherche et remplace
    '''     Toute la grille - prend en compte toutes les cellules 
    '''     Seulement les lignes sélectionnées
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum enSelectionLignes
        Toutes
        Selectionnes
    End Enum

    ''' <summary>
    ''' Recherche et remplace dans un DG le contenu de la chaine recherchée par la chaine remplacée
    ''' </summary>
    ''' <param name="pDG"></param>
    ''' <param name="pSelectionLignes"></param>
    ''' <param name="pSelectionColonne"></param>
    ''' <param name="pRecherche"></param>
    ''' <param name="pRemplace"></param>
    ''' <param name="pMethodeRemplace"></param>
    ''' <remarks></remarks>
    Public Shared Sub SearchAndReplace(ByVal pDG As DataGridView, _
                                       ByVal pSelectionLignes As enSelectionLignes, _
                                       ByVal pSelectionColonne As String, _
                                       ByVal pRecherche As String, _
                                       ByVal pRemplace As String, _
                                       Optional ByVal pMethodeRemplace As enTypeRemplace = enTypeRemplace.RemplaceContenuCelluleEntier _
                                       )

        ' Rows also includes the placeholder row for new entries when the grid shows one.
        Dim myCollRows As IEnumerable
        Select Case pSelectionLignes
            Case enSelectionLignes.Toutes
                myCollRows = pDG.Rows
            Case Else
                myCollRows = pDG.SelectedRows
        End Select

        For Each row As DataGridViewRow In myCollRows
            For Each cel As DataGridViewCell In row.Cells
                ' An empty column name means every column is searched.
                If pSelectionColonne = "" OrElse cel.OwningColumn.Name = pSelectionColonne Then
                    ' An empty search string matches every cell, including empty ones, but then
                    ' there is nothing to replace inside the text. Otherwise the match is
                    ' case-sensitive.
                    If pRecherche = "" OrElse (cel.Value IsNot Nothing AndAlso cel.Value.ToString.IndexOf(pRecherche) >= 0) Then
                        If pMethodeRemplace = enTypeRemplace.RemplaceContenuCelluleEntier Then
                            cel.Value = pRemplace
                        ElseIf pRecherche <> "" Then
                            cel.Value = cel.Value.ToString.Replace(pRecherche, pRemplace)
                        End If
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Fixe le numéro des lignes dans l'entête du DG pour refléter l'ordre actuel des lignes
    ''' </summary>
    ''' <param name="pDG"></param>
    ''' <remarks></remarks>
    Public Shared Sub NumeroteLignes(ByVal pDG As DataGridView)
        ' These numbers are fixed text in the header cells, so call this again after any sort,
        ' insert or delete. DrawRowNum computes the numbers at paint time instead.
        For i As Integer = 0 To pDG.RowCount - 1
            pDG.Rows(i).HeaderCell.Value = (i + 1).ToString
        Next
    End Sub

    ''' <summary>
    ''' Evènement permettant d'automatiser la numérotation des lignes
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Shared rowNumberFormat As StringFormat
    ''' <summary>
    ''' Handler for RowPostPaint. It draws the 1-based row index in the header on each paint, so the
    ''' number follows the current order. The StringFormat is created once and shared by every grid.
    ''' </summary>
    Public Shared Sub DrawRowNum(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs)
        Dim grd As DataGridView = CType(sender, DataGridView)

        ' Get the next row number.
        Dim rowNumber As String = (e.RowIndex + 1).ToString()
        If rowNumberFormat Is Nothing Then
            rowNumberFormat = New StringFormat
            rowNumberFormat.Alignment = StringAlignment.Center
            rowNumberFormat.LineAlignment = StringAlignment.Center
        End If

        Dim headerBounds As New Rectangle(e.RowBounds.Left, e.RowBounds.Top, _
                    grd.RowHeadersWidth, e.RowBounds.Height)

        ' Draw the row header.
        e.Graphics.DrawString(rowNumber, grd.Font, SystemBrushes.ControlText, _
            headerBounds, rowNumberFormat)
    End Sub

    ''' <summary>
    ''' converti un DataGridView en datatable
    ''' </summary>
    ''' <param name="pDGV"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function DGVToDataTable(ByRef pDGV As DataGridView, Optional ByVal pIgnoreHideColumns As Boolean = False) As DataTable
        Try
            'Si le DGV n'a aucune colonne, on sort
            If pDGV.ColumnCount = 0 Then Return Nothing

            'Initialisation du datatable
            Dim returnDT As New DataTable(pDGV.Name)
            'Mise en place des colonnes
            For Each col As DataGridViewColumn In pDGV.Columns
                If Not (pIgnoreHideColumns) OrElse col.Visible Then
                    ' Columns without a name are skipped, because both the table column and the
                    ' cell are looked up by name.
                    If col.Name <> String.Empty Then
                        If col.ValueType Is Nothing Then
                            returnDT.Columns.Add(col.Name, GetType(String))
                        Else
                            returnDT.Columns.Add(col.Name, col.ValueType)
                        End If

                        returnDT.Columns(col.Name).Caption = col.HeaderText
                    End If
                End If
            Next
            'Si le DT n'a aucune colonne, on sort
            If returnDT.Columns.Count = 0 Then Return Nothing

            'Mise en place des données (sans la ligne de nouvelle saisie)
            For Each row As DataGridViewRow In pDGV.Rows
                If row.IsNewRow Then Continue For
                Dim dr As DataRow = returnDT.NewRow()
                For Each dc As DataColumn In returnDT.Columns
                    dr(dc.ColumnName) = If(row.Cells(dc.ColumnName).Value, DBNull.Value)
                Next
                returnDT.Rows.Add(dr)
            Next
            Return returnDT
        Catch ex As Exception
            ' Any failure, such as a cell value that does not fit the column type, gives Nothing
            ' instead of a partial table.
            Return Nothing
        End Try
    End Function

#Region "RowTools"
    ''' <summary>
    ''' fonctions propres aux lignes
    ''' </summary>
    ''' <remarks></remarks>
    Public Class RowTools
        ''' <summary>
        ''' Joins the cell texts and stops as soon as the joined text holds anything other than
        ''' commas, dots and zeros.
        ''' </summary>
        Public Shared Function IsEmpty(ByVal pRow As DataGridViewRow, _
         Optional ByVal pIgnoreVal0 As Boolean = False _
         )
            Dim x As String = ""
            For i As Integer = 0 To pRow.Cells.Count - 1
                If x.Replace(",", "").Replace(".", "").Replace("0", "") <> "" Then Exit For
                x &= GetStr(pRow.Cells(i).Value, False)
            Next
            ' For example, cells "0" and "0.00" join to "00.00". That counts as empty only when
            ' pIgnoreVal0 is True.
            If pIgnoreVal0 Then
                x = x.Replace(",", "").Replace(".", "").Replace("0", "")
            End If
            Return (x.Trim = "")
        End Function
    End Class
#End Region

#Region "ClipBoardTools"
    ''' <summary>
    ''' fonctions propres au presse papier
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ClipBoardTools
        ''' <summary>
        ''' Copies the selected rows into the clipboard.
        ''' </summary>
        ''' <param name="pDataGridView">The GridView with the selected cells.</param>
        Public Shared Sub CopySelectedRows(ByVal pDataGridView As DataGridView)
            Clipboard.SetDataObject(pDataGridView.GetClipboardContent)
        End Sub

        ''' <summary>
        ''' Copies the selected rows into the clipboard and then deletes.
        ''' </summary>
        ''' <param name="pDataGridView">The GridView with the selected cells.</param>
        Public Shared Sub CutSelectedRows(ByVal pDataGridView As DataGridView)
            ' Only whole selected rows are deleted. Cells selected in other ways are copied but
            ' stay in place.
            CopySelectedRows(pDataGridView)
            DeleteSelectedRows(pDataGridView)
        End Sub

        ''' <summary>
        ''' Returns true if the clipboard contains a Row.
        ''' </summary>
        ''' <returns>True when Csv.</returns>
        Public Shared Function ClipBoardContainsRow() As Boolean
            ' The clipboard content produced by the grid includes a Csv format.
            Return Clipboard.GetDataObject.GetDataPresent(DataFormats.CommaSeparatedValue)
        End Function

        Public Delegate Sub dlgCallEventDefaultValueNeeded(ByVal pRow As DataGridViewRow)
        Public Delegate Sub dlgCallEventModifiedRow(ByVal pRow As DataGridViewRow)
        ''' <summary>
        ''' Inserts into the position of the current selected row.
        ''' </summary>
        ''' <param name="pDataGridView">The DataGridView to act upon.</param>
        ''' <param name="pRefreshEveryNbLines">Number of lines to modify to redraw the dgv</param>
        ''' <remarks>pRefreshEveryNbLines is here just to increase the performance because redrawing after each line change is very slow</remarks>
        Public Shared Sub InsertBeforeSelectedRow( _
        ByVal pDataGridView As DataGridView, _
        Optional ByVal CallEventModifiedRow As dlgCallEventModifiedRow = Nothing, _
        Optional ByVal pRefreshEveryNbLines As Integer = 1, _
        Optional ByVal CallEventEventDefaultValueNeeded As dlgCallEventDefaultValueNeeded = Nothing _
        )

            Dim clipBrd As String = Clipboard.GetDataObject.GetData(DataFormats.Text)
            ' Lignes séparées par CR LF sous Windows, par LF sous Mono
            Dim splitter As String() = {vbCrLf, vbLf}
            ' Sans les lignes vides, comme celle qui suit le dernier saut de ligne d'un tableur
            Dim lines As String() = clipBrd.Split(splitter, StringSplitOptions.RemoveEmptyEntries)
            Dim rowIndex As Integer = -1

            ' Finds the smallest selected row index. Pasted rows are inserted there, above the
            ' selected rows.
            For i As Integer = 0 To pDataGridView.SelectedCells.Count - 1
                If rowIndex < 0 OrElse pDataGridView.SelectedCells(i).RowIndex < rowIndex Then
                    rowIndex = pDataGridView.SelectedCells(i).RowIndex
                    If (rowIndex = 0) Then
                        'Break the loop, because there is no need to continue, if we already found the minimum index.
                        Exit For
                    End If
                End If
            Next

            Dim myIteration As Integer = 0
            ' Text without a tab is treated as a single value and written to the current cell. No
            ' row is inserted.
            If Not clipBrd.Contains(vbTab) Then
                pDataGridView.CurrentCell.Value = clipBrd
            Else
                pDataGridView.SuspendLayout()
                WinFormsTools.SuspendDrawing(pDataGridView)
                Try

                    For Each line As String In lines
                        ' Drops everything up to and including the first tab. For a grid with 3
                        ' visible columns, a line must look like "x<TAB>a<TAB>b<TAB>c".
                        Dim cells As String() = line.Substring((line.IndexOf(vbTab) + 1)).Split(vbTab)
                        ' Colonnes visibles comptées une à une : GetColumnCount(Visible) donne 0 sous Mono
                        If cells.Length <> pDataGridView.Columns.Cast(Of DataGridViewColumn).Count(Function(c) c.Visible) Then
                            MsgBox("Impossible de coller les données du presse papier. Nombre de colones incorrectes", MsgBoxStyle.Exclamation, "Coller")
                            ' Stops at the first line with the wrong field count. Lines already
                            ' inserted stay in the grid.
                            Exit For
                        End If

                        pDataGridView.Rows.Insert(rowIndex, 1)

                        'The row is inserted with default values. Then, the event EventDefaultValueNeeded is fired.
                        If CallEventEventDefaultValueNeeded IsNot Nothing Then
                            ' Defaults are applied before the clipboard values, so the pasted values
                            ' overwrite them.
                            CallEventEventDefaultValueNeeded.Invoke(pDataGridView.Rows(rowIndex))
                        End If

                        Dim cellIndex As Integer = 0

                        ' Clipboard fields go to visible cells in cell index order. Hidden cells keep
                        ' their defaults.
                        For Each cell As DataGridViewCell In pDataGridView.Rows(rowIndex).Cells
                            If cellIndex < cells.Length AndAlso cell.Visible Then
                                If cell.OwningColumn.CellType Is GetType(DataGridViewComboBoxCell) Then
                                    Dim tempComboCell As DataGridViewComboBoxCell = CType(cell, DataGridViewComboBoxCell)
                                    Dim itemCount As Integer = tempComboCell.Items.Count
                                    Dim itemIndex As Integer = 0
                                    Dim clipBrdCellValue As String = cells(cellIndex)

                                    ' Rows from a bound list are matched against their first four
                                    ' fields (fewer when the list has fewer), and the first field is
                                    ' stored. A value with no match leaves the cell unchanged.
                                    If itemCount > 0 AndAlso tempComboCell.Items(0).[GetType]() Is GetType(DataRowView) Then
                                        While itemIndex < itemCount AndAlso Not (DirectCast(tempComboCell.Items(itemIndex), DataRowView)).Row.ItemArray.Take(4).Any(Function(v) v.ToString = clipBrdCellValue)
                                            itemIndex += 1
                                        End While

                                        If itemIndex < itemCount Then
                                            tempComboCell.Value = (DirectCast(tempComboCell.Items(itemIndex), DataRowView))(0).ToString
                                        End If

                                    Else
                                        While itemIndex < itemCount AndAlso tempComboCell.Items(itemIndex).ToString <> clipBrdCellValue
                                            itemIndex += 1
                                        End While

                                        If itemIndex < itemCount Then
                                            tempComboCell.Value = tempComboCell.Items(itemIndex)
                                        End If

                                    End If

                                Else
                                    'We simply copy the cell into the grid.
                                    cell.Value = cells(cellIndex)
                                End If
                                cellIndex += 1
                            End If
                        Next

                        If CallEventModifiedRow IsNot Nothing Then
                            CallEventModifiedRow.Invoke(pDataGridView.Rows(rowIndex))
                        End If

                        ' The next line goes below the row just inserted, so the pasted lines keep
                        ' their clipboard order.
                        rowIndex += 1
                        myIteration += 1


                        If myIteration Mod pRefreshEveryNbLines = 0 Then
                            WinFormsTools.ResumeDrawing(pDataGridView)
                            WinFormsTools.SuspendDrawing(pDataGridView)
                        End If

                    Next

                Finally
                    WinFormsTools.ResumeDrawing(pDataGridView)
                    pDataGridView.ResumeLayout()
                End Try
            End If
        End Sub

    End Class
#End Region

End Class
