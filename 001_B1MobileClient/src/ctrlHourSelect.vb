''' <summary>
''' A combo box for choosing a time of day. Each time the list drops down it is refilled with
''' "HH:mm" entries from StartHour to EndHour, MinutesInterval apart. ValidateHeure reshapes typed
''' text into "HH:mm" and runs on focus loss when AutoValidateHeure is set.
''' </summary>
Public Class ctrlHourSelect
    Inherits ComboBox

    Private _StartHour As Integer = 8
    Private _EndHour As Integer = 19
    Private _MinutesInterval As Integer = 30
    Private _AutoValidateHeure As Boolean = True
    Private _DefaultValue As String = "08:00"
    Private _Validating As Boolean = False

    <ComponentModel.DefaultValue(8)>
    Public Property StartHour() As Integer
        Get
            Return _StartHour
        End Get
        Set(ByVal value As Integer)
            _StartHour = value
        End Set
    End Property

    <ComponentModel.DefaultValue(19)>
    Public Property EndHour() As Integer
        Get
            Return _EndHour
        End Get
        Set(ByVal value As Integer)
            _EndHour = value
        End Set
    End Property

    <ComponentModel.DefaultValue(30)>
    Public Property MinutesInterval() As Integer
        Get
            Return _MinutesInterval
        End Get
        Set(ByVal value As Integer)
            _MinutesInterval = value
        End Set
    End Property

    Public Property AutoValidateHeure() As Boolean
        Get
            Return _AutoValidateHeure
        End Get
        Set(ByVal value As Boolean)
            _AutoValidateHeure = value
        End Set
    End Property

    <ComponentModel.DefaultValue("08:00")>
    Public Property DefaultValue() As String
        Get
            Return _DefaultValue
        End Get
        Set(ByVal value As String)
            _DefaultValue = value
            ' Setting the default also replaces the text currently shown.
            Text = value
        End Set
    End Property

    Private Sub ctrlHourSelect_DropDown(sender As Object, e As EventArgs) Handles Me.DropDown
        Items.Clear()
        ' A step below one would never advance the loop below, so the list is left empty.
        If _MinutesInterval < 1 Then Exit Sub

        ' The fixed date only lets AddMinutes do the stepping. An hour outside 0 to 23 makes the
        ' Date constructor throw.
        Dim DT1 As New Date(2000, 1, 1, _StartHour, 0, 0)
        Dim DT2 As New Date(2000, 1, 1, _EndHour, 0, 0)

        ' EndHour is included: the defaults 8, 19 and 30 give 08:00, 08:30 … 19:00, which is 23
        ' entries.
        Do While DT1 <= DT2
            Items.Add(Strings.Format(DT1, "HH:mm"))
            DT1 = DT1.AddMinutes(_MinutesInterval)
        Loop

    End Sub

    Private Sub ctrlHourSelect_LostFocus(sender As Object, e As EventArgs) Handles Me.LostFocus
        If _AutoValidateHeure Then
            ValidateHeure()
        End If
    End Sub

    Public Sub ValidateHeure()
        _Validating = True
        'Rem peuvent rentrer un seul chiffre pour l'heure plaine par ex "9" qui se transf-> "09:00"
        If Text.Length = 1 Then
            Text = "0" & Text & ":00"
        End If
        'Rem peuvent rentrer un heure sans minutes par ex "10" qui se transf-> "10:00"
        If Text.Length = 2 Then
            Text = Text & ":00"
        End If
        ' Padding by length runs before dots become colons. So "9.30" turns into "9:30" here and
        ' gets its leading zero next.
        Text = Replace(Text, ".", ":")
        'Rem par ex 9:30 ou ce cas
        If Text.IndexOf(":") = 1 Then
            Text = "0" & Text
        End If
        'Rem par ex 930 ou ce cas
        If Text.Length = 3 And Text.IndexOf(":") < 0 Then
            ' Three digits are read as one hour digit and two minute digits, so "930" becomes
            ' "09:30".
            Text = "0" & Text.Substring(0, 1) & ":" & Text.Substring(1, 2)
        End If
        'Rem par ex "1200" ou ce cas
        If Text.Length = 4 _
        AndAlso Text.IndexOf(":") < 0 _
        Then
            ' Four digits split evenly, so "1200" becomes "12:00". Any other input stays as typed.
            Text = Text.Substring(0, 2) & ":" & Text.Substring(2, 2)
        End If

        _Validating = False
    End Sub


End Class
