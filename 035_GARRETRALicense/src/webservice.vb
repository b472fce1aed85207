' Keeps usage counters, limits and flags in a MySQL settings table, and calls HTTPS JSON services
' for GSTIN search, trackReturns, EWAY tokens and e-invoice generation. GetData and ExecuteSQL sit
' under every counter, limit and flag method. Each of those reads the first row of
' defaultsas.webservices or overwrites a column with an update that has no WHERE clause. The HTTP
' methods first get an OAuth access token by POST, then send it as a Bearer header on GET calls,
' or POST caller-built JSON, with every URL passed through ServiceUrl. Failures are shown in a
' DevExpress message box and become empty, zero, Nothing or "Error: ..." results instead of
' exceptions.
Option Explicit On

Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json.Linq
Imports GARRETRA.Common
Imports System.Management

''' <summary>
''' Instances hold no fields, so any instance behaves the same. The only state shared across calls
''' is the ServicesUrl setting, plus the process-wide ServicePointManager flags that the HTTP
''' methods set.
''' </summary>
Public Class WebService

#Region "service address"

    ''' <summary>
    ''' The appSettings key GSTServicesUrl (scheme, host and port, e.g. http://127.0.0.1:8077): when
    ''' given, every service call goes to that address with its own path and query; empty or missing
    ''' leaves the addresses as written.
    ''' </summary>
    Public Shared ServicesUrl As String = System.Configuration.ConfigurationManager.AppSettings("GSTServicesUrl")

    ''' <summary>
    ''' Keeps only the path and query of the absolute url and puts them after the configured base,
    ''' with any trailing slash on the base removed. For example, a base ending in "/" and a url
    ''' whose path is /a/b?x=1 give the base, without its slash, followed by /a/b?x=1. The url's own
    ''' scheme, host and port are dropped. With no setting, the url is returned unchanged.
    ''' </summary>
    Private Function ServiceUrl(ByVal url As String) As String
        If String.IsNullOrEmpty(ServicesUrl) Then Return url
        Return ServicesUrl.TrimEnd("/"c) & New Uri(url).PathAndQuery
    End Function

#End Region

#Region "webservice usage function"

    ''' <summary>
    ''' Fills a new table from the query. If the query fails, the error is shown and the table is
    ''' returned empty, or with whatever rows were read before the failure, so callers treat zero
    ''' rows as "no value". The data adapter opens and closes a closed connection by itself, so a
    ''' closed connection works here.
    ''' </summary>
    Public Function GetData(ByVal sql As String, ByVal mysqlconn As Global.MySql.Data.MySqlClient.MySqlConnection) As DataTable
        Dim dt As New DataTable
        Try
            Using da As New MySqlDataAdapter(sql, mysqlconn)
                da.Fill(dt)
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetData]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Unlike GetData, ExecuteNonQuery needs an already open connection. A closed one raises an
    ''' exception, which is caught, reported and turned into False.
    ''' </summary>
    Public Function ExecuteSQL(ByVal sql As String, ByVal mysqlconn As MySqlConnection) As Boolean
        ExecuteSQL = False
        Try
            Using cmd As New MySqlCommand(sql, mysqlconn)
                ' The connection's ConnectionTimeout, in seconds, becomes the time limit for the
                ' statement and replaces the command's default.
                cmd.CommandTimeout = mysqlconn.ConnectionTimeout
                cmd.ExecuteNonQuery()
            End Using
            ExecuteSQL = True
        Catch ex As Exception
            ExecuteSQL = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[ExecuteSQL]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

#Region "api hit count"

    ''' <summary>
    ''' Reads gst_hit_cnt from the first row and converts it implicitly to Integer. No row, or any
    ''' failure (including a value that will not convert), leaves the result at 0.
    ''' </summary>
    Public Function GetGSTHitCount(ByVal mysqlConn As MySqlConnection) As Integer
        GetGSTHitCount = 0
        Dim sql As String = ""
        Dim dt As New DataTable
        Try
            sql = "select gst_hit_cnt from defaultsas.webservices;"
            dt = GetData(sql, mysqlConn)
            If dt.Rows.Count > 0 Then
                GetGSTHitCount = dt.Rows(0)("gst_hit_cnt")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetGSTHitCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Increments the counter on the client side: it reads the current value, adds one and writes
    ''' the sum back. If the read fails or finds no row, the count starts from 0 and the update
    ''' writes 1. The result is ExecuteSQL's success flag, not the count.
    ''' </summary>
    Public Function SetGSTHitCount(mysqlConn As MySqlConnection) As Boolean
        Dim sql As String = ""
        Dim hit_cnt As Integer = GetGSTHitCount(mysqlConn)
        Try
            hit_cnt = hit_cnt + 1
            ' The update has no WHERE clause, so every row of the table takes the new value. The
            ' trailing commit runs in the same command, right after the update.
            sql = "update defaultsas.webservices set gst_hit_cnt=" & hit_cnt & "; commit;"
            SetGSTHitCount = ExecuteSQL(sql, mysqlConn)
        Catch ex As Exception
            SetGSTHitCount = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetGSTHitCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function GetEwayHitCount(ByVal mysqlConn As MySqlConnection) As Integer
        GetEwayHitCount = 0
        Dim sql As String = ""
        Dim dt As New DataTable
        Try
            sql = "select eway_hit_cnt from defaultsas.webservices;"
            dt = GetData(sql, mysqlConn)
            If dt.Rows.Count > 0 Then
                GetEwayHitCount = dt.Rows(0)("eway_hit_cnt")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetEwayHitCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Uses the same read, add one, write back steps as SetGSTHitCount, but returns the incremented
    ''' count instead of a success flag. For example, a stored 41 makes it write 42 and return 42.
    ''' The returned number does not depend on whether ExecuteSQL reported success.
    ''' </summary>
    Public Function SetEwayHitCount(mysqlConn As MySqlConnection) As Integer
        Dim sql As String = ""
        Dim hit_cnt As Integer = GetEwayHitCount(mysqlConn)
        Try
            hit_cnt = hit_cnt + 1
            sql = "update defaultsas.webservices set eway_hit_cnt=" & hit_cnt & "; commit;"
            ExecuteSQL(sql, mysqlConn)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetEwayHitCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return hit_cnt
    End Function

