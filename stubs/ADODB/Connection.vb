' Remplaçant de l'interop COM ADODB/ADOX (Access) travaillant sur SQLite : Connection, Command, Parameters, Stream
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB

    ''' <summary>
    ''' Connexion ADO sur un fichier SQLite : la chaîne de connexion (Access ou autre) donne le fichier
    ''' par "Data Source=...", le reste est ignoré ; un fichier absent est créé vide. Les ordres passent
    ''' un par un (verrou), les threads de fond et l'écran peuvent donc partager la connexion.
    ''' </summary>
    Public Class Connection
        Private Cnx As SqliteConnection
        Private ReadOnly Verrou As New Object
        Private ReadOnly TablesSurveillees As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Private Shared ReadOnly RxEcriture As New Regex("\b(?:INSERT\s+INTO|UPDATE)\s+(\[[^\]]+\]|""[^""]+""|\w+)", RegexOptions.IgnoreCase)
        Private Shared ReadOnly RxSchema As New Regex("^\s*(?:CREATE|DROP|ALTER)\b", RegexOptions.IgnoreCase)

        Public Property ConnectionString As String = ""
        ''' <summary>
        ''' Set but never read in this stub; in ADO it chooses the cursor engine for recordsets
        ''' opened on the connection.
        ''' </summary>
        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public Property CommandTimeout As Integer = 30

        Shared Sub New()
            JetSql.EnregistrerFonctions()
        End Sub

        ''' <summary>
        ''' UserID, Password and Options are ignored here, while ADO passes the credentials to the
        ''' provider.
        ''' </summary>
        Public Sub Open(Optional ConnectionString As String = "", Optional UserID As String = "", Optional Password As String = "", Optional Options As Integer = -1)
            If ConnectionString <> "" Then Me.ConnectionString = ConnectionString
            If Cnx IsNot Nothing Then Throw New InvalidOperationException("La connexion est déjà ouverte.")
            Dim fichier As String = Nothing
            For Each partie As String In Me.ConnectionString.Split(";"c)
                Dim p As Integer = partie.IndexOf("="c)
                If p > 0 AndAlso String.Equals(partie.Substring(0, p).Trim, "Data Source", StringComparison.OrdinalIgnoreCase) Then
                    fichier = partie.Substring(p + 1).Trim.Trim(""""c, "'"c)
                End If
            Next
            If String.IsNullOrEmpty(fichier) Then Throw New ArgumentException("Chaîne de connexion sans Data Source : " & Me.ConnectionString)
            If IO.Path.DirectorySeparatorChar = "/"c Then fichier = fichier.Replace("\"c, "/"c)
            ' Deux connexions sur le même fichier (écrans et synchro) : lecteurs et écrivain ne se
            ' bloquent pas (WAL) et un verrou pris fait attendre au lieu d'échouer.
            Dim c As New SqliteConnection("Data Source=" & fichier & ";Journal Mode=WAL")
            c.Open()
            Cnx = c
            Lire("PRAGMA busy_timeout=" & (CommandTimeout * 1000).ToString, Nothing, 0)
        End Sub

        Public Sub Close()
            SyncLock Verrou
                If Cnx Is Nothing Then Throw New InvalidOperationException("La connexion est déjà fermée.")
                Cnx.Close()
                Cnx = Nothing
                TablesSurveillees.Clear()
            End SyncLock
        End Sub

        ''' <summary>Exécute l'ordre ; rend un Recordset ouvert s'il renvoie des colonnes, fermé sinon.</summary>
        Public Function Execute(CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional Options As Integer = -1) As Recordset
            Dim nb As Integer
            Dim rs As New Recordset
            rs.Charger(CommandText, Lire(CommandText, Nothing, nb))
            RecordsAffected = nb
            Return rs
        End Function

        ''' <summary>
        ''' Always returns 1, whereas ADO returns the nesting level of the transaction just begun.
        ''' </summary>
        Public Function BeginTrans() As Integer
            Execute("BEGIN TRANSACTION")
            Return 1
        End Function
        Public Sub CommitTrans()
            Execute("COMMIT TRANSACTION")
        End Sub
        Public Sub RollbackTrans()
            Execute("ROLLBACK TRANSACTION")
        End Sub

        ''' <summary>Traduit le SQL Jet, l'exécute et lit toutes les lignes du premier résultat.</summary>
        Friend Function Lire(sql As String, params As IList(Of Parameter), ByRef nb As Integer) As Resultat
            Dim texte As String = JetSql.Traduire(sql)
            SyncLock Verrou
                If Cnx Is Nothing Then Throw New InvalidOperationException("Opération impossible : la connexion est fermée.")
                SurveillerDates(texte)
                Dim res As New Resultat
                Using cmd As SqliteCommand = Cnx.CreateCommand()
                    cmd.CommandText = texte
                    cmd.CommandTimeout = CommandTimeout
                    If params IsNot Nothing Then
                        For Each p As Parameter In params
                            Dim v As Object = If(p.Value, DBNull.Value)
                            If TypeOf v Is Date Then v = CDate(v).ToString(JetSql.FormatStockage, JetSql.Inv)
                            Dim sp As New SqliteParameter With {.Value = v}
                            If Not String.IsNullOrEmpty(p.Name) Then sp.ParameterName = If("@:$".Contains(p.Name(0)), p.Name, "@" & p.Name)
                            cmd.Parameters.Add(sp)
                        Next
                    End If
                    Dim rd As SqliteDataReader = cmd.ExecuteReader()
                    Try
                        res.Lire(rd)
                        Do While rd.NextResult()
                        Loop
                    Finally
                        rd.Close()
                    End Try
                    nb = rd.RecordsAffected
                End Using
                If RxSchema.IsMatch(texte) Then TablesSurveillees.Clear()
                Return res
            End SyncLock
        End Function

        ''' <summary>
        ''' Jet convertit en date le texte écrit dans une colonne date ('31/12/2024' venu de
        ''' Format(...)). Ici, des déclencheurs propres à la connexion ramènent toute valeur écrite
        ''' dans une colonne date d'une table à la forme stockée, triable.
        ''' </summary>
        Private Sub SurveillerDates(texte As String)
            For Each m As Match In RxEcriture.Matches(texte)
                Dim table As String = m.Groups(1).Value.Trim("["c, "]"c, """"c)
                If Not TablesSurveillees.Add(table) Then Continue For
                Dim cols As New List(Of String)
                Using cmd As SqliteCommand = Cnx.CreateCommand()
                    cmd.CommandText = "PRAGMA table_info([" & table & "])"
                    Using rd As SqliteDataReader = cmd.ExecuteReader()
                        While rd.Read()
                            Dim taille As Integer
                            If JetSql.TypeAdo(CStr(rd("type")), taille) = DataTypeEnum.adDate Then cols.Add(CStr(rd("name")))
                        End While
                    End Using
                    For Each col As String In cols
                        Dim corps As String = String.Format(" ON main.[{0}] WHEN NEW.[{1}] IS NOT JETDATE(NEW.[{1}]) BEGIN UPDATE [{0}] SET [{1}]=JETDATE(NEW.[{1}]) WHERE rowid=NEW.rowid; END;", table, col)
                        cmd.CommandText = String.Format("CREATE TEMP TRIGGER IF NOT EXISTS [jetdate_i_{0}_{1}] AFTER INSERT", table, col) & corps &
                                          String.Format("CREATE TEMP TRIGGER IF NOT EXISTS [jetdate_u_{0}_{1}] AFTER UPDATE OF [{1}]", table, col) & corps
                        cmd.ExecuteNonQuery()
                    Next
                End Using
            Next
        End Sub
    End Class

    Public Class Parameter
        Public Property Name As String = ""
        Public Property Value As Object
    End Class

    ''' <summary>SQLite ne décrit pas les paramètres d'une requête : la collection se remplit à l'usage, par nom ou par position.</summary>
    Public Class Parameters
        Friend ReadOnly Liste As New List(Of Parameter)
        ''' <summary>
        ''' An unknown name, or an index past the end, adds empty parameters here, where ADO raises
        ''' an error for an item not found.
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Object) As Parameter
            Get
                If TypeOf Index Is String Then
                    Dim p As Parameter = Liste.Find(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If p Is Nothing Then
                        p = New Parameter With {.Name = CStr(Index)}
                        Liste.Add(p)
                    End If
                    Return p
                End If
                Do While Liste.Count <= CInt(Index)
                    Liste.Add(New Parameter)
                Loop
                Return Liste(CInt(Index))
            End Get
        End Property
        ''' <summary>
        ''' Does nothing in this stub, whereas ADO asks the provider for the parameter list of the
        ''' command.
        ''' </summary>
        Public Sub Refresh()
        End Sub
    End Class

    Public Class Command
        Public Property CommandText As String = ""
        Public Property CommandType As CommandTypeEnum = CommandTypeEnum.adCmdText
        Public Property CommandTimeout As Integer = 30
        Public Property Prepared As Boolean
        Public Property ActiveConnection As Connection
        Public ReadOnly Property Parameters As New Parameters
        ''' <summary>
        ''' The Parameters and Options arguments and the Prepared and CommandTimeout properties are
        ''' ignored here, and the connection's timeout applies instead; ADO would take the argument
        ''' array as parameter values.
        ''' </summary>
        Public Function Execute(Optional ByRef RecordsAffected As Object = Nothing, Optional Parameters As Object = Nothing, Optional Options As Integer = -1) As Recordset
            If CommandType = CommandTypeEnum.adCmdStoredProc Then Throw New NotSupportedException("SQLite n'a pas de procédure stockée : " & CommandText)
            Dim nb As Integer
            Dim rs As New Recordset
            rs.Charger(CommandText, ActiveConnection.Lire(CommandText, Me.Parameters.Liste, nb))
            RecordsAffected = nb
            Return rs
        End Function
    End Class

    Public Class Stream
        Private Contenu As IO.MemoryStream
        Public Property Type As StreamTypeEnum = StreamTypeEnum.adTypeText
        Public Sub Open(Optional Source As Object = Nothing, Optional Mode As ConnectModeEnum = ConnectModeEnum.adModeUnknown)
            Contenu = New IO.MemoryStream
        End Sub
        Public Sub Write(Buffer As Object)
            Dim octets As Byte() = Buffer
            Contenu.Write(octets, 0, octets.Length)
        End Sub
        Public Sub SaveToFile(FileName As String, Optional Options As SaveOptionsEnum = SaveOptionsEnum.adSaveCreateNotExist)
            If Options = SaveOptionsEnum.adSaveCreateNotExist AndAlso IO.File.Exists(FileName) Then Throw New IO.IOException("Le fichier existe déjà : " & FileName)
            IO.File.WriteAllBytes(FileName, Contenu.ToArray)
        End Sub
        Public Sub Close()
            Contenu = Nothing
        End Sub
    End Class
End Namespace
