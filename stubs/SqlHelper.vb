' Stand-in for Microsoft.ApplicationBlocks.Data.SqlHelper: runs SQL Server's calls on a MariaDB
' server through MySqlConnector. A procedure is called with its values bound as parameters in
' the order given.
Imports MySqlConnector

Namespace Microsoft.ApplicationBlocks.Data

    Public NotInheritable Class SqlHelper

        Public Shared Function ExecuteNonQuery(ByVal connectionString As String, ByVal commandType As CommandType, ByVal commandText As String) As Integer
            Using connection As New MySqlConnection(connectionString)
                connection.Open()
                Return New MySqlCommand(commandText, connection) With {.CommandType = commandType}.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>The reader closes its connection when it is closed.</summary>
        Public Shared Function ExecuteReader(ByVal connectionString As String, ByVal commandType As CommandType, ByVal commandText As String) As IDataReader
            Dim connection As New MySqlConnection(connectionString)
            connection.Open()
            Return New MySqlCommand(commandText, connection) With {.CommandType = commandType}.ExecuteReader(CommandBehavior.CloseConnection)
        End Function

        Public Shared Function ExecuteReader(ByVal connectionString As String, ByVal spName As String, ByVal ParamArray parameterValues() As Object) As IDataReader
            Dim connection As New MySqlConnection(connectionString)
            connection.Open()
            Return ProcedureCommand(connection, spName, parameterValues).ExecuteReader(CommandBehavior.CloseConnection)
        End Function

        ''' <summary>The first column of the first row, or Nothing when the procedure returns no row.</summary>
        Public Shared Function ExecuteScalar(ByVal connectionString As String, ByVal spName As String, ByVal ParamArray parameterValues() As Object) As Object
            Using connection As New MySqlConnection(connectionString)
                connection.Open()
                Return ProcedureCommand(connection, spName, parameterValues).ExecuteScalar()
            End Using
        End Function

        ' CALL spName(@p0, @p1, ...), each value bound to its parameter by position; Nothing goes as NULL.
        ' MariaDB holds names of 64 characters at most where SQL Server holds 128, so a longer name
        ' is cut to 64 characters, here and by db.sh alike.
        Private Shared Function ProcedureCommand(ByVal connection As MySqlConnection, ByVal spName As String, ByVal parameterValues() As Object) As MySqlCommand
            Dim nameStart As Integer = spName.LastIndexOf("."c) + 1
            If spName.Length - nameStart > 64 Then spName = spName.Substring(0, nameStart + 64)
            Dim command As New MySqlCommand() With {.Connection = connection}
            For i As Integer = 0 To parameterValues.Length - 1
                command.Parameters.AddWithValue("@p" & i, If(parameterValues(i), DBNull.Value))
            Next
            command.CommandText = "CALL " & spName & "(" & String.Join(", ", command.Parameters.Cast(Of MySqlParameter).Select(Function(p) p.ParameterName)) & ")"
            Return command
        End Function

    End Class

End Namespace
