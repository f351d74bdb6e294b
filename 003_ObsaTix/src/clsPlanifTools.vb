Imports System.Windows.Forms

''' <summary>
''' Decides whether a scheduled task may run, using an ExecutionProperties object that is either
''' kept in memory or saved in the settings.
''' </summary>
Public Class clsPlanifTools
    Private execProp As ExecutionProperties

    Public AutoUpdateExecDate As Boolean = False

    Private AppName As String
    Private Section As String
    Private Clee As String
    Private FromLocal As Boolean = False
    Private AutoManaged As Boolean = False
    ''' <summary>
    ''' In auto-managed mode the properties are reloaded from the settings before every operation,
    ''' so changes made only in memory are replaced. An empty stored value gives default properties.
    ''' </summary>
    Private Sub getObjectProperties()
        If AutoManaged Then
            Dim strX As String = ""
            If FromLocal Then
                strX = LocalGetSetting(AppName, Section, Clee, "")
            Else
                strX = GlobalGetSetting(AppName, Section, Clee, "", Nothing)
            End If
            If strX <> "" Then
                execProp = ExecutionProperties.FromXML(strX)
            Else
                execProp = New ExecutionProperties
            End If
        End If
    End Sub
    ''' <summary>
    ''' Does nothing unless the instance was built with the settings constructor. Without that
    ''' constructor, changes live only in memory.
    ''' </summary>
    Private Sub SaveObjectProperties()
        If AutoManaged Then
            If FromLocal Then
                LocalSaveSetting(AppName, Section, Clee, execProp.ToXML)
            Else
                GlobalSaveSetting(AppName, Section, Clee, execProp.ToXML, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' TOOL110 : constructeur du tool avec sauvegarde automatique des paramètres
    ''' </summary>
    ''' <param name="pAppName"></param>
    ''' <param name="pSection"></param>
    ''' <param name="pClee"></param>
    ''' <param name="pFromLocal"></param>
    ''' <param name="pAutoUpdateExecDate"></param>
    ''' <remarks></remarks>
    Sub New(ByVal pAppName As String, ByVal pSection As String, ByVal pClee As String, _
           Optional ByVal pFromLocal As Boolean = False, Optional ByVal pAutoUpdateExecDate As Boolean = False)

        ' This constructor never sets execProp. It stays Nothing until one of the other methods
        ' loads it from the settings.
        AutoManaged = True

        AutoUpdateExecDate = pAutoUpdateExecDate
        AppName = pAppName
        Section = pSection
        Clee = pClee
        FromLocal = pFromLocal
    End Sub
    ''' <summary>
    ''' TOOL110 : Constructeur manuel du tool
    ''' </summary>
    ''' <param name="execPropParams"></param>
    ''' <param name="pAutoUpdateExecDate"></param>
    ''' <remarks></remarks>
    Sub New(Optional ByVal execPropParams As ExecutionProperties = Nothing, _
            Optional ByVal pAutoUpdateExecDate As Boolean = False)

        AutoUpdateExecDate = pAutoUpdateExecDate

        If execPropParams Is Nothing Then
            execProp = New ExecutionProperties()
        Else
            execProp = execPropParams
        End If

    End Sub
    ''' <summary>
    ''' TOOL110 : recupere la config courante
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetObjectData() As ExecutionProperties
        ' Does not reload the settings. In auto-managed mode this is Nothing before any other
        ' call.
        Return (execProp)
    End Function

    Public Sub SetLastExecDate(ByVal pLastExec As DateTime)
        getObjectProperties()
        execProp.LastExecution = pLastExec
        SaveObjectProperties()
    End Sub

    Public Function GetLastExecDate() As DateTime
        getObjectProperties()
        Return execProp.LastExecution
    End Function


    ''' <summary>
    ''' TOOL110 : affiche la fenetre de parametrage et sauvegarde si nécessaire
    ''' </summary>
    ''' <returns>True si les données sont valides</returns>
    ''' <remarks></remarks>
    Public Function ShowParamsWindows() As Boolean

        getObjectProperties()

        Using frmx As New frmPlanifParams
            frmx.Prop = execProp
            ' The settings are written only when the dialog is confirmed.
            If frmx.ShowDialog = DialogResult.OK Then
                execProp = frmx.Prop
                SaveObjectProperties()

                Return True
            End If
        End Using

        Return False

    End Function

    ''' <summary>
    ''' TOOL110 : indique si le programme est executable
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsExecutable() As Boolean

        getObjectProperties()

        If execProp.isExecutable Then
            ' With AutoUpdateExecDate, a positive answer also records now as the last execution
            ' and saves it, so a second call sees the new date.
            If AutoUpdateExecDate Then
                execProp.LastExecution = Now
                SaveObjectProperties()
            End If
            Return (True)
        End If

        Return False

    End Function

    ''' <summary>
    ''' TOOL110 : retourne la description du outil
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ToString() As String
        getObjectProperties()
        Return execProp.ToString
    End Function

End Class
