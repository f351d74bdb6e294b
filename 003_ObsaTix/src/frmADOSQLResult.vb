''' <summary>
''' Shows the rows of one SQL query, run on a given ADO connection, in a grid window that can sit
''' inside an MDI parent. The constructor only stores the connection, query, title and sizing
''' choice. The query itself runs later, in the Load handler. Window geometry is restored on load,
''' and geometry and column widths are saved on close.
''' </summary>
Public Class frmADOSQLResult
    Public frmParent As Windows.Forms.Form

    Private ADOcn As ADODB.Connection
    Private HeaderText As String
    Private SQLRequest As String
    Private AutoResize As Boolean

    Private Sub frmADOSQLResult_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Sauvegarde format et taille fenêtre en registre.
        Call WinFormSaveSizePos(Me, "", False)
        'Sauvegarde de la largeur des colonnes du DGV
        Call DGVSaveColsSize(Me, dgvSQLResult, "", False)
    End Sub

    Private Sub frmADOSQLResult_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'Lecture format et taille fenêtre
            Call WinFormLoadSizePos(Me, "", False)
            ' An empty title argument keeps the designer caption instead of blanking it.
            If HeaderText <> "" Then
                Me.Text = HeaderText
            End If


            ' Running the query at load rather than in the constructor means a failing query shows
            ' in the message box below instead of stopping construction.
            dgvSQLResult.DataSource = ADOTools.QueryToDataTable(SQLRequest, ADOcn, "")
            If AutoResize = True Then
                dgvSQLResult.AutoResizeColumns()
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical)
        End Try
    End Sub
    Public Sub New(pADOcn As ADODB.Connection, pSQLRequest As String, Optional pHeaderText As String = "Résultat de requête", Optional pAutoResize As Boolean = False, Optional pFrmParent As Windows.Forms.Form = Nothing)

        ' Cet appel est requis par le concepteur.
        Call InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        ADOcn = pADOcn


        Me.frmParent = pFrmParent
        ' Without a parent form, the window opens as a top-level form.
        If Not IsNothing(frmParent) Then
            Me.MdiParent = frmParent
        End If
        HeaderText = pHeaderText
        SQLRequest = pSQLRequest
        AutoResize = pAutoResize

    End Sub

    Private Sub bFermer_Click(sender As System.Object, e As System.EventArgs) Handles bFermer.Click
        Me.Close()
    End Sub
End Class
