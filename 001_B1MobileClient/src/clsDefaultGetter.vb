Imports System.Data
Imports ObsaTix
Imports ObsaTix.Objets
Imports ObsaTix.ADOTools
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Each getter fetches one file for the login from the FTP folder and turns it into the DataSet DS.
''' A subclass's DoIntegreData writes DS to the local database, then DateSync goes back to the
''' server. DecryptDecompress must run before IntegreData, which reads DS.
''' </summary>
Public MustInherit Class clsDefaultGetter
    Public LastErrorMessage As String
    Public LastErrorSource As String
    Public LastErrorStacktrace As String
    ''' <summary>
    ''' HK when the HKACK setting is on, otherwise empty. It is appended to the key used in
    ''' DecryptDecompress.
    ''' </summary>
    Protected _HK As String = ""
    Protected NomFic As String
    Protected NomFicXSD As String
    Protected FTPDir As String
    Public DateSync As DateTime
    Protected DS As New DataSet
    Public GetterType As String

    ''' <summary>
    ''' Writes the tables of DS for one getter type. Only a True result makes IntegreData send
    ''' DateSync back.
    ''' </summary>
    Protected MustOverride Function DoIntegreData(Optional pPrgBarGlobale As ProgressBar = Nothing,
                                                      Optional pPrgBarEtape As ProgressBar = Nothing,
                                                      Optional plInfos As TextBox = Nothing) As Boolean

    Public Sub New(pType As String)
        HKACK = LocalGetSetting("B1MC", B1MLogin, "HKACK", False)
        If HKACK Then
            _HK = HK
        Else
            _HK = ""
        End If

        GetterType = pType
        ' The names come only from the login and pType. The same pair always gives the same file,
        ' and each getter type has its own file.
        NomFic = SHA1("pour:" & B1MLogin & ":" & pType, False)
        NomFicXSD = SHA1("pour:" & B1MLogin & ":" & pType & ":XSD", False)
        FTPDir = SHA1("SERVER-" & B1MLogin, False)
    End Sub
    Public Function DownloadData(Optional pPrgBar As ProgressBar = Nothing,
                                              Optional lInfos As TextBox = Nothing,
                                             Optional pAutoDeleteFromFTP As Boolean = True) As Boolean
        If pPrgBar IsNot Nothing Then
            pPrgBar.SuspendLayout()
            pPrgBar.Value = pPrgBar.Minimum
            ' The bar's range is set to the remote file's size, measured from Minimum.
            pPrgBar.Maximum = pPrgBar.Minimum + FTP.FTPGetFileSize(FTPDir & "/" & NomFic, True)
            pPrgBar.ResumeLayout()
            ' Lets the form repaint before the blocking download starts.
            Application.DoEvents()
        End If

        If lInfos IsNot Nothing Then
            lInfos.Text = "Récupération des données..."
            Application.DoEvents()
        End If

        ' The sixth argument receives the inverse of pAutoDeleteFromFTP. On failure the FTP error
        ' is copied into LastErrorMessage.
        If Not FTP.FTPGet(FTPDir & "/" & NomFic, "", "", pPrgBar, False, Not pAutoDeleteFromFTP, True) Then
            LastErrorMessage = FTP.LastErrorMessage
            Return False
        Else
            Return True
        End If
    End Function

    Public Sub DecryptDecompress()
        DS.RemotingFormat = SerializationFormat.Binary
        DS.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Dim formatter As New BinaryFormatter()
        ' Every type name in the received stream goes through DataSetBinder, so anything outside
        ' its list makes Deserialize throw.
        formatter.Binder = New DataSetBinder
        Objets.MaximizeRam(True)
        ' The downloaded file is read from TEMP under NomFic, with a key built from the login and
        ' _HK.
        Dim bytes As Byte() = IXVINOR_GZip.GzFileToBytes(TEMP & NomFic, "CLE_CHIFFREMENT_A_DEFINIR" & B1MLogin & _HK)
        Dim stream As New MemoryStream(bytes)
        Objets.MaximizeRam(True)
        ' DS is replaced by the deserialized object, so anything held in the previous DS is
        ' dropped. If this line throws, the temporary file below is not deleted.
        DS = formatter.Deserialize(stream)
        My.Computer.FileSystem.DeleteFile(TEMP & NomFic)
    End Sub

    ''' <summary>
    ''' Le fichier reçu ne peut rendre qu'un DataSet : seuls les types de son format binaire sont relus.
    ''' </summary>
    Private Class DataSetBinder
        Inherits System.Runtime.Serialization.SerializationBinder
        Private Shared ReadOnly TypesAdmis As String() = {"System.Data.DataSet", "System.Data.SerializationFormat", "System.Data.SchemaSerializationMode",
            "System.Data.PropertyCollection", "System.Collections.ArrayList", "System.Collections.BitArray", "System.Collections.Hashtable",
            "System.Version", "System.Guid"}
        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            ' Only the type name is compared, exactly and case-sensitively, against TypesAdmis.
            ' The assembly name is used as received to load the type, and a type that cannot be
            ' loaded also throws.
            If Array.IndexOf(TypesAdmis, typeName) < 0 Then Throw New System.Runtime.Serialization.SerializationException("Type refusé dans les données reçues : " & typeName)
            Return Type.GetType(typeName & ", " & assemblyName, True)
        End Function
    End Class

    Protected Sub GetDateSync()
        ' Takes the first row of INFOS. A missing table or an empty one throws here.
        DateSync = DS.Tables("INFOS").Rows(0)("DateSync")
    End Sub
    Protected Sub SendDateSync()
        ' The key suffix is recomputed from HKACK at send time rather than taken from _HK.
        Dim _HKL As String = IIf(HKACK, HK, "")
        Dim TFn As String = TEMP & SHA1("de:" & B1MLogin & ":" & GetterType & ":LASTSYNC", False)
        ' The date is written as yyyy-MM-dd HH:mm:ss, encrypted, into a "de:" file that overwrites
        ' any earlier one. The file is sent to FTPDirSend, not FTPDir.
        My.Computer.FileSystem.WriteAllText(TFn, StrCrypt(DateSync.ToString("yyyy-MM-dd HH:mm:ss"), "CLE_CHIFFREMENT_A_DEFINIR" & B1MLogin & _HKL), False)
        FTP.FTPSend(TFn, FTPDirSend, Nothing, True, "", False, Nothing)
        SendServerNotif()
    End Sub

    Public Sub IntegreData(Optional pPrgBarGlobale As ProgressBar = Nothing,
                              Optional pPrgBarEtape As ProgressBar = Nothing,
                              Optional plInfos As TextBox = Nothing)
        ' DateSync is read first, so a DS without INFOS throws before any table is written.
        GetDateSync()
        If DoIntegreData(pPrgBarGlobale, pPrgBarEtape, plInfos) Then
            SendDateSync()
        End If

    End Sub

    '
    '   I N T E G R E   T A B L E
    '
    Protected Function IntegreAutoTable(pTable As String,
                                      Optional pKeyField As String = "",
                                      Optional pParentTable As String = "",
                                      Optional pPrgBar As ProgressBar = Nothing) As Boolean
        Try
            ' Row count comes from ADOcn, while writes below go to ADOcnSynchro. Whether the local
            ' table is empty chooses the branch.
            Dim HasData As Boolean = GetSelect(ADOcn, "SELECT COUNT(*) FROM " & pTable) > 0
            Dim _parentDT As DataTable = Nothing
            Dim _parentKF As String = ""
            If pParentTable <> "" Then
                ' pParentTable has the form "Table:KeyField". For example,
                ' "DistinctStatsClient:CardCode" gives the table DistinctStatsClient and the field
                ' CardCode. Without a colon, Substring(0, -1) throws and the method returns False.
                _parentDT = DS.Tables(pParentTable.Substring(0, pParentTable.IndexOf(":")))
                _parentKF = pParentTable.Substring(pParentTable.IndexOf(":") + 1)
            End If

            If HasData Then
                ' With rows already present, the call depends on the key: no key field, a key
                ' field alone, or a key field plus parent table and field. An empty local table
                ' always takes the last call, with no key.
                If pKeyField = "" Then
                    DataTableToDB(DS.Tables(pTable), ADOcnSynchro, True, False, "", Nothing, "", pPrgBar, True, HasData, False)
                ElseIf pParentTable = "" Then
                    DataTableToDB(DS.Tables(pTable), ADOcnSynchro, False, False, pKeyField, Nothing, "", pPrgBar, True, False, True)
                Else
                    DataTableToDB(DS.Tables(pTable), ADOcnSynchro, False, False, pKeyField, _parentDT, _parentKF, pPrgBar, True, False, False)
                End If
            Else
                DataTableToDB(DS.Tables(pTable), ADOcnSynchro, False, False, "", Nothing, "", pPrgBar, True, False, False)
            End If
            Return True
        Catch ex As Exception
            LastErrorMessage = "Echec d'intégration de la table " & pTable & " : " & ex.Message
            Return False
        End Try

    End Function

    '
    '   I N T E G R E   T A B L E S
    '
    Protected Function IntegreAutoTables(pTables() As String, 
                                       pKeyFields() As String, 
                                       Optional pParentTables() As String = Nothing, 
                                       Optional pPrgBarGlobale As ProgressBar = Nothing, 
                                       Optional pPrgBarEtape As ProgressBar = Nothing, 
                                       Optional lInfos As TextBox = Nothing) As Boolean
        Dim Resultat As Boolean = True

        Dim AvecBarreGlobale As Boolean = pPrgBarGlobale IsNot Nothing
        Dim Count As Integer = pTables.Length
        Dim TableParente As String

        If AvecBarreGlobale Then
            pPrgBarGlobale.Value = 0
            pPrgBarGlobale.Maximum = Count
        End If

        For n As Integer = 0 To Count - 1
            ' Exit Function returns False here, so an interruption reports failure even when every
            ' earlier table succeeded.
            If SyncInterruptRequested Then Exit Function
            If pParentTables Is Nothing Then
                TableParente = ""
            Else
                ' pKeyFields, and pParentTables when given, are indexed like pTables, so they need
                ' at least as many entries.
                TableParente = pParentTables(n)
            End If
            If Not IntegreAutoTable(pTables(n), pKeyFields(n), TableParente, pPrgBarEtape) Then
                ' A failed table is logged and shown, and the loop goes on with the next table.
                AddLog(LastErrorMessage, True)
                frmMessageBoxOO.ShowMsg(LastErrorMessage, 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.information)
                Resultat = False
            End If
            ' This guard keeps Value from passing Maximum.
            If AvecBarreGlobale AndAlso pPrgBarGlobale.Value < pPrgBarGlobale.Maximum Then
                pPrgBarGlobale.Value += 1
            End If
        Next

        Return Resultat
    End Function

End Class
