''' <summary>
''' Dialog that edits an ExecutionProperties object passed in through Prop, either as a regular
''' interval run or as a planned run (daily, weekly, monthly or once). Load copies Prop into the
''' controls. The mode and planning-type handlers all call ActivateItems, so only the controls of
''' the current choice are shown. The validate button checks the input and writes it back into the
''' same Prop object, with days and times as pipe-separated strings that Load splits again. The
''' caller sets Prop before showing the form and reads DialogResult, which is OK only after a
''' successful validation and Abort on any other close.
''' </summary>
Public Class frmPlanifParams
    ''' <summary>
    ''' Object being edited; the caller assigns it before the form loads and reads it back after OK,
    ''' since validation writes into this same instance. If it is left Nothing, Load replaces it
    ''' with a new default object.
    ''' </summary>
    Public Prop As ExecutionProperties = Nothing

    ''' <summary>
    ''' Set to True only by a successful validation; FormClosing turns it into OK or Abort.
    ''' </summary>
    Private ValideReturn As Boolean = False

#Region "mIhm"
    'activer les element selon la sélection User dans le parametrageg de l'exécution
    Private Sub ActivateItems()
        ' Regular mode hides all planning controls and shows the frequency and its unit. The day
        ' list and time grid appear only when the advanced option is ticked, and the grid shows
        ' both begin and end columns because regular runs store time ranges.
        If crExecRegul.Checked = True Then
            lPlanif.Visible = False
            cPlanifName.Visible = False
            cPlanifUneFois_Date.Visible = False
            tPlanifDays.Visible = False
            ldescDays.Visible = False
            tFreqScan.Visible = True
            cInterval.Visible = True
            chDefineRegulAv.Visible = True

            If chDefineRegulAv.Checked = True Then
                lDays.Visible = True
                lWeekDays.Visible = True
                lHeures.Visible = True
                lHoraires.Visible = True
            Else
                lDays.Visible = False
                lWeekDays.Visible = False
                lHeures.Visible = False
                lHoraires.Visible = False
            End If

            DebH.HeaderText = "Début"
            FinH.HeaderText = "Fin"
            FinH.Visible = True
        Else
            'planification
            lPlanif.Visible = True
            cPlanifName.Visible = True
            ' The date picker and the month-day text box follow the planning type's text, so they
            ' appear only for "une fois" and "chaque mois" respectively.
            cPlanifUneFois_Date.Visible = cPlanifName.Text = "une fois"
            tPlanifDays.Visible = cPlanifName.Text = "chaque mois"
            ldescDays.Visible = tPlanifDays.Visible

            tFreqScan.Visible = False
            cInterval.Visible = False
            chDefineRegulAv.Visible = False

            ' The day-list control is hidden only for "chaque jour", while the weekday list is
            ' shown only for "chaque semaine"; planned runs store single times, so the end column
            ' is hidden.
            lDays.Visible = If(cPlanifName.Text = "chaque jour", False, True)
            lWeekDays.Visible = If(cPlanifName.Text = "chaque semaine", True, False)
            lHeures.Visible = True
            lHoraires.Visible = True
            FinH.Visible = False
            DebH.HeaderText = "Horaires"

            ' With no day controls shown for a daily plan, the grid is given a height of 154
            ' instead of 90.
            If cPlanifName.Text = "chaque jour" Then
                lHoraires.Height = 154
            Else
                lHoraires.Height = 90
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each of these handlers only recomputes visibility, so any change of mode, advanced option or
    ''' planning type refreshes the layout, including changes made by Load.
    ''' </summary>
    Private Sub chDefineRegulAv_CheckedChanged(sender As Object, e As EventArgs) Handles chDefineRegulAv.CheckedChanged
        ActivateItems()
    End Sub

    Private Sub crExecRegul_CheckedChanged(sender As Object, e As EventArgs) Handles crExecRegul.CheckedChanged
        ActivateItems()
    End Sub

    Private Sub crExecPlanif_CheckedChanged(sender As Object, e As EventArgs) Handles crExecPlanif.CheckedChanged
        ActivateItems()
    End Sub

    Private Sub cPlanifName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cPlanifName.SelectedIndexChanged
        ActivateItems()
    End Sub

    Private Sub frmPlanifParams_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Closing through the cancel button, the window's close box or any other path leaves
        ' ValideReturn False and reports Abort; only bValider sets it before closing.
        If ValideReturn Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Abort
        End If

    End Sub

#End Region

    Private Sub frmPlanifParams_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Reset on every load so a reused form instance cannot report OK from an earlier
        ' validation.
        ValideReturn = False

        'Si pas de parametre envoyé alors on en crée un par defaut
        If Prop Is Nothing Then
            Prop = New ExecutionProperties
        End If

        'Derniere execution
        If Prop.LastExecution = Date.MinValue Then
            tLastExec.Text = "Pas encore exécuté"
        Else
            tLastExec.Text = Format(Prop.LastExecution, "Le dd/MM/yyyy à HH:mm")
        End If

        'Determine si l'execution est regulier ou planif
        If Prop.ExecutionType = ExecutionProperties.Exec_Type.Regulier Then
            'Execution regulière
            crExecRegul.Checked = True
            ' An interval type matching none of the three cases leaves the unit box unchanged.
            Select Case Prop.ExecIntervalType
                Case ExecutionProperties.Interval_Type.heures
                    cInterval.Text = "heures"
                Case ExecutionProperties.Interval_Type.minutes
                    cInterval.Text = "minutes"
                Case ExecutionProperties.Interval_Type.secondes
                    cInterval.Text = "secondes"
            End Select
            tFreqScan.Text = Prop.FreqScan.ToString

            ' The advanced section is ticked when either the day string or the time string is
            ' non-empty.
            If Not Prop.ExecPlanifDay = "" OrElse Not Prop.PlanifTime = "" Then
                'Parametrage avancé
                chDefineRegulAv.Checked = True

                'jours
                If Not Prop.ExecPlanifDay = "" Then
                    ' ExecPlanifDay holds weekday item texts separated by pipes; each piece is
                    ' looked up by its exact text in the list and ticked.
                    For j = 0 To Prop.ExecPlanifDay.ToString.Split("|").Length - 1
                        lWeekDays.SetItemChecked(lWeekDays.Items.IndexOf(Prop.ExecPlanifDay.ToString.Split("|")(j)), True)
                    Next
                End If

                'horaires
                If Not Prop.PlanifTime.ToString = "" Then
                    ' Regular times are stored as begin-end pairs, e.g. "08:00-12:00|14:00-18:00"
                    ' gives two rows, the first with 08:00 and 12:00. Row j is filled right after
                    ' it is added, so row indexes match piece indexes.
                    For j = 0 To Prop.PlanifTime.ToString.Split("|").Length - 1
                        Dim hr As String = Prop.PlanifTime.ToString.Split("|")(j)

                        lHoraires.Rows.Add()

                        lHoraires.Item("DebH", j).Value = hr.Split("-")(0)
                        lHoraires.Item("FinH", j).Value = hr.Split("-")(1)
                    Next
                End If

            Else
                chDefineRegulAv.Checked = False
            End If

        Else
            'Execution planifié
            crExecPlanif.Checked = True

            'Type de planification
            Select Case Prop.ExecPlanifType
                Case ExecutionProperties.Planif_Type.Chaque_jour
                    cPlanifName.Text = "chaque jour"
                Case ExecutionProperties.Planif_Type.Chaque_mois
                    cPlanifName.Text = "chaque mois"
                    ' Month days are stored pipe-separated but edited comma-separated, so
                    ' "1|15|31" shows as "1,15,31".
                    tPlanifDays.Text = Prop.ExecPlanifDay.ToString.Replace("|", ",")

                Case ExecutionProperties.Planif_Type.Chaque_semaine
                    cPlanifName.Text = "chaque semaine"
                    If Not Prop.ExecPlanifDay = "" Then
                        For j = 0 To Prop.ExecPlanifDay.ToString.Split("|").Length - 1
                            lWeekDays.SetItemChecked(lWeekDays.Items.IndexOf(Prop.ExecPlanifDay.ToString.Split("|")(j)), True)
                        Next
                    End If

                Case ExecutionProperties.Planif_Type.Une_fois
                    cPlanifName.Text = "une fois"
                    ' For a one-time plan ExecPlanifDay holds the date itself, converted
                    ' implicitly to the picker's value; the validate button stores it back the
                    ' same way.
                    cPlanifUneFois_Date.Value = Prop.ExecPlanifDay
            End Select

            'horaires
            If Not Prop.PlanifTime = "" Then
                For j = 0 To Prop.PlanifTime.ToString.Split("|").Length - 1
                    Dim hr As String = Prop.PlanifTime.ToString.Split("|")(j)

                    lHoraires.Rows.Add()

                    ' Planned runs store single times only, so each piece goes into the begin
                    ' column.
                    lHoraires.Item("DebH", j).Value = hr
                Next
            End If
        End If

    End Sub

    Private Sub bAnnuler_Click(sender As Object, e As EventArgs) Handles bAnnuler.Click
        Me.Close()
    End Sub

    Private Sub bValider_Click(sender As Object, e As EventArgs) Handles bValider.Click

        ' Ticked weekdays are joined with pipes before the mode is known, e.g. two ticked items
        ' give "first|second". Later branches keep, clear or replace this value.
        Dim sPlanifDays As Object = ""

        For i = 0 To lWeekDays.CheckedItems.Count - 1
            If i > 0 Then
                sPlanifDays = sPlanifDays + "|"
            End If
            sPlanifDays = sPlanifDays + lWeekDays.CheckedItems(i).ToString
        Next

        If crExecRegul.Checked Then
            'Controles
            If tFreqScan.Text = "" Then
                MsgBox("Fréquence non valide")
                Exit Sub
            End If

            Dim sPlanifTime As String = ""
            If chDefineRegulAv.Checked = True Then
                For i = 0 To lHoraires.Rows.Count - 1
                    ' Rows with an empty begin or end cell are skipped without a message.
                    If Not lHoraires.Item("DebH", i).Value = "" AndAlso Not lHoraires.Item("FinH", i).Value = "" Then

                        'On controle que la valeur saisie soit dans le bon format: HH:mm
                        Dim vDateTime As String = lHoraires.Item("DebH", i).Value
                        Dim vH As Integer
                        Dim vM As Integer
                        ' A time passes when it has five characters, a colon at index 2 and
                        ' integer text on both sides, so "07:30" passes while "7:30" fails on
                        ' length.
                        If Not vDateTime.Length = 5 OrElse Not vDateTime.Substring(2, 1) = ":" Then
                            MsgBox("Le format des heures doit être HH:mm", MsgBoxStyle.Exclamation, Me.Text)
                            Exit Sub
                        End If
                        If Not Integer.TryParse(vDateTime.Substring(0, 2), vH) OrElse Not Integer.TryParse(vDateTime.Substring(3, 2), vM) Then
                            MsgBox("Le format des heures doit être HH:mm", MsgBoxStyle.Exclamation, Me.Text)
                            Exit Sub
                        End If
                        If sPlanifTime <> "" Then
                            sPlanifTime = sPlanifTime + "|"
                        End If
                        ' The begin time is appended with a trailing dash and the end time
                        ' completes the pair, with pipes between pairs, which is the format Load
                        ' splits.
                        sPlanifTime = sPlanifTime + vDateTime + "-"

                        'On controle que la valeur saisie soit dans le bon format: HH:mm
                        vDateTime = lHoraires.Item("FinH", i).Value
                        If Not vDateTime.Length = 5 OrElse Not vDateTime.Substring(2, 1) = ":" Then
                            MsgBox("Le format des heures doit être HH:mm", MsgBoxStyle.Exclamation, Me.Text)
                            Exit Sub
                        End If
                        If Not Integer.TryParse(vDateTime.Substring(0, 2), vH) OrElse Not Integer.TryParse(vDateTime.Substring(3, 2), vM) Then
                            MsgBox("Le format des heures doit être HH:mm", MsgBoxStyle.Exclamation, Me.Text)
                            Exit Sub
                        End If
                        sPlanifTime = sPlanifTime + vDateTime
                    End If
                Next
            Else
                ' Without the advanced option both strings are cleared, so neither ticked weekdays
                ' nor old ranges are stored.
                sPlanifTime = ""
                sPlanifDays = ""
            End If
            'prop
            Prop.ExecutionType = ExecutionProperties.Exec_Type.Regulier
            Prop.FreqScan = tFreqScan.Text
            ' A unit text matching none of the three cases leaves ExecIntervalType at its previous
            ' value.
            Select Case cInterval.Text
                Case "heures"
                    Prop.ExecIntervalType = ExecutionProperties.Interval_Type.heures
                Case "minutes"
                    Prop.ExecIntervalType = ExecutionProperties.Interval_Type.minutes
                Case "secondes"
                    Prop.ExecIntervalType = ExecutionProperties.Interval_Type.secondes
            End Select
            Prop.ExecPlanifDay = sPlanifDays
            Prop.PlanifTime = sPlanifTime

        Else
            Dim sPlanifTime As String = ""
            For i = 0 To lHoraires.Rows.Count - 1
                ' Planned mode reads only the begin column; valid times are joined with pipes,
                ' e.g. "08:00|20:00".
                If Not lHoraires.Item("DebH", i).Value = "" Then

                    'On controle que la valeur saisie soit dans le bon format: HH:mm
                    Dim vDateTime As String = lHoraires.Item("DebH", i).Value
                    Dim vH As Integer
                    Dim vM As Integer
                    If Not vDateTime.Length = 5 OrElse Not vDateTime.Substring(2, 1) = ":" Then
                        MsgBox("Le format des heures doit être HH:mm", MsgBoxStyle.Exclamation, Me.Text)
                        Exit Sub
                    End If
                    If Not Integer.TryParse(vDateTime.Substring(0, 2), vH) OrElse Not Integer.TryParse(vDateTime.Substring(3, 2), vM) Then
                        MsgBox("Le format des heures doit être HH:mm", MsgBoxStyle.Exclamation, Me.Text)
                        Exit Sub
                    End If

                    If sPlanifTime <> "" Then
                        sPlanifTime = sPlanifTime + "|"
                    End If
                    sPlanifTime = sPlanifTime + vDateTime
                End If
            Next

            ' A planned run needs at least one time, whatever the planning type.
            If sPlanifTime = "" Then
                MsgBox("Veuillez définir au moins une heure d'exécution", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            'prop
            Select Case cPlanifName.Text
                Case "chaque jour"
                    cPlanifName.Text = "chaque jour"
                    Prop.ExecPlanifType = ExecutionProperties.Planif_Type.Chaque_jour

                Case "chaque mois"
                    ' Month days come from the text box instead of the weekday list, so the value
                    ' built from ticked weekdays is discarded.
                    sPlanifDays = ""
                    For i = 0 To tPlanifDays.Text.Split(",").Length - 1

                        ' Each comma-separated piece is trimmed; an empty piece, from an empty box
                        ' or a trailing comma, stops validation.
                        Dim sDay As String = tPlanifDays.Text.Split(",")(i).Trim

                        If Not String.IsNullOrEmpty(sDay) Then
                            ' A day is kept only when it equals Objets.StrOnlyNums applied to
                            ' itself and lies between 1 and 31.
                            If Not Objets.StrOnlyNums(sDay, False, False, False) = sDay OrElse Integer.Parse(sDay) < 1 OrElse Integer.Parse(sDay) > 31 Then
                                MsgBox("Veuillez définir des jours d'exécution valides (séparés par des vigules)", MsgBoxStyle.Exclamation, Me.Text)
                                Exit Sub
                            Else
                                ' Every kept day gets a trailing pipe, e.g. " 1, 15,31" builds
                                ' "1|15|31|", and the last pipe is then removed to give "1|15|31".
                                sPlanifDays = sPlanifDays + sDay + "|"
                            End If
                        Else
                            MsgBox("Veuillez définir des jours", MsgBoxStyle.Exclamation, Me.Text)
                            Exit Sub
                        End If
                    Next

                    'on enleve le dernier "|"
                    sPlanifDays = sPlanifDays.Substring(0, sPlanifDays.Length - 1)
                    If sPlanifDays = "" Then
                        MsgBox("Veuillez définir des jours d'exécution valides (séparés par des vigules)", MsgBoxStyle.Exclamation, Me.Text)
                        Exit Sub
                    End If

                    Prop.ExecPlanifType = ExecutionProperties.Planif_Type.Chaque_mois

                Case "chaque semaine"
                    ' A weekly plan requires at least one ticked weekday.
                    If sPlanifDays = "" Then
                        MsgBox("Veuillez définir des jours d'exécution", MsgBoxStyle.Exclamation, Me.Text)
                        Exit Sub
                    End If
                    Prop.ExecPlanifType = ExecutionProperties.Planif_Type.Chaque_semaine
                Case "une fois"
                    Prop.ExecPlanifType = ExecutionProperties.Planif_Type.Une_fois
                    ' For a one-time plan the day string is replaced by the picker's date.
                    sPlanifDays = cPlanifUneFois_Date.Value
            End Select
            'prop
            Prop.ExecutionType = ExecutionProperties.Exec_Type.Planifié
            Prop.ExecPlanifDay = sPlanifDays
            Prop.PlanifTime = sPlanifTime
        End If

        ' Reached only after every check passed and Prop was updated; Close then raises
        ' FormClosing, which reports OK.
        ValideReturn = True

        Me.Close()

    End Sub
End Class
