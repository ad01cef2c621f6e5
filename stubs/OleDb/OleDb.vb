' OLE DB stand-in for Mono, which has no OLE DB provider: only the System.Data.OleDb members that
' frmMainMDI calls, handed on to SQLite through Mono.Data.Sqlite. The connection opens the file
' that its connection string's Data Source names. XceedClientFtp.vbproj compiles this in only
' where the OS is not Windows; there the real provider serves.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb
    Public Enum OleDbType
        [Date] = 7
    End Enum

    Public Class OleDbConnection
        Friend ReadOnly Connection As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim builder As New DbConnectionStringBuilder()
            builder.ConnectionString = connectionString
            ' WAL lets CreateAllTranLog mark rows sent on a second connection while the first reads.
            Connection = New SqliteConnection("Data Source=" & builder("Data Source").ToString & ";Journal Mode=WAL")
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Value As Object
    End Class

    ''' <summary>
    ''' OLE DB binds parameters by position, to the ? marks in order; the names are not used.
    ''' </summary>
    Public Class OleDbParameterCollection
        Friend ReadOnly Items As New Collections.Generic.List(Of OleDbParameter)

        Public Function Add(ByVal name As String, ByVal type As OleDbType) As OleDbParameter
            Dim parameter As New OleDbParameter
            Items.Add(parameter)
            Return parameter
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Private ReadOnly Command As SqliteCommand
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            Command = New SqliteCommand(sql, connection.Connection)
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Command.ExecuteReader)
        End Function

        Public Function ExecuteNonQuery() As Integer
            For Each parameter As OleDbParameter In Parameters.Items
                Command.Parameters.Add(New SqliteParameter With {.Value = parameter.Value})
            Next
            Return Command.ExecuteNonQuery
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Command.Dispose()
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.Reader = reader
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read
        End Function

        Default Public ReadOnly Property Item(ByVal index As Integer) As Object
            Get
                Return Reader(index)
            End Get
        End Property

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class
End Namespace
