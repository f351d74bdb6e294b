Imports System.Data.Odbc
Imports ObsaTix

' ADONETTools sur ODBC contre un vrai serveur MariaDB (.ci/run l'installe, le démarre sur 127.0.0.1
' et inscrit son pilote dans unixODBC sous le nom "SQL Server Native Client 11.0" que construit
' GetConnectionStringFromParameters). Réglages : variables B1_ODBC_*, par défaut celles de .ci/run.
Public Class AdoNetTests

    ''' <summary>
    ''' Reads one setting from the environment. An unset or empty variable falls back to the
    ''' default, so the tests run unchanged against the server started by the CI script.
    ''' </summary>
    Private Shared Function Env(pNom As String, pDefaut As String) As String
        Dim v As String = Environment.GetEnvironmentVariable(pNom)
        Return If(String.IsNullOrEmpty(v), pDefaut, v)
    End Function
    ''' <summary>
    ''' Two databases on the same server. Base2 only serves as the destination of CopyTable in
    ''' CopyTable_Entre_Deux_Bases.
    ''' </summary>
    Private Shared ReadOnly Base1 As String = Env("B1_ODBC_DB", "b1test")
    Private Shared ReadOnly Base2 As String = Env("B1_ODBC_DB2", "b1test2")
    ''' <summary>
    ''' Server type passed to the catalogue overloads of TableExists and ViewExists, which take a
    ''' database name and a bare object name.
    ''' </summary>
    Private Const MySQL As ADONETTools.en_DataServerTypes = ADONETTools.en_DataServerTypes.MySQL

    ''' <summary>
    ''' Each test opens its own connection here and disposes of it with Using, so no session setting
    ''' leaks from one test to another.
    ''' </summary>
    Private Shared Function Cnx(pBase As String) As OdbcConnection
        Dim cn As OdbcConnection = ADONETTools.CreateADONETCnx(GetType(OdbcConnection), Env("B1_ODBC_SERVER", "127.0.0.1"),
            Env("B1_ODBC_USER", "b1"), Env("B1_ODBC_PASSWORD", "b1pass"), False, pBase)
        ' Noms entre guillemets comme sous SQL Server et HANA
        ADONETTools.SqlExecute(cn, "SET SESSION sql_mode = CONCAT(@@sql_mode, ',ANSI_QUOTES')")
        Return cn
    End Function

    <Fact>
    Public Sub Script_Requete_Et_Existence()
        ' The script mixes plain "GO" lines, one padded with spaces, and a last batch with no GO
        ' after it. The assertions below only pass if every batch ran, including the one after the
        ' padded separator and the final view.
        Using cn = Cnx(Base1)
            Assert.Equal(ConnectionState.Open, cn.State)
            Dim f As String = Path.GetTempFileName()
            ' The view is dropped before its table, so a rerun on the same database starts from
            ' scratch.
            File.WriteAllText(f, String.Join(vbLf, "DROP VIEW IF EXISTS v_art", "GO", "DROP TABLE IF EXISTS art", "GO",
                "CREATE TABLE art (code varchar(10), prix decimal(10,2))", " GO ",
                "INSERT INTO art VALUES ('A1', 2.5), ('B2', 10)", "GO", "CREATE VIEW v_art AS", "SELECT code FROM art WHERE prix > 5"))
            ADONETTools.SqlExecuteScript(cn, f)
            File.Delete(f)

            Dim dt As DataTable = ADONETTools.QueryToDataTable(cn, "SELECT code, prix FROM art ORDER BY code")
            Assert.Equal(2, dt.Rows.Count)
            Assert.Equal(2.5D, CDec(dt.Rows(0)("prix")))
            ' GetSelect gives the first column of the first row. The view keeps prix > 5, so only
            ' B2 (10) qualifies, not A1 (2.5).
            Assert.Equal("B2", ADONETTools.GetSelect(cn, "SELECT code FROM v_art"))
            Dim rs As New ADONET_ODBCRecordset
            rs.Open("SELECT code FROM art ORDER BY code", cn)
            Assert.Equal(2L, rs.RecordCount)
            ' The recordset was just opened, so the conversion starts at its first row and both
            ' rows come through.
            dt = ADONETTools.RecordSetToDataTable(rs)
            Assert.Equal(2, dt.Rows.Count)
            Assert.Equal("A1", dt.Rows(0)("code"))

            ' This overload takes the name already quoted. With ANSI_QUOTES set in Cnx, the double
            ' quotes delimit an identifier.
            Assert.True(ADONETTools.TableExists(cn, """art"""))
            Assert.False(ADONETTools.TableExists(cn, """absente"""))
            Assert.True(ADONETTools.TableExists(cn, Base1, "art", MySQL))
            Assert.True(ADONETTools.ViewExists(cn, Base1, "v_art", MySQL))
            ' ViewExists is false for a base table, so it tells views apart from tables of the
            ' same schema.
            Assert.False(ADONETTools.ViewExists(cn, Base1, "art", MySQL))
            ' Connexion perdue en cours de lecture : la ligne suivante ne se lit pas et EOF arrête la boucle
            rs.Open("SELECT code FROM art ORDER BY code", cn)
            cn.Close()
            Assert.False(rs.MoveNext())
            Assert.True(rs.EOF)
        End Using
    End Sub

    <Fact>
    Public Sub Requete_Preparee_Avec_Parametres()
        Using cn = Cnx(Base1)
            ADONETTools.SqlExecute(cn, "DROP TABLE IF EXISTS visite")
            ADONETTools.SqlExecute(cn, "CREATE TABLE visite (client varchar(20), le datetime, duree double)")
            Dim noms As New Collection From {"client", "le", "duree"}
            ' The named statement is removed first, so this test does not depend on one registered
            ' earlier under the same name.
            ADONETTools.Statement.remove("ins_visite")
            ' The names collection gives the parameter names in the order of the three ?
            ' placeholders.
            Dim ins = ADONETTools.Statement.Add("ins_visite", "INSERT INTO visite VALUES (?, ?, ?)", cn, noms)
            ' Les paramètres sont créés dans l'ordre des ? avant la préparation
            ins.SetParams("client", "C001") : ins.SetParams("le", #12/15/2026 10:30:00 AM#) : ins.SetParams("duree", 1.5)
            Assert.True(ins.PrepareImediate(), ins.lastErrorString)
            Assert.True(ins.PrepareComplete)
            ' Values are set again after preparation and before each execution.
            ins.SetParams("client", "C001") : ins.SetParams("le", #12/15/2026 10:30:00 AM#) : ins.SetParams("duree", 1.5)
            ins.ExecuteNonQuery()
            ' The second row passes Nothing for the date and 0 for duree. The final assertion
            ' expects this row's duree to read back as DBNull.
            ins.SetParams("client", "C002") : ins.SetParams("le", Nothing) : ins.SetParams("duree", 0)
            ins.ExecuteNonQuery()

            ADONETTools.Statement.remove("sel_visite")
            ' No names collection here, yet the single parameter is still set by the name
            ' "client".
            Dim sel = ADONETTools.Statement.Add("sel_visite", "SELECT le, duree FROM visite WHERE client = ?", cn)
            sel.SetParams("client", "C001")
            Dim rs As ADONET_ODBCRecordset = sel.ExecuteQuery()
            Assert.False(rs.EOF)
            Assert.Equal(#12/15/2026 10:30:00 AM#, rs("le").Value)
            Assert.Equal(1.5, rs.Fields("duree").Value)
            rs.MoveNext()
            Assert.True(rs.EOF)
            rs.Close()
            ' The same prepared statement is run again with a new value, this time through
            ' QueryToDataTable.
            sel.SetParams("client", "C002")
            Assert.True(IsDBNull(sel.QueryToDataTable().Rows(0)("duree")))
        End Using
    End Sub

    <Fact>
    Public Sub CopyTable_Entre_Deux_Bases()
        Using src = Cnx(Base1), dst = Cnx(Base2)
            ADONETTools.SqlExecute(src, "DROP TABLE IF EXISTS cmde")
            ADONETTools.SqlExecute(src, "CREATE TABLE cmde (num int, client varchar(30), montant decimal(10,2), le datetime)")
            ' Doubled quotes escape the apostrophes. The second row is all NULL except num, to
            ' check how CopyTable carries NULLs of each column type.
            ADONETTools.SqlExecute(src, "INSERT INTO cmde VALUES (1, 'L''Épi d''or', 1234.56, '2026-12-15 09:45:00'), (2, NULL, NULL, NULL)")
            ' La seconde copie trouve la table et la recrée
            For i As Integer = 1 To 2
                ' All bracket arguments are double quotes because both sessions run with
                ' ANSI_QUOTES. On failure, LastErrorString is shown as the assertion message.
                Assert.True(ADONETTools.CopyTable(src, dst, "cmde", ModeCompatibilite:="SQLServer", pSourceBracketOpen:="""", pSourceBracketClose:="""",
                    pDestinationBracketOpen:="""", pDestinationBracketClose:=""""), ADONETTools.LastErrorString)
            Next
            Dim dt As DataTable = ADONETTools.QueryToDataTable(dst, "SELECT client, montant, le FROM cmde ORDER BY num")
            Assert.Equal(2, dt.Rows.Count)
            Assert.Equal({"L'Épi d'or", 1234.56D, #12/15/2026 9:45:00 AM#}, dt.Rows(0).ItemArray)
            ' NULL devient '' pour un texte, 0 pour un nombre, et reste NULL pour une date
            Assert.Equal({"", 0D, DBNull.Value}, dt.Rows(1).ItemArray)
        End Using
    End Sub

    <Fact>
    Public Sub Background_Execute_Donne_Son_Etat()
        Using cn = Cnx(Base1)
            ' Background_Execute gives no result itself. Its outcome is read afterwards from the
            ' shared Background_Execute_Return, which the next call overwrites.
            ADONETTools.Background_Execute(cn, "DROP TABLE IF EXISTS bg")
            Assert.Equal(ADONETTools.enBackground_Execute_Return.Ok, ADONETTools.Background_Execute_Return)
            ADONETTools.Background_Execute(cn, "INSERT INTO absente VALUES (1)")
            Assert.Equal(ADONETTools.enBackground_Execute_Return.Failed, ADONETTools.Background_Execute_Return)
            ' The error text of the failed statement lands in the shared LastErrorString and names
            ' the missing table.
            Assert.Contains("absente", ADONETTools.LastErrorString)
        End Using
    End Sub
End Class
