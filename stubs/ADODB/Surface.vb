' SQUELETTE PROVISOIRE : surface appelée d'ADODB/ADOX (remplacé par l'implémentation SQLite)
Namespace ADODB
    Public Enum DataTypeEnum
        adEmpty = 0 : adSmallInt = 2 : adInteger = 3 : adSingle = 4 : adDouble = 5 : adCurrency = 6 : adDate = 7
        adBSTR = 8 : adBoolean = 11 : adVariant = 12 : adDecimal = 14 : adTinyInt = 16 : adUnsignedTinyInt = 17
        adUnsignedSmallInt = 18 : adUnsignedInt = 19 : adBigInt = 20 : adUnsignedBigInt = 21 : adBinary = 128
        adChar = 129 : adWChar = 130 : adNumeric = 131 : adDBDate = 133 : adDBTime = 134 : adDBTimeStamp = 135
        adPropVariant = 138 : adVarNumeric = 139 : adVarChar = 200 : adLongVarChar = 201 : adVarWChar = 202
        adLongVarWChar = 203 : adVarBinary = 204 : adLongVarBinary = 205 : adArray = &H2000
    End Enum
    Public Enum CursorLocationEnum
        adUseServer = 2 : adUseClient = 3
    End Enum
    Public Enum CursorTypeEnum
        adOpenUnspecified = -1 : adOpenForwardOnly = 0 : adOpenKeyset = 1 : adOpenDynamic = 2 : adOpenStatic = 3
    End Enum
    Public Enum LockTypeEnum
        adLockUnspecified = -1 : adLockReadOnly = 1 : adLockPessimistic = 2 : adLockOptimistic = 3 : adLockBatchOptimistic = 4
    End Enum
    Public Enum CommandTypeEnum
        adCmdUnspecified = -1 : adCmdText = 1 : adCmdTable = 2 : adCmdStoredProc = 4
    End Enum
    Public Enum ConnectModeEnum
        adModeUnknown = 0
    End Enum
    Public Enum SaveOptionsEnum
        adSaveCreateNotExist = 1 : adSaveCreateOverWrite = 2
    End Enum
    Public Enum StreamTypeEnum
        adTypeBinary = 1 : adTypeText = 2
    End Enum

    Public Class Connection
        Public Property ConnectionString As String
        Public Property CursorLocation As CursorLocationEnum
        Public Property CommandTimeout As Integer = 30
        Public Sub Open(Optional ConnectionString As String = "", Optional UserID As String = "", Optional Password As String = "", Optional Options As Integer = -1)
        End Sub
        Public Sub Close()
        End Sub
        Public Function Execute(CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional Options As Integer = -1) As Recordset
            Return Nothing
        End Function
        Public Function BeginTrans() As Integer
            Return 1
        End Function
        Public Sub CommitTrans()
        End Sub
        Public Sub RollbackTrans()
        End Sub
    End Class

    Public Class Field
        Public ReadOnly Property Name As String
        Public ReadOnly Property Value As Object
        Public ReadOnly Property Type As DataTypeEnum
        Public ReadOnly Property DefinedSize As Integer
    End Class

    Public Class Fields
        Implements IEnumerable
        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property Count As Integer
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return New List(Of Field)().GetEnumerator()
        End Function
    End Class

    Public Class Recordset
        Public Property CursorLocation As CursorLocationEnum
        Public ReadOnly Property Fields As Fields
        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Return Fields(Index)
            End Get
        End Property
        Public ReadOnly Property EOF As Boolean
        Public ReadOnly Property RecordCount As Integer
        Public ReadOnly Property Source As String
        Public Sub Open(Optional Source As Object = Nothing, Optional ActiveConnection As Object = Nothing, Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional Options As Integer = -1)
        End Sub
        Public Sub MoveNext()
        End Sub
        Public Sub Close()
        End Sub
    End Class

    Public Class RecordsetClass
        Inherits Recordset
    End Class

    Public Class Parameter
        Public Property Value As Object
    End Class

    Public Class Parameters
        Default Public ReadOnly Property Item(Index As Object) As Parameter
            Get
                Return Nothing
            End Get
        End Property
        Public Sub Refresh()
        End Sub
    End Class

    Public Class Command
        Public Property CommandText As String
        Public Property CommandType As CommandTypeEnum
        Public Property CommandTimeout As Integer
        Public Property Prepared As Boolean
        Public Property ActiveConnection As Connection
        Public ReadOnly Property Parameters As New Parameters
        Public Function Execute(Optional ByRef RecordsAffected As Object = Nothing, Optional Parameters As Object = Nothing, Optional Options As Integer = -1) As Recordset
            Return Nothing
        End Function
    End Class

    Public Class Stream
        Public Property Type As StreamTypeEnum
        Public Sub Open(Optional Source As Object = Nothing, Optional Mode As ConnectModeEnum = ConnectModeEnum.adModeUnknown)
        End Sub
        Public Sub Write(Buffer As Object)
        End Sub
        Public Sub SaveToFile(FileName As String, Optional Options As SaveOptionsEnum = SaveOptionsEnum.adSaveCreateNotExist)
        End Sub
        Public Sub Close()
        End Sub
    End Class
End Namespace

Namespace ADOX
    Public Class Column
        Public Property Name As String
    End Class
    Public Class Index
        Public Property Name As String
    End Class
    Public Class Table
        Public Property Name As String
        Public ReadOnly Property Columns(Name As Object) As Column
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property Indexes As New List(Of Index)
    End Class
    Public Class Tables
        Default Public ReadOnly Property Item(Index As Object) As Table
            Get
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property Count As Integer
    End Class
    Public Class Catalog
        Public Property ActiveConnection As Object
        Public ReadOnly Property Tables As New Tables
    End Class
End Namespace
