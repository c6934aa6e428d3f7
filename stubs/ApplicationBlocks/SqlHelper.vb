' Stand-in for Microsoft.ApplicationBlocks.Data's SqlHelper: calls a stored procedure with its values given by position, handed on to MariaDB through MySqlConnector.
Imports MySqlConnector

Namespace Microsoft.ApplicationBlocks.Data
    Public NotInheritable Class SqlHelper
        Private Sub New()
        End Sub

        ''' <summary>CALL spName(?, ?, ...) with the values in order; the reader closes its connection when it is closed.</summary>
        Public Shared Function ExecuteReader(connectionString As String, spName As String, ParamArray parameterValues As Object()) As IDataReader
            Dim command As MySqlCommand = CreateCommand(connectionString, spName, parameterValues)
            Try
                Return command.ExecuteReader(CommandBehavior.CloseConnection)
            Catch
                command.Connection.Dispose()
                Throw
            End Try
        End Function

        Public Shared Function ExecuteNonQuery(connectionString As String, spName As String, ParamArray parameterValues As Object()) As Integer
            Using command As MySqlCommand = CreateCommand(connectionString, spName, parameterValues), connection As MySqlConnection = command.Connection
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Private Shared Function CreateCommand(connectionString As String, spName As String, parameterValues As Object()) As MySqlCommand
            Dim connection As New MySqlConnection(connectionString)
            connection.Open()
            Dim names As New List(Of String)()
            Dim command As New MySqlCommand() With {.Connection = connection}
            For i As Integer = 0 To parameterValues.Length - 1
                names.Add("@p" & i)
                command.Parameters.AddWithValue("@p" & i, If(parameterValues(i), DBNull.Value))
            Next
            ' The library runs spName with CommandType.StoredProcedure and parameter names it
            ' derives from the procedure and caches. Here the names are always @p0, @p1 and so on.
            command.CommandText = "CALL " & spName & "(" & String.Join(", ", names) & ")"
            Return command
        End Function
    End Class
End Namespace
