Imports MySql.Data.MySqlClient

Namespace POSMySQL.POSControl
    '''<summary>Database access for the back office, on the connection "POS" in web.config.</summary>
    Public Class CDBUtil
        Public Function EstablishConnection() As MySqlConnection
            ' ConnectionStrings("POS") returns Nothing if web.config has no such entry, and
            ' reading ConnectionString from it then throws.
            Dim cnn As New MySqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("POS").ConnectionString)
            ' The connection is opened before it is returned, so the caller gets a live connection
            ' and must close it.
            cnn.Open()
            Return cnn
        End Function

        Public Function List(ByVal sql As String, ByVal cnn As MySqlConnection) As DataTable
            Dim dt As New DataTable
            Using da As New MySqlDataAdapter(sql, cnn)
                ' Fill runs the query and adds its columns, so an empty result gives a table with
                ' columns but no rows.
                da.Fill(dt)
            End Using
            Return dt
        End Function

        '''<summary>Runs sql with values(i) as the parameter @p{i}.</summary>
        Public Function sqlExecute(ByVal sql As String, ByVal cnn As MySqlConnection, ByVal ParamArray values() As Object) As Integer
            Using cmd As New MySqlCommand(sql, cnn)
                For i As Integer = 0 To values.Length - 1
                    ' Parameters are bound by position, so values(0) fills @p0 and values(1) fills
                    ' @p1, for example.
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                ' Returns the count of rows affected.
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Class

    Public Class FormatClass
    End Class
End Namespace
