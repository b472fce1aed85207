' Copies pending agency bills, their payment slips and their account rows from the previous year's
' database into the current year's database, after clearing earlier copies that are still
' unadjusted. Two connections are opened on the same connection string, and SetDBYears moves the
' second one to the previous year's database, so reads go through _OLDYRCONN and most writes go
' through _CONN. The transfer button first runs DeleteUnadjustedBills and, only if it succeeds,
' GetBills, which calls WriteRectrans for each source bill. WriteRectrans calls WriteRectransTrans
' and WriteGARRETRA, and WriteGARRETRA calls DeleteFromCurrentYearGARRETRA before it inserts.
' Copied rows get negated or freshly generated ids and the marker value -26051979, which the
' delete steps and later runs use to find them. Each step reports through the labels and progress
' bars, shows a message box on error and returns False instead of throwing.
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Public Class xfrmtransfer
    ''' <summary>
    ''' Connection to the database named in the constructor; inserts and deletes run on it, and
    ''' ExecuteSQL falls back to it when no connection is passed.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Opened on the same connection string as _CONN, then switched by SetDBYears to the previous
    ''' year's database; every source read goes through it.
    ''' </summary>
    Private _OLDYRCONN As MySqlConnection
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Expected as two years joined by "-", as SetDBYears splits it; XShowMe sets it before
    ''' SetDBYears reads it.
    ''' </summary>
    Private _Year As String = ""
    Private _COMN As comfunc
    ''' <summary>
    ''' Both connections are opened here and stay open for the life of the form, until CloseMe
    ''' closes them.
    ''' </summary>
    Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _OLDYRCONN = New MySqlConnection(_Services.GetConnectionString)
        _COMN = New comfunc
        _CONN.Open()
        _OLDYRCONN.Open()
    End Sub
    ''' <summary>
    ''' The form must be shown through this method, because it sets _Year and calls SetDBYears
    ''' before ShowDialog; without that, _OLDYRCONN would still point at the current database.
    ''' </summary>
    Public Sub XShowMe(ByVal parant As Form, ByVal year As String)
        Me.Text = "Transfer Pending Bills [Agency]"
        Me.lblMsgBills.Text = ""
        Me.lblMsgrectrns.Text = ""
        Me.lblMsgSASag.Text = ""
        ' The start date defaults to the string "01/04/" plus the current calendar year, parsed
        ' with the current culture, so its day and month order follows that culture.
        Me.TXT_STRT_DT.Value = Date.Parse("01/04/" + Now.Year.ToString("0000"))
        _Year = year
        Me.SetDBYears()
        Me.ShowDialog(parant)
    End Sub
    ''' <summary>
    ''' Every way of closing the form, whether by button, F9 or after a successful transfer, passes
    ''' through CloseMe and so closes both connections.
    ''' </summary>
    Private Sub xfrmtransfer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub xfrmtransfer_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 and F8 act as the Close and Transfer buttons only when neither Ctrl nor Shift is
        ' held.
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.F9 Then Me.btnClose.PerformClick()
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.F8 Then Me.btnTransfer.PerformClick()
    End Sub
    Private Sub xfrmtransfer_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' The Finally block closes both connections even if Dispose throws, and that exception is
    ''' swallowed by the empty Catch.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMN = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If IsNothing(_CONN) = False Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
            If IsNothing(_OLDYRCONN) = False Then
                If _OLDYRCONN.State <> ConnectionState.Closed Then _OLDYRCONN.Close()
            End If
        End Try
    End Sub
    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub btnTransfer_Click(sender As System.Object, e As System.EventArgs) Handles btnTransfer.Click
        ' The default button is No, so pressing Enter on the prompt does not start the transfer.
        If XtraMessageBox.Show("Are you sure you want to proceed?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' The buttons and date box are disabled because the loops below call
            ' Application.DoEvents, which would otherwise let a second click start another run
            ' while this one is still writing.
            Me.btnTransfer.Enabled = False
            Me.btnClose.Enabled = False
            Me.TXT_STRT_DT.Enabled = False
            Me.Refresh()
            ' GetBills runs only when the delete pass returned True; the form closes only when
            ' both steps succeed.
            If Me.DeleteUnadjustedBills = True Then
                If Me.GetBills = True Then
                    XtraMessageBox.Show("Pending bills have been transferred.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If
            End If
            ' Reached when either step returned False, so the user can change the start date and
            ' try again.
            Me.btnTransfer.Enabled = True
            Me.btnClose.Enabled = True
            Me.TXT_STRT_DT.Enabled = True
            Me.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Clears, in the current year, copied entries that were never adjusted, in two passes. The
    ''' first pass removes copied bills (py_menu marker, menutype 10001, nonzero old_billid) that no
    ''' recdtrn_trans_ag row names as its bill. The second pass, for each broker value, removes that
    ''' broker's bills and slips when none of its slips is dated after the start date. Returns True
    ''' when both passes finish, or False on the first failing delete or on any exception.
    ''' </summary>
    Private Function DeleteUnadjustedBills() As Boolean
        DeleteUnadjustedBills = False
        Dim sql As String = ""
        Dim tb As New DataTable
        Dim billid As Integer = 0
        Dim adjid As Integer = 0
        Dim tbchk As New DataTable
        ' Formatted as yyyy/MM/dd so it can be compared as a string literal against TransDate in
        ' the SQL below.
        Dim startat As String = Date.Parse(Me.TXT_STRT_DT.Text).ToString("yyyy/MM/dd")
        Dim broker As Integer = 0
        Dim tbtrans As New DataTable
        Dim adjust As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.pbarBills.EditValue = 0
            Me.lblMsgBills.Text = "Checking unadjusted old bills in current year. Please wait.. "
            Application.DoEvents()

            ' The left join with ifnull turns "no recdtrn_trans_ag row" into rid -1, and HAVING
            ' keeps only those rows. For example, a copied bill 500 with no row naming it gets rid
            ' -1 and is deleted, while bill 501 with such a row gets rid 501 and is kept.
            sql = "select billmaster.trnasid as bid,ifnull(recdtrn_trans_ag.billid,-1) as rid from billmaster left join recdtrn_trans_ag on (recdtrn_trans_ag.billid=billmaster.trnasid) where (billmaster.py_menu=-26051979) and (billmaster.menutype=10001) and (billmaster.old_billid<>0) group by billmaster.trnasid having (rid=-1);"
            tb = _Services.ExecuteQuery(sql, _CONN).Tables(0)
            If tb.Rows.Count > 0 Then
                Me.pbarBills.Properties.Maximum = tb.Rows.Count
                For Each dr As DataRow In tb.Rows
                    billid = Val(dr.Item("bid"))
                    ' Each bill and its account rows are deleted in one batch with commits, so
                    ' when a later bill fails, the bills already deleted stay deleted.
                    sql = "delete from billmaster where (trnasid=" & billid & ") and (menutype=10001); commit;"
                    sql &= " delete from garretra_agency where (billid=" & billid & ") and (menutype=10001); commit;"
                    If _Services.ExecuteQuery(sql, True, _CONN) = False Then
                        DeleteUnadjustedBills = False
                        Exit Function
                    Else
                        Me.pbarBills.EditValue += 1
                        Application.DoEvents()
                    End If
                Next
                DeleteUnadjustedBills = True
            Else
                DeleteUnadjustedBills = True
            End If
            ' The second pass runs only when the first pass finished without a failed delete.
            If DeleteUnadjustedBills = True Then
                ' Reset drops both rows and columns, so the next query fills tb with a fresh
                ' schema.
                tb.Reset()
                Me.pbarBills.EditValue = 0
                Me.lblMsgBills.Text = "Checking unadjusted payment entries in current year. Please wait.. "
                Application.DoEvents()

                ' Lists each distinct broker value once, in ascending order; the alias is only a
                ' column name for the lookup below.
                sql = "select recdtrn_trans_ag.broker as parant_billid from recdtrn_trans_ag group by recdtrn_trans_ag.broker order by recdtrn_trans_ag.broker;"
                tb = _Services.ExecuteQuery(sql, _CONN).Tables(0)
                If tb.Rows.Count > 0 Then
                    Me.pbarBills.Properties.Maximum = tb.Rows.Count
                    For Each dr As DataRow In tb.Rows
                        broker = Val(dr.Item("parant_billid"))
                        ' The WHERE on recdtrn_ag.TransDate keeps only slips that have a
                        ' recdtrn_ag row, and the comparison is strict, so a slip dated exactly on
                        ' the start date does not count as an adjustment.
                        sql = "Select recdtrn_trans_ag.slipid from recdtrn_trans_ag left join recdtrn_ag on (recdtrn_ag.trnasid=recdtrn_trans_ag.slipid) where (recdtrn_ag.TransDate>'" & startat & "') and (recdtrn_trans_ag.Broker=" & broker & ");"
                        tbchk = _Services.ExecuteQuery(sql, _CONN).Tables(0)
                        ' No slip after the start date means the broker's copied entries are
                        ' treated as unadjusted and removed completely.
                        If tbchk.Rows.Count = 0 Then
                            'adjust all by cutting
                            sql = "Select recdtrn_trans_ag.billid from recdtrn_trans_ag where(recdtrn_trans_ag.broker = " & broker & ") group by recdtrn_trans_ag.billid;"
                            tbtrans = _Services.ExecuteQuery(sql, _CONN).Tables(0)
                            For Each drb As DataRow In tbtrans.Rows
                                billid = Val(drb.Item("billid"))
                                ' A failed bill delete skips that bill's slip deletes, but it does
                                ' not stop the loop or change the result.
                                sql = "delete from billmaster where (trnasid=" & billid & ") and (menutype=10001); commit;"
                                sql &= " delete from garretra_agency where (billid=" & billid & ") and (menutype=10001); commit; "
                                If _Services.ExecuteQuery(sql, True, _CONN) = True Then
                                    ' ifnull gives payid 0 for a slip whose recdtrn_ag row is
                                    ' missing, so the deletes below then target id 0. The query is
                                    ' repeated for each bill of the broker, and slips already
                                    ' deleted for an earlier bill no longer match.
                                    sql = "Select ifnull(recdtrn_ag.trnasid,0) as payid from recdtrn_trans_ag left join recdtrn_ag on (recdtrn_ag.trnasid=recdtrn_trans_ag.slipid) where (recdtrn_trans_ag.Broker=" & broker & ") group by recdtrn_ag.trnasid;"
                                    adjust = _Services.ExecuteQuery(sql, _CONN).Tables(0)
                                    For Each drp As DataRow In adjust.Rows
                                        adjid = Val(drp.Item("payid"))
                                        ' Removes, for one slip, its 3001/3002 header, its
                                        ' allocation rows and its 3001/3002 account rows; the
                                        ' first failing batch ends the whole function with False.
                                        sql = "delete from recdtrn_ag where (trnasid=" & adjid & ") and (mnutype in (3001,3002)); commit;"
                                        sql &= " delete from recdtrn_trans_ag where (slipid=" & adjid & "); commit;"
                                        sql &= " delete from garretra_agency where (slipid=" & adjid & ") and (menutype in (3001,3002)); commit; "
                                        If _Services.ExecuteQuery(sql, True, _CONN) = False Then
                                            DeleteUnadjustedBills = False
                                            Exit Function
                                        End If
                                    Next
                                End If
                            Next
                        End If
                        ' The bar advances once per broker, whether or not anything was deleted
                        ' for it.
                        Me.pbarBills.EditValue += 1
                        Application.DoEvents()
                    Next
                    DeleteUnadjustedBills = True
                Else
                    DeleteUnadjustedBills = True
                End If
            End If
        Catch ex As Exception
            ' Any exception returns False after showing a message, so btnTransfer_Click never
            ' reaches GetBills.
            DeleteUnadjustedBills = False
            XtraMessageBox.Show("[DeleteUnadjustedBills]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If IsNothing(tb) = False Then tb.Dispose()
            If IsNothing(tbchk) = False Then tbchk.Dispose()
            If IsNothing(tbtrans) = False Then tbtrans.Dispose()
            If IsNothing(adjust) = False Then adjust.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Runs one non-query statement on the given connection, or on _CONN when none is given. The
    ''' command timeout is taken from _CONN in both cases. Errors are shown in a message box and
    ''' reported as False instead of being thrown, so callers that ignore the result carry on after
    ''' a failed insert.
    ''' </summary>
    Private Function ExecuteSQL(ByVal psql As String, Optional ByVal Conn As MySqlConnection = Nothing) As Boolean
        ExecuteSQL = False
        Try
            ' Applies to the whole statement text, values included, so a backslash inside copied
            ' text, as in "A\B", is stored as "A/B".
            psql = psql.Replace("\", "/")
            If IsNothing(Conn) = True Then
                Using cmd As New MySqlCommand(psql, _CONN)
                    cmd.CommandTimeout = _CONN.ConnectionTimeout
                    cmd.ExecuteNonQuery()
                End Using
            Else
                Using cmd As New MySqlCommand(psql, Conn)
                    cmd.CommandTimeout = _CONN.ConnectionTimeout
                    cmd.ExecuteNonQuery()
                End Using
            End If
            ExecuteSQL = True
        Catch ex As Exception
            ExecuteSQL = False
            XtraMessageBox.Show("[ExecuteSQL]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
    ''' <summary>
    ''' Points _OLDYRCONN at the previous year's database. For example, "2014-2015" gives
    ''' "2013-2014" and database garretra20132014. If _Year has no "-", stitms(1) throws, a message
    ''' is shown, and the connection stays on the current database.
    ''' </summary>
    Private Sub SetDBYears()
        Dim stitms() As String
        Dim strdbyear As String = ""
        Try
            stitms = _Year.Split("-"c)
            strdbyear = CStr(Val(stitms(0)) - 1) & "-" & CStr(Val(stitms(1)) - 1)
            Me.LBL_DATA.Text = strdbyear & " TO " & _Year
            ' ChangeDatabase keeps the same open connection and only changes its default database,
            ' so every later query on _OLDYRCONN reads the previous year's tables.
            _OLDYRCONN.ChangeDatabase("garretra" & ((strdbyear).Replace("-", "")))
        Catch ex As Exception
            XtraMessageBox.Show("[GetBills]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Drives the copy from the previous year in two phases. Phase one takes each bill (upd '0',
    ''' menutype 10001) that appears as a broker in recdtrn_trans_ag and, unless it was already
    ''' copied, copies its slips and the bills they paid through WriteRectrans. Phase two takes
    ''' bills that no recdtrn_trans_ag row names as its bill and copies each bill row itself. The
    ''' first WriteRectrans that returns False stops everything with "Error" in all three labels and
    ''' a False result.
    ''' </summary>
    Private Function GetBills() As Boolean
        GetBills = False
        Dim sql As String = ""
        Dim tbd As New DataTable
        Dim c As Integer = 1
        Try
            Me.Cursor = Cursors.WaitCursor

            Me.lblMsgBills.Text = "Preparing..."
            Me.lblMsgrectrns.Text = ""
            Me.lblMsgSASag.Text = ""
            Me.pbarBills.Text = 0
            Me.pbarrecdtrans.Text = 0
            Me.pbarGarretraAg.Text = 0
            Application.DoEvents()

            ' Bills with no recdtrn_trans_ag row get id 0 from ifnull and are dropped by HAVING,
            ' and GROUP BY lists each broker once. For example, bill 120 named by two rows as
            ' broker gives one row with id 120, while bill 121 named by none disappears.
            sql = "select ifnull(recdtrn_trans_ag.broker,0) as id from billmaster left join recdtrn_trans_ag on (billmaster.trnasid=recdtrn_trans_ag.broker) where (billmaster.upd='0') and (billmaster.menutype=10001) group by recdtrn_trans_ag.broker having (id<>0);"
            Using da As New MySqlDataAdapter(sql, _OLDYRCONN)
                da.Fill(tbd)
            End Using

            Me.pbarBills.Properties.Maximum = tbd.Rows.Count
            For Each dr As DataRow In tbd.Rows
                Me.lblMsgBills.Text = "Bills " & c.ToString & "/" & tbd.Rows.Count.ToString
                Application.DoEvents()

#Region "write bill master first"
                ' A current-year bill whose old_billid equals this id means it was copied before,
                ' so a rerun skips it instead of inserting it a second time.
                If GetBillExisted(dr.Item("id")) = False Then
                    If Me.WriteRectrans(dr.Item("id")) = True Then
                        ' In this phase the counter shown in the label advances only on new
                        ' copies, while skipped bills still step the bar so that it reaches its
                        ' maximum.
                        c += 1
                        Me.pbarBills.PerformStep()
                        Application.DoEvents()
                    Else
                        Me.lblMsgBills.Text = "Error"
                        Me.lblMsgrectrns.Text = "Error"
                        Me.lblMsgSASag.Text = "Error"
                        Me.pbarBills.Text = 0
                        Me.pbarrecdtrans.Text = 0
                        Me.pbarGarretraAg.Text = 0
                        Exit Function
                    End If
                Else
                    Me.pbarBills.PerformStep()
                    Application.DoEvents()
                End If
#End Region

            Next

#Region "Full pending cases - bills mostly in old entries"
            ' Reset removes the previous schema so that the fill builds the id and recd_id columns
            ' afresh; Clear then has no rows left to remove.
            tbd.Reset()
            tbd.Clear()
            Me.pbarBills.Text = 0
            c = 1
            ' recd_id -1 marks bills that no recdtrn_trans_ag row names as billid, meaning no
            ' payment has touched them at all.
            sql = "select billmaster.trnasid as id,ifnull(recdtrn_trans_ag.billid,-1) as recd_id from billmaster left join recdtrn_trans_ag on (billmaster.trnasid = recdtrn_trans_ag.billid) where (billmaster.upd='0') and (billmaster.menutype=10001) group by billmaster.trnasid having (recd_id=-1) ;"
            Using da As New MySqlDataAdapter(sql, _OLDYRCONN)
                da.Fill(tbd)
            End Using
            Me.pbarBills.Properties.Maximum = tbd.Rows.Count
            For Each dr As DataRow In tbd.Rows
                Me.lblMsgBills.Text = "Full Pending " & c.ToString & "/" & tbd.Rows.Count.ToString
                Application.DoEvents()

#Region "write full entries only in old entries"
                If GetBillExisted(dr.Item("id")) = False Then
                    ' FullPending True makes WriteRectrans copy the billmaster row itself rather
                    ' than payment slips.
                    If WriteRectrans(dr.Item("id"), True) = True Then
                        Me.pbarBills.PerformStep()
                        c += 1
                        Application.DoEvents()
                    Else
                        Me.lblMsgBills.Text = "Error"
                        Me.lblMsgrectrns.Text = "Error"
                        Me.lblMsgSASag.Text = "Error"
                        Me.pbarBills.Text = 0
                        Me.pbarrecdtrans.Text = 0
                        Me.pbarGarretraAg.Text = 0
                        Exit Function
                    End If
                Else
                    ' Unlike phase one, the label counter also advances for skipped bills here.
                    Me.pbarBills.PerformStep()
                    c += 1
                End If
#End Region

            Next
#End Region

            GetBills = True
        Catch ex As Exception
            GetBills = False
            XtraMessageBox.Show("[GetBills]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tbd.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Returns True when any current-year billmaster row has old_billid equal to the given id. A
    ''' query error shows a message and returns False, which the caller treats as "not copied yet".
    ''' </summary>
    Private Function GetBillExisted(ByVal billid As Integer) As Boolean
        GetBillExisted = False
        Dim sql As String = "select * from billmaster where (old_billid=" & billid & ");"
        Dim tb As New DataTable
        Try
            Using da As New MySqlDataAdapter(sql, _CONN)
                da.Fill(tb)
            End Using
            If tb.Rows.Count > 0 Then GetBillExisted = True
        Catch ex As Exception
            XtraMessageBox.Show("[GetBillExisted]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tb.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Has two modes. With FullPending, billid is a bill: its row is read from the previous year,
    ''' given a new trnasid from GenerateNewID, and inserted into the current billmaster, and then
    ''' WriteGARRETRA copies its account rows. Otherwise billid is a broker value: each of its slips
    ''' is read from recdtrn_ag (rebuilt first if the header is missing), all are inserted with new
    ''' ids in one INSERT, and WriteRectransTrans copies the bills and allocations for the old slip
    ''' ids.
    ''' </summary>
    Private Function WriteRectrans(ByVal billid As Integer, Optional ByVal FullPending As Boolean = False) As Boolean
        WriteRectrans = False
        Dim sql As String = ""
        Dim tbrecdtrn As New DataTable
        Dim c As Integer = 1
        Dim tbrecdtrns As New DataTable
        Dim itms As String = ""
        Dim vals As String = ""
        Dim cols As String = ""
        Dim qry As String = ""
        Dim oldids As String = ""
        Dim stmintrns As String = ""
        Dim rowcount As Integer = 0
        Dim tbsas As New DataTable
        Dim trnasid, vchno, mnutype, AcId, acId2, cmpid As Integer
        Dim acdate As Date
        Dim createdon As String = ""
        Dim oldbidcount As Long = 0
        Try
            If FullPending = True Then
#Region "Old entries"
                Me.lblMsgrectrns.Text = "Skipped.."
                Me.pbarrecdtrans.Text = 0
                Application.DoEvents()
                ' An id of 0 copies nothing, yet the function still returns True.
                If billid <> 0 Then

                    sql = "select * from billmaster where trnasid in (" & billid & ") order by trnasid;"
                    ' c is reset to 0 here so that the c = 0 tests below build the column list
                    ' from the first row only.
                    c = 0
                    tbrecdtrns = _COMN.GetData(sql, _OLDYRCONN, False)

                    For Each dr As DataRow In tbrecdtrns.Rows
                        itms = ""
                        For Each dc As DataColumn In tbrecdtrns.Columns
                            If c = 0 Then cols &= "`" & dc.ColumnName & "`,"
                            Select Case dc.ColumnName.ToUpper
                                Case "TRNASID"
                                    ' GenerateNewID is called for the first row only, and later
                                    ' rows count up locally; for example, if it returns 900, two
                                    ' rows get 900 and 901.
                                    If oldbidcount = 0 Then oldbidcount = GenerateNewID("billmaster") Else oldbidcount += 1
                                    itms &= oldbidcount.ToString & ","
                                Case "VOUCHERNO"
                                    ' Positive numbers are negated and negative ones kept, so 45
                                    ' becomes -45, -45 stays -45 and 0 stays 0.
                                    If Val(dr.Item(dc)) < 0 Then
                                        itms &= Val(dr.Item(dc)).ToString & ","
                                    Else
                                        itms &= (Val(dr.Item(dc) * -1)).ToString & ","
                                    End If
                                Case "BILL"
                                    ' Bill and challan text gets an "O" prefix, so "B12" is stored
                                    ' as 'OB12'.
                                    itms &= "'O" & dr.Item(dc).ToString.Trim & "',"
                                Case "CHALLN"
                                    itms &= "'O" & dr.Item(dc).ToString.Trim & "',"
                                Case "BILLNO"
                                    ' BILLNO is always multiplied by -1, so unlike VOUCHERNO, 15
                                    ' becomes -15 and -15 becomes 15.
                                    itms &= CStr(Val(dr.Item(dc).ToString) * -1) & ","
                                Case "OLD_BILLID"
                                    ' The unchanged source trnasid is stored as old_billid, which
                                    ' GetBillExisted and DeleteUnadjustedBills later match on.
                                    itms &= dr.Item("TRNASID") & ","
                                Case "PY_MENU"
                                    ' The py_menu marker is the value the first pass of
                                    ' DeleteUnadjustedBills uses to find these copies.
                                    itms &= "-26051979,"
                                Case Else
                                    ' Every other column is written according to the first three
                                    ' letters of its .NET type name. "INT" and "DOU" are written
                                    ' unquoted through Val, so a null becomes 0. "DAT" is written
                                    ' as a quoted yyyy/MM/dd date, where a null makes Date.Parse
                                    ' throw and the call return False. Every other type is written
                                    ' as quoted text.
                                    Select Case Mid(dc.DataType.Name.ToUpper, 1, 3)
                                        Case "INT", "DOU", "DES"
                                            itms &= Val(dr.Item(dc).ToString) & ","
                                        Case "DAT"
                                            itms &= "'" & Date.Parse(dr.Item(dc).ToString).ToString("yyyy/MM/dd") & "',"
                                        Case Else
                                            ' Single quotes are removed so that the value cannot
                                            ' end the quoted literal; for example, "it's" is
                                            ' stored as "its".
                                            itms &= "'" & dr.Item(dc).ToString.Replace("'", "") & "',"
                                    End Select
                            End Select
                        Next
                        If c = 0 Then
                            If cols.Contains(",") = True Then
                                ' The INSERT header is built once, from the column names gathered
                                ' on the first row.
                                cols = "INSERT INTO `billmaster` (" & Mid(cols, 1, cols.Length - 1) & ") VALUES " & vbCr
                            End If
                        End If
                        If itms.Contains(",") = True Then
                            ' Each row becomes "(v1,v2,...)," followed by a carriage return, and
                            ' the rows are concatenated into one multi-row VALUES list.
                            itms = "(" & Mid(itms, 1, itms.Length - 1) & ")," & vbCr
                        End If

                        vals &= itms
                        c += 1
                    Next

                    If vals.Contains(",") = True Then
                        ' Trimming removes the final carriage return, and Mid then drops the
                        ' trailing comma; for example, "(1,2),\r" trims to length 6 and keeps
                        ' "(1,2)".
                        vals = Mid(vals, 1, vals.Trim.Length - 1)
                    End If

                    qry = cols & vals & "; commit;"
                    ' The insert goes to the current year through _CONN; a failure leaves
                    ' WriteRectrans False, and GetBills stops.
                    If ExecuteSQL(qry) = False Then Exit Function
                    Application.DoEvents()

#Region "Saved the GARRETRA account"
                    cols = "" : vals = ""
                    ' Account rows are written after the bill insert. Passing True makes
                    ' WriteGARRETRA select menutype 10001 rows by bill id.
                    If qry.Trim.Length > 0 Then WriteGARRETRA(billid, True)
#End Region

                End If
                ' Set to True whatever WriteGARRETRA returned.
                WriteRectrans = True
            Else
#End Region

                Me.lblMsgrectrns.Text = "Preparing..."
                Me.pbarrecdtrans.Text = 0
                Application.DoEvents()
                ' Here billid is a broker value from GetBills phase one; each slip that paid
                ' against it is listed once.
                sql = "select recdtrn_trans_ag.slipid as id from recdtrn_trans_ag where (recdtrn_trans_ag.broker=" & billid & ") group by recdtrn_trans_ag.slipid order by recdtrn_trans_ag.slipid;"
                tbrecdtrn = _COMN.GetData(sql, _OLDYRCONN, False)
                Me.pbarrecdtrans.Properties.Maximum = tbrecdtrn.Rows.Count

                '-------------------------------- RECDTRN_TRANS ---------------------------------

                stmintrns = ""
                ' c counts slips for the label and starts at 1, so the column list below is gated
                ' on rowcount instead.
                For Each drrecdtrn As DataRow In tbrecdtrn.Rows
                    tbrecdtrns.Clear()
                    vals = ""
                    itms = ""
                    Me.lblMsgrectrns.Text = "Payments " & c.ToString & "/" & tbrecdtrn.Rows.Count.ToString
                    trnasid = drrecdtrn.Item("id")
                    ' brkdate is cast to char so that it arrives as a String column and is copied
                    ' as quoted text instead of going through Date.Parse. This list has no
                    ' old_billid or py_menu, so those cases below apply only to rows read by the
                    ' rebuild query.
                    sql = "select trnasid,voucherno,slipno,mnutype,mnuactransid,actransid,gcode,companyid,transdate,partentry,userid,createdon,amount,remarks,slip,selectedbillno,brokper,brokamt,recived,deducted,cast(brkdate as char) as brkdate, discamt,balance,fullpaid,companycode,detach_flg,auto_post,brkchlnid from recdtrn_ag where trnasid=" & trnasid & ";"
                    tbrecdtrns = _COMN.GetData(sql, _OLDYRCONN, False)

                    ' When the slip header is missing in the previous year, it is rebuilt from the
                    ' first 3001/3002 garretra_agency row with RecType 1, and then read again.
                    If tbrecdtrns.Rows.Count = 0 Then
                        sql = "select * from garretra_agency where (slipid=" & trnasid & ") and (RecType=1) and (MenuType between 3001 and 3002);"
                        tbsas = _COMN.GetData(sql, _OLDYRCONN, False)
                        If tbsas.Rows.Count > 0 Then
                            AcId = CInt(tbsas.Rows(0).Item("AcTrnasID"))
                            acId2 = CInt(tbsas.Rows(0).Item("RefAcTrnasID"))
                            cmpid = CInt(tbsas.Rows(0).Item("CompanyID"))
                            vchno = CInt(tbsas.Rows(0).Item("VoucherNo"))
                            mnutype = CInt(tbsas.Rows(0).Item("MenuType"))
                            acdate = CDate(tbsas.Rows(0).Item("AcDate"))
                            createdon = Date.Parse(CStr(tbsas.Rows(0).Item("CreatedOn"))).ToString("yyyy/MM/dd")
                            ' The rebuilt header keeps the slip's own id as TrnasID and old_trnsid
                            ' and gets a fixed brkdate literal.
                            sql = "insert into recdtrn_ag (TrnasID,VoucherNo,mnuType,mnuAcTransID,AcTransID,CompanyID,TransDate,brkdate,CreatedOn,old_trnsid) " & _
                                  "values (" & trnasid & "," & vchno & "," & mnutype & "," & AcId & "," & acId2 & "," & cmpid & ",'" & acdate.ToString("yyyy/MM/dd") & "','" & Date.Parse("26/05/1979").ToString("yyyy/MM/dd") & "','" & createdon & "'," & trnasid & "); commit;"
                            ' This insert goes to the previous year's database through _OLDYRCONN,
                            ' and its result is not checked; the read that follows simply finds
                            ' nothing if it failed.
                            ExecuteSQL(sql, _OLDYRCONN)

                            sql = "select trnasid,voucherno,slipno,mnutype,mnuactransid,actransid,gcode,companyid,transdate,partentry,userid,createdon,amount,remarks,slip,selectedbillno,brokper,brokamt,recived,deducted,cast(brkdate as char) as brkdate, discamt,balance,fullpaid,companycode,detach_flg,auto_post,brkchlnid,old_billid,py_menu from recdtrn_ag where trnasid=" & trnasid & ";"
                            tbrecdtrns.Reset()
                            tbrecdtrns.Clear()
                            tbrecdtrns = _COMN.GetData(sql, _OLDYRCONN, False)
                        End If
                    End If

                    ' The id counter is reset only before the first slip, so ids continue across
                    ' slips; for example, if GenerateNewID gives 700, the row of slip A gets 700
                    ' and the row of slip B gets 701.
                    If c = 1 Then oldbidcount = 0
                    For Each dr As DataRow In tbrecdtrns.Rows
                        For Each dc As DataColumn In tbrecdtrns.Columns
                            If rowcount = 0 Then cols &= "`" & dc.ColumnName & "`,"
                            Select Case dc.ColumnName.ToUpper
                                Case "TRNASID"
                                    If oldbidcount = 0 Then oldbidcount = GenerateNewID("recdtrn_ag") Else oldbidcount += 1
                                    itms &= CStr(oldbidcount) & ","
                                    ' The source slip ids are collected as a comma list for
                                    ' WriteRectransTrans, which looks up allocations by the old
                                    ' ids.
                                    oldids &= dr.Item(dc).ToString & ","
                                Case "VOUCHERNO"
                                    If Val(dr.Item(dc)) < 0 Then
                                        itms &= Val(dr.Item(dc)).ToString & ","
                                    Else
                                        itms &= (Val(dr.Item(dc) * -1)).ToString & ","
                                    End If
                                Case "OLD_BILLID"
                                    itms &= Val(dr.Item("trnasid")).ToString & ","
                                Case "PY_MENU"
                                    itms &= Val(dr.Item("mnuType")).ToString & ","
                                Case "COMPANYCODE"
                                    ' Every copied slip gets the marker -26051979 as companycode.
                                    itms &= "-26051979,"
                                Case Else
                                    Select Case Mid(dc.DataType.Name.ToUpper, 1, 3)
                                        Case "INT", "DOU", "DES"
                                            ' In this branch, numeric nulls are written as SQL
                                            ' NULL instead of the 0 that Val writes in the
                                            ' full-pending branch.
                                            itms &= If(IsDBNull(dr.Item(dc)), "NULL", dr.Item(dc).ToString) & ","
                                        Case "DAT"
                                            itms &= "'" & Date.Parse(dr.Item(dc).ToString).ToString("yyyy/MM/dd") & "',"
                                        Case Else
                                            itms &= "'" & dr.Item(dc).ToString.Replace("'", "") & "',"
                                    End Select
                            End Select
                        Next
                        If rowcount = 0 Then
                            If cols.Contains(",") = True Then
                                cols = "INSERT INTO `recdtrn_ag` (" & Mid(cols, 1, cols.Length - 1) & ") VALUES " & vbCr
                            End If
                        End If
                        If itms.Contains(",") = True Then
                            itms = "(" & Mid(itms, 1, itms.Length - 1) & ")," & vbCr
                        End If
                        vals &= itms
                        rowcount += 1
                    Next
                    ' The rows of each slip are added to one shared list, so all slips of the
                    ' broker go into a single INSERT.
                    stmintrns &= vals
                    Me.pbarrecdtrans.PerformStep()
                    c += 1
                    Application.DoEvents()
                Next

                If oldids.Contains(",") = True Then
                    ' Drops the trailing comma; for example, "11,12," becomes "11,12".
                    oldids = Mid(oldids, 1, oldids.Length - 1)
                End If

                If stmintrns.Contains(",") = True Then
                    stmintrns = Mid(stmintrns, 1, stmintrns.Trim.Length - 1)
                End If

                ' No slip rows means nothing is written, and the call still counts as a success.
                If stmintrns.Trim.Length > 0 Then
                    qry = cols & stmintrns & "; commit;"
                    If ExecuteSQL(qry) = False Then Exit Function

                    '-------------------------------- RECDTRN_TRANS_AG (BROKER) ---------------------------------

                    If oldids.Trim.Length > 0 Then
                        ' The result is True only when the allocation copy succeeds; otherwise it
                        ' stays False and GetBills stops.
                        If WriteRectransTrans(oldids) = True Then
                            WriteRectrans = True
                        End If
                    Else
                        WriteRectrans = True
                    End If
                Else
                    WriteRectrans = True
                End If

#Region "Old event"
            End If
#End Region

        Catch ex As Exception
            WriteRectrans = False
            XtraMessageBox.Show("[WriteRectrans]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tbrecdtrns.Dispose()
            tbrecdtrn.Dispose()
            tbsas.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Given a comma list of old slip ids, it finds the distinct bills those slips paid, copies
    ''' those billmaster rows and their 10001 account rows, then copies the slips' recdtrn_trans_ag
    ''' rows and their 3001/3002 account rows. The ExecuteSQL and WriteGARRETRA results are not
    ''' checked, so it returns True unless an exception escapes.
    ''' </summary>
    Private Function WriteRectransTrans(ByVal slipid As String) As Boolean
        WriteRectransTrans = False
        Dim sql As String = ""
        Dim tbrecdtrntrans As New DataTable
        Dim c As Integer = 0
        Dim tborigtrans As New DataTable
        Dim cols As String = ""
        Dim itms As String = ""
        Dim stmintrns As String = ""
        Dim qry As String = ""
        Dim ids As String = ""
        Try
            sql = "select recdtrn_trans_ag.billid as id from recdtrn_trans_ag where (recdtrn_trans_ag.slipid in (" & slipid & ")) group by recdtrn_trans_ag.billid;"
            Using da As New MySqlDataAdapter(sql, _OLDYRCONN)
                da.Fill(tbrecdtrntrans)
            End Using
            For Each dr As DataRow In tbrecdtrntrans.Rows
                ' The lookup "ID" finds the column aliased "id" because DataRow column lookup
                ' falls back to a case-insensitive match.
                ids &= dr.Item("ID").ToString & ","
            Next
            If ids.Contains(",") = True Then
                ids = Mid(ids, 1, ids.Length - 1)
            End If

            '------------------------------- BILLMASTER -----------------------------------------

            If ids.Trim.Length > 0 Then
#Region "Write the bills for the transactions"
                sql = "select * from billmaster where trnasid in (" & ids & ") order by trnasid;"
                Using da As New MySqlDataAdapter(sql, _OLDYRCONN)
                    da.Fill(tborigtrans)
                End Using

                For Each dr As DataRow In tborigtrans.Rows
                    itms = ""
                    For Each dc As DataColumn In tborigtrans.Columns
                        If c = 0 Then cols &= "`" & dc.ColumnName & "`,"
                        Select Case dc.ColumnName.ToUpper
                            Case "TRNASID"
                                ' Unlike the full-pending path, the copied bill keeps its old
                                ' trnasid negated rather than getting a new one, so 812 becomes
                                ' -812. That is why DeleteFromCurrentYearGARRETRA deletes both id
                                ' and -id.
                                If Val(dr.Item(dc)) < 0 Then
                                    itms &= Val(dr.Item(dc)).ToString & ","
                                Else
                                    itms &= (Val(dr.Item(dc) * -1)).ToString & ","
                                End If
                            Case "VOUCHERNO"
                                If Val(dr.Item(dc)) < 0 Then
                                    itms &= Val(dr.Item(dc)).ToString & ","
                                Else
                                    itms &= (Val(dr.Item(dc) * -1)).ToString & ","
                                End If
                            Case "BILL"
                                itms &= "'O" & dr.Item(dc).ToString.Trim & "',"
                            Case "CHALLN"
                                itms &= "'O" & dr.Item(dc).ToString.Trim & "',"
                            Case "BILLNO"
                                itms &= CStr(Val(dr.Item(dc).ToString) * -1) & ","
                            Case "OLD_BILLID"
                                ' The unchanged source trnasid is stored as old_billid, which
                                ' GetBillExisted later matches.
                                itms &= dr.Item("TRNASID") & ","
                            Case "PY_MENU"
                                itms &= "-26051979,"
                            Case Else
                                Select Case Mid(dc.DataType.Name.ToUpper, 1, 3)
                                    Case "INT", "DOU", "DES"
                                        itms &= dr.Item(dc).ToString & ","
                                    Case "DAT"
                                        itms &= "'" & Date.Parse(dr.Item(dc).ToString).ToString("yyyy/MM/dd") & "',"
                                    Case Else
                                        itms &= "'" & dr.Item(dc).ToString.Replace("'", "") & "',"
                                End Select
                        End Select
                    Next

                    If c = 0 Then
                        If cols.Contains(",") = True Then
                            cols = "INSERT INTO `billmaster` (" & Mid(cols, 1, cols.Length - 1) & ") VALUES " & vbCr
                        End If
                    End If
                    If itms.Contains(",") = True Then
                        itms = "(" & Mid(itms, 1, itms.Length - 1) & ")," & vbCr
                    End If

                    stmintrns &= itms
                    c += 1
                Next

                If stmintrns.Contains(",") = True Then
                    stmintrns = Mid(stmintrns, 1, stmintrns.Trim.Length - 1)
                End If

                qry = cols & stmintrns & ";"
                ' Its result is ignored, and the account copy below runs either way.
                ExecuteSQL(qry)
                Application.DoEvents()

                cols = "" : stmintrns = ""
                ' The condition always holds, because qry contains at least the ";".
                If qry.Trim.Length > 0 Then WriteGARRETRA(ids, True)
#End Region

                '--------------------------------------- RECDTRN_TRANS_AG (BILLS) --------------------------------------

                qry = ""
                sql = "select * from recdtrn_trans_ag where recdtrn_trans_ag.slipid in (" & slipid & ") order by slipid,trnasid;"
                c = 0
                ' Reset drops the billmaster schema so that recdtrn_trans_ag loads its own
                ' columns; cols was cleared and c reset so that a new INSERT header is built.
                tborigtrans.Reset()
                Using da As New MySqlDataAdapter(sql, _OLDYRCONN)
                    da.Fill(tborigtrans)
                End Using

                For Each dr As DataRow In tborigtrans.Rows
                    itms = ""
                    For Each dc As DataColumn In tborigtrans.Columns
                        If c = 0 Then cols &= "`" & dc.ColumnName & "`,"
                        Select Case dc.ColumnName.ToUpper
                            Case "TRNASID"
                                If Val(dr.Item(dc)) < 0 Then
                                    itms &= Val(dr.Item(dc)).ToString & ","
                                Else
                                    itms &= (Val(dr.Item(dc) * -1)).ToString & ","
                                End If
                            ' Slip, bill and broker ids in the allocation rows are negated with
                            ' the same rule as trnasid: positive values flip and negative ones
                            ' stay.
                            Case "SLIPID"
                                If Val(dr.Item(dc)) < 0 Then
                                    itms &= Val(dr.Item(dc)).ToString & ","
                                Else
                                    itms &= (Val(dr.Item(dc) * -1)).ToString & ","
                                End If
                            Case "OLDSLIPNO"
                                ' Every copied allocation gets the marker -26051979 as oldslipno.
                                itms &= "-26051979,"
                            Case "BILLID"
                                If Val(dr.Item(dc)) < 0 Then
                                    itms &= Val(dr.Item(dc)).ToString & ","
                                Else
                                    itms &= (Val(dr.Item(dc) * -1)).ToString & ","
                                End If
                            Case "BILLORCHEQNO"
                                ' Only rows with TypeID 0 get the "O" prefix, which matches the
                                ' prefix added to the copied bill's BILL text; rows of other types
                                ' keep the value unchanged.
                                If Val(dr.Item("TypeID")) = 0 Then
                                    itms &= "'O" & dr.Item(dc).ToString.Trim & "',"
                                Else
                                    itms &= "'" & dr.Item(dc).ToString & "',"
                                End If
                            Case "BROKER"
                                If Val(dr.Item(dc)) < 0 Then
                                    itms &= Val(dr.Item(dc)).ToString & ","
                                Else
                                    itms &= (Val(dr.Item(dc) * -1)).ToString & ","
                                End If

                            Case Else
                                Select Case Mid(dc.DataType.Name.ToUpper, 1, 3)
                                    Case "INT", "DOU", "DES"
                                        itms &= dr.Item(dc).ToString & ","
                                    Case "DAT"
                                        itms &= "'" & Date.Parse(dr.Item(dc).ToString).ToString("yyyy/MM/dd") & "',"
                                    Case Else
                                        itms &= "'" & dr.Item(dc).ToString.Replace("'", "") & "',"
                                End Select
                        End Select
                    Next

                    If c = 0 Then
                        If cols.Contains(",") = True Then
                            cols = "INSERT INTO `recdtrn_trans_ag` (" & Mid(cols, 1, cols.Length - 1) & ") VALUES " & vbCr
                        End If
                    End If
                    If itms.Contains(",") = True Then
                        itms = "(" & Mid(itms, 1, itms.Length - 1) & ")," & vbCr
                    End If

                    stmintrns &= itms
                    c += 1
                Next

                If stmintrns.Contains(",") = True Then
                    stmintrns = Mid(stmintrns, 1, stmintrns.Trim.Length - 1)
                End If

                qry = cols & stmintrns & ";"
                ExecuteSQL(qry)
                ' Passing False makes WriteGARRETRA copy the slips' 3001/3002 account rows by slip
                ' id.
                If qry.Trim.Length > 0 Then WriteGARRETRA(slipid, False)

                Application.DoEvents()
            End If
            WriteRectransTrans = True
        Catch ex As Exception
            WriteRectransTrans = False
            XtraMessageBox.Show("[WriteRectransTrans]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tborigtrans.Dispose()
            tbrecdtrntrans.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Copies garretra_agency rows from the previous year into the current one. With BILLENTRY, it
    ''' copies menutype 10001 rows by bill id; otherwise it copies 3001/3002 rows by slip id. The id
    ''' argument may be a single id or a comma list, because it is used inside IN (...).
    ''' </summary>
    Private Function WriteGARRETRA(ByVal billid As String, ByVal BILLENTRY As Boolean) As Boolean
        WriteGARRETRA = False
        Dim sql As String = ""
        Dim c As Integer = 0
        Dim tbdata As New DataTable
        Dim itms As String = ""
        Dim cols As String = ""
        Dim qry As String = ""
        Dim str As String = ""
        Dim vals As String = ""
        Dim total As String = ""
        Try
            Me.lblMsgSASag.Text = "Preparing..."
            Me.pbarGarretraAg.Text = 0
            Application.DoEvents()

            If BILLENTRY = True Then
                sql = "select * from garretra_agency where (garretra_agency.menutype=10001) and (garretra_agency.billid in (" & billid & ")) order by garretra_agency.billid,garretra_agency.trnasid;"
            Else
                sql = "select * from garretra_agency where (garretra_agency.menutype=3002 or garretra_agency.menutype=3001) and (garretra_agency.slipid in (" & billid.ToString & ")) order by garretra_agency.slipid,garretra_agency.trnasid;"
            End If

#Region "Delete the entries from current year if already there"
            ' Copies from an earlier run are removed from the current year before the new rows are
            ' read and inserted, so rerunning the transfer does not duplicate account rows.
            DeleteFromCurrentYearGARRETRA(billid, BILLENTRY)
#End Region

            Using da As New MySqlDataAdapter(sql, _OLDYRCONN)
                da.Fill(tbdata)
            End Using
            Me.pbarGarretraAg.Properties.Maximum = tbdata.Rows.Count
            ' With no source rows nothing is inserted, and the result is still True.
            If tbdata.Rows.Count > 0 Then
                For Each dr As DataRow In tbdata.Rows

                    ' The counter starts at 0, so the label shows one less than the number of rows
                    ' handled.
                    Me.lblMsgSASag.Text = "Accounts " & c.ToString & "/" & tbdata.Rows.Count
                    Application.DoEvents()

                    vals = ""
                    For Each dc As DataColumn In tbdata.Columns
                        If c = 0 Then cols &= "`" & dc.ColumnName & "`,"
                        Select Case dc.ColumnName.ToUpper
                            Case "TRNASID"
                                If Val(dr.Item(dc)) < 0 Then
                                    vals &= Val(dr.Item(dc)).ToString & ","
                                Else
                                    vals &= (Val(dr.Item(dc) * -1)).ToString & ","
                                End If
                            Case "BILLID"
                                If Val(dr.Item(dc)) < 0 Then
                                    vals &= Val(dr.Item(dc)).ToString & ","
                                Else
                                    vals &= (Val(dr.Item(dc) * -1)).ToString & ","
                                End If
                            Case "VOUCHERNO"
                                If Val(dr.Item(dc)) < 0 Then
                                    vals &= Val(dr.Item(dc)).ToString & ","
                                Else
                                    vals &= (Val(dr.Item(dc) * -1)).ToString & ","
                                End If
                            Case "BILL"
                                vals &= "'O" & dr.Item(dc).ToString.Trim & "',"
                            Case "SLIPID"
                                ' For bill entries, slipid is copied as it is; for slip entries,
                                ' it is negated like the other ids.
                                If BILLENTRY = True Then
                                    vals &= dr.Item(dc).ToString & ","
                                Else
                                    If Val(dr.Item(dc)) < 0 Then
                                        vals &= Val(dr.Item(dc)).ToString & ","
                                    Else
                                        vals &= (Val(dr.Item(dc) * -1)).ToString & ","
                                    End If
                                End If
                            ' DeleteFromCurrentYearGARRETRA matches on this acyear marker. Rows
                            ' written without it could not be cleared on a rerun.
                            Case "ACYEAR"
                                vals &= "'-26051979',"
                            Case Else
                                Select Case Mid(dc.DataType.Name.ToUpper, 1, 3)
                                    Case "INT", "DOU", "DES"
                                        vals &= dr.Item(dc).ToString & ","
                                    Case "DAT"
                                        vals &= "'" & Date.Parse(dr.Item(dc).ToString).ToString("yyyy/MM/dd") & "',"
                                    Case Else
                                        vals &= "'" & dr.Item(dc).ToString.Replace("'", "") & "',"
                                End Select
                        End Select
                    Next

                    If c = 0 Then
                        If cols.Contains(",") = True Then
                            cols = "INSERT INTO `garretra_agency` (" & Mid(cols, 1, cols.Length - 1) & ") VALUES " & vbCr
                        End If
                    End If
                    If vals.Contains(",") = True Then
                        vals = "(" & Mid(vals, 1, vals.Length - 1) & ")," & vbCr
                    End If

                    ' Each row's tuple is appended, so the whole batch goes out as one multi-row
                    ' INSERT on _CONN.
                    total &= vals
                    Me.pbarGarretraAg.PerformStep()
                    c += 1
                    Application.DoEvents()
                Next

                If total.Contains(",") = True Then
                    total = Mid(total, 1, total.Trim.Length - 1)
                End If

                qry = cols & total & ";"

                ' The insert's result is ignored, and the function reports True whether or not it
                ' succeeded.
                ExecuteSQL(qry)

            Else
            End If
            WriteGARRETRA = True
        Catch ex As Exception
            WriteGARRETRA = False
            XtraMessageBox.Show("[WriteGARRETRA]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tbdata.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' For each id, deletes the current-year garretra_agency rows tagged with the acyear marker
    ''' whose billid (10001) or slipid (3001/3002) equals either the id or its negation, so copies
    ''' stored under either sign are removed. For example, bill mode with "812,813" deletes billid
    ''' 812, -812, 813 and -813.
    ''' </summary>
    Private Sub DeleteFromCurrentYearGARRETRA(ByVal ids As String, ByVal billentry As Boolean)
        Dim sql As String = ""
        Dim iid As Integer = 0
        Dim itms() As String
        Try
            If billentry = True Then
                ' Each id of the comma list is deleted in turn.
                itms = ids.Split(","c)
                ' Bill mode always splits, and a single id simply gives a one-element array.
                For x As Integer = 0 To itms.Length - 1
                    ' Val turns an empty or non-numeric item into 0.
                    iid = Val(itms(x))
                    sql = "delete from garretra_agency where (garretra_agency.menutype=10001) and (garretra_agency.billid=" & iid & ") and (garretra_agency.acyear='-26051979'); "
                    sql &= "delete from garretra_agency where (garretra_agency.menutype=10001) and (garretra_agency.billid=" & (iid * -1) & ") and (garretra_agency.acyear='-26051979'); commit;"
                    ' Each id runs its own batch on _CONN through comfunc.ExecuteQry; the result
                    ' is not checked.
                    _COMN.ExecuteQry(sql, _CONN)
                Next
            Else
                ' Slip mode splits only when there is a comma; a single id goes to the Else
                ' branch, which runs the same two deletes.
                If ids.Contains(",") = True Then
                    itms = ids.Split(","c)
                    For x As Integer = 0 To itms.Length - 1
                        iid = Val(itms(x))
                        sql = "delete from garretra_agency where (garretra_agency.menutype between 3001 and 3002) and (garretra_agency.slipid=" & iid & ") and (garretra_agency.acyear='-26051979'); "
                        sql &= "delete from garretra_agency where (garretra_agency.menutype between 3001 and 3002) and (garretra_agency.slipid=" & (iid * -1) & ") and (garretra_agency.acyear='-26051979'); commit;"
                        _COMN.ExecuteQry(sql, _CONN)
                    Next
                Else
                    iid = Val(ids)
                    sql = "delete from garretra_agency where (garretra_agency.menutype between 3001 and 3002) and (garretra_agency.slipid=" & iid & ") and (garretra_agency.acyear='-26051979'); "
                    sql &= "delete from garretra_agency where (garretra_agency.menutype between 3001 and 3002) and (garretra_agency.slipid=" & (iid * -1) & ") and (garretra_agency.acyear='-26051979'); commit;"
                    _COMN.ExecuteQry(sql, _CONN)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DeleteFromCurrentYearGARRETRA]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Erase itms
        End Try
    End Sub
    ''' <summary>
    ''' Enter in the date box only moves focus to the Transfer button; the transfer still needs a
    ''' click or F8.
    ''' </summary>
    Private Sub TXT_STRT_DT_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_STRT_DT.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            Me.btnTransfer.Select()
            Me.btnTransfer.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Asks comfunc.GetMaxNo for the trnasid value of the named table in the current year through
    ''' _CONN; WriteRectrans calls it only once per batch and counts up from the value it returns.
    ''' </summary>
    Private Function GenerateNewID(ByVal tablename As String) As Long
        Dim genid As Long = 0
        genid = _COMN.GetMaxNo(tablename, "trnasid", _CONN, "")
        Return genid
    End Function
End Class
