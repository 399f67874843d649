Imports MySql.Data.MySqlClient
Imports POSBackOfficeReport
Imports Xunit

'''<summary>The settings page as served by run.sh test (SITE_URL), on the database that SITE_ROOT/web.config names.</summary>
Public Class SettingsPageTests
    ''' <summary>
    ''' xUnit builds a new test-class instance for each test, so each test gets its own HttpClient.
    ''' </summary>
    Private ReadOnly client As New HttpClient
    Private Shared ReadOnly siteRoot As String = Environment.GetEnvironmentVariable("SITE_ROOT")
    Private Shared ReadOnly siteUrl As String = Environment.GetEnvironmentVariable("SITE_URL")
    ''' <summary>
    ''' Reads the connection string from the web.config add element named POS, the same entry
    ''' CDBUtil uses; First throws if that element is missing.
    ''' </summary>
    Private Shared ReadOnly connectionString As String =
        XDocument.Load(IO.Path.Combine(siteRoot, "web.config"))...<add>.First(Function(a) a.@name = "POS").@connectionString

    <Fact>
    Public Sub OpeningThePageShowsTheStoredSettings()
        ' With the table empty, the page shows an empty URL and does not render the Yes option at
        ' all.
        Db("DELETE FROM BuzzeBeeConfig")
        Dim html = Open()
        Assert.Equal("", Value(html, "txtURL"))
        Assert.DoesNotContain("optUseSSL_Yes", html)

        ' The values fill the columns in order: ConfigID, URL, token, brand, void message,
        ' UseSSLTLS12.
        Db("INSERT INTO BuzzeBeeConfig VALUES (1, 'http://bb/1', 'token1', 'brand1', 'void1', 1)")
        html = Open()
        Assert.Equal({"http://bb/1", "token1", "brand1", "void1"}, {Value(html, "txtURL"), Value(html, "txtToken"), Value(html, "txtBrandID"), Value(html, "txtMessageForVoidManual")})
        Assert.True(Checked(html, "optUseSSL_Yes") And Not Checked(html, "optUseSSL_No"))
        Assert.Equal("Message for void manual payment", Regex.Match(html, "id=""lblMessageForVoidManual"">([^<]*)").Groups(1).Value)
        Assert.Equal("Save", Value(html, "cmdSubmit"))

        ' A NULL token must show as an empty box, and UseSSLTLS12 = 0 must check No.
        Db("UPDATE BuzzeBeeConfig SET WebService_URL = 'http://bb/2', WebService_Token = NULL, UseSSLTLS12 = 0")
        html = Open()
        Assert.Equal({"http://bb/2", ""}, {Value(html, "txtURL"), Value(html, "txtToken")})
        Assert.True(Checked(html, "optUseSSL_No") And Not Checked(html, "optUseSSL_Yes"))

        Dim lang = BackOfficeReport.GetLanguageDataTable(siteRoot, "Language09.xml", 9005, 1)
        ' The lookup is expected to miss text 99 and return the default.
        Assert.Equal("Page default", BackOfficeReport.GetLanguageText(lang, 99, "Lang2", "Page default"))
    End Sub

    <Fact>
    Public Sub SaveStoresTheSettingsAndShowsWhen()
        Db("DELETE FROM BuzzeBeeConfig")
        ' No UseSSL value is posted, so the stored flag is expected to be 0.
        Dim html = Save(Open(), "http://bb/3", "token3", "brand3", "void3")
        Assert.Contains("<div id=""dvUpdateText"">Updated ", html)
        ' Skip(1) drops ConfigID, leaving the five stored settings.
        Assert.Equal({"http://bb/3", "token3", "brand3", "void3", 0}, Db("SELECT * FROM BuzzeBeeConfig").Rows(0).ItemArray.Skip(1))

        html = Save(Open(), "http://bb/4", "token4", "brand4", "void4", "optUseSSL_Yes")
        Assert.Contains("<div id=""dvUpdateText"">Updated ", html)
        Assert.Equal({"http://bb/4", "token4", "brand4", "void4", 1}, Db("SELECT * FROM BuzzeBeeConfig").Rows(0).ItemArray.Skip(1))
        html = Open()
        Assert.Equal("http://bb/4", Value(html, "txtURL"))
        Assert.True(Checked(html, "optUseSSL_Yes"))
    End Sub

    <Fact>
    Public Sub ASaveTheDatabaseRefusesShowsTheErrorAndKeepsTheRow()
        ' REPLACE makes sure the row exists, whatever earlier tests left in the table.
        Db("REPLACE INTO BuzzeBeeConfig VALUES (1, 'http://bb/5', 'token5', 'brand5', 'void5', 1)")
        ' A 51-character brand ID should make MySQL reject the write, so the page shows the error
        ' and the row keeps its old URL.
        Dim html = Save(Open(), "http://bb/6", "token6", New String("b"c, 51), "void6", "optUseSSL_No")
        Assert.Matches("<div id=""dvErrorMsg"">[^<]*Data too long", html)
        Assert.DoesNotContain("Updated", html)
        Assert.Equal("http://bb/5", Db("SELECT WebService_URL FROM BuzzeBeeConfig").Rows(0)(0))
    End Sub

    Private Function Open() As String
        ' Result blocks until the whole GET response body is read.
        Return client.GetStringAsync(siteUrl).Result
    End Function

    '''<summary>Posts the form of page html back as a browser does when cmdSubmit is pressed.</summary>
    Private Function Save(html As String, url As String, token As String, brandID As String, message As String, Optional useSSL As String = Nothing) As String
        ' The view state, event validation and cmdSubmit values come from the fetched page so
        ' ASP.NET accepts the post as a click of that button.
        Dim form As New Dictionary(Of String, String) From {
            {"__VIEWSTATE", Value(html, "__VIEWSTATE")}, {"__EVENTVALIDATION", Value(html, "__EVENTVALIDATION")}, {"txtURL", url},
            {"txtToken", token}, {"txtBrandID", brandID}, {"txtMessageForVoidManual", message}, {"cmdSubmit", Value(html, "cmdSubmit")}}
        ' A browser sends nothing for a radio group with no option chosen, so leaving out the key
        ' matches that case.
        If useSSL IsNot Nothing Then form("UseSSL") = useSSL
        Return client.PostAsync(siteUrl, New FormUrlEncodedContent(form)).Result.Content.ReadAsStringAsync().Result
    End Function

    Private Shared Function Value(html As String, name As String) As String
        ' Finds the first input tag with this name; the name goes into the pattern unescaped and
        ' needs a space before it.
        Dim input = Regex.Match(html, "<input[^>]* name=""" & name & """[^>]*>").Value
        ' Missing tags or value attributes give "", and entities are decoded, so value="a&amp;b"
        ' returns "a&b".
        Return Net.WebUtility.HtmlDecode(Regex.Match(input, " value=""([^""]*)""").Groups(1).Value)
    End Function

    Private Shared Function Checked(html As String, id As String) As Boolean
        ' The whole tag is searched for "checked", so the word anywhere in the tag counts.
        Return Regex.Match(html, "<input[^>]* id=""" & id & """[^>]*>").Value.Contains("checked")
    End Function

    Private Shared Function Db(sql As String) As DataTable
        Using cnn As New MySqlConnection(connectionString)
            cnn.Open()
            Dim dt As New DataTable
            ' ExecuteReader also runs the DELETE, INSERT and UPDATE statements, which return an
            ' empty table.
            dt.Load(New MySqlCommand(sql, cnn).ExecuteReader())
            Return dt
        End Using
    End Function
End Class
