' Gives forward-only, recordset-style access to the rows of a SQL query through a SqlDataReader.
' Open runs the query and already reads the first row, so callers loop while EOF is False, read
' fields through the default Item indexers, then call MoveNext. Close releases the reader. When K
' holds a non-empty value, each field is read as text and passed through StrDecrypt with that
' value.
Imports System.Data.SqlClient

Public Class ADONET_SQLRecordset

    Dim _EOF As Boolean = True
    ''' <summary>
    ''' Set once Read has returned False, so later MoveNext calls keep EOF True without calling Read
    ''' again.
    ''' </summary>
    Dim _LastRec As Boolean = False

    Dim Tb As SqlDataReader
    Public LastError As String = ""

    Dim _K As String = ""
    WriteOnly Property K() As Object
        Set(ByVal value As Object)
            _K = value
        End Set
    End Property

    Public DefaultCnx As SqlConnection = Nothing

    ReadOnly Property EOF() As Object
        Get
            Return _EOF
        End Get
    End Property

    Default ReadOnly Property Item(ByVal pFieldName As String) As Object
        Get
            If _K = "" Then
                Return Tb.Item(pFieldName)
            Else
                Return StrDecrypt(Tb.Item(pFieldName).ToString, _K, False)
            End If
        End Get
    End Property

    Default ReadOnly Property Item(ByVal pIndexField As Integer) As Object
        Get
            If _K = "" Then
                Return Tb.Item(pIndexField)
            Else
                Return StrDecrypt(Tb.Item(pIndexField).ToString, _K, False)
            End If
        End Get
    End Property

    Public Function Open(ByVal pReqSql As String, Optional ByVal pCnx As SqlConnection = Nothing) As Boolean

        Dim Cmd As SqlCommand
        ' Without an explicit connection, DefaultCnx is used, and it must already be open for
        ' ExecuteReader to succeed; errors from the query are thrown to the caller.
        If pCnx Is Nothing Then
            Cmd = New SqlCommand(pReqSql, DefaultCnx)
        Else
            Cmd = New SqlCommand(pReqSql, pCnx)
        End If
        Tb = Cmd.ExecuteReader()

        ' Reading the first row here makes it current right after Open. With no rows, EOF is True
        ' and a caller's loop runs zero times.
        If Tb.HasRows Then
            _EOF = False
            _LastRec = False
            Me.MoveNext()
        Else
            _EOF = True
        End If


        Return True
    End Function

    Public Function Open(ByVal pCnx As SqlConnection, ByVal pReqSql As String) As Boolean
        Return Me.Open(pReqSql, pCnx)
    End Function

    Public Function MoveNext() As Boolean
        If _LastRec Then
            _EOF = True
        Else
            _LastRec = Not Tb.Read
            _EOF = _LastRec
        End If
        Return True
    End Function

    Public Function Close() As Boolean
        Tb.Close()
        Return True
    End Function

    ReadOnly Property FieldsCount() As Object
        Get
            Return Tb.FieldCount
        End Get
    End Property

End Class
