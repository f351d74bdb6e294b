' Wraps an ODBC command and its forward-only data reader in a recordset-style cursor. Open stores
' or builds the command, MoveFirst executes it and reads the first row, MoveNext advances, and EOF
' reports when no row is current. Columns are reached through clsField objects that hold the
' reader and a column ordinal and read the column only when asked, whether they come from the
' default indexer or from Fields. Fields is created while the reader is still Nothing and only
' becomes usable once MoveFirst hands it the reader, so Open must come first. The methods that
' catch errors keep the message in LastError.
Imports System.Data
Imports System.Data.Odbc

Public Class ADONET_ODBCRecordset

    ''' <summary>
    ''' Starts True, so a recordset that was never opened reads as having no current row.
    ''' </summary>
    Private _EOF As Boolean = True
    Private MyDataReader As OdbcDataReader
    Private MyCmd As OdbcCommand
    Public LastError As String = ""

    Public Fields As New clsFields(MyDataReader)

    Public ReadOnly Property DataReader As OdbcDataReader
        Get
            Return MyDataReader
        End Get
    End Property

    Public ReadOnly Property Command As OdbcCommand
        Get
            Return MyCmd
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean
        Get
            Return _EOF
        End Get
    End Property

    ''' <summary>
    ''' The column is found by name through GetOrdinal each time this is read. The returned clsField
    ''' keeps this reader, so after MoveFirst replaces the reader it no longer follows this
    ''' recordset.
    ''' </summary>
    Default Public ReadOnly Property FieldValue(pFieldName As String) As clsField
        Get
            Return New clsField(MyDataReader, MyDataReader.GetOrdinal(pFieldName))
        End Get
    End Property

    Default Public ReadOnly Property FieldValue(pIndexField As Integer) As clsField
        Get
            Return New clsField(MyDataReader, pIndexField)
        End Get
    End Property

    ''' <summary>
    ''' Any reader still open is closed before the command is replaced. There is no Try here, so an
    ''' execution error from MoveFirst reaches the caller; when the method does return, the result
    ''' is True.
    ''' </summary>
    Public Function Open(pReqSql As String, pCnx As OdbcConnection, Optional pCurrentTransaction As OdbcTransaction = Nothing) As Boolean
        If Not MyDataReader Is Nothing Then
            If Not MyDataReader.IsClosed Then Close()
        End If
        MyCmd = New OdbcCommand(pReqSql, pCnx, pCurrentTransaction)
        MoveFirst()
        Return True
    End Function

    ''' <summary>
    ''' Takes the caller's command as is. The previous reader is not closed here; MoveFirst closes
    ''' it before executing.
    ''' </summary>
    Public Function Open(pCmd As OdbcCommand) As Boolean
        Try
            MyCmd = pCmd
            MoveFirst()
            Return True
        Catch ex As Exception
            LastError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Counts rows by running the stored SQL as a subquery through ADONETTools.GetSelect.
    ''' Everything from a case-sensitive "ORDER BY" onward is dropped, along with the one character
    ''' before it. Example: in "SELECT a FROM t ORDER BY a", ORDER BY starts at 16, so the first 15
    ''' characters are kept and "SELECT COUNT(*) FROM (SELECT a FROM t)vRowCount" is run. SQL
    ''' without ORDER BY, or starting with it, is used whole.
    ''' </summary>
    Public ReadOnly Property RecordCount As Long
        Get
            Dim sSql As String = MyCmd.CommandText
            Dim pos As Integer = sSql.IndexOf("ORDER BY")
            If pos > 0 Then sSql = sSql.Substring(0, pos - 1)
            Return CLng(ADONETTools.GetSelect(MyCmd.Connection, "SELECT COUNT(*) FROM (" & sSql & ")vRowCount", ""))
        End Get
    End Property

    ''' <summary>
    ''' Returns True whenever Read did not throw, including when no row was left; only EOF signals
    ''' the end of data.
    ''' </summary>
    Public Function MoveNext() As Boolean
        Try
            ' If Read fails, EOF becomes True, so a loop until EOF ends, and False is returned.
            _EOF = Not MyDataReader.Read
            Return True
        Catch ex As Exception
            _EOF = True
            LastError = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A data reader only moves forward, so going back to the first row means executing the command
    ''' again and starting a new reader. Fields is pointed at the new reader so both access paths
    ''' read the same rows.
    ''' </summary>
    Public Sub MoveFirst()
        If Not MyDataReader Is Nothing Then
            If Not MyDataReader.IsClosed Then Close()
        End If
        MyDataReader = MyCmd.ExecuteReader
        _EOF = Not MyDataReader.Read
        Fields.SetTb(MyDataReader)
    End Sub

    Public Function Close() As Boolean
        Try
            MyDataReader.Close()
            Return True
        Catch ex As Exception
            LastError = ex.Message
            Return False
        End Try
    End Function

    <System.Reflection.DefaultMember("Value")>
    Public Class clsField

        Private Tb As OdbcDataReader
        Private FieldIndex As Integer

        Public Sub New(pTb As OdbcDataReader, pFieldIndex As Integer)
            Tb = pTb
            FieldIndex = pFieldIndex
        End Sub

        Public Sub SetTb(pTb As OdbcDataReader)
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
        ''' For character types the length is parsed from the type name. "VARCHAR(50)" has "(" at 7
        ''' and ")" at 10, giving Substring(8, 2) = 50. A CHAR type name without parentheses gives
        ''' 1, and any other type gives -1.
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

        ''' <summary>
        ''' Returns a new clsFieldType whose Name gives the same type-name string as Type.
        ''' </summary>
        ReadOnly Property [GetType] As clsFieldType
            Get
                Return New clsFieldType(Tb, FieldIndex)
            End Get
        End Property

        Public Class clsFieldType

            Private Tb As OdbcDataReader
            Private FieldIndex As Integer

            Public Sub New(pTb As OdbcDataReader, pFieldIndex As Integer)
                Tb = pTb
                FieldIndex = pFieldIndex
            End Sub

            ReadOnly Property Name As String
                Get
                    Return Tb.GetDataTypeName(FieldIndex)
                End Get
            End Property

        End Class
    End Class

    Public Class clsFields
        Private Tb As OdbcDataReader

        Public Sub New(pTb As OdbcDataReader)
            Tb = pTb
        End Sub

        Public Sub SetTb(pTb As OdbcDataReader)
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

        ReadOnly Property Count As Long
            Get
                Return Tb.FieldCount
            End Get
        End Property
    End Class
End Class
