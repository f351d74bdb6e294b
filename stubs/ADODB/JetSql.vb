' Remplaçant de l'interop COM ADODB/ADOX (Access) travaillant sur SQLite : SQL Jet traduit pour SQLite, fonctions Jet, types ADO
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB

    ''' <summary>
    ''' Ne traduit que les constructions Jet que SQLite ne lit pas comme Jet : #date# (et {ts '...'} d'ODBC), IsNull(x) à un
    ''' argument, + collé à un texte, DROP INDEX i ON t, et les colonnes texte d'un CREATE TABLE
    ''' (comparées sans casse comme sous Jet). IIF, [noms] et jointures parenthésées passent tels
    ''' quels ; Format, Fix, STR et IsNull sont des fonctions enregistrées plus bas.
    ''' </summary>
    Friend Module JetSql
        Friend ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        ' Forme unique des dates écrites en base : triable comme texte
        Friend Const FormatStockage As String = "yyyy-MM-dd HH:mm:ss"

        Private ReadOnly RxIsNull As New Regex("(?<![\w.""\]])IsNull(?=\s*\()", RegexOptions.IgnoreCase)
        Private ReadOnly RxPlusDebut As New Regex("^(\s*)\+")
        Private ReadOnly RxPlusFin As New Regex("\+(\s*)$")
        Private ReadOnly RxCreation As New Regex("^\s*CREATE\s+TABLE\b", RegexOptions.IgnoreCase)
        Private ReadOnly RxDateOdbc As New Regex("\G\{ts\s*'([^']*)'\s*\}", RegexOptions.IgnoreCase)
        Private ReadOnly RxDropIndex As New Regex("^(\s*DROP\s+INDEX\s+(?:\[[^\]]+\]|\w+))\s+ON\s+.*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private ReadOnly RxTypeTexte As New Regex("(?<=(?:^|[\w\]""])\s+)(?>(?:n?varchar|n?char|text|memo|longtext)\b(?:\s*\(\s*\w+\s*\))?)(?!\s*COLLATE)", RegexOptions.IgnoreCase)
        Private ReadOnly FormatsDate As String() = {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd",
                                                    "dd/MM/yyyy HH:mm:ss", "dd/MM/yyyy HH:mm", "dd/MM/yyyy", "d/M/yyyy"}

        Private Class Morceau
            Public Texte As String
            Public Litteral As Boolean ' 'texte', "texte" ou #date# / {ts '...'} converti
            Public Intact As Boolean   ' recopié tel quel (littéraux et [noms])
        End Class

        Friend Function Traduire(sql As String) As String
            sql = RxDropIndex.Replace(sql, "$1") ' SQLite nomme l'index sans sa table
            Dim morceaux As New List(Of Morceau)
            Dim courant As New StringBuilder
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                Dim fin As Integer = -1
                Dim texte As String = Nothing
                If c = "'"c OrElse c = """"c Then
                    fin = FinDelimite(sql, i, c)
                ElseIf c = "["c Then
                    fin = sql.IndexOf("]"c, i + 1) + 1
                    If fin = 0 Then fin = sql.Length
                ElseIf c = "#"c Then
                    ' Littéral date Jet (#MM/dd/yyyy [HH:mm:ss]#) : devient la forme stockée
                    Dim j As Integer = sql.IndexOf("#"c, i + 1)
                    Dim d As Date
                    If j > i AndAlso j - i < 32 AndAlso Date.TryParse(sql.Substring(i + 1, j - i - 1), Inv, DateTimeStyles.AllowWhiteSpaces, d) Then
                        fin = j + 1
                        texte = "'" & d.ToString(FormatStockage, Inv) & "'"
                    End If
                ElseIf c = "{"c Then
                    ' Date ODBC ({ts 'yyyy-MM-dd HH:mm:ss'}, écrite hors mode Access) : devient la forme stockée
                    Dim m As Match = RxDateOdbc.Match(sql, i)
                    Dim d As Date
                    If m.Success AndAlso LireDate(m.Groups(1).Value, d) Then
                        fin = i + m.Length
                        texte = "'" & d.ToString(FormatStockage, Inv) & "'"
                    End If
                End If
                If fin < 0 Then
                    courant.Append(c)
                    i += 1
                Else
                    If courant.Length > 0 Then morceaux.Add(New Morceau With {.Texte = courant.ToString})
                    courant.Clear()
                    morceaux.Add(New Morceau With {.Texte = If(texte, sql.Substring(i, fin - i)), .Litteral = (c <> "["c), .Intact = True})
                    i = fin
                End If
            End While
            If courant.Length > 0 Then morceaux.Add(New Morceau With {.Texte = courant.ToString})

            Dim creation As Boolean = RxCreation.IsMatch(sql)
            Dim sb As New StringBuilder
            For k As Integer = 0 To morceaux.Count - 1
                Dim t As String = morceaux(k).Texte
                If Not morceaux(k).Intact Then
                    t = RxIsNull.Replace(t, """IsNull""")
                    If creation Then t = RxTypeTexte.Replace(t, "$0 COLLATE NOCASE")
                    ' + joint des textes sous Jet : devient || quand un littéral texte le touche
                    If k > 0 AndAlso morceaux(k - 1).Litteral Then t = RxPlusDebut.Replace(t, "$1||")
                    If k < morceaux.Count - 1 AndAlso morceaux(k + 1).Litteral Then t = RxPlusFin.Replace(t, "||$1")
                End If
                sb.Append(t)
            Next
            Return sb.ToString
        End Function

        Private Function FinDelimite(sql As String, debut As Integer, delim As Char) As Integer
            Dim j As Integer = debut + 1
            Do
                Dim k As Integer = sql.IndexOf(delim, j)
                If k < 0 Then Return sql.Length
                If k + 1 < sql.Length AndAlso sql(k + 1) = delim Then
                    j = k + 2
                Else
                    Return k + 1
                End If
            Loop
        End Function

        ''' <summary>Lit une date : Date, texte stocké (ISO) ou texte français (dd/MM/yyyy) comme Jet en France.</summary>
        Friend Function LireDate(v As Object, ByRef d As Date) As Boolean
            If TypeOf v Is Date Then
                d = CDate(v)
                Return True
            End If
            If TypeOf v Is String Then Return Date.TryParseExact(CStr(v).Trim, FormatsDate, Inv, DateTimeStyles.None, d)
            Return False
        End Function

        ''' <summary>Type ADO d'une colonne d'après son type déclaré en SQLite ; Nothing si rien n'est déclaré.</summary>
        Friend Function TypeAdo(typeDeclare As String, ByRef taille As Integer) As DataTypeEnum?
            Dim t As String = If(typeDeclare, "").ToUpperInvariant
            Dim m As Match = Regex.Match(t, "\(\s*(\d+)")
            taille = If(m.Success, CInt(m.Groups(1).Value), -1)
            If t = "" Then Return Nothing
            If t.Contains("CHAR") Then
                If taille < 0 Then taille = 255
                Return DataTypeEnum.adVarWChar
            End If
            If t.Contains("TEXT") OrElse t.Contains("MEMO") OrElse t.Contains("CLOB") Then Return DataTypeEnum.adLongVarWChar
            If t.Contains("DATE") OrElse t.Contains("TIME") Then taille = 8 : Return DataTypeEnum.adDate
            If t.Contains("BIT") OrElse t.Contains("BOOL") OrElse t.Contains("YESNO") Then taille = 2 : Return DataTypeEnum.adBoolean
            If t.Contains("BIGINT") Then taille = 8 : Return DataTypeEnum.adBigInt
            If t.Contains("SMALLINT") Then taille = 2 : Return DataTypeEnum.adSmallInt
            If t.Contains("TINYINT") OrElse t = "BYTE" Then taille = 1 : Return DataTypeEnum.adUnsignedTinyInt
            If t.Contains("INT") OrElse t = "LONG" OrElse t.Contains("COUNTER") Then taille = 4 : Return DataTypeEnum.adInteger
            If t.Contains("CURRENCY") OrElse t.Contains("MONEY") Then taille = 8 : Return DataTypeEnum.adCurrency
            If t.Contains("NUMERIC") OrElse t.Contains("DECIMAL") Then taille = 19 : Return DataTypeEnum.adNumeric
            If t.Contains("SINGLE") Then taille = 4 : Return DataTypeEnum.adSingle
            If t.Contains("REAL") OrElse t.Contains("FLOA") OrElse t.Contains("DOUB") Then taille = 8 : Return DataTypeEnum.adDouble
            If t.Contains("VARBINARY") Then Return DataTypeEnum.adVarBinary
            If t.Contains("BINARY") Then Return DataTypeEnum.adBinary
            If t.Contains("BLOB") OrElse t.Contains("IMAGE") OrElse t.Contains("OLE") Then Return DataTypeEnum.adLongVarBinary
            Return DataTypeEnum.adVarWChar
        End Function

        ''' <summary>Type .NET d'une colonne de DataTable pour un type ADO (comme OleDbDataAdapter).</summary>
        Friend Function TypeNet(t As DataTypeEnum) As Type
            Select Case t
                Case DataTypeEnum.adDate : Return GetType(Date)
                Case DataTypeEnum.adBoolean : Return GetType(Boolean)
                Case DataTypeEnum.adBigInt : Return GetType(Long)
                Case DataTypeEnum.adInteger : Return GetType(Integer)
                Case DataTypeEnum.adSmallInt : Return GetType(Short)
                Case DataTypeEnum.adUnsignedTinyInt : Return GetType(Byte)
                Case DataTypeEnum.adCurrency, DataTypeEnum.adNumeric : Return GetType(Decimal)
                Case DataTypeEnum.adSingle : Return GetType(Single)
                Case DataTypeEnum.adDouble : Return GetType(Double)
                Case DataTypeEnum.adBinary, DataTypeEnum.adVarBinary, DataTypeEnum.adLongVarBinary : Return GetType(Byte())
                Case Else : Return GetType(String)
            End Select
        End Function

        Private _Enregistrees As Boolean
        Friend Sub EnregistrerFonctions()
            If _Enregistrees Then Return
            _Enregistrees = True
            For Each t As Type In {GetType(JetFormat), GetType(JetIsNull), GetType(JetFix), GetType(JetStr), GetType(JetDate)}
                SqliteFunction.RegisterFunction(t)
            Next
        End Sub
    End Module

    ''' <summary>Format(x, fmt) de Jet : formats nommés ("Currency"...), numériques ('00') et dates ('dd/mm/yyyy', mm = mois).</summary>
    <SqliteFunction(Name:="FORMAT", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Public Class JetFormat
        Inherits SqliteFunction
        Private Shared ReadOnly Nommes As String() = {"currency", "fixed", "standard", "percent", "general number", "scientific"}
        Public Overrides Function Invoke(args() As Object) As Object
            Dim v As Object = args(0)
            Dim f As String = CStr(If(TypeOf args(1) Is DBNull, "", args(1)))
            If TypeOf v Is DBNull Then Return DBNull.Value
            If Array.IndexOf(Nommes, f.ToLowerInvariant) < 0 AndAlso Regex.IsMatch(f, "[dDyYhHnNsSmM]") Then
                Dim d As Date
                If Not JetSql.LireDate(v, d) Then Return v.ToString
                Return d.ToString(FormatNetDate(f), JetSql.Inv)
            End If
            Dim n As Double
            If TypeOf v Is String Then
                If Not Double.TryParse(CStr(v), NumberStyles.Float, JetSql.Inv, n) Then Return v
                v = n
            End If
            Return Strings.Format(v, f)
        End Function
        ' Jet : m = mois sauf juste après les heures (minutes), n = minutes
        Private Shared Function FormatNetDate(f As String) As String
            Dim sb As New StringBuilder
            Dim apresHeure As Boolean = False
            For Each c As Char In f
                Select Case c
                    Case "m"c, "M"c : sb.Append(If(apresHeure, "m"c, "M"c))
                    Case "n"c, "N"c : sb.Append("m"c)
                    Case "h"c, "H"c : sb.Append("H"c) : apresHeure = True
                    Case "d"c, "D"c, "y"c, "Y"c : sb.Append(Char.ToLowerInvariant(c)) : apresHeure = False
                    Case Else : sb.Append(c)
                End Select
            Next
            Return sb.ToString
        End Function
    End Class

    ''' <summary>IsNull(x) de Jet à un argument (écrit "IsNull"(x) par la traduction) : True vaut -1.</summary>
    <SqliteFunction(Name:="ISNULL", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class JetIsNull
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Return If(TypeOf args(0) Is DBNull, -1L, 0L)
        End Function
    End Class

    ''' <summary>Fix(x) de Jet : partie entière vers zéro.</summary>
    <SqliteFunction(Name:="FIX", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class JetFix
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If TypeOf args(0) Is DBNull OrElse TypeOf args(0) Is Long Then Return args(0)
            Return Conversion.Fix(CDbl(args(0)))
        End Function
    End Class

    ''' <summary>STR(x) de Jet : le nombre en texte, précédé d'une espace s'il est positif.</summary>
    <SqliteFunction(Name:="STR", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class JetStr
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            If TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return Conversion.Str(args(0))
        End Function
    End Class

    ''' <summary>Ramène une date écrite sous une autre forme à la forme stockée (déclencheurs des colonnes date).</summary>
    <SqliteFunction(Name:="JETDATE", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Public Class JetDate
        Inherits SqliteFunction
        Public Overrides Function Invoke(args() As Object) As Object
            Dim d As Date
            If JetSql.LireDate(args(0), d) Then Return d.ToString(JetSql.FormatStockage, JetSql.Inv)
            Return args(0)
        End Function
    End Class
End Namespace
