Imports System.Windows.Forms
Imports B1MobileClient

' Visites (frmVisite, frmListeVisites) sur une base locale réelle.
<Collection("BaseLocale")>
Public Class VisitsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own database file in the temp folder, deleted in Dispose, so
    ''' tests never share rows.
    ''' </summary>
    Private ReadOnly Fichier As String = Path.Combine(Path.GetTempPath(), "B1MC_" & Guid.NewGuid.ToString("N") & ".db")

    ' Accès au questionnaire de la fiche, comme le font les clics dans la grille.
    Private Class VisiteEssai
        Inherits frmVisite
        ''' <summary>
        ''' Sets an answer directly in the form's Qcm.lines, without going through the grid. These
        ''' values are what Save writes to IXVINOR_B1M_QCM_ANSWERS.
        ''' </summary>
        Public Sub Repond(pQuestion As Integer, pChoix As Integer)
            Qcm.lines(pQuestion) = pChoix
        End Sub
    End Class

    ''' <summary>
    ''' Opens a fresh local database and seeds one customer, one active salesperson and one contact
    ''' type. SlpCode 5 is the value saved visits get in U_SlpCode.
    ''' </summary>
    Public Sub New()
        modB1MobileClient.OuvreBaseLocale(Fichier)
        modB1MobileClient.SlpCode = "5"
        modB1MobileClient.frmMasterInstance = New frmMaster
        ExecuteQuery("INSERT INTO OCRD (CardCode, CardName, CardType, Actif) VALUES ('C001', 'Optique Dupont', 'C', 'Oui')")
        ExecuteQuery("INSERT INTO OSLP (SlpCode, SlpName, Memo, Active) VALUES (7, 'Sophie Bernard', '', 'Y')")
        ExecuteQuery("INSERT INTO OCLT (Code, Name) VALUES (1, 'Visite')")
    End Sub

    ''' <summary>
    ''' Undoes the shared module state set in New, so later tests do not inherit this salesperson or
    ''' master form. Connections close before the file is deleted.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        modB1MobileClient.frmMasterInstance.Dispose()
        modB1MobileClient.frmMasterInstance = Nothing
        modB1MobileClient.SlpCode = ""
        ADOcn.Close()
        ADOcnSynchro.Close()
        File.Delete(Fichier)
    End Sub

    ''' <summary>
    ''' Finds a control by name anywhere in the form's nested containers and casts it. It throws if
    ''' no control has that name or if the control has another type.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(f As Form, nom As String) As T
        Return CType(f.Controls.Find(nom, True)(0), T)
    End Function

    ''' <summary>
    ''' Flattens every row of a query into one string, with fields joined by '|', so a whole table
    ''' can be compared in one assert. A query with no rows gives an empty string.
    ''' </summary>
    Private Shared Function Ligne(sql As String) As String
        Dim rs As New ADODB.Recordset
        rs.Open(sql, ADOcn)
        Dim l As New List(Of String)
        Do Until rs.EOF
            For i As Integer = 0 To rs.Fields.Count - 1
                l.Add(ObsaTix.Objets.GetStr(rs.Fields(i).Value))
            Next
            rs.MoveNext()
        Loop
        rs.Close()
        Return String.Join("|", l)
    End Function

    <Fact>
    Public Sub NouvelleVisite_EnregistreOCLGEtReponses()
        Using f As New VisiteEssai
            f.LoadCombos()
            Ctl(Of ComboBox)(f, "CntctType").SelectedIndex = 0
            Ctl(Of DateTimePicker)(f, "Recontact").Value = New Date(2026, 12, 15)
            Ctl(Of ComboBox)(f, "strBeginTime").Text = "14:30"
            Ctl(Of TextBox)(f, "CardCode").Text = "C001"
            Ctl(Of TextBox)(f, "Details").Text = "Nouvelle collection"
            Ctl(Of TextBox)(f, "tMemo").Text = "Rappeler le client"
            Dim dest As ComboBox = Ctl(Of ComboBox)(f, "cMemoDestinataire")
            dest.SelectedIndex = dest.FindStringExact("Sophie Bernard")
            f.Repond(1, 1)
            f.Repond(2, 3)
            ' Save returns True on success. The new visit gets ClgCode 1000000 and status
            ' 'Modifié', the status that synchronisation sends.
            Assert.True(f.Save())
        End Using
        ' BeginTime is stored as an integer, so the text "14:30" becomes 1430. The memo recipient
        ' is stored by SlpCode (7), not by name.
        Assert.Equal("1000000|2026-12-15|1430|C001|Nouvelle collection|Modifié|5|Rappeler le client|7",
                     Ligne("SELECT ClgCode, Format(Recontact,'yyyy-mm-dd'), BeginTime, CardCode, Details, B1MStatut, U_SlpCode, U_IXVINOR_B1M_MEMO, U_IXVINOR_B1M_MEMODEST FROM OCLG"))
        ' Answers to questions 1 and 2 (values 1 and 3) give two rows, both tied to the new
        ' ClgCode.
        Assert.Equal("1000000|1|1|1000000|2|3", Ligne("SELECT ClgCode, LineNum, Answer FROM IXVINOR_B1M_QCM_ANSWERS ORDER BY LineNum"))
    End Sub

    <Fact>
    Public Sub VisiteRouverte_GardeSaDateSonHeureEtSesReponses()
        ' This visit fills columns the form never shows, and the second assert below checks that
        ' saving leaves them as they were.
        ExecuteQuery("INSERT INTO OCLG (ClgCode, Recontact, BeginTime, CntctType, CntctSbjct, Action, Location, Priority, CntctCode, Tel, SlpCode, CardCode, Details, U_SlpCode, B1MStatut) VALUES (1000003, #11/20/2026#, 930, 1, 2, 3, 4, 1, 12, '04 11 22 33 44', 9, 'C001', 'Visite', 5, 'Modifié')")
        ExecuteQuery("INSERT INTO IXVINOR_B1M_QCM_ANSWERS (ClgCode, LineNum, Answer) VALUES (1000003, 2, 1)")
        ' Un commercial sans mémo (NULL) ne bloque pas l'ouverture de la fiche.
        ExecuteQuery("INSERT INTO OSLP (SlpCode, SlpName, Active) VALUES (8, 'Marc Petit', 'Y')")
        Using f As New frmVisite
            ' LoadVisite returns True when the ClgCode is found. The form is shown because
            ' PerformClick does nothing on a hidden button.
            Assert.True(f.LoadVisite(1000003))
            f.Show()
            Ctl(Of TextBox)(f, "Notes").Text = "Modifiée"
            Ctl(Of Button)(f, "bOk").PerformClick()
        End Using
        ' Only Notes was edited. The date and BeginTime 930 come back exactly as loaded.
        Assert.Equal("1000003|2026-11-20|930|Modifiée", Ligne("SELECT ClgCode, Format(Recontact,'yyyy-mm-dd'), BeginTime, Notes FROM OCLG"))
        ' Les colonnes que la fiche n'affiche pas restent celles de la visite.
        Assert.Equal("2|3|4|1|12|04 11 22 33 44|9", Ligne("SELECT CntctSbjct, Action, Location, Priority, CntctCode, Tel, SlpCode FROM OCLG"))
        ' The saved answer is untouched: question 2 keeps answer 1.
        Assert.Equal("2|1", Ligne("SELECT LineNum, Answer FROM IXVINOR_B1M_QCM_ANSWERS WHERE ClgCode=1000003"))
    End Sub

    <Fact>
    Public Sub ListeDeLaSemaine_SupprimeUneVisiteNonEnvoyeeSeulement()
        ' Both visits are dated today, so they fall in the current-week tab. The escaped slashes
        ' keep the culture's date separator out of the #MM/dd/yyyy# literal.
        Dim jour As String = "#" & Date.Today.ToString("MM\/dd\/yyyy") & "#"
        ExecuteQuery("INSERT INTO OCLG (ClgCode, Recontact, CntctType, CardCode, U_SlpCode, B1MStatut) VALUES (1000001, " & jour & ", 1, 'C001', 5, 'Envoyé')")
        ExecuteQuery("INSERT INTO OCLG (ClgCode, Recontact, CntctType, CardCode, U_SlpCode, B1MStatut) VALUES (1000002, " & jour & ", 1, 'C001', 5, 'Modifié')")
        ExecuteQuery("INSERT INTO IXVINOR_B1M_QCM_ANSWERS (ClgCode, LineNum, Answer) VALUES (1000002, 1, 2)")
        Using f As New frmListeVisites
            f.Show()
            Dim tous As ListView = Ctl(Of ListView)(f, "lvVisites"), semaine As ListView = Ctl(Of ListView)(f, "lvVisitesWeek")
            Dim bSupprimer As Button = Ctl(Of Button)(f, "bSupprimer")
            ' Index 1 selects the week tab.
            Ctl(Of TabControl)(f, "tabVisites").SelectedIndex = 1
            Assert.Equal(2, semaine.Items.Count)

            semaine.Items(1).Selected = True ' 1000001, envoyée (tri décroissant)
            ' A visit that has already been sent cannot be deleted, so selecting it must leave the
            ' button disabled.
            Assert.False(bSupprimer.Enabled)
            semaine.Items(1).Selected = False
            semaine.Items(0).Selected = True ' 1000002
            Assert.True(bSupprimer.Enabled)
            ' Deleting refreshes both lists and also removes that visit's questionnaire answers,
            ' as the final asserts show.
            bSupprimer.PerformClick()

            Assert.Equal("1000001", String.Join(",", tous.Items.Cast(Of ListViewItem).Select(Function(li) li.Text)))
            Assert.Equal(1, semaine.Items.Count)
        End Using
        Assert.Equal("1000001", Ligne("SELECT ClgCode FROM OCLG"))
        Assert.Equal("", Ligne("SELECT ClgCode FROM IXVINOR_B1M_QCM_ANSWERS"))
    End Sub
End Class
