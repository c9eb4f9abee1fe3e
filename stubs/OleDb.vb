' Stand-in for the Jet OLE DB provider, which Mono lacks: the System.Data.OleDb classes that frmMain
' and the Paradox reader stand-in use, with only the members they call. The SQL goes on to SQLite
' (Mono.Data.Sqlite) in the file that the connection string's Data Source names; "?" parameters are
' bound in order.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend ReadOnly Sqlite As New Mono.Data.Sqlite.SqliteConnection

        Public Property ConnectionString As String

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Sub Open()
            Dim jet As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Sqlite.ConnectionString = "Data Source=" & jet("Data Source").ToString()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property Value As Object

        Public Sub New(name As String, value As Object)
            Me.Value = value
        End Sub

        Public Sub New(name As String, dataType As OleDbType, size As Integer, sourceColumn As String)
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New List(Of OleDbParameter)

        Public Sub New()
        End Sub

        Public Sub New(commandText As String, connection As OleDbConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Friend Function ToSqlite() As Mono.Data.Sqlite.SqliteCommand
            Dim command As New Mono.Data.Sqlite.SqliteCommand(CommandText, Connection.Sqlite)
            For Each parameter In Parameters
                command.Parameters.AddWithValue(Nothing, parameter.Value)
            Next
            Return command
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Return ToSqlite().ExecuteScalar()
        End Function
    End Class

    Public Class OleDbDataAdapter
        Inherits Common.DataAdapter

        Public Property SelectCommand As OleDbCommand
        Public Property InsertCommand As OleDbCommand

        ' Opens and closes the connection, as the Jet provider's adapter does.
        Public Overloads Function Fill(dataTable As DataTable) As Integer
            SelectCommand.Connection.Open()
            Try
                Using reader = SelectCommand.ToSqlite().ExecuteReader()
                    Return Fill(dataTable, reader)
                End Using
            Finally
                SelectCommand.Connection.Close()
            End Try
        End Function
    End Class
End Namespace
