' Remplaçant de l'interop COM ADODB/ADOX (Access) travaillant sur SQLite : Recordset, Fields, Field
Imports System.Linq
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB

    Friend Class Colonne
        Public Nom As String
        Public Type As DataTypeEnum
        Public Taille As Integer
    End Class

    ''' <summary>Colonnes et lignes lues d'un résultat SQLite, valeurs rendues comme ADO sur Jet.</summary>
    Friend Class Resultat
        Public ReadOnly Colonnes As New List(Of Colonne)
        Public ReadOnly Lignes As New List(Of Object())
        Private Shared ReadOnly RxDateStockee As New Regex("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d$")

        Public Sub Lire(rd As SqliteDataReader)
            Dim n As Integer = rd.FieldCount
            Dim declares(n - 1) As DataTypeEnum?
            For k As Integer = 0 To n - 1
                Dim taille As Integer
                declares(k) = JetSql.TypeAdo(rd.GetDataTypeName(k), taille)
                Colonnes.Add(New Colonne With {.Nom = rd.GetName(k), .Type = If(declares(k), DataTypeEnum.adVarWChar), .Taille = taille})
            Next
            While rd.Read()
                Dim ligne(n - 1) As Object
                For k As Integer = 0 To n - 1
                    ligne(k) = Valeur(rd, k, declares(k))
                Next
                Lignes.Add(ligne)
            End While
            ' Colonne calculée (MAX(date), COUNT...) : type tiré de sa première valeur non nulle
            For k As Integer = 0 To n - 1
                If declares(k).HasValue Then Continue For
                Dim kc As Integer = k
                Dim v As Object = Lignes.Select(Function(l) l(kc)).FirstOrDefault(Function(x) Not TypeOf x Is DBNull)
                Dim c As Colonne = Colonnes(k)
                If TypeOf v Is Long Then
                    c.Type = DataTypeEnum.adBigInt
                ElseIf TypeOf v Is Double Then
                    c.Type = DataTypeEnum.adDouble
                ElseIf TypeOf v Is Byte() Then
                    c.Type = DataTypeEnum.adLongVarBinary
                ElseIf TypeOf v Is String AndAlso RxDateStockee.IsMatch(CStr(v)) Then
                    c.Type = DataTypeEnum.adDate
                    For Each l As Object() In Lignes
                        Dim d As Date
                        If JetSql.LireDate(l(k), d) Then l(k) = d
                    Next
                End If
                c.Taille = If(c.Type = DataTypeEnum.adVarWChar, -1, 8)
            Next
        End Sub

        Private Shared Function Valeur(rd As SqliteDataReader, k As Integer, t As DataTypeEnum?) As Object
            Dim v As Object
            Try
                v = rd.GetValue(k)
            Catch ex As Exception
                ' Valeur hors de son type déclaré : le texte brut, comme écrit
                Try
                    v = rd.GetString(k)
                Catch ex2 As Exception
                    Return DBNull.Value
                End Try
            End Try
            Dim d As Date
            If t = DataTypeEnum.adDate AndAlso TypeOf v Is String AndAlso JetSql.LireDate(v, d) Then Return d
            ' Entier long de Jet (INTEGER de SQLite) : Integer comme sous ADO
            ' REAL (adDouble) : Mono.Data.Sqlite le rend en Single, relu en Double tel que stocké
            If t = DataTypeEnum.adDouble AndAlso TypeOf v Is Single Then Return rd.GetDouble(k)
            If t = DataTypeEnum.adInteger AndAlso TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
            Return v
        End Function
    End Class

    ''' <summary>
    ''' Recordset à curseur client : Open lit toutes les lignes et se place sur la première. Un Open
    ''' sur un Recordset encore ouvert le referme d'abord.
    ''' </summary>
    Public Class Recordset
        Private Res As Resultat
        Private Position As Integer
        Private _Fields As Fields
        Private _Source As String = ""

        ''' <summary>
        ''' Set but never read in this stub; ADO uses it to pick a client or server cursor.
        ''' </summary>
        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer

        ''' <summary>
        ''' CursorType, LockType and Options are ignored, and every row is read at once as with a
        ''' static client cursor. A connection string, which ADO accepts as ActiveConnection, fails
        ''' the cast to Connection here.
        ''' </summary>
        Public Sub Open(Optional Source As Object = Nothing, Optional ActiveConnection As Object = Nothing, Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional Options As Integer = -1)
            Dim cn As Connection = ActiveConnection
            If cn Is Nothing Then Throw New InvalidOperationException("Recordset.Open sans connexion.")
            Dim nb As Integer
            Charger(CStr(Source), cn.Lire(CStr(Source), Nothing, nb))
        End Sub

        Friend Sub Charger(source As String, r As Resultat)
            _Source = source
            Position = 0
            If r.Colonnes.Count = 0 Then
                Res = Nothing
                _Fields = Nothing
            Else
                Res = r
                _Fields = New Fields(Me)
            End If
        End Sub

        Private Function Ouvert() As Resultat
            If Res Is Nothing Then Throw New InvalidOperationException("Opération impossible : le Recordset est fermé.")
            Return Res
        End Function

        Friend ReadOnly Property Colonnes As List(Of Colonne)
            Get
                Return Ouvert().Colonnes
            End Get
        End Property

        Friend Function ValeurCourante(k As Integer) As Object
            If EOF Then Throw New InvalidOperationException("BOF ou EOF est vrai, ou l'enregistrement courant a été supprimé.")
            Return Res.Lignes(Position)(k)
        End Function

        Public ReadOnly Property Fields As Fields
            Get
                Ouvert()
                Return _Fields
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Return Fields(Index)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return Position >= Ouvert().Lignes.Count
            End Get
        End Property

        Public ReadOnly Property State As Integer
            Get
                Return If(Res Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        ''' <summary>
        ''' Always the number of rows read, where ADO gives -1 on a forward-only cursor that cannot
        ''' count them.
        ''' </summary>
        Public ReadOnly Property RecordCount As Integer
            Get
                Return Ouvert().Lignes.Count
            End Get
        End Property

        Public ReadOnly Property Source As String
            Get
                Return _Source
            End Get
        End Property

        Public Sub MoveNext()
            If EOF Then Throw New InvalidOperationException("BOF ou EOF est vrai : MoveNext impossible.")
            Position += 1
        End Sub

        Public Sub Close()
            Ouvert()
            Res = Nothing
            _Fields = Nothing
        End Sub

        ''' <summary>
        ''' Ce que fait OleDbDataAdapter.Fill(DataTable, Recordset) : ajoute les lignes restantes à la
        ''' table (colonnes créées au besoin) ; le Recordset reste ouvert, en fin de lignes.
        ''' </summary>
        Public Function Fill(dataTable As DataTable) As Integer
            Dim cols As List(Of Colonne) = Colonnes
            Dim noms(cols.Count - 1) As String
            For k As Integer = 0 To cols.Count - 1
                ' Noms en double (SELECT a, * ...) : a, a1, a2... comme l'adaptateur
                Dim nom As String = cols(k).Nom
                Dim i As Integer = 0
                Do While Array.IndexOf(noms, nom, 0, k) >= 0
                    i += 1
                    nom = cols(k).Nom & i.ToString
                Loop
                noms(k) = nom
                If Not dataTable.Columns.Contains(nom) Then dataTable.Columns.Add(nom, JetSql.TypeNet(cols(k).Type))
            Next
            Dim ajout As Integer = 0
            dataTable.BeginLoadData()
            Do While Not EOF
                Dim ligne As DataRow = dataTable.NewRow()
                For k As Integer = 0 To cols.Count - 1
                    ligne(noms(k)) = Res.Lignes(Position)(k)
                Next
                dataTable.Rows.Add(ligne)
                ajout += 1
                Position += 1
            Loop
            dataTable.EndLoadData()
            Return ajout
        End Function

        ''' <summary>
        ''' Ce que fait OleDbDataAdapter.Fill(DataSet, Recordset, nom) : ajoute les lignes à la table
        ''' nom du DataSet (créée au besoin) puis ferme le Recordset.
        ''' </summary>
        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            If Not dataSet.Tables.Contains(srcTable) Then dataSet.Tables.Add(srcTable)
            Fill = Fill(dataSet.Tables(srcTable))
            Close()
        End Function
    End Class

    Public Class RecordsetClass
        Inherits Recordset
    End Class

    Public Class Fields
        Implements IEnumerable
        Private ReadOnly Liste As New List(Of Field)

        Friend Sub New(rs As Recordset)
            For k As Integer = 0 To rs.Colonnes.Count - 1
                Liste.Add(New Field(rs, k))
            Next
        End Sub

        ''' <summary>Par position (nombre) ou par nom (texte ou autre objet, sans casse, premier trouvé).</summary>
        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                If Not TypeOf Index Is String AndAlso Information.IsNumeric(Index) Then
                    Dim i As Integer = CInt(Index)
                    If i >= 0 AndAlso i < Liste.Count Then Return Liste(i)
                Else
                    Dim nom As String = CStr(Index)
                    For Each f As Field In Liste
                        If String.Equals(f.Name, nom, StringComparison.OrdinalIgnoreCase) Then Return f
                    Next
                End If
                Throw New ArgumentException("Élément introuvable dans la collection : " & CStr(Index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Liste.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Liste.GetEnumerator()
        End Function
    End Class

    Public Class Field
        Private ReadOnly Rs As Recordset
        Private ReadOnly K As Integer

        Friend Sub New(rs As Recordset, k As Integer)
            Me.Rs = rs
            Me.K = k
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Rs.Colonnes(K).Nom
            End Get
        End Property

        ''' <summary>Valeur de la ligne courante : DBNull pour NULL, Date pour une colonne date.</summary>
        Public ReadOnly Property Value As Object
            Get
                ' Read-only here, whereas ADO's Field.Value can also be assigned to change the
                ' current record.
                Return Rs.ValeurCourante(K)
            End Get
        End Property

        Public ReadOnly Property Type As DataTypeEnum
            Get
                Return Rs.Colonnes(K).Type
            End Get
        End Property

        Public ReadOnly Property DefinedSize As Integer
            Get
                Return Rs.Colonnes(K).Taille
            End Get
        End Property
    End Class
End Namespace
