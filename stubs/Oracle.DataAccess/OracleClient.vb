' Stand-in for Oracle's ODP.NET client (Oracle.DataAccess.Client), which needs Oracle's native
' libraries and an Oracle server: the members the program calls, handing the work on to SQLite
' through Mono.Data.Sqlite.

Public Class OracleConnection
    Friend ReadOnly Connection As SqliteConnection

    Public Sub New(ByVal connectionString As String)
        Connection = New SqliteConnection(connectionString)
    End Sub
End Class

Public Class OracleCommand
    Public Connection As OracleConnection
    Public CommandText As String
    ''' <summary>Values by name without the colon; each binds to :name in the SQL.</summary>
    Public ReadOnly Parameters As New Dictionary(Of String, Object)
End Class

Public Class OracleDataAdapter
    Public SelectCommand As OracleCommand
    Friend HasBuilder As Boolean

    Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
        Return Run(Function(adapter) adapter.Fill(dataSet, srcTable))
    End Function

    Public Function Update(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
        Return Run(Function(adapter) adapter.Update(dataSet, srcTable))
    End Function

    ''' <summary>
    ''' Runs the job on a SQLite adapter over the SelectCommand assigned now, with the commands
    ''' derived from it when a builder was made for this adapter; database errors come out as
    ''' OracleException.
    ''' </summary>
    Private Function Run(ByVal job As Func(Of SqliteDataAdapter, Integer)) As Integer
        Dim cmd As New SqliteCommand(SelectCommand.CommandText, SelectCommand.Connection.Connection)
        For Each p In SelectCommand.Parameters
            cmd.Parameters.AddWithValue(":" & p.Key, p.Value)
        Next
        Using adapter As New SqliteDataAdapter(cmd), builder = If(HasBuilder, New SqliteCommandBuilder(adapter), Nothing)
            Try
                Return job(adapter)
            Catch ex As DbException
                Throw New OracleException(ex.Message)
            End Try
        End Using
    End Function
End Class

Public Class OracleCommandBuilder
    Public Sub New(ByVal adapter As OracleDataAdapter)
        adapter.HasBuilder = True
    End Sub
End Class

Public Class OracleException
    Inherits Exception
    Public ReadOnly Errors As New OracleErrorCollection

    Public Sub New(ByVal message As String)
        MyBase.New(message)
        Errors.Add(New OracleError With {.Message = message})
    End Sub
End Class

Public Class OracleErrorCollection
    Inherits System.Collections.ObjectModel.Collection(Of OracleError)
End Class

Public Class OracleError
    Public Message As String
End Class
