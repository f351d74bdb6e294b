' Offers the same recordset-style cursor over an OLE DB data reader. Open executes a command at
' once and reads the first row, MoveNext advances, EOF flags the end, and Close closes the reader.
' Unlike the ODBC version, the default indexer returns the raw column value rather than a field
' object, and there is no way to restart from the first row. Both Open overloads catch errors into
' LastError, and Fields receives the reader only inside Open.
Imports System.Data
Imports System.Data.OleDb

Public Class ADONET_OLERecordset

    Private _EOF As Boolean = True
    Private Tb As OleDbDataReader
    Public LastError As String = ""

    Public Fields As New clsFields(Tb)

    ''' <summary>
    ''' Declared without a type, so it returns the Boolean boxed as Object.
    ''' </summary>
    Public ReadOnly Property EOF
        Get
            Return _EOF
        End Get
    End Property

    ''' <summary>
    ''' Reads from whatever row the reader is on now. Before Open the reader is Nothing, so this
    ''' throws.
    ''' </summary>
    Default Public ReadOnly Property FieldValue(pFieldName As String)
        Get
            Return Tb.Item(pFieldName)
        End Get
    End Property

    Default Public ReadOnly Property FieldValue(pIndexField As Integer)
        Get
            Return Tb.Item(pIndexField)
        End Get
    End Property

    Public Function Open(pReqSql As String, pCnx As OleDbConnection) As Boolean
        Try
            Dim pCmd As New OleDbCommand(pReqSql, pCnx)
            Tb = pCmd.ExecuteReader
            _EOF = Not Tb.Read
            Fields.SetTb(Tb)
            Return True
        Catch ex As Exception
            LastError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The caller's command is executed right here, so its connection must already be open.
    ''' </summary>
    Public Function Open(pCmd As OleDbCommand) As Boolean
        Try
            Tb = pCmd.ExecuteReader
            _EOF = Not Tb.Read
            Fields.SetTb(Tb)
            Return True
        Catch ex As Exception
            LastError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' If Read throws, EOF keeps its previous value and False is returned, so a loop that tests
    ''' only EOF should also check this result.
    ''' </summary>
    Public Function MoveNext() As Boolean
        Try
            _EOF = Not Tb.Read
            Return True
        Catch ex As Exception
            LastError = ex.Message
            Return False
        End Try
    End Function

    Public Function Close() As Boolean
        Try
            Tb.Close()
            Return True
        Catch ex As Exception
            LastError = ex.Message
            Return False
        End Try
    End Function

    <System.Reflection.DefaultMember("Value")>
    Public Class clsField
        Private Tb As OleDbDataReader
        Private FieldIndex As Integer

        ''' <summary>
        ''' The index arrives as Object and is converted with CInt, so both GetOrdinal's Integer and
        ''' any integral value are accepted.
        ''' </summary>
        Public Sub New(pTb As OleDbDataReader, pFieldIndex As Object)
            Tb = pTb
            FieldIndex = CInt(pFieldIndex)
        End Sub

        Public Sub SetTb(pTb As OleDbDataReader)
            Tb = pTb
        End Sub

        Public Sub SetField(pFieldIndex As Integer)
            FieldIndex = pFieldIndex
        End Sub

        ReadOnly Property Value As Object
            Get
                Return Tb.Item(FieldIndex)
            End Get
        End Property

        ReadOnly Property Type As String
            Get
                Return Tb.GetDataTypeName(FieldIndex)
            End Get
        End Property

        ReadOnly Property Name As String
            Get
                Return Tb.GetName(FieldIndex)
            End Get
        End Property

        ''' <summary>
        ''' Uses the same parsing as the ODBC class: "CHAR(10)" yields 10, a bare CHAR type name
        ''' yields 1, and anything else yields -1.
        ''' </summary>
        ReadOnly Property DefinedSize As Integer
            Get
                Dim Ret As Integer
                Dim sType As String = Tb.GetDataTypeName(FieldIndex)
                If sType.Contains("CHAR") Then
                    If sType.Contains("(") Then Ret = CInt(sType.Substring(sType.IndexOf("(") + 1, sType.IndexOf(")") - (sType.IndexOf("(") + 1))) Else Ret = 1
                Else
                    Ret = -1
                End If
                Return Ret
            End Get
        End Property
    End Class

    Public Class clsFields
        Private Tb As OleDbDataReader

        Public Sub New(pTb As OleDbDataReader)
            Tb = pTb
        End Sub

        Public Sub SetTb(pTb As OleDbDataReader)
            Tb = pTb
        End Sub

        Default ReadOnly Property Field(pFieldName As String) As clsField
            Get
                Return New clsField(Tb, Tb.GetOrdinal(pFieldName))
            End Get
        End Property

        Default ReadOnly Property Field(pIndexField As Integer) As clsField
            Get
                Return New clsField(Tb, pIndexField)
            End Get
        End Property

        ''' <summary>
        ''' Untyped, so FieldCount's Integer comes back as Object.
        ''' </summary>
        ReadOnly Property Count
            Get
                Return Tb.FieldCount
            End Get
        End Property
    End Class
End Class
