' Gathers the helpers that sit between the application and ADO connections to SQL Server, HANA,
' MySQL and Access. They build connection strings, probe, create, alter and drop catalog objects,
' copy tables, load DataTables into tables and turn result sets back into DataTables. The catalog
' helpers take an open ADODB.Connection plus an en_DataServerTypes value (or a HANA flag) and pick
' the SQL dialect in a Select Case, so a new server type means touching each of those switches.
' Statements run either on the caller's thread or through the Background_Execute delegate, whose
' worker holds Background_Execute_Lock and reports through the shared Background_Execute_Return
' and LastError fields; SynchroQuerying takes that same lock first, so its statements never
' overlap a background one. Shared fields (error text, OptimizationMode, the prepared statement
' registry, the DataTableToDB flags) are process-wide and read by whichever call runs next.
Imports ADODB
Imports System.Threading

Public Class ADOTools

    'Recupere le dernier code d'erreur ( )
    Public Shared LastErrorNum As Integer
    'Recupere le dernier Message d'erreur (BACKGROUND)
    Public Shared LastErrorString As String
    'Recupere la dernière source
    Public Shared LastErrorSource As String

    ''' <summary>
    ''' Read only by the one-argument TableExists. ModeAccess probes a table with a bracket-quoted
    ''' SELECT, and any other value goes through the ADOX catalog first. Because it is shared,
    ''' setting it changes every later call in the process, including the existence checks made by
    ''' CopyTable.
    ''' </summary>
    Public Shared OptimizationMode As ADOTools.enumModes = ADOTools.enumModes.ModeCompatible

    ''' <summary>
    ''' Only ModeAccess is tested in the shown code. ModeCompatible, which is the default, and
    ''' ModeSQLServer both take the catalog route in TableExists.
    ''' </summary>
    Public Enum enumModes
        ModeCompatible = 0
        ModeAccess = 1
        ModeSQLServer = 2
    End Enum

    ''' <summary>
    ''' Coarse family of a server, produced from en_DataServerTypes by SimplifiedServerType. Its
    ''' three members reuse the numbers of the matching en_DataServerTypes members (1, 9 and 3306).
    ''' </summary>
    Public Enum en_DataServerTypesSimple
        MSSQL = 1
        HANADB = 9
        MySQL = 3306
    End Enum


    ''' <summary>
    ''' Server kind passed to most helpers. The SQL Server versions matter only in
    ''' GetConnectionStringFromParameters, where they pick the native client provider; elsewhere
    ''' they fall into the default SQL Server branch. ACCESS is handled only by ColumnExists, and
    ''' SimplifiedServerType and the connection-string builder throw on it. Members are shown by
    ''' name in combo boxes (CBLoadServerType) and parsed back by name with Str2ServerType, so
    ''' renaming a member changes which strings parse.
    ''' </summary>
    Public Enum en_DataServerTypes
        MSSQL = 1
        MSSQL2005 = 4
        MSSQL2008 = 6
        MSSQL2012 = 7
        MSSQL2014 = 8
        MSSQL2016 = 10
        MSSQL2017 = 11
        MSSQL2019 = 15
        HANADB = 9
        MySQL = 3306
        ACCESS = 99001
    End Enum

#Region "Simplification d'utilisation et MultiThread "
    ''' <summary>
    ''' Signature of the background worker. ADOdestination is ByRef only to match
    ''' Proc_Background_Execute, which does not reassign it.
    ''' </summary>
    Public Delegate Sub Delegate_Background_Execute(ByRef ADOdestination As ADODB.Connection, ByVal ReqSql As String)

    ''' <summary>
    ''' Status reported by Proc_Background_Execute through the shared Background_Execute_Return.
    ''' Running is 0, which is also the field's value before any call, so code that waits while the
    ''' status is Running must reset it first; DataTableToDB sets Ok before its loop.
    ''' </summary>
    Public Enum enBackground_Execute_Return
        Running = 0
        Ok = 1
        Failed = 2
    End Enum

    ''' <summary>
    ''' One outcome slot shared by every background statement in the process. Each new call
    ''' overwrites it, so it only ever describes the most recent statement.
    ''' </summary>
    Public Shared Background_Execute_Return As ADOTools.enBackground_Execute_Return

    ''' <summary>
    ''' Global lock, held for the whole of each background statement. Every SynchroQuerying call
    ''' takes it before its own lock, so those calls queue behind a running background statement.
    ''' </summary>
    Public Shared Background_Execute_Lock As New Object
    ''' <summary>
    ''' Called with BeginInvoke to run a statement on a pool thread. Callers keep the returned
    ''' IAsyncResult and poll IsCompleted to know when the next statement may be sent.
    ''' </summary>
    Public Shared Background_Execute As New ADOTools.Delegate_Background_Execute(AddressOf Proc_Background_Execute)


#End Region

#Region "Classe pour traitement des Foreign key"
    ''' <summary>
    ''' Plain carrier for a single-column foreign key, filled by GetForeignKeyDefinition and
    ''' replayed by AddForeignKey. AddForeignKey takes the schema from its own argument and builds
    ''' its own constraint name, so DataBaseName and Name are informative only.
    ''' </summary>
    Public Class FKDefinition
        Public Name As String
        Public DataBaseName As String
        Public TableName As String
        Public ColumnName As String
        Public Referenced_TableName As String
        Public Referenced_ColumnName As String
        Public DeleteOnCascade As Boolean = False
    End Class
#End Region

#Region "Classe pour simplification synchronisation des requêtes SQL"
    ''' <summary>
    ''' Wraps one connection so that statements and transactions from several threads run one at a
    ''' time. Every call takes Background_Execute_Lock before Instance_Lock; keeping that order in
    ''' every method is what stops two threads from deadlocking on the pair.
    ''' </summary>
    Public Class SynchroQuerying

        Private ADOcn As ADODB.Connection
        Private Instance_Lock As New Object
        ''' <summary>
        ''' True while a transaction begun through this wrapper is neither committed nor rolled
        ''' back. BeginTrans waits on it, so a second caller cannot open another transaction on the
        ''' same connection.
        ''' </summary>
        Private TransLock As Boolean = False
        Public Sub New(pADOcn As ADODB.Connection)
            ADOcn = pADOcn
        End Sub
        ''' <summary>
        ''' Runs the statement while holding both locks, so it cannot interleave with a background
        ''' statement or with another call on this wrapper.
        ''' </summary>
        Public Function ExecuteQuery(pReqSql As String) As Integer

            SyncLock ADOTools.Background_Execute_Lock
                SyncLock Instance_Lock
                    ADOcn.Execute(pReqSql)
                End SyncLock
            End SyncLock

        End Function

        Public Sub BeginTrans()

            ' Pumps the message loop instead of sleeping, so a UI thread that calls this keeps
            ' repainting while another caller's transaction is open.
            Do While TransLock
                Application.DoEvents()
            Loop
            ' The flag is raised before the locks are taken, so a second caller starts waiting as
            ' soon as this one leaves the loop.
            TransLock = True
            SyncLock ADOTools.Background_Execute_Lock
                SyncLock Instance_Lock
                    ADOcn.BeginTrans()
                End SyncLock
            End SyncLock

        End Sub
        Public Sub CommitTrans()

            ' TransLock is cleared whether the commit succeeds or throws, so a failed commit does
            ' not leave later BeginTrans calls waiting forever; the exception still reaches the
            ' caller.
            Try
                SyncLock ADOTools.Background_Execute_Lock
                    SyncLock Instance_Lock
                        ADOcn.CommitTrans()
                    End SyncLock
                End SyncLock
                TransLock = False
            Catch
                TransLock = False
                Throw
            End Try
        End Sub
        Public Sub RollbackTrans()
            ' Same release rule as CommitTrans: the flag drops on success and on failure, and the
            ' exception is rethrown.
            Try
                SyncLock ADOTools.Background_Execute_Lock
                    SyncLock Instance_Lock
                        ADOcn.RollbackTrans()
                    End SyncLock
                End SyncLock
                TransLock = False
            Catch
                TransLock = False
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Clears the wait flag without touching the connection. It is needed when a transaction
        ''' was ended outside this wrapper, since BeginTrans would otherwise loop forever.
        ''' </summary>
        Public Sub ResetTransLock()
            TransLock = False
        End Sub


    End Class


#End Region

#Region "Outil de préparation de requêtes(query) : PreparedStatement"
    ''' <summary>
    ''' Process-wide registry of named ADODB.Command objects marked Prepared. Instances come only
    ''' from Add, because the constructor is private. A caller may warm a statement with Prepare or
    ''' PrepareImediate, then sets values with SetParams and runs ExecuteQuery or ExecuteNonQuery.
    ''' The same instance is fetched later by name through PreparedStatement.
    ''' </summary>
    Public Class Statement
        ''' <summary>
        ''' Keyed by statement name with the dictionary's default comparer, so "GetClient" and
        ''' "getclient" are different entries; every thread shares it.
        ''' </summary>
        Private Shared _PreparedStatement As New Generic.Dictionary(Of String, ADOTools.Statement)
        Private Command As ADODB.Command
        ''' <summary>
        ''' Parameter names taken from Add's pParams. PrepareImediate uses them to set each
        ''' parameter to NULL before the warm-up run.
        ''' </summary>
        Private params As New Collection

        ''' <summary>
        ''' Set only after a warm-up execution succeeds. It stays False if the warm-up failed, with
        ''' the reason in lastErrorString.
        ''' </summary>
        Private _PrepareComplete As Boolean = False
        Public ReadOnly Property PrepareComplete() As Boolean
            Get
                Return _PrepareComplete
            End Get
        End Property
        Public lastErrorString As String

        ''' <summary>
        ''' Returns Nothing instead of throwing for an unknown name, so callers test for Nothing or
        ''' call Exists first.
        ''' </summary>
        Public Shared ReadOnly Property PreparedStatement(pStatementName As String) As ADOTools.Statement
            Get
                If _PreparedStatement.ContainsKey(pStatementName) Then
                    Return _PreparedStatement.Item(pStatementName)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Removing an unknown name does nothing. The Command object itself is not closed here.
        ''' </summary>
        Public Shared Sub remove(pStatementName As String)
            If Statement.Exists(pStatementName) Then
                _PreparedStatement.Remove(pStatementName)
            End If
        End Sub

        Public Shared Function Exists(pStatementName As String) As Boolean
            Return _PreparedStatement.ContainsKey(pStatementName)
        End Function

        ''' <summary>
        ''' Throws on a duplicate name instead of replacing the earlier statement. The command is
        ''' bound to pAdoCN at once and its timeout, in seconds with a default of 60, is set.
        ''' pParams, when given, lists the parameter names whose values PrepareImediate sets to
        ''' NULL. The new instance is both registered under pStatementName and returned.
        ''' </summary>
        Public Shared Function Add(pStatementName As String, pReqSQL As String, ByRef pAdoCN As ADODB.Connection, Optional pParams As Collection = Nothing, Optional ptimeOut As Integer = 60) As ADOTools.Statement

            If _PreparedStatement.ContainsKey(pStatementName) Then
                Throw New Exception("Statement already exists : " & pStatementName)
            Else
                Dim newStatement As New Statement

                newStatement.Command = New ADODB.Command
                newStatement.Command.CommandText = pReqSQL
                newStatement.Command.ActiveConnection = pAdoCN
                newStatement.Command.Prepared = True
                newStatement.Command.CommandTimeout = ptimeOut

                If Not pParams Is Nothing Then
                    Objets.CopyCol(pParams, newStatement.params)
                End If

                _PreparedStatement.Add(pStatementName, newStatement)

                Return newStatement
            End If
        End Function
        ''' <summary>
        ''' Runs PrepareImediate on a new background thread and returns at once. Callers learn the
        ''' outcome only by polling PrepareComplete or reading lastErrorString. IsBackground lets
        ''' the process exit without waiting for the thread.
        ''' </summary>
        Public Sub Prepare()

            'nouveau thread
            Dim AsyncPrepare As New Thread(New ThreadStart(Sub()
                                                               PrepareImediate()
                                                           End Sub))

            AsyncPrepare.IsBackground = True
            AsyncPrepare.Start()

        End Sub
        ''' <summary>
        ''' Executes the command once with every listed parameter set to DBNull, so the first real
        ''' call does not pay for preparation. Any exception is caught, stored in lastErrorString as
        ''' message plus stack, and reported as False.
        ''' </summary>
        Public Function PrepareImediate() As Boolean
            Try

                'Valorisation à NULL
                For Each paramName In params
                    ' Parameters are looked up by name. A listed name that is not on the command
                    ' throws here, which ends the warm-up with False.
                    Command.Parameters(paramName).Value = System.DBNull.Value
                Next

                Command.Execute()

                _PrepareComplete = True
                Return True
            Catch ex As Exception
                lastErrorString = ex.Message & vbCrLf & ex.StackTrace
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Turns "no value" into DBNull before assignment. A DateTime that compares equal to
        ''' Nothing (the default date) counts as no value, and so does a Nothing object; anything
        ''' else is assigned unchanged. Example: SetParams("d", New DateTime()) stores DBNull, while
        ''' SetParams("d", Now) stores the date.
        ''' </summary>
        Public Sub SetParams(pParamName As Object, pParamValue As Object)

            If TypeOf pParamValue Is DateTime Then
                If pParamValue = Nothing Then
                    Me.Command.Parameters(pParamName).Value = System.DBNull.Value
                Else
                    Me.Command.Parameters(pParamName).Value = pParamValue
                End If

            Else
                If pParamValue Is Nothing Then
                    Me.Command.Parameters(pParamName).Value = System.DBNull.Value
                Else
                    Me.Command.Parameters(pParamName).Value = pParamValue
                End If
            End If


        End Sub

        ''' <summary>
        ''' Returns the recordset produced by the prepared command; closing it is left to the
        ''' caller.
        ''' </summary>
        Public Function ExecuteQuery() As ADODB.Recordset
            Return Me.Command.Execute
        End Function
        Public Sub ExecuteNonQuery()
            Me.Command.Execute()
        End Sub

        ''' <summary>
        ''' Private so that instances only come from Add, which also registers them.
        ''' </summary>
        Private Sub New()

        End Sub

    End Class
