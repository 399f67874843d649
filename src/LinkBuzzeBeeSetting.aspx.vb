Imports POSMySQL.POSControl
Imports BackOfficeSettingSQL.BackOfficeSettingSQL

Partial Public Class LinkOtherSystem_LinkBuzzeBeeSetting
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Private dbUtil As New CDBUtil
    ''' <summary>
    ''' objCnn is replaced by the connection from EstablishConnection on each load, shared with
    ''' cmdSubmit_Click and closed in Page_Unload.
    ''' </summary>
    Private objCnn As New Global.MySql.Data.MySqlClient.MySqlConnection
    Private staffID As Integer = 1
    Private dtLangData As DataTable
    ''' <summary>
    ''' Column name handed to GetLanguageText for every label lookup in SetTextInLabel.
    ''' </summary>
    Private strLangColumnName As String = "Lang2"
    Dim FormatObject As New FormatClass

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Work runs only for an authenticated user whose session flag LinkToBuzzeBeeSetting is
        ' set, or when the ForTestData app setting is "1"; otherwise no connection is opened and
        ' nothing is filled.
        If (User.Identity.IsAuthenticated = True And Session("LinkToBuzzeBeeSetting")) Or System.Configuration.ConfigurationManager.AppSettings("ForTestData") = "1" Then
            Try

                ' The connection is opened on every request, postbacks included, because
                ' cmdSubmit_Click runs after Page_Load and reuses objCnn.
                objCnn = dbUtil.EstablishConnection()
                SetLanguageDataTable()


                ' Fields are filled only on first load, so on postback the user's edits in the
                ' textboxes reach cmdSubmit_Click unchanged.
                If Not Page.IsPostBack Then
                    SetTextInLabel()
                    dvUpdateText.InnerHtml = ""
                    dvErrorMsg.InnerHtml = ""
                    Dim dt As DataTable = GetBuzzeBeeConfig(dbUtil, objCnn)
                    ' The SSL row starts hidden and is shown only when the config result has a
                    ' UseSSLTLS12 column, so with no rows it stays hidden and a submit saves 0.
                    Me.trUseSSL.Visible = False
                    If dt.Rows.Count = 0 Then
                        Me.txtURL.Text = ""
                        Me.txtToken.Text = ""
                        Me.txtBrandID.Text = ""
                    Else
                        ' DBNull values are replaced with "" in the DataTable so the CStr calls
                        ' below don't throw.
                        If IsDBNull(dt.Rows(0)("WebService_URL")) Then dt.Rows(0)("WebService_URL") = ""
                        If IsDBNull(dt.Rows(0)("WebService_Token")) Then dt.Rows(0)("WebService_Token") = ""
                        If IsDBNull(dt.Rows(0)("BrandID")) Then dt.Rows(0)("BrandID") = ""
                        If IsDBNull(dt.Rows(0)("MessageForVoidManualPayment")) Then dt.Rows(0)("MessageForVoidManualPayment") = ""
                        Me.txtURL.Text = CStr(dt.Rows(0)("WebService_URL"))
                        Me.txtToken.Text = CStr(dt.Rows(0)("WebService_Token"))
                        Me.txtBrandID.Text = CStr(dt.Rows(0)("BrandID"))
                        Me.txtMessageForVoidManual.Text = CStr(dt.Rows(0)("MessageForVoidManualPayment"))
                        If dt.Columns.Contains("UseSSLTLS12") = True Then
                            trUseSSL.Visible = True
                            ' Example: a row with UseSSLTLS12 = 1 checks Yes; any other value
                            ' checks No.
                            If dt.Rows(0)("UseSSLTLS12") = 1 Then
                                optUseSSL_Yes.Checked = True
                                optUseSSL_No.Checked = False
                            Else
                                optUseSSL_Yes.Checked = False
                                optUseSSL_No.Checked = True
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any failure, including a connection error, is shown as the full exception text
                ' in the error div instead of being rethrown.
                Me.dvErrorMsg.InnerHtml = ex.ToString()
            End Try
        End If
    End Sub

    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Unload
        ' Closes the shared connection at the end of every request.
        objCnn.Close()
    End Sub

    Private Sub SetLanguageDataTable()
        Dim appPath As String = Request.PhysicalApplicationPath
        Dim fileName = "Language09.xml"
        Dim nodeIDForTopOfMenu As Integer = 9005 ' Setting is under Back Office Language
        ' Defaults the session language to 1 when none is set yet.
        If Session("LangID") Is Nothing Then
            Session("LangID") = 1
        End If

            dtLangData = POSBackOfficeReport.BackOfficeReport.GetLanguageDataTable(appPath, fileName, nodeIDForTopOfMenu, 1)

    End Sub
    Private Sub SetTextInLabel()
        ' Each call passes an ID with dtLangData and the Lang2 column; IDs are not in screen
        ' order, as the message label uses 10 and the submit button 7.
        Me.lblHeader.Text = POSBackOfficeReport.BackOfficeReport.GetLanguageText(dtLangData, 1, strLangColumnName, "Link To BuzzeBees Config Setting")
        Me.lblDescription.Text = POSBackOfficeReport.BackOfficeReport.GetLanguageText(dtLangData, 2, strLangColumnName, "Description")
        Me.lblValue.Text = POSBackOfficeReport.BackOfficeReport.GetLanguageText(dtLangData, 3, strLangColumnName, "Value")
        Me.lblURL.Text = POSBackOfficeReport.BackOfficeReport.GetLanguageText(dtLangData, 4, strLangColumnName, "WebService - URL")
        Me.lblToken.Text = POSBackOfficeReport.BackOfficeReport.GetLanguageText(dtLangData, 5, strLangColumnName, "WebService - Token")
        Me.lblBrandID.Text = POSBackOfficeReport.BackOfficeReport.GetLanguageText(dtLangData, 6, strLangColumnName, "BrandID")
        Me.lblMessageForVoidManual.Text = POSBackOfficeReport.BackOfficeReport.GetLanguageText(dtLangData, 10, strLangColumnName, "ข้อความสำหรับการยกเลิก manual payment")
        Me.lblShopSetting.Text = POSBackOfficeReport.BackOfficeReport.GetLanguageText(dtLangData, 8, strLangColumnName, "Shop Setting")
        Me.lblComputerSetting.Text = POSBackOfficeReport.BackOfficeReport.GetLanguageText(dtLangData, 9, strLangColumnName, "Computer Setting")
        Me.lblUseSSLTLS.Text = POSBackOfficeReport.BackOfficeReport.GetLanguageText(dtLangData, 11, strLangColumnName, "Connect Use SSL TSL 1.2 Protocol ")
        Me.cmdSubmit.Text = POSBackOfficeReport.BackOfficeReport.GetLanguageText(dtLangData, 7, strLangColumnName, "บันทึก")
    End Sub

    Protected Sub cmdSubmit_Click(sender As Object, e As System.EventArgs) Handles cmdSubmit.Click
        Me.dvUpdateText.InnerText = ""
        Me.dvErrorMsg.InnerHtml = ""
        Dim useSSLTLS12 As Integer
        Dim currentDate As Date
        ' When the SSL row is hidden the radio buttons are ignored and 0 is saved.
        If trUseSSL.Visible = False Then
            useSSLTLS12 = 0
        Else
            If Me.optUseSSL_Yes.Checked Then
                useSSLTLS12 = 1
            Else
                useSSLTLS12 = 0
            End If
        End If
        Try
            ' On a failed save the handler exits before the timestamp, so no "Updated" line is
            ' shown next to the error.
            UpdateBuzzeBeeConfigSetting(dbUtil, objCnn, Me.txtURL.Text, Me.txtToken.Text, Me.txtBrandID.Text, Me.txtMessageForVoidManual.Text, useSSLTLS12)
        Catch ex As Exception
            Me.dvErrorMsg.InnerHtml = ex.ToString()
            Exit Sub
        End Try
        ' The time comes from the database server's clock, not the web server's, and is shown with
        ' the culture's full date and time pattern "F".
        currentDate = POSDBSQLFront.POSUtilSQL.GetServerCurrentDateTime(dbUtil, objCnn)
        Me.dvUpdateText.InnerHtml = "Updated " & currentDate.ToString("F") & "<hr size=""0"">"
    End Sub
End Class