#End Region

#Region "app usage control"

    ''' <summary>
    ''' Val turns the stored text into a number, so the '1' written by SetBlockApp reads back as 1
    ''' and '0' as 0. Text that does not start with digits gives 0.
    ''' </summary>
    Public Function GetBlockApp(ByVal mysqlConn As MySqlConnection) As Integer
        GetBlockApp = 0
        Dim sql As String = ""
        Dim dt As New DataTable
        Try
            sql = "select blc_app from defaultsas.webservices;"
            dt = GetData(sql, mysqlConn)
            If dt.Rows.Count > 0 Then
                GetBlockApp = Val(dt.Rows(0)("blc_app"))
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetBlockApp]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Stores the flag as the text '1' or '0', in every row, which is the form GetBlockApp reads
    ''' back through Val.
    ''' </summary>
    Public Function SetBlockApp(ByVal block As Boolean, mysqlConn As MySqlConnection) As Boolean
        Dim sql As String = ""
        Try
            If block Then
                sql = "update defaultsas.webservices set blc_app='1'; commit;"
            Else
                sql = "update defaultsas.webservices set blc_app='0'; commit;"
            End If
            SetBlockApp = ExecuteSQL(sql, mysqlConn)
        Catch ex As Exception
            SetBlockApp = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetBlockApp]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Starts at -1 rather than 0, so a missing row, or a failure before the value is read, can be
    ''' told apart from a stored 0.
    ''' </summary>
    Public Function IsRegisteredApp(ByVal mysqlConn As MySqlConnection) As Integer
        IsRegisteredApp = -1
        Dim sql As String = ""
        Dim dt As New DataTable
        Try
            sql = "select reg_app from defaultsas.webservices;"
            dt = GetData(sql, mysqlConn)
            If dt.Rows.Count > 0 Then
                IsRegisteredApp = Val(dt.Rows(0)("reg_app"))
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsRegisteredApp]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Reads reg_com_id through Val from the first row. A missing row or a failed read leaves 0.
    ''' </summary>
    Public Function GetRegisteredCompanyID(ByVal mysqlConn As MySqlConnection) As Integer
        GetRegisteredCompanyID = 0
        Dim sql As String = ""
        Dim dt As New DataTable
        Try
            sql = "select reg_com_id from defaultsas.webservices;"
            dt = GetData(sql, mysqlConn)
            If dt.Rows.Count > 0 Then
                GetRegisteredCompanyID = Val(dt.Rows(0)("reg_com_id"))
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetRegisteredCompanyID]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

#End Region

#Region "gst webservice usage control"

    ''' <summary>
    ''' Reads the GST limit with an implicit conversion, as GetGSTHitCount does. A missing row or
    ''' any failure gives 0.
    ''' </summary>
    Public Function GetGSTHitMaxCount(ByVal mysqlConn As MySqlConnection) As Integer
        GetGSTHitMaxCount = 0
        Dim sql As String = ""
        Dim dt As New DataTable
        Try
            sql = "select gst_hit_max from defaultsas.webservices;"
            dt = GetData(sql, mysqlConn)
            If dt.Rows.Count > 0 Then
                GetGSTHitMaxCount = dt.Rows(0)("gst_hit_max")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetGSTHitMaxCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The count is joined into the SQL as its decimal digits, with a minus sign for negative
    ''' values, and written to every row.
    ''' </summary>
    Public Function SetGSTHitMaxCount(ByVal count As Integer, mysqlConn As MySqlConnection) As Boolean
        Dim sql As String = ""
        Try
            sql = "update defaultsas.webservices set gst_hit_max=" & count & "; commit;"
            SetGSTHitMaxCount = ExecuteSQL(sql, mysqlConn)
        Catch ex As Exception
            SetGSTHitMaxCount = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetGSTHitMaxCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

#Region "eway webservice usage control"

    ''' <summary>
    ''' Reads the EWAY limit in the same way as GetGSTHitMaxCount. A missing row or any failure
    ''' gives 0.
    ''' </summary>
    Public Function GetEWAYHitMaxCount(ByVal mysqlConn As MySqlConnection) As Integer
        GetEWAYHitMaxCount = 0
        Dim sql As String = ""
        Dim dt As New DataTable
        Try
            sql = "select eway_hit_max from defaultsas.webservices;"
            dt = GetData(sql, mysqlConn)
            If dt.Rows.Count > 0 Then
                GetEWAYHitMaxCount = dt.Rows(0)("eway_hit_max")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetEWAYHitMaxCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Writes the EWAY limit into every row and returns ExecuteSQL's success flag.
    ''' </summary>
    Public Function SetEWAYHitMaxCount(ByVal count As Integer, mysqlConn As MySqlConnection) As Boolean
        Dim sql As String = ""
        Try
            sql = "update defaultsas.webservices set eway_hit_max=" & count & "; commit;"
            SetEWAYHitMaxCount = ExecuteSQL(sql, mysqlConn)
        Catch ex As Exception
            SetEWAYHitMaxCount = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetEWAYHitMaxCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Reads both EWAY columns in one query and returns limit minus used. For example, eway_hit_max
    ''' 500 and eway_hit_cnt 120 give 380. A count above the limit gives a negative number, and a
    ''' missing row gives 0.
    ''' </summary>
    Public Function GetEWAYBalanceHitCount(ByVal mysqlConn As MySqlConnection) As Integer
        GetEWAYBalanceHitCount = 0
        Dim sql As String = ""
        Dim dt As New DataTable
        Dim eway_cnt As Integer = 0
        Dim eway_max As Integer = 0
        Try
            sql = "select eway_hit_cnt,eway_hit_max from defaultsas.webservices;"
            dt = GetData(sql, mysqlConn)
            If dt.Rows.Count > 0 Then
                eway_cnt = Val(dt.Rows(0)("eway_hit_cnt"))
                eway_max = Val(dt.Rows(0)("eway_hit_max"))
                GetEWAYBalanceHitCount = eway_max - eway_cnt
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetEWAYBalanceHitCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Writes BalanceDays into bal_licx_days in every row and returns ExecuteSQL's success flag.
    ''' </summary>
    Public Function SetBalanceDaysCount(ByVal BalanceDays As Integer, mysqlConn As MySqlConnection) As Boolean
        Dim sql As String = ""
        Try
            sql = "update defaultsas.webservices set bal_licx_days=" & BalanceDays & "; commit;"
            SetBalanceDaysCount = ExecuteSQL(sql, mysqlConn)
        Catch ex As Exception
            SetBalanceDaysCount = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetBalanceDaysCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

