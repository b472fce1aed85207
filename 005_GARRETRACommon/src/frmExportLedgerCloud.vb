' Exports ledger entries for a chosen date range from a MySQL database to a remote web service as
' one JSON array. The constructor opens a connection from the Fetch connection string and disposes
' the form if that fails. The export button reuses that connection, and the form's close handler
' closes it. On export, each query row becomes one JSON object while a progress bar and label
' count rows. The whole text is then posted, and a form-level flag set by the post routine decides
' whether a success message appears.
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports System.IO
Imports System.Net
Public Class frmExportLedgerCloud

    Private Const mstrMoudleName As String = "frmExportLedgerCloud"
    Private Services As Fetch
    Private conn As MySqlConnection
    ''' <summary>
    ''' Reset to False before each post and set True only in PostWebRequest_GST's Catch block;
    ''' btnExport_Click reads it after the call to decide whether to report success.
    ''' </summary>
    Private mblnPostFailed As Boolean

    ''' <summary>
    ''' Checked for Nothing because the constructor can fail before the connection is assigned.
    ''' </summary>
    Private Sub frmExportLedgerCloud_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Not IsNothing(conn) Then
            conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Backslashes are escaped before quotes so the backslashes added for quotes are not doubled
    ''' again; for example a"b\c becomes a\"b\\c. A DBNull or Nothing value converts to an empty
    ''' string.
    ''' </summary>
    Private Function JsonText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("\", "\\").Replace("""", "\""")
    End Function

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' If creating Fetch or opening the connection throws, CloseMe disposes the form, so the caller
    ''' receives an already disposed form.
    ''' </summary>
    Public Sub New(ByVal DataBaseName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            Services = New Fetch(DataBaseName)
            conn = New MySqlConnection(Services.GetConnectionString)
            conn.Open()
        Catch ex As Exception
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' The Finally block disposes the connection even when disposing the form throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GARRETRA Messsage - CloseMe")
        Finally
            If Not IsNothing(conn) Then
                conn.Dispose()
            End If
        End Try
    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Dim stSQL As String = ""
        Dim rws As DataRowCollection
        Dim stock() As String
        Dim abcd As String
        Dim drVal As DataRow
        Try
            ' Reopens the connection in case it was closed after the constructor opened it.
            If conn.State <> ConnectionState.Open Then
                conn.Open()
            End If

            ' The left joins keep every garretra row even when a company or account is missing; a
            ' missing company or account name comes back as DBNull and becomes empty text through
            ' JsonText. The amt column is signed: DrAmount 0 with CrAmount 500 gives -500, while
            ' DrAmount 200 gives 200 whatever CrAmount holds. BETWEEN includes both the from and
            ' to dates.
            stSQL = " select garretra.`TrnasID`,
                        '' ckey,
                         `companymaster`.`CoName` co_name,
                         `accountmaster`.`AcName` ac_name,
                         garretra.`AcDate` trn_dt,
                         garretra.`VoucherNo` vno,
                         garretra.`ChequeNo` bcqno,
                        ifnull(book.`AcName`,'') Book,
                       case when garretra.`DrAmount` = 0 then -1 * garretra.`CrAmount` else garretra.`DrAmount` end amt,
                        '' lst_flg,
                        '' lst_broker,
                        '' lst_haste,
                        '' lst_transport,
                        '' lst_lrno,
                        garretra.`AcDate` lst_lrdt,
                        '' lst_shipto,
                        '' lst_sendto,
                        garretra.`TotalPcs` lst_pcs,
                        garretra.`TotalQty` lst_qty,
                        case when garretra.`DrAmount` = 0 then -1 * garretra.`CrAmount` else garretra.`DrAmount` end lst_netamt,
                        `accountmaster`.`TrnasID` ac_id,
                        garretra.`RefAcTrnasID` book_id,
                        garretra.`Tallied` tally,
                        0 mst_id,
                        garretra.`MenuType` menutype,
                        '' lst_vtype,
                        garretra.`CompanyID` co_id
                        from garretra
                        left join `companymaster` on `companymaster`.`TrnasID` = garretra.`CompanyID`
                        left join `accountmaster` on `accountmaster`.`TrnasID` = garretra.`AcTrnasID`
                        left join `accountmaster` book on book.`TrnasID` = garretra.`RefAcTrnasID` 
                where garretra.AcDate between '" & dtFrom.Value.ToString("yyyy-MM-dd") & "' 
                    and '" & dtTo.Value.ToString("yyyy-MM-dd") & "' ;"
            ' Only the first table of the result set is read.
            rws = Services.ExecuteQuery(stSQL, conn).Tables(0).Rows

            pbAccStatus.Minimum = 0
            ' Maximum equals the row count so that, after the last row's increment, Value equals
            ' Maximum; the comma test below depends on this.
            pbAccStatus.Maximum = rws.Count
            pbAccStatus.Style = ProgressBarStyle.Blocks

            ReDim Preserve stock(0 To rws.Count)

            lblStatus.Text = "Account ledger " & 0 & ""
            abcd = "["
            ' Each row becomes one object with keys in a fixed order. Every value, numbers and
            ' dates included, is written as a quoted string, and members are separated by vbCr.
            ' Only the free-text columns pass through JsonText; the rest are concatenated as they
            ' are.
            For Each drVal In rws
                lblStatus.Refresh()

                pbAccStatus.Value += 1
                lblStatus.Text = "Account ledger " & pbAccStatus.Value & ""
                abcd = abcd + "{" & vbCr
                abcd = abcd & """trnasid"":""" & drVal.Item("trnasid") & """" & "," & vbCr
                abcd = abcd & """ckey"":""" & drVal.Item("ckey") & """" & "," & vbCr
                abcd = abcd & """co_name"":""" & JsonText(drVal.Item("co_name")) & """" & "," & vbCr
                abcd = abcd & """ac_name"":""" & JsonText(drVal.Item("ac_name")) & """" & "," & vbCr
                abcd = abcd & """trn_dt"":""" & drVal.Item("trn_dt") & """" & "," & vbCr
                abcd = abcd & """vno"":""" & JsonText(drVal.Item("vno")) & """" & "," & vbCr
                abcd = abcd & """bcqno"":""" & JsonText(drVal.Item("bcqno")) & """" & "," & vbCr
                abcd = abcd & """book"":""" & JsonText(drVal.Item("book")) & """" & "," & vbCr
                abcd = abcd & """amt"":""" & drVal.Item("amt") & """" & "," & vbCr
                abcd = abcd & """lst_flg"":""" & drVal.Item("lst_flg") & """" & "," & vbCr
                abcd = abcd & """lst_vtype"":""" & drVal.Item("lst_vtype") & """" & "," & vbCr
                abcd = abcd & """lst_broker"":""" & drVal.Item("lst_broker") & """" & "," & vbCr
                abcd = abcd & """lst_haste"":""" & drVal.Item("lst_haste") & """" & "," & vbCr
                abcd = abcd & """lst_transport"":""" & drVal.Item("lst_transport") & """" & "," & vbCr
                abcd = abcd & """lst_lrno"":""" & drVal.Item("lst_lrno") & """" & "," & vbCr
                abcd = abcd & """lst_lrdt"":""" & drVal.Item("lst_lrdt") & """" & "," & vbCr
                abcd = abcd & """lst_shipto"":""" & drVal.Item("lst_shipto") & """" & "," & vbCr
                abcd = abcd & """lst_sendto"":""" & drVal.Item("lst_sendto") & """" & "," & vbCr
                abcd = abcd & """lst_pcs"":""" & drVal.Item("lst_pcs") & """" & "," & vbCr
                abcd = abcd & """lst_qty"":""" & drVal.Item("lst_qty") & """" & "," & vbCr
                abcd = abcd & """lst_netamt"":""" & drVal.Item("lst_netamt") & """" & "," & vbCr
                abcd = abcd & """ac_id"":""" & drVal.Item("ac_id") & """" & "," & vbCr
                abcd = abcd & """book_id"":""" & drVal.Item("book_id") & """" & "," & vbCr
                abcd = abcd & """tally"":""" & drVal.Item("tally") & """" & "," & vbCr
                abcd = abcd & """mst_id"":""" & drVal.Item("mst_id") & """" & "," & vbCr
                abcd = abcd & """menutype"":""" & drVal.Item("menutype") & """" & "," & vbCr
                abcd = abcd & """co_id"":""" & drVal.Item("co_id") & """" & vbCr
                abcd = abcd & "}"

                ' A comma follows every object except the last. With zero rows the loop never runs
                ' and the payload is just "[]".
                If pbAccStatus.Value <> pbAccStatus.Maximum Then
                    abcd = abcd & ","
                End If
            Next

            abcd = abcd & "]"

            ' The bar is reset once the payload is built, before the post starts.
            pbAccStatus.Style = ProgressBarStyle.Continuous
            pbAccStatus.Value = 0

            mblnPostFailed = False
            PostWebRequest_GST("https://ledger-cloud.example/mobapp_api/ledger/InsertLedger.php", abcd)
            If Not mblnPostFailed Then
                MsgBox("Sucessfully posted...")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "btnExport_Click - frmExportLedgerCloud")
        End Try
    End Sub

    ''' <summary>
    ''' Sends postParam as a UTF-8 JSON POST body and returns the response text. On any exception it
    ''' returns an empty string, sets mblnPostFailed and shows an error box, so callers see no
    ''' exception.
    ''' </summary>
    Private Function PostWebRequest_GST(ByVal url As String, ByVal postParam As String) As String

        Dim strResult As String = ""
        Dim requestStream As Stream = Nothing
        Dim req As WebRequest = Nothing
        Dim resp As WebResponse = Nothing
        Dim reader As StreamReader = Nothing
        Dim arrParam As Byte() = Nothing

        Try
            ' These ServicePointManager settings are process-wide, so they also apply to later web
            ' requests made anywhere in the application.
            ServicePointManager.Expect100Continue = True
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12

            arrParam = System.Text.Encoding.UTF8.GetBytes(postParam)

            req = WebRequest.Create(url)
            req.Method = "POST"
            req.ContentType = "application/json"
            ' The length is the UTF-8 byte count, not the character count; characters outside
            ' ASCII take more than one byte each.
            req.ContentLength = arrParam.Length
            requestStream = req.GetRequestStream()

            requestStream.Write(arrParam, 0, arrParam.Length)
            requestStream.Close()

            resp = req.GetResponse()
            ' The request stream variable is reused for the response stream so that the Finally
            ' block closes it.
            requestStream = resp.GetResponseStream()


            reader = New StreamReader(requestStream)
            strResult = reader.ReadToEnd()

        Catch ex As Exception
            strResult = ""
            mblnPostFailed = True
            MessageBox.Show("[PostWebRequest_GST]" & vbNewLine & ex.Message, My.Application.Info.Title & " [WebService]", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The reader, stream and response are released whether or not the request succeeded,
            ' each guarded because a failure can occur before it is assigned.
            If Not IsNothing(reader) Then
                reader.Close()
                reader.Dispose()
            End If
            If Not IsNothing(requestStream) Then
                requestStream.Close()
                requestStream.Dispose()
            End If

            If Not IsNothing(resp) Then
                resp.Close()
            End If

            req = Nothing
            arrParam = Nothing
        End Try

        Return strResult

    End Function


End Class
