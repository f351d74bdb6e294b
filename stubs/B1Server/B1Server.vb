' REMPLAÇANT DU SERVEUR ERP (pour les essais) : joue le côté serveur de la synchronisation sur le dossier
' que sert le serveur FTP. Il ne reproduit pas l'ERP : il lit et écrit les fichiers du protocole.
'   publish <dossier FTP> <dossier d'état> <login> <ERP.xml>
'       écrit, pour le login, le fichier de téléchargement de chaque type présent dans le DataSet XML des
'       tables ERP (les tables que le getter du client intègre, plus INFOS(DateSync)).
'   receive <dossier FTP> <dossier d'état> <login> <dossier d'envoi> [<sous-dossier livrabilité>]
'       lit ce que le client a envoyé (HK, DATAS/XSD, LASTSYNC, demandes de livrabilité), l'écrit en XML
'       lisible dans le dossier d'état, et répond par le fichier d'accusés de réception que lit GetACK.
Imports System.Runtime.Serialization.Formatters.Binary
Imports ObsaTix.Objets

Public Module B1Server
    ' Préfixe de clé partagé avec le client
    Private Const PREFIXE_CLE As String = "CLE_CHIFFREMENT_A_DEFINIR"

    ' Tables de chaque type de téléchargement, dans l'ordre où le getter du client les intègre
    Private ReadOnly Types As New Dictionary(Of String, String()) From {
        {"ACTIVITES", {"OCLG", "OCLT", "OCLS", "OCLO", "OSLP"}},
        {"ARTICLES", {"OITM", "ITT1", "ProchainesDispos"}},
        {"AVOIRS", {"ORIN", "RIN1", "RIN10", "OWTR", "WTR1"}},
        {"BPTABS", {"MG2S_B1M_BPTAB"}},
        {"COMMANDES", {"ORDR", "RDR1", "RDR10"}},
        {"DEMANDESRETOUR", {"DEMANDESRETOUR"}},
        {"LIVRABILITE", {"Livrabilite"}},
        {"PARTENAIRES", {"OCRD", "CRD1", "OCPR"}},
        {"SAV", {"OSCL", "OSCT"}},
        {"STATS", {"StatsInfos", "StatsClient", "StatsClientMarques", "StatsClientMarquesReprises"}},
        {"TARIFS", {"OPLN", "OSPG", "ITM1"}}}

    ' Accusés : type de ligne, table envoyée, colonne clé
    Private ReadOnly Accuses(,) As String = {{"C", "ORDR", "U_IXVINOR_B1M_DATES"}, {"A", "ORIN", "U_IXVINOR_B1M_DATES"},
                                            {"T", "OWTR", "U_IXVINOR_B1M_DATES"}, {"P", "OCRD", "CardCode"}}

    Function Main(args As String()) As Integer
        Try
            Select Case args(0)
                Case "publish" : Publish(args(1), args(2), args(3), args(4))
                Case "receive" : Receive(args(1), args(2), args(3), args(4), If(args.Length > 5, args(5), ""))
                Case Else : Throw New ArgumentException(args(0))
            End Select
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine("usage : B1Server publish <ftp> <état> <login> <ERP.xml> | receive <ftp> <état> <login> <envoi> [<livrabilité>]")
            Console.Error.WriteLine(ex.Message)
            Return 1
        End Try
    End Function

    Private Function FichierHK(pEtat As String, pLogin As String) As String
        Return Path.Combine(pEtat, pLogin & ".hk")
    End Function

    Private Function LireHK(pEtat As String, pLogin As String) As String
        Return If(File.Exists(FichierHK(pEtat, pLogin)), File.ReadAllText(FichierHK(pEtat, pLogin)), "")
    End Function

    Sub Publish(pFtp As String, pEtat As String, pLogin As String, pErpXml As String)
        Dim erp As New DataSet
        erp.ReadXml(pErpXml, XmlReadMode.ReadSchema)
        ' La HK n'entre dans la clé qu'une fois reçue : le client ne l'ajoute qu'après l'accusé
        Dim cle As String = PREFIXE_CLE & pLogin & LireHK(pEtat, pLogin)
        Dim dossier As String = Path.Combine(pFtp, SHA1("SERVER-" & pLogin, False))
        Directory.CreateDirectory(dossier)
        For Each t In Types
            Dim noms As New List(Of String)(t.Value)
            If t.Key = "BPTABS" AndAlso erp.Tables.Contains("MG2S_B1M_BPTAB") Then
                noms.AddRange(erp.Tables("MG2S_B1M_BPTAB").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("TableName"))))
            End If
            If Not noms.All(Function(n) erp.Tables.Contains(n)) Then Continue For
            Dim ds As New DataSet("B1M")
            For Each n In noms
                ds.Tables.Add(erp.Tables(n).Copy())
            Next
            Dim infos As DataTable = ds.Tables.Add("INFOS")
            infos.Columns.Add("DateSync", GetType(DateTime))
            infos.Rows.Add(DateTime.Now)
            ds.RemotingFormat = SerializationFormat.Binary
            Using ms As New MemoryStream
                Call New BinaryFormatter().Serialize(ms, ds)
                IXVINOR_GZip.BytesToGzFile(ms.ToArray(), Path.Combine(dossier, SHA1("pour:" & pLogin & ":" & t.Key, False)), cle)
            End Using
            Console.WriteLine("publié " & t.Key & " (" & String.Join(", ", noms) & ")")
        Next
    End Sub

    ' Déchiffre un texte envoyé par le client : avec la HK s'il l'a déjà ajoutée à la clé, sinon sans
    Private Function Lire(pFichier As String, pLogin As String, pHK As String, pLecture As Func(Of String, String, String)) As String
        Try
            Return pLecture(pFichier, PREFIXE_CLE & pLogin & pHK)
        Catch ex As Exception When pHK <> ""
            Return pLecture(pFichier, PREFIXE_CLE & pLogin)
        End Try
    End Function

    Sub Receive(pFtp As String, pEtat As String, pLogin As String, pEnvoi As String, pLivrabilite As String)
        Dim envoi As String = Path.Combine(pFtp, pEnvoi)
        Dim texte As Func(Of String, String, String) = Function(fic, k) StrDecrypt(File.ReadAllText(fic), k, True)
        Directory.CreateDirectory(pEtat)
        Dim f As String = Path.Combine(envoi, SHA1("de:" & pLogin & ":HK", False))
        If File.Exists(f) Then
            File.WriteAllText(FichierHK(pEtat, pLogin), texte(f, PREFIXE_CLE & pLogin))
            File.Delete(f)
            Console.WriteLine("HK reçue")
        End If
        Dim hk As String = LireHK(pEtat, pLogin)
        Dim lignes As New List(Of String)

        f = Path.Combine(envoi, SHA1("de:" & pLogin & ":DATAS", False))
        Dim fXsd As String = Path.Combine(envoi, SHA1("de:" & pLogin & ":DATAS:XSD", False))
        If File.Exists(f) AndAlso File.Exists(fXsd) Then
            Dim ds As New DataSet
            ds.ReadXmlSchema(New StringReader(Lire(fXsd, pLogin, hk, AddressOf IXVINOR_GZip.GzFileToStr)))
            ds.ReadXml(New StringReader(Lire(f, pLogin, hk, AddressOf IXVINOR_GZip.GzFileToStr)))
            Dim sortie As String = Path.Combine(pEtat, pLogin & "-DATAS-" & DateTime.Now.ToString("yyyyMMddHHmmssfff") & ".xml")
            ds.WriteXml(sortie, XmlWriteMode.WriteSchema)
            Console.WriteLine("données reçues : " & sortie)
            For i As Integer = 0 To Accuses.GetUpperBound(0)
                If ds.Tables.Contains(Accuses(i, 1)) Then
                    For Each r As DataRow In ds.Tables(Accuses(i, 1)).Rows
                        lignes.Add(Accuses(i, 0) & "·" & r(Accuses(i, 2)).ToString() & "·Ok")
                    Next
                End If
            Next
            File.Delete(f)
            File.Delete(fXsd)
        End If

        For Each t In Types.Keys
            f = Path.Combine(envoi, SHA1("de:" & pLogin & ":" & t & ":LASTSYNC", False))
            If File.Exists(f) Then
                Console.WriteLine("LASTSYNC " & t & " : " & Lire(f, pLogin, hk, texte))
                File.Delete(f)
            End If
        Next

        Dim livr As String = Path.Combine(envoi, pLivrabilite)
        If pLivrabilite <> "" AndAlso Directory.Exists(livr) Then
            For Each d In Directory.GetFiles(livr).Where(Function(x) Not x.EndsWith(".sndtmp"))
                Dim carte As String = Lire(d, pLogin, hk, texte)
                File.AppendAllText(Path.Combine(pEtat, pLogin & "-LIVRABILITE.txt"), carte & vbLf)
                File.Delete(d)
                Console.WriteLine("livrabilité demandée : " & carte)
            Next
        End If

        ' L'accusé n'existe qu'une fois la HK reçue : sa présence la confirme au client
        If hk <> "" Then
            Dim fAck As String = Path.Combine(pFtp, SHA1("pour:" & pLogin & ":DATAS:ACK", False))
            File.AppendAllLines(fAck, lignes.Select(Function(l) StrCrypt(l, PREFIXE_CLE & pLogin & hk)))
            Console.WriteLine("accusés : " & lignes.Count)
        End If
    End Sub
End Module
