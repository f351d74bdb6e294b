
''' <summary>
''' Message box with up to three buttons labelled by the caller, which reports the number of the
''' button pressed. ShowMsg picks an icon type when none is given and creates the form with the
''' shared scaling mode. It then lets init set the title, text, icon and buttons, runs the optional
''' skin delegate, and shows the form modally. Each button handler stores its number in
''' Buttonclicked and closes the form, and ShowMsg reads that field before disposing it.
''' </summary>
Public Class frmMessageBoxOO

    Public Enum en_TypeMsg
        question
        information
        avertissement
        erreur
        none
    End Enum

    ''' <summary>
    ''' Copied onto every form ShowMsg creates, before init lays out the controls.
    ''' </summary>
    Public Shared Property frmAutoSclaleMode As AutoScaleMode = AutoScaleMode.Font

    ''' <summary>
    ''' Hook that ShowMsg runs after init and before ShowDialog, so a skin sees the final texts and
    ''' which buttons are visible.
    ''' </summary>
    Public Delegate Sub dgApplySkin(ByRef pfrm As Form)
    Public Shared delegateSkinSub As dgApplySkin
    ''' <summary>
    ''' Stays -1 when the dialog closes without a button click, for instance from the title bar, and
    ''' ShowMsg then returns -1.
    ''' </summary>
    Dim Buttonclicked As Integer = -1


    Public Shared Function ShowMsg(pMsg As String, Optional pDefaultButton As Integer = 1, Optional pButton1 As String = "OK", Optional pButton2 As String = Nothing, Optional pButton3 As String = Nothing, Optional pTitle As String = Nothing, Optional pType As en_TypeMsg = en_TypeMsg.none) As Integer
        Dim mytype As en_TypeMsg = pType
        ' With no type given, a second or third caption makes it a question. Nothing compares
        ' equal to an empty string here, so only non-empty captions count.
        If mytype = en_TypeMsg.none Then
            If pButton2 <> "" OrElse pButton3 <> "" Then
                mytype = en_TypeMsg.question
            Else
                mytype = en_TypeMsg.information
            End If
        End If

        Dim frm = New frmMessageBoxOO()
        frm.AutoScaleMode = frmAutoSclaleMode
        frm.init(mytype, pMsg, pTitle, pDefaultButton, pButton1, pButton2, pButton3)

        If Not (delegateSkinSub Is Nothing) Then
            delegateSkinSub(frm)
        End If
        frm.ShowDialog()

        ' Read before Dispose, so the result is 1, 2, 3 or -1.
        ShowMsg = frm.Buttonclicked
        frm.Dispose()
    End Function


    Public Sub init(ptype As en_TypeMsg, pMsg As String, pTitle As String, pDefaultButton As Integer, Optional pButton1 As String = Nothing, Optional pButton2 As String = Nothing, Optional pButton3 As String = Nothing)
        '######################################################"
        'Titre 
        ' Application.Info.ProductName is assumed to be AssemblyProduct, default project title or file name
        If pTitle Is Nothing Then
            Me.Text = My.Application.Info.ProductName

        Else
            Me.Text = pTitle
        End If
        'Message 
        lMsg.Text = pMsg


        'Icone 
        Select Case ptype
            Case en_TypeMsg.avertissement
                PictureBox1.Image = ImageList1.Images("alerte-icone.png")
            Case en_TypeMsg.erreur
                PictureBox1.Image = ImageList1.Images("Erreur-icone.png")
            Case en_TypeMsg.information
                PictureBox1.Image = ImageList1.Images("information-icone.png")
            Case en_TypeMsg.question
                PictureBox1.Image = ImageList1.Images("question-icone.png")
        End Select

        'Boutons 
        Me.AcceptButton = Nothing
        Dim nbButtonVisible As Integer = 1

        ' A Nothing first caption falls back to OK and becomes the accept button whatever
        ' pDefaultButton says, though a later button may still take that role.
        If pButton1 Is Nothing Then
            Button1.Text = "OK"
            Me.AcceptButton = Button1
        Else
            Button1.Text = pButton1
            If pDefaultButton = 1 Then
                Me.AcceptButton = Button1
            End If
        End If

        If Not pButton2 Is Nothing Then
            nbButtonVisible += 1
            Button2.Text = pButton2

            If pDefaultButton = 2 Then
                Me.AcceptButton = Button2
            End If
        Else
            Button2.Visible = False
        End If

        If Not pButton3 Is Nothing Then
            nbButtonVisible += 1
            Button3.Text = pButton3
            If pDefaultButton = 3 Then
                Me.AcceptButton = Button3
            End If
        Else
            Button3.Visible = False
        End If
        ' Visible buttons are packed against column 3. One button sits in 3, two sit in 2 and 3,
        ' and three sit in 1, 2 and 3. With only buttons 1 and 3, nbButtonVisible is 2, so Button1
        ' goes to column 2 and Button3 to Math.Min(3, 4) = 3.
        TableLayoutPanel3.SetColumn(Button1, 4 - nbButtonVisible)
        If Not pButton2 Is Nothing Then
            TableLayoutPanel3.SetColumn(Button2, Math.Min(3, 4 - nbButtonVisible + 1))

        End If
        If Not pButton3 Is Nothing Then
            TableLayoutPanel3.SetColumn(Button3, Math.Min(3, 4 - nbButtonVisible + 2))

        End If

        ' Covers a pDefaultButton of 0, 4, or one that points to a hidden button.
        If Me.AcceptButton Is Nothing Then
            Me.AcceptButton = Button1
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Buttonclicked = 1
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Buttonclicked = 2
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Buttonclicked = 3
        Me.Close()
    End Sub

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Caps the label at two thirds of the screen's working width and 90% of its height, so the
        ' label cannot grow past that size.
        lMsg.MaximumSize = New Size(CInt(My.Computer.Screen.WorkingArea.Width * 2 / 3), CInt(My.Computer.Screen.WorkingArea.Height * 90 / 100))
    End Sub

    ''' <summary>
    ''' Clicking the message copies its full text to the clipboard and confirms this with a standard
    ''' message box.
    ''' </summary>
    Private Sub lMsg_Click(sender As Object, e As EventArgs) Handles lMsg.Click
        Clipboard.SetText(lMsg.Text)
        MsgBox("Message copié dans le presse-papier", MsgBoxStyle.Information)


    End Sub
End Class
