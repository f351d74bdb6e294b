' Réglages de l'application (portée application) : lus dans B1MobileClient.exe.config

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>Identifiant de l'utilisateur (B1MLogin) : partie de chaque nom de fichier échangé</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property Login() As String
            Get
                Return CType(Me("Login"), String)
            End Get
        End Property

        ''' <summary>Serveur FTP, sous la forme hôte:port</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property FTPServeur() As String
            Get
                Return CType(Me("FTPServeur"), String)
            End Get
        End Property

        ''' <summary>Utilisateur FTP</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property FTPUtilisateur() As String
            Get
                Return CType(Me("FTPUtilisateur"), String)
            End Get
        End Property

        ''' <summary>Mot de passe FTP</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property FTPMotDePasse() As String
            Get
                Return CType(Me("FTPMotDePasse"), String)
            End Get
        End Property

        ''' <summary>Répertoire distant de départ</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("/")>
        Public ReadOnly Property FTPRepertoire() As String
            Get
                Return CType(Me("FTPRepertoire"), String)
            End Get
        End Property

        ''' <summary>Répertoire distant des fichiers envoyés au serveur</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("envois")>
        Public ReadOnly Property FTPDirSend() As String
            Get
                Return CType(Me("FTPDirSend"), String)
            End Get
        End Property

        ''' <summary>Répertoire distant du fichier de notification</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("notif")>
        Public ReadOnly Property FTPDirNotif() As String
            Get
                Return CType(Me("FTPDirNotif"), String)
            End Get
        End Property

        ''' <summary>Répertoire distant des demandes de livrabilité</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("livrabilite")>
        Public ReadOnly Property FTPDirSendLivrabilite() As String
            Get
                Return CType(Me("FTPDirSendLivrabilite"), String)
            End Get
        End Property

        ''' <summary>Nom du fichier vide de notification</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("notif")>
        Public ReadOnly Property NomFicNotif() As String
            Get
                Return CType(Me("NomFicNotif"), String)
            End Get
        End Property

        ''' <summary>Dossier local des données (vide : dossier B1MobileClient des données locales de l'utilisateur)</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property DossierDonnees() As String
            Get
                Return CType(Me("DossierDonnees"), String)
            End Get
        End Property

        ''' <summary>Code du commercial (-1 : aucun)</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("-1")>
        Public ReadOnly Property SlpCode() As String
            Get
                Return CType(Me("SlpCode"), String)
            End Get
        End Property

        ''' <summary>Nom du commercial</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property SlpName() As String
            Get
                Return CType(Me("SlpName"), String)
            End Get
        End Property

        ''' <summary>Codes des commerciaux supervisés, séparés par des virgules</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property SlpCodesSupervised() As String
            Get
                Return CType(Me("SlpCodesSupervised"), String)
            End Get
        End Property

        ''' <summary>Codes des commerciaux conseillés, séparés par des virgules (non vide : statistiques masquées)</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property AdvisedSlpCodes() As String
            Get
                Return CType(Me("AdvisedSlpCodes"), String)
            End Get
        End Property

        ''' <summary>Droit de modifier un partenaire</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public ReadOnly Property AuthModBP() As Boolean
            Get
                Return CType(Me("AuthModBP"), Boolean)
            End Get
        End Property

        ''' <summary>Droit de modifier le détail d'un partenaire</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public ReadOnly Property AuthModDetailBP() As Boolean
            Get
                Return CType(Me("AuthModDetailBP"), Boolean)
            End Get
        End Property

        ''' <summary>Droit de modifier les contacts</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public ReadOnly Property AuthModContactBP() As Boolean
            Get
                Return CType(Me("AuthModContactBP"), Boolean)
            End Get
        End Property

        ''' <summary>Droit de modifier les adresses</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public ReadOnly Property AuthModAddressBP() As Boolean
            Get
                Return CType(Me("AuthModAddressBP"), Boolean)
            End Get
        End Property

        ''' <summary>Code du client comptoir</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property ClientComptoir() As String
            Get
                Return CType(Me("ClientComptoir"), String)
            End Get
        End Property

        ''' <summary>Mode propre à un client : vide, BelriLor ou Renlero</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property ModeClient() As String
            Get
                Return CType(Me("ModeClient"), String)
            End Get
        End Property

        ''' <summary>Taille de la police des fenêtres, en points</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("8.25")>
        Public ReadOnly Property FontSizePt() As Single
            Get
                Return CType(Me("FontSizePt"), Single)
            End Get
        End Property

        ''' <summary>Niveau de détail du journal (0 : erreurs seules, 6 : tout)</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("3")>
        Public ReadOnly Property NiveauLog() As Integer
            Get
                Return CType(Me("NiveauLog"), Integer)
            End Get
        End Property

        ''' <summary>Filtre des lignes de commande : T (toutes), P (prédicat U_IXVINOR_B1MFLTCMDLP), sinon celles du commercial</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property U_IXVINOR_B1MFLTCMDL() As String
            Get
                Return CType(Me("U_IXVINOR_B1MFLTCMDL"), String)
            End Get
        End Property

        ''' <summary>Prédicat SQL des lignes de commande quand le filtre vaut P</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property U_IXVINOR_B1MFLTCMDLP() As String
            Get
                Return CType(Me("U_IXVINOR_B1MFLTCMDLP"), String)
            End Get
        End Property

        ''' <summary>Filtre des lignes de reprise : T (toutes), P (prédicat U_IXVINOR_B1MFLTAVLP), sinon celles du commercial</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property U_IXVINOR_B1MFLTAVL() As String
            Get
                Return CType(Me("U_IXVINOR_B1MFLTAVL"), String)
            End Get
        End Property

        ''' <summary>Prédicat SQL des lignes de reprise quand le filtre vaut P</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property U_IXVINOR_B1MFLTAVLP() As String
            Get
                Return CType(Me("U_IXVINOR_B1MFLTAVLP"), String)
            End Get
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.B1MobileClient.My.MySettings
            Get
                Return Global.B1MobileClient.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
