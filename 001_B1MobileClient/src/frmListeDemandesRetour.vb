''' <summary>
''' Lists the return requests from the DemandesRetour table by date, then item code, saves and
''' restores the window and column sizes, and opens a frmReprise RetourMarmotte document as a child
''' of the parent form.
''' </summary>
Public Class frmListeDemandesRetour
    Public Sub LoadListe()
        Dim rs As New ADODB.Recordset
        Dim rq As String
        rq = "SELECT ItemCode, DateDemande FROM DemandesRetour ORDER BY DateDemande, ItemCode"
        Dim oL As ListViewItem
        ' Clearing first lets LoadListe refresh the list without duplicating rows.
        Me.lvDemandes.Items.Clear()
        rs.Open(rq, ADOcn)
        ' Try starts after Open, so Close runs only on an opened recordset, even if a read fails.
        Try
            Do While Not rs.EOF
                oL = Me.lvDemandes.Items.Add(rs.Fields("ItemCode").Value)
                oL.SubItems.Add(rs.Fields("DateDemande").Value)
                rs.MoveNext()
            Loop
        Finally
            rs.Close()
        End Try
    End Sub

    Private Sub frmListeDemandesRetour_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ObsaTix.Objets.WinFormSaveSizePos(Me)
        ObsaTix.Objets.LVSaveColsSize(Me, Me.lvDemandes)
    End Sub

    Private Sub frmListeDemandesRetour_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetFont(Me)
        BigTitle(Me)

        ObsaTix.Objets.LVLoadColsSize(Me, Me.lvDemandes)
        LoadListe()
    End Sub

    Private Sub bFermer_Click(sender As Object, e As EventArgs) Handles bFermer.Click
        Me.Close()
    End Sub

    Private Sub bRenvoi_Click(sender As Object, e As EventArgs) Handles bRenvoi.Click
        Dim oFrm As New frmReprise

        oFrm.MdiParent = Me.ParentForm
        oFrm.SetTypeDoc(clsFrmDocBase.enTypeDoc.RetourMarmotte)
        ' Manual start position lets the loaded saved size and position take effect.
        oFrm.StartPosition = FormStartPosition.Manual
        ObsaTix.Objets.WinFormLoadSizePos(oFrm)
        oFrm.SetNewID()
        oFrm.Show()
        ' Runs only after Show, once the new ID is set.
        oFrm.DoAfterShow()
    End Sub
End Class
