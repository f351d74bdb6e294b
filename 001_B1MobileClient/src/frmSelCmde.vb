Imports ObsaTix
Imports ObsaTix.Objets

''' <summary>
''' Lists one customer's orders. The chosen order's displayed number is written into TextBoxRetour,
''' or the order is opened. Open it through ShowDialog(pCardCode, pTextBoxRetour) so that CardCode
''' is set before Load runs LoadDocs.
''' </summary>
Public Class frmSelCmde
    Public TextBoxRetour As TextBox
    Public CardCode As String

    Public Sub LoadDocs()
        Dim rs As New ADODB.Recordset
        Dim strSQL As String
        Dim liLW As ListViewItem

        ' cDocNum shows DocNum, or for DocNum -1 the U_IXVINOR_B1M_DATES value in brackets.
        ' QteLivTotal is "delivered/total", with null sums treated as 0. For example, lines of 10
        ' with 4 still open give 6/10.
        strSQL = "SELECT IIF(DocNum=-1,'['+T0.U_IXVINOR_B1M_DATES+']',STR(DocNum)) AS cDocNum, FORMAT(DocDate,'dd/mm/yyyy') AS cDocDate, NumAtCard, IIF(T0.DocStatus='O','En cours','Terminé') AS strDocStatus,  "
        strSQL &= " STR(IIF(ISNULL(SUM(T1.Quantity)-SUM(T1.OpenQty)),0,SUM(T1.Quantity)-SUM(T1.OpenQty)))+'/'+STR(IIF(ISNULL(SUM(T1.Quantity)),0,SUM(T1.Quantity))) AS QteLivTotal, T0.B1MStatut AS Synchro "
        strSQL &= " FROM (ORDR T0 LEFT JOIN RDR1 T1 ON T1.DocEntry=T0.DocEntry) LEFT JOIN OCRD T2 ON T2.CardCode=T0.CardCode"
        strSQL &= " WHERE CANCELED='N' "
        strSQL &= " AND SeriesName<>'SAV' "
        ' CardCode passes through StrClean before being placed in the SQL text.
        strSQL &= " AND T0.CardCode='" & Objets.StrClean(CardCode, False) & "' "
        ' Every non-aggregated select expression is repeated in GROUP BY.
        strSQL &= " GROUP BY T0.DocEntry, IIF(DocNum=-1,'['+T0.U_IXVINOR_B1M_DATES+']',STR(DocNum)), SeriesName, DocNum, T0.CardCode, T2.CardName, T2.MailAddres, T2.MailZipCod, T2.MailCity, DocDate, NumAtCard, IIF(DocStatus='O','En cours','Terminé'), T0.B1MStatut "
        ' Sorts newest first, then by the first column, cDocNum, descending.
        strSQL &= " ORDER BY DocDate DESC, 1 DESC"
        lvDocs.Items.Clear()
        rs.Open(strSQL, ADOcn)
        Try
            Do While Not rs.EOF
                liLW = lvDocs.Items.Add(rs.Fields("cDocNum").Value)
                ' Each column's Tag names the recordset field. Subitems are appended in column
                ' order, so a column with an empty Tag that is not last shifts later values one
                ' column left.
                For Each col As ColumnHeader In lvDocs.Columns
                    If col.Tag = "" Then Continue For
                    If col.Tag = "cDocNum" Then Continue For
                    liLW.SubItems.Add(GetStr(rs.Fields(col.Tag.ToString).Value, False))
                Next
                rs.MoveNext()
            Loop
        Finally
            ' Closes the recordset even when reading a field fails.
            rs.Close()
        End Try
    End Sub

    Public Overloads Sub ShowDialog(pCardCode As String, pTextBoxRetour As TextBox)
        CardCode = pCardCode
        TextBoxRetour = pTextBoxRetour
        MyBase.ShowDialog()
    End Sub
    Private Sub frmSelCmde_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            SetFont(Me, Drawing.FontStyle.Regular)
            LoadDocs()

        Catch ex As Exception
            ' A load error is only shown, and the form still opens.
            frmMessageBoxOO.ShowMsg(ex.Message, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.erreur)
        End Try
    End Sub

    Private Sub ValideEtFerme()
        ' Exactly one row must be selected. Otherwise a message appears and the form stays open.
        If lvDocs.SelectedItems.Count = 1 Then
            TextBoxRetour.Text = lvDocs.SelectedItems(0).Text
            Me.Close()
        Else
            frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strSelectionnerLigne, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.information)
        End If
    End Sub

    Private Sub bOk_Click(sender As Object, e As EventArgs) Handles bOk.Click
        ValideEtFerme()
    End Sub

    Private Sub lvDocs_DoubleClick(sender As Object, e As EventArgs) Handles lvDocs.DoubleClick
        ValideEtFerme()
    End Sub

    ''' <summary>
    ''' Ouvre la commande choisie. La liste montre son numéro, ou [U_IXVINOR_B1M_DATES] pour une
    ''' commande saisie ici et pas encore numérotée (DocNum -1).
    ''' </summary>
    Private Sub bConsult_Click(sender As Object, e As EventArgs) Handles bConsult.Click
        If lvDocs.SelectedItems.Count <> 1 Then
            frmMessageBoxOO.ShowMsg(B1MTranslate.Resources.Resources.strSelectionnerLigne, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.information)
            Exit Sub
        End If
        Dim Num As String = lvDocs.SelectedItems(0).Text.Trim
        ' Bracketed text is matched without its brackets against U_IXVINOR_B1M_DATES, otherwise
        ' through xVal against DocNum. For example, "12345" looks up DocNum 12345. IIf evaluates
        ' both branches, so xVal also runs on bracketed text and its result is discarded.
        Dim rs As ADODB.Recordset = OuvreRequete("SELECT DocEntry FROM ORDR WHERE CardCode=? AND " & IIf(Num.StartsWith("["), "U_IXVINOR_B1M_DATES=?", "DocNum=?"), CardCode, IIf(Num.StartsWith("["), Num.Trim("["c, "]"c), xVal(Num)))
        ' When no order matches, nothing opens.
        If Not rs.EOF Then
            Dim f As New frmReprise
            f.SetTypeDoc(clsFrmDocBase.enTypeDoc.BC)
            f.LoadDoc(CInt(rs.Fields(0).Value), False)
            f.ShowDialog()
            ' The form is shown modally, so it is disposed only after it closes.
            f.Dispose()
        End If
        rs.Close()
    End Sub
End Class
