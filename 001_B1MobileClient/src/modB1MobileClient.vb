Imports ObsaTix

''' <summary>
''' État global de l'application et fonctions communes : réglages lus au démarrage, base locale,
''' serveur FTP, journal et polices.
''' </summary>
Public Module modB1MobileClient

#Region "Réglages et état global"
    Public B1MLogin As String = ""
    Public SlpCode As String = ""
    Public SlpName As String = ""
    Public SlpCodesSupervised As String = ""
    Public AdvisedSlpCodes As String = ""
    Public AuthModBP As Boolean
    Public AuthModDetailBP As Boolean
    Public AuthModContactBP As Boolean
    Public AuthModAddressBP As Boolean
    Public ClientComptoir As String = ""
    Public FontSizePt As Single = 8.25

    ''' <summary>Secret propre à l'installation, ajouté aux clés une fois acquitté (HKACK).</summary>
    Public HK As String = ""
    Public HKACK As Boolean

    ''' <summary>Dossier local des données ; TEMP (avec séparateur final) reçoit les fichiers échangés.</summary>
    Public DossierDonnees As String = ""
    Public TEMP As String = ""

    Public FTP As PelbeTor.FTPClientHelper
    Public FTPDirSend As String = ""
    Public FTPDirNotif As String = ""
    Public FTPDirSendLivrabilite As String = ""
    Public NomFicNotif As String = ""
    Public SyncInterruptRequested As Boolean

    Public frmMasterInstance As Form

    ''' <summary>Dépôt d'où vient le stock d'un article (index de la liste des dépôts).</summary>
    Public Enum enTypeDepot
        Entrepot = 0
        Commercial = 1
    End Enum
#End Region

#Region "Base locale"
    Public ADOcn As ADODB.Connection
    Public ADOcnSynchro As ADODB.Connection
    Public MySyncQuerying As ADOTools.SynchroQuerying

    Public Const NomBaseLocale As String = "B1MobileClient.db"
    Public Const NomScriptSchema As String = "Schema.sql"

    ''' <summary>
    ''' Ouvre la base locale ; si le fichier n'existe pas encore, il est créé par le script du schéma
    ''' livré avec le programme (un échec efface le fichier entamé, pour que le prochain démarrage
    ''' le recrée).
    ''' </summary>
    Public Sub OuvreBaseLocale(pFichier As String)
        Dim Cnx As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & pFichier
        ADOTools.OptimizationMode = ADOTools.enumModes.ModeAccess
        If Not IO.File.Exists(pFichier) Then
            Dim cn As ADODB.Connection = ADOTools.CreateADOCnx(Cnx)
            Try
                ADOTools.SqlExecuteScript(cn, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, NomScriptSchema))
                cn.Close()
            Catch
                cn.Close()
                IO.File.Delete(pFichier)
                Throw
            End Try
        End If
        ADOcn = ADOTools.CreateADOCnx(Cnx)
        ADOcnSynchro = ADOTools.CreateADOCnx(Cnx)
        MySyncQuerying = New ADOTools.SynchroQuerying(ADOcn)
    End Sub

    ''' <summary>Exécute un ordre SQL sur ADOcn, sous le même verrou que les transactions de MySyncQuerying.</summary>
    Public Function ExecuteQuery(pSql As String) As Integer
        Return MySyncQuerying.ExecuteQuery(pSql)
    End Function
#End Region

#Region "Démarrage"
    ''' <summary>
    ''' Lit les réglages (B1MobileClient.exe.config), prépare les dossiers locaux, ouvre la base
    ''' locale et le client FTP.
    ''' </summary>
    Public Sub Demarrer()
        Dim s As My.MySettings = My.Settings
        B1MLogin = s.Login
        SlpCode = s.SlpCode
        SlpName = s.SlpName
        SlpCodesSupervised = s.SlpCodesSupervised
        AdvisedSlpCodes = s.AdvisedSlpCodes
        AuthModBP = s.AuthModBP
        AuthModDetailBP = s.AuthModDetailBP
        AuthModContactBP = s.AuthModContactBP
        AuthModAddressBP = s.AuthModAddressBP
        ClientComptoir = s.ClientComptoir
        FontSizePt = s.FontSizePt
        FTPDirSend = s.FTPDirSend
        FTPDirNotif = s.FTPDirNotif
        FTPDirSendLivrabilite = s.FTPDirSendLivrabilite
        NomFicNotif = s.NomFicNotif

        DossierDonnees = s.DossierDonnees
        If DossierDonnees = "" Then DossierDonnees = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "B1MobileClient")
        TEMP = IO.Path.Combine(DossierDonnees, "Temp") & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(TEMP)

        OuvreBaseLocale(IO.Path.Combine(DossierDonnees, NomBaseLocale))

        ' Les fichiers reçus arrivent dans TEMP, où les lecteurs les attendent ; ils sont effacés du
        ' serveur après réception.
        FTP = New PelbeTor.FTPClientHelper(s.FTPServeur, s.FTPUtilisateur, s.FTPMotDePasse, True, False, TEMP, s.FTPRepertoire, True)

        ' La HK est tirée une fois par installation et par utilisateur, puis conservée.
        HK = Objets.LocalGetSetting("B1MC", B1MLogin, "HK", "")
        If HK = "" Then
            HK = Guid.NewGuid.ToString("N")
            Objets.LocalSaveSetting("B1MC", B1MLogin, "HK", HK)
        End If
        HKACK = Objets.LocalGetSetting("B1MC", B1MLogin, "HKACK", False)
    End Sub

    ''' <summary>
    ''' Réglage fourni par le serveur pour l'utilisateur (filtres de lignes, SlpCode), lu dans le
    ''' fichier de réglages ; les deux indicateurs des appelants ne changent pas la lecture.
    ''' </summary>
    Public Function ReadSetting(pName As String, pX As Boolean, Optional pY As Boolean = False) As String
        Return CStr(My.Settings(pName))
    End Function

    Public Function IsBelriLorMode() As Boolean
        Return String.Equals(My.Settings.ModeClient, "BelriLor", StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function IsRenleroMode() As Boolean
        Return String.Equals(My.Settings.ModeClient, "Renlero", StringComparison.OrdinalIgnoreCase)
    End Function
#End Region

#Region "Journal et affichage"
    ''' <summary>
    ''' Ajoute une ligne au journal (B1MobileClient.log du dossier des données) si son niveau ne
    ''' dépasse pas le réglage NiveauLog ; 0 (ou False) pour une erreur, jusqu'à 6 pour le détail.
    ''' </summary>
    Public Sub AddLog(pMsg As String, pLevel As Integer)
        If Math.Abs(pLevel) > My.Settings.NiveauLog OrElse DossierDonnees = "" Then Exit Sub
        SyncLock GetType(modB1MobileClient)
            IO.File.AppendAllText(IO.Path.Combine(DossierDonnees, "B1MobileClient.log"), Now.ToString("yyyy-MM-dd HH:mm:ss") & " [" & Math.Abs(pLevel).ToString & "] " & pMsg & Environment.NewLine)
        End SyncLock
    End Sub

    ''' <summary>Applique la police de l'application (taille FontSizePt) au contrôle et à ses enfants.</summary>
    Public Sub SetFont(pCtrl As Control, Optional pStyle As FontStyle = FontStyle.Regular)
        pCtrl.Font = New Font(pCtrl.Font.FontFamily, FontSizePt, pStyle)
    End Sub

    ''' <summary>Affiche en grand, dans le bandeau de la fenêtre principale, le titre de la fenêtre.</summary>
    Public Sub BigTitle(pFrm As Form)
        If frmMasterInstance IsNot Nothing Then CType(frmMasterInstance, frmMaster).lTitre.Text = pFrm.Text
    End Sub
#End Region

#Region "Réseau, points de vente et articles"
    Public Function IsWANConnected(ByRef pErr As String, pX As Boolean) As Boolean
        ' Le réseau est joignable quand le serveur FTP (hôte[:port]) accepte une connexion
        Try
            Dim h As String = FTP.cnFTP.Hostname.TrimEnd("/"c)
            Dim u As New Uri(If(h.ToLower.StartsWith("ftp://"), h, "ftp://" & h))
            Using c As New Net.Sockets.TcpClient
                If c.ConnectAsync(u.Host, u.Port).Wait(5000) Then Return True
            End Using
            pErr = "Le serveur " & h & " ne répond pas."
        Catch ex As Exception
            pErr = ex.Message
        End Try
        Return False
    End Function

    Public Sub ShowPDVliés(pCardCode As String, pParent As Form, pModal As Boolean)
        ' Liste des clients rattachés au même client de consolidation (CBPCardName) ; un client
        ' ouvert depuis la liste affiche sa fiche
        Dim f As New frmListeBP
        f.SetMode(frmListeBP.enMode.Consultation)
        f.CardCodePDV = pCardCode
        f.Text = "Points de vente liés à " & pCardCode
        If pModal Then
            f.ShowDialog(pParent)
        Else
            f.MdiParent = pParent
            f.Show()
        End If
    End Sub

    ''' <summary>
    ''' Prix de l'article dans la liste de prix du client (OCRD.ListNum, prix ITM1). Une liste sans
    ''' prix pour l'article le tire de sa liste de base (OPLN.BASE_NUM) multiplié par son
    ''' coefficient (OPLN.Factor), comme dans l'ERP. 0 si aucun prix n'est connu.
    ''' </summary>
    Public Function GetItemPriceBefDi(pItemCode As String, pCardCode As String) As Double
        Dim rs As ADODB.Recordset = OuvreRequete("SELECT ListNum FROM OCRD WHERE CardCode=?", pCardCode)
        Dim Liste As String = If(rs.EOF, "", GetStr(rs.Fields(0).Value, True))
        rs.Close()
        Dim Facteur As Double = 1
        Dim Vues As New List(Of String)
        Do While Liste <> "" AndAlso Not Vues.Contains(Liste)
            Vues.Add(Liste)
            rs = OuvreRequete("SELECT Price FROM ITM1 WHERE ItemCode=? AND PriceList=?", pItemCode, CInt(xVal(Liste)))
            If Not rs.EOF AndAlso Not IsDBNull(rs.Fields(0).Value) Then
                Facteur *= GetVal(rs.Fields(0).Value, 0)
                rs.Close()
                Return Facteur
            End If
            rs.Close()
            rs = OuvreRequete("SELECT BASE_NUM, Factor FROM OPLN WHERE ListNum=?", CInt(xVal(Liste)))
            Liste = ""
            If Not rs.EOF Then
                Liste = GetStr(rs.Fields("BASE_NUM").Value, True)
                Facteur *= GetVal(rs.Fields("Factor").Value, 1)
            End If
            rs.Close()
        Loop
        Return 0
    End Function

    ''' <summary>
    ''' Remise (%) accordée au client sur l'article : groupe de remise OSPG du client pour cet article
    ''' (ObjType 4 = article). 0 sans remise.
    ''' </summary>
    Public Function GetItemDiscPrcnt(pItemCode As String, pCardCode As String) As Double
        Dim rs As ADODB.Recordset = OuvreRequete("SELECT Discount FROM OSPG WHERE CardCode=? AND ObjType='4' AND ObjKey=?", pCardCode, pItemCode)
        GetItemDiscPrcnt = If(rs.EOF, 0, GetVal(rs.Fields(0).Value, 0))
        rs.Close()
    End Function

    ''' <summary>Ancienneté de l'article en jours depuis sa création (OITM.CreateDate) ; 0 si inconnue.</summary>
    Public Function CalculAncienneteJours(pItemCode As String) As Integer
        Dim rs As ADODB.Recordset = OuvreRequete("SELECT CreateDate FROM OITM WHERE ItemCode=?", pItemCode)
        Dim Creation As Date = If(rs.EOF, Date.Today, GetDate(rs.Fields(0).Value, Date.Today))
        rs.Close()
        Return Math.Max(0, CInt((Date.Today - Creation.Date).TotalDays))
    End Function

    ''' <summary>
    ''' Décote (%) d'une reprise selon l'ancienneté, d'après le barème du réglage BaremeDecote :
    ''' paliers "jours:taux" séparés par des points-virgules, le taux du plus haut palier atteint
    ''' s'applique (ex. "365:20;730:50" : 0 % avant un an, 20 % jusqu'à deux ans, 50 % ensuite).
    ''' </summary>
    Public Function CalculDecote(pJours As Integer) As Double
        Dim Palier As Integer = -1
        For Each p As String In ReadSetting("BaremeDecote", True, False).Split(";"c)
            Dim Etape() As String = p.Split(":"c)
            If Etape.Length > 1 AndAlso pJours >= xVal(Etape(0)) AndAlso xVal(Etape(0)) >= Palier Then
                Palier = xVal(Etape(0))
                CalculDecote = xVal(Etape(1))
            End If
        Next
    End Function

    ''' <summary>
    ''' Stock de l'article : en entrepôt (OITM.OnHand) ou dans la marmotte du commercial
    ''' (OITM.OnHandMarmotte).
    ''' </summary>
    Public Function GetItemStock(pItemCode As String, pDepot As enTypeDepot) As Double
        Dim rs As ADODB.Recordset = OuvreRequete("SELECT " & If(pDepot = enTypeDepot.Commercial, "OnHandMarmotte", "OnHand") & " FROM OITM WHERE ItemCode=?", pItemCode)
        GetItemStock = If(rs.EOF, 0, GetVal(rs.Fields(0).Value, 0))
        rs.Close()
    End Function

    ''' <summary>Ordre SQL sur ADOcn dont les valeurs sont passées en paramètres (?), dans l'ordre.</summary>
    Friend Function OuvreRequete(pSql As String, ParamArray pValeurs() As Object) As ADODB.Recordset
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = ADOcn
        cmd.CommandText = pSql
        For i As Integer = 0 To pValeurs.Length - 1
            cmd.Parameters(i).Value = pValeurs(i)
        Next
        Return cmd.Execute()
    End Function
#End Region

End Module
