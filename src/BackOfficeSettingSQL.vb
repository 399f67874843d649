Imports MySql.Data.MySqlClient
Imports POSMySQL.POSControl

Namespace BackOfficeSettingSQL
    Public Class BackOfficeSettingSQL
        '''<summary>The stored BuzzeBees settings: no row, or the one row of BuzzeBeeConfig.</summary>
        Public Shared Function GetBuzzeBeeConfig(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection) As DataTable
            Return dbUtil.List("SELECT * FROM BuzzeBeeConfig", objCnn)
        End Function

        ''' <summary>
        ''' Each call writes the row with ConfigID 1 again, so where ConfigID is a key, REPLACE INTO
        ''' overwrites the earlier row instead of adding one, and GetBuzzeBeeConfig sees at most
        ''' that row.
        ''' </summary>
        Public Shared Sub UpdateBuzzeBeeConfigSetting(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal url As String, ByVal token As String,
                                                      ByVal brandID As String, ByVal messageForVoidManualPayment As String, ByVal useSSLTLS12 As Integer)
            ' sqlExecute names parameters by position, so url, token, brandID, message and
            ' useSSLTLS12 must stay in this order to reach @p0 to @p4 and their columns.
            dbUtil.sqlExecute("REPLACE INTO BuzzeBeeConfig (ConfigID, WebService_URL, WebService_Token, BrandID, MessageForVoidManualPayment, UseSSLTLS12) " &
                              "VALUES (1, @p0, @p1, @p2, @p3, @p4)", objCnn, url, token, brandID, messageForVoidManualPayment, useSSLTLS12)
        End Sub
    End Class
End Namespace

Namespace POSDBSQLFront
    Public Class POSUtilSQL
        Public Shared Function GetServerCurrentDateTime(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection) As Date
            ' The time comes from the database server's clock, not the web server's, read from the
            ' only cell of the one-row result and converted implicitly to Date.
            Return dbUtil.List("SELECT NOW()", objCnn).Rows(0)(0)
        End Function
    End Class
End Namespace
