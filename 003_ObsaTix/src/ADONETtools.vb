' Shared helpers for running SQL through ADO.NET against SQL Server, OLE DB and ODBC connections,
' plus a shared registry of named ODBC commands. Connection strings are built from server and
' login parameters and passed to CreateADONETCnx, which returns an already opened connection; the
' query helpers then take that connection and execute a command, fetch one value, fill a DataTable
' or test for rows. Catalog probes pick a query per server type, and CopyTable reads a source
' table, rebuilds or empties the destination and replays each row as a literal INSERT. CopyTable
' and the background executor publish failures through the shared LastError fields, so every
' caller in the process reads the same last error.
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports System.IO
Imports System.Text

Public Class ADONETTools

    ''' <summary>
    ''' Detailed server kinds, including one member per SQL Server release; SimplifiedServerType
    ''' folds them into en_DataServerTypesSimple, and GetConnectionStringFromParameters picks an
    ''' ODBC driver template from them.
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
    ''' <summary>
    ''' Each member keeps the same numeric value as its counterpart in en_DataServerTypes (MSSQL=1,
    ''' HANADB=9, MySQL=3306), so a value casts between the two enums for these three kinds.
    ''' </summary>
    Public Enum en_DataServerTypesSimple
        MSSQL = 1
        HANADB = 9
        MySQL = 3306
    End Enum
    Public Enum enumModes
        ModeCompatible = 0
        ModeAccess = 1
        ModeSQLServer = 2
    End Enum

    ''' <summary>
    ''' Named ODBC command kept in a process-wide dictionary; the private constructor means
    ''' instances only come from Add, and later code fetches them again by name through
    ''' PreparedStatement.
    ''' </summary>
    Public Class Statement

        Private _Command As OdbcCommand
        ''' <summary>
        ''' Shared across all threads and all connections, keyed by statement name with the
        ''' dictionary's default case-sensitive comparison.
        ''' </summary>
        Private Shared _PreparedStatement As New Dictionary(Of String, Statement)
        ''' <summary>
        ''' Returns Nothing instead of throwing when the name was never added or has been removed.
        ''' </summary>
        Public Shared ReadOnly Property PreparedStatement(ByVal pStatementName As String) As Statement
            Get
                If _PreparedStatement.ContainsKey(pStatementName) Then Return _PreparedStatement(pStatementName)
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Unknown names are ignored, so calling remove twice is harmless.
        ''' </summary>
        Public Shared Sub remove(ByVal pStatementName As String)
            If Exists(pStatementName) Then
                _PreparedStatement.Remove(pStatementName)
            End If
        End Sub

        Public Shared Function Exists(pStatementName As String) As Boolean
            Return _PreparedStatement.ContainsKey(pStatementName)
        End Function


        Private Sub New()

        End Sub


        Public ReadOnly Property Command As OdbcCommand
            Get
                Return _Command
            End Get
        End Property
        ''' <summary>
        ''' Parameter names that PrepareImediate resets to DBNull before preparing; filled from the
        ''' pParams collection given to Add.
        ''' </summary>
        Private params As New Collection
        ''' <summary>
        ''' Throws if the name is already registered, so callers check Exists or call remove first.
        ''' The command is bound to the given connection but nothing is opened or prepared here; the
        ''' timeout is in seconds and defaults to 60.
        ''' </summary>
        Public Shared Function Add(ByVal pStatementName As String, ByVal pReqSQL As String, ByRef pADONETCN As OdbcConnection, Optional ByVal pParams As Collection = Nothing, Optional ByVal ptimeOut As Integer = 60) As Statement
            If _PreparedStatement.ContainsKey(pStatementName) Then Throw New Exception("Statement already exists : " & pStatementName)
            Dim ns As New Statement
            ns._Command = New OdbcCommand
            ns._Command.CommandText = pReqSQL
            ns._Command.Connection = pADONETCN
            ns._Command.CommandTimeout = ptimeOut
            If Not pParams Is Nothing Then
                CopyCol(pParams, ns.params)
            End If
            _PreparedStatement.Add(pStatementName, ns)

            Return ns
        End Function

        ''' <summary>
        ''' Returns at once; the preparation runs on a background thread that won't keep the process
        ''' alive. Callers poll PrepareComplete, which stays False if preparation failed, in which
        ''' case lastErrorString holds the message and stack trace.
        ''' </summary>
        Public Sub Prepare()
            Dim th As New Threading.Thread(AddressOf PrepareImediate)
            th.IsBackground = True
            th.Start()


        End Sub
        Private _PrepareComplete As Boolean = False
        Public ReadOnly Property PrepareComplete As Boolean
            Get
                Return _PrepareComplete
            End Get
        End Property
        Public lastErrorString As String
        ''' <summary>
        ''' Every name in params has to be a parameter already on the command, normally added
        ''' through SetParams; a missing one makes the indexer throw, and the catch records the
        ''' error and returns False without setting PrepareComplete.
        ''' </summary>
        Public Function PrepareImediate() As Boolean
            Try
                For Each p In params
                    _Command.Parameters.Item(p).Value = System.DBNull.Value
                Next
                _Command.Prepare()
                _PrepareComplete = True
                Return True
            Catch ex As Exception
                lastErrorString = ex.Message & vbNewLine & ex.StackTrace
                Return False
            End Try
        End Function
        ''' <summary>
        ''' The parameter is created only on its first use, with an OdbcType picked from the first
        ''' value: Date becomes DateTime, String becomes NVarChar sized by pForceParamSize (255 by
        ''' default), anything else Double. Later calls with the same name only replace the value,
        ''' so the type chosen the first time sticks.
        ''' </summary>
        Public Sub SetParams(ByVal pParamName As String, ByVal pParamValue As Object, Optional ByVal pForceParamType As OdbcType = Nothing, Optional ByVal pForceParamSize As Integer = 255)
            If Not _Command.Parameters.Contains(pParamName) Then
                If pForceParamType = Nothing Then
                    If TypeOf pParamValue Is Date Then
                        _Command.Parameters.Add(pParamName, OdbcType.DateTime)
                    ElseIf TypeOf pParamValue Is String Then
                        _Command.Parameters.Add(pParamName, OdbcType.NVarChar, pForceParamSize)
                    Else
                        _Command.Parameters.Add(pParamName, OdbcType.Double)

                    End If
                Else
                    _Command.Parameters.Add(pParamName, pForceParamType, pForceParamSize)
                End If

            End If
            If pParamValue = Nothing Then
                _Command.Parameters(pParamName).Value = System.DBNull.Value
            Else
                _Command.Parameters(pParamName).Value = pParamValue
            End If
        End Sub
        ''' <summary>
        ''' A new recordset is opened on the shared command each time, so it sees whatever parameter
        ''' values SetParams last set.
        ''' </summary>
        Public Function ExecuteQuery() As ADONET_ODBCRecordset
            Dim tb As New ADONET_ODBCRecordset
            tb.Open(_Command)
            Return tb
        End Function
        Public Function QueryToDataTable(Optional ByVal pDataTableName As String = "") As DataTable
            Dim tb As New DataTable
            If pDataTableName <> "" Then
                tb.TableName = pDataTableName
            End If
            ' The adapter opens the connection itself when it is closed and closes it again after
            ' Fill; a connection that is already open stays open.
            Dim da As New OdbcDataAdapter(_Command)
            da.Fill(tb)
            Return tb
        End Function
        Public Sub ExecuteNonQuery()
            _Command.ExecuteNonQuery()
        End Sub


    End Class

    ''' <summary>
    ''' Shared mode value that defaults to the compatible mode.
    ''' </summary>
    Public Shared OptimizationMode As enumModes = enumModes.ModeCompatible

    ''' <summary>
    ''' Last error recorded by CopyTable or the background executor; shared by all callers and
    ''' overwritten by the next failure.
    ''' </summary>
    Public Shared LastErrorNum As Integer
    Public Shared LastErrorString As String
    Public Shared LastErrorSource As String

    ''' <summary>
    ''' One failed statement collected by CopyTable: error number, description, source and, in
    ''' Requete, the SQL text last built for an INSERT.
    ''' </summary>
    Structure sErreurCopie
        Dim ErrNumber As Integer
        Dim ErrDescription As String
        Dim ErrSource As String
        Dim Requete As String
    End Structure

    ''' <summary>
    ''' Folds release-specific SQL Server values into MSSQL, e.g. MSSQL2016 (10) gives
    ''' en_DataServerTypesSimple.MSSQL (1); HANADB and MySQL map to themselves, and any other value,
    ''' ACCESS included, throws.
    ''' </summary>
    Public Shared Function SimplifiedServerType(ByVal pServerType As en_DataServerTypes) As en_DataServerTypesSimple
        Select Case pServerType

            Case en_DataServerTypes.MSSQL,
            en_DataServerTypes.MSSQL2005, en_DataServerTypes.MSSQL2008, en_DataServerTypes.MSSQL2012,
                 en_DataServerTypes.MSSQL2014, en_DataServerTypes.MSSQL2016, en_DataServerTypes.MSSQL2017, en_DataServerTypes.MSSQL2019
                Return en_DataServerTypesSimple.MSSQL

            Case en_DataServerTypes.HANADB
                Return en_DataServerTypesSimple.HANADB

            Case en_DataServerTypes.MySQL
                Return en_DataServerTypesSimple.MySQL

            Case Else
                Throw New Exception("ADOTools.SimplifiedServerType : Le type de serveur '" & pServerType.ToString & "' n'est pas géré.")
        End Select
    End Function

    ''' <summary>
    ''' Only SqlConnection and OdbcConnection types are handled; any other type throws. For
    ''' SqlClient, Windows auth with server "srv" and database "Sales" gives "Integrated
    ''' Security=SSPI;Data Source=srv;Initial Catalog=Sales", and a Nothing pDB leaves the Initial
    ''' Catalog part out.
    ''' </summary>
    Public Shared Function GetConnectionStringFromParameters(ByVal pCnxType As Type, ByVal pServer As String, ByVal pLogin As String, ByVal pPassword As String, ByVal pAuthWin As Boolean, Optional ByVal pDB As String = Nothing, Optional ByVal pServerType As en_DataServerTypes = en_DataServerTypes.MSSQL2012) As String
        Dim CnxStr As String = ""
        Dim CnxStrDB As String = ""

        Select Case pCnxType.FullName
            Case GetType(Data.SqlClient.SqlConnection).FullName
                If pAuthWin = True Then
                    CnxStr = "Integrated Security=SSPI;Data Source=" & pServer
                    CnxStrDB = "Initial Catalog=" & pDB
                Else
                    CnxStr = "Data Source=" & pServer & ";User ID=" & pLogin & ";Password=" & pPassword
                    CnxStrDB = "Initial Catalog=" & pDB
                End If
                If Not pDB Is Nothing Then CnxStr &= ";" & CnxStrDB
                Return CnxStr

            ' For ODBC the chosen driver template carries $[SERVER], $[DB], $[Login] and
            ' $[Password] placeholders, which are filled in after the Select.
            Case GetType(Data.Odbc.OdbcConnection).FullName
                Dim sServer As String = pServer
                Dim sDB As String = pDB
                ' A server written as tenant@host with port 30013 is split and forced to HANA:
                ' "TEN@hanahost:30013" becomes "hanahost:30013;DATABASENAME=TEN", whatever
                ' pServerType said.
                If sServer.Contains(":30013") AndAlso sServer.Contains("@") Then
                    sServer = sServer.Substring(sServer.IndexOf("@") + 1) & ";DATABASENAME=" & sServer.Substring(0, sServer.IndexOf("@"))
                    pServerType = en_DataServerTypes.HANADB
                End If
                ' Only the release-specific SQL Server values and HANADB are accepted here; plain
                ' MSSQL, MySQL and ACCESS fall to Case Else and throw.
                Select Case pServerType
                    Case en_DataServerTypes.MSSQL2005
                        CnxStr = "Driver={SQL Server};Server=$[SERVER];Database=$[DB];"
                        If pAuthWin Then CnxStr &= "Trusted_Connection=Yes;" Else CnxStr &= "Uid=$[Login];Pwd=$[Password];"
                        ' MARS lets more than one reader stay open on the same connection, which
                        ' callers such as CopyTable rely on when they run other statements while a
                        ' source reader is still open.
                        CnxStr &= "MARS_Connection=YES;MultipleActiveResultSets=True;"

                    Case en_DataServerTypes.MSSQL2008
                        CnxStr = "Driver={SQL Server Native Client 10.0};Server=$[SERVER];Database=$[DB];"
                        If pAuthWin Then CnxStr &= "Trusted_Connection=Yes;" Else CnxStr &= "Uid=$[Login];Pwd=$[Password];"
                        CnxStr &= "MARS_Connection=YES;MultipleActiveResultSets=True;"

                    Case en_DataServerTypes.MSSQL2012, en_DataServerTypes.MSSQL2014, en_DataServerTypes.MSSQL2016, en_DataServerTypes.MSSQL2017, en_DataServerTypes.MSSQL2019
                        CnxStr = "Driver={SQL Server Native Client 11.0};Server=$[SERVER];Database=$[DB];"
                        If pAuthWin Then CnxStr &= "Trusted_Connection=Yes;" Else CnxStr &= "Uid=$[Login];Pwd=$[Password];"
                        CnxStr &= "MARS_Connection=YES;MultipleActiveResultSets=True;"

                    ' The driver name depends on the bitness of the running process, because the
                    ' 32-bit and 64-bit HANA drivers are registered under different names.
                    Case en_DataServerTypes.HANADB
                        If Objets.Is64BitProcess Then
                            CnxStr = "DRIVER={HDBODBC};UID=$[Login];PWD=$[Password];SERVERNODE=$[SERVER]"
                        Else
                            CnxStr = "DRIVER={HDBODBC32};UID=$[Login];PWD=$[Password];SERVERNODE=$[SERVER]"
                        End If
                        ' Only HANA gets a separate database clause; the SQL Server templates
                        ' already hold Database=$[DB] in the main string.
                        CnxStrDB = "DATABASE=$[DB]"

                    Case Else
                        Throw New Exception("ADOTools.GetConnectionStringFromParameters : Le type de serveur '" & pServerType.ToString & "'n'est pas géré.")
                End Select

                CnxStr = CnxStr.Replace("$[SERVER]", sServer)
                ' With a database name, ";" plus CnxStrDB is appended before $[DB] is replaced;
                ' for SQL Server that adds only a trailing ";", for HANA it adds ";DATABASE=name".
                If Not String.IsNullOrEmpty(sDB) Then
                    CnxStr = (CnxStr & ";" & CnxStrDB).Replace("$[DB]", sDB)
                End If
                ' Login and password are filled only without Windows authentication, since the
                ' trusted SQL Server templates hold no such placeholders.
                If Not pAuthWin Then CnxStr = CnxStr.Replace("$[Login]", pLogin).Replace("$[Password]", pPassword)
                Return CnxStr

            Case Else
                Throw New Exception("ADONETTools.GetConnectionStringFromParameters : Le type de connexion '" & pCnxType.ToString & "'n'est pas géré !")
        End Select
    End Function


    Public Shared Function CreateADONETCnx(ByVal pCnxType As Type, ByVal pServer As String, ByVal pLogin As String, ByVal pPassword As String, ByVal pAuthWin As Boolean, Optional ByVal pDB As String = Nothing, Optional ByVal pServerType As en_DataServerTypes = en_DataServerTypes.MSSQL2012
        ) As IDbConnection
        ' Builds the string with GetConnectionStringFromParameters and hands it to the overload
        ' below, so it opens the same connection types and throws for the same unsupported ones.
        Return CreateADONETCnx(pCnxType, GetConnectionStringFromParameters(pCnxType, pServer, pLogin, pPassword, pAuthWin, pDB, pServerType))
    End Function
    Public Shared Function CreateADONETCnx(ByVal pCnxType As Type, ByVal pCnxString As String) As IDbConnection
        ' pCnxType needs a public constructor that takes the connection string alone. The
        ' connection comes back already open, and the caller owns it and must close it.
        Dim cn As IDbConnection = Activator.CreateInstance(pCnxType, New Object() {pCnxString})
        cn.Open()

        Return cn
    End Function


    ''' <summary>
    ''' A timeout of -1 leaves the provider's default in place. With pIgnoreFail every exception is
    ''' swallowed, so the caller cannot tell whether the statement ran.
    ''' </summary>
    Public Shared Sub SqlExecute(ByVal pCnx As SqlClient.SqlConnection, ByVal pReqSql As String, Optional ByVal pCommandTimeout As Integer = -1, Optional ByVal pIgnoreFail As Boolean = False)
        Try
            Dim pCommand As New SqlClient.SqlCommand(pReqSql, pCnx)
            If pCommandTimeout <> -1 Then pCommand.CommandTimeout = pCommandTimeout
            pCommand.ExecuteNonQuery()
        Catch ex As Exception
            If Not pIgnoreFail Then Throw
        End Try
    End Sub
    Public Shared Sub SqlExecute(ByVal pCnx As OleDb.OleDbConnection, ByVal pReqSql As String, Optional ByVal pCommandTimeout As Integer = -1, Optional ByVal pIgnoreFail As Boolean = False)
        Try
            Dim pCommand As New OleDb.OleDbCommand(pReqSql, pCnx)
            If pCommandTimeout <> -1 Then pCommand.CommandTimeout = pCommandTimeout
            pCommand.ExecuteNonQuery()
        Catch ex As Exception
            If Not pIgnoreFail Then Throw
        End Try
    End Sub
    ''' <summary>
    ''' Pass the connection's open transaction when there is one; with no transaction the command
    ''' runs without one.
    ''' </summary>
    Public Shared Sub SqlExecute(ByVal pCnx As System.Data.Odbc.OdbcConnection, ByVal pReqSql As String,
                                 Optional ByVal pCommandTimeout As Integer = -1,
                                 Optional ByVal pCurrentTransaction As Data.Odbc.OdbcTransaction = Nothing,
                                 Optional ByVal pIgnoreFail As Boolean = False)
        Try
            Dim pCommand As New OdbcCommand(pReqSql, pCnx, pCurrentTransaction)
            If pCommandTimeout <> -1 Then pCommand.CommandTimeout = pCommandTimeout
            pCommand.ExecuteNonQuery()
        Catch ex As Exception
            If Not pIgnoreFail Then Throw
        End Try
    End Sub

    ''' <summary>
    ''' Splits a script into batches on lines whose trimmed text is exactly "GO" (case-sensitive)
    ''' and sends each batch through SqlExecute. pCnx is typed Object, so the overload is picked at
    ''' run time from the real connection type. For the lines "CREATE ...", "GO", "INSERT ..." two
    ''' batches run, and a script without a final GO still runs its last batch.
    ''' </summary>
    Public Shared Sub SqlExecuteScript(ByVal pCnx As Object, ByVal pFichierScript As String, Optional ByVal pIgnoreErreurs As Boolean = False)
        If pIgnoreErreurs = True Then
            ' On Error Resume Next makes any failing statement in this method, including a failed
            ' batch, continue with the next statement, so later batches still run.
            On Error Resume Next
        End If
        Dim TxtStream As StreamReader = Nothing
        Dim MyStr As StringBuilder = Nothing
        Dim CurLine As String = ""

        TxtStream = New StreamReader(pFichierScript)

        CurLine = TxtStream.ReadLine()
        While Not CurLine Is Nothing
            MyStr = New StringBuilder

            Do While (Not CurLine Is Nothing) AndAlso (CurLine.Trim <> "GO")
                ' A newline is put before every line, keeping lines apart and giving each batch a
                ' leading line break.
                MyStr.Append(vbNewLine & CurLine)
                CurLine = TxtStream.ReadLine()

            Loop

            SqlExecute(pCnx, MyStr.ToString)

            ' Skips past the GO line itself; when the file ended inside the inner loop CurLine is
            ' already Nothing and the outer loop stops.
            If Not CurLine Is Nothing Then
                CurLine = TxtStream.ReadLine()
            End If
        End While

        If Not TxtStream Is Nothing Then
            TxtStream.Close()
        End If

    End Sub

    ''' <summary>
    ''' Loads the whole result into a DataTable and returns only the first row, either its first
    ''' column or the named column, converted with CStr. No rows or a DBNull value both give "", so
    ''' an empty string and NULL can't be told apart, and a column name absent from the result
    ''' throws.
    ''' </summary>
    Public Shared Function GetOne(ByVal pCnx As SqlClient.SqlConnection, ByVal pReqSql As String, Optional ByVal pField As String = "") As String
        Dim tb As New DataTable
        Dim da As New SqlClient.SqlDataAdapter(pReqSql, pCnx)
        da.Fill(tb)
        If tb.Rows.Count < 1 Then
            Return ""
        Else
            If pField = "" Then
                If IsDBNull(tb.Rows(0).Item(0)) Then
                    Return ""
                Else
                    Return CStr(tb.Rows(0).Item(0))
                End If
            Else
                If IsDBNull(tb.Rows(0).Item(pField)) Then
                    Return ""
                Else
                    Return CStr(tb.Rows(0).Item(pField))
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Same lookup as the SqlClient overload, through an OLE DB adapter.
    ''' </summary>
    Public Shared Function GetOne(ByVal pCnx As OleDb.OleDbConnection, ByVal pReqSql As String, Optional ByVal pField As String = "") As String
        Dim tb As New DataTable
        Dim da As New OleDb.OleDbDataAdapter(pReqSql, pCnx)
        da.Fill(tb)
        If tb.Rows.Count < 1 Then
            Return ""
        Else
            If pField = "" Then
                If IsDBNull(tb.Rows(0).Item(0)) Then
                    Return ""
                Else
                    Return CStr(tb.Rows(0).Item(0))
                End If
            Else
                If IsDBNull(tb.Rows(0).Item(pField)) Then
                    Return ""
                Else
                    Return CStr(tb.Rows(0).Item(pField))
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Same lookup as the SqlClient overload, through an ODBC adapter.
    ''' </summary>
    Public Shared Function GetOne(ByVal pCnx As Data.Odbc.OdbcConnection, ByVal pReqSql As String, Optional ByVal pField As String = "") As String
        Dim tb As New DataTable
        Dim da As New OdbcDataAdapter(pReqSql, pCnx)
        da.Fill(tb)
        If tb.Rows.Count < 1 Then
            Return ""
        Else
            If pField = "" Then
                If IsDBNull(tb.Rows(0).Item(0)) Then
                    Return ""
                Else
                    Return CStr(tb.Rows(0).Item(0))
                End If
            Else
                If IsDBNull(tb.Rows(0).Item(pField)) Then
                    Return ""
                Else
                    Return CStr(tb.Rows(0).Item(pField))
                End If
            End If
        End If
    End Function


    ''' <summary>
    ''' Alias kept alongside GetOne; it returns exactly what GetOne returns for the same connection
    ''' type.
    ''' </summary>
    Public Shared Function GetSelect(ByVal pCnx As SqlClient.SqlConnection, ByVal pReqSql As String, Optional ByVal pField As String = "") As String
        Return GetOne(pCnx, pReqSql, pField)
    End Function
    Public Shared Function GetSelect(ByVal pCnx As OleDb.OleDbConnection, ByVal pReqSql As String, Optional ByVal pField As String = "") As String
        Return GetOne(pCnx, pReqSql, pField)
    End Function
    Public Shared Function GetSelect(ByVal pCnx As Data.Odbc.OdbcConnection, ByVal pReqSql As String, Optional ByVal pField As String = "") As String
        Return GetOne(pCnx, pReqSql, pField)
    End Function

    ''' <summary>
    ''' With pFillSchema, FillSchema runs first so the table gets the source's column types,
    ''' constraints and primary key before any rows are loaded; without it the columns are inferred
    ''' from the data during Fill.
    ''' </summary>
    Public Shared Function QueryToDataTable(ByVal pCnx As SqlClient.SqlConnection, ByVal pReqSql As String, Optional ByVal pTableName As String = "", Optional ByVal pFillSchema As Boolean = False) As DataTable
        Dim tb As DataTable
        If pTableName <> "" Then
            tb = New DataTable(pTableName)
        Else
            tb = New DataTable
        End If
        Dim da As New SqlClient.SqlDataAdapter(pReqSql, pCnx)
        If pFillSchema Then da.FillSchema(tb, SchemaType.Source)
        da.Fill(tb)
        Return tb
    End Function
    Public Shared Function QueryToDataTable(ByVal pCnx As OleDb.OleDbConnection, ByVal pReqSql As String, Optional ByVal pTableName As String = "", Optional ByVal pFillSchema As Boolean = False) As DataTable
        Dim tb As DataTable
        If pTableName <> "" Then
            tb = New DataTable(pTableName)
        Else
            tb = New DataTable
        End If
        Dim da As New OleDb.OleDbDataAdapter(pReqSql, pCnx)
        If pFillSchema Then da.FillSchema(tb, SchemaType.Source)
        da.Fill(tb)
        Return tb
    End Function
    Public Shared Function QueryToDataTable(ByVal pCnx As Data.Odbc.OdbcConnection, ByVal pReqSql As String, Optional ByVal pTableName As String = "", Optional ByVal pFillSchema As Boolean = False) As DataTable
        Dim tb As DataTable
        If pTableName <> "" Then
            tb = New DataTable(pTableName)
        Else
            tb = New DataTable
        End If
        Dim da As New OdbcDataAdapter(pReqSql, pCnx)
        If pFillSchema Then da.FillSchema(tb, SchemaType.Source)
        da.Fill(tb)
        Return tb
    End Function
    ''' <summary>
    ''' The query really runs (the reader is opened), so any side effects it has take place; the
    ''' returned table has one row per result column describing it.
    ''' </summary>
    Public Shared Function GetSchemaTableFromQuery(ByVal pCnx As Data.Odbc.OdbcConnection, ByVal pReqSql As String) As DataTable
        Dim cmdwresp As New Data.Odbc.OdbcCommand(pReqSql, pCnx)
        ' KeyInfo adds key column details to the schema table. The reader is closed once the
        ' schema is read, so the connection is free for the next command.
        Dim RespReader As Data.Odbc.OdbcDataReader = cmdwresp.ExecuteReader(CommandBehavior.KeyInfo)
        Dim tbResp As DataTable = RespReader.GetSchemaTable
        RespReader.Close()

        Return tbResp
    End Function


    ''' <summary>
    ''' The same helpers with the query and connection arguments in the other order; each one
    ''' forwards unchanged.
    ''' </summary>
    Public Shared Function QueryToDataTable(ByVal pReqSql As String, ByVal pCnx As OleDb.OleDbConnection, Optional ByVal pTableName As String = "", Optional ByVal pFillSchema As Boolean = False) As DataTable
        Return QueryToDataTable(pCnx, pReqSql, pTableName, pFillSchema)
    End Function
    Public Shared Function QueryToDataTable(ByVal pReqSql As String, ByVal pCnx As SqlClient.SqlConnection, Optional ByVal pTableName As String = "", Optional ByVal pFillSchema As Boolean = False) As DataTable
        Return QueryToDataTable(pCnx, pReqSql, pTableName, pFillSchema)
    End Function
    Public Shared Function QueryToDataTable(ByVal pReqSql As String, ByVal pCnx As Data.Odbc.OdbcConnection, Optional ByVal pTableName As String = "", Optional ByVal pFillSchema As Boolean = False) As DataTable
        Return QueryToDataTable(pCnx, pReqSql, pTableName, pFillSchema)
    End Function

    ''' <summary>
    ''' True when the query gives at least one row; every row is read into memory first, so a query
    ''' that returns many rows costs more than a count would.
    ''' </summary>
    Public Shared Function Exists(ByVal pCnx As SqlClient.SqlConnection, ByVal pReqSql As String) As Boolean
        Dim tb As New DataTable
        Dim da As New SqlClient.SqlDataAdapter(pReqSql, pCnx)
        da.Fill(tb)
        Return (tb.Rows.Count > 0)
    End Function
    Public Shared Function Exists(ByVal pCnx As OleDb.OleDbConnection, ByVal pReqSql As String) As Boolean
        Dim tb As New DataTable
        Dim da As New OleDb.OleDbDataAdapter(pReqSql, pCnx)
        da.Fill(tb)
        Return (tb.Rows.Count > 0)
    End Function
    Public Shared Function Exists(ByVal pCnx As Data.Odbc.OdbcConnection, ByVal pReqSql As String) As Boolean
        Dim tb As New DataTable
        Dim da As New OdbcDataAdapter(pReqSql, pCnx)
        da.Fill(tb)
        Return (tb.Rows.Count > 0)
    End Function


    'LOADs

    Public Shared Sub CBLoadServerType(ByVal pComboBox As ComboBox)
        ' Adds the enum member names as text so that Str2ServerType can turn the picked item back
        ' into a value.
        For Each tp As en_DataServerTypes In [Enum].GetValues(GetType(ADOTools.en_DataServerTypes))
            pComboBox.Items.Add(tp.ToString)
        Next
    End Sub
    ''' <summary>
    ''' Enum.Parse is case-sensitive here and throws ArgumentException for an unknown name; a
    ''' numeric string is accepted too, e.g. "15" gives MSSQL2019.
    ''' </summary>
    Public Shared Function Str2ServerType(ByVal pStr As String) As en_DataServerTypes
        Return [Enum].Parse(GetType(en_DataServerTypes), pStr)
    End Function
    'LOADs

    Public Shared Sub CBLoadFromQuery(ByVal pComboBox As ComboBox, ByRef pADONETcn As Data.Odbc.OdbcConnection, ByVal pReqSql As String, Optional ByVal pTryKeepVal As Boolean = False, Optional ByVal pDoNotClear As Boolean = False, Optional ByVal pUseDuplet As Boolean = False)
        ' The first result column supplies each item's text; with pUseDuplet the first two columns
        ' both go into a Duplet. The current text is saved before the list is cleared so
        ' pTryKeepVal can restore it.
        Dim dt As DataTable = ADONETTools.QueryToDataTable(pADONETcn, pReqSql)
        Dim tempVal As String = pComboBox.Text
        If Not pDoNotClear Then
            pComboBox.Items.Clear()
        End If
        For Each row As DataRow In dt.Rows
            If pUseDuplet Then
                pComboBox.Items.Add(New Duplet(GetStr(row.Item(0), False), GetStr(row.Item(1), False), Duplet.enTypeString.Value))
            Else
                pComboBox.Items.Add(GetStr(row.Item(0), False))
            End If

        Next
        ' The saved text is put back only when the refreshed list holds an equal item; otherwise
        ' the box keeps whatever text clearing and loading left.
        If pTryKeepVal AndAlso pComboBox.Items.Contains(tempVal) Then pComboBox.Text = tempVal

    End Sub
    ''' <summary>
    ''' Returns the stored spelling of a HANA table, or of a column when pColumnName is given, by
    ''' comparing upper-cased names; single quotes are doubled before the names go into the SQL
    ''' literal. The column lookup compares TABLE_NAME exactly, so pTableName must already have its
    ''' stored case.
    ''' </summary>
    Public Shared Function HANARestoreCase(ByVal pADONETcn As Data.Odbc.OdbcConnection, ByVal pTableName As String, Optional ByVal pColumnName As String = "") As String
        Dim tb As New ADONET_ODBCRecordset
        Dim RetStr As String
        If pColumnName = "" Then
            tb.Open("SELECT TABLE_NAME FROM PUBLIC.TABLES WHERE UCASE(TABLE_NAME)=UCASE('" & Replace(pTableName, "'", "''") & "')", pADONETcn, Nothing)
        Else
            tb.Open("SELECT COLUMN_NAME FROM PUBLIC.TABLE_COLUMNS WHERE TABLE_NAME='" & Replace(pTableName, "'", "''") & "' AND UCASE(COLUMN_NAME)=UCASE('" & Replace(pColumnName, "'", "''") & "')", pADONETcn, Nothing)
        End If
        ' Reads the first field of the first row of the lookup.
        RetStr = GetStr(tb(0).Value, False)
        tb.Close()
        Return RetStr
    End Function
    ''' <summary>
    ''' Probes the table with a query whose WHERE 1=2 returns no rows but still fails when the table
    ''' is missing; any exception, a connection failure included, gives False.
    ''' </summary>
    Public Shared Function TableExists(ByRef pADONETcn As Data.Odbc.OdbcConnection, ByVal pTable As String) As Boolean
        Try

            Dim s As New ADONET_ODBCRecordset
            Dim NameSearch As String = pTable
            ' A bare name is wrapped in square brackets: "Orders" becomes "[Orders]", while
            ' "[Orders]" and "\"Orders\"" are used as given.
            If Not NameSearch.StartsWith("[") AndAlso Not NameSearch.StartsWith("""") Then NameSearch = "[" & NameSearch & "]"
            s.Open("SELECT * FROM " & NameSearch & " WHERE 1=2", pADONETcn, Nothing)
            s.Close()

            TableExists = True
        Catch ex As Exception
            TableExists = False
        End Try
    End Function
    ''' <summary>
    ''' Checks the catalog of the given database or schema for pTableName; HANA and MySQL have their
    ''' own catalog queries, and every other server type, all SQL Server releases included, uses the
    ''' SQL Server form "db"."sys"."tables". True when at least one row comes back.
    ''' </summary>
    Public Shared Function TableExists(ByRef pADONETcn As Data.Odbc.OdbcConnection, ByVal pDataBaseName As String, ByVal pTableName As String, Optional ByVal pServerType As en_DataServerTypes = en_DataServerTypes.MSSQL) As Boolean
        Dim tb As New ADONET_ODBCRecordset
        Dim sQuery As String = ""
        Select Case pServerType
            Case en_DataServerTypes.HANADB
                sQuery = "SELECT 1 FROM ""SYS"".""TABLES"" WHERE ""SCHEMA_NAME"" = '" & StrClean(pDataBaseName, False) & "' AND ""TABLE_NAME"" = '" & StrClean(pTableName, False) & "'"
                tb.Open(sQuery, pADONETcn, Nothing)
            Case en_DataServerTypes.MySQL
                sQuery = "SELECT 1 FROM `information_schema`.`TABLES` WHERE TABLE_SCHEMA = '" & StrClean(pDataBaseName, False) & "' AND TABLE_NAME='" & StrClean(pTableName, False) & "'"
                tb.Open(sQuery, pADONETcn, Nothing)
            Case Else
                tb.Open("SELECT 1 FROM """ & StrClean(pDataBaseName, False) & """.""sys"".""tables"" WHERE ""name"" = '" & StrClean(pTableName, False) & "'", pADONETcn, Nothing)
        End Select
        TableExists = Not tb.EOF
        tb.Close()
    End Function

    ''' <summary>
    ''' Same pattern as the catalog TableExists, using each server's catalog of procedures.
    ''' </summary>
    Public Shared Function ProcedureExists(ByRef pADOCn As Data.Odbc.OdbcConnection, ByVal pDataBaseName As String, ByVal pProcedureName As String, Optional ByVal pServerType As en_DataServerTypes = en_DataServerTypes.MSSQL) As Boolean
        Dim tb As New ADONET_ODBCRecordset
        Select Case pServerType
            Case en_DataServerTypes.HANADB
                tb.Open("SELECT 1 FROM ""SYS"".""PROCEDURES"" WHERE ""SCHEMA_NAME"" = '" & StrClean(pDataBaseName, False) & "' AND ""PROCEDURE_NAME"" = '" & StrClean(pProcedureName, False) & "'", pADOCn, Nothing)
            Case en_DataServerTypes.MySQL
                tb.Open("SELECT 1 FROM `information_schema`.`PARAMETERS` WHERE `ROUTINE_TYPE` = 'PROCEDURE' AND `SPECIFIC_SCHEMA` = '" & StrClean(pDataBaseName, False) & "' AND `SPECIFIC_NAME` = '" & StrClean(pProcedureName, False) & "'", pADOCn, Nothing)
            Case Else
                tb.Open("SELECT 1 FROM """ & StrClean(pDataBaseName, False) & """.""sys"".""procedures"" WHERE ""name"" = '" & StrClean(pProcedureName, False) & "'", pADOCn, Nothing)
        End Select
        ProcedureExists = Not tb.EOF
        tb.Close()
    End Function

    ''' <summary>
    ''' Same pattern as the catalog TableExists; on SQL Server it matches rows in sys.objects whose
    ''' type is one of the listed function type codes.
    ''' </summary>
    Public Shared Function FunctionExists(ByRef pADOCn As Data.Odbc.OdbcConnection, ByVal pDataBaseName As String, ByVal pFunctionName As String, Optional ByVal pServerType As en_DataServerTypes = en_DataServerTypes.MSSQL) As Boolean
        Dim tb As New ADONET_ODBCRecordset
        Select Case pServerType
            Case en_DataServerTypes.HANADB
                tb.Open("SELECT 1 FROM ""SYS"".""FUNCTIONS"" WHERE ""SCHEMA_NAME"" = '" & StrClean(pDataBaseName, False) & "' AND ""FUNCTION_NAME"" = '" & StrClean(pFunctionName, False) & "'", pADOCn, Nothing)
            Case en_DataServerTypes.MySQL
                tb.Open("SELECT 1 FROM `information_schema`.`ROUTINES` WHERE `ROUTINE_TYPE` = 'FUNCTION' AND `SPECIFIC_SCHEMA` = '" & StrClean(pDataBaseName, False) & "' AND `SPECIFIC_NAME` = '" & StrClean(pFunctionName, False) & "'", pADOCn, Nothing)
            Case Else
                tb.Open("SELECT 1 FROM """ & StrClean(pDataBaseName, False) & """.""sys"".""objects"" WHERE ""type"" IN (N'FN', N'IF', N'TF', N'FS', N'FT') AND ""NAME"" = '" & StrClean(pFunctionName, False) & "'", pADOCn, Nothing)
        End Select
        FunctionExists = Not tb.EOF
        tb.Close()
    End Function
    ''' <summary>
    ''' Same pattern as the catalog TableExists, using each server's catalog of views.
    ''' </summary>
    Public Shared Function ViewExists(ByRef pADOcn As Data.Odbc.OdbcConnection, ByVal pDataBaseName As String, ByVal pViewName As String, Optional ByVal pServerType As en_DataServerTypes = en_DataServerTypes.MSSQL) As Boolean
        Dim tb As New ADONET_ODBCRecordset
        Select Case pServerType
            Case en_DataServerTypes.HANADB
                tb.Open("SELECT 1 FROM ""SYS"".""VIEWS"" WHERE ""SCHEMA_NAME"" = '" & StrClean(pDataBaseName, False) & "' AND ""VIEW_NAME"" = '" & StrClean(pViewName, False) & "'", pADOcn, Nothing)
            Case en_DataServerTypes.MySQL
                tb.Open("SELECT 1 FROM `information_schema`.`VIEWS` WHERE `TABLE_SCHEMA` = '" & StrClean(pDataBaseName, False) & "' AND `TABLE_NAME` = '" & StrClean(pViewName, False) & "'", pADOcn, Nothing)
            Case Else
                tb.Open("SELECT 1 FROM """ & StrClean(pDataBaseName, False) & """.""sys"".""views"" WHERE ""name"" = '" & StrClean(pViewName, False) & "'", pADOcn, Nothing)
        End Select
        ViewExists = Not tb.EOF
        tb.Close()
    End Function

    ''' <summary>
    ''' Copies one table between two ODBC connections: it counts rows for the progress bar, opens
    ''' SELECT * on the source, then, unless pAppend is set, truncates (pDoNotRebuildTable) or drops
    ''' the destination and creates it when it is missing. Each source row is then sent as its own
    ''' literal INSERT. Returns True when the loop finishes; collected row errors do not change
    ''' that.
    ''' </summary>
    Public Shared Function CopyTable(ByVal ADOsource As Data.Odbc.OdbcConnection, ByVal ADOdestination As Data.Odbc.OdbcConnection, ByVal pNomTable As String,
  Optional ByVal NomTableDestination As String = "*", Optional ByVal ModeCompatibilite As String = "Access", Optional ByRef pProgressBar As ProgressBar = Nothing,
  Optional ByVal pFiltre As String = "", Optional ByVal pAppend As Boolean = False, Optional ByRef pColErreurs As Collection = Nothing,
  Optional ByVal pDoNotRebuildTable As Boolean = False, Optional ByVal pDoNotUseBrackets As Boolean = False, Optional ByVal pForceMonoThread As Boolean = False,
                                    Optional ByVal pSourceBracketOpen As String = "[", Optional ByVal pSourceBracketClose As String = "]", Optional ByVal pDestinationBracketOpen As String = "[", Optional ByVal pDestinationBracketClose As String = "]",
                                    Optional ByVal pDestinationIsHanaPleaseRestoreCases As Boolean = False
                                    ) As Boolean
        Dim tb As New ADONET_ODBCRecordset
        Dim CreateTableSql, InsertSql As String
        Dim ListeFieldsInsert As StringBuilder
        Dim LesChamps As String, NumChamp As Integer
        Dim NbEnreg As Long = 0
        Dim InsertionAllreadyStarted As Boolean
        Dim DernierChamp As Integer
        Dim blAccessCompatible As Boolean
        Dim Loop_Error_Count As Integer = 0
        Dim req As String
        Dim SourceTable As String = pNomTable.Trim
        ' The name is wrapped only when it doesn't already start with the opening bracket, so a
        ' caller can pass a name that is already quoted.
        If Not pDoNotUseBrackets AndAlso Not SourceTable.StartsWith(pSourceBracketOpen) Then SourceTable = pSourceBracketOpen & SourceTable & pSourceBracketClose
        Dim NomChamp As String = ""
        Dim WhereFilter As String = ""
        If pFiltre <> "" Then
            WhereFilter = " WHERE " & pFiltre
        End If
        If NomTableDestination = "*" Then NomTableDestination = pNomTable.Trim
        ' "*" means the destination gets the source's name; it is wrapped with the destination
        ' brackets, which may differ from the source ones, for example double quotes on the
        ' destination side.
        If Not pDoNotUseBrackets AndAlso Not NomTableDestination.StartsWith(pDestinationBracketOpen) Then NomTableDestination = pDestinationBracketOpen & NomTableDestination & pDestinationBracketClose
        ' From here every runtime error jumps to CouldNotCopy, which can retry, skip or abandon
        ' the copy.
        On Error GoTo CouldNotCopy

        If pProgressBar IsNot Nothing Then
            tb.Open("SELECT count(*) FROM " & SourceTable & WhereFilter, ADOsource, Nothing)
            ' The progress maximum is the filtered row count, so it matches the number of INSERTs
            ' made below.
            pProgressBar.Maximum = CInt(tb.Fields(0).Value)
            tb.Close()
        End If
        tb = New ADONET_ODBCRecordset
        CreateTableSql = "SELECT * FROM " & SourceTable & WhereFilter
        tb.Open(CreateTableSql, ADOsource, Nothing)
        DernierChamp = tb.Fields.Count - 1

        ' Any ModeCompatibilite other than "Access" (exact, case-sensitive) selects the ODBC
        ' timestamp form for dates.
        blAccessCompatible = ModeCompatibilite = "Access"

        'SI PAS D'AJOUT
        If Not pAppend Then
            'ON CREE LA TABLE
            If pDoNotRebuildTable Then
                ' NomTableDestination is already bracketed, so the one-argument TableExists probes
                ' it as given.
                If TableExists(ADOdestination, NomTableDestination) Then
                    CreateTableSql = "TRUNCATE TABLE " & NomTableDestination
                    SqlExecute(ADOdestination, CreateTableSql)
                End If
            Else
                If TableExists(ADOdestination, NomTableDestination) Then
                    CreateTableSql = "DROP TABLE " & NomTableDestination
                    SqlExecute(ADOdestination, CreateTableSql)
                End If
            End If
            ' When the table survived a TRUNCATE, or pAppend skipped this block, its existing
            ' columns are reused and nothing is created.
            If Not TableExists(ADOdestination, NomTableDestination) Then
                CreateTableSql = "CREATE TABLE " & NomTableDestination & " ("

                LesChamps = ""
                'CREATION DE LA TABLE (TABLE LOCALISEE)
                For NumChamp = 0 To DernierChamp
                    ' Columns whose cleaned name comes back empty are left out here and again in
                    ' the INSERT, which keeps both lists matching.
                    NomChamp = CleanNomChamp(tb.Fields(NumChamp).Name)
                    If NomChamp.Length > 0 Then
                        If Not pDoNotUseBrackets Then
                            LesChamps &= ", " & pDestinationBracketOpen & NomChamp.Trim & pDestinationBracketClose
                        Else
                            LesChamps &= ", " & NomChamp.Trim & " "
                        End If
                        LesChamps &= " " & tb.Fields(NumChamp).Type
                        ' Le nom de type ODBC n'a ni longueur ni précision : elles viennent du schéma du lecteur.
                        Dim Col As DataRow = tb.DataReader.GetSchemaTable.Rows(NumChamp)
                        ' e.g. a type name containing CHAR with a ColumnSize of 50 becomes
                        ' TYPE(50), and DECIMAL with precision 18 and scale 2 becomes
                        ' DECIMAL(18,2); other types keep the bare type name.
                        If tb.Fields(NumChamp).Type.ToUpper.Contains("CHAR") Then LesChamps &= "(" & Col("ColumnSize") & ")"
                        If {"DECIMAL", "NUMERIC"}.Contains(tb.Fields(NumChamp).Type.ToUpper) Then LesChamps &= "(" & Col("NumericPrecision") & "," & Col("NumericScale") & ")"
                    End If
                Next
                ' Mid from position 2 drops the leading comma that came before the first column
                ' definition.
                CreateTableSql &= Mid(LesChamps, 2) & ")"
                SqlExecute(ADOdestination, CreateTableSql)
            End If
        End If

        InsertionAllreadyStarted = False

        If pProgressBar IsNot Nothing Then
            pProgressBar.Value = 0
        End If
        ListeFieldsInsert = New StringBuilder

        Dim objVal As Object
        While Not tb.EOF

            'SI PREMIER TOP, MODE INSERTION ON
            If Not InsertionAllreadyStarted Then
                InsertSql = "INSERT INTO " & NomTableDestination & " ("
            End If
            ' VALUES is rebuilt for each row, while the column list in InsertSql is built on the
            ' first row only and reused, which holds because every row has the same fields.
            ListeFieldsInsert.Remove(0, ListeFieldsInsert.Length)
            ListeFieldsInsert.Append(") VALUES (")
            'On rempli la chaine VALUES
            For NumChamp = 0 To DernierChamp
                ' Binary fields are left out of both the column list and the VALUES
                ' list, which keeps the two lists aligned. CREATE TABLE still declares those
                ' columns, so in the destination they keep their default.
                If Not tb.Fields(NumChamp).Type.ToUpper.Contains("BINARY") Then

                    NomChamp = CleanNomChamp(tb.Fields(NumChamp).Name)
                    objVal = tb.Fields(NumChamp).Value

                    If NomChamp.Length > 0 Then
                        If Not InsertionAllreadyStarted Then
                            ' For a HANA destination each column name is swapped for its stored
                            ' spelling, once, on the first row; quotes are stripped from the table
                            ' name for the catalog lookup.
                            If pDestinationIsHanaPleaseRestoreCases Then NomChamp = HANARestoreCase(ADOdestination, NomTableDestination.Replace("""", ""), NomChamp)

                            If Not pDoNotUseBrackets Then
                                InsertSql &= " " & pDestinationBracketOpen & NomChamp.Trim & pDestinationBracketClose & ", "
                            Else
                                InsertSql &= NomChamp.Trim & ", "
                            End If

                        End If
                        Dim TypeChamp As String = tb.Fields(NumChamp).Type.ToUpper
                        ' Text values are quoted with single quotes doubled, so O'Neil becomes
                        ' 'O''Neil'; a NULL text value is written as an empty string, not NULL.
                        If TypeChamp.Contains("CHAR") Then
                            If IsDBNull(objVal) Then
                                ListeFieldsInsert.Append("'',")
                            Else
                                ListeFieldsInsert.Append("'")
                                ListeFieldsInsert.Append(GetStr(objVal, False).Replace("'", "''"))
                                ListeFieldsInsert.Append("',")
                            End If

                        ElseIf TypeChamp.Contains("DATE") Then
                            If IsDBNull(objVal) Then
                                ListeFieldsInsert.Append("NULL,")
                            ElseIf blAccessCompatible Then
                                ListeFieldsInsert.Append("#")
                                ListeFieldsInsert.Append(Format(objVal, "MM/dd/yyyy"))
                                ListeFieldsInsert.Append("#,")
                            Else
                                ListeFieldsInsert.Append("{ts '" & Format(objVal, "yyyy-MM-dd HH:mm:ss") & "'}")
                                ListeFieldsInsert.Append(",")
                            End If
                        ElseIf IsDBNull(objVal) Then
                            ' Any other NULL value is written as 0.
                            ListeFieldsInsert.Append("0,")
                        Else
                            ' Str always uses a period as the decimal separator, whatever the
                            ' culture, and puts a leading space before non-negative numbers, e.g.
                            ' 12.5 becomes " 12.5".
                            ListeFieldsInsert.Append(Str(objVal))
                            ListeFieldsInsert.Append(",")
                        End If
                    End If
                End If
            Next

            'ON FERME LA CHAINE VALUES E=ET ON PLACE E COTE
            If Not InsertionAllreadyStarted Then
                ' Drops the ", " after the last column name: "INSERT INTO [T] ( [Name],  [Amt], "
                ' becomes "INSERT INTO [T] ( [Name],  [Amt]".
                InsertSql = Left(InsertSql, Len(InsertSql) - 2)
                InsertionAllreadyStarted = True
            End If

            ' Drops the trailing comma of VALUES and closes it, e.g. ") VALUES ('O''Neil', 12.5,"
            ' becomes ") VALUES ('O''Neil', 12.5)" after the column list.
            req = InsertSql & ListeFieldsInsert.ToString(0, ListeFieldsInsert.Length - 1) & ")"
            SqlExecute(ADOdestination, req)


            NbEnreg = NbEnreg + 1

            If pProgressBar IsNot Nothing Then pProgressBar.Value += 1
            ' Lets the window repaint and handle input between rows, since the copy runs on the UI
            ' thread; event handlers may run in the middle of the copy.
            Application.DoEvents()

            tb.MoveNext()
        End While

        tb.Close()

        Return True
CouldNotCopy:
        ' For this one error number the failing statement is run again. The counter is never
        ' reset, so across the whole copy the first two such errors are retried and the third is
        ' handled like any other error.
        If Err.Number = -2147467259 Then
            Loop_Error_Count += 1
            If Loop_Error_Count < 3 Then
                Resume
            End If
        End If
        LastErrorNum = Err.Number
        LastErrorString = Err.Description
        LastErrorSource = Err.Source
        ' When a collection was passed, every error except the excluded number is stored with the
        ' last INSERT text and the code continues with the statement after the failing one, so one
        ' bad row does not stop the copy; otherwise the copy ends with False.
        If (Not pColErreurs Is Nothing) AndAlso LastErrorNum <> -2147217865 Then
            Dim se As New sErreurCopie
            se.ErrNumber = Err.Number
            se.ErrDescription = Err.Description
            se.ErrSource = Err.Source
            se.Requete = req
            pColErreurs.Add(se)

            Resume Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Closes the given recordset and runs its command again on a new reader, so the table holds
    ''' every row as of this second run, and the command's connection must still be open.
    ''' </summary>
    Public Shared Function RecordSetToDataTable(ByVal pTb As ADONET_ODBCRecordset, Optional ByVal pTableName As String = "") As DataTable
        Dim dt As New DataTable
        If pTableName <> "" Then
            dt.TableName = pTableName
        End If
        ' Load reads the reader forward to its end.
        ' Open a déjà lu la première ligne : la requête est relancée sur un nouveau lecteur pour la garder.
        pTb.Close()
        dt.Load(pTb.Command.ExecuteReader)

        Return dt
    End Function

    ''' <summary>
    ''' Status of the most recent Background_Execute call, kept in Background_Execute_Return.
    ''' </summary>
    Public Enum enBackground_Execute_Return
        Running
        Ok
        Failed
    End Enum
    ''' <summary>
    ''' Serializes executions so that the status and error fields belong to one statement at a time.
    ''' </summary>
    Public Shared Background_Execute_Lock As New Object
    Public Shared Background_Execute_Return As enBackground_Execute_Return

    ''' <summary>
    ''' Runs one statement under the lock, resets LastErrorString, and publishes Ok or Failed, with
    ''' the message in LastErrorString and the stack trace in LastErrorSource.
    ''' </summary>
    Private Shared Sub Proc_Background_Execute(ByRef ADONETdestination As Data.Odbc.OdbcConnection, ReqSql As String)
        SyncLock Background_Execute_Lock
            LastErrorString = ""
            Background_Execute_Return = enBackground_Execute_Return.Running
            Try
                SqlExecute(ADONETdestination, ReqSql)
                Background_Execute_Return = enBackground_Execute_Return.Ok
            Catch ex As Exception
                Background_Execute_Return = enBackground_Execute_Return.Failed
                LastErrorString = ex.Message
                LastErrorSource = ex.StackTrace
            End Try
        End SyncLock

    End Sub

    ''' <summary>
    ''' Runs Proc_Background_Execute on the calling thread and returns only after the statement
    ''' finishes, so the status read afterwards is Ok or Failed unless another thread has begun a
    ''' new run.
    ''' </summary>
    Public Shared Sub Background_Execute(ByRef ADOdestination As Data.Odbc.OdbcConnection, ReqSql As String)
        Proc_Background_Execute(ADOdestination, ReqSql)
    End Sub


End Class
