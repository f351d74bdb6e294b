' Fonctions utilitaires communes (chaînes, valeurs nulles, fichiers, réglages, tailles de fenêtres, chiffrement).
Imports System.Globalization
Imports System.IO
Imports System.Text

Public Module Objets

    '######################################################
    ' Chaînes et valeurs

    ''' <summary>Texte utilisable entre apostrophes dans un littéral SQL : les apostrophes sont doublées.</summary>
    Public Function StrClean(ByVal pStr As Object, Optional ByVal pTrim As Boolean = False) As String
        Dim s As String = GetStr(pStr, pTrim)
        Return s.Replace(ChrW(0), "").Replace("'", "''")
    End Function

    ''' <summary>Texte d'une valeur ; Nothing et DBNull donnent "".</summary>
    Public Function GetStr(ByVal pVal As Object, Optional ByVal pTrim As Boolean = False) As String
        If pVal Is Nothing OrElse IsDBNull(pVal) Then Return ""
        Dim s As String = pVal.ToString
        If pTrim Then s = s.Trim
        Return s
    End Function

    ''' <summary>Valeur numérique ; Nothing, DBNull ou texte sans nombre donnent pDefaut.</summary>
    Public Function GetVal(ByVal pVal As Object, Optional ByVal pDefaut As Double = 0) As Double
        If pVal Is Nothing OrElse IsDBNull(pVal) Then Return pDefaut
        If TypeOf pVal Is String Then
            If Not System.Text.RegularExpressions.Regex.IsMatch(CStr(pVal), "\d") Then Return pDefaut
            Return xVal(pVal)
        End If
        Try
            Return CDbl(pVal)
        Catch ex As Exception
            Return pDefaut
        End Try
    End Function

    ''' <summary>Date ; Nothing, DBNull ou texte qui n'est pas une date donnent pDefaut.</summary>
    Public Function GetDate(ByVal pVal As Object, ByVal pDefaut As Date) As Date
        If pVal Is Nothing OrElse IsDBNull(pVal) Then Return pDefaut
        If TypeOf pVal Is Date Then Return CDate(pVal)
        Dim d As Date
        If Date.TryParse(pVal.ToString, d) Then Return d
        Return pDefaut
    End Function

    ''' <summary>Valeur à afficher : Nothing et DBNull donnent "".</summary>
    Public Function GetObj(ByVal pVal As Object) As String
        Return GetStr(pVal, False)
    End Function

    ''' <summary>
    ''' Val tolérant : lit le premier nombre du texte, avec virgule ou point décimal, espaces de milliers,
    ''' symbole monétaire ou pourcentage autour ("12,50 €", "10 %", "1 234.5"). 0 si aucun nombre.
    ''' </summary>
    Public Function xVal(ByVal pVal As Object) As Double
        If pVal Is Nothing OrElse IsDBNull(pVal) Then Return 0
        If TypeOf pVal Is Double OrElse TypeOf pVal Is Single OrElse TypeOf pVal Is Decimal OrElse TypeOf pVal Is Integer _
           OrElse TypeOf pVal Is Long OrElse TypeOf pVal Is Short OrElse TypeOf pVal Is Byte Then Return CDbl(pVal)
        ' Les espaces (y compris insécables) servent de séparateurs de milliers
        Dim s As String = System.Text.RegularExpressions.Regex.Replace(pVal.ToString, "[\s\u00A0\u202F]", "")
        Dim m = System.Text.RegularExpressions.Regex.Match(s, "[-+]?(\d[\d.,]*|[.,]\d+)")
        If Not m.Success Then Return 0
        Dim num As String = m.Value.TrimEnd("."c, ","c)
        ' Le dernier séparateur est le séparateur décimal, les autres sont des milliers
        Dim iSep As Integer = num.LastIndexOfAny({"."c, ","c})
        If iSep >= 0 Then
            num = num.Substring(0, iSep).Replace(".", "").Replace(",", "") & "." & num.Substring(iSep + 1)
        End If
        Dim r As Double
        If Double.TryParse(num, NumberStyles.Float, CultureInfo.InvariantCulture, r) Then Return r
        Return 0
    End Function

    ''' <summary>
    ''' Littéral numérique SQL (sans apostrophes, point décimal). Vide donne 0, ou NULL avec pNullIfEmpty.
    ''' </summary>
    Public Function ValClean(ByVal pVal As Object, Optional ByVal pNullIfEmpty As Boolean = False, Optional ByVal pAllowDecimals As Boolean = True, Optional ByVal pAllowNegative As Boolean = True) As String
        If pNullIfEmpty AndAlso GetStr(pVal, True) = "" Then Return "NULL"
        Dim d As Double = xVal(pVal)
        If Not pAllowDecimals Then d = Math.Round(d)
        If Not pAllowNegative Then d = Math.Abs(d)
        Return d.ToString("R", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Date pour SQL au format ISO ; pDelimiteurs l'entoure de # (littéral date Jet), sinon l'appelant met ses propres délimiteurs.
    ''' pDateSeule omet l'heure.
    ''' </summary>
    Public Function Date2SQL(ByVal pDate As Date, Optional ByVal pDelimiteurs As Boolean = True, Optional ByVal pDateSeule As Boolean = False) As String
        Dim s As String = pDate.ToString(If(pDateSeule, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"), CultureInfo.InvariantCulture)
        If pDelimiteurs Then s = "#" & s & "#"
        Return s
    End Function

    ''' <summary>Date au format français jj/mm/aaaa.</summary>
    Public Function Date2StrFr(ByVal pDate As Date) As String
        Return pDate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
    End Function

    Public Function Min(ByVal a As Double, ByVal b As Double) As Double
        Return If(a < b, a, b)
    End Function

    ''' <summary>Ajoute les éléments de pSource à pDestination.</summary>
    Public Sub CopyCol(ByVal pSource As Collection, ByVal pDestination As Collection)
        If pSource Is Nothing Then Exit Sub
        For Each o In pSource
            pDestination.Add(o)
        Next
    End Sub

    ''' <summary>Nom de champ sans crochets, guillemets ni caractères de contrôle ; "" si rien ne reste (champ ignoré).</summary>
    Public Function CleanNomChamp(ByVal pNom As String) As String
        Dim sb As New StringBuilder
        For Each c As Char In GetStr(pNom)
            If Not Char.IsControl(c) AndAlso "[]""'`".IndexOf(c) < 0 Then sb.Append(c)
        Next
        Return sb.ToString.Trim
    End Function

    ''' <summary>Ne garde que les chiffres (et, sur demande, le signe moins, les séparateurs décimaux, les espaces).</summary>
    Public Function StrOnlyNums(ByVal pStr As String, Optional ByVal pKeepMinus As Boolean = False, Optional ByVal pKeepDecimalSep As Boolean = False, Optional ByVal pKeepSpaces As Boolean = False) As String
        Dim sb As New StringBuilder
        For Each c As Char In GetStr(pStr)
            If Char.IsDigit(c) OrElse (pKeepMinus AndAlso c = "-"c) OrElse (pKeepDecimalSep AndAlso (c = "."c OrElse c = ","c)) OrElse (pKeepSpaces AndAlso c = " "c) Then sb.Append(c)
        Next
        Return sb.ToString
    End Function

    ''' <summary>Retire pFin de la fin du texte s'il s'y trouve.</summary>
    Public Function StrRemoveEnd(ByVal pStr As String, ByVal pFin As String) As String
        If pStr IsNot Nothing AndAlso pFin <> "" AndAlso pStr.EndsWith(pFin) Then Return pStr.Substring(0, pStr.Length - pFin.Length)
        Return pStr
    End Function

    ''' <summary>
    ''' Texte XML prêt pour InnerXml : sans caractères interdits en XML ni texte avant la première balise ;
    ''' pSansDeclaration retire aussi la déclaration &lt;?xml ...?&gt;.
    ''' </summary>
    Public Function StrCleanInnerXML(ByVal pXml As String, Optional ByVal pSansDeclaration As Boolean = False) As String
        Dim sb As New StringBuilder
        For Each c As Char In GetStr(pXml)
            If c = vbTab OrElse c = vbCr OrElse c = vbLf OrElse (c >= " "c AndAlso c <> ChrW(&HFFFE) AndAlso c <> ChrW(&HFFFF)) Then sb.Append(c)
        Next
        Dim s As String = sb.ToString
        Dim i As Integer = s.IndexOf("<"c)
        If i > 0 Then s = s.Substring(i)
        If pSansDeclaration AndAlso s.StartsWith("<?xml") Then s = s.Substring(s.IndexOf("?>") + 2).TrimStart
        Return s
    End Function

    ''' <summary>Écrit la table en CSV : pSep entre les champs, ligne d'en-tête et textes entre guillemets sur demande.</summary>
    Public Sub WriteDataTableInFile(ByVal pDT As DataTable, ByVal pWriter As StreamWriter, ByVal pSep As String, ByVal pEntete As Boolean, ByVal pGuillemets As Boolean)
        Dim q = Function(o As Object, texte As Boolean) As String
                    Dim s As String = GetStr(o)
                    If pGuillemets AndAlso texte Then s = """" & s.Replace("""", """""") & """"
                    Return s
                End Function
        If pEntete Then
            pWriter.WriteLine(String.Join(pSep, pDT.Columns.Cast(Of DataColumn).Select(Function(c) q(c.ColumnName, True))))
        End If
        For Each r As DataRow In pDT.Rows
            pWriter.WriteLine(String.Join(pSep, pDT.Columns.Cast(Of DataColumn).Select(Function(c) q(r(c), c.DataType Is GetType(String)))))
        Next
    End Sub

    Public ReadOnly Property Is64BitProcess As Boolean
        Get
            Return Environment.Is64BitProcess
        End Get
    End Property

    '######################################################
    ' Fichiers et mémoire

    ''' <summary>Écrit (ou ajoute avec pAjout) le texte dans le fichier ; pSautLigne ajoute un saut de ligne ; UTF-8 par défaut.</summary>
    Public Sub FileWrite(ByVal pFichier As String, ByVal pTexte As String, Optional ByVal pAjout As Boolean = False, Optional ByVal pSautLigne As Boolean = False, Optional ByVal pEncodage As Encoding = Nothing)
        If pEncodage Is Nothing Then pEncodage = New UTF8Encoding(False)
        Using w As New StreamWriter(pFichier, pAjout, pEncodage)
            w.Write(pTexte)
            If pSautLigne Then w.Write(vbCrLf)
        End Using
    End Sub

    ''' <summary>Taille du fichier en octets ; fichier absent : 0 avec pZeroSiAbsent, sinon FileNotFoundException.</summary>
    Public Function FileSize(ByVal pFichier As String, Optional ByVal pZeroSiAbsent As Boolean = True) As Long
        If pZeroSiAbsent AndAlso Not File.Exists(pFichier) Then Return 0
        Return New FileInfo(pFichier).Length
    End Function

    ''' <summary>Libère la mémoire inutilisée (avant et après les gros DataSet/XML) ; pCompacter compacte aussi le tas des gros objets.</summary>
    Public Sub MaximizeRam(Optional ByVal pCompacter As Boolean = True)
        If pCompacter Then Runtime.GCSettings.LargeObjectHeapCompactionMode = Runtime.GCLargeObjectHeapCompactionMode.CompactOnce
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
    End Sub

    '######################################################
    ' Chiffrement : SHA1 hexadécimal, AES-256 (clé = SHA-256 du mot de clé, IV aléatoire, HMAC-SHA256), texte en Base64

    ''' <summary>Empreinte SHA1 du texte UTF-8 en hexadécimal minuscule (majuscule avec pMajuscules) : utilisable comme nom de fichier.</summary>
    Public Function SHA1(ByVal pTexte As String, Optional ByVal pMajuscules As Boolean = False) As String
        Using h = Security.Cryptography.SHA1.Create()
            Dim s As String = BitConverter.ToString(h.ComputeHash(Encoding.UTF8.GetBytes(GetStr(pTexte)))).Replace("-", "")
            Return If(pMajuscules, s, s.ToLowerInvariant)
        End Using
    End Function

    ''' <summary>Chiffre le texte avec la clé ; résultat en Base64.</summary>
    Public Function StrCrypt(ByVal pTexte As String, ByVal pCle As String) As String
        Return Convert.ToBase64String(CryptBytes(Encoding.UTF8.GetBytes(GetStr(pTexte)), pCle))
    End Function

    ''' <summary>Déchiffre un texte de StrCrypt ; mauvaise clé ou texte abîmé : "" , ou exception avec pErreur.</summary>
    Public Function StrDecrypt(ByVal pChiffre As String, ByVal pCle As String, Optional ByVal pErreur As Boolean = False) As String
        Try
            Return Encoding.UTF8.GetString(DecryptBytes(Convert.FromBase64String(GetStr(pChiffre).Trim), pCle))
        Catch ex As Exception
            If pErreur Then Throw
            Return ""
        End Try
    End Function

    Private Function CleDerivee(ByVal pCle As String, ByVal pUsage As String) As Byte()
        Using h = Security.Cryptography.SHA256.Create()
            Return h.ComputeHash(Encoding.UTF8.GetBytes(pUsage & ":" & GetStr(pCle)))
        End Using
    End Function

    ''' <summary>IV (16) + données AES-CBC + HMAC-SHA256 (32) de l'IV et des données.</summary>
    Friend Function CryptBytes(ByVal pDonnees As Byte(), ByVal pCle As String) As Byte()
        Using aes = Security.Cryptography.Aes.Create()
            aes.Key = CleDerivee(pCle, "aes")
            aes.GenerateIV()
            Using ms As New MemoryStream
                ms.Write(aes.IV, 0, 16)
                Using enc = aes.CreateEncryptor(), cs As New Security.Cryptography.CryptoStream(ms, enc, Security.Cryptography.CryptoStreamMode.Write)
                    cs.Write(pDonnees, 0, pDonnees.Length)
                    cs.FlushFinalBlock()
                    Dim corps = ms.ToArray
                    Using hm As New Security.Cryptography.HMACSHA256(CleDerivee(pCle, "mac"))
                        Return corps.Concat(hm.ComputeHash(corps)).ToArray
                    End Using
                End Using
            End Using
        End Using
    End Function

    ''' <summary>Inverse de CryptBytes ; CryptographicException si la clé est mauvaise ou les données abîmées.</summary>
    Friend Function DecryptBytes(ByVal pChiffre As Byte(), ByVal pCle As String) As Byte()
        If pChiffre Is Nothing OrElse pChiffre.Length < 48 Then Throw New Security.Cryptography.CryptographicException("Données chiffrées trop courtes")
        Dim corps = pChiffre.Take(pChiffre.Length - 32).ToArray
        Using hm As New Security.Cryptography.HMACSHA256(CleDerivee(pCle, "mac"))
            If Not hm.ComputeHash(corps).SequenceEqual(pChiffre.Skip(corps.Length)) Then Throw New Security.Cryptography.CryptographicException("Clé incorrecte ou données abîmées")
        End Using
        Using aes = Security.Cryptography.Aes.Create()
            aes.Key = CleDerivee(pCle, "aes")
            aes.IV = corps.Take(16).ToArray
            Using dec = aes.CreateDecryptor()
                Return dec.TransformFinalBlock(corps, 16, corps.Length - 16)
            End Using
        End Using
    End Function

    '######################################################
    ' Réglages persistants (registre ; sous Mono : ~/.mono/registry et /etc/mono/registry)

    ''' <summary>Réglage de l'utilisateur (HKEY_CURRENT_USER\Software\pApp\pSection) ; pDefaut s'il n'existe pas.</summary>
    Public Function LocalGetSetting(ByVal pApp As String, ByVal pSection As String, ByVal pCle As String, Optional ByVal pDefaut As Object = "") As Object
        Return LireRegistre(Microsoft.Win32.Registry.CurrentUser, pApp, pSection, pCle, pDefaut)
    End Function

    Public Sub LocalSaveSetting(ByVal pApp As String, ByVal pSection As String, ByVal pCle As String, ByVal pValeur As Object)
        EcrireRegistre(Microsoft.Win32.Registry.CurrentUser, pApp, pSection, pCle, pValeur)
    End Sub

    ''' <summary>Réglage commun à tous les utilisateurs de la machine (HKEY_LOCAL_MACHINE\Software\pApp\pSection) ; pDefaut s'il n'existe pas.</summary>
    Public Function GlobalGetSetting(ByVal pApp As String, ByVal pSection As String, ByVal pCle As String, Optional ByVal pDefaut As Object = "", Optional ByVal pInutilise As Object = Nothing) As Object
        Return LireRegistre(Microsoft.Win32.Registry.LocalMachine, pApp, pSection, pCle, pDefaut)
    End Function

    Public Sub GlobalSaveSetting(ByVal pApp As String, ByVal pSection As String, ByVal pCle As String, ByVal pValeur As Object, Optional ByVal pInutilise As Object = Nothing)
        EcrireRegistre(Microsoft.Win32.Registry.LocalMachine, pApp, pSection, pCle, pValeur)
    End Sub

    Private Function LireRegistre(ByVal pRacine As Microsoft.Win32.RegistryKey, ByVal pApp As String, ByVal pSection As String, ByVal pCle As String, ByVal pDefaut As Object) As Object
        Using k = pRacine.OpenSubKey("Software\" & pApp & "\" & pSection)
            Dim v As Object = If(k Is Nothing, Nothing, k.GetValue(GetStr(pCle)))
            If v Is Nothing Then Return pDefaut
            Return v
        End Using
    End Function

    Private Sub EcrireRegistre(ByVal pRacine As Microsoft.Win32.RegistryKey, ByVal pApp As String, ByVal pSection As String, ByVal pCle As String, ByVal pValeur As Object)
        Using k = pRacine.CreateSubKey("Software\" & pApp & "\" & pSection)
            k.SetValue(GetStr(pCle), GetStr(pValeur))
        End Using
    End Sub

    ''' <summary>Nom du programme pour les réglages de fenêtres.</summary>
    Private Function NomAppli() As String
        Dim app As String = Application.ProductName
        If String.IsNullOrEmpty(app) Then app = "ObsaTix"
        Return app
    End Function

    Private Function LireReglage(ByVal pGlobal As Boolean, ByVal pSection As String, ByVal pCle As String) As String
        Dim app As String = NomAppli()
        Return GetStr(If(pGlobal, GlobalGetSetting(app, pSection, pCle, ""), LocalGetSetting(app, pSection, pCle, "")))
    End Function

    Private Sub EcrireReglage(ByVal pGlobal As Boolean, ByVal pSection As String, ByVal pCle As String, ByVal pValeur As Object)
        Dim app As String = NomAppli()
        If pGlobal Then GlobalSaveSetting(app, pSection, pCle, pValeur) Else LocalSaveSetting(app, pSection, pCle, pValeur)
    End Sub

    '######################################################
    ' Taille et position des fenêtres, largeur des colonnes

    ''' <summary>Mémorise position, taille et état de la fenêtre (section "Fenetres", clé nom de la fenêtre + pSuffixe).</summary>
    Public Sub WinFormSaveSizePos(ByVal pForm As Form, Optional ByVal pSuffixe As String = "", Optional ByVal pGlobal As Boolean = False)
        Dim r As Rectangle = If(pForm.WindowState = FormWindowState.Normal, pForm.Bounds, pForm.RestoreBounds)
        EcrireReglage(pGlobal, "Fenetres", pForm.Name & pSuffixe,
                      String.Join(";", r.Left, r.Top, r.Width, r.Height, If(pForm.WindowState = FormWindowState.Maximized, 1, 0)))
    End Sub

    ''' <summary>Remet la fenêtre à la position et à la taille mémorisées, si elles tiennent sur un écran.</summary>
    Public Sub WinFormLoadSizePos(ByVal pForm As Form, Optional ByVal pSuffixe As String = "", Optional ByVal pGlobal As Boolean = False)
        Dim v = LireReglage(pGlobal, "Fenetres", pForm.Name & pSuffixe).Split(";"c)
        If v.Length <> 5 Then Exit Sub
        Dim r As New Rectangle(CInt(xVal(v(0))), CInt(xVal(v(1))), CInt(xVal(v(2))), CInt(xVal(v(3))))
        If r.Width <= 0 OrElse r.Height <= 0 OrElse Not Screen.AllScreens.Any(Function(sc) sc.WorkingArea.IntersectsWith(r)) Then Exit Sub
        pForm.StartPosition = FormStartPosition.Manual
        If pForm.FormBorderStyle = FormBorderStyle.Sizable OrElse pForm.FormBorderStyle = FormBorderStyle.SizableToolWindow Then
            pForm.Bounds = r
        Else
            pForm.Location = r.Location
        End If
        If v(4) = "1" Then pForm.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>Mémorise la largeur des colonnes de la liste.</summary>
    Public Sub LVSaveColsSize(ByVal pForm As Form, ByVal pLV As ListView, Optional ByVal pSuffixe As String = "", Optional ByVal pGlobal As Boolean = False, Optional ByVal pSuffixeListe As String = "")
        EcrireReglage(pGlobal, "Colonnes", pForm.Name & pSuffixe & "." & pLV.Name & pSuffixeListe,
                      String.Join(";", pLV.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Width)))
    End Sub

    ''' <summary>Remet la largeur mémorisée des colonnes de la liste.</summary>
    Public Sub LVLoadColsSize(ByVal pForm As Form, ByVal pLV As ListView, Optional ByVal pSuffixe As String = "", Optional ByVal pGlobal As Boolean = False, Optional ByVal pSuffixeListe As String = "")
        Dim v = LireReglage(pGlobal, "Colonnes", pForm.Name & pSuffixe & "." & pLV.Name & pSuffixeListe).Split(";"c)
        For i As Integer = 0 To Math.Min(v.Length, pLV.Columns.Count) - 1
            If v(i) <> "" Then pLV.Columns(i).Width = CInt(xVal(v(i)))
        Next
    End Sub

    ''' <summary>Mémorise la largeur des colonnes de la grille.</summary>
    Public Sub DGVSaveColsSize(ByVal pForm As Form, ByVal pDGV As DataGridView, Optional ByVal pSuffixe As String = "", Optional ByVal pGlobal As Boolean = False)
        EcrireReglage(pGlobal, "Colonnes", pForm.Name & pSuffixe & "." & pDGV.Name,
                      String.Join(";", pDGV.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Width)))
    End Sub

End Module
