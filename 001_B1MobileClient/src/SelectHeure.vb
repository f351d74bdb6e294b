''' <summary>
''' Provides a time-of-day picker built from a text box (Heure) and a combo box (cbHeure). The combo
''' list is rebuilt each time it drops down, running from StartHour to EndHour in MinutesInterval
''' steps, and picking an item copies it into the text box. When the text box loses focus and
''' AutoValidateHeure is on, ValidateHeure rewrites short typed entries into HH:mm form. Text,
''' TextChanged and ReadOnly pass straight through to the inner text box.
''' </summary>
Public Class SelectHeure
    Private _StartHour As Integer = 8
    Private _EndHour As Integer = 19
    Private _MinutesInterval As Integer = 30
    Private _DefaultValue As String = "08:00"
    Private _AutoValidateHeure As Boolean = True
    Private _Validating As Boolean = False

    <System.ComponentModel.DefaultValue(8)> Property StartHour() As Integer
        Get
            Return _StartHour
        End Get
        Set(ByVal value As Integer)
            _StartHour = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(19)> Property EndHour() As Integer
        Get
            Return _EndHour
        End Get
        Set(ByVal value As Integer)
            _EndHour = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue(30)> Property MinutesInterval() As Integer
        Get
            Return _MinutesInterval
        End Get
        Set(ByVal value As Integer)
            _MinutesInterval = value
        End Set
    End Property
    <System.ComponentModel.DefaultValue("08:00")> Property DefaultValue() As String
        Get
            Return _DefaultValue
        End Get
        Set(ByVal value As String)
            _DefaultValue = value
            ' Setting the default also replaces whatever time is currently shown.
            Me.Heure.Text = value
        End Set
    End Property
    Property AutoValidateHeure() As Boolean
        Get
            Return _AutoValidateHeure
        End Get
        Set(value As Boolean)
            _AutoValidateHeure = value
        End Set
    End Property
    ''' <summary>
    ''' Steps run in order, so each one sees the result of the earlier ones. Examples: "9" becomes
    ''' "09:00", "14" becomes "14:00", "9.30" becomes "09:30", "930" becomes "09:30" and "1430"
    ''' becomes "14:30". Text of any other shape is left as typed, and hour or minute ranges are not
    ''' checked.
    ''' </summary>
    Public Sub ValidateHeure()
        'valider heure

        _Validating = True

        If Me.Heure.Text.Length = 1 Then Me.Heure.Text = "0" & Me.Heure.Text & ":00"
        If Me.Heure.Text.Length = 2 Then Me.Heure.Text = Me.Heure.Text & ":00"
        Me.Heure.Text = Replace(Me.Heure.Text, ".", ":")

        ' A colon at index 1 means a one-digit hour, so a leading zero is added.
        If Me.Heure.Text.IndexOf(":") = 1 Then Me.Heure.Text = "0" & Me.Heure.Text

        If Me.Heure.Text.Length = 3 And Me.Heure.Text.IndexOf(":") < 0 Then Me.Heure.Text = "0" & Me.Heure.Text.Substring(0, 1) & ":" & Me.Heure.Text.Substring(1, 2)
        If Me.Heure.Text.Length = 4 AndAlso Me.Heure.Text.IndexOf(":") < 0 Then Me.Heure.Text = Me.Heure.Text.Substring(0, 2) & ":" & Me.Heure.Text.Substring(2, 2)

        _Validating = False

    End Sub

    Private Sub LoadcbHeure()

        'charge les heure dans la combobox
        Me.cbHeure.Items.Clear()
        ' An interval below 1 would never move dH forward, so the list is left empty instead.
        If Me._MinutesInterval < 1 Then Exit Sub

        ' The fixed date only carries the hour. The end hour is included, so 8 to 19 at 30 minutes
        ' gives 23 entries, from 08:00 to 19:00. Hours outside 0–23 make the Date constructor
        ' throw.
        Dim dH As New Date(2000, 1, 1, Me._StartHour, 0, 0)
        Dim dH2 As New Date(2000, 1, 1, Me._EndHour, 0, 0)
        While DateTime.Compare(dH, dH2) <= 0
            Me.cbHeure.Items.Add(Format(dH, "HH:mm"))
            dH = dH.AddMinutes(Me._MinutesInterval)
        End While

    End Sub

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Me.Heure.Text = Me._DefaultValue

    End Sub

    ''' <summary>
    ''' Rebuilding the list on every drop-down picks up any property changes made since the last
    ''' one.
    ''' </summary>
    Private Sub cbHeure_DropDown(sender As Object, e As System.EventArgs) Handles cbHeure.DropDown

        LoadcbHeure()

    End Sub

    Private Sub cbHeure_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbHeure.SelectedIndexChanged

        ' The guard skips the -1 index that occurs when no item is selected.
        If Me.cbHeure.SelectedIndex > -1 Then Me.Heure.Text = Me.cbHeure.SelectedItem.ToString()

    End Sub

    Private Sub Heure_LostFocus(sender As Object, e As EventArgs) Handles Heure.LostFocus

        If _AutoValidateHeure Then ValidateHeure()

    End Sub

    ''' <summary>
    ''' Reads and writes the inner text box, not the control's own text.
    ''' </summary>
    Overrides Property Text() As String
        Get
            Return Me.Heure.Text
        End Get
        Set(value As String)
            Me.Heure.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Hides the base event and raises it with the inner text box as sender.
    ''' </summary>
    Public Shadows Event TextChanged(sender As Object, e As EventArgs)
    Private Sub Heure_TextChanged(sender As Object, e As EventArgs) Handles Heure.TextChanged
        RaiseEvent TextChanged(sender, e)
    End Sub

    Public Property [ReadOnly]() As Boolean
        Get
            Return Me.Heure.ReadOnly
        End Get
        Set(value As Boolean)
            Me.Heure.ReadOnly = value
            ' The combo is disabled while read-only so that picking from the list cannot overwrite
            ' the text.
            Me.cbHeure.Enabled = Not Me.Heure.ReadOnly
        End Set
    End Property
End Class
