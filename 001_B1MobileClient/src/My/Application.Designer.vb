' Démarrage de l'application (My.Application) : la fenêtre principale est frmMaster
Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        ''' <summary>
        ''' L'instance par défaut My.Forms.frmMaster devient la fenêtre principale : frmMaster.X et
        ''' frmMasterInstance désignent donc la même fenêtre.
        ''' </summary>
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.B1MobileClient.frmMaster
        End Sub
    End Class

End Namespace
