' Stand-in for the maker's Oracle helper: runs the text on the server that the connection string
' names, a MariaDB server standing in for the Oracle one, through the SqlHelper stand-in.
Imports Microsoft.ApplicationBlocks.Data

Namespace Velnevel.ApplicationBlocks.Data

    Public NotInheritable Class OraHelper

        Public Shared Function ExecuteNonQuery(ByVal connectionString As String, ByVal commandType As CommandType, ByVal commandText As String) As Integer
            Return SqlHelper.ExecuteNonQuery(connectionString, commandType, commandText)
        End Function

        Public Shared Function ExecuteReader(ByVal connectionString As String, ByVal commandType As CommandType, ByVal commandText As String) As IDataReader
            Return SqlHelper.ExecuteReader(connectionString, commandType, commandText)
        End Function

    End Class

End Namespace
