Imports System.Configuration
Imports MySql.Data.MySqlClient

Namespace POSMySQL.POSControl

    ' Data access for the back office pages: one connection from Web.config, queries as tables.
    Public Class CDBUtil

        ''' <summary>
        ''' Opens a new connection from the "POS" connection string and hands it to the caller. The
        ''' caller owns it and must close or dispose it, because List and sqlExecute only use the
        ''' connection passed to them.
        ''' </summary>
        Public Function EstablishConnection() As MySqlConnection
            Dim objCnn As New MySqlConnection(ConfigurationManager.ConnectionStrings("POS").ConnectionString)
            objCnn.Open()
            Return objCnn
        End Function

        Public Function List(ByVal szSql As String, ByVal objCnn As MySqlConnection) As DataTable
            Dim dtData As New DataTable
            ' The adapter runs szSql exactly as given and fills the table with every row returned.
            Using objAdapter As New MySqlDataAdapter(szSql, objCnn)
                objAdapter.Fill(dtData)
            End Using
            Return dtData
        End Function

        Public Sub sqlExecute(ByVal szSql As String, ByVal objCnn As MySqlConnection)
            Using objCmd As New MySqlCommand(szSql, objCnn)
                ' Any affected-row count is discarded, so callers cannot tell whether a statement
                ' changed anything.
                objCmd.ExecuteNonQuery()
            End Using
        End Sub

    End Class

End Namespace