#Region "gst webservice usage function"

    ''' <summary>
    ''' Returns a table with at most one row, and reports the outcome through errorString, which is
    ''' set to "" only when a row came back. Callers should therefore test errorString rather than
    ''' Nothing, because the table is never Nothing.
    ''' </summary>
    Public Function FetchGSTINDataOnline(gstin As String, accessToken As String, ByRef errorString As String) As DataTable
        FetchGSTINDataOnline = New DataTable()
        Dim jsonResponseString As String = ""
        Dim gst_api_uri As String = ""
        Dim jobject As JObject = Nothing
        Try
            ' The gstin value is appended to the query string as given.
            gst_api_uri = "https://commonapi.mastersindia.co/commonapis/searchgstin" & "?gstin=" & gstin

            jsonResponseString = GetWebRequest_GST(gst_api_uri, accessToken)
            ' GetWebRequest_GST returns "" for no connectivity, a non-success HTTP status or a
            ' failed read, so all of those cases end up here as "Error: Invalid JSON".
            If jsonResponseString.Trim.Length > 0 Then
                jobject = JObject.Parse(jsonResponseString)
                ' A top-level message key is taken as a failure and checked before the error flag.
                ' A reply that has neither key makes SelectToken return Nothing, and the ToString
                ' call then throws into the catch.
                If jobject.ContainsKey("message") Then
                    errorString = "Error: " & jobject.SelectToken("message").ToString()
                Else
                    If jobject.SelectToken("error").ToString.ToLower = "true" Then
                        errorString = "Error: " & jobject.SelectToken("data").ToString()
                    Else
                        ' The data token must be a JSON object for this assignment to succeed.
                        ' WriteGSTINData then flattens it into one row.
                        jobject = jobject.SelectToken("data")
                        FetchGSTINDataOnline = WriteGSTINData(jobject)
                        ' WriteGSTINData catches its own errors and then returns a table without
                        ' rows, so zero rows here means at least one expected field was missing.
                        If FetchGSTINDataOnline.Rows.Count > 0 Then
                            errorString = ""
                        Else
                            errorString = "Error: Data writing failed"
                        End If
                    End If
                End If
            Else
                errorString = "Error: Invalid JSON"
            End If
        Catch ex As Exception
            errorString = "Error: " & ex.Message
            DevExpress.XtraEditors.XtraMessageBox.Show("[FetchGSTINDataOnline]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            jobject = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the EFiledlist table from the reply's data, and reports problems through errorString
    ''' in the same way as FetchGSTINDataOnline.
    ''' </summary>
    Public Function FetchTrackReturnDataOnline(gstin As String, FinancialYear As String, accessToken As String, ByRef errorString As String) As DataTable
        FetchTrackReturnDataOnline = New DataTable()
        Dim jsonResponseString As String = ""
        Dim gst_api_uri As String = ""
        Dim jobject As JObject = Nothing
        Dim fy_split() As String
        Dim dtset As New DataSet
        Try
            ' Shortens the second year to its digits from the third position on, because Mid with
            ' length 4 takes whatever remains. For example, "1234-5678" becomes "1234-78". An
            ' input without a "-" makes fy_split(1) throw into the catch.
            fy_split = FinancialYear.Trim.Split("-")
            FinancialYear = Mid(fy_split(1), 3, 4)
            FinancialYear = fy_split(0) & "-" & FinancialYear
            gst_api_uri = "https://commonapi.mastersindia.co/commonapis/trackReturns" & "?gstin=" & gstin & "&fy=" & FinancialYear
            jsonResponseString = GetWebRequest_GST(gst_api_uri, accessToken)
            If jsonResponseString.Trim.Length > 0 Then
                jobject = JObject.Parse(jsonResponseString)
                ' On error the reply is expected to carry the text at data.error.message, and
                ' errorString gets that text without the "Error: " prefix used on the other paths.
                If jobject.SelectToken("error").ToString.ToLower = "true" Then
                    jobject = jobject.SelectToken("data")
                    errorString = jobject.SelectToken("error.message").ToString
                Else
                    jsonResponseString = jobject.SelectToken("data").ToString
                    ' Json.NET reads the data object as a DataSet whose tables are its array
                    ' properties. If the object has no EFiledlist array, Tables returns Nothing
                    ' and the row count check below throws into the catch.
                    FetchTrackReturnDataOnline = Newtonsoft.Json.JsonConvert.DeserializeObject(Of DataSet)(jsonResponseString).Tables("EFiledlist")
                    If FetchTrackReturnDataOnline.Rows.Count > 0 Then
                        errorString = ""
                    Else
                        errorString = "Error: No data found"
                    End If
                End If
            Else
                errorString = "Error: Invalid JSON"
            End If
        Catch ex As Exception
            errorString = "Error: " & ex.Message
            DevExpress.XtraEditors.XtraMessageBox.Show("[FetchTrackReturnDataOnline]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            jobject = Nothing
            fy_split = Nothing
            If Not IsNothing(dtset) Then dtset.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Fetches a new GST access token on every call and then asks the count endpoint for the total.
    ''' The result is 0 whenever the token, the request or the parse fails.
    ''' </summary>
    Public Function GetGSTINAPITotalHitCount(ByRef errorString As String) As Integer
        GetGSTINAPITotalHitCount = 0
        Dim jsonResponseString As String = ""
        Dim gst_api_uri As String = ""
        Dim jobject As JObject = Nothing
        Dim access_token As String = ""
        Try
            access_token = GetGSTAccessToken()
            ' GetGSTAccessToken reports failure either as "" or as text beginning "Error: ", so
            ' both forms are rejected here. An "Error" text is passed through unchanged as
            ' errorString.
            If access_token.Trim.Length > 0 AndAlso Not access_token.Contains("Error") Then
                gst_api_uri = "https://commonapi.mastersindia.co/commonapis/countapi" & "?action=count"
                jsonResponseString = GetWebRequest_GST(gst_api_uri, access_token)
                If jsonResponseString.Trim.Length > 0 Then
                    jobject = JObject.Parse(jsonResponseString)
                    ' Val reads the leading number of the count text. A reply without a count key
                    ' makes SelectToken return Nothing, and the ToString call then throws into the
                    ' catch, which leaves errorString untouched.
                    GetGSTINAPITotalHitCount = Val(jobject.SelectToken("count").ToString)
                Else
                    errorString = "Error: Request failed/rejected"
                End If
            Else
                errorString = If(access_token.Trim.Length > 0, access_token, "Error: Access token not received")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetGSTTotalHitCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            jobject = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a one-row table of string columns, with every value trimmed and upper-cased. Any
    ''' required key that is missing makes its ToString call throw, so the row is never added and
    ''' the caller gets the columns with no rows.
    ''' </summary>
    Private Function WriteGSTINData(jobj As JObject) As DataTable
        WriteGSTINData = New DataTable()
        Dim newRow As DataRow
        Try
            WriteGSTINData.Columns.Add("stjCd", GetType(String))
            WriteGSTINData.Columns.Add("lgnm", GetType(String))
            WriteGSTINData.Columns.Add("dty", GetType(String))
            WriteGSTINData.Columns.Add("nba", GetType(String))
            WriteGSTINData.Columns.Add("gstin", GetType(String))
            WriteGSTINData.Columns.Add("ctb", GetType(String))
            WriteGSTINData.Columns.Add("bnm", GetType(String))
            WriteGSTINData.Columns.Add("loc", GetType(String))
            WriteGSTINData.Columns.Add("st", GetType(String))
            WriteGSTINData.Columns.Add("bno", GetType(String))
            WriteGSTINData.Columns.Add("stcd", GetType(String))
            WriteGSTINData.Columns.Add("dst", GetType(String))
            WriteGSTINData.Columns.Add("city", GetType(String))
            WriteGSTINData.Columns.Add("flno", GetType(String))
            WriteGSTINData.Columns.Add("lt", GetType(String))
            WriteGSTINData.Columns.Add("pncd", GetType(String))
            WriteGSTINData.Columns.Add("lg", GetType(String))
            WriteGSTINData.Columns.Add("sts", GetType(String))
            WriteGSTINData.Columns.Add("tradeNam", GetType(String))

            newRow = WriteGSTINData.NewRow
            newRow("stjCd") = jobj.SelectToken("stjCd").ToString.Trim.ToUpper
            newRow("lgnm") = jobj.SelectToken("lgnm").ToString.Trim.ToUpper
            newRow("dty") = jobj.SelectToken("dty").ToString.Trim.ToUpper
            ' Only the first element of the nba array is kept.
            newRow("nba") = jobj.SelectToken("nba[0]").ToString.Trim.ToUpper
            newRow("gstin") = jobj.SelectToken("gstin").ToString.Trim.ToUpper
            newRow("ctb") = jobj.SelectToken("ctb").ToString.Trim.ToUpper
            newRow("bnm") = jobj.SelectToken("pradr.addr.bnm").ToString.Trim.ToUpper
            newRow("loc") = jobj.SelectToken("pradr.addr.loc").ToString.Trim.ToUpper
            newRow("st") = jobj.SelectToken("pradr.addr.st").ToString.Trim.ToUpper
            newRow("bno") = jobj.SelectToken("pradr.addr.bno").ToString.Trim.ToUpper
            newRow("stcd") = jobj.SelectToken("pradr.addr.stcd").ToString.Trim.ToUpper
            ' dst is optional and becomes "" when absent. It has to be filled before city, because
            ' city falls back to it.
            If Not IsNothing(jobj.SelectToken("pradr.addr.dst")) Then
                newRow("dst") = jobj.SelectToken("pradr.addr.dst").ToString.Trim.ToUpper
            Else
                newRow("dst") = ""
            End If
            ' city is taken from the reply when it is present and not blank. Otherwise it copies
            ' dst, so a blank city with dst "X" stores "X", and a blank city with no dst stores
            ' "".
            If Not IsNothing(jobj.SelectToken("pradr.addr.city")) Then
                If jobj.SelectToken("pradr.addr.city").ToString.Trim.Length = 0 Then
                    newRow("city") = newRow("dst")
                Else
                    newRow("city") = jobj.SelectToken("pradr.addr.city").ToString.Trim.ToUpper
                End If
            Else
                newRow("city") = newRow("dst")
            End If
            newRow("flno") = jobj.SelectToken("pradr.addr.flno").ToString.Trim.ToUpper
            newRow("lt") = jobj.SelectToken("pradr.addr.lt").ToString.Trim.ToUpper
            newRow("pncd") = jobj.SelectToken("pradr.addr.pncd").ToString.Trim.ToUpper
            newRow("lg") = jobj.SelectToken("pradr.addr.lg").ToString.Trim.ToUpper

            newRow("sts") = jobj.SelectToken("sts").ToString.Trim.ToUpper
            newRow("tradeNam") = jobj.SelectToken("tradeNam").ToString.Trim.ToUpper
            WriteGSTINData.Rows.Add(newRow)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[WriteGSTINData]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            newRow = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Checks connectivity before each POST or GET helper runs. When GSTServicesUrl is set, that
    ''' address is tested instead of general internet access.
    ''' </summary>
    Public Function IsInternetConnected() As Boolean
        IsInternetConnected = False
        ' With GSTServicesUrl given, the services are reached at that address: it is what must answer.
        If Not String.IsNullOrEmpty(ServicesUrl) Then
            Try
                Using client As New WebClient()
                    ' DownloadString throws for unreachable hosts and for non-success HTTP
                    ' statuses, and either case gives False.
                    client.DownloadString(ServicesUrl)
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
        ' Without the setting, the answer comes from comfunc.IsInternetConnected.
        Dim cls As New comfunc
        IsInternetConnected = cls.IsInternetConnected
        cls = Nothing
    End Function

    ''' <summary>
    ''' Returns the bare access token, or text beginning "Error: " taken from the reply, or "" when
    ''' the POST or the parse failed. Callers distinguish these by length and by looking for
    ''' "Error".
    ''' </summary>
    Public Function GetGSTAccessToken() As String
        GetGSTAccessToken = ""
        Dim response As String = ""
        Dim gst_api_uri As String = ""
        Dim jobject As JObject = Nothing
        Try
            gst_api_uri = "https://commonapi.mastersindia.co/oauth/access_token"
            ' The function's own result holds the raw reply until it has been parsed and replaced
            ' by the token or the error text.
            GetGSTAccessToken = PostWebRequest_GST(gst_api_uri)
            If GetGSTAccessToken.Trim.Length > 0 Then
                jobject = JObject.Parse(GetGSTAccessToken)
                ' error_description is checked before message, so a reply carrying both reports
                ' error_description. A reply carrying neither must include access_token, or
                ' ToString on Nothing throws and the result becomes "".
                If jobject.ContainsKey("error_description") Then
                    GetGSTAccessToken = "Error: " & jobject.SelectToken("error_description").ToString
                ElseIf jobject.ContainsKey("message") Then
                    GetGSTAccessToken = "Error: " & jobject.SelectToken("message").ToString
                Else
                    GetGSTAccessToken = jobject.SelectToken("access_token").ToString
                End If
            End If
        Catch ex As Exception
            GetGSTAccessToken = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetGSTAccessToken]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            jobject = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Posts the fixed password-grant JSON body to the given token URL and returns the raw reply
    ''' text. It returns "" when there is no connectivity or on any failure, and shows a message box
    ''' in both cases.
    ''' </summary>
    Private Function PostWebRequest_GST(ByVal url As String) As String
        PostWebRequest_GST = ""
        Dim adminDataStream As Stream = Nothing
        Dim httpWReqAdmin As WebRequest = Nothing
        Dim httpWRespAdmin As WebResponse = Nothing
        Dim respReaderAdmin As StreamReader = Nothing
        Dim post_params As String = ""
        Dim data As Byte() = Nothing
        Try
            If IsInternetConnected() Then
                ' The body is a JSON object whose fields are separated by carriage returns, which
                ' JSON treats as whitespace.
                post_params = "{" & vbCr
                post_params = post_params & """username"":""api.user@mail.example""," & vbCr
                post_params = post_params & """password"":""<API_PASSWORD>""," & vbCr
                post_params = post_params & """client_id"":""<API_CLIENT_ID>""," & vbCr
                post_params = post_params & """client_secret"":""<API_CLIENT_SECRET>""," & vbCr
                post_params = post_params & """grant_type"":""password""" & vbCr
                post_params = post_params & "}"

                ' Both ServicePointManager settings apply to the whole process, so they also
                ' affect requests made elsewhere after this runs.
                System.Net.ServicePointManager.Expect100Continue = True
                System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
                data = Encoding.UTF8.GetBytes(post_params)

                httpWReqAdmin = WebRequest.Create(ServiceUrl(url))
                httpWReqAdmin.Method = "POST"
                httpWReqAdmin.ContentType = "application/json"
                ' ContentLength has to be set before GetRequestStream opens the stream, and it
                ' must equal the number of bytes written.
                httpWReqAdmin.ContentLength = data.Length
                adminDataStream = httpWReqAdmin.GetRequestStream()
                adminDataStream.Write(data, 0, data.Length)
                ' The request stream is closed before GetResponse, because the request body is
                ' only complete at that point. The same variable is then reused for the response
                ' stream.
                adminDataStream.Close()

                ' GetResponse throws a WebException for non-success HTTP statuses, so those
                ' replies never reach the reader and the caller gets "".
                httpWRespAdmin = httpWReqAdmin.GetResponse()
                adminDataStream = httpWRespAdmin.GetResponseStream()
                respReaderAdmin = New StreamReader(adminDataStream)

                PostWebRequest_GST = respReaderAdmin.ReadToEnd()
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("No internet access.", My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            PostWebRequest_GST = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[PostWebRequest_GST]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closes the reader, the stream and the response in that order. Each one is checked
            ' first, because a failure can happen before any of them was created.
            If Not IsNothing(respReaderAdmin) Then
                respReaderAdmin.Close()
                respReaderAdmin.Dispose()
            End If
            If Not IsNothing(adminDataStream) Then
                adminDataStream.Close()
                adminDataStream.Dispose()
            End If
            If Not IsNothing(httpWRespAdmin) Then httpWRespAdmin.Close()
            httpWReqAdmin = Nothing
            data = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Sends an authenticated GET and returns the raw reply text. It returns "" when there is no
    ''' connectivity or on any failure, exactly like PostWebRequest_GST.
    ''' </summary>
    Private Function GetWebRequest_GST(ByVal url As String, ByVal accessToken As String) As String
        GetWebRequest_GST = ""
        Dim adminDataStream As Stream = Nothing
        Dim httpWReqAdmin As WebRequest = Nothing
        Dim httpWRespAdmin As WebResponse = Nothing
        Dim respReaderAdmin As StreamReader = Nothing
        Try
            If IsInternetConnected() Then
                System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

                httpWReqAdmin = WebRequest.Create(ServiceUrl(url))
                httpWReqAdmin.Method = "GET"
                httpWReqAdmin.ContentType = "application/json"
                ' The token from GetGSTAccessToken goes into a standard Bearer header, and the
                ' client_id is sent as an extra header.
                httpWReqAdmin.Headers.Add("Authorization", "Bearer " & accessToken)
                httpWReqAdmin.Headers.Add("client_id", "<API_CLIENT_ID>")

                httpWRespAdmin = httpWReqAdmin.GetResponse()
                adminDataStream = httpWRespAdmin.GetResponseStream()
                respReaderAdmin = New StreamReader(adminDataStream)

                GetWebRequest_GST = respReaderAdmin.ReadToEnd()
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("No internet access.", My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            GetWebRequest_GST = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetWebRequest_GST]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(respReaderAdmin) Then
                respReaderAdmin.Close()
                respReaderAdmin.Dispose()
            End If
            If Not IsNothing(adminDataStream) Then
                adminDataStream.Close()
                adminDataStream.Dispose()
            End If
            If Not IsNothing(httpWRespAdmin) Then httpWRespAdmin.Close()
            httpWReqAdmin = Nothing
        End Try
    End Function

#End Region

#Region "eway webservice usage function"

    ''' <summary>
    ''' Builds its own password-grant body and posts it through PostWebRequest_EWAY. It then parses
    ''' the reply with the same three outcomes as GetGSTAccessToken: the token, text beginning
    ''' "Error: ", or "".
    ''' </summary>
    Public Function GetEWAYAccessToken() As String
        GetEWAYAccessToken = ""
        Dim response As String = ""
        Dim gst_api_uri As String = ""
        Dim jobject As JObject = Nothing
        Dim post_params As String = ""
        Try
            gst_api_uri = "https://pro.mastersindia.co/oauth/access_token"
            post_params = "{" & vbCr
            post_params = post_params & """username"":""api.user@mail.example""," & vbCr
            post_params = post_params & """password"":""<API_PASSWORD>""," & vbCr
            post_params = post_params & """client_id"":""<API_CLIENT_ID>""," & vbCr
            post_params = post_params & """client_secret"":""<API_CLIENT_SECRET>""," & vbCr
            post_params = post_params & """grant_type"":""password""" & vbCr
            post_params = post_params & "}"
            GetEWAYAccessToken = PostWebRequest_EWAY(gst_api_uri, post_params)
            If GetEWAYAccessToken.Trim.Length > 0 Then
                jobject = JObject.Parse(GetEWAYAccessToken)
                If jobject.ContainsKey("error_description") Then
                    GetEWAYAccessToken = "Error: " & jobject.SelectToken("error_description").ToString
                ElseIf jobject.ContainsKey("message") Then
                    GetEWAYAccessToken = "Error: " & jobject.SelectToken("message").ToString
                Else
                    GetEWAYAccessToken = jobject.SelectToken("access_token").ToString
                End If
            End If
        Catch ex As Exception
            GetEWAYAccessToken = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetEWAYAccessToken]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            jobject = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Posts caller-supplied JSON and returns the raw reply text, or "" when there is no
    ''' connectivity or on failure. It also attaches the current Windows user's default credentials,
    ''' which are offered if the server challenges for them.
    ''' </summary>
    Public Function PostWebRequest_EWAY(ByVal url As String, ByVal post_params As String) As String
        PostWebRequest_EWAY = ""
        Dim adminDataStream As Stream = Nothing
        Dim httpWReqAdmin As WebRequest = Nothing
        Dim httpWRespAdmin As WebResponse = Nothing
        Dim respReaderAdmin As StreamReader = Nothing
        Dim data As Byte() = Nothing
        Try
            If IsInternetConnected() Then
                System.Net.ServicePointManager.Expect100Continue = True
                System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
                data = Encoding.UTF8.GetBytes(post_params)
                httpWReqAdmin = WebRequest.Create(ServiceUrl(url))
                httpWReqAdmin.Method = "POST"
                httpWReqAdmin.ContentType = "application/json"
                httpWReqAdmin.UseDefaultCredentials = True
                httpWReqAdmin.Credentials = CredentialCache.DefaultCredentials
                httpWReqAdmin.ContentLength = data.Length
                adminDataStream = httpWReqAdmin.GetRequestStream()
                adminDataStream.Write(data, 0, data.Length)
                adminDataStream.Close()

                httpWRespAdmin = httpWReqAdmin.GetResponse()
                adminDataStream = httpWRespAdmin.GetResponseStream()
                respReaderAdmin = New StreamReader(adminDataStream)

                PostWebRequest_EWAY = respReaderAdmin.ReadToEnd()
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("No internet access.", My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            PostWebRequest_EWAY = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[PostWebRequest_EWAY]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(respReaderAdmin) Then
                respReaderAdmin.Close()
                respReaderAdmin.Dispose()
            End If
            If Not IsNothing(adminDataStream) Then
                adminDataStream.Close()
                adminDataStream.Dispose()
            End If
            If Not IsNothing(httpWRespAdmin) Then httpWRespAdmin.Close()
            httpWReqAdmin = Nothing
            data = Nothing
        End Try
    End Function

#End Region

#Region "einvoice webservice usage function"

    ''' <summary>
    ''' Returns einv_hit_max minus einv_hit_cnt from the first row. For example, 1000 and 1000 give
    ''' 0, and a count above the limit gives a negative number. A missing row or a failed read gives
    ''' 0.
    ''' </summary>
    Public Function GetEInvoiceBalanceHitCount(ByVal mysqlConn As MySqlConnection) As Integer
        GetEInvoiceBalanceHitCount = 0
        Dim sql As String = ""
        Dim dt As New DataTable
        Dim einv_cnt As Integer = 0
        Dim einv_max As Integer = 0
        Try
            sql = "select einv_hit_max,einv_hit_cnt from defaultsas.webservices;"
            dt = GetData(sql, mysqlConn)
            If dt.Rows.Count > 0 Then
                einv_cnt = Val(dt.Rows(0)("einv_hit_cnt"))
                einv_max = Val(dt.Rows(0)("einv_hit_max"))
                GetEInvoiceBalanceHitCount = einv_max - einv_cnt
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetEInvoiceBalanceHitCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Reads einv_hit_cnt with an implicit conversion. A missing row or any failure gives 0, which
    ''' SetEInvoiceHitCount then increments.
    ''' </summary>
    Public Function GetEInvoiceHitCount(ByVal mysqlConn As MySqlConnection) As Integer
        GetEInvoiceHitCount = 0
        Dim sql As String = ""
        Dim dt As New DataTable
        Try
            sql = "select einv_hit_cnt from defaultsas.webservices;"
            dt = GetData(sql, mysqlConn)
            If dt.Rows.Count > 0 Then
                GetEInvoiceHitCount = dt.Rows(0)("einv_hit_cnt")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetEInvoiceHitCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Reads the e-invoice limit in the same way. A missing row or any failure gives 0.
    ''' </summary>
    Public Function GetEInvoiceHitMaxCount(ByVal mysqlConn As MySqlConnection) As Integer
        GetEInvoiceHitMaxCount = 0
        Dim sql As String = ""
        Dim dt As New DataTable
        Try
            sql = "select einv_hit_max from defaultsas.webservices;"
            dt = GetData(sql, mysqlConn)
            If dt.Rows.Count > 0 Then
                GetEInvoiceHitMaxCount = dt.Rows(0)("einv_hit_max")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetEInvoiceHitMaxCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Like SetEwayHitCount, it writes the read value plus one and returns that incremented count
    ''' whatever ExecuteSQL reports.
    ''' </summary>
    Public Function SetEInvoiceHitCount(mysqlConn As MySqlConnection) As Integer
        Dim sql As String = ""
        Dim hit_cnt As Integer = GetEInvoiceHitCount(mysqlConn)
        Try
            hit_cnt = hit_cnt + 1
            sql = "update defaultsas.webservices set einv_hit_cnt=" & hit_cnt & "; commit;"
            ExecuteSQL(sql, mysqlConn)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetEInvoiceHitCount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return hit_cnt
    End Function

    ''' <summary>
    ''' production_api chooses between two token hosts, each with its own credential set. The reply
    ''' is parsed into the token, text beginning "Error: ", or "", as the other token methods do.
    ''' </summary>
    Public Function GetEInvoiceAccessToken(ByVal production_api As Boolean) As String
        GetEInvoiceAccessToken = ""
        Dim response As String = ""
        Dim gst_api_uri As String = ""
        Dim jobject As JObject = Nothing
        Dim post_params As String = ""
        Try
            If Not production_api Then
                gst_api_uri = "https://clientbasic.mastersindia.co/oauth/access_token"
                post_params = "{" & vbCr
                post_params = post_params & """username"":""sandbox.user@mail.example""," & vbCr
                post_params = post_params & """password"":""<SANDBOX_PASSWORD>""," & vbCr
                post_params = post_params & """client_id"":""<SANDBOX_CLIENT_ID>""," & vbCr
                post_params = post_params & """client_secret"":""<SANDBOX_CLIENT_SECRET>""," & vbCr
                post_params = post_params & """grant_type"":""password""" & vbCr
                post_params = post_params & "}"
            Else
                gst_api_uri = "https://pro.mastersindia.co/oauth/access_token"
                post_params = "{" & vbCr
                post_params = post_params & """username"":""api.user@mail.example""," & vbCr
                post_params = post_params & """password"":""<API_PASSWORD>""," & vbCr
                post_params = post_params & """client_id"":""<API_CLIENT_ID>""," & vbCr
                post_params = post_params & """client_secret"":""<API_CLIENT_SECRET>""," & vbCr
                post_params = post_params & """grant_type"":""password""" & vbCr
                post_params = post_params & "}"
            End If
            GetEInvoiceAccessToken = PostWebRequest(gst_api_uri, post_params)
            If GetEInvoiceAccessToken.Trim.Length > 0 Then
                jobject = JObject.Parse(GetEInvoiceAccessToken)
                If jobject.ContainsKey("error_description") Then
                    GetEInvoiceAccessToken = "Error: " & jobject.SelectToken("error_description").ToString
                ElseIf jobject.ContainsKey("message") Then
                    GetEInvoiceAccessToken = "Error: " & jobject.SelectToken("message").ToString
                Else
                    GetEInvoiceAccessToken = jobject.SelectToken("access_token").ToString
                End If
            End If
        Catch ex As Exception
            GetEInvoiceAccessToken = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetEInvoiceAccessToken]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            jobject = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Does the same as PostWebRequest_EWAY: it posts caller JSON with default credentials and
    ''' returns the reply text, or "" on failure.
    ''' </summary>
    Public Function PostWebRequest(ByVal url As String, ByVal post_params As String) As String
        PostWebRequest = ""
        Dim adminDataStream As Stream = Nothing
        Dim httpWReqAdmin As WebRequest = Nothing
        Dim httpWRespAdmin As WebResponse = Nothing
        Dim respReaderAdmin As StreamReader = Nothing
        Dim data As Byte() = Nothing
        Try
            If IsInternetConnected() Then
                System.Net.ServicePointManager.Expect100Continue = True
                System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
                data = Encoding.UTF8.GetBytes(post_params)
                httpWReqAdmin = WebRequest.Create(ServiceUrl(url))
                httpWReqAdmin.Method = "POST"
                httpWReqAdmin.ContentType = "application/json"
                httpWReqAdmin.UseDefaultCredentials = True
                httpWReqAdmin.Credentials = CredentialCache.DefaultCredentials
                httpWReqAdmin.ContentLength = data.Length
                adminDataStream = httpWReqAdmin.GetRequestStream()
                adminDataStream.Write(data, 0, data.Length)
                adminDataStream.Close()

                httpWRespAdmin = httpWReqAdmin.GetResponse()
                adminDataStream = httpWRespAdmin.GetResponseStream()
                respReaderAdmin = New StreamReader(adminDataStream)

                PostWebRequest = respReaderAdmin.ReadToEnd()
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("No internet access.", My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            PostWebRequest = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[PostWebRequest]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(respReaderAdmin) Then
                respReaderAdmin.Close()
                respReaderAdmin.Dispose()
            End If
            If Not IsNothing(adminDataStream) Then
                adminDataStream.Close()
                adminDataStream.Dispose()
            End If
            If Not IsNothing(httpWRespAdmin) Then httpWRespAdmin.Close()
            httpWReqAdmin = Nothing
            data = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Posts the caller's JSON unchanged to the generateEinvoice endpoint chosen by production_api,
    ''' and hands the reply to DeserializeEInvoiceResponseJson. Unlike the other POST helpers, it
    ''' does not check connectivity first.
    ''' </summary>
    Public Function GenerateEInvoice(ByVal post_params As String, ByVal production_api As Boolean) As DataTable
        ' The result stays Nothing if anything fails before the reply is deserialized, including a
        ' non-success HTTP status, so callers must check for Nothing as well as for the row
        ' contents.
        GenerateEInvoice = Nothing
        Dim adminDataStream As Stream = Nothing
        Dim httpWReqAdmin As WebRequest = Nothing
        Dim httpWRespAdmin As WebResponse = Nothing
        Dim respReaderAdmin As StreamReader = Nothing
        Dim data As Byte() = Nothing
        Dim responseString As String = ""
        Dim url As String = ""
        Try
            If Not production_api Then
                url = "https://clientbasic.mastersindia.co/generateEinvoice"
            Else
                url = "https://pro.mastersindia.co/generateEinvoice"
            End If
            System.Net.ServicePointManager.Expect100Continue = True
            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            data = Encoding.UTF8.GetBytes(post_params)
            httpWReqAdmin = WebRequest.Create(ServiceUrl(url))
            httpWReqAdmin.Method = "POST"
            httpWReqAdmin.ContentType = "application/json"
            httpWReqAdmin.UseDefaultCredentials = True
            httpWReqAdmin.Credentials = CredentialCache.DefaultCredentials
            httpWReqAdmin.ContentLength = data.Length
            adminDataStream = httpWReqAdmin.GetRequestStream()
            adminDataStream.Write(data, 0, data.Length)
            adminDataStream.Close()
            httpWRespAdmin = httpWReqAdmin.GetResponse()
            adminDataStream = httpWRespAdmin.GetResponseStream()
            respReaderAdmin = New StreamReader(adminDataStream)
            responseString = respReaderAdmin.ReadToEnd()
            GenerateEInvoice = DeserializeEInvoiceResponseJson(responseString)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GenerateEInvoice]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(respReaderAdmin) Then
                respReaderAdmin.Close()
                respReaderAdmin.Dispose()
            End If
            If Not IsNothing(adminDataStream) Then
                adminDataStream.Close()
                adminDataStream.Dispose()
            End If
            If Not IsNothing(httpWRespAdmin) Then httpWRespAdmin.Close()
            httpWReqAdmin = Nothing
            data = Nothing
        End Try
    End Function

    Private Function DeserializeEInvoiceResponseJson(responseString As String) As DataTable
        Dim dt As New DataTable
        Dim jobject As JObject = Nothing
        Dim status As String = ""
        Dim ackno As String = ""
        Dim ackdt As String = ""
        Dim errormessage As String = ""
        Dim irn As String = ""
        Dim alert As String = ""
        Dim row As DataRow = Nothing
        Dim signqrcode As String = ""
        Try
            'ackno,ackdt,irn,signedqrcode,alert,status,errormessage
            dt.Columns.Add("ackno", GetType(String)).DefaultValue = ""
            dt.Columns.Add("ackdt", GetType(String)).DefaultValue = ""
            dt.Columns.Add("irn", GetType(String)).DefaultValue = ""
            dt.Columns.Add("signedqrcode", GetType(String)).DefaultValue = "" 'SignedQRCode
            dt.Columns.Add("alert", GetType(String)).DefaultValue = ""
            dt.Columns.Add("status", GetType(String)).DefaultValue = ""
            dt.Columns.Add("errormessage", GetType(String)).DefaultValue = ""
            ' An empty reply skips parsing, and the table still gets one row with every field "".
            If responseString.Trim.Length > 0 Then
                jobject = JObject.Parse(responseString)
                ' results.status and results.errorMessage are read on both the success and the
                ' failure paths. A reply without a results object, or without a status, throws
                ' before the row is built, and the table comes back with columns but no rows.
                status = jobject("results").Value(Of String)("status")
                errormessage = jobject("results").Value(Of String)("errorMessage")
                ' The comparison ignores case, so "Success" and "SUCCESS" also count. On success,
                ' all five message fields must be present, or the missing one throws into the
                ' catch.
                If status.ToLower = "success" Then
                    ackno = jobject.SelectToken("results.message.AckNo").ToString
                    ackdt = jobject.SelectToken("results.message.AckDt").ToString
                    irn = jobject.SelectToken("results.message.Irn").ToString
                    signqrcode = jobject.SelectToken("results.message.SignedQRCode").ToString
                    alert = jobject.SelectToken("results.message.alert").ToString
                Else
                    ackno = ""
                    ackdt = ""
                    irn = ""
                    alert = ""
                    signqrcode = ""
                End If
            End If
            ' Exactly one row is added on every path that gets this far, so callers can read row 0
            ' and inspect status and errormessage.
            row = dt.NewRow
            row("ackno") = ackno
            row("ackdt") = ackdt
            row("irn") = irn
            row("signedqrcode") = signqrcode
            row("alert") = alert
            row("status") = status
            row("errormessage") = errormessage
            dt.Rows.Add(row)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[DeserializeEInvoiceResponseJson]" & vbCrLf & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            row = Nothing
            jobject = Nothing
        End Try
        Return dt
    End Function

#End Region

End Class
