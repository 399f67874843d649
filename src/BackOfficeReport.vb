Namespace POSBackOfficeReport
    Public Class BackOfficeReport
        '''<summary>The texts of menu node nodeID in the language file: a row a text, with TextID and a column a language (Lang1, Lang2, ...); langType is not used.</summary>
        Public Shared Function GetLanguageDataTable(ByVal appPath As String, ByVal fileName As String, ByVal nodeID As Integer, ByVal langType As Integer) As DataTable
            Dim ds As New DataSet
            ds.ReadXml(System.IO.Path.Combine(appPath, fileName))
            Return New DataView(ds.Tables("Text"), "NodeID = '" & nodeID & "'", "", DataViewRowState.CurrentRows).ToTable()
        End Function

        '''<summary>The text textID in column langColumnName, else defaultText.</summary>
        Public Shared Function GetLanguageText(ByVal dtLang As DataTable, ByVal textID As Integer, ByVal langColumnName As String, ByVal defaultText As String) As String
            Dim rows() As DataRow = dtLang.Select("TextID = '" & textID & "'")
            If rows.Length = 0 OrElse Not dtLang.Columns.Contains(langColumnName) OrElse IsDBNull(rows(0)(langColumnName)) Then Return defaultText
            Return CStr(rows(0)(langColumnName))
        End Function
    End Class
End Namespace
