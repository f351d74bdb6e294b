' Holds a job's scheduling settings, decides from the clock whether the job is due, describes the
' settings as a French sentence, and round-trips them through SOAP XML. The enum-typed properties
' translate to and from the French strings kept in private fields. GetObjectData writes those
' strings, and the deserialization constructor reads them back. FromXML accepts the text that
' ToXML produces, checks the envelope's shape first, and returns a default instance on any
' mismatch or exception. isExecutable reads the mode, frequency and the PlanifLe/PlanifTime lists,
' and may raise LastExecution to 1980-01-01 as a side effect.
Imports System.IO
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Xml
Imports System.Xml.Schema

<Serializable()> Public Class ExecutionProperties
    Implements ISerializable

    ''' <summary>
    ''' Stored only as the IsPlanif flag: Planifié means run at fixed times, and any other value
    ''' means run repeatedly every FreqScan units.
    ''' </summary>
    Public Enum Exec_Type As Integer
        Planifié = 1
        Regulier = 2
    End Enum
    Public Enum Interval_Type As Integer
        secondes = 1
        minutes = 2
        heures = 3
    End Enum
    Public Enum Planif_Type As Integer
        Une_fois = 1
        Chaque_mois = 2
        Chaque_jour = 3
        Chaque_semaine = 4
    End Enum
    ''' <summary>
    ''' Reference point for both modes. A regular job is due FreqScan units after it, and a planned
    ''' time only fires if it is later than it.
    ''' </summary>
    Public LastExecution As Date
    Private IsPlanif As Boolean = False
    ''' <summary>
    ''' With Freqtype "heure", the defaults mean a regular job runs every 12 hours.
    ''' </summary>
    Public FreqScan As Integer = 12
    Private Freqtype As String = "heure"
    Private PlanifType As String
    Public PlanifTime As String
    ''' <summary>
    ''' Declared without a type so it can hold a Date for a one-time plan, or a "|"-separated list
    ''' of weekday names or month days for the other cases. Its members are late-bound.
    ''' </summary>
    Private PlanifLe
    Public Property ExecutionType As Exec_Type
        Get
            If IsPlanif Then
                Return Exec_Type.Planifié
            Else
                Return Exec_Type.Regulier
            End If
        End Get
        Set(value As Exec_Type)
            If value = Exec_Type.Planifié Then
                IsPlanif = True
            Else
                IsPlanif = False
            End If
        End Set
    End Property
    Public Property ExecIntervalType As Interval_Type
        Get
            ' An unrecognised Freqtype string matches no case, so the getter returns 0, which is
            ' not a member of Interval_Type.
            Select Case Freqtype
                Case "minute"
                    Return Interval_Type.minutes
                Case "heure"
                    Return Interval_Type.heures
                Case "seconde"
                    Return Interval_Type.secondes
            End Select
        End Get
        Set(value As Interval_Type)
            Select Case value
                Case Interval_Type.minutes
                    Freqtype = "minute"
                Case Interval_Type.heures
                    Freqtype = "heure"
                Case Interval_Type.secondes
                    Freqtype = "seconde"
            End Select
        End Set
    End Property
    Public Property ExecPlanifType As Planif_Type
        Get
            ' The stored strings must match exactly, including "chaque semaines". Any other text,
            ' including Nothing, makes the getter return 0.
            Select Case PlanifType
                Case "une fois"
                    Return Planif_Type.Une_fois
                Case "chaque semaines"
                    Return Planif_Type.Chaque_semaine
                Case "chaque mois"
                    Return Planif_Type.Chaque_mois
                Case "chaque jour"
                    Return Planif_Type.Chaque_jour
            End Select
        End Get
        Set(value As Planif_Type)
            Select Case value
                Case Planif_Type.Une_fois
                    PlanifType = "une fois"
                Case Planif_Type.Chaque_semaine
                    PlanifType = "chaque semaines"
                Case Planif_Type.Chaque_mois
                    PlanifType = "chaque mois"
                Case Planif_Type.Chaque_jour
                    PlanifType = "chaque jour"
            End Select
        End Set
    End Property
    Public Property ExecPlanifDay
        Get
            Return PlanifLe
        End Get
        Set(value)
            PlanifLe = value
        End Set
    End Property
    ''' <summary>
    ''' Saves the raw backing strings rather than the enum values, so the XML carries the French
    ''' text. Any exception is swallowed, which leaves the later entries unwritten.
    ''' </summary>
    Public Overridable Sub GetObjectData(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        Try
            info.AddValue("LastExecution", LastExecution)
            info.AddValue("IsPlanif", IsPlanif)
            info.AddValue("FreqScan", FreqScan)
            info.AddValue("Freqtype", Freqtype)
            info.AddValue("PlanifType", PlanifType)
            info.AddValue("PlanifTime", PlanifTime)
            info.AddValue("PlanifLe", PlanifLe)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The order matters: PlanifType must already be loaded before ExecPlanifType is tested below,
    ''' because that test decides whether PlanifLe is read as a Date or a String. If an entry is
    ''' missing, the exception stops reading, and the remaining fields keep their initial values.
    ''' </summary>
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        Try
            LastExecution = info.GetDateTime("LastExecution")
            IsPlanif = info.GetBoolean("IsPlanif")
            FreqScan = info.GetInt32("FreqScan")
            Freqtype = info.GetString("Freqtype")
            PlanifType = info.GetString("PlanifType")
            PlanifTime = info.GetString("PlanifTime")
            If IsPlanif Then
                If ExecPlanifType = Planif_Type.Une_fois Then
                    PlanifLe = info.GetDateTime("PlanifLe")
                Else
                    PlanifLe = info.GetString("PlanifLe")
                End If
            Else
                PlanifLe = info.GetString("PlanifLe")
            End If

        Catch ex As Exception

        End Try
    End Sub
    Public Sub New()

    End Sub
    ''' <summary>
    ''' GetBuffer returns the stream's whole internal array, including unused capacity. The trailing
    ''' zero bytes become NUL characters in the string, which FromXML trims off before parsing.
    ''' </summary>
    Public Function ToXML() As String
        Dim buffer As New MemoryStream
        Dim writer As New SoapFormatter
        writer.Serialize(buffer, Me)
        Return System.Text.Encoding.UTF8.GetString(buffer.GetBuffer())
    End Function
    Public Shared Function FromXML(sXML As String) As ExecutionProperties
        Try
            ' Any string that does not have the exact ExecutionProperties envelope shape yields a
            ' default instance. A string that is not XML at all makes LoadXml throw, and the Catch
            ' below gives the same default.
            If Not IsExecutionPropertiesSoap(sXML) Then
                Return New ExecutionProperties
            End If
            ' Le SoapFormatter de Mono ne relit pas un membre typé (xsi:type="xsd:dateTime") d'un objet
            ' ISerializable : les membres sont relus en texte, que GetDateTime, GetBoolean et GetInt32 convertissent.
            Dim doc As New XmlDocument() With {.XmlResolver = Nothing}
            doc.LoadXml(sXML.Trim(ChrW(0), ChrW(&HFEFF)))
            ' The path Envelope/Body/item/member reaches each serialized field element.
            For Each member As XmlElement In doc.SelectNodes("/*/*/*/*")
                member.RemoveAttribute("type", XmlSchema.InstanceNamespace)
            Next
            sXML = doc.OuterXml
            Dim reader As New SoapFormatter
            ' The array size is Length*3 + 1. UTF-8 needs at most 3 bytes per UTF-16 char, so the
            ' encoded text always fits, and any bytes left over stay zero.
            Dim Bytes(sXML.Length * 3) As Byte
            System.Text.Encoding.UTF8.GetBytes(sXML, 0, sXML.Length, Bytes, 0)
            Dim buffer As New MemoryStream(Bytes)
            reader.TypeFormat = System.Runtime.Serialization.Formatters.FormatterTypeStyle.XsdString
            Return DirectCast(reader.Deserialize(buffer), ExecutionProperties)
        Catch ex As Exception
            Return New ExecutionProperties
        End Try
    End Function
    ''' <summary>
    ''' Accepts only an Envelope whose sole child is Body, and whose sole child in turn is an
    ''' untyped ExecutionProperties element. Each member must be a leaf. Any xsi:type on a member
    ''' must use a prefix bound to the XML Schema namespace. For example, xsi:type="xsd:dateTime"
    ''' passes when xsd maps to that namespace.
    ''' </summary>
    Private Shared Function IsExecutionPropertiesSoap(sXML As String) As Boolean
        Dim doc As New XmlDocument()
        doc.XmlResolver = Nothing
        doc.LoadXml(sXML.Trim(ChrW(0), ChrW(&HFEFF)))
        Dim envelope As XmlElement = doc.DocumentElement
        If envelope Is Nothing OrElse envelope.LocalName <> "Envelope" Then Return False
        Dim bodies As XmlNodeList = envelope.SelectNodes("*")
        If bodies.Count <> 1 OrElse bodies(0).LocalName <> "Body" Then Return False
        Dim items As XmlNodeList = bodies(0).SelectNodes("*")
        If items.Count <> 1 OrElse items(0).LocalName <> GetType(ExecutionProperties).Name Then Return False
        Dim item As XmlElement = DirectCast(items(0), XmlElement)
        If item.GetAttribute("type", XmlSchema.InstanceNamespace) <> "" Then Return False
        For Each member As XmlElement In item.SelectNodes("*")
            If member.SelectNodes("*").Count > 0 Then Return False
            Dim xsiType As String = member.GetAttribute("type", XmlSchema.InstanceNamespace)
            If xsiType <> "" Then
                ' A type value without a colon gives the empty prefix, which is then checked
                ' against the default namespace.
                Dim prefix As String = If(xsiType.Contains(":"), xsiType.Substring(0, xsiType.IndexOf(":")), "")
                If member.GetNamespaceOfPrefix(prefix) <> XmlSchema.Namespace Then Return False
            End If
        Next
        Return True
    End Function
    Public Function isExecutable() As Boolean

        ' A never-run instance has Date.MinValue, so raising it to 1980 keeps the date arithmetic
        ' below in range, and the job is treated as long overdue.
        If LastExecution < New Date(1980, 1, 1) Then
            LastExecution = New Date(1980, 1, 1)
        End If

        Dim Lejour As Boolean = False
        Dim HeureOK As Boolean = False

        ' In regular mode, PlanifLe optionally limits the weekdays (for example "Lundi|Jeudi"),
        ' and an empty or missing value means every day.
        If Not IsPlanif Then
            If Not PlanifLe Is Nothing AndAlso PlanifLe.ToString <> "" Then
                Lejour = False
                For index = 0 To CType(PlanifLe.Split("|").Length, Integer) - 1 Step 1
                    Dim JourSemaine As DayOfWeek
                    Select Case CStr(PlanifLe.Split("|")(index))
                        Case "Lundi" : JourSemaine = DayOfWeek.Monday
                        Case "Mardi" : JourSemaine = DayOfWeek.Tuesday
                        Case "Mercredi" : JourSemaine = DayOfWeek.Wednesday
                        Case "Jeudi" : JourSemaine = DayOfWeek.Thursday
                        Case "Vendredi" : JourSemaine = DayOfWeek.Friday
                        Case "Samedi" : JourSemaine = DayOfWeek.Saturday
                        Case "Dimanche" : JourSemaine = DayOfWeek.Sunday
                    End Select
                    If JourSemaine = Now.DayOfWeek Then
                        Lejour = True
                        Exit For
                    End If
                Next
            Else
                Lejour = True
            End If
            If Lejour = True Then
                HeureOK = False
                ' In regular mode, PlanifTime is a "|"-separated list of "HH:mm-HH:mm" windows,
                ' and an empty value means any time. Each window needs a "-" and colons, or
                ' parsing throws.
                If PlanifTime <> "" Then
                    Dim countPlage As Integer = PlanifTime.Split("|").Length
                    ' Times of day are placed on the same fixed date so that only hours and
                    ' minutes are compared.
                    Dim NowValue As New DateTime(1950, 1, 1, Format(Now, "HH"), Format(Now, "mm"), 0)
                    For index = 0 To countPlage - 1 Step 1
                        Dim plage As String = PlanifTime.Split("|")(index)
                        Dim StartTime As String = plage.Split("-")(0)
                        Dim StartTimeX As New DateTime(1950, 1, 1, StartTime.Substring(0, StartTime.IndexOf(":")), StartTime.Substring(StartTime.IndexOf(":") + 1), 0)
                        Dim endTime As String = plage.Split("-")(1)
                        Dim endTimeX As New DateTime(1950, 1, 1, endTime.Substring(0, endTime.IndexOf(":")), endTime.Substring(endTime.IndexOf(":") + 1), 0)
                        ' The start is included and the end excluded, and NowValue has no seconds.
                        ' With "08:00-12:00" the job is allowed from 08:00 to 11:59, but not at 12:00.
                        If StartTimeX <= NowValue AndAlso NowValue < endTimeX Then
                            HeureOK = True
                            Exit For
                        End If
                    Next
                Else
                    HeureOK = True
                End If
            End If

            If Lejour = True And HeureOK = True Then

                Dim NextExec As Date
                ' With LastExecution at 10:00, FreqScan 12 and heures, NextExec is 22:00. The job
                ' is due only once Now is strictly later than that.
                Select Case ExecIntervalType
                    Case Interval_Type.heures
                        NextExec = LastExecution.AddHours(FreqScan)
                    Case Interval_Type.minutes
                        NextExec = LastExecution.AddMinutes(FreqScan)
                    Case Interval_Type.secondes
                        NextExec = LastExecution.AddSeconds(FreqScan)
                End Select

                If NextExec < Now Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else

            ' In planned mode, PlanifTime lists single "HH:mm" times, not windows. PlanifLe holds
            ' month days, weekday names or one date, depending on the plan type.
            Select Case ExecPlanifType
                Case Planif_Type.Chaque_jour
                    Lejour = True
                Case Planif_Type.Chaque_mois
                    For index = 0 To CType(PlanifLe.Split("|").Length, Integer) - 1 Step 1
                        ' Compared as numbers, so a day stored as "05" or "5" matches the 5th.
                        If Val(PlanifLe.Split("|")(index)) = Now.Day Then
                            Lejour = True
                            Exit For
                        End If
                    Next
                Case Planif_Type.Chaque_semaine
                    For index = 0 To CType(PlanifLe.Split("|").Length, Integer) - 1 Step 1
                        Dim JourSemaine As DayOfWeek
                        Select Case CStr(PlanifLe.Split("|")(index))
                            Case "Lundi" : JourSemaine = DayOfWeek.Monday
                            Case "Mardi" : JourSemaine = DayOfWeek.Tuesday
                            Case "Mercredi" : JourSemaine = DayOfWeek.Wednesday
                            Case "Jeudi" : JourSemaine = DayOfWeek.Thursday
                            Case "Vendredi" : JourSemaine = DayOfWeek.Friday
                            Case "Samedi" : JourSemaine = DayOfWeek.Saturday
                            Case "Dimanche" : JourSemaine = DayOfWeek.Sunday
                        End Select
                        If JourSemaine = Now.DayOfWeek Then
                            Lejour = True
                            Exit For
                        End If
                    Next

                Case Planif_Type.Une_fois
                    ' Both sides are formatted as day/month/year, so the time of day in
                    ' ExecPlanifDay is ignored.
                    If Format(ExecPlanifDay, "dd/MM/yyyy") = Format(Now, "dd/MM/yyyy") Then
                        Lejour = True
                    End If

            End Select

            If Lejour Then
                Dim countPlage As Integer = PlanifTime.Split("|").Length
                Dim NowValue As New DateTime(1950, 1, 1, Format(Now, "HH"), Format(Now, "mm"), 0)
                For index = 0 To countPlage - 1 Step 1
                    Dim plage As String = PlanifTime.Split("|")(index)
                    ' Each planned time is built on today's date. For example, "14:30" becomes
                    ' today at 14:30:00.
                    Dim PlanifDateHeure As New DateTime(Now.Year, Now.Month, Now.Day, plage.Substring(0, plage.IndexOf(":")), plage.Substring(plage.IndexOf(":") + 1), 0)
                    ' A time fires once it has passed and only while it is later than
                    ' LastExecution. With "08:00|14:00", LastExecution at today 08:05 and Now at
                    ' 14:02, 08:00 is skipped and 14:00 returns True.
                    If PlanifDateHeure <= Now And PlanifDateHeure > LastExecution Then
                        Return True
                    End If
                Next
            End If
            Return False
        End If
    End Function
    ''' <summary>
    ''' Builds a French description. A planned example is "Chaque semaine le(s) Lundi,Jeudi à
    ''' 08:00,14:00". A regular example is "Toutes les 12 heures les Lundi de 08:00 à 12:00 et de
    ''' 14:00 à 18:00".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim Value As String = ""
        If IsPlanif Then
            Select Case ExecPlanifType
                Case Planif_Type.Chaque_jour
                    Value = "Chaque jour"
                Case Planif_Type.Chaque_mois
                    Value = "Chaque mois"
                Case Planif_Type.Chaque_semaine
                    Value = "Chaque semaine"
                Case Planif_Type.Une_fois
                    Value = "Une fois le " & Format(CDate(ExecPlanifDay), "dd/MM/yyyy")
            End Select
            If ExecPlanifType = Planif_Type.Chaque_mois OrElse ExecPlanifType = Planif_Type.Chaque_semaine Then
                Dim CountDay As Integer = PlanifLe.Split("|").Length
                Value &= " le(s) "
                For index = 0 To CountDay - 1 Step 1
                    Dim Daytext As String = PlanifLe.Split("|")(index)
                    Value &= Daytext & ","
                Next
                ' Drops the comma left after the last list item.
                Value = Value.Substring(0, Value.Length - 1)
            End If

            Value &= " à "

            Dim CountPlage As Integer = PlanifTime.Split("|").Length
            For index1 = 0 To CountPlage - 1 Step 1
                Dim Plagetext As String = PlanifTime.Split("|")(index1)
                Value &= Plagetext & ","
            Next
            Value = Value.Substring(0, Value.Length - 1)
        Else

            ' Freqtype stores the singular unit, so an "s" is appended: "heure" becomes "heures".
            Value = "Toutes les " & FreqScan.ToString & " " & Freqtype & "s"

            If PlanifLe Is Nothing = False AndAlso PlanifLe.ToString <> "" Then
                Dim CountDay As Integer = PlanifLe.Split("|").Length
                Value &= " les "
                For index = 0 To CountDay - 1 Step 1
                    Dim Daytext As String = PlanifLe.Split("|")(index)
                    Value &= Daytext & ","
                Next
                Value = Value.Substring(0, Value.Length - 1)
            End If

            If PlanifTime <> "" Then
                Dim CountPlage As Integer = PlanifTime.Split("|").Length
                Value &= " de "

                For index = 0 To CountPlage - 1 Step 1
                    Dim Splage As String = PlanifTime.Split("|")(index)
                    Dim sTime As String = Splage.Split("-")(0)
                    Dim eTime As String = Splage.Split("-")(1)
                    Value &= sTime & " à " & eTime & " et de "
                Next
                ' Removes the trailing " et de ", which is exactly 7 characters, left after the
                ' last window.
                Value = Value.Substring(0, Value.Length - 7)
            End If
        End If
        Return Value
    End Function

End Class
