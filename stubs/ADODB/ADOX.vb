' Remplaçant de l'interop COM ADOX (catalogue Access) travaillant sur SQLite : tables, colonnes et index lus dans sqlite_master
Namespace ADOX

    Public Class Column
        Private ReadOnly Cn As ADODB.Connection
        Private ReadOnly Table As String
        Private _Name As String

        Friend Sub New(cn As ADODB.Connection, table As String, nom As String)
            Me.Cn = cn
            Me.Table = table
            _Name = nom
        End Sub

        ''' <summary>Changer le nom renomme la colonne dans la base.</summary>
        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(value As String)
                Cn.Execute("ALTER TABLE [" & Table & "] RENAME COLUMN [" & _Name & "] TO [" & value & "]")
                _Name = value
            End Set
        End Property
    End Class

    Public Class Index
        ''' <summary>
        ''' Only the name is kept in this stub, whereas an ADOX Index also exposes Columns, Unique
        ''' and PrimaryKey.
        ''' </summary>
        Public Property Name As String
    End Class

    Public Class Table
        Private ReadOnly Cn As ADODB.Connection
        Public Property Name As String

        Friend Sub New(cn As ADODB.Connection, nom As String)
            Me.Cn = cn
            Name = nom
        End Sub

        Public ReadOnly Property Columns(Name As Object) As Column
            Get
                Dim rs As ADODB.Recordset = Cn.Execute("SELECT * FROM [" & Me.Name & "] WHERE 1=2")
                For Each f As ADODB.Field In rs.Fields
                    If String.Equals(f.Name, CStr(Name), StringComparison.OrdinalIgnoreCase) Then Return New Column(Cn, Me.Name, f.Name)
                Next
                Throw New ArgumentException("Colonne introuvable : " & CStr(Name))
            End Get
        End Property

        ''' <summary>Index créés par CREATE INDEX (pas ceux que SQLite tient pour les clés).</summary>
        Public ReadOnly Property Indexes As List(Of Index)
            Get
                Dim liste As New List(Of Index)
                ' SQLite leaves the sql of its own key indexes empty, so they are left out here
                ' and a primary key never shows up. In ADOX, by contrast, the primary key is
                ' listed as an index with PrimaryKey true.
                Dim rs As ADODB.Recordset = Cn.Execute("SELECT name FROM sqlite_master WHERE type='index' AND sql IS NOT NULL AND tbl_name='" & Name.Replace("'", "''") & "' COLLATE NOCASE")
                Do While Not rs.EOF
                    liste.Add(New Index With {.Name = CStr(rs.Fields(0).Value)})
                    rs.MoveNext()
                Loop
                Return liste
            End Get
        End Property
    End Class

    Public Class Tables
        Private ReadOnly Liste As New List(Of Table)

        Friend Sub New(cn As ADODB.Connection)
            If cn Is Nothing Then Return
            Dim rs As ADODB.Recordset = cn.Execute("SELECT name FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' ORDER BY name")
            Do While Not rs.EOF
                Liste.Add(New Table(cn, CStr(rs.Fields(0).Value)))
                rs.MoveNext()
            Loop
        End Sub

        ''' <summary>Par position ou par nom (sans casse).</summary>
        Default Public ReadOnly Property Item(Index As Object) As Table
            Get
                If Not TypeOf Index Is String AndAlso Information.IsNumeric(Index) Then
                    Dim i As Integer = CInt(Index)
                    If i >= 0 AndAlso i < Liste.Count Then Return Liste(i)
                Else
                    For Each t As Table In Liste
                        If String.Equals(t.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return t
                    Next
                End If
                Throw New ArgumentException("Table introuvable dans le catalogue : " & CStr(Index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Liste.Count
            End Get
        End Property
    End Class

    Public Class Catalog
        Private _ActiveConnection As ADODB.Connection
        Private _Tables As New Tables(Nothing)

        Public Property ActiveConnection As Object
            Get
                Return _ActiveConnection
            End Get
            Set(value As Object)
                ' Only a Connection object works here, while ADOX also accepts a connection
                ' string.
                _ActiveConnection = value
                _Tables = New Tables(_ActiveConnection)
            End Set
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return _Tables
            End Get
        End Property
    End Class
End Namespace
