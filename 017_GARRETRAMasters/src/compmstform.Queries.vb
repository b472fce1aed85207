Imports MySql.Data.MySqlClient

Partial Public Class compmstform

    ' compmstform.LoadAndDelete.vb calls the data services of the form's Services (RaldaDor.Services.Fetch)
    ' by their bare names, as the other pieces call them through Services.
    Private Function ExecuteQuery(ByVal Query As String, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Return Services.ExecuteQuery(Query, mysqlConn)
    End Function

    Private Function ExecuteQuery(ByVal Query As String, ByVal DeleteORUpdate As Boolean, Optional ByVal mysqlconn As MySqlConnection = Nothing) As Boolean
        Return Services.ExecuteQuery(Query, DeleteORUpdate, mysqlconn)
    End Function

    Private Function GetDBPrefix() As String
        Return Services.GetDBPrefix
    End Function

    Private Function GetCompanyData(ByVal CompanyID As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataSet
        Return Services.GetCompanyData(CompanyID, mysqlConn)
    End Function

End Class
