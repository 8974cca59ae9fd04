Namespace POSMySQL.POSControl

    Public Class CDBUtil

        ''' <summary>
        ''' Builds the connection string from the given server and database plus the DBUser and
        ''' DBPassword app settings, then returns the connection already open, so the caller owns
        ''' closing it.
        ''' </summary>
        Public Function EstablishConnection(ByVal strServer As String, ByVal strDBName As String) As MySqlConnection
            Dim objBuilder As New MySqlConnectionStringBuilder()
            objBuilder.Server = strServer
            objBuilder.Database = strDBName
            objBuilder.UserID = System.Configuration.ConfigurationManager.AppSettings("DBUser")
            objBuilder.Password = System.Configuration.ConfigurationManager.AppSettings("DBPassword")

            Dim objCnn As New MySqlConnection(objBuilder.ConnectionString)
            ' Open throws here when the server or database can't be reached, so a bad name fails
            ' before any query runs.
            objCnn.Open()
            Return objCnn
        End Function

        ''' <summary>
        ''' Runs the query on the caller's connection and returns every row in a new DataTable,
        ''' which is empty rather than Nothing when no rows match.
        ''' </summary>
        Public Function List(ByVal strSQL As String, ByVal objCnn As MySqlConnection) As DataTable
            Dim dTbl As New DataTable
            Dim objAdapter As New MySqlDataAdapter(strSQL, objCnn)
            objAdapter.Fill(dTbl)
            Return dTbl
        End Function

    End Class

End Namespace
