Imports System.Net
Imports System.Windows.Forms
Imports ObsaTix
Imports EP = ObsaTix.ExecutionProperties

' Travaux d'ObsaTix que le programme n'appelle pas : planification, grilles, chrono, géocodage.
Public Class ObsaTixExtrasTests
    Implements IDisposable

    ' Réglages écrits par les tests de clsPlanifTools
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Removes the registry tree written by the planning tests; False means no exception if it
        ' is already gone.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\ObsaTixTests", False)
    End Sub

    ''' <summary>
    ''' Indexed like DayOfWeek (Sunday = 0), so JoursFr(Now.DayOfWeek) is today's French day name.
    ''' </summary>
    Private Shared ReadOnly JoursFr As String() = {"Dimanche", "Lundi", "Mardi", "Mercredi", "Jeudi", "Vendredi", "Samedi"}

    ''' <summary>
    ''' pJours is an Object because recurring types take a "|"-separated list of days while Une_fois
    ''' takes a Date.
    ''' </summary>
    Private Shared Function Planifie(pType As EP.Planif_Type, pJours As Object, pHeures As String, pDerniere As Date) As EP
        Dim P As New EP With {.ExecutionType = EP.Exec_Type.Planifié, .ExecPlanifType = pType, .ExecPlanifDay = pJours, .PlanifTime = pHeures}
        P.LastExecution = pDerniere
        Return P
    End Function

    <Fact>
    Public Sub ExecutionProperties_ToXMLFromXML_GardeLaPlanification()
        ' Days and times are given as "|"-separated lists; ToString shows them joined with commas.
        Dim P = Planifie(EP.Planif_Type.Chaque_semaine, "Lundi|Jeudi", "08:00|14:30", New Date(2024, 3, 5, 8, 0, 30))
        Dim Q = EP.FromXML(P.ToXML)
        Assert.Equal("Chaque semaine le(s) Lundi,Jeudi à 08:00,14:30", Q.ToString)
        ' The last execution time, seconds included, must survive the XML round trip.
        Assert.Equal(P.LastExecution, Q.LastExecution)
        ' Une fois : le jour est une date
        Q = EP.FromXML(Planifie(EP.Planif_Type.Une_fois, New Date(2024, 12, 24), "18:00", Nothing).ToXML)
        Assert.Equal(EP.Planif_Type.Une_fois, Q.ExecPlanifType)
        ' For Une_fois the day comes back as a Date, not as text.
        Assert.Equal(New Date(2024, 12, 24), Q.ExecPlanifDay)
        ' Un texte qui n'est pas une ExecutionProperties SOAP donne les réglages par défaut
        Assert.Equal("Toutes les 12 heures", EP.FromXML("<a/>").ToString)
    End Sub

    <Fact>
    Public Sub ExecutionProperties_Regulier_IntervalleJoursEtPlages()
        ' Regular mode every 30 minutes; with no LastExecution set yet, it is due at once.
        Dim P As New EP With {.FreqScan = 30, .ExecIntervalType = EP.Interval_Type.minutes}
        Assert.True(P.isExecutable)
        P.LastExecution = Now.AddMinutes(-10)
        ' 10 minutes ago is less than the 30-minute interval, so not due; 31 minutes ago, it is
        ' due again.
        Assert.False(P.isExecutable)
        P.LastExecution = Now.AddMinutes(-31)
        Assert.True(P.isExecutable)
        ' (DayOfWeek + 1) Mod 7 is tomorrow, e.g. Saturday 6 gives 0 for Sunday; allowing only
        ' tomorrow blocks today.
        P.ExecPlanifDay = JoursFr((Now.DayOfWeek + 1) Mod 7)
        Assert.False(P.isExecutable)
        ' Adding today's name brings the day back, so from here on only the time windows decide.
        P.ExecPlanifDay = JoursFr((Now.DayOfWeek + 1) Mod 7) & "|" & JoursFr(Now.DayOfWeek)
        ' La plage commence à la minute courante : son début en fait partie
        Dim Debut As String = Format(Now, "HH:mm")
        ' At 23:59 the window would start and end on the same minute, with the next minute already
        ' on the next day, so the rest is skipped.
        If Debut = "23:59" Then Return
        ' "00:00-00:00" is an empty window; the second one starts at the current minute and runs
        ' to 23:59, so it contains now.
        P.PlanifTime = "00:00-00:00|" & Debut & "-23:59"
        Assert.True(P.isExecutable)
        P.PlanifTime = "00:00-00:00"
        ' With only the empty window left, no time of day is allowed.
        Assert.False(P.isExecutable)
    End Sub

    <Fact>
    Public Sub ExecutionProperties_Planifie_JourMoisSemaineUneFois()
        ' Using the current minute as the planned time makes that time reached right now.
        Dim Heure As String = Format(Now, "HH:mm")
        ' Last run yesterday and today's time reached: due.
        Assert.True(Planifie(EP.Planif_Type.Chaque_jour, "", Heure, Now.AddDays(-1)).isExecutable)
        ' Heure déjà faite aujourd'hui
        Assert.False(Planifie(EP.Planif_Type.Chaque_jour, "", Heure, Now.AddSeconds(1)).isExecutable)
        ' Jour du mois saisi "05" ou "5"
        Assert.True(Planifie(EP.Planif_Type.Chaque_mois, "31|0" & Now.Day, Heure, Now.AddDays(-1)).isExecutable)
        ' Three days ahead is never today (Monday 1 gives Thursday 4), so a weekly plan on that
        ' day isn't due even though the time is reached.
        Assert.False(Planifie(EP.Planif_Type.Chaque_semaine, JoursFr((Now.DayOfWeek + 3) Mod 7), Heure, Now.AddDays(-1)).isExecutable)
        ' A one-time plan for today at the current minute, not yet run today, is due.
        Assert.True(Planifie(EP.Planif_Type.Une_fois, Today, Heure, Now.AddDays(-1)).isExecutable)
    End Sub

    <Fact>
    Public Sub clsPlanifTools_ReglagesEnregistresEtDateMiseAJour()
        ' A unique key under the test root, which Dispose removes.
        Dim Cle As String = "t" & Guid.NewGuid.ToString("N")
        ' Built with one more True than T2 below; the test expects IsExecutable on this instance
        ' to save the execution time.
        Dim T As New clsPlanifTools("ObsaTixTests", "Planif", Cle, True, True)
        Assert.True(T.IsExecutable)
        ' La date d'exécution a été enregistrée : un autre outil sur la même clé la relit
        Dim T2 As New clsPlanifTools("ObsaTixTests", "Planif", Cle, True)
        ' The date read by the second instance is within 5 seconds of now, so it was saved by the
        ' first call.
        Assert.True(Math.Abs((T2.GetLastExecDate - Now).TotalSeconds) < 5)
        ' Just run, with the default 12-hour interval: not due.
        Assert.False(T2.IsExecutable)
        ' 13 hours ago exceeds 12 hours; T is a different instance and must see it, so the date is
        ' read from storage and not kept in memory.
        T2.SetLastExecDate(Now.AddHours(-13))
        Assert.True(T.IsExecutable)
        ' The previous call saved "now" again, so an immediate second call isn't due.
        Assert.False(T.IsExecutable)
        Assert.Equal("Toutes les 12 heures", T.ToString)
    End Sub

    ''' <summary>Valide la fenêtre de paramètres dès qu'elle est affichée, après pModif.</summary>
    Private Shared Sub ValiderFenetre(pModif As Action(Of Form))
        ' Same polling as in the modal helper: the Forms timer ticks while ShowParamsWindows runs
        ' its modal loop.
        Dim Tm As New Timer With {.Interval = 100}
        AddHandler Tm.Tick, Sub()
                                ' The window is looked up by its Name in the open forms.
                                Dim F As Form = Application.OpenForms("frmPlanifParams")
                                If F Is Nothing OrElse Not F.Visible Then Exit Sub
                                Tm.Stop()
                                pModif(F)
                                ' F.Controls(name) looks only at direct children, so these
                                ' controls must sit directly on the form; clicking bValider saves
                                ' and closes it.
                                CType(F.Controls("bValider"), Button).PerformClick()
                            End Sub
        Tm.Start()
    End Sub

    <Fact>
    Public Sub clsPlanifTools_ShowParamsWindows_EditeEtEnregistre()
        Dim Cle As String = "t" & Guid.NewGuid.ToString("N")
        Dim T As New clsPlanifTools("ObsaTixTests", "Planif", Cle, True)
        ValiderFenetre(Sub(F)
                           ' Scheduled mode is selected first, then the frequency type, the days
                           ' and one time row.
                           CType(F.Controls("crExecPlanif"), RadioButton).Checked = True
                           F.Controls("cPlanifName").Text = "chaque mois"
                           ' "1, 15" is typed with a space, yet the saved plan reads "1,15", so
                           ' spaces are dropped.
                           F.Controls("tPlanifDays").Text = "1, 15"
                           CType(F.Controls("lHoraires"), DataGridView).Rows.Add("08:30")
                       End Sub)
        ' ShowParamsWindows returns True when the window is validated.
        Assert.True(T.ShowParamsWindows)
        ' A fresh instance on the same key reads back what the window saved.
        Assert.Equal("Chaque mois le(s) 1,15 à 08:30", New clsPlanifTools("ObsaTixTests", "Planif", Cle, True).ToString)
        ' Rouverte et validée sans changement, la planification régulière avancée reste la même
        Dim P As New EP With {.FreqScan = 5, .ExecIntervalType = EP.Interval_Type.secondes, .ExecPlanifDay = "Lundi|Mercredi", .PlanifTime = "08:00-12:00|14:00-18:00"}
        ' Captured before the window opens, to compare after it is validated unchanged.
        Dim Avant As String = P.ToString
        ' Built from an ExecutionProperties object instead of a stored key; GetObjectData returns
        ' the edited result.
        T = New clsPlanifTools(P)
        ' Une plage vide ajoutée en tête est ignorée
        ValiderFenetre(Sub(F) CType(F.Controls("lHoraires"), DataGridView).Rows.Insert(0, 1))
        ' Rows.Insert(0, 1) added one blank row at the top of the time windows before validation.
        Assert.True(T.ShowParamsWindows)
        ' Identical text shows the blank row was ignored and the seconds interval, days and
        ' windows were kept as they were.
        Assert.Equal(Avant, T.GetObjectData.ToString)
    End Sub

    ''' <summary>
    ''' The form is shown so the grid gets a handle and row selection works; ClearSelection then
    ''' drops the selection made when it was displayed.
    ''' </summary>
    Private Shared Function Grille(pNbLignes As Integer) As DataGridView
        Dim F As New Form
        Dim G As New DataGridView With {.Name = "G", .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
        G.Columns.Add("A", "Colonne A")
        G.Columns.Add("B", "Colonne B")
        For i = 0 To pNbLignes - 1
            G.Rows.Add("a" & i, "b" & i)
        Next
        F.Controls.Add(G)
        F.Show()
        G.ClearSelection()
        Return G
    End Function

    Private Shared Function Colonne(pG As DataGridView, pNom As String) As String
        ' Joins one column's values, skipping the blank new-row placeholder and turning Nothing
        ' into "".
        Return String.Join(",", (From R As DataGridViewRow In pG.Rows Where Not R.IsNewRow Select CStr(If(R.Cells(pNom).Value, ""))).ToArray)
    End Function

    <Fact>
    Public Sub DataGridViewTools_SupprimeRemplaceNumerote()
        Dim G = Grille(4)
        G.Rows(1).Selected = True
        G.Rows(2).Selected = True
        ' Rows 1 and 2 go, so a0..a3 becomes a0,a3.
        DataGridViewTools.DeleteSelectedRows(G)
        Assert.Equal("a0,a3", Colonne(G, "A"))
        ' Replaces the substring "a" with "x" in column A of every row.
        DataGridViewTools.SearchAndReplace(G, DataGridViewTools.enSelectionLignes.Toutes, "A", "a", "x", DataGridViewTools.enTypeRemplace.RemplaceDansTexte)
        Assert.Equal("x0,x3", Colonne(G, "A"))
        ' Recherche vide dans le texte, ligne de saisie vide comprise : rien à remplacer
        DataGridViewTools.SearchAndReplace(G, DataGridViewTools.enSelectionLignes.Toutes, "", "", "y", DataGridViewTools.enTypeRemplace.RemplaceDansTexte)
        ' An empty search text matches nothing, so neither the filled rows nor the new row change.
        Assert.Equal("x0,x3", Colonne(G, "A"))
        G.Rows(1).Selected = True
        ' Only selected row 1 (x3, b3) is touched; with the column name empty every column is
        ' searched, and with the default replace type a cell containing "3" gets its whole value
        ' replaced by "trois".
        DataGridViewTools.SearchAndReplace(G, DataGridViewTools.enSelectionLignes.Selectionnes, "", "3", "trois")
        Assert.Equal("x0,trois", Colonne(G, "A"))
        Assert.Equal("b0,trois", Colonne(G, "B"))
        DataGridViewTools.NumeroteLignes(G)
        ' Numbering is 1-based and stored as text, so the row at index 1 shows "2".
        Assert.Equal("2", G.Rows(1).HeaderCell.Value)
        DataGridViewTools.DeleteAllRow(G)
        ' Only the new-row placeholder remains, and Colonne skips it.
        Assert.Equal("", Colonne(G, "A"))
        ' Disposing the helper's form also disposes the grid.
        G.FindForm.Dispose()
    End Sub

    <Fact>
    Public Sub DataGridViewTools_DGVToDataTableEtLigneVide()
        Dim G = Grille(2)
        G.Rows(1).Cells("B").Value = Nothing
        ' The hidden column is still exported by default; passing True drops hidden columns,
        ' leaving one.
        G.Columns("B").Visible = False
        Dim Dt = DataGridViewTools.DGVToDataTable(G)
        Assert.Equal(2, Dt.Rows.Count)
        ' The DataTable column is named after the grid column and takes the header text as
        ' caption.
        Assert.Equal("Colonne A", Dt.Columns("A").Caption)
        Assert.Equal("a1", Dt.Rows(1)("A"))
        ' A Nothing cell becomes DBNull in the table.
        Assert.True(IsDBNull(Dt.Rows(1)("B")))
        Assert.Equal(1, DataGridViewTools.DGVToDataTable(G, True).Columns.Count)
        ' "0" and "0.00" make the row non-empty by default; with True, zero values count as empty.
        G.Rows(0).SetValues("0", "0.00")
        Assert.False(DataGridViewTools.RowTools.IsEmpty(G.Rows(0)))
        Assert.True(DataGridViewTools.RowTools.IsEmpty(G.Rows(0), True))
        G.Rows(1).SetValues("", Nothing)
        ' An empty string and Nothing are both empty.
        Assert.True(DataGridViewTools.RowTools.IsEmpty(G.Rows(1)))
        G.FindForm.Dispose()
    End Sub

    <Fact>
    Public Sub DataGridViewTools_CopieEtCollageDeLignes()
        Dim G = Grille(3)
        G.Rows(0).Selected = True
        G.Rows(2).Selected = True
        ' Copies rows 0 and 2 (a0, a2) to the clipboard.
        DataGridViewTools.ClipBoardTools.CopySelectedRows(G)
        Assert.True(DataGridViewTools.ClipBoardTools.ClipBoardContainsRow)
        G.ClearSelection()
        G.Rows(1).Selected = True
        DataGridViewTools.ClipBoardTools.InsertBeforeSelectedRow(G)
        ' The copied rows go before the selected row 1: a0, then a0 and a2, then a1 and a2.
        Assert.Equal("a0,a0,a2,a1,a2", Colonne(G, "A"))
        G.ClearSelection()
        ' Row 4 is the last a2; cutting it removes it from the grid.
        G.Rows(4).Selected = True
        DataGridViewTools.ClipBoardTools.CutSelectedRows(G)
        Assert.Equal("a0,a0,a2,a1", Colonne(G, "A"))
        ' Ligne de tableur (saut de ligne final) collée dans une liste liée à deux colonnes : le nom donne le code
        Dim Pays As New DataTable
        Pays.Columns.Add("Code") : Pays.Columns.Add("Nom")
        Pays.Rows.Add("F", "France") : Pays.Rows.Add("I", "Italie")
        G.Columns.Add(New DataGridViewComboBoxColumn With {.Name = "P", .DataSource = Pays, .ValueMember = "Code", .DisplayMember = "Nom"})
        G.ClearSelection()
        G.Rows(0).Selected = True
        ' Tab-separated with a final CRLF, the way a spreadsheet row is copied; the combo column
        ' gets the display name "Italie".
        Clipboard.SetText("1" & vbTab & "a5" & vbTab & "b5" & vbTab & "Italie" & vbCrLf)
        Dim Message As String = Nothing
        ' Any other form that opens, such as a message box, is closed and its title kept; Message
        ' staying Nothing proves the paste raised no dialog.
        Dim Tm As New Timer With {.Interval = 200}
        AddHandler Tm.Tick, Sub()
                                For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot G.FindForm).ToArray
                                    Message = F.Text : F.Close()
                                Next
                            End Sub
        Tm.Start()
        DataGridViewTools.ClipBoardTools.InsertBeforeSelectedRow(G)
        Tm.Stop()
        Assert.Null(Message)
        ' A single row is inserted before row 0, so the final line break doesn't add an extra row.
        Assert.Equal("a5,a0,a0,a2,a1", Colonne(G, "A"))
        ' The combo cell stores the value member "I" found from the pasted display name.
        Assert.Equal("I", G.Rows(0).Cells("P").Value)
        G.FindForm.Dispose()
    End Sub

    <Fact>
    Public Sub clsChrono_MesureArretEtRemiseAZero()
        ' The test expects True to start timing from construction.
        Dim C As New clsChrono(True)
        Threading.Thread.Sleep(120)
        C.Stop()
        Dim V As Long = C.Value
        ' Value is in 100-ns ticks: 120 ms is about 1,200,000; the range allows 0.1 s to 5 s.
        Assert.InRange(V, 1000000L, 50000000L)
        Threading.Thread.Sleep(30)
        ' Once stopped, the value no longer moves, even after another 30 ms.
        Assert.Equal(V, C.Value)
        ' ValueSeconds is ticks divided by 10^7, rounded to 2 decimals, e.g. 1,200,000 gives 0.12.
        Assert.Equal(Math.Round(V / 10000000.0, 2), C.ValueSeconds)
        C.AutoReset = True
        C.Start()
        Threading.Thread.Sleep(60)
        ' 60 ms is about 600,000 ticks; with AutoReset each read restarts the count, so the next
        ' read at once is below 500,000.
        Assert.True(C.Value >= 500000L)
        Assert.True(C.Value < 500000L)
    End Sub

    <Fact>
    Public Sub GoogleMap_GeocodeParLeRemplacant()
        ' Each line is "address;latitude;longitude", the list the local replacement server answers
        ' from.
        Dim Liste As String = Path.GetTempFileName
        File.WriteAllLines(Liste, {"1 rue de la République, 69001 Lyon;45.7670120;4.8361430"})
        ' Port 0 lets the system pick a free port, read back from LocalEndpoint.
        Dim Ecoute = GeoCode.ServeurGeoCode.Demarrer(0, Liste)
        Dim Avant As IWebProxy = WebRequest.DefaultWebProxy
        ' The default proxy sends the geocoding HTTP requests to the local server instead of the
        ' public service; Finally restores the previous proxy.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & CType(Ecoute.LocalEndpoint, IPEndPoint).Port)
        Try
            Dim X = GoogleMap.GetGeoCodeXML("1 rue de la République, 69001 Lyon")
            Assert.Equal(GoogleMap.enXMLStatus.OK, GoogleMap.XMLGetStatus(X))
            ' The coordinates come back as the exact text from the list, without reformatting.
            Assert.Equal("45.7670120", GoogleMap.XMLGetLatitude(X))
            Assert.Equal("4.8361430", GoogleMap.XMLGetLongitude(X))
            X = GoogleMap.GetGeoCodeXML("Nulle part")
            Assert.Equal(GoogleMap.enXMLStatus.ZERO_RESULTS, GoogleMap.XMLGetStatus(X))
            ' With no results the latitude reads as "0".
            Assert.Equal("0", GoogleMap.XMLGetLatitude(X))
            ' Les réponses lues sont refermées : les suivantes ne restent pas en attente d'une connexion.
            For i As Integer = 1 To 3
                ' Three more requests in a row must each get an answer.
                Assert.Equal(GoogleMap.enXMLStatus.OK, GoogleMap.XMLGetStatus(GoogleMap.GetGeoCodeXML("1 rue de la République, 69001 Lyon")))
            Next
        Finally
            WebRequest.DefaultWebProxy = Avant
            ' Stopping the listener frees the port.
            Ecoute.Stop()
        End Try
        ' Un état inconnu du lecteur n'est pas pris pour OK
        Dim Inconnu As New Xml.XmlDocument
        Inconnu.LoadXml("<GeocodeResponse><status>UNKNOWN_ERROR</status></GeocodeResponse>")
        ' A status the reader doesn't know maps to INVALID_XML.
        Assert.Equal(GoogleMap.enXMLStatus.INVALID_XML, GoogleMap.XMLGetStatus(Inconnu))
    End Sub
End Class