#End Region

    ''' <summary>
    ''' Collapses the version-specific server kinds to their family. Example: MSSQL2016 maps to
    ''' MSSQL and HANADB to HANADB, while ACCESS has no family here and throws. ObjectDefinition,
    ''' ObjectDropDefinition, ObjectsDependant and RenameSQLObject pick their dialect through this.
    ''' </summary>
    Public Shared Function SimplifiedServerType(pServerType As ADOTools.en_DataServerTypes) As ADOTools.en_DataServerTypesSimple

        Dim oRet As ADOTools.en_DataServerTypesSimple

        Select Case pServerType

            Case _
                ADOTools.en_DataServerTypes.MSSQL,
                ADOTools.en_DataServerTypes.MSSQL2005,
                ADOTools.en_DataServerTypes.MSSQL2008,
                ADOTools.en_DataServerTypes.MSSQL2012,
                ADOTools.en_DataServerTypes.MSSQL2014,
                ADOTools.en_DataServerTypes.MSSQL2016,
                ADOTools.en_DataServerTypes.MSSQL2017,
                ADOTools.en_DataServerTypes.MSSQL2019

                oRet = ADOTools.en_DataServerTypesSimple.MSSQL

            Case ADOTools.en_DataServerTypes.HANADB
                oRet = ADOTools.en_DataServerTypesSimple.HANADB

            Case ADOTools.en_DataServerTypes.MySQL
                oRet = ADOTools.en_DataServerTypesSimple.MySQL

            Case Else
                Throw New Exception("ADOTools.SimplifiedServerType : Le type de serveur '" & pServerType.ToString & "' n'est pas géré.")

        End Select

        Return oRet

    End Function

    ''' <summary>
    ''' Thin alias of GetConnectionStringFromParameters; both return the same string for the same
    ''' arguments.
    ''' </summary>
    Public Shared Function BuildConnectionString(pServer As String, pServerType As ADOTools.en_DataServerTypes, pLogin As String, pPassword As String, pAuthWin As Boolean, Optional pDB As String = Nothing) As String

        Return GetConnectionStringFromParameters(pServer, pServerType, pLogin, pPassword, pAuthWin, pDB)

    End Function

    ''' <summary>
    ''' Builds the string from a template in three steps. The credentials part comes first, then a
    ''' provider or driver prefix is chosen by server type, and finally the $[SERVER], $[DB],
    ''' $[Login] and $[Password] placeholders are replaced. Example: server "srv", MSSQL2012, login
    ''' "u", password "p", pAuthWin False and pDB "db" give "Provider=SQLNCLI11;Data Source=srv;User
    ''' ID=u;Password=p;Initial Catalog=db". With pAuthWin True the credentials part is "Integrated
    ''' Security=SSPI" and the login arguments are ignored. MySQL and ACCESS throw.
    ''' </summary>
    Public Shared Function GetConnectionStringFromParameters(pServer As String, pServerType As ADOTools.en_DataServerTypes, pLogin As String, pPassword As String, pAuthWin As Boolean, Optional pDB As String = Nothing) As String
        'Renvoie quelques bases de connexions correspondant aux drivers standards
        '-----------------------------------------------------------------------
        Dim StrCnx As String = ""

        Dim newServer As String = pServer
        Dim newDB As String = pDB

        Dim useDBInsteadOfSchema As Boolean = False

        ' A server written as "sub@host:30013" is split: the part before '@' becomes the database
        ' and the rest becomes the server. The database is then emitted as DATABASENAME instead of
        ' DATABASE. Example: "sub@host:30013" gives server "host:30013" and database "sub", and
        ' this overrides pDB.
        If newServer.Contains(":30013") AndAlso newServer.Contains("@") Then
            'Traitement spécifique : SubDB

            newDB = newServer.Substring(0, newServer.IndexOf("@"))
            newServer = newServer.Substring(newServer.IndexOf("@") + 1)
            useDBInsteadOfSchema = True

        End If

        ' The HANADB branch below discards this template and rebuilds StrCnx with its own UID and
        ' PWD keys. pAuthWin then only decides whether the login placeholders get filled.
        If pAuthWin Then
            StrCnx = "Integrated Security=SSPI;Data Source=$[SERVER]"
        Else
            StrCnx = "Data Source=$[SERVER];User ID=$[Login];Password=$[Password]"
        End If

        Dim pStrDB As String = ""

        Select Case pServerType
            Case ADOTools.en_DataServerTypes.MSSQL2008

                StrCnx = "Provider=SQLNCLI10;" & StrCnx
                pStrDB = "Initial Catalog=$[DB]"

            Case ADOTools.en_DataServerTypes.MSSQL2012, ADOTools.en_DataServerTypes.MSSQL2014, ADOTools.en_DataServerTypes.MSSQL2016, ADOTools.en_DataServerTypes.MSSQL2017, ADOTools.en_DataServerTypes.MSSQL2019

                StrCnx = "Provider=SQLNCLI11;" & StrCnx
                pStrDB = "Initial Catalog=$[DB]"

            Case ADOTools.en_DataServerTypes.MSSQL, ADOTools.en_DataServerTypes.MSSQL2005

                StrCnx = "Provider=SQLNCLI;" & StrCnx
                pStrDB = "Initial Catalog=$[DB]"

            Case ADOTools.en_DataServerTypes.HANADB

                ' Picks the driver name by process bitness: HDBODBC in a 64-bit process, HDBODBC32
                ' otherwise.
                If Objets.Is64BitProcess Then
                    StrCnx = "DRIVER={HDBODBC};UID=$[Login];PWD=$[Password];SERVERNODE=$[SERVER]"
                Else
                    StrCnx = "DRIVER={HDBODBC32};UID=$[Login];PWD=$[Password];SERVERNODE=$[SERVER]"
                End If
                If useDBInsteadOfSchema Then
                    pStrDB = "DATABASENAME=$[DB]"
                Else
                    pStrDB = "DATABASE=$[DB]"
                End If


            Case Else
                Throw New Exception("ADOTools.GetConnectionStringFromParameters : Le type de serveur '" & pServerType.ToString & "'n'est pas géré.")
        End Select

        'Remplacement de Server
        StrCnx = StrCnx.Replace("$[SERVER]", newServer)

        'DB
        If Not String.IsNullOrEmpty(newDB) Then
            ' The database part is appended only when a name is known, so a Nothing or empty pDB
            ' yields a string with no catalog key at all.
            StrCnx = (StrCnx & ";" & pStrDB).Replace("$[DB]", newDB)
        End If

        'Authentification par login/password ?
        If Not pAuthWin Then
            ' Credentials are substituted last and only for login authentication.
            StrCnx = StrCnx.Replace("$[Login]", pLogin).Replace("$[Password]", pPassword)
        End If

        GetConnectionStringFromParameters = StrCnx

    End Function

#Region "Connections"
    ''' <summary>
    ''' Opens a connection built by GetConnectionStringFromParameters. For HANADB with a non-empty
    ''' pDB it then runs SET SCHEMA on that name, so unqualified names resolve in that schema. A
    ''' Nothing pDB compares equal to "" in VB and skips the statement.
    ''' </summary>
    Public Shared Function CreateADOCnx(pServer As String, pServerType As ADOTools.en_DataServerTypes, pLogin As String, pPassword As String, pAuthWin As Boolean, Optional pDB As String = Nothing) As ADODB.Connection

        CreateADOCnx = CreateADOCnx(GetConnectionStringFromParameters(pServer, pServerType, pLogin, pPassword, pAuthWin, pDB))

        'SET SCHEMA si demandé et nécessaire
        If pDB <> "" AndAlso pServerType = ADOTools.en_DataServerTypes.HANADB Then
            CreateADOCnx.Execute("SET SCHEMA " & QuoteName(pDB, """", """"))
        End If

    End Function
    ''' <summary>
    ''' Opens a connection from a ready string with a client-side cursor location. Recordsets opened
    ''' on it then default to client cursors, whose RecordCount is known, so GetRecordCount needs
    ''' its fallback query mainly for recordsets opened another way.
    ''' </summary>
    Public Shared Function CreateADOCnx(pCnxString As String) As ADODB.Connection

        'http://msdn.microsoft.com/en-us/library/ms675095(VS.85).aspx
        Dim cn As ADODB.Connection = New ADODB.Connection
        cn.ConnectionString = pCnxString
        cn.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        cn.Open()
        CreateADOCnx = cn

    End Function
    ''' <summary>
    ''' Detects whether the provider accepts two statements in one batch by running a pair of
    ''' trivial SELECTs. Any error at all, including a lost connection, is reported as False.
    ''' </summary>
    Public Shared Function IsMultipleStatement(pADOcn As ADODB.Connection, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As Boolean

        Dim TBexist As New ADODB.Recordset
        Dim ReqSql As String

        Try
            'Requete avec 2 instructions SELECT
            ReqSql = ""
            ' HANA needs a FROM clause, hence its DUMMY table; the other servers accept a bare
            ' SELECT.
            If pServerType = ADOTools.en_DataServerTypes.HANADB Then
                ReqSql = "SELECT 1 FROM DUMMY;SELECT 2 FROM DUMMY"
            Else
                ReqSql = "SELECT 1;SELECT 2"
            End If

            TBexist.Open(ReqSql, pADOcn)
            TBexist.Close()

            IsMultipleStatement = True
        Catch ex As Exception
            IsMultipleStatement = False
        End Try

    End Function
#End Region

#Region "DataBases"

    ''' <summary>
    ''' Fonction qui retourne la date/heure actuelle du serveur SQL
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <returns></returns>
    Public Shared Function GetServerDateTime(pADOcn As ADODB.Connection, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As Date
        ' Reads the server clock rather than the local one. The query is chosen by server type,
        ' and SQL Server plus every unlisted type use GETDATE().
        Dim rs As New ADODB.Recordset

        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                rs.Open("SELECT NOW() FROM DUMMY", pADOcn)
            Case ADOTools.en_DataServerTypes.MySQL
                rs.Open("SELECT NOW()", pADOcn)
            Case Else
                rs.Open("SELECT GETDATE()", pADOcn)
        End Select

        GetServerDateTime = CDate(rs.Fields(0).Value)

        rs.Close()

    End Function

    ''' <summary>
    ''' Retourne la liste des bases de données d'un serveur de bases de données
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <returns></returns>
    Public Shared Function GetDataBasesList(ByRef pADOcn As ADODB.Connection, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As String()

        ' Returns an empty array, not Nothing, when there are no rows, and keeps the query's row
        ' order otherwise. SQL Server lists only databases whose state is 0, HANA lists its
        ' schemas, and MySQL lists information_schema.SCHEMATA.
        Dim RetColl() As String = {}
        Dim rs As New ADODB.Recordset

        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                rs.Open("SELECT ""SCHEMA_NAME"" FROM ""SYS"".""SCHEMAS""", pADOcn)
            Case ADOTools.en_DataServerTypes.MySQL
                rs.Open("SELECT `SCHEMA_NAME` FROM `information_schema`.`SCHEMATA`", pADOcn)
            Case Else
                rs.Open("SELECT ""name"" FROM ""sys"".""databases"" WHERE ""state""=0", pADOcn)
        End Select

        While Not rs.EOF
            ' The array grows by one slot per row. Example: after two rows it has gone from length
            ' 0 to 1 to 2, and each new name was written to the last slot.
            ReDim Preserve RetColl(RetColl.Length)
            RetColl(RetColl.Length - 1) = rs.Fields(0).Value.ToString
            rs.MoveNext()
        End While

        GetDataBasesList = RetColl
        rs.Close()

    End Function

    ''' <summary>
    ''' Renvoie True/False suivant l'existence d'une base de données.
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <returns></returns>
    Public Shared Function DataBaseExists(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As Boolean

        ' True when the catalog query returns any row. As in the other existence checks, the name
        ' goes through Objets.StrClean before it is placed inside the quotes.
        Dim rs As New ADODB.Recordset
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                rs.Open("SELECT 1 FROM ""SYS"".""SCHEMAS"" WHERE ""SCHEMA_NAME"" = '" & Objets.StrClean(pDataBaseName, False) & "'", pADOcn)
            Case ADOTools.en_DataServerTypes.MySQL
                rs.Open("SELECT 1 FROM `information_schema`.`SCHEMATA` WHERE `SCHEMA_NAME` = '" & Objets.StrClean(pDataBaseName, False) & "'", pADOcn)
            Case Else
                rs.Open("SELECT 1 FROM ""sys"".""databases"" WHERE ""name"" = '" & Objets.StrClean(pDataBaseName, False) & "'", pADOcn)
        End Select

        DataBaseExists = Not rs.EOF
        rs.Close()

    End Function

    ''' <summary>
    ''' Créer une nouvelle base de données
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    Public Shared Sub CreateDataBase(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, Optional pIsHANA As Boolean = False, Optional pCollation As String = "")

        ' On the HANA path a schema is created in place of a database, and pCollation is ignored.
        ' On other servers the collation name is appended after COLLATE exactly as given.
        If pIsHANA Then
            pADOcn.Execute("CREATE SCHEMA """ & Objets.StrClean(pDataBaseName, False) & """")
        Else
            Dim Ret As String = "CREATE DATABASE """ & Objets.StrClean(pDataBaseName, False) & """"
            If pCollation <> "" Then
                Ret = Ret & " COLLATE " & pCollation

            End If
            pADOcn.Execute(Ret)
        End If

    End Sub

    ''' <summary>
    ''' Change la base de données sur laquelle la connexion envoie  des requêtes
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    Public Shared Sub SetCurrentDataBase(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL)

        ' Changes the connection's default database (USE) or its HANA schema (SET SCHEMA). The
        ' change lasts for the life of the connection, so every later helper on it sees the new
        ' default.
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                pADOcn.Execute("SET SCHEMA " & QuoteName(pDataBaseName, """", """"))
            Case ADOTools.en_DataServerTypes.MySQL
                pADOcn.Execute("USE " & QuoteName(pDataBaseName, "`", "`"))
            Case Else
                pADOcn.Execute("USE " & QuoteName(pDataBaseName, """", """"))
        End Select

    End Sub

#End Region

#Region "Tables"

    ''' <summary>
    ''' Retourne un tableau contenant toutes les tables existantes dans la base active de la connexion
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <returns></returns>
    Public Shared Function GetTablesFromDataBase(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, Optional pIsHANA As Boolean = False) As String()

        Dim RetColl() As String = {}
        Dim rs As New ADODB.Recordset

        ' HANA keeps user-defined table types in SYS.TABLES with IS_USER_DEFINED_TYPE set. They
        ' are excluded here, and they are exactly what TypeExists looks for. SQL Server reads
        ' sys.tables of the named database through QuoteName.
        If pIsHANA Then
            rs.Open("SELECT ""TABLE_NAME"" FROM ""SYS"".""TABLES"" WHERE ""SCHEMA_NAME"" = '" & Replace(pDataBaseName, "'", "''") & "' AND ""IS_USER_DEFINED_TYPE"" <> 'TRUE'", pADOcn)
        Else
            rs.Open("SELECT ""name"" FROM " & QuoteName(pDataBaseName, """", """") & ".""sys"".""tables""", pADOcn)
        End If

        While Not rs.EOF
            ReDim Preserve RetColl(RetColl.Length)
            RetColl(RetColl.Length - 1) = rs.Fields(0).Value.ToString
            rs.MoveNext()
        End While

        GetTablesFromDataBase = RetColl
        rs.Close()

    End Function

    ''' <summary>
    ''' Retourne True/False suivant l'existance d'une table
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pTable"></param>
    ''' <returns></returns>
    Public Shared Function TableExists(ByRef pADOcn As ADODB.Connection, pTable As String) As Boolean

        ' Access mode probes the table with a query that returns no rows: success means the table
        ' exists, and any error means it does not. Names that do not already start with '[' or '"'
        ' are bracket-quoted first, so "Orders" becomes "[Orders]".
        If ADOTools.OptimizationMode = enumModes.ModeAccess Then
            Try
                Dim TBexist As New ADODB.RecordsetClass

                Dim newStrTable As String = pTable
                If Not newStrTable.StartsWith("[") AndAlso Not newStrTable.StartsWith("""") Then
                    newStrTable = QuoteName(newStrTable, "[", "]")
                End If

                TBexist.Open("SELECT * FROM " & newStrTable & " WHERE 1=2", pADOcn)
                TBexist.Close()
                ' Releases the COM recordset at once rather than leaving it to the garbage
                ' collector.
                If System.Runtime.InteropServices.Marshal.IsComObject(TBexist) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(TBexist)

                Return True
            Catch ex As Exception
                Return False
            End Try

        Else

            Try

                ' The other modes compare against the ADOX catalog by upper-cased name, after one
                ' leading and one trailing bracket or quote are stripped, so "[orders]" matches a
                ' table named ORDERS.
                Dim CAT As New ADOX.Catalog
                Dim TableToVerify As String

                TableToVerify = pTable

                'remove bracket if exists
                If TableToVerify.StartsWith("[") OrElse TableToVerify.StartsWith("""") Then
                    TableToVerify = TableToVerify.Substring(1)
                End If
                If TableToVerify.EndsWith("]") OrElse TableToVerify.EndsWith("""") Then
                    TableToVerify = TableToVerify.Substring(0, TableToVerify.Length - 1)
                End If
                TableToVerify = TableToVerify.ToUpper

                Dim iTable As Int32

                'Verification de l'existence de la table
                CAT.ActiveConnection = pADOcn
                iTable = 0

                ' Stops at the last index or at the first match, and the comparison after the loop
                ' decides. Example: with tables A, B, C, searching "B" stops at 1 and returns
                ' True, while searching "Z" stops at 2, compares C and returns False. An empty
                ' catalog makes Tables(0) throw, which leads to the fallback below.
                Do While iTable < CAT.Tables.Count - 1 And CAT.Tables(iTable).Name.ToUpper <> TableToVerify
                    iTable = iTable + 1
                Loop

                TableExists = (CAT.Tables(iTable).Name.ToUpper = TableToVerify)
                Exit Function
            Catch ex As Exception

                'Méthode de repli par requête directe sur la table
                Try
                    ' Fallback when the ADOX route throws: the same empty-result probe as Access
                    ' mode, but quoting with double quotes.
                    Dim TBexist As New ADODB.RecordsetClass

                    Dim newStrTable As String = pTable
                    If Not newStrTable.StartsWith("[") AndAlso Not newStrTable.StartsWith("""") Then
                        newStrTable = QuoteName(newStrTable, """", """")
                    End If

                    TBexist.Open("SELECT * FROM " & newStrTable & " WHERE 1=2", pADOcn)
                    TBexist.Close()
                    If System.Runtime.InteropServices.Marshal.IsComObject(TBexist) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(TBexist)

                    Return True
                Catch ex2 As Exception
                    Return False
                End Try


            End Try

        End If


    End Function
    ''' <summary>
    ''' Renvoie True/False suivant l'existance d'une table dans une base de données
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pTableName"></param>
    ''' <returns></returns>
    Public Shared Function TableExists(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pTableName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As Boolean
        ' Checks a named database or schema rather than the connection's own catalog, using each
        ' server's system views; the result is true when at least one row matches.
        Dim rs As New ADODB.Recordset
        Dim sReqSql As String = ""
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                sReqSql = "SELECT 1 FROM ""SYS"".""TABLES"" WHERE ""SCHEMA_NAME"" = '" & Objets.StrClean(pDataBaseName, False) & "' AND ""TABLE_NAME"" = '" & Objets.StrClean(pTableName, False) & "'"
                rs.Open(sReqSql, pADOcn)
            Case ADOTools.en_DataServerTypes.MySQL
                sReqSql = "SELECT 1 FROM `information_schema`.`TABLES` WHERE TABLE_SCHEMA = '" & Objets.StrClean(pDataBaseName, False) & "' AND TABLE_NAME='" & Objets.StrClean(pTableName, False) & "'"
                rs.Open(sReqSql, pADOcn)
            Case Else
                ' SQL Server reads sys.tables of the named database through a three-part name, so
                ' the answer does not depend on the connection's current database.
                rs.Open("SELECT 1 FROM """ & Objets.StrClean(pDataBaseName, False) & """.""sys"".""tables"" WHERE ""name"" = '" & Objets.StrClean(pTableName, False) & "'", pADOcn)
        End Select

        TableExists = Not rs.EOF
        rs.Close()

    End Function
#End Region

#Region "Columns"

    ''' <summary>
    ''' Bon fonction en ADO pour vérifier si un field est présent dans un recordset.
    ''' </summary>
    ''' <param name="pRecordSet"></param>
    ''' <param name="pNomChamp"></param>
    ''' <returns></returns>
    Public Shared Function FieldExists(ByRef pRecordSet As ADODB.Recordset, pNomChamp As String) As Boolean

        ' Case-insensitive linear search over the recordset's fields. Example: with fields ID and
        ' Name, searching "name" stops the loop at index 1 and the final comparison returns True.
        ' The empty-field guard is needed because the final comparison reads Fields(iChamp)
        ' unconditionally.
        Dim strNomChamp As String
        Dim iChamp As Int32

        'Normalise le nom pour la casse
        strNomChamp = pNomChamp.ToUpper

        'Verification de l'existance du Champ
        iChamp = 0

        If pRecordSet.Fields.Count = 0 Then
            'recordset with no field => fields not exists 
            Return False
        End If

        Do While iChamp < pRecordSet.Fields.Count - 1 And pRecordSet.Fields(iChamp).Name.ToUpper <> strNomChamp
            iChamp = iChamp + 1
        Loop

        FieldExists = (pRecordSet.Fields(iChamp).Name.ToUpper = strNomChamp)

    End Function
    ''' <summary>
    ''' Teste l'existance d'une colonne d'une table pour un Server Type particulier
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pTableName"></param>
    ''' <param name="pColumnName"></param>
    ''' <param name="pServerType"></param>
    ''' <returns></returns>
    Public Shared Function ColumnExists(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pTableName As String, pColumnName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As Boolean

        ' The ACCESS branch queries no system view: it opens an empty result of the table and
        ' looks for the field with FieldExists. The other branches query the column catalog of the
        ' named database.
        Dim rs As New ADODB.Recordset

        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                rs.Open("SELECT 1 FROM PUBLIC.TABLE_COLUMNS WHERE SCHEMA_NAME='" & Objets.StrClean(pDataBaseName, False) & "' AND TABLE_NAME='" & Objets.StrClean(pTableName, False) & "' AND COLUMN_NAME='" & Objets.StrClean(pColumnName, False) & "'", pADOcn)
                ColumnExists = Not rs.EOF
                rs.Close()

            Case ADOTools.en_DataServerTypes.MySQL
                rs.Open("SELECT 1 FROM `information_schema`.`COLUMNS` C WHERE TABLE_NAME = '" & Objets.StrClean(pTableName, False) & "' AND COLUMN_NAME = '" & Objets.StrClean(pColumnName, False) & "' AND TABLE_SCHEMA = '" & Objets.StrClean(pDataBaseName, False) & "'", pADOcn)
                ColumnExists = Not rs.EOF
                rs.Close()

            Case ADOTools.en_DataServerTypes.ACCESS
                rs.Open("SELECT * FROM " & QuoteName(pTableName, "[", "]") & " WHERE 1=2", pADOcn)
                ColumnExists = FieldExists(rs, pColumnName)
                rs.Close()

            Case Else
                rs.Open("SELECT 1 FROM """ & Objets.StrClean(pDataBaseName, False) & """.""sys"".""columns"" WHERE OBJECT_NAME(""object_id"") = '" & Objets.StrClean(pTableName, False) & "' AND ""name"" = '" & Objets.StrClean(pColumnName, False) & "'", pADOcn)
                ColumnExists = Not rs.EOF
                rs.Close()

        End Select

    End Function

    ''' <summary>
    ''' Teste le Nullable d'une colonne d'une table pour un Server Type particulier
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pTableName"></param>
    ''' <param name="pColumnName"></param>
    ''' <param name="pServerType"></param>
    ''' <returns></returns>
    Public Shared Function ColumnIsNullable(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pTableName As String, pColumnName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As Boolean

        ' Every branch returns one numeric cell, 1 meaning nullable, and the result compares that
        ' cell with 1. HANA's 'TRUE' and MySQL's 'YES' are turned into 1 inside the query itself.
        Dim rs As New ADODB.Recordset

        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                rs.Open("SELECT CASE WHEN ""IS_NULLABLE"" = 'TRUE' THEN 1 ELSE 0 END FROM PUBLIC.TABLE_COLUMNS WHERE SCHEMA_NAME='" & Objets.StrClean(pDataBaseName, False) & "' AND TABLE_NAME='" & Objets.StrClean(pTableName, False) & "' AND COLUMN_NAME='" & Objets.StrClean(pColumnName, False) & "'", pADOcn)
            Case ADOTools.en_DataServerTypes.MySQL
                rs.Open("SELECT CASE WHEN IS_NULLABLE = 'YES' THEN 1 ELSE 0 END FROM `information_schema`.`COLUMNS` C WHERE TABLE_SCHEMA = '" & Objets.StrClean(pDataBaseName, False) & "' AND TABLE_NAME = '" & Objets.StrClean(pTableName, False) & "' AND COLUMN_NAME = '" & Objets.StrClean(pColumnName, False) & "'", pADOcn)
            Case Else
                'ON NE GERE QUE LES TYPES SPECIFIQUES POUR LE MOMENT
                rs.Open("SELECT is_nullable FROM " & QuoteName(pDataBaseName, """", """") & ".""sys"".""columns"" WHERE OBJECT_NAME(""object_id"") = '" & Objets.StrClean(pTableName, False) & "' AND ""name"" = '" & Objets.StrClean(pColumnName, False) & "'", pADOcn)
        End Select

        'OBLIGATION DE TESTER AINSI DU FAIT QUE LE COMPARATEUR DE QUERY AS BOOLEAN RENVOIE 
        ColumnIsNullable = rs.Fields(0).Value = 1

        rs.Close()

    End Function

    ''' <summary>
    ''' Retourne la taille de la colonne spécifiée
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pTableName"></param>
    ''' <param name="pColumnName"></param>
    ''' <param name="pServerType"></param>
    ''' <returns></returns>
    Public Shared Function ColumnSize(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pTableName As String, pColumnName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As Integer

        ' Returns the declared size: HANA's LENGTH, MySQL's character length or else its numeric
        ' precision, and SQL Server's prec from syscolumns. The HANA and MySQL queries coalesce a
        ' missing value to 0.
        Dim rs As New ADODB.Recordset

        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                rs.Open("SELECT COALESCE(""LENGTH"", 0) FROM PUBLIC.TABLE_COLUMNS WHERE SCHEMA_NAME='" & Objets.StrClean(pDataBaseName, False) & "' AND TABLE_NAME='" & Objets.StrClean(pTableName, False) & "' AND COLUMN_NAME='" & Objets.StrClean(pColumnName, False) & "'", pADOcn)
            Case ADOTools.en_DataServerTypes.MySQL
                rs.Open("SELECT COALESCE(CHARACTER_MAXIMUM_LENGTH, COALESCE(NUMERIC_PRECISION, 0)) FROM `information_schema`.`COLUMNS` C WHERE TABLE_SCHEMA = '" & Objets.StrClean(pDataBaseName, False) & "' AND TABLE_NAME = '" & Objets.StrClean(pTableName, False) & "' AND COLUMN_NAME = '" & Objets.StrClean(pColumnName, False) & "'", pADOcn)
            Case Else
                'ON NE GERE PAR LES TYPES SPECIFIQUES POUR LE MOMENT
                rs.Open("select prec from " & QuoteName(pDataBaseName, """", """") & ".""sys"".""syscolumns"" where OBJECT_NAME (id) = '" & Objets.StrClean(pTableName, False) & "' AND  ""name"" = '" & Objets.StrClean(pColumnName, False) & "'", pADOcn)

                ' When prec comes back NULL, the query is repeated against sys.columns.max_length,
                ' with 0 for NULL; that column counts bytes, not characters.
                If rs.Fields(0).Value Is DBNull.Value Then
                    'les currency semblent renseigner la valeur précision (4, dans l'exemple) sous SQLServer2008.  (Bug?)
                    rs.Close()
                    rs.Open("SELECT COALESCE(max_length, 0) FROM " & QuoteName(pDataBaseName, """", """") & ".""sys"".""columns"" WHERE OBJECT_NAME(""object_id"") = '" & Objets.StrClean(pTableName, False) & "' AND ""name"" = '" & Objets.StrClean(pColumnName, False) & "'", pADOcn)
                End If

        End Select

        ColumnSize = CInt(rs.Fields(0).Value)
        rs.Close()

    End Function
    ''' <summary>
    ''' Retourne l'identity formté d'une table 
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pTableName"></param>
    ''' <returns></returns>
    Public Shared Function ColumnIdentityFormTable(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pTableName As String, Optional pIsHANA As Boolean = False) As String

        ' Returns the name of the table's identity column, or "" when it has none; if several rows
        ' match, only the first is returned. HANA recognises identity columns by GENERATION_TYPE
        ' 'BY DEFAULT AS IDENTITY'.
        Dim rs As New ADODB.Recordset

        If pIsHANA Then
            rs = pADOcn.Execute("SELECT ""COLUMN_NAME"" from ""SYS"".""COLUMNS"" WHERE ""SCHEMA_NAME"" = '" & Objets.StrClean(pDataBaseName, False) & "' AND ""TABLE_NAME"" = '" & Objets.StrClean(pTableName, False) & "' AND ""GENERATION_TYPE"" = 'BY DEFAULT AS IDENTITY'")
        Else
            rs = pADOcn.Execute("select name from """ & Objets.StrClean(pDataBaseName, False) & """.""sys"".""columns"" where ""object_id"" = object_id('" & Objets.StrClean(pTableName, False) & "') and ""is_identity"" = 1")
        End If

        If rs.EOF Then
            ColumnIdentityFormTable = ""
        Else
            ColumnIdentityFormTable = CStr(rs.Fields(0).Value)
        End If

        rs.Close()

    End Function

#End Region

#Region "Types"

    ''' <summary>
    ''' Renvoie True/False suivant l'existance d'un type dans une base de données
    ''' </summary>
    ''' <param name="pADOCn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pTypeName"></param>
    ''' <returns></returns>
    Public Shared Function TypeExists(ByRef pADOCn As ADODB.Connection, pDataBaseName As String, pTypeName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.HANADB) As Boolean
        ' Only HANA is supported, and HANADB is this method's default server type, unlike most
        ' helpers here. Any other type throws before a recordset is opened.
        Dim rs As New ADODB.Recordset


        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                rs.Open("SELECT 1 FROM ""SYS"".""TABLES"" WHERE ""SCHEMA_NAME"" = '" & Objets.StrClean(pDataBaseName, False) & "' AND ""IS_USER_DEFINED_TYPE"" = 'TRUE' AND ""TABLE_NAME"" = '" & Objets.StrClean(pTypeName, False) & "'", pADOCn)
            Case Else
                Throw New Exception("ADOTools.TypeExists : Le type de serveur '" & pServerType.ToString & "' n'est pas géré.")
        End Select

        TypeExists = Not rs.EOF
        rs.Close()

    End Function

#End Region

#Region "Procedures"

    ''' <summary>
    ''' Renvoie True/False suivant l'existance d'une procedure dans une base de données
    ''' </summary>
    ''' <param name="pADOCn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pProcedureName"></param>
    ''' <returns></returns>
    Public Shared Function ProcedureExists(ByRef pADOCn As ADODB.Connection, pDataBaseName As String, pProcedureName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As Boolean
        'http://msdn.microsoft.com/en-us/library/ms187002.aspx

        Dim rs As New ADODB.Recordset

        ' One catalog query per server type; the result is true as soon as any row matches.
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                rs.Open("SELECT 1 FROM ""SYS"".""PROCEDURES"" WHERE ""SCHEMA_NAME"" = '" & Objets.StrClean(pDataBaseName, False) & "' AND ""PROCEDURE_NAME"" = '" & Objets.StrClean(pProcedureName, False) & "'", pADOCn)
            Case ADOTools.en_DataServerTypes.MySQL
                rs.Open("SELECT 1 FROM `information_schema`.`PARAMETERS` WHERE `ROUTINE_TYPE` = 'PROCEDURE' AND `SPECIFIC_SCHEMA` = '" & Objets.StrClean(pDataBaseName, False) & "' AND `SPECIFIC_NAME` = '" & Objets.StrClean(pProcedureName, False) & "'", pADOCn)
            Case Else
                rs.Open("SELECT 1 FROM """ & Objets.StrClean(pDataBaseName, False) & """.""sys"".""procedures"" WHERE ""name"" = '" & Objets.StrClean(pProcedureName, False) & "'", pADOCn)
        End Select

        ProcedureExists = Not rs.EOF
        rs.Close()

    End Function

    ''' <summary>
    ''' Retourne une collection de nom de paramètres de la procédure stockée
    ''' </summary>
    ''' <param name="pADOCn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pProcedureName"></param>
    ''' <returns></returns>
    Public Shared Function GetParametersOfProcedure(ByRef pADOCn As ADODB.Connection, pDataBaseName As String, pProcedureName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As Collection

        ' Returns a Collection keyed and valued by parameter name. For SQL Server the name is
        ' upper-cased and its first character dropped, so "@ClientId" becomes "CLIENTID". HANA
        ' returns its IN parameters under their catalog names, and MySQL throws. A name returned
        ' twice would make Collection.Add throw on the duplicate key.
        GetParametersOfProcedure = New Collection

        Dim rs As New ADODB.Recordset
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                rs.Open("SELECT ""PARAMETER_NAME"" FROM ""SYS"".""PROCEDURE_PARAMETERS"" WHERE ""SCHEMA_NAME"" = '" & Objets.StrClean(pDataBaseName, False) & "' AND ""PROCEDURE_NAME"" = '" & Objets.StrClean(pProcedureName, False) & "' AND ""PARAMETER_TYPE"" = 'IN'", pADOCn)
            Case ADOTools.en_DataServerTypes.MySQL
                Throw New Exception("ADOTools.GetParametersOfProcedure : Le type de serveur '" & pServerType.ToString & "' n'est pas géré.")
            Case Else
                rs.Open("SELECT RIGHT(UPPER(p.name), LEN(p.name) - 1) AS ""name"" FROM """ & Objets.StrClean(pDataBaseName, False) & """.""sys"".""parameters"" p INNER JOIN """ & Objets.StrClean(pDataBaseName, False) & """.""sys"".""procedures"" pr ON pr.object_id = p.object_id WHERE pr.""name"" = '" & Objets.StrClean(pProcedureName, False) & "'", pADOCn)
        End Select


        Do Until rs.EOF
            GetParametersOfProcedure.Add(rs.Fields(0).Value.ToString, rs.Fields(0).Value.ToString)
            rs.MoveNext()
        Loop

        rs.Close()

    End Function

    ''' <summary>
    ''' Retourne une collection de nom de paramètres de la fonction
    ''' </summary>
    ''' <param name="pADOCn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pFunctionName"></param>
    ''' <returns></returns>
    Public Shared Function GetParametersOfFunction(ByRef pADOCn As ADODB.Connection, pDataBaseName As String, pFunctionName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As Collection

        ' Same contract as GetParametersOfProcedure. On SQL Server it is limited to the function
        ' object types FN, IF, TF, FS and FT.
        GetParametersOfFunction = New Collection

        Dim rs As New ADODB.Recordset
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                rs.Open("SELECT ""PARAMETER_NAME"" FROM ""SYS"".""FUNCTION_PARAMETERS"" WHERE ""SCHEMA_NAME"" = '" & Objets.StrClean(pDataBaseName, False) & "' AND ""FUNCTION_NAME"" = '" & Objets.StrClean(pFunctionName, False) & "' AND ""PARAMETER_TYPE"" = 'IN'", pADOCn)
            Case ADOTools.en_DataServerTypes.MySQL
                Throw New Exception("ADOTools.GetParametersOfFunction : Le type de serveur '" & pServerType.ToString & "' n'est pas géré.")
            Case Else
                rs.Open("SELECT RIGHT(UPPER(p.""name""), LEN(p.""name"") - 1) AS ""name"" FROM """ & Objets.StrClean(pDataBaseName, False) & """.""sys"".""parameters"" p INNER JOIN """ & Objets.StrClean(pDataBaseName, False) & """.""sys"".""objects"" o ON o.""object_id"" = p.""object_id"" WHERE o.""type"" IN (N'FN', N'IF', N'TF', N'FS', N'FT') AND o.""name"" = '" & Objets.StrClean(pFunctionName, False) & "'", pADOCn)
        End Select


        Do Until rs.EOF
            GetParametersOfFunction.Add(rs.Fields(0).Value.ToString, rs.Fields(0).Value.ToString)
            rs.MoveNext()
        Loop

        rs.Close()

    End Function

    ''' <summary>
    ''' Supprime la procédure
    ''' </summary>
    ''' <param name="pADOCn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pProcedureName"></param>
    Public Shared Sub DropProcedure(ByRef pADOCn As ADODB.Connection, pDataBaseName As String, pProcedureName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL)
        'http://msdn.microsoft.com/en-us/library/ms187002.aspx

        Dim sReqSql As String = ""
        ' HANA and MySQL qualify the procedure with the schema. The SQL Server branch does not use
        ' pDataBaseName, so there the drop applies in the connection's current database.
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                sReqSql = "DROP PROCEDURE """ & Objets.StrClean(pDataBaseName, False) & """.""" & Objets.StrClean(pProcedureName, False) & """"
            Case ADOTools.en_DataServerTypes.MySQL
                sReqSql = "DROP PROCEDURE `" & Objets.StrClean(pDataBaseName, False) & "`.`" & Objets.StrClean(pProcedureName, False) & "`"
            Case Else
                sReqSql = "DROP PROCEDURE """ & Objets.StrClean(pProcedureName, False) & """"
        End Select

        pADOCn.Execute(sReqSql)

    End Sub
#End Region

#Region "Functions"

    ''' <summary>
    ''' Renvoie True/False suivant l'existance d'une fonction dans une base de données
    ''' </summary>
    ''' <param name="pADOCn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pFunctionName"></param>
    ''' <returns></returns>
    Public Shared Function FunctionExists(ByRef pADOCn As ADODB.Connection, pDataBaseName As String, pFunctionName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As Boolean
        'http://msdn.microsoft.com/en-us/library/ms187002.aspx

        Dim rs As New ADODB.Recordset

        ' Mirrors ProcedureExists for functions. SQL Server matches the same five function type
        ' codes that GetParametersOfFunction uses.
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                rs.Open("SELECT 1 FROM ""SYS"".""FUNCTIONS"" WHERE ""SCHEMA_NAME"" = '" & Objets.StrClean(pDataBaseName, False) & "' AND ""FUNCTION_NAME"" = '" & Objets.StrClean(pFunctionName, False) & "'", pADOCn)
            Case ADOTools.en_DataServerTypes.MySQL
                rs.Open("SELECT 1 FROM `information_schema`.`ROUTINES` WHERE `ROUTINE_TYPE` = 'FUNCTION' AND `SPECIFIC_SCHEMA` = '" & Objets.StrClean(pDataBaseName, False) & "' AND `SPECIFIC_NAME` = '" & Objets.StrClean(pFunctionName, False) & "'", pADOCn)
            Case Else
                rs.Open("SELECT 1 FROM """ & Objets.StrClean(pDataBaseName, False) & """.""sys"".""objects"" WHERE ""type"" IN (N'FN', N'IF', N'TF', N'FS', N'FT') AND ""NAME"" = '" & Objets.StrClean(pFunctionName, False) & "'", pADOCn)
        End Select

        FunctionExists = Not rs.EOF
        rs.Close()

    End Function

    ''' <summary>
    ''' Supprime la fonction
    ''' </summary>
    ''' <param name="pADOCn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pFunctionName"></param>
    Public Shared Sub DropFunction(ByRef pADOCn As ADODB.Connection, pDataBaseName As String, pFunctionName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL)
        'http://msdn.microsoft.com/en-us/library/ms190197.aspx

        Dim sReqSql As String = ""
        ' Same rule as DropProcedure: SQL Server drops in the current database, while the other
        ' servers qualify the name with the schema.
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                sReqSql = "DROP FUNCTION """ & Objets.StrClean(pDataBaseName, False) & """.""" & Objets.StrClean(pFunctionName, False) & """"
            Case ADOTools.en_DataServerTypes.MySQL
                sReqSql = "DROP FUNCTION `" & Objets.StrClean(pDataBaseName, False) & "`.`" & Objets.StrClean(pFunctionName, False) & "`"
            Case Else
                sReqSql = "DROP FUNCTION """ & Objets.StrClean(pFunctionName, False) & """"
        End Select

        pADOCn.Execute(sReqSql)

    End Sub

#End Region

#Region "Views"


    ''' <summary>
    ''' Renvoie True/False suivant l'existence d'une vue dans une base de données
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pViewName"></param>
    ''' <returns></returns>
    Public Shared Function ViewExists(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pViewName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As Boolean

        ' With an empty database name the SQL Server branch reads the current database's
        ' sys.views. The HANA and MySQL branches always filter on the name given.
        Dim rs As New ADODB.Recordset
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                rs.Open("SELECT 1 FROM ""SYS"".""VIEWS"" WHERE ""SCHEMA_NAME"" = '" & Objets.StrClean(pDataBaseName, False) & "' AND ""VIEW_NAME"" = '" & Objets.StrClean(pViewName, False) & "'", pADOcn)
            Case ADOTools.en_DataServerTypes.MySQL
                rs.Open("SELECT 1 FROM `information_schema`.`VIEWS` WHERE `TABLE_SCHEMA` = '" & Objets.StrClean(pDataBaseName, False) & "' AND `TABLE_NAME` = '" & Objets.StrClean(pViewName, False) & "'", pADOcn)
            Case Else
                If pDataBaseName <> "" Then
                    rs.Open("SELECT 1 FROM """ & Objets.StrClean(pDataBaseName, False) & """.""sys"".""views"" WHERE ""name"" = '" & Objets.StrClean(pViewName, False) & "'", pADOcn)
                Else
                    rs.Open("SELECT 1 FROM ""sys"".""views"" WHERE ""name"" = '" & Objets.StrClean(pViewName, False) & "'", pADOcn)
                End If

        End Select

        ViewExists = Not rs.EOF
        rs.Close()

    End Function

    ''' <summary>
    ''' Supprime la vue
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pViewName"></param>
    Public Shared Sub DropView(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pViewName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL)
        'http://msdn.microsoft.com/en-us/library/ms190197.aspx

        Dim sReqSql As String = ""

        ' Same qualification rule as DropProcedure: only HANA and MySQL put the schema in front of
        ' the view name.
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                sReqSql = "DROP VIEW """ & Objets.StrClean(pDataBaseName, False) & """.""" & Objets.StrClean(pViewName, False) & """"
            Case ADOTools.en_DataServerTypes.MySQL
                sReqSql = "DROP VIEW `" & Objets.StrClean(pDataBaseName, False) & "`.`" & Objets.StrClean(pViewName, False) & "`"
            Case Else
                sReqSql = "DROP VIEW """ & Objets.StrClean(pViewName, False) & """"
        End Select

        pADOcn.Execute(sReqSql)

    End Sub

#End Region


#Region "Trigger"

    ''' <summary>
    ''' Renvoie True/False suivant l'existence d'un declencheur dans une base de données
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pTriggerName"></param>
    ''' <returns></returns>
    Public Shared Function TriggerExists(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pTriggerName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As Boolean

        ' SQL Server finds the trigger through OBJECT_ID on the dbo schema and keeps only type TR.
        ' Apostrophes in the name are doubled because the name sits inside a string literal.
        Dim rs As New ADODB.Recordset
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                rs.Open("SELECT * FROM ""SYS"".""TRIGGERS"" WHERE ""SCHEMA_NAME"" = '" & Objets.StrClean(pDataBaseName, False) & "' AND ""TRIGGER_NAME"" = '" & Objets.StrClean(pTriggerName, False) & "'", pADOcn)
            Case ADOTools.en_DataServerTypes.MySQL
                rs.Open("SELECT 1 FROM `information_schema`.`TRIGGERS` WHERE `TRIGGER_SCHEMA` = '" & Objets.StrClean(pDataBaseName, False) & "' AND `TRIGGER_NAME` = '" & Objets.StrClean(pTriggerName, False) & "'", pADOcn)
            Case Else
                rs.Open("SELECT 1 FROM """ & Objets.StrClean(pDataBaseName, False) & """.""sys"".""objects"" WHERE ""object_id"" = OBJECT_ID(N'[dbo].[" & Replace(pTriggerName, "'", "''") & "]') AND ""type"" = N'TR'", pADOcn)
        End Select

        TriggerExists = Not rs.EOF
        rs.Close()

    End Function

    ''' <summary>
    ''' Supprime le trigger
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pTriggerName"></param>
    Public Shared Sub DropTrigger(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pTriggerName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL)
        'http://msdn.microsoft.com/en-us/library/ms188298.aspx

        Dim sReqSql As String = ""
        ' HANA and MySQL drop the trigger by qualified name. DROP TRIGGER on SQL Server takes no
        ' database prefix, so that branch switches to pDataBaseName, drops the trigger and
        ' switches back. Its Exit Sub skips the Execute at the end, which would otherwise run the
        ' drop a second time.
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                sReqSql = "DROP TRIGGER """ & Objets.StrClean(pDataBaseName, False) & """.""" & Objets.StrClean(pTriggerName, False) & """"
            Case ADOTools.en_DataServerTypes.MySQL
                sReqSql = "DROP TRIGGER `" & Objets.StrClean(pDataBaseName, False) & "`.`" & Objets.StrClean(pTriggerName, False) & "`"
            Case Else
                'MSSQL : bug affectation de la database par défaut : https://docs.microsoft.com/en-us/sql/relational-databases/triggers/ddl-triggers?view=sql-server-2017#create-a-ddl-trigger
                Dim dbActuelle = CStr(GetSelect(pADOcn, "SELECT db_name()"))

                If dbActuelle <> pDataBaseName Then
                    pADOcn.Execute("USE " & QuoteName(pDataBaseName, "[", "]"))
                End If

                sReqSql = "DROP TRIGGER """ & Objets.StrClean(pTriggerName, False) & """"
                ' Le trigger est supprimé dans sa base, avant le retour à la base courante.
                pADOcn.Execute(sReqSql)

                If dbActuelle <> pDataBaseName Then
                    pADOcn.Execute("USE " & QuoteName(dbActuelle, "[", "]"))
                End If
                Exit Sub


        End Select

        pADOcn.Execute(sReqSql)

    End Sub

#End Region

#Region "Schema definition"

    ''' <summary>
    ''' Ajout une colonne à une table
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pTableName"></param>
    ''' <param name="pColumnName"></param>
    ''' <param name="pType"></param>
    Public Shared Sub AddColumn(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pTableName As String, pColumnName As String, pType As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL)
        'Ajout d'une colonne à l'aide du type envoyé

        Dim sReqSql As String = ""

        ' pType is inserted as written, for example "varchar(50) NULL", so it must already be
        ' valid for the target server. On SQL Server the "db".."table" form uses the named
        ' database's default schema.
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                sReqSql = "ALTER TABLE """ & Objets.StrClean(pDataBaseName, False) & """.""" & Objets.StrClean(pTableName, False) & """ ADD ( """ & Objets.StrClean(pColumnName, False) & """ " & pType & ")"
            Case ADOTools.en_DataServerTypes.MySQL
                sReqSql = "ALTER TABLE `" & Objets.StrClean(pDataBaseName, False) & "`.`" & Objets.StrClean(pTableName, False) & "` ADD `" & Objets.StrClean(pColumnName, False) & "` " & pType
            Case Else
                sReqSql = "ALTER TABLE """ & Objets.StrClean(pDataBaseName, False) & """.." & """" & Objets.StrClean(pTableName, False) & """ ADD """ & Objets.StrClean(pColumnName, False) & """ " & pType
        End Select

        pADOcn.Execute(sReqSql)

    End Sub
    ''' <summary>
    ''' Modifie une colonne dans une table
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pTableName"></param>
    ''' <param name="pColumnName"></param>
    ''' <param name="pType"></param>
    Public Shared Sub ModifyColumn(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pTableName As String, pColumnName As String, pType As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL)
        'modifie une colonne dans une table à l'aide du type envoyé

        Dim sReqSql As String = ""
        ' HANA uses ALTER ( ... ), MySQL uses MODIFY and SQL Server uses ALTER COLUMN. As in
        ' AddColumn, pType carries the whole new definition.
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                sReqSql = "ALTER TABLE """ & Objets.StrClean(pDataBaseName, False) & """.""" & Objets.StrClean(pTableName, False) & """ ALTER ( """ & Objets.StrClean(pColumnName, False) & """ " & pType & ")"
            Case ADOTools.en_DataServerTypes.MySQL
                sReqSql = "ALTER TABLE `" & Objets.StrClean(pDataBaseName, False) & "`.`" & Objets.StrClean(pTableName, False) & "` MODIFY `" & Objets.StrClean(pColumnName, False) & "` " & pType
            Case Else
                sReqSql = "ALTER TABLE """ & Objets.StrClean(pDataBaseName, False) & """.." & Objets.StrClean(pTableName, False) & " ALTER COLUMN """ & Objets.StrClean(pColumnName, False) & """ " & pType
        End Select

        pADOcn.Execute(sReqSql)

    End Sub

    ''' <summary>
    ''' Renomme un champ d'une table en ADO 
    ''' </summary>
    ''' <param name="ADOcn"></param>
    ''' <param name="pTable"></param>
    ''' <param name="pAncienNom"></param>
    ''' <param name="pNouveauNom"></param>
    ''' <returns></returns>
    Public Shared Function RenommeChamp(ByRef ADOcn As ADODB.Connection, pTable As String, pAncienNom As String, pNouveauNom As String) As Boolean

        ' Renames through the ADOX catalog rather than SQL. Equal old and new names return True
        ' without touching the catalog, and an unknown table or column throws from ADOX.
        If pNouveauNom = pAncienNom Then
            RenommeChamp = True
            Exit Function
        End If

        Dim oCatalog As New ADOX.Catalog

        oCatalog.ActiveConnection = ADOcn

        oCatalog.Tables(pTable).Columns(pAncienNom).Name = pNouveauNom

        Return True

    End Function

    ''' <summary>
    ''' Retourne la définition réelle de la table / colonne
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pTableName"></param>
    ''' <param name="pColumnName"></param>
    ''' <returns></returns>
    Public Shared Function HANARestoreCase(pADOcn As ADODB.Connection, pTableName As String, Optional pColumnName As String = "") As String

        ' Looks a table or column up case-insensitively and returns the name as stored, so callers
        ' can build quoted identifiers that match exactly. Example: "orders", with a stored table
        ' named "ORDERS", returns "ORDERS". The column lookup matches the table name exactly, so
        ' the table name must already be in its stored case.
        Dim rs As New ADODB.Recordset

        If pColumnName = "" Then
            'ON RECUPERE LE NOM DE LA TABLE A FORCE DE SOULEVERADO ;-)

            rs.Open("SELECT TABLE_NAME FROM PUBLIC.TABLES WHERE UCASE(TABLE_NAME)=UCASE('" & Replace(pTableName, "'", "''") & "')", pADOcn)
        Else
            rs.Open("SELECT COLUMN_NAME FROM PUBLIC.TABLE_COLUMNS WHERE TABLE_NAME='" & Replace(pTableName, "'", "''") & "' AND UCASE(COLUMN_NAME)=UCASE('" & Replace(pColumnName, "'", "''") & "')", pADOcn)
        End If

        HANARestoreCase = Objets.GetStr(rs.Fields(0).Value, False)
        rs.Close()

    End Function


    ''' <summary>
    ''' Retourne la définition en fonction du serveur SQL de tous les types d'objet compatibles
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pObjectName"></param>
    ''' <returns></returns>
    Public Shared Function ObjectDefinition(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pObjectName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As String

        ' Returns the source text of a module (view, procedure, function or trigger) by name. SQL
        ' Server reads sys.sql_modules of the named database, and GetSelect returns "" when
        ' nothing matches.
        Select Case ADOTools.SimplifiedServerType(pServerType)

            Case ADOTools.en_DataServerTypesSimple.MSSQL
                Return CStr(ADOTools.GetSelect(pADOcn, "" &
                                               "SELECT DEFINITION " &
                                               "FROM " & QuoteName(pDataBaseName, "[", "]") & ".sys.sql_modules T1 " &
                                               "INNER JOIN " & QuoteName(pDataBaseName, "[", "]") & ".sys.objects T2 ON T2.object_id=T1.object_id " &
                                               "WHERE name='" & Objets.StrClean(pObjectName, False) & "'"))


            Case ADOTools.en_DataServerTypesSimple.HANADB
                ' HANA takes two queries: first the object type, then the catalog view named after
                ' it. Example: type PROCEDURE reads PUBLIC.PROCEDURES filtered on PROCEDURE_NAME.
                ' For a VIEW, "CREATE VIEW "name" AS " is put in front of the stored definition,
                ' so the returned text is a complete CREATE statement.
                Dim objectType As String = CStr(ADOTools.GetSelect(pADOcn, "SELECT OBJECT_TYPE FROM PUBLIC.OBJECTS WHERE SCHEMA_NAME='" & Objets.StrClean(pDataBaseName, False) & "' AND OBJECT_NAME='" & Objets.StrClean(pObjectName, False) & "'"))
                Return CStr(ADOTools.GetSelect(pADOcn, "SELECT CASE WHEN '" & objectType & "'='VIEW' THEN 'CREATE VIEW " & QuoteName(pObjectName, """", """").Replace("'", "''") & " AS ' ELSE '' END || DEFINITION FROM PUBLIC." & objectType & "S WHERE SCHEMA_NAME='" & Objets.StrClean(pDataBaseName, False) & "' AND " & objectType & "_NAME='" & Objets.StrClean(pObjectName, False) & "'"))


            Case Else
                Throw New Exception("ADOTools.ObjectDefinition : Le type de serveur '" & pServerType.ToString & "' n'est pas géré.")

        End Select

    End Function
    ''' <summary>
    ''' Builds the DROP statement for an object but does not run it. SQL Server maps the sys.objects
    ''' type code: FN, IF and TF become FUNCTION, V becomes VIEW, P becomes PROCEDURE and U becomes
    ''' TABLE. HANA uses the catalog OBJECT_TYPE directly. Example: a procedure named Calc gives
    ''' "DROP PROCEDURE [Calc]" on SQL Server and DROP PROCEDURE "Calc" on HANA.
    ''' </summary>
    Public Shared Function ObjectDropDefinition(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pObjectName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As String

        Select Case ADOTools.SimplifiedServerType(pServerType)
            Case ADOTools.en_DataServerTypesSimple.MSSQL
                Return CStr(ADOTools.GetSelect(pADOcn, "" &
                                               "select 'DROP '+CASE WHEN [type] IN ('FN','IF','TF') THEN 'FUNCTION' WHEN [type]='V' THEN 'VIEW' WHEN [type]='P' THEN 'PROCEDURE' WHEN [type]='U' THEN 'TABLE' END+' '+QUOTENAME(name) " &
                                               "from sys.objects where name='" & Objets.StrClean(pObjectName, False) & "'"))


            Case ADOTools.en_DataServerTypesSimple.HANADB
                Dim objectType As String = CStr(ADOTools.GetSelect(pADOcn, "SELECT OBJECT_TYPE FROM PUBLIC.OBJECTS WHERE SCHEMA_NAME='" & Objets.StrClean(pDataBaseName, False) & "' AND OBJECT_NAME='" & Objets.StrClean(pObjectName, False) & "'"))
                Return "DROP " & objectType & " " & QuoteName(pObjectName, """", """")

            Case Else
                Throw New Exception("ADOTools.ObjectDropDefinition : Le type de serveur '" & pServerType.ToString & "' n'est pas géré.")

        End Select

    End Function

    ''' <summary>
    ''' Retourne les objets dépendant de l'objet spécifié
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pObjectName"></param>
    ''' <returns></returns>
    Public Shared Function ObjectsDependant(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pObjectName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As System.Data.DataTable

        ' Returns a two-column table, holding the database or schema and the name of each object
        ' that references pObjectName. RenameSQLObject uses it to find what to rewrite.
        Dim dtRetour As New System.Data.DataTable
        Dim newObjectName As String = pObjectName


        Select Case ADOTools.SimplifiedServerType(pServerType)
            Case ADOTools.en_DataServerTypesSimple.MSSQL

                If Not newObjectName.Contains(".") Then
                    newObjectName = "dbo." & newObjectName
                End If

                'requete complete
                Dim aryDB() As String = ADOTools.GetDataBasesList(pADOcn)
                Dim ReqSQL As String = ""
                ' Builds one SELECT per database on the server, joined by UNION ALL, because each
                ' database's sys.sql_expression_dependencies only describes that database. A row
                ' matches when the reference names pDataBaseName explicitly, or names no database
                ' and the scanned database is pDataBaseName. COLLATE gives the name column one
                ' collation in every branch.
                Dim lineReq As String = "SELECT '?', T2.name COLLATE French_CI_AS FROM [?].sys.sql_expression_dependencies T1 left join [?].sys.objects T2 on T2.object_id=t1.referencing_id where referenced_entity_name='" & Objets.StrClean(pObjectName, False) & "' and (referenced_database_name='" & Objets.StrClean(pDataBaseName, False) & "' or (referenced_database_name is null and '?'='" & Objets.StrClean(pDataBaseName, False) & "'))"
                For Each db In aryDB
                    ' The placeholders are filled per database: [?] becomes the bracket-quoted
                    ' name and '?' a quoted literal. Example with databases A and B: one branch
                    ' reads [A].sys... and tags its rows 'A', the next does the same for B. A
                    ' trailing " UNION ALL " is left at the end, and StrRemoveEnd strips it.
                    ReqSQL = ReqSQL & lineReq.Replace("[?]", QuoteName(db, "[", "]")).Replace("'?'", QuoteName(db, "'", "'")) & " UNION ALL "
                Next
                ReqSQL = Objets.StrRemoveEnd(ReqSQL, " UNION ALL ")
                dtRetour = ADOTools.QueryToDataTable(pADOcn, ReqSQL)

            Case ADOTools.en_DataServerTypesSimple.HANADB

                ' HANA reads its dependencies directly from public.object_dependencies, keeping
                ' only rows whose dependency_type is 1.
                dtRetour = ADOTools.QueryToDataTable(pADOcn, "select dependent_schema_name, dependent_object_name from public.object_dependencies where base_schema_name='" & Objets.StrClean(pDataBaseName, False) & "' and base_object_name='" & Objets.StrClean(pObjectName, False) & "' and dependency_type=1")


            Case Else
                Throw New Exception("ADOTools.ObjectsDependant : Le type de serveur '" & pServerType.ToString & "' n'est pas géré.")
        End Select

        Return dtRetour

    End Function


    Public Shared Function ReplaceSQLObjectInReqSql(pReqSql As String, pAncienNom As String, pNouveauNom As String) As String
        ' Case-insensitive whole-word replace. The lookbehind skips occurrences preceded by '-' or
        ' '@', and the lookahead skips those followed by '-'. Example: old "Calc" and new "Calc2"
        ' turn "EXEC dbo.Calc @Calc" into "EXEC dbo.Calc2 @Calc". The name goes into the pattern
        ' unescaped, so it should be a plain identifier.
        Return System.Text.RegularExpressions.Regex.Replace(pReqSql, "(?<![-@])\b" & pAncienNom & "\b(?!-)", pNouveauNom, System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    Public Shared Function ExistsSQLObjectInReqSql(pReqSql As String, pObjetSql As String) As String
        ' Same pattern as ReplaceSQLObjectInReqSql, testing only for presence. The Boolean match
        ' result comes back through the String return type as "True" or "False".
        Return System.Text.RegularExpressions.Regex.IsMatch(pReqSql, "(?<![-@])\b" & pObjetSql & "\b(?!-)", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Renomme un objet SQL uniquement dans la base spécifiée. 
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pAncienNom"></param>
    ''' <param name="pNouveauNom"></param>
    ''' <param name="pFichierSauvegarde"></param>
    ''' <param name="pFichierCopieScriptDestination"></param>
    ''' <param name="pServerType"></param>
    Public Shared Sub RenameSQLObject(pADOcn As ADODB.Connection, pDataBaseName As String, pAncienNom As String, pNouveauNom As String, Optional pFichierSauvegarde As String = "", Optional pFichierCopieScriptDestination As String = "", Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL2012)

        ' Renames a module by recreating it. The old definition is rewritten with the new name and
        ' executed, each dependent object is dropped and recreated with its references rewritten,
        ' and the old object is dropped last. These steps share one connection transaction and are
        ' rolled back together on any error. When paths are given, the original definitions of the
        ' dependents go to pFichierSauvegarde, and every statement sent goes to
        ' pFichierCopieScriptDestination.
        Dim isSQLServer As Boolean = (ADOTools.SimplifiedServerType(pServerType) = ADOTools.en_DataServerTypesSimple.MSSQL)

        Dim DropSql As String = ""
        Dim CreateSql As String = ""
        Dim UseDBSql As String = ""
        Dim curDB As String = ""

        curDB = pDataBaseName
        ' SQL Server selects the database with USE, and HANA selects the schema with SET SCHEMA.
        ' The same text is also the first line written to the backup file.
        UseDBSql = If(isSQLServer, "USE " & QuoteName(curDB, "[", "]") & ";" & vbCrLf, "SET SCHEMA " & QuoteName(curDB, """", """"))

        ' Switches to pDataBaseName first, so the definitions read later through unqualified
        ' catalog queries come from that database.
        pADOcn.Execute(UseDBSql)


        'Etape 0 : Recherche des objets dépendants
        Dim objDep As System.Data.DataTable = ADOTools.ObjectsDependant(pADOcn, pDataBaseName, pAncienNom, pServerType)


        '---------------------------------------------------------------------------------------
        'Etape 1 : Sauvegarde des objets qui seront écrasés et supprimés
        '---------------------------------------------------------------------------------------

        If pFichierSauvegarde <> "" Then
            Objets.FileWrite(pFichierSauvegarde, UseDBSql & vbCrLf, False, False, Nothing)
            Objets.FileWrite(pFichierSauvegarde, "--Objet Dépendant de " & pAncienNom & vbCrLf, True, False, Nothing)

            ' The backup writes a USE or SET SCHEMA line whenever the dependent's database
            ' changes, then each dependent's current definition. For SQL Server it also writes a
            ' GO line, which is the separator SqlExecuteScript splits on when replaying the file.
            For Each rowObj As System.Data.DataRow In objDep.Rows
                If rowObj.Item(0).ToString <> curDB Then
                    curDB = rowObj.Item(0).ToString
                    Objets.FileWrite(pFichierSauvegarde, If(isSQLServer, "USE " & QuoteName(curDB, "[", "]") & ";" & vbCrLf, "SET SCHEMA " & QuoteName(curDB, """", """") & ";"), True, False, Nothing)
                End If

                Objets.FileWrite(pFichierSauvegarde, ObjectDefinition(pADOcn, rowObj.Item(0).ToString, rowObj.Item(1).ToString, pServerType) & ";" & vbCrLf & If(isSQLServer, "GO" & vbCrLf, ""), True, False, Nothing)
            Next
        End If


        '---------------------------------------------------------------------------------------
        'Etape 2 : Renommage
        '---------------------------------------------------------------------------------------


        curDB = pDataBaseName
        ' For SQL Server the USE line is rebuilt without its ';', which is added only when the
        ' line is written to the script file. For HANA the SET SCHEMA text from above is kept.
        If isSQLServer Then UseDBSql = "USE " & QuoteName(curDB, "[", "]") & vbCrLf

        If pFichierCopieScriptDestination <> "" Then
            Objets.FileWrite(pFichierCopieScriptDestination, UseDBSql & ";" & vbCrLf, False, False, Nothing)
        End If

        pADOcn.Execute(UseDBSql)

        ' Everything from here to the final drop forms one transaction on pADOcn. Any exception
        ' rolls it back and is rethrown unchanged, so callers see the original error.
        Try
            'BeginTrans 
            pADOcn.BeginTrans()

            '2.1
            'Renommage de la procédure ou de la fonction
            CreateSql = ReplaceSQLObjectInReqSql(ObjectDefinition(pADOcn, pDataBaseName, pAncienNom, pServerType), pAncienNom, pNouveauNom)

            If pFichierCopieScriptDestination <> "" Then
                Objets.FileWrite(pFichierCopieScriptDestination, CreateSql & ";" & vbCrLf, True, False, Nothing)
            End If

            ' The new object exists before any dependent is touched, so dependents recreated below
            ' can already reference the new name.
            pADOcn.Execute(CreateSql)


            '2.2
            'Pour chaque objets dépendants, on supprime puis on recréé l'objet en renommant l'objet dépendent d'où le fait de passé ancien et nouveau nom pour la réécriture.
            curDB = pDataBaseName
            ' Dependents are processed in the order ObjectsDependant returned them. A USE or SET
            ' SCHEMA is issued only when the database differs from the previous row's.
            For Each rowObj As System.Data.DataRow In objDep.Rows
                If rowObj.Item(0).ToString <> curDB Then
                    curDB = rowObj.Item(0).ToString
                    UseDBSql = If(isSQLServer, "USE " & QuoteName(curDB, "[", "]") & vbCrLf, "SET SCHEMA " & QuoteName(curDB, """", """"))
                    If pFichierCopieScriptDestination <> "" Then Objets.FileWrite(pFichierCopieScriptDestination, UseDBSql & ";" & vbCrLf, True, False, Nothing)
                    pADOcn.Execute(UseDBSql)
                End If

                ' Both the drop text and the rewritten definition are read before the drop,
                ' because neither can be read from the catalog once the object is gone.
                DropSql = ObjectDropDefinition(pADOcn, rowObj.Item(0).ToString, rowObj.Item(1).ToString, pServerType)
                CreateSql = ReplaceSQLObjectInReqSql(ObjectDefinition(pADOcn, rowObj.Item(0).ToString, rowObj.Item(1).ToString, pServerType), pAncienNom, pNouveauNom)

                If pFichierCopieScriptDestination <> "" Then
                    Objets.FileWrite(pFichierCopieScriptDestination, DropSql & ";" & vbCrLf, True, False, Nothing)
                End If

                pADOcn.Execute(DropSql)

                If pFichierCopieScriptDestination <> "" Then
                    Objets.FileWrite(pFichierCopieScriptDestination, CreateSql & ";" & vbCrLf, True, False, Nothing)
                End If

                pADOcn.Execute(CreateSql)

            Next

            ' If the loop left the connection in another database, it returns to pDataBaseName
            ' before dropping the old object.
            If curDB <> pDataBaseName Then

                curDB = pDataBaseName
                If isSQLServer Then UseDBSql = "USE " & QuoteName(curDB, "[", "]") & vbCrLf
                If pFichierCopieScriptDestination <> "" Then
                    Objets.FileWrite(pFichierCopieScriptDestination, UseDBSql & ";" & vbCrLf, True, False, Nothing)
                End If
                pADOcn.Execute(UseDBSql)
            End If


            '2.3
            'Suppression de la procédure ou de la fonction
            DropSql = ObjectDropDefinition(pADOcn, pDataBaseName, pAncienNom, pServerType)

            If pFichierCopieScriptDestination <> "" Then
                Objets.FileWrite(pFichierCopieScriptDestination, DropSql & ";" & vbCrLf, True, False, Nothing)
            End If

            ' The old object is dropped last, after every dependent points at the new name.
            pADOcn.Execute(DropSql)

            'CommitTrans 
            pADOcn.CommitTrans()

        Catch ex As Exception
            'RollbackTrans 
            pADOcn.RollbackTrans()
            Throw
        End Try


    End Sub
#End Region

#Region "Indexes"

#End Region

#Region "Keys"
    ''' <summary>
    ''' Récupérer les clés primaires d'une base de données
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <returns></returns>
    Public Shared Function GetPrimaryKeysInDataBase(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As System.Data.DataTable

        ' Returns one row per primary-key column, giving schema, table, index name, position,
        ' column, type and fill factor. The SQL Server query reads the connection's current
        ' database and is ordered by table and key position; pDataBaseName is used only by HANA.
        ' MySQL throws InvalidOperationException.
        Dim reqSql As String = ""

        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                reqSql = "SELECT i.""SCHEMA_NAME"" AS ""SCHEMA"", i.""TABLE_NAME"" AS ""TABLE"", i.""INDEX_NAME"", ic.""POSITION"", ic.""COLUMN_NAME"" AS ""COLUMN"", i.""INDEX_TYPE"" AS ""TYPE"", i.""BTREE_FILL_FACTOR"" AS ""FILL_FACTOR"" FROM ""SYS"".""INDEXES"" i INNER JOIN ""SYS"".""INDEX_COLUMNS"" ic ON ic.""SCHEMA_NAME"" = i.""SCHEMA_NAME"" AND ic.""INDEX_NAME"" = i.""INDEX_NAME"" WHERE i.""SCHEMA_NAME"" = '" & Objets.StrClean(pDataBaseName, False) & "' AND i.""CONSTRAINT"" = 'PRIMARY KEY'"
            Case ADOTools.en_DataServerTypes.MySQL
                Throw New System.InvalidOperationException("La récupération des clés primaires dans MySQL n'est pas géré.")
            Case Else
                reqSql = "SELECT schema_name(ta.schema_id) AS ""SCHEMA"", ta.name AS ""TABLE"", ind.name AS ""INDEX_NAME"", indcol.key_ordinal AS ""POSITION"", col.name AS ""COLUMN_NAME"", ind.type_desc AS ""TYPE"", ind.fill_factor AS ""FILL_FACTOR"" from sys.tables ta inner join sys.indexes ind on ind.object_id = ta.object_id inner join sys.index_columns indcol on indcol.object_id = ta.object_id and indcol.index_id = ind.index_id inner join sys.columns col on col.object_id = ta.object_id and col.column_id = indcol.column_id where ind.is_primary_key = 1 order by ta.name,indcol.key_ordinal"
        End Select


        Return ADOTools.QueryToDataTable(pADOcn, reqSql)


    End Function


    ''' <summary>
    ''' Récupère les noms des contraintes de type KEY d'une table
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pDataBaseName"></param>
    ''' <param name="pTableName"></param>
    ''' <returns></returns>
    Public Shared Function GetForeignKeys(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pTableName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As Microsoft.VisualBasic.Collection

        ' Returns constraint names in a Collection without keys. SQL Server lists only the enabled
        ' foreign keys of the table, through SYSFOREIGNKEYS in the current database.
        Dim reqSQL As String = ""
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                reqSQL = "SELECT ""CONSTRAINT_NAME"" FROM ""SYS"".""REFERENTIAL_CONSTRAINTS"" WHERE ""SCHEMA_NAME"" = '" & Objets.StrClean(pDataBaseName, False) & "' AND ""TABLE_NAME"" = '" & Objets.StrClean(pTableName, False) & "'"
            Case ADOTools.en_DataServerTypes.MySQL
                Throw New System.InvalidOperationException("La récupération des clés étrangères dans MySQL n'est pas géré.")
            Case Else
                reqSQL = "SELECT OBJECT_NAME(CONSTID) AS CONSTRAINT_NAME FROM SYSFOREIGNKEYS WITH (NOLOCK) WHERE OBJECTPROPERTY(CONSTID, 'CNSTISDISABLED') = 0 AND OBJECT_NAME(FKEYID)='" & Objets.StrClean(pTableName, False) & "'"
        End Select

        GetForeignKeys = New Microsoft.VisualBasic.Collection

        For Each rw As System.Data.DataRow In ADOTools.QueryToDataTable(pADOcn, reqSQL).Rows
            GetForeignKeys.Add(rw(0))
        Next

    End Function

    ''' <summary>
    ''' HANA only. Maps the first returned row onto a new FKDefinition: columns 0, 1, 3 and 4 give
    ''' the table, column, referenced table and referenced column, and a DELETE_RULE of 'CASCADE'
    ''' sets DeleteOnCascade. The referenced schema in column 2 is not kept. With no row, an
    ''' FKDefinition holding default values is returned rather than Nothing. A multi-column key
    ''' yields several rows, of which only the first is read.
    ''' </summary>
    Public Shared Function GetForeignKeyDefinition(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pFKName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL) As ADOTools.FKDefinition

        Dim reqSQL As String = ""
        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                reqSQL = "SELECT ""TABLE_NAME"", ""COLUMN_NAME"", ""REFERENCED_SCHEMA_NAME"", ""REFERENCED_TABLE_NAME"", ""REFERENCED_COLUMN_NAME"", ""DELETE_RULE"" FROM ""SYS"".""REFERENTIAL_CONSTRAINTS"" WHERE ""SCHEMA_NAME"" = '" & Objets.StrClean(pDataBaseName, False) & "' AND ""CONSTRAINT_NAME"" = '" & Objets.StrClean(pFKName, False) & "'"
            Case Else
                Throw New System.InvalidOperationException("La récupération de la définition de la clé étrangère n'est pas géré.")
        End Select

        GetForeignKeyDefinition = New ADOTools.FKDefinition

        Dim rslt = ADOTools.QueryToDataTable(pADOcn, reqSQL)


        If rslt.Rows.Count > 0 Then
            GetForeignKeyDefinition.Name = pFKName
            GetForeignKeyDefinition.DataBaseName = pDataBaseName
            GetForeignKeyDefinition.TableName = rslt.Rows(0).Item(0)
            GetForeignKeyDefinition.ColumnName = rslt.Rows(0).Item(1)
            GetForeignKeyDefinition.Referenced_TableName = rslt.Rows(0).Item(3)
            GetForeignKeyDefinition.Referenced_ColumnName = rslt.Rows(0).Item(4)
            GetForeignKeyDefinition.DeleteOnCascade = (rslt.Rows(0).Item(5) = "CASCADE")
        End If

    End Function

    ''' <summary>
    ''' Drops any named constraint on a table. The SQL Server branch quotes the table as
    ''' "db".."table", which uses the database's default schema.
    ''' </summary>
    Public Shared Sub DropConstraint(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pTableName As String, pConstraintName As String, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL)

        Dim reqSql As String = ""

        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                reqSql = "ALTER TABLE """ & Objets.StrClean(pDataBaseName, False) & """.""" & Objets.StrClean(pTableName, False) & """ DROP CONSTRAINT """ & Objets.StrClean(pConstraintName, False) & """"
            Case ADOTools.en_DataServerTypes.MySQL
                Throw New System.InvalidOperationException("La suppression de la clé étrangère n'est pas géré.")
            Case Else
                reqSql = "ALTER TABLE """ & Objets.StrClean(pDataBaseName, False) & """.." & """" & Objets.StrClean(pTableName, False) & """ DROP CONSTRAINT """ & Objets.StrClean(pConstraintName, False) & """"
        End Select

        pADOcn.Execute(reqSql)

    End Sub

    ''' <summary>
    ''' HANA only. The constraint name is built here, not taken from pFKDef.Name: "FK", the table,
    ''' "_", the column, "_", the referenced table, "_" and the referenced column. Example:
    ''' Orders.CustId referencing Customers.Id gives FKOrders_CustId_Customers_Id. ON DELETE CASCADE
    ''' is appended when DeleteOnCascade is set.
    ''' </summary>
    Public Shared Sub AddForeignKey(ByRef pADOcn As ADODB.Connection, pDataBaseName As String, pFKDef As ADOTools.FKDefinition, Optional pServerType As ADOTools.en_DataServerTypes = ADOTools.en_DataServerTypes.MSSQL)

        Dim reqSql As String = ""

        Select Case pServerType
            Case ADOTools.en_DataServerTypes.HANADB
                reqSql = "ALTER TABLE """ & Objets.StrClean(pDataBaseName, False) & """.""" & Objets.StrClean(pFKDef.TableName, False) & """ ADD CONSTRAINT """ & "FK" & Objets.StrClean(pFKDef.TableName, False) + "_" + Objets.StrClean(pFKDef.ColumnName, False) + "_" + Objets.StrClean(pFKDef.Referenced_TableName, False) + "_" + Objets.StrClean(pFKDef.Referenced_ColumnName, False) & """ FOREIGN KEY (""" & Objets.StrClean(pFKDef.ColumnName, False) & """) REFERENCES """ & Objets.StrClean(pFKDef.Referenced_TableName, False) & """(""" & Objets.StrClean(pFKDef.Referenced_ColumnName, False) & """)" + IIf(pFKDef.DeleteOnCascade, " ON DELETE CASCADE", "")
            Case Else
                Throw New System.InvalidOperationException("La création de la clé étrangère n'est pas géré.")
        End Select

        pADOcn.Execute(reqSql)


    End Sub

#End Region

#Region "Recordsets & Tables utilities"

    ''' <summary>
    ''' Retourne le nombre d'enrgistrements d'un recordset (ADODB) en mode ForwardOnly
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pTb"></param>
    ''' <returns></returns>
    Public Shared Function GetRecordCount(ByRef pADOcn As ADODB.Connection, ByRef pTb As ADODB.Recordset) As Integer
        ' Uses the recordset's own count when the cursor knows it. ADO reports -1 otherwise, and
        ' the count is then taken by wrapping the recordset's Source in a subquery. Example:
        ' Source "SELECT * FROM T" gives "SELECT COUNT(1) FROM (SELECT * FROM T)v". That second
        ' query runs separately, so it counts the rows as they stand at that moment.
        GetRecordCount = pTb.RecordCount

        If GetRecordCount = -1 Then
            Dim reqSql As String = "SELECT COUNT(1) FROM (" & pTb.Source & ")v"
            Dim rs As New ADODB.Recordset
            rs.Open(reqSql, pADOcn)
            GetRecordCount = CInt(rs.Fields(0).Value)
            rs.Close()
        End If
    End Function

    ''' <summary>
    ''' FGetVal, FGetStr and FGetDate return a neutral value for a missing field instead of
    ''' throwing: 0, "" and Nothing (the default date). Fields that exist go through the Objets
    ''' conversions with their own fallbacks.
    ''' </summary>
    Public Shared Function FGetVal(ByRef pRecordSet As ADODB.Recordset, pFieldName As String) As Double
        If FieldExists(pRecordSet, pFieldName) Then
            FGetVal = Objets.GetVal(pRecordSet.Fields(pFieldName).Value, 0)
        Else
            FGetVal = 0
        End If
    End Function
    Public Shared Function FGetStr(ByRef pRecordSet As ADODB.Recordset, pFieldName As String) As String
        If FieldExists(pRecordSet, pFieldName) Then
            FGetStr = Objets.GetStr(pRecordSet.Fields(pFieldName).Value, False)
        Else
            FGetStr = ""
        End If
    End Function

    Public Shared Function FGetDate(ByRef pRecordSet As ADODB.Recordset, pFieldName As String) As Date
        If FieldExists(pRecordSet, pFieldName) Then
            FGetDate = Objets.GetDate(pRecordSet.Fields(pFieldName).Value, #12/31/1899#)
        Else
            FGetDate = Nothing
        End If
    End Function

    ''' <summary>
    ''' Exectue la requete et retourne le premier champ de la recherche
    ''' </summary>
    ''' <param name="ADOcn"></param>
    ''' <param name="ReqSql"></param>
    ''' <returns></returns>
    Public Shared Function GetSelect(ADOcn As ADODB.Connection, ReqSql As String) As Object

        ' Returns the first column of the first row, or "" when the query returns nothing. A NULL
        ' cell comes back as DBNull, not as "".
        Dim rs As New ADODB.Recordset

        rs.Open(ReqSql, ADOcn)
        If rs.EOF Then
            GetSelect = ""
        Else
            GetSelect = rs.Fields(0).Value
        End If
        If System.Runtime.InteropServices.Marshal.IsComObject(rs) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(rs)
        rs = Nothing

    End Function


    ''' <summary>
    ''' Collects the first column of every row, in order and with duplicates kept, into an unkeyed
    ''' Collection.
    ''' </summary>
    Public Shared Function GetSelectToCollection(ADOcn As ADODB.Connection, ReqSql As String) As Collection
        'Retourne une collection de valeur. Idéal pour les combobox
        Dim rsReturn As New ADODB.Recordset
        Dim RetVal As New Collection

        rsReturn.Open(ReqSql, ADOcn)

        Do While Not rsReturn.EOF
            RetVal.Add(rsReturn.Fields(0).Value)
            rsReturn.MoveNext()
        Loop

        If System.Runtime.InteropServices.Marshal.IsComObject(rsReturn) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(rsReturn)
        rsReturn = Nothing

        Return RetVal

    End Function


    ''' <summary>
    ''' Body run by Background_Execute. The whole statement runs under Background_Execute_Lock, so
    ''' two background statements never run at once and SynchroQuerying waits for them. It clears
    ''' LastErrorString, marks Running, then records Ok, or Failed with the message and stack.
    ''' Errors are never thrown back to the caller, who must read these shared fields instead.
    ''' </summary>
    Private Shared Sub Proc_Background_Execute(ByRef ADOdestination As ADODB.Connection, ReqSql As String)

        SyncLock ADOTools.Background_Execute_Lock

            ADOTools.LastErrorString = ""
            ADOTools.Background_Execute_Return = ADOTools.enBackground_Execute_Return.Running
            Try
                ADOdestination.Execute(ReqSql, Nothing, 129)
                ADOTools.Background_Execute_Return = ADOTools.enBackground_Execute_Return.Ok
            Catch ex As Exception
                ADOTools.Background_Execute_Return = ADOTools.enBackground_Execute_Return.Failed
                ADOTools.LastErrorString = ex.Message
                ADOTools.LastErrorSource = ex.StackTrace
            End Try
        End SyncLock


    End Sub

    ''' <summary>
    ''' Copie une table d'une BDD à une autre
    ''' </summary>
    ''' <param name="ADOsource"></param>
    ''' <param name="ADOdestination"></param>
    ''' <param name="pNomTable">nom de la table dans la BDD source</param>
    ''' <param name="NomTableDestination">Nom de la table dans la BDD destination</param>
    ''' <param name="ModeCompatibilite"></param>
    ''' <param name="pProgressBar">Barre de progression</param>
    ''' <param name="pFiltre"></param>
    ''' <param name="pAppend"></param>
    ''' <param name="pColErreurs"></param>
    ''' <param name="pDoNotRebuildTable"></param>
    ''' <returns></returns>
    Public Shared Function CopyTable( _
                ADOsource As ADODB.Connection, _
                ADOdestination As ADODB.Connection, _
                pNomTable As String, _
                Optional ByVal NomTableDestination As String = "*", _
                Optional ByVal ModeCompatibilite As String = "Access", _
                Optional ByRef pProgressBar As System.Windows.Forms.ProgressBar = Nothing, _
                Optional ByVal pFiltre As String = "", _
                Optional ByVal pAppend As Boolean = False, _
                Optional ByRef pColErreurs As Collection = Nothing, _
                Optional pDoNotRebuildTable As Boolean = False, _
                Optional ByVal pDoNotUseBrackets As Boolean = False, _
                Optional ByVal pForceMonoThread As Boolean = False, _
                Optional ByVal pSourceBracketOpen As String = "[", Optional ByVal pSourceBracketClose As String = "]", _
                Optional ByVal pDestinationBracketOpen As String = "[", Optional ByVal pDestinationBracketClose As String = "]", _
                Optional ByVal pDestinationIsHanaPleaseRestoreCases As Boolean = False _
        ) As Boolean
        ' Copies rows from a source table to a destination table, which may be on another
        ' connection, by reading the source and sending one INSERT per row. Unless pAppend is set,
        ' the destination is first dropped and recreated, or truncated when pDoNotRebuildTable is
        ' set, with column types derived from the ADO field types. Returns True once every row was
        ' sent. Errors jump to the On Error handler at the end, which retries lock errors, can log
        ' and skip failing statements into pColErreurs, or returns False.
        Dim RS As New ADODB.Recordset
        Dim LNom As String
        Dim ChampsDestination As String
        Dim nb_insert As Long = 0
        Dim pChamp As Integer
        Dim dernierChamp As Integer
        Dim ValeurChamp As Object
        Dim sReqSql As String
        Dim nbErreurLock As Integer = 0
        Dim Colonnage As String
        Dim blAccessCompatible As Boolean


        Dim newSourceTable As String = pNomTable.Trim

        ' Brackets are added unless pDoNotUseBrackets is set or the name already starts with the
        ' opening bracket. Example: "Orders" becomes "[Orders]", and with '"' passed as both
        ' brackets it becomes "Orders" in double quotes.
        If Not pDoNotUseBrackets AndAlso Not newSourceTable.StartsWith(pSourceBracketOpen) Then
            newSourceTable = QuoteName(newSourceTable, pSourceBracketOpen, pSourceBracketClose)
        End If

        'filtre : tenir compte du mot clé "WHERE"
        Dim sourceFilter As String = ""
        If pFiltre <> "" Then
            ' pFiltre must be a bare condition such as "Id > 10"; the WHERE keyword is added here.
            sourceFilter = " WHERE " & pFiltre
        End If

        Dim newDestinationTable As String
        'nom de la table destination
        If NomTableDestination = "*" Then
            ' "*" means the destination table has the source table's name.
            newDestinationTable = pNomTable.Trim
        Else
            newDestinationTable = NomTableDestination.Trim
        End If

        If Not pDoNotUseBrackets AndAlso Not newDestinationTable.StartsWith(pDestinationBracketOpen) Then
            newDestinationTable = QuoteName(newDestinationTable, pDestinationBracketOpen, pDestinationBracketClose)
        End If

        ' From here on, errors jump to ERREUR. Resume and Resume Next in the handler come back
        ' into this body.
        On Error GoTo ERREUR

        'Compte du nombre d'enregistrements
        If Not (pProgressBar Is Nothing) Then
            ' The row count is only used to size the progress bar, and it is read before the data
            ' query runs.
            RS.Open("SELECT count(*) FROM " & newSourceTable & sourceFilter, ADOsource)
            pProgressBar.Maximum = RS.Fields(0).Value
            RS.Close()
        End If

        RS = New ADODB.Recordset()
        sReqSql = "SELECT * FROM " & newSourceTable & sourceFilter

        RS.Open(sReqSql, ADOsource)

        dernierChamp = RS.Fields.Count - 1

        ' blAccessCompatible is True exactly when ModeCompatibilite is "Access". It caps text
        ' columns at 255 and writes dates as #MM/dd/yyyy# literals.
        blAccessCompatible = (ModeCompatibilite = "Access")

        ' With pAppend False, pDoNotRebuildTable truncates an existing table and keeps its
        ' columns; otherwise an existing table is dropped. In both cases a table that is then
        ' missing is created from the source fields.
        If pAppend = False Then
            'on supprime et recréé la table destination si elle existe déjà....
            'on créer la table compatible ACCESS

            If pDoNotRebuildTable Then
                If ADOTools.TableExists(ADOdestination, newDestinationTable) Then
                    sReqSql = "TRUNCATE TABLE " & newDestinationTable
                    ADOdestination.Execute(sReqSql)
                End If
            Else
                If ADOTools.TableExists(ADOdestination, newDestinationTable) Then

                    sReqSql = "DROP TABLE " & newDestinationTable
                    ADOdestination.Execute(sReqSql)

                End If
            End If

            ' The table can still exist here only after the truncate path, so CREATE runs for a
            ' table that was dropped or never existed.
            If Not ADOTools.TableExists(ADOdestination, newDestinationTable) Then
                LNom = "CREATE TABLE " & newDestinationTable & " ("

                ChampsDestination = ""

                'début de la chaine commande
                For pChamp = 0 To dernierChamp

                    'vérifie qu'il ne s'agit pas d'un champ binaire
                    If (RS.Fields(pChamp).Type <> ADODB.DataTypeEnum.adBinary) And (RS.Fields(pChamp).Type <> ADODB.DataTypeEnum.adVarBinary) Then

                        'on va chercher le nom du champ
                        Colonnage = Objets.CleanNomChamp(RS.Fields(pChamp).Name)
                        ' A field whose name Objets.CleanNomChamp reduces to empty gets no column,
                        ' and the INSERT loop skips it too.
                        If Colonnage.Length > 0 Then

                            If Not pDoNotUseBrackets Then
                                ChampsDestination = ChampsDestination & ", " & pDestinationBracketOpen & Colonnage.Trim & pDestinationBracketClose
                            Else
                                ChampsDestination = ChampsDestination & ", " & Colonnage.Trim & " "
                            End If

                            Select Case RS.Fields(pChamp).Type

                                Case ADODB.DataTypeEnum.adBSTR, ADODB.DataTypeEnum.adChar, ADODB.DataTypeEnum.adLongVarChar, ADODB.DataTypeEnum.adLongVarWChar, ADODB.DataTypeEnum.adVarChar, ADODB.DataTypeEnum.adVarWChar, ADODB.DataTypeEnum.adWChar
                                    ' Text sizing: DefinedSize -1, above 8000, or above 255 when
                                    ' blAccessCompatible becomes text; otherwise varchar of
                                    ' that size. A 300-character column becomes text in Access
                                    ' mode and "varchar( 300)" otherwise, the space coming from
                                    ' Str.
                                    If (RS.Fields(pChamp).DefinedSize = -1) OrElse (blAccessCompatible AndAlso RS.Fields(pChamp).DefinedSize > 255) OrElse RS.Fields(pChamp).DefinedSize > 8000 Then
                                        ChampsDestination = ChampsDestination & " text"
                                    Else
                                        ChampsDestination = ChampsDestination & " varchar(" & Str(Objets.Min(RS.Fields(pChamp).DefinedSize, 8000)) & ")"
                                    End If
                                ' Date and time fields become date in Access mode and datetime
                                ' otherwise.
                                Case ADODB.DataTypeEnum.adDBTimeStamp, ADODB.DataTypeEnum.adDBTime, ADODB.DataTypeEnum.adDBDate, ADODB.DataTypeEnum.adDate
                                    If ModeCompatibilite = "Access" Then
                                        ChampsDestination = ChampsDestination & " date"
                                    Else
                                        ChampsDestination = ChampsDestination & " datetime"
                                    End If
                                Case ADODB.DataTypeEnum.adBigInt, ADODB.DataTypeEnum.adUnsignedBigInt, ADODB.DataTypeEnum.adInteger, ADODB.DataTypeEnum.adSmallInt, ADODB.DataTypeEnum.adTinyInt, ADODB.DataTypeEnum.adUnsignedInt, ADODB.DataTypeEnum.adUnsignedSmallInt, ADODB.DataTypeEnum.adUnsignedTinyInt
                                    ' Every integer width, unsigned and 64-bit included, becomes
                                    ' integer.
                                    ChampsDestination = ChampsDestination & " integer"
                                ' Decimal, floating and currency fields become double in Access
                                ' mode and real otherwise, so exact decimals are stored as
                                ' floating point.
                                Case ADODB.DataTypeEnum.adDecimal, ADODB.DataTypeEnum.adDouble, ADODB.DataTypeEnum.adNumeric, ADODB.DataTypeEnum.adSingle, ADODB.DataTypeEnum.adCurrency, ADODB.DataTypeEnum.adVarNumeric
                                    If ModeCompatibilite = "Access" Then
                                        ChampsDestination = ChampsDestination & " double"
                                    Else
                                        ChampsDestination = ChampsDestination & " real"
                                    End If
                                Case ADODB.DataTypeEnum.adBinary, ADODB.DataTypeEnum.adVarBinary
                                    ChampsDestination = ChampsDestination & " varbinary(" & Str(Objets.Min(RS.Fields(pChamp).DefinedSize, 255)) & ")"
                                Case ADODB.DataTypeEnum.adLongVarBinary
                                    ChampsDestination = ChampsDestination & " varbinary(" & Str(Objets.Min(RS.Fields(pChamp).DefinedSize, 255)) & ")"
                                Case ADODB.DataTypeEnum.adBoolean
                                    ChampsDestination = ChampsDestination & " bit"
                                Case Else
                                    ' Unknown field types raise a warning dialog; by this point
                                    ' the column name has already been appended to the list.
                                    frmMessageBoxOO.ShowMsg("ATTENTION: type " & Str(RS.Fields(pChamp).Type) & " inconnu !  -champ " & RS.Fields(pChamp).Name & " ignoré- ", 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.avertissement)
                            End Select

                        End If
                    End If
                Next pChamp

                'attention la on supprime le 1 er "," mis plus haut
                LNom = LNom & Mid(ChampsDestination, 2) & ")"

                ' Example: fields Id (integer) and Name (varchar of 40) give ChampsDestination ",
                ' [Id] integer, [Name] varchar( 40)". Mid drops the first comma, so the statement
                ' is "CREATE TABLE [T] ( [Id] integer, [Name] varchar( 40))".
                ADOdestination.Execute(LNom)
            End If
            'end si existe 
        End If

        ' GoFirst turns True after the first row. The INSERT column list is built only from that
        ' row and reused afterwards, so every row must yield the same fields.
        Dim GoFirst As Boolean = False
        'boucle d'insertion
        If pProgressBar IsNot Nothing Then
            pProgressBar.Value = 0
        End If

        Dim strInsertValues As Text.StringBuilder = New Text.StringBuilder
        ' Only one background INSERT is ever outstanding: the next is sent only after this handle
        ' completes, so rows arrive in source order.
        Dim dernierEnvoi As IAsyncResult = Nothing ' INSERT précédent, attendu avant le suivant

        Do While RS.EOF = False 'RS.EOF boucle

            If GoFirst = False Then
                LNom = "INSERT INTO " & newDestinationTable & " ("
            End If

            ' The values buffer is reused for each row. It always starts with ") VALUES (", so the
            ' column list held in LNom can be put in front of it unchanged.
            strInsertValues.Remove(0, strInsertValues.Length)
            strInsertValues.Append(") VALUES (")

            For pChamp = 0 To dernierChamp

                'vérifie qu'il ne s'agit pas d'un champ binaire
                If (RS.Fields(pChamp).Type <> ADODB.DataTypeEnum.adBinary) And (RS.Fields(pChamp).Type <> ADODB.DataTypeEnum.adVarBinary) And (RS.Fields(pChamp).Type <> ADODB.DataTypeEnum.adLongVarBinary) Then

                    Colonnage = Objets.CleanNomChamp(RS.Fields(pChamp).Name)
                    ValeurChamp = RS.Fields(pChamp).Value

                    If Colonnage.Length > 0 Then
                        If GoFirst = False Then
                            ' For HANA targets, each column name is replaced by its stored case
                            ' through HANARestoreCase, which costs one catalog query per column,
                            ' on the first row only.
                            If pDestinationIsHanaPleaseRestoreCases Then
                                Colonnage = HANARestoreCase(ADOdestination, newDestinationTable.Replace("""", ""), Colonnage)
                            End If
                            If Not pDoNotUseBrackets Then
                                LNom = LNom & " " & pDestinationBracketOpen & Colonnage.Trim & pDestinationBracketClose & ", "
                            Else
                                LNom = LNom & Colonnage.Trim & ", "
                            End If

                        End If

                        Select Case RS.Fields(pChamp).Type

                            Case ADODB.DataTypeEnum.adVarBinary, ADODB.DataTypeEnum.adLongVarBinary
                                Continue For
                            Case ADODB.DataTypeEnum.adBSTR, ADODB.DataTypeEnum.adChar, ADODB.DataTypeEnum.adLongVarChar, ADODB.DataTypeEnum.adLongVarWChar, ADODB.DataTypeEnum.adVarChar, ADODB.DataTypeEnum.adVarWChar, ADODB.DataTypeEnum.adWChar

                                ' A NULL text becomes an empty string, not NULL, and apostrophes
                                ' are doubled. Example: O'Neil is written as 'O''Neil'.
                                If IsDBNull(ValeurChamp) Then
                                    strInsertValues.Append("'',")
                                Else
                                    strInsertValues.Append("'")
                                    strInsertValues.Append(Objets.GetStr(ValeurChamp, False).Replace("'", "''"))
                                    strInsertValues.Append("',")
                                End If


                            Case ADODB.DataTypeEnum.adDBTimeStamp, ADODB.DataTypeEnum.adDBTime, ADODB.DataTypeEnum.adDBDate, ADODB.DataTypeEnum.adDate

                                If IsDBNull(ValeurChamp) Then
                                    strInsertValues.Append("NULL,")
                                Else
                                    ' Access mode writes #MM/dd/yyyy# and drops the time.
                                    ' Otherwise an ODBC literal {ts 'yyyy-MM-dd HH:mm:ss'} keeps
                                    ' the time to the second.
                                    If blAccessCompatible Then

                                        strInsertValues.Append("#")
                                        strInsertValues.Append(Format(ValeurChamp, "MM/dd/yyyy"))
                                        strInsertValues.Append("#,")
                                    Else
                                        strInsertValues.Append("{ts '" & Format(ValeurChamp, "yyyy-MM-dd HH:mm:ss") & "'}")
                                        strInsertValues.Append(",")
                                    End If

                                End If

                            Case _
                                    ADODB.DataTypeEnum.adBigInt, _
                                    ADODB.DataTypeEnum.adUnsignedBigInt, _
                                    ADODB.DataTypeEnum.adInteger, _
                                    ADODB.DataTypeEnum.adSmallInt, _
                                    ADODB.DataTypeEnum.adTinyInt, _
                                    ADODB.DataTypeEnum.adUnsignedInt, _
                                    ADODB.DataTypeEnum.adUnsignedSmallInt, _
                                    ADODB.DataTypeEnum.adUnsignedTinyInt, _
                                    ADODB.DataTypeEnum.adBinary, _
                                    ADODB.DataTypeEnum.adDecimal, _
                                    ADODB.DataTypeEnum.adDouble, _
                                    ADODB.DataTypeEnum.adNumeric, _
                                    ADODB.DataTypeEnum.adSingle, _
                                    ADODB.DataTypeEnum.adCurrency, _
                                    ADODB.DataTypeEnum.adVarNumeric

                                ' A numeric NULL becomes 0. Str always uses '.' as the decimal
                                ' separator and puts a space before a positive number, so 12.5 is
                                ' written as " 12.5".
                                If IsDBNull(ValeurChamp) Then
                                    strInsertValues.Append("0,")
                                Else
                                    strInsertValues.Append(Str(ValeurChamp))
                                    strInsertValues.Append(",")
                                End If

                            Case ADODB.DataTypeEnum.adBoolean

                                ' Booleans are written as 1 or 0, and NULL as 0.
                                If IsDBNull(ValeurChamp) Then
                                    strInsertValues.Append("0,")
                                ElseIf CType(ValeurChamp, Boolean) Then
                                    strInsertValues.Append("1,")
                                Else
                                    strInsertValues.Append("0,")
                                End If

                            Case Else
                                frmMessageBoxOO.ShowMsg("ATTENTION: type " & Str(RS.Fields(pChamp).Type) & " inconnu !  -champ " & RS.Fields(pChamp).Name & " ignoré- ", 1, "OK", Nothing, Nothing, Nothing, frmMessageBoxOO.en_TypeMsg.avertissement)
                        End Select


                    End If

                End If

            Next

            'Fin de la chaine d'insert
            If GoFirst = False Then
                ' Cuts the ", " after the last column name, once, on the first row.
                LNom = Left(LNom, Len(LNom) - 2)
            End If
            GoFirst = True
            ' Drops the last comma of the values and closes them. Example: LNom "INSERT INTO [T] (
            ' [Id],  [Name]" and values ") VALUES ( 5,'x'," give "INSERT INTO [T] ( [Id],  [Name])
            ' VALUES ( 5,'x')".
            sReqSql = LNom & strInsertValues.ToString(0, strInsertValues.Length - 1) & ")"

            ' In mono-thread mode each INSERT runs on this thread. Otherwise this thread waits,
            ' pumping messages, for the previous background INSERT, then hands the new one to
            ' Background_Execute.
            If pForceMonoThread Then
                'en monothread le curseur de la souris ne tournera pas pendant une longue boucle d'insertion....
                ADOdestination.Execute(sReqSql, Nothing, 129)
            Else
                ' Waiting here keeps at most one INSERT in flight, so the INSERTs reach the
                ' destination in source order.
                Do While dernierEnvoi IsNot Nothing AndAlso Not dernierEnvoi.IsCompleted : System.Windows.Forms.Application.DoEvents() : Loop
                dernierEnvoi = Background_Execute.BeginInvoke(ADOdestination, sReqSql, Nothing, Nothing)
            End If


            nb_insert = nb_insert + 1

            If pProgressBar IsNot Nothing Then
                pProgressBar.Value += 1
            End If
            ' Messages are pumped once per row, so the form and the progress bar keep repainting.
            System.Windows.Forms.Application.DoEvents()


            'fin boucle
            RS.MoveNext()

        Loop

        ' Proc_Background_Execute records background failures in the shared fields; this method
        ' does not read them before returning True.
        Do While dernierEnvoi IsNot Nothing AndAlso Not dernierEnvoi.IsCompleted : System.Windows.Forms.Application.DoEvents() : Loop ' dernier INSERT écrit avant de rendre la main
        'la copie a bien marché
        RS.Close()
        CopyTable = True
        Exit Function


ERREUR:
        ' The error number tested here is retried with Resume, which runs the failing statement
        ' again. nbErreurLock is never reset, so at most two retries happen over the whole copy.
        ' Example: the first such error sets it to 1 and retries, the second sets 2 and retries,
        ' and the third sets 3 and carries on below.
        If Err.Number = &H80004005 Then 'Handle record Lock
            'cette erreur ce produit lorsque le RSdestination update alors qu'il est en cours de lecture sur un autre thread.
            'On attend un peu et on réessaye...
            nbErreurLock = nbErreurLock + 1
            If nbErreurLock < 3 Then
                Resume
            End If
        End If
        ' The shared LastError fields keep the latest failure of any call in the process, not just
        ' of this copy.
        LastErrorNum = Err.Number
        LastErrorString = Err.Description
        LastErrorSource = Err.Source

        ' With an error collection, each error other than the one number excluded below is stored
        ' together with the SQL held in sReqSql, and Resume Next continues after the failing line.
        ' Without a collection, or for the excluded number, the copy stops and returns False.
        If Not pColErreurs Is Nothing Then
            If LastErrorNum <> &H80040E37 Then 'ne pas logger la boucle voulue pour la fermeture des thread....
                Dim newErr As New ADOTools.sErreurCopie
                newErr.ErrNumber = Err.Number
                newErr.ErrDescription = Err.Description
                newErr.ErrSource = Err.Source
                newErr.Requete = sReqSql
                pColErreurs.Add(newErr)
                Resume Next
            End If
        End If


        CopyTable = False

    End Function

    ''' <summary>
    ''' One logged CopyTable failure: the Err number, description and source, plus the SQL text held
    ''' in sReqSql at that moment.
    ''' </summary>
    Public Structure sErreurCopie
        Public ErrNumber As Integer
        Public ErrDescription As String
        Public ErrSource As String
        Public Requete As String
    End Structure


    ''' <summary>
    ''' Recode une table champ par chaînes de caractères
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pTable">Table à recoder</param>
    ''' <param name="pChamp">champ à recoder</param>
    ''' <param name="pADOcnReco">la connexion contenant la table des valeurs de remplacement</param>
    ''' <param name="pTableReco">la table contenant les valeurs de remplacement</param>
    ''' <returns></returns>
    Public Shared Function RecodeChamp(ByRef pADOcn As ADODB.Connection, ByVal pTable As String, ByVal pChamp As String, ByRef pADOcnReco As ADODB.Connection, ByVal pTableReco As String, Optional ByVal pChampSourceReco As String = "Source", Optional ByVal pChampDestinationReco As String = "Destination") As Boolean

        'Et oui dans les tables dBase les index ne sont pas sauvés dans le fichier, la routine de CopyTable quant a elle recopie les champs vers une table dBase sans définir les longueurs de champ et lui donne une taille 255 par defauts. Cependant, avec un update d'un champ il faut venir corriger cette taille.
        'on boucle sur les données de la table "Correspondance valeurs"


        'recordset de la table de correspondance
        Dim TableRecord As New ADODB.Recordset

        'changement du type de la colonne en TXT 255
        pADOcn.Execute("ALTER TABLE " & pTable & " ADD COLUMN MG2Stmp" & pChamp & " VARCHAR(255)")

        ' The column is first rebuilt as VARCHAR(255). A temporary column MG2Stmp plus the field
        ' name is added and filled from the original, the original is dropped, and the temporary
        ' column is renamed back through RenommeChamp. Example: pChamp "Code" uses MG2StmpCode.
        ' The copy must come before the drop, and the rename after it.
        pADOcn.Execute("UPDATE " & pTable & " SET MG2Stmp" & pChamp & "=" & pChamp)

        Application.DoEvents()

        pADOcn.Execute("ALTER TABLE " & pTable & " DROP COLUMN " & pChamp)

        ADOTools.RenommeChamp(pADOcn, pTable, "MG2Stmp" & pChamp, pChamp)

        ' Each mapping row then rewrites matching values in place, so every cell equal to Source
        ' becomes Destination. Rows apply in the order returned, so a Destination equal to a later
        ' Source is rewritten again. Example: the pairs A to B then B to C turn an original A into
        ' C.
        TableRecord.Open("SELECT " & pChampSourceReco & "," & pChampDestinationReco & " FROM " & pTableReco, pADOcnReco)

        Do While TableRecord.EOF = False

            pADOcn.Execute("UPDATE " & pTable & " SET " & pChamp & "='" & Objets.StrClean(TableRecord.Fields(pChampDestinationReco).Value.ToString, False) & "' WHERE " & pChamp & "='" & Objets.StrClean(TableRecord.Fields(pChampSourceReco).Value.ToString, False) & "'")
            Application.DoEvents()
            TableRecord.MoveNext()
        Loop

        Return True

    End Function

    Public Shared Function DiffTables(ADOcn1 As ADODB.Connection, ADOcn2 As ADODB.Connection, ReqSql1 As String, ReqSql2 As String, ChampCle As String, ChampCleWhere As String, ChampTitre As String) As String

        Dim retour As String = False

        Return retour
    End Function

#End Region


#Region "multiThread"
    ''' <summary>
    ''' Creates an index with Access-style bracket quoting, with pChamps inserted as written, for
    ''' example "[A], [B] DESC". In multi-thread mode a Static handle remembers the last background
    ''' build across calls. A new build starts only when there was none or the last one completed;
    ''' otherwise the index is created synchronously, so at most one background build is
    ''' outstanding. Failures land in the shared LastError fields and return False, while failures
    ''' inside a background build appear only in Background_Execute_Return.
    ''' </summary>
    Public Shared Function AddIndex_Access(ByRef ADOcn As ADODB.Connection, pTable As String, pNomIndex As String, pChamps As String, Optional ByVal UseMultiThread As Boolean = False) As Boolean

        Try
            Static AddIndex_Access_MultiThreadDelegateHandle As System.IAsyncResult = Nothing
            Dim SqlIndex As String

            SqlIndex = "CREATE INDEX " & QuoteName(pNomIndex, "[", "]") & " ON " & QuoteName(pTable, "[", "]") & " (" & pChamps & ")"

            'handle le multitredade
            If UseMultiThread = False Then
                'Execution synchrone
                ADOcn.Execute(SqlIndex)

            Else
                'on clot le delegate de base : necessaire pour s'assurer de boucler correctement.
                If AddIndex_Access_MultiThreadDelegateHandle Is Nothing Then
                    AddIndex_Access_MultiThreadDelegateHandle = Background_Execute.BeginInvoke(ADOcn, SqlIndex, Nothing, Nothing)
                Else
                    If AddIndex_Access_MultiThreadDelegateHandle.IsCompleted = True Then
                        AddIndex_Access_MultiThreadDelegateHandle = Background_Execute.BeginInvoke(ADOcn, SqlIndex, Nothing, Nothing)
                    Else
                        'si le précédent delegate n'est pas terminé, on exécute le code en synchrone sur le thread principal, sans lancer un delegate supplémentaire (dangereux)
                        ADOcn.Execute(SqlIndex)
                    End If
                End If

            End If
            Return True

        Catch ex As Exception

            LastErrorNum = Err.Number
            LastErrorString = Err.Description
            LastErrorSource = Err.Source

            Return False
        End Try


    End Function

    ''' <summary>
    ''' suppression des indexes d'une table 
    ''' </summary>
    ''' <param name="pADOcn"></param>
    ''' <param name="pTable"></param>
    ''' <param name="UseMultiThread"></param>
    ''' <returns></returns>
    Public Shared Function DropAllIndexes_Access(ByRef pADOcn As ADODB.Connection, pTable As String, Optional ByVal UseMultiThread As Boolean = False) As Boolean
        ' Strips one leading and one trailing bracket or quote and upper-cases the name. It then
        ' finds the table in the ADOX catalog by that name and drops each of its indexes with DROP
        ' INDEX [index] ON [table].
        Dim TB_Schema As New ADOX.Catalog

        Dim pTableFiltered As String = pTable
        If pTableFiltered.StartsWith("[") OrElse pTableFiltered.StartsWith("""") Then
            pTableFiltered = pTableFiltered.Substring(1)
        End If
        If pTableFiltered.EndsWith("]") OrElse pTableFiltered.EndsWith("""") Then
            pTableFiltered = pTableFiltered.Substring(0, pTableFiltered.Length - 1)
        End If
        pTableFiltered = pTableFiltered.ToUpper

        TB_Schema.ActiveConnection = pADOcn

        For Each oIdx As ADOX.Index In TB_Schema.Tables(pTableFiltered).Indexes
            pADOcn.Execute("DROP INDEX " & QuoteName(oIdx.Name, "[", "]") & " ON " & QuoteName(pTableFiltered, "[", "]"))
        Next
        Return True

    End Function

#End Region

#Region "dataset / tables"

    Public Shared Sub DataSetToDB(pDS As System.Data.DataSet, pADOcn As ADODB.Connection, Optional pDeleteBefore As Boolean = False, Optional pPrgBarGlobal As System.Windows.Forms.ProgressBar = Nothing, Optional pPrgBarEtape As System.Windows.Forms.ProgressBar = Nothing)

        ' Loads every table of the DataSet with DataTableToDB, each into the destination table of
        ' the same name. With only a global bar, its maximum is the total row count and each call
        ' keeps counting on it, because pInitPrgBar is False. With a step bar, the global maximum
        ' is the table count and each call resets the step bar.
        If pPrgBarGlobal IsNot Nothing Then
            pPrgBarGlobal.Value = 0
            If pPrgBarEtape Is Nothing Then
                Dim nbRows As Long = 0
                For idt As Integer = 0 To pDS.Tables.Count - 1
                    nbRows += pDS.Tables(idt).Rows.Count
                Next
                pPrgBarGlobal.Maximum = nbRows
            Else
                pPrgBarGlobal.Maximum = pDS.Tables.Count
            End If
        End If

        For idt As Integer = 0 To pDS.Tables.Count - 1
            If pPrgBarEtape Is Nothing Then
                ADOTools.DataTableToDB(pDS.Tables(idt), pADOcn, pDeleteBefore, False, "", Nothing, "", pPrgBarGlobal, False, False, False)
            Else
                ADOTools.DataTableToDB(pDS.Tables(idt), pADOcn, pDeleteBefore, False, "", Nothing, "", pPrgBarEtape, True, False, False)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Créer une requete SQL de type "CREATE TABLE" à partir d'une table DataTable
    ''' </summary>
    ''' <param name="pDT"></param>
    ''' <param name="pTableName">Si renseigné et différent de vide, le nom de la table dans le script est remplacé par cette valeur</param>
    ''' <param name="pAccessCompatible">Si True, les colonnes de type "nvarchar" seront convertisse en "varchar" et le type "decimal" en "numeric"</param>
    ''' <returns></returns>
    Public Shared Function BuildCreateTableSQLFromDataTable(pDT As System.Data.DataTable, Optional pTableName As String = "", Optional pAccessCompatible As Boolean = False) As String

        ' Maps .NET column types to SQL types and throws on any type not listed. Example: an Int32
        ' Id with AutoIncrement seed 1 and step 1 that disallows NULL, plus a String Name with no
        ' MaxLength, give [Id] int IDENTITY(1,1) NOT NULL and [Name] nvarchar(max). In Access mode
        ' Name becomes varchar(255). The spacing of the output differs slightly from this.
        Dim newTableName = pDT.TableName
        If pTableName <> "" Then
            newTableName = pTableName
        End If

        BuildCreateTableSQLFromDataTable = "CREATE TABLE " & QuoteName(newTableName, "[", "]") & " ("
        For idc As Integer = 0 To pDT.Columns.Count - 1
            BuildCreateTableSQLFromDataTable &= vbLf & " " & QuoteName(pDT.Columns(idc).ColumnName, "[", "]") & " "
            Select Case pDT.Columns(idc).DataType.ToString
                Case "System.Int32" : BuildCreateTableSQLFromDataTable = BuildCreateTableSQLFromDataTable & " int "
                Case "System.Int64" : BuildCreateTableSQLFromDataTable = BuildCreateTableSQLFromDataTable & " bigint "
                Case "System.Int16" : BuildCreateTableSQLFromDataTable = BuildCreateTableSQLFromDataTable & " smallint"
                Case "System.Byte" : BuildCreateTableSQLFromDataTable = BuildCreateTableSQLFromDataTable & " tinyint"
                Case "System.Decimal" : BuildCreateTableSQLFromDataTable = BuildCreateTableSQLFromDataTable & If(pAccessCompatible, " numeric ", " decimal ")
                Case "System.DateTime" : BuildCreateTableSQLFromDataTable = BuildCreateTableSQLFromDataTable & " datetime "
                ' A MaxLength of -1 means no length was set, and gives varchar(255) in Access mode
                ' or nvarchar(max) otherwise; a set length is used as is.
                Case "System.String" : BuildCreateTableSQLFromDataTable = BuildCreateTableSQLFromDataTable & If(pAccessCompatible, String.Format(" varchar({0}) ", If(pDT.Columns(idc).MaxLength = -1, "255", pDT.Columns(idc).MaxLength.ToString)), String.Format(" nvarchar({0}) ", If(pDT.Columns(idc).MaxLength = -1, "max", pDT.Columns(idc).MaxLength.ToString)))
                Case Else
                    Throw New Exception("BuildCreateTableSQLFromDataTable : colonne de type '" & pDT.Columns(idc).DataType.ToString & "' non supportée.")
            End Select
            If pDT.Columns(idc).AutoIncrement Then
                BuildCreateTableSQLFromDataTable = BuildCreateTableSQLFromDataTable & " IDENTITY(" & pDT.Columns(idc).AutoIncrementSeed.ToString & "," & pDT.Columns(idc).AutoIncrementStep.ToString & ") "
            End If
            If Not pDT.Columns(idc).AllowDBNull Then
                BuildCreateTableSQLFromDataTable = BuildCreateTableSQLFromDataTable & " NOT NULL "
            End If
            BuildCreateTableSQLFromDataTable = BuildCreateTableSQLFromDataTable & ","
        Next
        ' Cuts the comma after the last column and closes the parenthesis on a new line.
        Return BuildCreateTableSQLFromDataTable.Substring(0, BuildCreateTableSQLFromDataTable.Length - 1) & vbLf & ")"
    End Function

    ''' <summary>
    ''' True while DataTableToDB is running. It is process-wide, so two concurrent imports share it.
    ''' </summary>
    Private Shared _DataTableToDB_IsRunning As Boolean = False

    Public Shared ReadOnly Property DataTableToDB_IsRunning() As Boolean
        Get
            Return _DataTableToDB_IsRunning
        End Get
    End Property
    ''' <summary>
    ''' False once DataTableToDB has emptied the destination because of pDeleteBefore, so stop
    ''' requests are refused until the next call sets it again.
    ''' </summary>
    Private Shared _DataTableToDB_StopAllowed As Boolean = True
    Public Shared ReadOnly Property DataTableToDB_StopAllowed() As Boolean
        Get
            Return _DataTableToDB_StopAllowed
        End Get
    End Property
    ''' <summary>
    ''' Set by DataTableToDB_AskToStop and checked at the start of each row.
    ''' </summary>
    Private Shared _DataTableToDB_StopAsked As Boolean = False

    ''' <summary>
    ''' Answer to the last stop request: "Ok" once the import stopped, or a refusal text while
    ''' stopping is not allowed.
    ''' </summary>
    Public Shared DataTableToDB_ResultOfStopRequest As String = ""
    ''' <summary>
    ''' Demande explicite d'arrêt immediat de la méthode DataTableToDB.
    ''' </summary>
    ''' <returns></returns>
    Public Shared Function DataTableToDB_AskToStop() As Boolean
        ' Records a stop request only if stopping is currently allowed, and returns whether it
        ' did. The import then stops at the start of its next row, not immediately.
        If DataTableToDB_StopAllowed Then
            _DataTableToDB_StopAsked = True
        Else
            _DataTableToDB_StopAsked = False
        End If
        Return _DataTableToDB_StopAsked
    End Function

    ' *************************************
    '    Fonctions spécialisées 
    '
    '    Ces fonctions réalisent des 
    '    traitements spécialisés. 
    '*************************************
    ''' <summary>
    ''' Envoie une DataTable vers une table ADO. Optimisé au maximum (Pas de Refresh de la ProgressBar, Pas de Refresh de la DataTable, ...)
    ''' </summary>
    ''' <param name="pDT">Table contenant les données à loader en base</param>
    ''' <param name="pADOcn">Connection de la base de données</param>
    ''' <param name="pDeleteBefore">Vide la table destination avant de insert</param>
    ''' <param name="pDeleteBeforeByRow">Vide la table destination ligne par ligne avant d'inserer</param>
    ''' <param name="pKeyFieldForDeleteByRowOrUpdate">Liste de champs de DT ( Et que l'ont a dans la table Destination, par ex Clé1,Clé2... ). Sert a construire la clause WHERE de delete par ligne, démarrant par " AND " + "Cle1=maValeurCle1" + " AND " + "Cle2=maValeurCle2"et continuant par autant de " AND " + "CleN=maValeurCleN". Doit correspondre a un Primary key, forcément</param>
    ''' <param name="pParentTable">Table parente de pDT, c'est a dire table qui impose son moment d'insert dans pDT, pour gérer les droit d'accès au données lors du delete by row</param>
    ''' <param name="pParentTableKeys">Liste de champs de la table parente, nécessaires pour relier les deux tables.</param>
    ''' <param name="pPrgBar">Optionnel: ProgressBar de suivi d'état du traitement</param>
    ''' <param name="pInitPrgBar">Par Defaut True -> Mise de la valeur 0 et Maximum du ProgressBar à la valeur de lignes de pDT uniquement.</param>
    ''' <param name="pUseTransaction">Si vrai, l'import est réalisé dans une transaction</param>
    ''' <param name="pUseUpdate">si Vrai, et si le critère pKeyFieldForDeleteByRowOrUpdate est renseigné avec les champs des clés primaires utilisés pour rechercher l'enregistrement à modifier, fait un UPDATE à la place d'un INSERT INTO. Sinon fait un Insert into.</param>
    ''' <remarks>Si on insert des dates, le format de date est spécial.
    ''' le double quote genere une erreur..., \" pose pb
    ''' 17/12/2017 : permission de prise en compte d'une valeur DBNull dans le champs de données
    ''' </remarks>
    Public Shared Sub DataTableToDB(ByRef pDT As System.Data.DataTable, ByVal pADOcn As ADODB.Connection, _
                        Optional pDeleteBefore As Boolean = False, _
                        Optional pDeleteBeforeByRow As Boolean = False, _
                        Optional pKeyFieldForDeleteByRowOrUpdate As String = "", _
                        Optional pParentTable As System.Data.DataTable = Nothing, Optional pParentTableKeys As String = "", _
                        Optional pPrgBar As System.Windows.Forms.ProgressBar = Nothing, _
                        Optional pInitPrgBar As Boolean = True, _
                        Optional pUseTransaction As Boolean = False, _
                        Optional pUseUpdate As Boolean = False)

        ' Writes each row of pDT into the destination table named after pDT, one SQL statement per
        ' row, sent through Background_Execute and each awaited before the next. Only columns
        ' present both in pDT and in the destination are sent, in destination order. Depending on
        ' the options, rows are inserted, deleted by key and then inserted, updated in place when
        ' exactly one existing row matches, or replaced per parent key. Any failure rolls back an
        ' optional transaction and is rethrown with the last SQL text.
        _DataTableToDB_IsRunning = True

        Dim adoTemp As New ADODB.Recordset
        Dim colDT As System.Data.DataRowCollection
        Dim NRow As Integer
        Dim strInsertInto As String = ""
        Dim strInsertValues As String = ""
        Dim strDeleteWhere As String = ""
        Dim strKeyFields() As String = {}
        Dim strKeysWhere() As String = {}
        Dim strDeleteWhereFields() As String = {}
        Dim sReqSql As String = ""
        Dim strFieldName As String = ""
        Dim StrBuiltSql As System.Text.StringBuilder
        Dim strLastQuery As String = ""

        Dim bDeleteBeforeByRow As Boolean = pDeleteBeforeByRow AndAlso pKeyFieldForDeleteByRowOrUpdate <> "" 'avant insertion d'une ligne on l'efface
        Dim bUseProgressBar As Boolean = pPrgBar IsNot Nothing 'utilise ou non une barre de progression
        Dim progressbarValue As Long = 0
        Dim champDTname As String 'string temporaire qui stocke les noms de champs de Dt
        Dim collChampDT As New Collection 'collection de string = nom des champs de la base correspondants aux champs de DT
        Dim tbDT As System.Data.DataTable = Nothing
        Dim strPotentialUpdateSelect As String = ""
        Dim strUpdateBeginQuery As String = ""
        Dim strUpdateWHERE As String = ""
        Dim aryParentTableKeys() As String = Nothing
        Dim useParentTable As Boolean = pParentTable IsNot Nothing
        Dim joinParentKeysParentFilter As String = ""
        Dim parentKeysWHERETypeChar() As String = Nothing
        Dim hsDeleteWHEREalreadyPerformed As Hashtable = Nothing
        Dim strTargetTableFieldValue As String
        Dim strValueDelimiterApostrophe As String

        Dim newTableName As String = ""

        Dim nbRows As Integer = 0
        Dim dernierEnvoi As IAsyncResult = Nothing ' ordre précédent, attendu avant le suivant et avant la fin


        Try

            strLastQuery = "Avant accès table"

            'verif des params
            If pDeleteBeforeByRow Then
                If pUseUpdate Then
                    Throw New Exception("DataTableToDB: impossible d'utiliser les paramètres pDeleteBeforeByRow et pUseUpdate simultanément")
                End If
            End If
            If pKeyFieldForDeleteByRowOrUpdate = "" Then
                If pDeleteBeforeByRow Then
                    Throw New Exception("DataTableToDB: Aucune clée n'a été transmise (pKeyFieldForDeleteByRowOrUpdate) pour pouvoir utiliser pDeleteBeforeByRow")
                End If
            End If
            If pKeyFieldForDeleteByRowOrUpdate = "" Then
                If pUseUpdate Then
                    Throw New Exception("DataTableToDB: Aucune clée n'a été transmise (pKeyFieldForDeleteByRowOrUpdate) pour pouvoir utiliser les requête d'update")
                End If
            End If

            If useParentTable Then
                If pUseUpdate Then
                    Throw New Exception("DataTableToDB: Impossible d'utiliser les paramètres pParentTable et pUseUpdate simultanément")
                End If
            End If
            If useParentTable Then
                If pDeleteBefore Then
                    Throw New Exception("DataTableToDB: Impossible d'utiliser les paramètres pParentTable et pDeleteBefore simultanément")
                End If
            End If
            If useParentTable Then
                If pDeleteBeforeByRow Then
                    Throw New Exception("DataTableToDB: Impossible d'utiliser les paramètres pParentTable et pDeleteBefore simultanément")
                End If
            End If

            If useParentTable Then
                If pParentTableKeys = "" Then
                    Throw New Exception("DataTableToDB: Aucune clée n'a été transmise (pParentTableKeys) pour pouvoir utiliser pParentTable")
                End If
            End If

            ' ']' is doubled because the name is always used inside [ ]. Example: "T]x" becomes
            ' "T]]x".
            newTableName = pDT.TableName.Replace("]", "]]")

            ' The transaction is opened with SQL text rather than ADO BeginTrans, and it is
            ' committed or rolled back the same way below.
            If pUseTransaction Then
                strLastQuery = "START TRANSACTION"
                pADOcn.Execute("BEGIN TRANSACTION")
            End If

            If pUseUpdate Then
                'Recup des clés primaires de la table destination
                strLastQuery = "SELECT KEYS FOR UPDATE"
                ' Update mode loads the key columns of every existing destination row into tbDT
                ' once, then matches each incoming row against that copy in memory.
                tbDT = QueryToDataTable(pADOcn, "SELECT " & pKeyFieldForDeleteByRowOrUpdate & " FROM [" & newTableName & "]")
            Else
                'suppression des données de la table dest avant l'import
                strLastQuery = "DELETE"
                ' pDeleteBefore empties the whole table first. From that point stop requests are
                ' refused, so the import runs to the end of pDT.
                If pDeleteBefore Then
                    pADOcn.Execute("DELETE FROM " & "[" & newTableName & "]")
                    _DataTableToDB_StopAllowed = False
                Else
                    _DataTableToDB_StopAllowed = True
                End If
            End If

            'ouverture de la table
            'liste des colonnes de la table destination pour pouvoir valider le DataCol transmis
            strLastQuery = "Recup colonnage"
            ' A query that returns no rows exposes the destination's field names and ADO types.
            ' These drive both the column list and the quoting of each value.
            adoTemp.Open("SELECT * FROM " & "[" & newTableName & "]" & " WHERE 1=2", pADOcn)

            'validation des colonnes présentes dans le DT à transmettre
            'on obtient une collection de string contenant les champs valides à transmettre
            For iChamp As Integer = 0 To adoTemp.Fields.Count - 1
                champDTname = adoTemp.Fields.Item(iChamp).Name
                Try
                    ' Keeps only destination columns that pDT also has. Destination-only columns
                    ' are left out of the INSERT, and columns that exist only in pDT are ignored.
                    If pDT.Columns.Contains(champDTname) Then
                        collChampDT.Add(champDTname)
                    End If
                Catch ex As Exception
                End Try
            Next

            'constuction de la base d'un insert : insert into table (mes champs) values (
            strLastQuery = "Construction base INSERT"
            StrBuiltSql = New System.Text.StringBuilder
            StrBuiltSql.Append("INSERT INTO [")
            StrBuiltSql.Append(newTableName)
            StrBuiltSql.Append("] (")

            For i As Integer = 1 To collChampDT.Count
                StrBuiltSql.Append("[")
                StrBuiltSql.Append(CStr(collChampDT(i)).Replace("]", "]]"))
                StrBuiltSql.Append("], ")
            Next
            strInsertInto = StrBuiltSql.ToString ' On a pas besoin de recalculer cela à chaque insertion ligne par ligne.
            ' Example: columns A and B give "INSERT INTO [T] ([A], [B]) VALUES (" once the
            ' trailing ", " is cut.
            strInsertInto = Left(strInsertInto, Len(strInsertInto) - 2)
            strInsertInto &= ") VALUES ("

            strLastQuery = "Construction base UPDATE/DELETE"

            ' Key clauses are prepared once for delete-by-row, update and parent modes. For each
            ' key, strKeyFields holds " AND [K]=" plus an opening quote for text-like or date
            ' types, and strKeysWhere holds the matching closing quote. Example: keys "Id, Code",
            ' with Id numeric and Code varchar, and a row with Id 5 and Code AB give " AND [Id]=5
            ' AND [Code]='AB'". Values pass through Objets.StrClean.
            If bDeleteBeforeByRow OrElse pUseUpdate OrElse useParentTable Then


                strPotentialUpdateSelect = "UPDATE [" & newTableName & "] SET "

                'building Sql delete WHERE
                strDeleteWhere = "DELETE FROM [" & newTableName & "] WHERE 1=1 "
                'on splite cette collection pour pouvoir gerer les noms de champs composés
                strKeyFields = pKeyFieldForDeleteByRowOrUpdate.Split(",")
                strKeysWhere = pKeyFieldForDeleteByRowOrUpdate.Split(",")
                strDeleteWhereFields = pKeyFieldForDeleteByRowOrUpdate.Split(",")
                For iField As Integer = 0 To strKeyFields.Length - 1
                    strFieldName = strKeyFields(iField).Trim
                    strDeleteWhereFields(iField) = strFieldName
                    strKeyFields(iField) = " AND " & QuoteName(strFieldName, "[", "]") & "="
                    'quand pas de valeur de clé sql typé numérique et pas de ' entre les valeurs de ref
                    Select Case adoTemp.Fields(strFieldName).Type
                        Case ADODB.DataTypeEnum.adDate, ADODB.DataTypeEnum.adBSTR, ADODB.DataTypeEnum.adVariant, _
                        ADODB.DataTypeEnum.adChar, ADODB.DataTypeEnum.adWChar, _
                        ADODB.DataTypeEnum.adDBDate, ADODB.DataTypeEnum.adDBTime, ADODB.DataTypeEnum.adDBTimeStamp, _
                        ADODB.DataTypeEnum.adPropVariant, _
                        ADODB.DataTypeEnum.adVarChar, ADODB.DataTypeEnum.adLongVarChar, ADODB.DataTypeEnum.adVarWChar, ADODB.DataTypeEnum.adLongVarWChar, _
                        ADODB.DataTypeEnum.adVarBinary, ADODB.DataTypeEnum.adLongVarBinary, ADODB.DataTypeEnum.adArray

                            'caractère délimiteur de valeur string SQL '
                            strKeyFields(iField) = strKeyFields(iField) & "'"
                            strKeysWhere(iField) = "'"
                        Case Else
                            strKeysWhere(iField) = ""
                    End Select
                Next

            End If

            If useParentTable Then

                'contituion de la requete de delete Where avec la table mère
                strLastQuery = "Construction base UPDATE/DELETE avec table parente"

                aryParentTableKeys = pParentTableKeys.Split(",")

                ' One quote flag per parent key, decided by the parent column's .NET type: String
                ' and Char keys are quoted, all others are not.
                ReDim parentKeysWHERETypeChar(aryParentTableKeys.Length)
                For k As Integer = 0 To aryParentTableKeys.Length - 1
                    If pParentTable.Columns(aryParentTableKeys(k)).DataType Is GetType(String) OrElse pParentTable.Columns(aryParentTableKeys(k)).DataType Is GetType(Char) Then
                        parentKeysWHERETypeChar(k) = "'"
                    Else
                        parentKeysWHERETypeChar(k) = ""
                    End If
                Next

                'Utilisation de Hashtable pour éviter les doublons de DELETE WHERE
                hsDeleteWHEREalreadyPerformed = New Hashtable

            End If

            'progress bar 
            'optimisation, pas de refresh , ou tres peu, du OC.
            colDT = pDT.Rows
            NRow = colDT.Count
            ' With pInitPrgBar False the bar keeps its current value and maximum, which lets
            ' DataSetToDB count across tables. progressbarValue caps the increments at that
            ' maximum.
            If bUseProgressBar Then
                If pInitPrgBar Then
                    pPrgBar.Value = 0
                    pPrgBar.Maximum = NRow 'total nb row
                End If
                progressbarValue = pPrgBar.Maximum
            End If

            'error init
            ADOTools.LastErrorString = ""
            ' Running is 0, the shared field's default. Without this reset the wait loops below
            ' would spin forever when no background statement has run yet in the process.
            ADOTools.Background_Execute_Return = ADOTools.enBackground_Execute_Return.Ok

            'boucle sur les lignes de pDt
            Dim nbCols As Integer = collChampDT.Count
            Dim blAreThereFieldsInForUpdate As Boolean = False

            strLastQuery = "Construction requêtes pour premier enregistrement"

            'construction requêtes pour premier enregistrement
            For iRow As Integer = 0 To NRow - 1

                'Ajout d'un test d'annulation de la boucle : elle doit pouvoir être annulée!
                If _DataTableToDB_StopAsked Then
                    ' Stops cleanly at a row boundary, and the statements already sent stay in the
                    ' database. When stopping is refused, the request stays pending and the
                    ' refusal text is set again on every row.
                    If DataTableToDB_StopAllowed Then
                        DataTableToDB_ResultOfStopRequest = "Ok"
                        _DataTableToDB_IsRunning = False
                        _DataTableToDB_StopAsked = False
                        Exit Sub
                    Else
                        DataTableToDB_ResultOfStopRequest = "Impossible actuellement"
                    End If
                End If

                Dim strSelectWHERE As String = ""
                'si les ligne doivent être effacées avant d'être insérées
                If bDeleteBeforeByRow OrElse pUseUpdate Then
                    ' sReqSql starts again from the DELETE template for each row, and the WHERE
                    ' text is rebuilt from this row's key values.
                    sReqSql = strDeleteWhere
                    strUpdateBeginQuery = strPotentialUpdateSelect
                    strUpdateWHERE = ""
                    strSelectWHERE = ""

                    For iDelete As Integer = 0 To strKeyFields.Length - 1
                        Dim strChampDeWHEREresult As String = ""
                        ' DateTime keys are compared through Format('date text', 'dd/mm/yyyy').
                        ' The opening quote is removed from the key prefix because Format brings
                        ' its own quotes. A failed conversion compares with NULL.
                        If colDT(iRow)(strDeleteWhereFields(iDelete)).GetType().ToString = GetType(System.DateTime).ToString Then
                            'gestion des DateTime
                            Try
                                Dim strDate = "Format('" & Objets.Date2StrFr(CDate(colDT(iRow)(strDeleteWhereFields(iDelete)))) & "', 'dd/mm/yyyy')"
                                If strDate <> "" Then
                                    strChampDeWHEREresult = strDate
                                Else
                                    strChampDeWHEREresult = "NULL"
                                End If
                            Catch ex As Exception
                                strChampDeWHEREresult = "NULL"
                            End Try
                            strChampDeWHEREresult = strKeyFields(iDelete).Replace("'", "") & strChampDeWHEREresult
                        Else
                            strChampDeWHEREresult = strKeyFields(iDelete) & Objets.StrClean(colDT(iRow)(strDeleteWhereFields(iDelete)).ToString, False) & strKeysWhere(iDelete)
                        End If
                        strUpdateWHERE &= strChampDeWHEREresult
                        ' strSelectWHERE is the same filter in DataTable.Select syntax, used to
                        ' count matching rows in tbDT. It uses each key's ToString, dates
                        ' included.
                        strSelectWHERE = strSelectWHERE & strKeyFields(iDelete) & Objets.StrClean(colDT(iRow)(strDeleteWhereFields(iDelete)).ToString, False) & strKeysWhere(iDelete)
                    Next iDelete

                    ' Delete-by-row removes any existing rows with this key before the INSERT that
                    ' follows.
                    If bDeleteBeforeByRow Then
                        sReqSql &= strUpdateWHERE
                        pADOcn.Execute(sReqSql)
                    End If

                End If

                If pUseUpdate Then
                    'test du nombre d'enregistrement à mettre à jour
                    Dim selectedRows() As System.Data.DataRow = tbDT.Select("1=1 " & strSelectWHERE)
                    nbRows = selectedRows.Length

                    Dim blSimpleInsert As Boolean = nbRows > 1
                    If blSimpleInsert Then
                        'plusieurs enregistrements : on supprime puis on insère
                        sReqSql &= strUpdateWHERE
                        pADOcn.Execute(sReqSql)

                        blAreThereFieldsInForUpdate = False
                    Else
                        blAreThereFieldsInForUpdate = nbRows > 0
                    End If
                End If

                ' Parent mode pairs the first N keys of pKeyFieldForDeleteByRowOrUpdate, N being
                ' the number of parent keys, by position with pParentTableKeys. If the parent has
                ' a row with these values, the destination rows with this key are deleted before
                ' inserting, once per distinct key thanks to the hashtable. Example: parent key
                ' OrderId deletes all rows with OrderId 7 on the first incoming row of order 7
                ' only.
                If useParentTable Then

                    'préparation de la clause WHERE de la clé de la table cible
                    Dim nbParentTableKeys As Integer = aryParentTableKeys.Length
                    strUpdateWHERE = ""
                    joinParentKeysParentFilter = ""

                    For iKey As Integer = 0 To nbParentTableKeys - 1

                        'valeur a transférer
                        strTargetTableFieldValue = Objets.StrClean(colDT(iRow)(strDeleteWhereFields(iKey)).ToString, False)
                        strValueDelimiterApostrophe = parentKeysWHERETypeChar(iKey)

                        'critère de clé dans la table parente
                        If iKey <> 0 Then
                            joinParentKeysParentFilter = joinParentKeysParentFilter & " AND "
                        End If
                        joinParentKeysParentFilter = joinParentKeysParentFilter & "[" & aryParentTableKeys(iKey) & "]=" & strValueDelimiterApostrophe & strTargetTableFieldValue & strValueDelimiterApostrophe

                        'critere de clé dans la query de delete
                        strUpdateWHERE = strUpdateWHERE & strKeyFields(iKey) & strTargetTableFieldValue & strKeysWhere(iKey)

                    Next

                    'on ne supprime qu'une fois chaque clé présente dans la table parente
                    If pParentTable.Select(joinParentKeysParentFilter).Length > 0 AndAlso Not hsDeleteWHEREalreadyPerformed.ContainsKey(strUpdateWHERE) Then
                        pADOcn.Execute("DELETE FROM [" & newTableName & "] WHERE 1=1 " & strUpdateWHERE)
                        hsDeleteWHEREalreadyPerformed.Add(strUpdateWHERE, "")
                    End If

                End If ' useParentTable 


                'boucle de préparation des données du tableau source à inserer dans la tableDestination
                StrBuiltSql = New System.Text.StringBuilder
                ' Builds the values in destination column order. In update mode each value gets a
                ' [column]= prefix, so the same text serves as the SET list.
                For colField As Integer = 1 To nbCols
                    'on recupére le nom du champ valide
                    strFieldName = CStr(collChampDT(colField))

                    'on ajoute le nom du champ lorsque cela est necessaire
                    If blAreThereFieldsInForUpdate Then
                        StrBuiltSql.Append(QuoteName(strFieldName, "[", "]") & "=")
                    End If

                    'type de champ
                    Select Case adoTemp.Fields(strFieldName).Type

                        'suivant le type de la cellule on ajoute à la requete les champs avec ou sans apostrophes
                        Case ADODB.DataTypeEnum.adBSTR, ADODB.DataTypeEnum.adVariant, _
                        ADODB.DataTypeEnum.adChar, ADODB.DataTypeEnum.adWChar, ADODB.DataTypeEnum.adDBTimeStamp, ADODB.DataTypeEnum.adPropVariant, _
                        ADODB.DataTypeEnum.adVarChar, ADODB.DataTypeEnum.adLongVarChar, ADODB.DataTypeEnum.adVarWChar, ADODB.DataTypeEnum.adLongVarWChar, _
                        ADODB.DataTypeEnum.adVarBinary, ADODB.DataTypeEnum.adLongVarBinary, ADODB.DataTypeEnum.adArray
                            'champ texte : delimited
                            Try
                                ' Text-like types, and also adDBTimeStamp, are quoted after
                                ' passing through Objets.StrClean. If reading the cell fails, an
                                ' empty quoted string is written.
                                StrBuiltSql.Append("'")
                                StrBuiltSql.Append(Objets.StrClean(colDT(iRow)(strFieldName).ToString, False))
                                StrBuiltSql.Append("',")
                            Catch ex As Exception
                                StrBuiltSql.Append("',")
                            End Try

                        ' adDate, adDBDate and adDBTime are written as Format('date text',
                        ' 'dd/mm/yyyy'). DBNull, or any value CDate cannot convert, is written as
                        ' NULL.
                        Case ADODB.DataTypeEnum.adDate, ADODB.DataTypeEnum.adDBDate, ADODB.DataTypeEnum.adDBTime
                            'champ date sans delimiteurs
                            Try
                                Dim newDate As String = _
                                "Format('" & Objets.Date2StrFr(CDate(colDT.Item(iRow).Item(strFieldName))) & "', 'dd/mm/yyyy')"

                                If newDate <> "" Then
                                    StrBuiltSql.Append(newDate)
                                    StrBuiltSql.Append(",")
                                Else
                                    StrBuiltSql.Append("NULL,")
                                End If
                            Catch ex As Exception
                                StrBuiltSql.Append("NULL,")
                            End Try

                        Case Else

                            'champ valeure numérique
                            Try
                                ' Every other type is treated as numeric and written unquoted
                                ' after passing through Objets.ValClean.
                                StrBuiltSql.Append(Objets.ValClean(colDT(iRow)(strFieldName).ToString, False, True, True))
                                StrBuiltSql.Append(",")
                            Catch ex As Exception
                                StrBuiltSql.Append(",")
                            End Try

                    End Select
                Next colField

                strInsertValues = StrBuiltSql.ToString
                strInsertValues = Left(strInsertValues, Len(strInsertValues) - 1)

                ' Example of an update: "UPDATE [T] SET [A]=1,[B]='x' WHERE 1=1  AND [Id]=5".
                ' Otherwise the statement looks like "INSERT INTO [T] ([A], [B]) VALUES (1,'x')
                ' ;".
                If blAreThereFieldsInForUpdate Then
                    strLastQuery = strUpdateBeginQuery & strInsertValues & " WHERE 1=1 " & strUpdateWHERE
                Else
                    strLastQuery = strInsertInto & strInsertValues & ") ;"
                End If

                'on vérifie que le thread secondaire n'est pas occupé
                Do While ADOTools.Background_Execute_Return = enBackground_Execute_Return.Running OrElse (dernierEnvoi IsNot Nothing AndAlso Not dernierEnvoi.IsCompleted)
                    Application.DoEvents()
                Loop

                'on test qu'il n'y ait pas eu d'erreur
                If ADOTools.Background_Execute_Return = enBackground_Execute_Return.Failed Then
                    'on retourne l'erreur
                    Throw New Exception(ADOTools.LastErrorString & vbCrLf & "LastInsert : " & strLastQuery & vbCrLf & ADOTools.LastErrorSource)
                End If

                'Execution en deuxième thread
                dernierEnvoi = Background_Execute.BeginInvoke(pADOcn, strLastQuery, Nothing, Nothing)

                ' The bar advances once per row but never past the maximum captured before the
                ' loop.
                If bUseProgressBar AndAlso pPrgBar.Value < progressbarValue Then
                    pPrgBar.Value += 1
                    Application.DoEvents()
                End If
            Next iRow

            'on attend la fin du second thread
            Do While ADOTools.Background_Execute_Return = enBackground_Execute_Return.Running OrElse (dernierEnvoi IsNot Nothing AndAlso Not dernierEnvoi.IsCompleted)
                'il y a encore des transactions en cours....
                Application.DoEvents()
            Loop

            'on vérifie une dernière fois que tout avait bien pu s'écrire
            If ADOTools.Background_Execute_Return = enBackground_Execute_Return.Failed Then
                ' After the last wait, a failure of the final statement is reported here, and
                ' strLastQuery is then the statement sent last.
                Throw New Exception(ADOTools.LastErrorString & vbCrLf & "LastInsert : " & strLastQuery)
            End If

            'on déstructure ADOtemp
            adoTemp.Close()
            If System.Runtime.InteropServices.Marshal.IsComObject(adoTemp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(adoTemp)

            'on test si une erreur s'est produite
            If ADOTools.LastErrorString <> "" Then
                ' Each background statement clears LastErrorString and sets it again on failure,
                ' so this repeats the status test for the last statement.
                Throw New Exception(ADOTools.LastErrorString & vbCrLf & "LastInsert : " & strLastQuery)
            End If

            If pUseTransaction Then
                strLastQuery = "COMMIT TRANSACTION"
                ' The commit is sent only after every row was written and checked.
                pADOcn.Execute("COMMIT TRANSACTION")
            End If

            'à la fin de l'insertion
            _DataTableToDB_IsRunning = False

        Catch ex As Exception

            ' Cleared on failure too, so DataTableToDB_IsRunning does not stay True after an
            ' exception.
            _DataTableToDB_IsRunning = False

            If pUseTransaction Then
                'annulation de la derniere transaction demarée uniquement
                Try
                    ' Errors from the rollback are swallowed, so the caller receives the original
                    ' failure wrapped with strLastQuery and the stack.
                    pADOcn.Execute("ROLLBACK TRANSACTION")
                Catch ex2 As Exception : End Try
            End If

            'Traitement d'erreur : on passe une erreur très complete
            Throw New Exception(ex.Message & vbCrLf & "LastInsert : " & strLastQuery & vbCrLf & "StackTrace : " & ex.StackTrace, ex)

        End Try

    End Sub

    ''' <summary>
    ''' Génération de requetes SQL obtenu avec la méthode DataTableToDB
    ''' </summary>
    ''' <param name="pDTsource">Table contenant les données à loader en base</param>
    ''' <param name="pDTdest">Table possédant les colonnes finales (les insertions dans pDT se produise sous le schéma de pDTdest)</param>
    ''' <param name="pDeleteBefore">Vide la table destination avant de insert</param>
    ''' <param name="pDeleteBeforeByRow">Vide la table destination ligne par ligne avant d'inserer</param>
    ''' <param name="pKeyFieldForDeleteByRowOrUpdate">Liste de champs de DT ( Et que l'ont a dans la table Destination, par ex Clé1,Clé2... ). Sert a construire la clause WHERE de delete par ligne, démarrant par " AND " + "Cle1=maValeurCle1" + " AND " + "Cle2=maValeurCle2"et continuant par autant de " AND " + "CleN=maValeurCleN". Doit correspondre a un Primary key, forcément</param>
    ''' <param name="pNameSeparatorStart">Espace le nom des tables et colonne par la chaine indiquée à gauche(par défaut le crochet)</param>
    ''' <param name="pNameSeparatorEnd">Espace le nom des tables et colonne par la chaine indiquée à droite(par défaut le crochet)</param>
    ''' <param name="pUseINSERTorIGNOREthenUPDATE">Si valorisé, la requete SQL envoyée est un 'INSERT OR IGNORE' et la requete d'Update lui succéde. C'est très optimisé car le UPDATE ne traite que les données qui ont été modifiées (update = insert or ignore )</param>
    Public Shared Function DataTableToSQL(ByVal pDTsource As System.Data.DataTable, Optional ByVal pDTdest As System.Data.DataTable = Nothing,
                        Optional ByVal pDeleteBefore As Boolean = False,
                        Optional ByVal pDeleteBeforeByRow As Boolean = False,
                        Optional ByVal pKeyFieldForDeleteByRowOrUpdate As String = "",
                        Optional ByVal pNameSeparatorStart As String = "[", Optional ByVal pNameSeparatorEnd As String = "]",
                        Optional ByVal pUseINSERTorIGNOREthenUPDATE As Boolean = False
            ) As System.Collections.Generic.List(Of String)

        ' Produces, without touching any database, the list of statements for loading pDTsource.
        ' The list starts with an optional full DELETE; then, per row, comes an optional keyed
        ' DELETE, the INSERT (or INSERT OR IGNORE) and, in that mode, an UPDATE for the same row.
        ' Column types come from pDTdest when it is given, otherwise from pDTsource, and only
        ' columns present in both are emitted, in the order of the table that supplies the types.
        Dim StrSQLfinal As New System.Collections.Generic.List(Of String)
        Dim NameSeparatorStart As String = pNameSeparatorStart
        Dim NameSeparatorEnd As String = pNameSeparatorEnd
        Dim newTableName As String = Nothing
        Dim colDT As System.Data.DataRowCollection = Nothing
        Dim strInsertInto As String = ""
        Dim strInsertValues As String = ""
        Dim strDeleteWhere As String = ""
        Dim strKeyFields() As String = {}
        Dim strKeysWhereValueDelimiter() As String = {}
        Dim strDeleteWhereFields() As String = {}
        Dim strKeyField As String = ""
        Dim strUpdateQuery As String = ""
        Dim strKeyFieldsBasic() As String = {}
        Dim strKeysWhereTriggerValue() As String = {}
        Dim strUpdateWhereFields() As String = {}
        Dim strUpdateRowQuery As String = ""
        Dim StrBuiltSql As System.Text.StringBuilder = Nothing
        Dim strLastQuery As String = ""
        Dim strFieldName As String = ""

        'DT to sql
        Dim bDeleteBeforeByRow As Boolean = pDeleteBeforeByRow AndAlso pKeyFieldForDeleteByRowOrUpdate <> "" 'avant insertion d'une ligne on l'efface
        Dim collChampDT As New List(Of String)
        Dim champDTname As String

        Dim StrValueDelimiter As String = "'"
        Try

            strLastQuery = "Avant accès table"

            newTableName = pDTsource.TableName

            strLastQuery = "DELETE"
            If pDeleteBefore Then
                ' The full DELETE comes first, so running the list in order empties the table
                ' before inserting.
                StrSQLfinal.Add("DELETE FROM " & NameSeparatorStart & newTableName & NameSeparatorEnd)
            End If

            'liste des colonnes de la table destination pour pouvoir valider le DataCol transmis
            strLastQuery = "Recup colonnage"
            Dim dtFinalFix As System.Data.DataTable = pDTsource
            If Not pDTdest Is Nothing Then
                dtFinalFix = pDTdest
            End If

            For iCol As Integer = 0 To dtFinalFix.Columns.Count() - 1
                champDTname = dtFinalFix.Columns(iCol).ColumnName
                Try
                    If pDTsource.Columns.Contains(champDTname) Then
                        collChampDT.Add(champDTname)
                    End If
                Catch ex As Exception
                End Try
            Next


            'constuction de la base d'un insert : insert into table (mes champs) values (
            StrBuiltSql = New System.Text.StringBuilder
            ' In INSERT OR IGNORE mode the INSERT leaves an existing row alone, and the UPDATE
            ' added after it carries the new values, so running both acts as an upsert.
            If pUseINSERTorIGNOREthenUPDATE Then
                StrBuiltSql.Append("INSERT OR IGNORE INTO " & NameSeparatorStart)
            Else
                StrBuiltSql.Append("INSERT INTO " & NameSeparatorStart)
            End If
            StrBuiltSql.Append(newTableName)
            StrBuiltSql.Append(NameSeparatorEnd & " (")
            For iField As Integer = 0 To collChampDT.Count - 1
                StrBuiltSql.Append(NameSeparatorStart)
                StrBuiltSql.Append(collChampDT(iField))
                StrBuiltSql.Append(NameSeparatorEnd & ", ")
            Next
            strInsertInto = StrBuiltSql.ToString
            strInsertInto = Left(strInsertInto, strInsertInto.Length - 2)
            strInsertInto &= ") VALUES ("

            'Quel mode?
            If bDeleteBeforeByRow OrElse pUseINSERTorIGNOREthenUPDATE Then

                'building Sql delete WHERE
                strDeleteWhere = "DELETE FROM " & NameSeparatorStart & newTableName & NameSeparatorEnd & " WHERE 1=1 "
                strUpdateQuery = "UPDATE " & NameSeparatorStart & newTableName & NameSeparatorEnd & " SET "

                'on splite cette collection pour pouvoir gérer les noms de champs composés
                strKeyFields = pKeyFieldForDeleteByRowOrUpdate.Split(",")
                strKeysWhereValueDelimiter = pKeyFieldForDeleteByRowOrUpdate.Split(",")
                strKeyFieldsBasic = pKeyFieldForDeleteByRowOrUpdate.Split(",")
                strKeysWhereTriggerValue = pKeyFieldForDeleteByRowOrUpdate.Split(",")
                strDeleteWhereFields = pKeyFieldForDeleteByRowOrUpdate.Split(",")
                strUpdateWhereFields = pKeyFieldForDeleteByRowOrUpdate.Split(",")

                For iField As Integer = 0 To strKeyFields.Length - 1
                    strKeyField = strKeyFields(iField).Trim

                    'contitution de la clause WHERE de l'index de la table de destination de la copie
                    strDeleteWhereFields(iField) = strKeyField
                    strUpdateWhereFields(iField) = strKeyField
                    strKeyFields(iField) = " AND " & NameSeparatorStart & strKeyField & NameSeparatorEnd & "="
                    strKeyFieldsBasic(iField) = " AND " & NameSeparatorStart & strKeyField & NameSeparatorEnd & "="

                    'quand pas de valeur de clé sql typé numérique et pas de ' entre les valeurs de ref
                    Select Case System.Type.GetTypeCode(dtFinalFix.Columns(strKeyField).DataType)
                        Case System.TypeCode.DateTime, System.TypeCode.String, System.TypeCode.Char
                            'caractère délimiteur de valeur string SQL '
                            strKeyFields(iField) &= "'"
                            strKeysWhereValueDelimiter(iField) = "'"
                            strKeyFieldsBasic(iField) &= "'"
                            strKeysWhereTriggerValue(iField) = "'"
                        Case Else
                            strKeysWhereValueDelimiter(iField) = " /*" & dtFinalFix.Columns(strKeyField).DataType.ToString & "*/ "
                            strKeysWhereTriggerValue(iField) = " /*" & dtFinalFix.Columns(strKeyField).DataType.ToString & "*/ "
                    End Select

                Next
            End If


            colDT = pDTsource.Rows
            Dim NRow As Integer = colDT.Count

            'error init
            LastErrorString = ""

            'construction requêtes pour chaque enregistrement
            For iRow As Integer = 0 To NRow - 1

                'si les ligne doivent être effacées avant d'être insérées
                If bDeleteBeforeByRow Then
                    ' Keyed deletes are skipped in INSERT OR IGNORE mode, where the UPDATE handles
                    ' existing rows.
                    If Not pUseINSERTorIGNOREthenUPDATE Then 'en INSERT OR IGNORE il n'y a pas de doublons , donc pas de suppression possible
                        If Not String.IsNullOrEmpty(pKeyFieldForDeleteByRowOrUpdate) Then
                            strLastQuery = strDeleteWhere

                            For iDelete As Integer = 0 To strKeyFields.Length - 1
                                strLastQuery = strLastQuery & strKeyFields(iDelete) & Objets.StrClean(colDT.Item(iRow).Item(strDeleteWhereFields(iDelete)).ToString, False) & strKeysWhereValueDelimiter(iDelete)
                            Next iDelete

                            StrSQLfinal.Add(strLastQuery)

                        End If 'If pKeyFieldForDeleteByRowOrUpdate <> ""
                    End If 'If pUseINSERTorIGNOREthenUPDATE=false
                End If 'If bDeleteBeforeByRow = True

                'boucle de préparation des données du tableau source à inserer dans la tableDestination
                StrBuiltSql = New System.Text.StringBuilder
                For iColField As Integer = 0 To collChampDT.Count - 1
                    'on recupére le nom du champ valide
                    strFieldName = collChampDT(iColField)

                    'type de champ
                    Select Case System.Type.GetTypeCode(dtFinalFix.Columns(strFieldName).DataType)

                        'suivant le type de la cellule on ajoute à la requete les champs avec ou sans apostrophes
                        Case System.TypeCode.DateTime
                            ' Dates go through Objets.Date2SQL and are quoted. An empty result or
                            ' a failed conversion is written as NULL.
                            Try

                                Dim newDate As String = Objets.Date2SQL(CDate(colDT.Item(iRow).Item(strFieldName)), False, False)

                                If Not String.IsNullOrEmpty(newDate) Then
                                    StrBuiltSql.Append(StrValueDelimiter)
                                    StrBuiltSql.Append(newDate)
                                    StrBuiltSql.Append(StrValueDelimiter)
                                    StrBuiltSql.Append(",")
                                Else
                                    StrBuiltSql.Append("NULL")
                                    StrBuiltSql.Append(",")
                                End If
                            Catch ex As Exception
                                StrBuiltSql.Append("NULL")
                                StrBuiltSql.Append(",")
                            End Try

                        Case System.TypeCode.Char, System.TypeCode.String
                            'champ valeure texte clean
                            StrBuiltSql.Append(StrValueDelimiter)
                            Try
                                ' Text is quoted after passing through Objets.StrClean. If reading
                                ' the cell fails, an empty quoted string is written.
                                StrBuiltSql.Append(Objets.StrClean(colDT.Item(iRow).Item(strFieldName).ToString, False))

                                StrBuiltSql.Append(StrValueDelimiter & ",")
                            Catch ex As Exception
                                StrBuiltSql.Append(StrValueDelimiter & ",")
                            End Try

                        Case Else

                            'champ valeure numérique
                            Try
                                ' Every other type is written unquoted after passing through
                                ' Objets.ValClean.
                                StrBuiltSql.Append(Objets.ValClean(colDT.Item(iRow).Item(strFieldName).ToString, False, True, True))
                                StrBuiltSql.Append(",")
                            Catch ex As Exception
                                StrBuiltSql.Append(",")
                            End Try
                    End Select
                Next iColField

                strInsertValues = StrBuiltSql.ToString
                strInsertValues = Left(strInsertValues, strInsertValues.Length - 1)
                strInsertValues &= ") ;"

                strLastQuery = strInsertInto & strInsertValues
                StrSQLfinal.Add(strLastQuery)

                ' The UPDATE for the same row sets every emitted column, keys included. Its WHERE
                ' uses the key values with the same delimiters as the deletes.
                If pUseINSERTorIGNOREthenUPDATE Then

                    'constuction de la base d'update : update table set champ=val  
                    StrBuiltSql = New System.Text.StringBuilder
                    For iColField As Integer = 0 To collChampDT.Count - 1
                        'on recupére le nom du champ valide
                        strFieldName = collChampDT(iColField)
                        StrBuiltSql.Append(NameSeparatorStart)
                        StrBuiltSql.Append(collChampDT(iColField))
                        StrBuiltSql.Append(NameSeparatorEnd & " = ")

                        'type de champ
                        Select Case System.Type.GetTypeCode(dtFinalFix.Columns(strFieldName).DataType)

                            'suivant le type de la cellule on ajoute à la requete les champs avec ou sans apostrophes
                            Case System.TypeCode.DateTime
                                Try

                                    ' Here a date is written from the cell's ToString through
                                    ' StrClean, not through Date2SQL as in the INSERT, so its text
                                    ' follows the current culture's date format.
                                    Dim newDate As String = Objets.StrClean(colDT.Item(iRow).Item(strFieldName).ToString, False)

                                    If Not String.IsNullOrEmpty(newDate) Then
                                        StrBuiltSql.Append(StrValueDelimiter)
                                        StrBuiltSql.Append(newDate)
                                        StrBuiltSql.Append(StrValueDelimiter)
                                        StrBuiltSql.Append(",")
                                    Else
                                        StrBuiltSql.Append("NULL")
                                        StrBuiltSql.Append(",")
                                    End If
                                Catch ex As Exception
                                    StrBuiltSql.Append("NULL")
                                    StrBuiltSql.Append(",")
                                End Try

                            Case System.TypeCode.Char, System.TypeCode.String
                                'champ valeure texte clean
                                StrBuiltSql.Append(StrValueDelimiter)
                                Try
                                    StrBuiltSql.Append(Objets.StrClean(colDT.Item(iRow).Item(strFieldName).ToString, False))

                                    StrBuiltSql.Append(StrValueDelimiter & ",")
                                Catch ex As Exception
                                    StrBuiltSql.Append(StrValueDelimiter & ",")
                                End Try

                            Case Else

                                'champ valeure numérique
                                Try
                                    StrBuiltSql.Append(Objets.ValClean(colDT.Item(iRow).Item(strFieldName).ToString, False, True, True))
                                    StrBuiltSql.Append(",")
                                Catch ex As Exception
                                    StrBuiltSql.Append(",")
                                End Try
                        End Select
                    Next


                    'trigger inverse de l'insert
                    strUpdateRowQuery = strUpdateQuery & StrBuiltSql.ToString
                    strUpdateRowQuery = strUpdateRowQuery.Substring(0, strUpdateRowQuery.Length - 1)
                    strUpdateRowQuery = strUpdateRowQuery & " WHERE 1=1 "

                    For iDelete As Integer = 0 To strKeyFieldsBasic.Length - 1
                        strUpdateRowQuery = strUpdateRowQuery & strKeyFieldsBasic(iDelete) & Objets.StrClean(colDT.Item(iRow).Item(strUpdateWhereFields(iDelete)).ToString, False) & strKeysWhereTriggerValue(iDelete)
                    Next iDelete

                    StrSQLfinal.Add(strUpdateRowQuery)

                End If


            Next iRow

            ' The shared LastErrorString, cleared before the loop, is checked once more before
            ' returning.
            If Not String.IsNullOrEmpty(LastErrorString) Then
                Throw New Exception(LastErrorString & vbCrLf & "LastInsert : " & strLastQuery)
            End If

            Return StrSQLfinal

        Catch ex As Exception
            Throw New Exception(ex.Message & vbCrLf & "LastInsert : " & strLastQuery, ex)
        End Try


    End Function

    Public Shared Function RecordSetToDataTable(ByRef pTB As ADODB.Recordset, Optional pTableName As String = "") As System.Data.DataTable

        ' OleDbDataAdapter.Fill accepts an ADO Recordset and loads its rows into DT, with column
        ' names and types taken from the recordset's fields. When pTB is not a COM object, Fill is
        ' called late-bound on the object itself instead.
        Dim OleDbAdapter As New System.Data.OleDb.OleDbDataAdapter
        Dim DT As New System.Data.DataTable

        If pTableName <> "" Then
            DT.TableName = pTableName
        End If

        If System.Runtime.InteropServices.Marshal.IsComObject(pTB) Then OleDbAdapter.Fill(DT, pTB) Else CObj(pTB).Fill(DT) ' hors COM, le Recordset se lit lui-même dans la table

        Return DT

    End Function

    ''' <summary>
    ''' Retourn un data table à partir d'une requete SQL collecté par ADO
    ''' </summary>
    ''' <param name="pReqSql"></param>
    ''' <param name="pADOCn"></param>
    ''' <param name="pTableName"></param>
    ''' <returns></returns>
    Public Shared Function QueryToDataTable(pReqSql As String, pADOCn As ADODB.Connection, Optional pTableName As String = "") As System.Data.DataTable

        ' Runs the SQL on pADOCn and returns its rows as a DataTable, named pTableName when one is
        ' given.
        Dim retour As New ADODB.Recordset
        retour.Open(pReqSql, pADOCn)


        Return ADOTools.RecordSetToDataTable(retour, pTableName)

    End Function

    Public Shared Function QueryToDataTableTimeout(pReqSql As String, pADOCn As ADODB.Connection, pTimeout As Integer, Optional pTableName As String = "") As System.Data.DataTable

        Dim retour As New ADODB.Recordset
        ' The timeout applies to the whole connection while the query opens; the previous value is
        ' put back afterwards.
        Dim AncienTimeout As Integer = pADOCn.CommandTimeout
        pADOCn.CommandTimeout = pTimeout

        retour.Open(pReqSql, pADOCn)

        pADOCn.CommandTimeout = AncienTimeout


        Return ADOTools.RecordSetToDataTable(retour, pTableName)

    End Function


    Public Shared Function QueryToDataTable(pADOCn As ADODB.Connection, pReqSql As String, Optional pTableName As String = "") As System.Data.DataTable
        ' Same as QueryToDataTable with the arguments in connection-first order, which is the form
        ' used inside this class.
        Return QueryToDataTable(pReqSql, pADOCn, pTableName)
    End Function


#End Region

#Region "Stored procedure"
    ''' <summary>
    ''' Calls a stored procedure with positional values and returns one named column from the first
    ''' row it selects, or "" when it selects no rows. Parameters.Refresh asks the provider for the
    ''' parameter list. The values then fill positions 1 onward in array order, leaving position 0,
    ''' which the refresh fills with the return value where the provider reports one.
    ''' </summary>
    Public Shared Function ExecuteProcedureWithReturnValue(ByRef pADOcn As ADODB.Connection, pProcedureName As String, pParameters() As Object, pColumnNameReturn As String) As Object

        Dim objRequete As New ADODB.Command
        Dim objRSRetour As ADODB.Recordset
        Dim param As Object
        Dim indexParam As Integer = 1

        objRequete.CommandText = pProcedureName
        objRequete.CommandType = CommandTypeEnum.adCmdStoredProc
        objRequete.ActiveConnection = pADOcn
        'Tips :
        'La ligne suivante est impérative pour connaitre le moment ou l'on définit la constitution du Where
        'Sinon le .refresh ne semble pas instancier les valeurs des paramètres, il met automatiquement des valeurs bidon
        objRequete.Parameters.Refresh()

        For Each param In pParameters
            objRequete.Parameters(indexParam).Value = param
            indexParam = indexParam + 1
        Next

        objRSRetour = objRequete.Execute

        If objRSRetour.EOF Then
            ExecuteProcedureWithReturnValue = ""
        Else
            ExecuteProcedureWithReturnValue = objRSRetour.Fields(pColumnNameReturn).Value
        End If

    End Function


    ''' <summary>
    ''' Writes the query result to a semicolon-separated file and returns its path; an empty result
    ''' throws instead of writing an empty file. The target folder is created when missing, and the
    ''' encoding defaults to Encoding.Default. Example: base name "export" with no pFileName gives
    ''' "C:\Temp\export_" plus a yyyyMMddHHmm stamp plus ".csv". pFileName "out" gives
    ''' "C:\Temp\out.csv".
    ''' </summary>
    Public Shared Function ReqToCSV(pADOCn As ADODB.Connection, pReqSQL As String, Optional pBaseFileName As String = "", Optional pSavePath As String = "C:\Temp", Optional pFileName As String = "", Optional pEncoding As System.Text.Encoding = Nothing, Optional pIncludeHeader As Boolean = True, Optional pStringContainer As Boolean = True) As String

        Dim DT As System.Data.DataTable = QueryToDataTable(pReqSQL, pADOCn)

        If DT.Rows.Count = 0 Then
            Throw New Exception("Pas de résultat!")
        End If

        'verif path
        If Not System.IO.Directory.Exists(pSavePath) Then
            System.IO.Directory.CreateDirectory(pSavePath)
        End If

        Dim strFichierPath As String = ""

        If pFileName = "" Then
            'Verif / création du nom du fichier
            strFichierPath = pSavePath & "\" & pBaseFileName & "_" & Now.ToString("yyyyMMddHHmm") & ".csv"
        Else
            strFichierPath = pFileName
            ' Any dot counts as an extension, so "v1.2" gets no ".csv". A name containing a slash
            ' or backslash is used as a full path.
            If Not strFichierPath.Contains(".") Then
                strFichierPath = strFichierPath & ".csv"
            End If
            If Not strFichierPath.Contains("\") AndAlso Not strFichierPath.Contains("/") Then
                strFichierPath = pSavePath & "\" & strFichierPath
            End If

        End If

        Dim newEncoding As System.Text.Encoding = System.Text.Encoding.Default
        If Not pEncoding Is Nothing Then
            newEncoding = pEncoding
        End If

        Using strW As New System.IO.StreamWriter(strFichierPath, False, newEncoding)
            Objets.WriteDataTableInFile(DT, strW, ";", pIncludeHeader, pStringContainer)
        End Using

        Return strFichierPath

    End Function


    ''' <summary>
    ''' Writes the first column of the first row as raw bytes to the file, overwriting any existing
    ''' file. A client-side static cursor is used so RecordCount is known, and with no rows no file
    ''' is written.
    ''' </summary>
    Public Shared Sub SqlBlob2File(pCnx As ADODB.Connection, pSQLRequest As String, pFileFullPath As String)
        'déstructure un blob contenu en base de données et l'écrit sur file
        Dim Stmt As New ADODB.Stream

        Stmt.Type = ADODB.StreamTypeEnum.adTypeBinary
        Stmt.Open(, ConnectModeEnum.adModeUnknown)

        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rs.Open(pSQLRequest, pCnx, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        If rs.RecordCount > 0 Then
            Stmt.Write(rs.Fields(0).Value)
            Stmt.SaveToFile(pFileFullPath, SaveOptionsEnum.adSaveCreateOverWrite)
        End If

        Stmt.Close()
        rs.Close()

        Stmt = Nothing
        rs = Nothing

    End Sub

#End Region

#Region "Scripting"

    ''' <summary>
    ''' Splits a script into batches on lines that read GO once trimmed, in any case, and executes
    ''' the batches in order. Example: the lines "CREATE ...", "go", "SELECT 1" run as two batches.
    ''' A line such as "GO 5" is not a separator. With pIgnoreErreurs a failing batch is skipped and
    ''' the rest still runs; otherwise the first failure propagates.
    ''' </summary>
    Public Shared Sub SqlExecuteScript(pCnx As ADODB.Connection, pFichierScript As String, Optional pIgnoreErreurs As Boolean = False)
        'Permet d'exécuter un script sans se soucier des instructions GO.

        Dim streamScript As System.IO.StreamReader = Nothing
        Dim sBatchScriptSql As System.Text.StringBuilder = Nothing
        Dim strLigneCourante As String = ""

        streamScript = New System.IO.StreamReader(pFichierScript)
        strLigneCourante = streamScript.ReadLine

        Do While Not (strLigneCourante Is Nothing)

            sBatchScriptSql = New System.Text.StringBuilder

            Do While Not (strLigneCourante Is Nothing) AndAlso strLigneCourante.Trim.ToUpper <> "GO"

                'on ajoute la ligne courante
                sBatchScriptSql.Append(vbCrLf & strLigneCourante)

                'on lit la ligne suivante
                strLigneCourante = streamScript.ReadLine

            Loop

            Try
                'on exécute le batch
                pCnx.Execute(sBatchScriptSql.ToString)
            Catch ex As Exception
                If Not pIgnoreErreurs Then
                    Throw
                End If
            End Try

            'rem: pas obligé de testé si le <> GO car on le vérifie à la sortie de la boucle
            If Not (strLigneCourante Is Nothing) Then
                ' Consumes the GO line itself, so it is never sent to the server.
                strLigneCourante = streamScript.ReadLine
            End If

        Loop

        If Not streamScript Is Nothing Then
            streamScript.Close()
        End If

    End Sub

#End Region

#Region "Controls"


    ''' <summary>
    ''' Adds the name of every member of en_DataServerTypes, in ascending value order.
    ''' Str2ServerType turns these names back into values.
    ''' </summary>
    Public Shared Sub CBLoadServerType(pComboBox As ComboBox)

        For Each typeServer As ADOTools.en_DataServerTypes In System.Enum.GetValues(GetType(ADOTools.en_DataServerTypes))
            pComboBox.Items.Add(typeServer.ToString)
        Next

    End Sub

    ''' <summary>
    ''' Fills a combo box from a query, using the first column only, or a Duplet built from the
    ''' first two columns when pUseDuplet is set. With pTryKeepVal, the previous text is restored
    ''' when that string is among the new items.
    ''' </summary>
    Public Shared Sub CBLoadFromQuery(pComboBox As ComboBox, pADOcn As ADODB.Connection, pReqSql As String, Optional pTryKeepVal As Boolean = False, Optional pDoNotClear As Boolean = False, Optional ByVal pUseDuplet As Boolean = False)

        Dim rs As New ADODB.Recordset
        Dim ancValue As String = pComboBox.Text

        If Not pDoNotClear Then pComboBox.Items.Clear()
        rs.Open(pReqSql, pADOcn)

        Do While Not rs.EOF
            If pUseDuplet Then
                pComboBox.Items.Add(New Duplet(Objets.GetStr(rs.Fields(0).Value, False), Objets.GetStr(rs.Fields(1).Value, False), Duplet.enTypeString.Value))
            Else
                pComboBox.Items.Add(Objets.GetStr(rs.Fields(0).Value, False))
            End If
            rs.MoveNext()
        Loop

        rs.Close()
        If System.Runtime.InteropServices.Marshal.IsComObject(rs) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(rs)

        If pTryKeepVal AndAlso pComboBox.Items.Contains(ancValue) Then
            pComboBox.Text = ancValue
        End If

    End Sub

    Public Shared Function Str2ServerType(pStr As String) As ADOTools.en_DataServerTypes
        ' Accepts a member name (case-sensitive) or a numeric string. Example: "MSSQL2012" gives 7
        ' and "HANADB" gives 9, while an unknown name throws.
        Return CInt([Enum].Parse(GetType(ADOTools.en_DataServerTypes), pStr))
    End Function

#End Region

#Region "Debug"

    Public Shared Sub ShowSQLResult(pADOcn As ADODB.Connection, pSQLRequest As String, Optional pHeaderText As String = "Résultat de requête", Optional pAutoResize As Boolean = False, Optional pFrmParent As System.Windows.Forms.Form = Nothing, Optional pModale As Boolean = True)

        ' Shows the query result in frmADOSQLResult, as a modal dialog by default or as a modeless
        ' window.
        Dim frm As New frmADOSQLResult(pADOcn, pSQLRequest, pHeaderText, pAutoResize, pFrmParent)

        If pModale Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Builds a LIKE clause that treats '_' and '[' literally: '_' gets the escape character in
    ''' front of it, and '[' becomes '[[]'. Example: "a_b[c" becomes "a\_b[[]c", which then passes
    ''' through Objets.StrClean and is followed by ESCAPE '\'. Only these two characters are
    ''' rewritten, so '%' stays a wildcard.
    ''' </summary>
    Public Shared Function BuildLikeEscapeOperator(pPattern As String, Optional pEscapeChar As String = "\", Optional pWithEscape As Boolean = True) As String

        Dim CharReplacementPairs As New Generic.Dictionary(Of String, String)
        CharReplacementPairs.Add("_", pEscapeChar & "_") 'chaine à remplacer => chaine de remplacement
        CharReplacementPairs.Add("[", "[[]") 'chaine à remplacer => chaine de remplacement

        Dim newPattern As New System.Text.StringBuilder(pPattern)

        For Each ckey In CharReplacementPairs.Keys
            newPattern = newPattern.Replace(ckey, CharReplacementPairs.Item(ckey))
        Next

        BuildLikeEscapeOperator = "LIKE '" & Objets.StrClean(newPattern.ToString, False) & "'"

        If pWithEscape Then
            BuildLikeEscapeOperator = BuildLikeEscapeOperator & " ESCAPE '" & pEscapeChar & "'"
        End If

    End Function

    ''' <summary>
    ''' Wraps a name in the given delimiters and doubles any closing delimiter inside it, which is
    ''' how quoted identifiers are escaped. Example: "a]b" with [ and ] gives "[a]]b]", and x"y with
    ''' double quotes gives "x""y". A Nothing name yields just the two delimiters, and an empty
    ''' closing delimiter skips the doubling.
    ''' </summary>
    Private Shared Function QuoteName(pName As String, pOpen As String, pClose As String) As String
        If String.IsNullOrEmpty(pClose) Then Return pOpen & pName & pClose
        Return pOpen & If(pName, "").Replace(pClose, pClose & pClose) & pClose
    End Function


End Class
