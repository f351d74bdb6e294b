Imports System.Linq
Imports System.Windows.Forms
Imports ObsaTix

' ADOTools sur un vrai fichier de base (le remplaçant ADODB sur SQLite), avec le SQL Jet que le programme écrit.
Public Class AdoToolsTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test, so the GUID folder gives every test its own
    ''' database file, rebuilt from Schema.
    ''' </summary>
    Private ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "b1ado_" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Opened by the constructor and closed by Dispose. Tests that need a second connection open it
    ''' on the same file through Ouvrir.
    ''' </summary>
    Private ReadOnly Cn As ADODB.Connection

    ' Schéma sans COLLATE : la comparaison sans casse de Jet vient de la traduction des CREATE TABLE
    Private Shared ReadOnly Schema As String = String.Join(vbLf,
        "CREATE TABLE OCRD (CardCode varchar(15) PRIMARY KEY, CardName varchar(100), Solde numeric)",
        "GO",
        "CREATE TABLE ORDR (DocEntry int, DocNum int, DocDate datetime, CardCode varchar(15), U_MG2S_B1M_DATES varchar(14), Comments text);",
        "CREATE TABLE RDR1 (DocEntry int, LineNum int, Quantity numeric, OpenQty numeric, LineTotal numeric)",
        "go",
        "CREATE TABLE OCLG (ClgCode int, CardCode varchar(15), BeginTime int, Recontact datetime)",
        "GO",
        "INSERT INTO OCRD VALUES ('C001', 'Dupont', 10.5); INSERT INTO OCRD VALUES ('C002', 'Martin', NULL);",
        "INSERT INTO ORDR VALUES (1, 101, #12/31/2024#, 'C001', '20241231120000', NULL);",
        "INSERT INTO ORDR VALUES (2, -1, #01/05/2025 10:30:00#, 'c002', '20250105103000', 'brouillon');",
        "INSERT INTO RDR1 VALUES (1, 0, 10, 4, 120.5); INSERT INTO RDR1 VALUES (1, 1, 5, NULL, 30); INSERT INTO RDR1 VALUES (2, 0, 3, 3, 15);",
        "INSERT INTO OCLG VALUES (1, 'C001', 930, NULL)")

    Public Sub New()
        Directory.CreateDirectory(Dossier)
        Cn = Ouvrir("b1.mdb")
        ' The schema script separates batches with both "GO" and "go". It puts several statements
        ' on one line separated by semicolons and writes dates as Jet #...# literals.
        ADOTools.SqlExecuteScript(Cn, Ecrire("schema.sql", Schema))
    End Sub

    ''' <summary>
    ''' The connection is closed before the recursive delete of the folder that holds the database
    ''' file.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Cn.Close()
        Directory.Delete(Dossier, True)
    End Sub

    ''' <summary>
    ''' Each call opens a new connection to a file in this test's folder. Opening "b1.mdb" twice
    ''' gives two connections to the same data.
    ''' </summary>
    Private Function Ouvrir(fichier As String) As ADODB.Connection
        Return ADOTools.CreateADOCnx("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(Dossier, fichier) & ";Persist Security Info=False")
    End Function

    Private Function Ecrire(fichier As String, texte As String) As String
        Dim chemin As String = Path.Combine(Dossier, fichier)
        File.WriteAllText(chemin, texte)
        Return chemin
    End Function

    ''' <summary>
    ''' Takes name/type pairs. For example, Table("X", "A", GetType(String), "B", GetType(Integer))
    ''' gives two empty columns A and B; an odd count would index past the end.
    ''' </summary>
    Private Function Table(nom As String, ParamArray colonnes() As Object) As DataTable
        Dim dt As New DataTable(nom)
        For i As Integer = 0 To colonnes.Length - 1 Step 2
            dt.Columns.Add(CStr(colonnes(i)), CType(colonnes(i + 1), Type))
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Returns the first column of every row, in query order.
    ''' </summary>
    Private Function Colonne(sql As String) As Object()
        Return ADOTools.QueryToDataTable(Cn, sql).Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray
    End Function

    <Fact>
    Public Sub SqlExecuteScript_joue_les_lots_et_ignore_les_erreurs_sur_demande()
        Assert.Equal(2L, ADOTools.GetSelect(Cn, "SELECT COUNT(*) FROM OCRD"))
        Dim script As String = Ecrire("maj.sql", "UPDATE OCRD SET Solde=1" & vbLf & "GO" & vbLf & "UPDATE TableAbsente SET x=1" & vbLf & "GO" & vbLf & "UPDATE OCRD SET Solde=2")
        ' Without the third argument, the run stops at the failing second batch. The first update
        ' is then applied (MIN 1) and the third is not.
        Assert.ThrowsAny(Of Exception)(Sub() ADOTools.SqlExecuteScript(Cn, script))
        Assert.Equal(1L, ADOTools.GetSelect(Cn, "SELECT MIN(Solde) FROM OCRD"))
        ' With True the error is ignored and the third batch runs, so MIN(Solde) becomes 2.
        ADOTools.SqlExecuteScript(Cn, script, True)
        Assert.Equal(2L, ADOTools.GetSelect(Cn, "SELECT MIN(Solde) FROM OCRD"))
    End Sub

    <Fact>
    Public Sub GetSelect_rend_la_premiere_valeur_DBNull_ou_vide()
        ' Lowercase 'c001' finds 'C001' through the case-insensitive comparison that the schema
        ' comment describes. A missing row gives "", while a SQL NULL gives DBNull.
        Assert.Equal("Dupont", ADOTools.GetSelect(Cn, "SELECT CardName FROM OCRD WHERE CardCode='c001'"))
        Assert.Equal("", ADOTools.GetSelect(Cn, "SELECT CardName FROM OCRD WHERE CardCode='C999'"))
        ' An aggregate over no rows yields one NULL row, so the result is DBNull rather than "".
        Assert.IsType(Of DBNull)(ADOTools.GetSelect(Cn, "SELECT MAX(DocDate) FROM ORDR WHERE DocEntry=99"))
        Assert.IsType(Of DBNull)(ADOTools.GetSelect(Cn, "SELECT Solde FROM OCRD WHERE CardCode='C002'"))
    End Sub

    <Fact>
    Public Sub QueryToDataTable_rend_des_colonnes_typees_et_les_dates_en_Date()
        ' This overload takes the SQL first and the table name third, unlike the (Cn, sql) form
        ' used elsewhere.
        Dim dt As DataTable = ADOTools.QueryToDataTable("SELECT DocEntry, DocDate, CardCode, MAX(DocDate) AS Derniere FROM ORDR GROUP BY DocEntry ORDER BY DocDate DESC", Cn, "Cmdes")
        Assert.Equal("Cmdes", dt.TableName)
        Assert.Equal(GetType(Date), dt.Columns("DocDate").DataType)
        Assert.Equal({New Date(2025, 1, 5, 10, 30, 0), New Date(2024, 12, 31)}, dt.Rows.Cast(Of DataRow).Select(Function(r) CDate(r("DocDate"))).ToArray)
        Assert.Equal(New Date(2025, 1, 5, 10, 30, 0), dt.Rows(0)("Derniere"))
        Dim rs As New ADODB.Recordset
        ' CardCode is selected twice, and the duplicate name comes back as CardCode1. MoveNext
        ' skips C001 because RecordSetToDataTable reads from the current position, leaving only
        ' C002.
        rs.Open("SELECT OCRD.CardCode AS CardCode, * FROM OCRD ORDER BY CardCode", Cn)
        rs.MoveNext()
        Dim reste As DataTable = ADOTools.RecordSetToDataTable(rs, "")
        Assert.Equal({"CardCode", "CardCode1", "CardName", "Solde"}, reste.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray)
        Assert.Equal("C002", reste.Rows.Cast(Of DataRow).Single()("CardCode"))
    End Sub

    <Fact>
    Public Sub TableExists_par_le_catalogue_et_par_sonde_Access()
        ' OptimizationMode is shared state, so it is saved and restored in Finally to leave other
        ' tests in the mode they expect.
        Dim mode As ADOTools.enumModes = ADOTools.OptimizationMode
        Try
            For Each m As ADOTools.enumModes In {ADOTools.enumModes.ModeCompatible, ADOTools.enumModes.ModeAccess}
                ADOTools.OptimizationMode = m
                ' In both modes, a lowercase name and a bracketed name are found, and a table
                ' absent from the schema is not.
                Assert.True(ADOTools.TableExists(Cn, "ocrd"))
                Assert.True(ADOTools.TableExists(Cn, "[RDR1]"))
                Assert.False(ADOTools.TableExists(Cn, "IXVINOR_B1M_BPTAB"))
            Next
        Finally
            ADOTools.OptimizationMode = mode
        End Try
    End Sub

    <Fact>
    Public Sub BuildCreateTableSQLFromDataTable_cree_une_table_que_DataTableToDB_remplit()
        Dim dt As DataTable = Table("MG2S_B1M_BPTAB", "CardCode", GetType(String), "Nb", GetType(Integer), "Le", GetType(Date), "Mt", GetType(Decimal))
        dt.Rows.Add("C001", 3, New Date(2025, 3, 1), 12.5D)
        ' The generated CREATE TABLE brackets the column names and maps String to varchar(255).
        Dim sql As String = ADOTools.BuildCreateTableSQLFromDataTable(dt, "MG2S_B1M_BPTAB", True)
        Assert.Contains("[CardCode]  varchar(255)", sql)
        Cn.Execute(sql)
        Assert.True(ADOTools.TableExists(Cn, "MG2S_B1M_BPTAB"))
        ADOTools.DataTableToDB(dt, Cn, False, False, "", Nothing, "", Nothing, True, False, False)
        Dim lu As DataRow = ADOTools.QueryToDataTable(Cn, "SELECT * FROM [MG2S_B1M_BPTAB] WHERE CardCode='c001'").Rows(0)
        ' Read back by a lowercase key, all four types (text, integer, date, decimal) return equal
        ' to what was written.
        Assert.Equal({"C001", 3, New Date(2025, 3, 1), 12.5D}, lu.ItemArray.Select(Function(v) CObj(v)).ToArray)
    End Sub

    <Fact>
    Public Sub DataTableToDB_insere_puis_remplace_depuis_une_seconde_connexion()
        Dim synchro As ADODB.Connection = Ouvrir("b1.mdb")
        Try
            ' Inconnue has no matching column in ORDR. The assertions only check the columns that
            ' exist.
            Dim dt As DataTable = Table("ORDR", "DocEntry", GetType(Integer), "DocDate", GetType(Date), "CardCode", GetType(String), "Inconnue", GetType(String))
            dt.Rows.Add(3, New Date(2025, 2, 1), "C001", "x")
            dt.Rows.Add(4, New Date(2024, 6, 15), "L'Ours", "y")
            ADOTools.DataTableToDB(dt, synchro, False, False, "", Nothing, "", Nothing, True, False, False)
            ' Dates du script (#...#) et de DataTableToDB (Format(...)) : lues en Date et triées ensemble
            Assert.Equal({4, 1, 2, 3}, Colonne("SELECT DocEntry FROM ORDR ORDER BY DocDate").Select(Function(v) CInt(v)).ToArray)
            ' The main connection sees the rows written through the second connection.
            Assert.Equal(New Date(2025, 2, 1), ADOTools.GetSelect(Cn, "SELECT DocDate FROM ORDR WHERE DocEntry=3"))
            Assert.Equal("L'Ours", ADOTools.GetSelect(Cn, "SELECT CardCode FROM ORDR WHERE DocEntry=4"))
            ' With the third and tenth arguments True, ORDR ends up holding only the two rows of
            ' dt, and script rows 1 and 2 are gone.
            ADOTools.DataTableToDB(dt, synchro, True, False, "", Nothing, "", Nothing, True, True, False)
            Assert.Equal({3, 4}, Colonne("SELECT DocEntry FROM ORDR ORDER BY DocEntry").Select(Function(v) CInt(v)).ToArray)
        Finally
            synchro.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DataTableToDB_met_a_jour_par_cle_sans_casse_et_garde_les_autres_lignes()
        Dim dt As DataTable = Table("OCRD", "CardCode", GetType(String), "CardName", GetType(String), "Solde", GetType(Double))
        dt.Rows.Add("c001", "Dupont SA", 12)
        dt.Rows.Add("C003", "Durand", 1.5)
        ' With CardCode as the key, 'c001' updates the existing 'C001' row without regard to case.
        ' C003 is inserted and C002 is left as it was.
        ADOTools.DataTableToDB(dt, Cn, False, False, "CardCode", Nothing, "", Nothing, True, False, True)
        Assert.Equal({"Dupont SA", "Martin", "Durand"}, Colonne("SELECT CardName FROM OCRD ORDER BY CardCode").Select(Function(v) CStr(v)).ToArray)
        ' Written as a Double 12, Solde reads back as the Decimal 12D.
        Assert.Equal(12D, ADOTools.GetSelect(Cn, "SELECT Solde FROM OCRD WHERE CardCode='C001'"))
    End Sub

    <Fact>
    Public Sub DataTableToDB_remplace_les_enfants_des_seuls_parents_recus_et_DataSetToDB_vide_puis_charge()
        Dim parents As DataTable = Table("ORDR", "DocEntry", GetType(Integer))
        parents.Rows.Add(1)
        Dim lignes As DataTable = Table("RDR1", "DocEntry", GetType(Integer), "LineNum", GetType(Integer), "Quantity", GetType(Double))
        lignes.Rows.Add(1, 0, 7)
        lignes.Rows.Add(1, 5, 8)
        ' With parents holding DocEntry 1, lines (1,0) and (1,1) are replaced by the received
        ' (1,0,7) and (1,5,8), while line (2,0,3) of the other order stays.
        ADOTools.DataTableToDB(lignes, Cn, False, False, "DocEntry,LineNum", parents, "DocEntry", Nothing, True, False, False)
        Assert.Equal({"1-0-7", "1-5-8", "2-0-3"}, ADOTools.QueryToDataTable(Cn, "SELECT DocEntry, LineNum, Quantity FROM RDR1 ORDER BY DocEntry, LineNum").Rows.Cast(Of DataRow).Select(Function(r) String.Join("-", r.ItemArray)).ToArray)

        Dim ds As New DataSet
        ds.Tables.Add(lignes)
        ds.Tables.Add(Table("OCLG", "ClgCode", GetType(Integer), "Recontact", GetType(Date)))
        ds.Tables("OCLG").Rows.Add(9, New Date(2025, 4, 2))
        ' With True, each target table is emptied and then loaded. RDR1 keeps only the 2 rows of
        ' lignes, and OCLG receives ClgCode 9.
        ADOTools.DataSetToDB(ds, Cn, True, Nothing, Nothing)
        Assert.Equal(2L, ADOTools.GetSelect(Cn, "SELECT COUNT(*) FROM RDR1"))
        Assert.Equal(New Date(2025, 4, 2), ADOTools.GetSelect(Cn, "SELECT Recontact FROM OCLG WHERE ClgCode=9"))
    End Sub

    <Fact>
    Public Sub SynchroQuerying_annule_ou_valide_la_transaction()
        Dim sq As New ADOTools.SynchroQuerying(Cn)
        sq.BeginTrans()
        sq.ExecuteQuery("DELETE FROM OCRD")
        ' The rollback undoes the DELETE, so both clients are still there.
        sq.RollbackTrans()
        Assert.Equal(2L, ADOTools.GetSelect(Cn, "SELECT COUNT(*) FROM OCRD"))
        sq.BeginTrans()
        sq.ExecuteQuery("UPDATE OCRD SET Solde=0")
        sq.CommitTrans()
        ' The commit is checked through a separate connection on the same file, not only within
        ' the transaction's own connection.
        Dim autre As ADODB.Connection = Ouvrir("b1.mdb")
        Assert.Equal(0L, ADOTools.GetSelect(autre, "SELECT SUM(Solde) FROM OCRD"))
        autre.Close()
    End Sub

    <Fact>
    Public Sub ReqToCSV_ecrit_entete_et_lignes_et_refuse_un_resultat_vide()
        ' Fields are separated by semicolons, text is quoted and numbers are not. The NULL Solde
        ' of C002 leaves an empty field after the separator.
        Dim fichier As String = ADOTools.ReqToCSV(Cn, "SELECT CardCode, Solde FROM OCRD ORDER BY CardCode", "", Dossier, Path.Combine(Dossier, "clients.csv"))
        Assert.Equal({"""CardCode"";""Solde""", """C001"";10.5", """C002"";"}, File.ReadAllLines(fichier))
        ' An empty result raises exactly Exception, not a subtype, since Assert.Throws checks the
        ' precise type.
        Assert.Throws(Of Exception)(Function() ADOTools.ReqToCSV(Cn, "SELECT * FROM OCRD WHERE 1=2", "", Dossier, "vide"))
    End Sub

    <Fact>
    Public Sub CopyTable_recree_la_table_dans_un_autre_fichier()
        Dim dest As ADODB.Connection = Ouvrir("copie.mdb")
        Try
            Assert.True(ADOTools.CopyTable(Cn, dest, "ORDR"))
            Dim dt As DataTable = ADOTools.QueryToDataTable(dest, "SELECT DocEntry, DocDate, CardCode, Comments FROM ORDR WHERE CardCode='c001'")
            ' The NULL Comments comes back as "", and the lowercase filter matches 'C001' in the
            ' copy too.
            Assert.Equal({1, New Date(2024, 12, 31), "C001", ""}, dt.Rows(0).ItemArray)
            Assert.Equal(2L, ADOTools.GetSelect(dest, "SELECT COUNT(*) FROM ORDR"))
            ' Hors Access, les dates sont écrites {ts '...'} (ODBC) et relues telles quelles
            Assert.True(ADOTools.CopyTable(Cn, dest, "ORDR", "ORDR2", "SQLServer", pFiltre:="DocEntry=2"))
            Assert.Equal(CObj(New Date(2025, 1, 5, 10, 30, 0)), ADOTools.GetSelect(dest, "SELECT DocDate FROM ORDR2"))
            ' Une colonne image (binaire long) n'entre ni dans la liste des colonnes ni dans les valeurs
            Cn.Execute("CREATE TABLE IMG (Code varchar(10), Photo image)")
            Cn.Execute("INSERT INTO IMG (Code) VALUES ('A1')")
            Assert.True(ADOTools.CopyTable(Cn, dest, "IMG"))
            Assert.Equal("A1", ADOTools.GetSelect(dest, "SELECT Code FROM IMG"))
        Finally
            dest.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Index_crees_puis_tous_supprimes()
        Assert.True(ADOTools.AddIndex_Access(Cn, "OCRD", "IX_Nom", "[CardName]"))
        ' The index is checked in sqlite_master, the catalogue of the file behind the connection.
        Assert.Equal(1L, ADOTools.GetSelect(Cn, "SELECT COUNT(*) FROM sqlite_master WHERE type='index' AND name='IX_Nom'"))
        ' DropAllIndexes_Access takes the table name in brackets.
        Assert.True(ADOTools.DropAllIndexes_Access(Cn, "[OCRD]"))
        Assert.Equal(0L, ADOTools.GetSelect(Cn, "SELECT COUNT(*) FROM sqlite_master WHERE type='index' AND name='IX_Nom'"))
    End Sub

    <Fact>
    Public Sub SQL_Jet_des_ecrans_IIF_IsNull_Format_Fix_STR_plus_dates_et_jointures()
        ' Order 2 has DocNum -1, so cDocNum is its bracketed DATES value, and its line gives 3-3 =
        ' 0 of 3. For order 1, Quantity sums to 15, and SUM skips the NULL OpenQty to give 4, so
        ' 15-4 = 11 and LineTotal is 120.5+30 = 150.5. STR pads with a leading space for the sign.
        Dim dt As DataTable = ADOTools.QueryToDataTable(Cn,
            "SELECT IIF(DocNum=-1,'['+T0.U_MG2S_B1M_DATES+']',STR(DocNum)) AS cDocNum, FORMAT(DocDate,'dd/mm/yyyy') AS cDocDate, " &
            " STR(IIF(ISNULL(SUM(T1.Quantity)-SUM(T1.OpenQty)),0,SUM(T1.Quantity)-SUM(T1.OpenQty)))+'/'+STR(IIF(ISNULL(SUM(T1.Quantity)),0,SUM(T1.Quantity))) AS QteLivTotal, " &
            " FORMAT(SUM(T1.LineTotal), ""Currency"") AS DocTotal, T2.CardName AS [Nom du client] " &
            "FROM ((ORDR T0 INNER JOIN RDR1 T1 ON T0.DocEntry=T1.DocEntry) INNER JOIN OCRD T2 ON T2.CardCode=T0.CardCode) " &
            "WHERE T0.DocDate >= #12/31/2024# GROUP BY T0.DocEntry, IIF(DocNum=-1,'['+T0.U_MG2S_B1M_DATES+']',STR(DocNum)), DocNum, DocDate, T2.CardName ORDER BY DocDate DESC")
        ' Order 2's 'c002' joins to OCRD's 'C002' because comparison ignores case.
        Assert.Equal({"[20250105103000]", "05/01/2025", " 0/ 3", Strings.Format(15.0, "Currency"), "Martin"}, dt.Rows(0).ItemArray)
        Assert.Equal({" 101", "31/12/2024", " 11/ 15", Strings.Format(150.5, "Currency"), "Dupont"}, dt.Rows(1).ItemArray)
        ' BeginTime 930 gives Fix(930/100) = 9, formatted "09", and 930-900 = 30, formatted "30",
        ' for "09:30".
        Assert.Equal("09:30", ADOTools.GetSelect(Cn, "SELECT IIF(IsNull(T1.BeginTime),'',Format(Fix(BeginTime/100),'00')+':'+Format(BeginTime-(Fix(BeginTime/100)*100),'00')) FROM OCLG T1"))
        ' Recontact is NULL, so IIF returns the empty string instead of a date.
        Assert.Equal("", ADOTools.GetSelect(Cn, "SELECT IIF(IsNull(Recontact),'',Recontact) FROM OCLG"))
    End Sub

    <Fact>
    Public Sub ShowSQLResult_ouvre_la_fenetre_avec_les_lignes()
        ' The form is found among the open forms and closed in Finally, so no window is left over
        ' for later tests.
        ADOTools.ShowSQLResult(Cn, "SELECT * FROM OCRD", "Clients", False, Nothing, False)
        Dim frm As Form = Application.OpenForms.OfType(Of frmADOSQLResult).Single
        Try
            Assert.Equal("Clients", frm.Text)
            Assert.Equal(2, frm.Controls.OfType(Of DataGridView).Single.Rows.Count)
        Finally
            frm.Close()
        End Try
    End Sub
End Class
