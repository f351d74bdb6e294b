''' <summary>
''' Measures the time between Start and Stop, or up to now while it is still running, in ticks or in
''' seconds rounded to two places. With AutoReset on, each read of Value calls Start again, so
''' consecutive reads give lap times. ValueSeconds and ToString both read Value, so they restart it
''' too.
''' </summary>
Public Class clsChrono
    Private _StartTime As DateTime
    Private _StopTime As DateTime
    Private _AutoReset As Boolean = False
    Private _Stopped As Boolean = False

    Sub New(Optional ByVal pAutoStart As Boolean = False, Optional ByVal pAutoReset As Boolean = False)
        AutoReset = pAutoReset
        If pAutoStart Then Start()
    End Sub

    Public Sub Start()
        _StartTime = DateTime.Now
        _StopTime = _StartTime
        _Stopped = False
    End Sub

    Public Sub [Stop]()
        _StopTime = Now()
        _Stopped = True
    End Sub

    Public ReadOnly Property Value() As Long
        Get
            Dim myStopTime As DateTime = DateTime.Now
            ' Until Stop is called after Start, the chronometer is still running and is measured
            ' up to now.
            If _Stopped Then
                myStopTime = _StopTime
            End If
            Dim res As Long = myStopTime.Ticks - _StartTime.Ticks
            If _AutoReset Then Start()
            Return res
        End Get
    End Property

    Public ReadOnly Property ValueSeconds() As Double
        Get
            ' Ticks are 100-nanosecond units, so 12,345,678 ticks divide to 1.2345678 seconds and
            ' round to 1.23.
            Return Math.Round(Me.Value / TimeSpan.TicksPerSecond, 2)
        End Get
    End Property

    Public ReadOnly Property StartTime() As DateTime
        Get
            Return _StartTime
        End Get
    End Property

    Public ReadOnly Property StopTime() As DateTime
        Get
            Return _StopTime
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' ToString stops the chronometer, so the printed interval ends at this call. Without
        ' AutoReset, later reads of Value return this same duration until Start is called again.
        [Stop]()
        Return _StartTime.ToString & " -> " & _StopTime.ToString & " = " & Me.ValueSeconds.ToString & " secs"
    End Function

    Public Property AutoReset() As Boolean
        Get
            Return _AutoReset
        End Get
        Set(ByVal value As Boolean)
            _AutoReset = value
        End Set
    End Property

End Class
