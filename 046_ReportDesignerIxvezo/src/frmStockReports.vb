' Collects the parameters for a grey, finish or mill stock report, saves them with the opening
' balances per company, and builds the report from billing data. The constructor opens one MySQL
' connection that every query, the save transaction and the report object share. LoadMe checks the
' user's privilege and then calls OpeningMst, which restores the saved openings and selections
' before the form is shown. The selection buttons fill GridList1 and set GridList1.Tag to their
' own text. The grid's Validating handler then stores the chosen ids in the selection strings.
' Button1 saves the openings and then calls LoadReport, which picks menu-type ranges and hands
' them to StkRpt. StkRpt runs a detail query and a summary query and feeds their rows, with
' running balances, into SlReport.
Imports PrintSample
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Public Class frmStockReports

    ''' <summary>
    ''' Built from the database name in the constructor. It supplies the connection string, the
    ''' company's decimal count, the next OpeningMst id and plain query execution.
    ''' </summary>
    Dim Services As Fetch
    ''' <summary>
    ''' The one connection opened in the constructor and reused by every adapter, the save
    ''' transaction and the SlReport. Only a failed privilege check closes it, and Button1_Click
    ''' reopens it if it is closed.
    ''' </summary>
    Dim conn As MySqlConnection
    ''' <summary>
    ''' Starts as "0.00" and is rebuilt in LoadMe from the company's decimal count. StkRpt appends
    ''' it to the "#" runs of every amount and metre column format, so 3 decimals turns "########"
    ''' into "########0.000".
    ''' </summary>
    Dim coDecimalFormat As String
    Dim dtname As String
    ''' <summary>
    ''' Passed in through LoadMe. Only its first four characters are read, as the year that starts
    ''' the default From date.
    ''' </summary>
    Dim _GolbalDate As String = ""
    ''' <summary>
    ''' Stays -1 until LoadMe copies the caller's company id here. Every OpeningMst query and the
    ''' CoID filter of StkRpt use it.
    ''' </summary>
    Dim iCompanyid As Integer = -1
    ''' <summary>
    ''' Used only by OpeningMst. StkRpt and the selection handlers declare local tables with the
    ''' same names, which hide these fields inside them.
    ''' </summary>
    Dim dTable As New DataTable
    Dim dTable2 As New DataTable
    ''' <summary>
    ''' Grey account selection. It is concatenated straight after "in " in SQL, so it must already
    ''' carry its own list delimiters. An empty string means no grey account filter. InsertOpening
    ''' saves it in the Grey column of every row.
    ''' </summary>
    Dim strs As String = ""
    ''' <summary>
    ''' Finish account selection, with the same form and rules as strs. It is saved in the Finish
    ''' column and filters finish-stock reports.
    ''' </summary>
    Dim strings As String = ""

    ''' <summary>
    ''' Quality (item) selection. When it is not empty, the report subquery keeps only btrans lines
    ''' whose ITEMCODE is in it, and the report caption adds "Qualitywise".
    ''' </summary>
    Dim StrQty As String = ""
    ''' <summary>
    ''' Extra account filter applied to every stock type in StkRpt. OpeningMst resets it to empty on
    ''' load instead of reading a saved column.
    ''' </summary>
    Dim StrAcc As String = ""
    ''' <summary>
    ''' Mill account selection, saved in the Mill column and used only when mill stock is chosen.
    ''' </summary>
    Dim StrMill As String = ""

    ''' <summary>
    ''' The database name is kept for the report object, and the connection is opened at once. A bad
    ''' connection string or an unreachable server therefore fails here, before LoadMe runs.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        dtname = databaseName

        coDecimalFormat = "0.00"
        Services = New Fetch(databaseName)
        conn = New MySqlConnection(Services.GetConnectionString())
        conn.Open()
    End Sub
    ''' <summary>
    ''' Must be called after the constructor and before any other use. It checks the privilege,
    ''' stores the company and date, and fixes the decimal format. It then restores the saved
    ''' openings and shows the form as an MDI child. If the privilege check fails, the form is never
    ''' shown and its connection is closed.
    ''' </summary>
    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal gblUserID As Integer)

        Using prv As New GARRETRA.Users.Privileges
            ' On a failed check the connection is closed and the Sub exits. The Using block still
            ' disposes prv on the way out.
            If prv.GetStandardPrivilege(gblUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.AccessStockReports, conn) = False Then
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                conn.Close()
                Exit Sub
            End If
        End Using

        iCompanyid = pCompanyid
        ' Tag also holds the parent, and StkRpt later passes Me.Tag to ShowReport, so the report
        ' opens under the same parent.
        MdiParent = parent
        Me.Text = "Report Parameters"
        Me.Tag = parent
        _GolbalDate = GolbalDate

        ' Space(n) yields n blanks, which Replace turns into zeros. A company with 3 decimals gets
        ' "0.000", and one with 0 decimals gets "0." with nothing after the point.
        coDecimalFormat = "0." + Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, conn)), " ", "0")

        ' The default From date is the first of April of the year taken from GolbalDate: a value
        ' starting with yyyy gives "01-04-yyyy", which is parsed and written back as dd-MM-yyyy.
        txtFrom.Text = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
        ' The default To date is today. StkRpt later reads both boxes with CDate, so what the user
        ' types must stay parseable under the current culture.
        txtTo.Text = Now.Date.Date.ToString("dd-MM-yyyy")

        Me.ShowInTaskbar = False
        ' Runs before Show, so the opening boxes and the selection labels already hold the saved
        ' values when the form first appears.
        OpeningMst()

        Me.Show()
    End Sub
    ''' <summary>
    ''' Restores the company's saved opening rows. The four selection strings come from the first
    ''' row, because InsertOpening writes the same selections into every row. Each row's Opening
    ''' value then decides which three boxes its pieces, metres and amount fill. Any exception,
    ''' including CStr on a null column, lands in the Catch and only shows a message.
    ''' </summary>
    Private Sub OpeningMst()
        Dim lsql As String = ""
        Try
            dTable.Clear()
            ' Order by 1 sorts on the first column of OpeningMst, so row 0 is the lowest value in
            ' that column.
            lsql = " select * from OpeningMst where CompanyId = " & iCompanyid.ToString & " Order by 1"
            Using adp As New MySqlDataAdapter(lsql, conn)
                adp.Fill(dTable)
            End Using
            If dTable.Rows.Count > 0 Then
                strs = CStr(dTable.Rows(0)("Grey"))
                strings = CStr(dTable.Rows(0)("Finish"))
                StrMill = CStr(dTable.Rows(0)("Mill"))
                StrQty = CStr(dTable.Rows(0)("Quality"))
                StrAcc = ""
                ' Rows whose Opening is not Mill, Finish or Grey are skipped. If two rows share a
                ' type, the later row's values win.
                For i As Integer = 0 To dTable.Rows.Count - 1
                    If dTable.Rows(i)("Opening") = "Mill" Then
                        txtOpgMillPcs.Text = CStr(dTable.Rows(i)("OpPcs"))
                        txtOpgMillMtr.Text = CStr(dTable.Rows(i)("OpMeters"))
                        txtOpgMillAmt.Text = CStr(dTable.Rows(i)("OpAmount"))
                    ElseIf dTable.Rows(i)("Opening") = "Finish" Then
                        txtOpgFinPcs.Text = CStr(dTable.Rows(i)("OpPcs"))
                        txtOpgFinMtr.Text = CStr(dTable.Rows(i)("OpMeters"))
                        txtOpgFinAmt.Text = CStr(dTable.Rows(i)("OpAmount"))
                    ElseIf dTable.Rows(i)("Opening") = "Grey" Then
                        txtOpgGryPcs.Text = CStr(dTable.Rows(i)("OpPcs"))
                        txtOpgGryMtr.Text = CStr(dTable.Rows(i)("OpMeters"))
                        txtOpgGryAmt.Text = CStr(dTable.Rows(i)("OpAmount"))
                    End If
                Next
                ' Each selection handler is called to rebuild its label from the restored string.
                ' Each one also opens the picker grid through GridListValid. btnBack_Click must
                ' therefore run last, to hide the grid and bring back Button1 and Button2.
                btnGrey_Click(btnGrey, Nothing)
                btnFinish_Click(btnFinish, Nothing)
                btnMill_Click(btnMill, Nothing)
                btnQuality_Click(btnQuality, Nothing)
                btnBack_Click(btnBack, Nothing)
            Else
                ' With no saved rows, every opening is zero. Metres use three decimals and amounts
                ' two, and the selection strings keep whatever they already held.
                txtOpgMillPcs.Text = CStr(0)
                txtOpgMillMtr.Text = "0.000"
                txtOpgMillAmt.Text = "0.00"
                txtOpgFinPcs.Text = CStr(0)
                txtOpgFinMtr.Text = "0.000"
                txtOpgFinAmt.Text = "0.00"
                txtOpgGryPcs.Text = CStr(0)
                txtOpgGryMtr.Text = "0.000"
                txtOpgGryAmt.Text = "0.00"
            End If
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the report. The selection string of the chosen stock type must be non-empty, and finish
    ''' stock falls to the Else branch. The three opening rows are then rewritten inside a
    ''' transaction, and only after the commit does LoadReport run. Any failure in the save rolls it
    ''' back and is rethrown to the outer Catch, which shows the message and skips the report.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim lsql As String = ""
        Try
            Dim withValue As String = ""

            If rbGreyStock.Checked Then
                withValue = strs
            ElseIf rbMillStock.Checked Then
                withValue = StrMill
            Else
                withValue = strings
            End If

            If withValue <> "" Then
                ' The connection may have been closed by a failed privilege check, so it is
                ' reopened before the transaction starts.
                If conn.State = ConnectionState.Closed Then
                    conn.Open()
                End If

                ' The delete and the three inserts all run between BeginTransaction and Commit on
                ' this connection, so the company ends with either its old rows or all three new
                ' ones.
                Dim tran As MySqlTransaction = conn.BeginTransaction()
                Try
                    ' All of the company's earlier opening rows are removed first, so each save
                    ' leaves exactly the three rows inserted below.
                    Services.ExecuteQuery("Delete from OpeningMst where CompanyId = " & iCompanyid, True, conn)

                    ' One row per stock type, taken from the matching boxes. The text is passed
                    ' unchanged, and any conversion to numbers is left to MySQL.
                    InsertOpening("Mill", txtOpgMillPcs.Text, txtOpgMillMtr.Text, txtOpgMillAmt.Text)

                    InsertOpening("Grey", txtOpgGryPcs.Text, txtOpgGryMtr.Text, txtOpgGryAmt.Text)

                    InsertOpening("Finish", txtOpgFinPcs.Text, txtOpgFinMtr.Text, txtOpgFinAmt.Text)
                    tran.Commit()
                Catch
                    ' Rollback undoes the delete as well. Throw then sends the error to the outer
                    ' handler, so LoadReport is not reached.
                    tran.Rollback()
                    Throw
                End Try

                LoadReport()
            Else
                MessageBox.Show("Grey or Finish are not selected ", "GARRETRA Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one OpeningMst row for the given stock type. Unlike the other queries in this form,
    ''' every value is bound as a parameter. Every row also carries all five selection strings, so
    ''' OpeningMst can restore them from whichever row comes first.
    ''' </summary>
    Private Sub InsertOpening(ByVal opening As String, ByVal pcs As String, ByVal mtr As String, ByVal amt As String)
        Dim lsql As String = "Insert into OpeningMst ( TrnasId, CompanyId, Opening, OpPcs, OpMeters, OpAmount, Grey, Finish, Quality,Account,Mill) " & _
                    "values (@TrnasId, @CompanyId, @Opening, @OpPcs, @OpMeters, @OpAmount, @Grey, @Finish, @Quality, @Account, @Mill)"
        Using cmd As New MySqlCommand(lsql, conn)
            ' The id is fetched separately for each of the three inserts, each time after the
            ' previous insert has run on the same connection.
            cmd.Parameters.AddWithValue("@TrnasId", Services.GetMaxNo("OpeningMst", "TrnasID", "", conn))
            cmd.Parameters.AddWithValue("@CompanyId", iCompanyid)
            cmd.Parameters.AddWithValue("@Opening", opening)
            cmd.Parameters.AddWithValue("@OpPcs", pcs)
            cmd.Parameters.AddWithValue("@OpMeters", mtr)
            cmd.Parameters.AddWithValue("@OpAmount", amt)
            cmd.Parameters.AddWithValue("@Grey", strs)
            cmd.Parameters.AddWithValue("@Finish", strings)
            cmd.Parameters.AddWithValue("@Quality", StrQty)
            cmd.Parameters.AddWithValue("@Account", StrAcc)
            cmd.Parameters.AddWithValue("@Mill", StrMill)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Closes the form without saving the openings.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Turns the stock-type choice into a SQL condition on the bill's menu type b.menutype, made of
    ''' hundred-wide ranges such as 101 to 199. The ranges overlap: a bill with menu type 3205
    ''' counts for grey, mill and finish stock, while one with menu type 801 counts only for finish.
    ''' Mill uses two ranges that also appear in the other two lists. With none of the three stock
    ''' types chosen, AllStkRpt runs instead.
    ''' </summary>
    Private Sub LoadReport()
        Dim lstr As String = ""
        If rbGreyStock.Checked = True Then
            lstr = " ( b.menutype between 101 and 199 or b.menutype between 201 and 299 or b.menutype between 601 " & _
                    "and 699 or b.menutype between 1101 and 1199 or b.menutype between 3201 and 3299 or b.menutype " & _
                    "between 4101 and 4199 or b.menutype between 5201 and 5299) "
            StkRpt(lstr)
        ElseIf rbMillStock.Checked = True Then
            lstr = " ( b.menutype between 3201 and 3299 or b.menutype between 4101 and 4199 ) "
            StkRpt(lstr)
        ElseIf rbFinishStock.Checked = True Then
            lstr = " ( b.menutype between 101 and 199 or b.menutype between 201 and 299 or b.menutype between 601 " & _
                    "and 699 or b.menutype between 801 and 899 or b.menutype between 701 and 799 or b.menutype " & _
                    "between 4101 and 4199 or b.menutype between 5201 and 5299 or b.menutype between 6101 and 6199 or b.menutype " & _
                    "between 3201 and 3299 or b.menutype between 10101 and 10199) "
            StkRpt(lstr)
        Else
            AllStkRpt()
        End If
    End Sub
    ''' <summary>
    ''' Builds and shows one stock report for the condition from LoadReport. Two queries run: a
    ''' detail query, grouped by bill date or by month and account, and a summary query over the
    ''' same filters. The unit choice (pieces, metres or amount) decides which columns exist and
    ''' which running balances are carried from row to row, starting from the opening boxes.
    ''' LoadReport always passes a non-empty condition, which is spliced in after " and ".
    ''' </summary>
    Private Sub StkRpt(Optional ByVal cstrs As String = "")
        ' The report object receives the upper-cased database name, the company and the shared
        ' connection. The rest of this method only adds columns, rows and captions to it.
        Dim Slr As New SlReport(dtname.ToUpper, iCompanyid, conn)
        Dim lsql As String = ""
        ' In pieces and metres modes, OPbalPcs is the running quantity and OPbalMtr the running
        ' amount. In amount mode, OPbalPcs is the running amount and AvgRt the running metres.
        Dim OPbalPcs As Double = 0
        Dim OPbalMtr As Double = 0
        Dim cMonth As String = ""
        Dim dTable As New DataTable
        Dim dTable2 As New DataTable
        Dim AvgRt As Decimal = 0
        Dim cBal As Integer = 0

        Try
            dTable.Clear()
            lsql = "select "
            ' Date-wise mode selects only the bill date. Month-wise mode selects year and month
            ' numbers for sorting, the month name with a leading space, and the account name.
            If rbDatewise.Checked = True Then
                lsql = lsql & " b.`billdate`, "
            Else
                lsql = lsql & " year(b.`BillDate`) Years,  month(b.`BillDate`) Mths, " & _
                                "CONCAT( ' ' , cast(monthname(b.`billdate`) as  char )) as Months, " & _
                                "c.`AcName`, "
            End If
            ' Subquery a gives one row per bill. Its btrans lines (of the chosen qualities, when
            ' some are chosen; a bill without such lines then drops out) are summed, and the bill's
            ' NetAmount goes into inwamt when the menu's trans_type is INWARD, otherwise into
            ' outamt. A bill's amount therefore enters once however many lines it has. Each CASE
            ' returns 0 when its divisor sum is 0 and otherwise the amount sum itself: inwamt 5000
            ' over 10 pcs gives 500 * 10 = 5000.
            lsql = lsql & "sum(a.PPCS) PPcs, sum(a.SPcs) SPcs,sum(a.PQTY) PQty, sum(a.sqty) SQty, sum(a.short) SShort, " & _
                           "case when sum(a.PPCS) = 0 then 0 else (sum(a.inwamt)/sum(a.PPCS)) * sum(a.PPCS) end PPAmt," & _
                           "case when sum(a.PQTY) = 0 then 0 else (sum(a.inwamt)/sum(a.PQTY)) * sum(a.PQTY) " & _
                           "end PQAmt,case when sum(a.SPCS) = 0 then 0 else (sum(a.outamt)/sum(a.SPCS)) * " & _
                           "sum(a.SPCS) end SPAmt,case when sum(a.SQTY) = 0 then 0 else (sum(a.outamt)/sum(a.SQTY)) * " & _
                           "sum(a.SQTY) end SQAmt from billmaster b left join (select btrans.`billtransid` as id," & _
                           "sum(btrans.ppcs) as ppcs,sum(btrans.spcs) as spcs,sum(btrans.pqty) as pqty," & _
                           "sum(btrans.sqty) as sqty,sum(btrans.short) as short, (case WHEN menumaster.`trans_type`='INWARD' THEN billmaster.`NetAmount` else 0 " & _
                           "end) as inwamt, (case WHEN menumaster.`trans_type`='INWARD' THEN 0 else billmaster.`NetAmount` end) as outamt " & _
                           "from btrans left join billmaster on (billmaster.`TrnasID`=btrans.`BILLTRANSID`) " & _
                           "left join menumaster on (menumaster.`menutype`=billmaster.`MenuType`)" & IIf(StrQty.Trim.Length <> 0, " where btrans.ITEMCODE in " & StrQty, "") & " group by btrans.billtransid) a " & _
                           "on (a.id=b.TrnasID) left join accountmaster c on (c.`TrnasID` = b.`mnuAcTransID`) " & _
                           "left join menumaster on (menumaster.`menutype`=b.`menutype`)  where (1=1) "

            ' Unless all companies are ticked, only bills whose CoID matches the loaded company
            ' are counted.
            If Not chkAllCompany.Checked Then
                lsql = lsql & " and (b.CoID=" & iCompanyid & ") "
            End If

            ' Filters are added in this order: the menu-type condition, the quality filter, the
            ' extra account filter and the date range. The dates are read with CDate from the text
            ' boxes and written as yyyy-MM-dd. BETWEEN includes bills on both the From and To
            ' dates.
            lsql = lsql & " and " & cstrs & IIf(StrQty.Trim.Length <> 0, " and (a.id is not null) ", "") & _
                        IIf(StrAcc.Trim.Length <> 0, " and (b.mnuAcTransID in " & StrAcc & ") ", "") & " and (b.billdate between '" & _
                    CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "') "
            ' Only the selection string of the chosen stock type filters the bill's account. An
            ' empty string adds no filter here.
            If rbGreyStock.Checked Then
                lsql = lsql & IIf(strs.Trim.Length <> 0, " and b.`mnuAcTransID` in " & strs, "")
            ElseIf rbFinishStock.Checked Then
                lsql = lsql & IIf(strings.Trim.Length <> 0, " and b.`mnuAcTransID` in " & strings, "")
            ElseIf rbMillStock.Checked Then
                lsql = lsql & IIf(StrMill.Trim.Length <> 0, " and b.`mnuAcTransID` in " & StrMill, "")
            End If

            ' Month-wise mode yields one row per account per month. Order by 1, 2 sorts on the
            ' year and month numbers rather than the month name, so months appear in calendar
            ' order.
            lsql = lsql & " group by "
            If rbDatewise.Checked = True Then
                lsql = lsql & " b.`billdate` "
            Else
                lsql = lsql & " year(b.`BillDate`),month(b.`BillDate`), monthname(b.`billdate`),c.`AcName` "
            End If
            If rbDatewise.Checked = True Then
                lsql = lsql & " Order by 1 "
            Else
                lsql = lsql & " Order by 1, 2 "
            End If
            Using adp As New MySqlDataAdapter(lsql, conn)
                ' The command timeout is set to the connection's timeout in seconds.
                adp.SelectCommand.CommandTimeout = conn.ConnectionTimeout
                adp.Fill(dTable)
            End Using

            ' The summary query repeats the detail query's joins and filters, but labels every row
            ' 'Summary'.
            lsql = "select "
            If rbDatewise.Checked = True Then
                ' Date-wise summary rows get a single blank AcName, so both branches return the
                ' same Months and AcName columns.
                lsql = lsql & " 'Summary' as Months, space(1) as AcName, "
            Else
                lsql = lsql & " 'Summary' as Months, c.`AcName`, "
            End If

            lsql = lsql & "sum(a.PPCS) PPcs, sum(a.SPcs) SPcs,sum(a.PQTY) PQty, sum(a.sqty) SQty, sum(a.short) SShort, " & _
                    "case when sum(a.PPCS) = 0 then 0 else (sum(a.inwamt)/sum(a.PPCS)) * sum(a.PPCS) end PPAmt," & _
                    "case when sum(a.PQTY) = 0 then 0 else (sum(a.inwamt)/sum(a.PQTY)) * sum(a.PQTY) " & _
                    "end PQAmt,case when sum(a.SPCS) = 0 then 0 else (sum(a.outamt)/sum(a.SPCS)) * " & _
                    "sum(a.SPCS) end SPAmt,case when sum(a.SQTY) = 0 then 0 else (sum(a.outamt)/sum(a.SQTY)) * " & _
                    "sum(a.SQTY) end SQAmt from billmaster b left join (select btrans.`billtransid` as id," & _
                    "sum(btrans.ppcs) as ppcs,sum(btrans.spcs) as spcs,sum(btrans.pqty) as pqty," & _
                    "sum(btrans.sqty) as sqty,sum(btrans.short) as short, (case WHEN menumaster.`trans_type`='INWARD' THEN billmaster.`NetAmount` else 0 " & _
                    "end) as inwamt, (case WHEN menumaster.`trans_type`='INWARD' THEN 0 else billmaster.`NetAmount` end) as outamt " & _
                    "from btrans left join billmaster on (billmaster.`TrnasID`=btrans.`BILLTRANSID`) " & _
                    "left join menumaster on (menumaster.`menutype`=billmaster.`MenuType`)" & IIf(StrQty.Trim.Length <> 0, " where btrans.ITEMCODE in " & StrQty, "") & " group by btrans.billtransid) a " & _
                    "on (a.id=b.TrnasID) left join accountmaster c on (c.`TrnasID` = b.`mnuAcTransID`) " & _
                     "left join menumaster on (menumaster.`menutype`=b.`menutype`)  where (1=1) "

            ' The same company filter as the detail query.
            If Not chkAllCompany.Checked Then
                lsql = lsql & " and b.`CoID` = " & iCompanyid
            End If

            lsql = lsql & " and " & cstrs & IIf(StrQty.Trim.Length <> 0, " and (a.id is not null) ", "") & _
                            IIf(StrAcc.Trim.Length <> 0, " and (b.`mnuAcTransID` in " & StrAcc & ") ", "") & " and (b.billdate between '" & _
                    CDate(txtFrom.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtTo.Text).ToString("yyyy-MM-dd") & "') "
            If rbGreyStock.Checked Then
                lsql = lsql & IIf(strs.Trim.Length <> 0, " and (b.`mnuAcTransID` in " & strs & ") ", "")
            ElseIf rbFinishStock.Checked Then
                lsql = lsql & IIf(strings.Trim.Length <> 0, " and (b.`mnuAcTransID` in " & strings & ") ", "")
            ElseIf rbMillStock.Checked Then
                lsql = lsql & IIf(StrMill.Trim.Length <> 0, " and (b.`mnuAcTransID` in " & StrMill & ") ", "")
            End If

            ' Date-wise mode has no GROUP BY, so the aggregates collapse into exactly one summary
            ' row over the whole range. Month-wise mode groups by account, giving one summary row
            ' per account.
            If rbDatewise.Checked = True Then
                lsql = lsql & " Order by 1 "
            Else
                lsql = lsql & " group by "
                lsql = lsql & " c.`AcName` "
                lsql = lsql & " Order by 1, 2 "
            End If

            Using adp As New MySqlDataAdapter(lsql, conn)
                adp.SelectCommand.CommandTimeout = conn.ConnectionTimeout
                adp.Fill(dTable2)
            End Using


            ' Nothing is built unless the detail query returned rows. Summary rows alone never
            ' produce a report.
            If dTable.Rows.Count > 0 Then

                pBar.Visible = True
                pBar.Minimum = 1
                ' The maximum is the number of detail rows, but the summary loop steps the bar
                ' too. A ProgressBar stops at its Maximum, so those extra steps leave it full.
                pBar.Maximum = dTable.Rows.Count
                pBar.Value = 1
                pBar.Step = 1

                ' The leading columns depend on the grouping: Date in date-wise mode, otherwise
                ' Account and Month.
                If rbDatewise.Checked = True Then
                    Slr.AddColumn("Date", "Date", "D", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Else
                    Slr.AddColumn("Account", "Account", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("Month", "Month", "C", 12, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                End If

                Dim tInwAmt As Decimal = 0
                Dim tOutwAmt As Decimal = 0
                Dim tInpQty As Decimal = 0
                Dim tOutQty As Decimal = 0

                ' In pieces mode, quantities use whole-number formats and amounts use the company
                ' decimals. Metres mode adds Shortage only for mill stock and puts Outward after
                ' AvgRate. Amount mode has just the four value columns.
                If rbPcs.Checked Then
                    Slr.AddColumn("Op.Bal", "Op.Bal", "N", 6, "#####0", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("Op.BalAmt", "Op.BalAmt", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("Inward", "Inward", "N", 6, "#####0", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("InwardAmt", "InwardAmt", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("Outward", "Outward", "N", 6, "#####0", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("OutwardAmt", "OutwardAmt", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("AvgRate", "AvgRate", "N", 10, "######" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("Balance", "Balance", "N", 6, "#####0", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("BalanceAmt", "BalanceAmt", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                ElseIf rbMeters.Checked Then
                    Slr.AddColumn("Op.Bal", "Op.Bal", "N", 10, "#####" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("Op.BalAmt", "Op.BalAmt", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("Inward", "Inward", "N", 10, "#####" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("InwardAmt", "InwardAmt", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    If rbMillStock.Checked Then
                        Slr.AddColumn("Shortage", "Shortage", "N", 10, "#####" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    End If
                    Slr.AddColumn("OutwardAmt", "OutwardAmt", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("AvgRate", "AvgRate", "N", 10, "######" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("Outward", "Outward", "N", 10, "#####" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("Balance", "Balance", "N", 10, "#####" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("BalanceAmt", "BalanceAmt", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Else
                    Slr.AddColumn("Op.Bal", "Op.Bal", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("Inward", "Inward", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("Outward", "Outward", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    Slr.AddColumn("Balance", "Balance", "N", 12, "########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                End If

                ' The starting values are read from the opening boxes by implicit conversion from
                ' text, so non-numeric text throws and ends in the Catch. Pieces mode takes
                ' opening pieces and amount, metres mode opening metres and amount, and amount
                ' mode opening amount and metres.
                OPbalPcs = 0 : OPbalMtr = 0 : AvgRt = 0 : cBal = 0
                If rbPcs.Checked Then
                    If rbGreyStock.Checked Then
                        OPbalPcs = txtOpgGryPcs.Text : cBal = txtOpgGryPcs.Text : OPbalMtr = txtOpgGryAmt.Text
                    ElseIf rbFinishStock.Checked Then
                        OPbalPcs = txtOpgFinPcs.Text : cBal = txtOpgFinPcs.Text : OPbalMtr = txtOpgFinAmt.Text
                    ElseIf rbMillStock.Checked Then
                        OPbalPcs = txtOpgMillPcs.Text : cBal = txtOpgMillPcs.Text : OPbalMtr = txtOpgMillAmt.Text
                    End If
                ElseIf rbMeters.Checked Then
                    If rbGreyStock.Checked Then
                        OPbalPcs = txtOpgGryMtr.Text : OPbalMtr = txtOpgGryAmt.Text : AvgRt = txtOpgGryMtr.Text
                    ElseIf rbFinishStock.Checked Then
                        OPbalPcs = txtOpgFinMtr.Text : OPbalMtr = txtOpgFinAmt.Text : AvgRt = txtOpgFinMtr.Text
                    ElseIf rbMillStock.Checked Then
                        OPbalPcs = txtOpgMillMtr.Text : OPbalMtr = txtOpgMillAmt.Text : AvgRt = txtOpgMillMtr.Text
                    End If
                Else
                    If rbGreyStock.Checked Then
                        OPbalPcs = txtOpgGryAmt.Text : AvgRt = txtOpgGryMtr.Text
                    ElseIf rbFinishStock.Checked Then
                        OPbalPcs = txtOpgFinAmt.Text : AvgRt = txtOpgFinMtr.Text
                    ElseIf rbMillStock.Checked Then
                        OPbalPcs = txtOpgMillAmt.Text : AvgRt = txtOpgMillMtr.Text
                    End If
                End If

                ' Each detail row prints the balance before it (Op.Bal), its movements, and then
                ' the balance after it, which becomes the next row's Op.Bal.
                For i As Integer = 0 To dTable.Rows.Count - 1

                    pBar.PerformStep()

                    With dTable
                        ' A month heading is written whenever the month name changes. Rows are
                        ' sorted by year and month, so each month forms one block. cMonth keeps
                        ' its last value into the summary loop.
                        If rbMonthwise.Checked = True Then
                            If cMonth <> .Rows(i)("Months") Then
                                cMonth = .Rows(i)("Months")
                                Slr.AutoWord("Month : " & cMonth, "Autoword", 1)
                            End If
                        End If

                        Slr.InsertRow()
                        If rbDatewise.Checked = True Then
                            Slr.Fields("Date", .Rows(i)("BillDate"), False, 0, "Sub.Tot.")
                        Else
                            Slr.Fields("Account", .Rows(i)("AcName").ToString, False, 0, "Sub.Tot.")
                            Slr.Fields("Month", .Rows(i)("Months"), False, 0, "Sub.Tot.")
                        End If

                        If rbPcs.Checked Then
                            ' In pieces mode, grey and finish add inward and subtract outward,
                            ' while mill adds outward and subtracts inward. With an opening of 100
                            ' pieces, PPcs 40 and SPcs 25, the balance is 115 for grey and finish
                            ' and 85 for mill.
                            Slr.Fields("Op.Bal", CInt(OPbalPcs), False, 0, "Sub.Tot.")
                            Slr.Fields("Op.BalAmt", CDec(OPbalMtr), False, 0, "Sub.Tot.")
                            Slr.Fields("Inward", CInt(.Rows(i)("PPcs")), False, 0, "Sub.Tot.")
                            tInpQty = tInpQty + .Rows(i)("PPcs")
                            Slr.Fields("InwardAmt", CDec(.Rows(i)("PPAmt")), False, 0, "Sub.Tot.")
                            tInwAmt = tInwAmt + .Rows(i)("PPAmt")
                            Slr.Fields("Outward", CInt(.Rows(i)("SPcs")), False, 0, "Sub.Tot.")
                            tOutQty = tOutQty + .Rows(i)("SPcs")
                            If rbMillStock.Checked Then
                                OPbalPcs = OPbalPcs + (.Rows(i)("SPcs") - .Rows(i)("PPcs"))
                            Else
                                OPbalPcs = OPbalPcs + (.Rows(i)("PPcs") - .Rows(i)("SPcs"))
                            End If
                            cBal = cBal + .Rows(i)("PPcs")
                            ' The rate is the inward amount divided by inward pieces, with the
                            ' divisor set to 1 when PPcs is 0. For finish or mill, a zero inward
                            ' rate is replaced by the outward one. For example, SQAmt 3000 over
                            ' SPcs 25 gives 120.
                            Slr.Fields("AvgRate", Math.Abs(.Rows(i)("PQAmt") / IIf(.Rows(i)("PPcs") = 0, 1, .Rows(i)("PPcs"))), False, 0, "Sub.Tot.")
                            If rbFinishStock.Checked OrElse rbMillStock.Checked Then
                                If Math.Abs(.Rows(i)("PQAmt") / IIf(.Rows(i)("PPcs") = 0, 1, .Rows(i)("PPcs"))) = 0 Then
                                    Slr.Fields("AvgRate", Math.Abs(.Rows(i)("SQAmt") / IIf(.Rows(i)("SPcs") = 0, 1, .Rows(i)("SPcs"))), False, 0, "Sub.Tot.")
                                End If
                            End If
                            Slr.Fields("OutwardAmt", CDec(.Rows(i)("SPAmt")), False, 0, "Sub.Tot.")
                            tOutwAmt = tOutwAmt + .Rows(i)("SPAmt")
                            Slr.Fields("Balance", CInt(OPbalPcs), False, 0, "Sub.Tot.")
                            ' The amount balance follows the same direction rule as the pieces
                            ' balance, using PPAmt and SPAmt.
                            If rbMillStock.Checked Then
                                OPbalMtr = OPbalMtr + (.Rows(i)("SPAmt") - .Rows(i)("PPAmt"))
                            Else
                                OPbalMtr = OPbalMtr + (.Rows(i)("PPAmt") - .Rows(i)("SPAmt"))
                            End If
                            Slr.Fields("BalanceAmt", CDec(OPbalMtr), False, 0, "Sub.Tot.")
                        ElseIf rbMeters.Checked Then
                            ' Metres mode moves the metre balance with PQty and SQty. Mill also
                            ' takes off the shortage: opening 500 with SQty 200, SShort 5 and PQty
                            ' 150 gives 500 + 200 - 5 - 150 = 545.
                            Slr.Fields("Op.Bal", CDec(OPbalPcs), False, 0, "Sub.Tot.")
                            Slr.Fields("Op.BalAmt", CDec(OPbalMtr), False, 0, "Sub.Tot.")
                            Slr.Fields("Inward", CDec(.Rows(i)("PQty")), False, 0, "Sub.Tot.")
                            tInpQty = tInpQty + .Rows(i)("PQty")
                            Slr.Fields("InwardAmt", CDec(.Rows(i)("PQAmt")), False, 0, "Sub.Tot.")
                            tInwAmt = tInwAmt + .Rows(i)("PQAmt")
                            If rbMillStock.Checked Then
                                ' The shortage is shown rounded to two decimals, but the balance
                                ' uses the unrounded value.
                                Slr.Fields("Shortage", System.Math.Round(CDec(.Rows(i)("SShort")), 2), False, 0, "Sub.Tot.")
                                OPbalPcs = OPbalPcs + (.Rows(i)("SQty") - .Rows(i)("SShort") - .Rows(i)("PQty"))
                            Else
                                OPbalPcs = OPbalPcs + (.Rows(i)("PQty") - .Rows(i)("SQty"))
                            End If
                            AvgRt = AvgRt + .Rows(i)("PQty")
                            ' The rate is inward amount over inward metres, with divisor 1 when
                            ' PQty is 0, and the same outward fallback as pieces mode for finish
                            ' and mill.
                            Slr.Fields("AvgRate", Math.Abs(.Rows(i)("PQAmt") / IIf(.Rows(i)("PQty") = 0, 1, .Rows(i)("PQty"))), False, 0, "Sub.Tot.")
                            If rbFinishStock.Checked OrElse rbMillStock.Checked Then
                                If Math.Abs(.Rows(i)("PQAmt") / IIf(.Rows(i)("PQty") = 0, 1, .Rows(i)("PQty"))) = 0 Then
                                    Slr.Fields("AvgRate", Math.Abs(.Rows(i)("SQAmt") / IIf(.Rows(i)("SQty") = 0, 1, .Rows(i)("SQty"))), False, 0, "Sub.Tot.")
                                End If
                            End If
                            Slr.Fields("Outward", CDec(.Rows(i)("SQty")), False, 0, "Sub.Tot.")
                            Slr.Fields("OutwardAmt", CDec(.Rows(i)("SQAmt")), False, 0, "Sub.Tot.")
                            tOutwAmt = tOutwAmt + .Rows(i)("SQAmt")
                            tOutQty = tOutQty + .Rows(i)("SQty")
                            Slr.Fields("Balance", CDec(OPbalPcs), False, 0, "Sub.Tot.")
                            If rbMillStock.Checked Then
                                OPbalMtr = OPbalMtr + (.Rows(i)("SQAmt") - .Rows(i)("PQAmt"))
                            Else
                                OPbalMtr = OPbalMtr + (.Rows(i)("PQAmt") - .Rows(i)("SQAmt"))
                            End If
                            Slr.Fields("BalanceAmt", CDec(OPbalMtr), False, 0, "Sub.Tot.")
                        Else
                            ' Amount mode values stock at a running average cost. OPbalPcs holds
                            ' the running amount, and AvgRt holds the metres, starting from the
                            ' opening metres. Example: opening 10000 for 100 m, then a row with
                            ' PQAmt 5000, PQty 50 and SQty 30. AvgRt becomes 150, the rate is
                            ' (10000 + 5000) / 150 = 100, outward is 3000 and the balance is
                            ' 12000. AvgRt then drops by the outward metres, leaving
                            ' 120.
                            Slr.Fields("Op.Bal", CDec(OPbalPcs), False, 0, "Sub.Tot.")
                            Slr.Fields("Inward", CDec(.Rows(i)("PQAmt")), False, 0, "Sub.Tot.")
                            AvgRt = AvgRt + .Rows(i)("PQty")
                            Slr.Fields("Outward", CDec(Math.Abs((OPbalPcs + .Rows(i)("PQAmt")) / IIf(AvgRt = 0, 1, AvgRt)) * .Rows(i)("SQty")), False, 0, "Sub.Tot.")
                            OPbalPcs = OPbalPcs + (.Rows(i)("PQAmt") - (Math.Abs((OPbalPcs + .Rows(i)("PQAmt")) / IIf(AvgRt = 0, 1, AvgRt)) * .Rows(i)("SQty")))
                            ' The metres are reduced only after the outward value and the new
                            ' balance have been computed, because both divide by the metres that
                            ' include this row's inward quantity.
                            AvgRt = AvgRt - .Rows(i)("SQty")
                            Slr.Fields("Balance", CDec(OPbalPcs), False, 0, "Sub.Tot.")
                        End If
                    End With
                Next

                ' The metres total row uses the sums gathered in the detail loop. AvgRate is total
                ' inward amount over total inward metres, so 15000 over 300 gives 50. In
                ' month-wise mode, the row takes the last detail row's month, so it groups under
                ' that month.
                If rbMeters.Checked = True Then
                    Slr.InsertRow()
                    If rbMonthwise.Checked = True Then
                        Slr.Fields("Month", dTable.Rows(dTable.Rows.Count - 1)("Months"), True, 0, "Sub.Tot.")
                        Slr.Fields("Account", "Total : ", True, 0, "Sub.Tot.")
                    End If
                    Slr.Fields("Inward", tInpQty, True, 0, "Sub.Tot.")
                    Slr.Fields("InwardAmt", tInwAmt, True, 0, "Sub.Tot.")
                    Slr.Fields("AvgRate", CDec(tInwAmt / IIf(tInpQty = 0, 1, tInpQty)), True, 0, "Sub.Tot.")
                    Slr.Fields("Outward", tOutQty, True, 0, "Sub.Tot.")
                    Slr.Fields("OutwardAmt", tOutwAmt, True, 0, "Sub.Tot.")
                    Slr.Fields("Balance", OPbalPcs, True, 0, "Sub.Tot.")
                ElseIf rbPcs.Checked = True Then
                    Slr.InsertRow()
                    If rbDatewise.Checked = False Then
                        Slr.Fields("Month", dTable.Rows(dTable.Rows.Count - 1)("Months"), True, 0, "Sub.Tot.")
                        Slr.Fields("Account", "Total : ", True, 0, "Sub.Tot.")
                    End If
                    Slr.Fields("Inward", Convert.ToInt32(tInpQty), True, 0, "Sub.Tot.")
                    Slr.Fields("InwardAmt", tInwAmt, True, 0, "Sub.Tot.")
                    Slr.Fields("AvgRate", CDec(tInwAmt / IIf(tInpQty = 0, 1, tInpQty)), True, 0, "Sub.Tot.")
                    Slr.Fields("Outward", Convert.ToInt32(tOutQty), True, 0, "Sub.Tot.")
                    Slr.Fields("OutwardAmt", tOutwAmt, True, 0, "Sub.Tot.")
                End If

                ' The running values are reset to the openings, so the summary rows start from the
                ' same opening as the detail rows.
                If rbPcs.Checked Then
                    If rbGreyStock.Checked Then
                        OPbalPcs = txtOpgGryPcs.Text : cBal = txtOpgGryPcs.Text : OPbalMtr = txtOpgGryAmt.Text
                    ElseIf rbFinishStock.Checked Then
                        OPbalPcs = txtOpgFinPcs.Text : cBal = txtOpgFinPcs.Text : OPbalMtr = txtOpgFinAmt.Text
                    ElseIf rbMillStock.Checked Then
                        OPbalPcs = txtOpgMillPcs.Text : cBal = txtOpgMillPcs.Text : OPbalMtr = txtOpgMillAmt.Text
                    End If
                ElseIf rbMeters.Checked Then
                    If rbGreyStock.Checked Then
                        OPbalPcs = txtOpgGryMtr.Text : OPbalMtr = txtOpgGryAmt.Text : AvgRt = txtOpgGryMtr.Text
                    ElseIf rbFinishStock.Checked Then
                        OPbalPcs = txtOpgFinMtr.Text : OPbalMtr = txtOpgFinAmt.Text : AvgRt = txtOpgFinMtr.Text
                    ElseIf rbMillStock.Checked Then
                        OPbalPcs = txtOpgMillMtr.Text : OPbalMtr = txtOpgMillAmt.Text : AvgRt = txtOpgMillMtr.Text
                    End If
                Else
                    If rbGreyStock.Checked Then
                        OPbalPcs = txtOpgGryAmt.Text : AvgRt = txtOpgGryMtr.Text
                    ElseIf rbFinishStock.Checked Then
                        OPbalPcs = txtOpgFinAmt.Text : AvgRt = txtOpgFinMtr.Text
                    ElseIf rbMillStock.Checked Then
                        OPbalPcs = txtOpgMillAmt.Text : AvgRt = txtOpgMillMtr.Text
                    End If
                End If

                ' Each summary row repeats the detail-row arithmetic. Balances carry from one
                ' summary row to the next, so in month-wise mode each account's opening is the
                ' previous account's closing.
                For i As Integer = 0 To dTable2.Rows.Count - 1

                    pBar.PerformStep()

                    With dTable2
                        If rbMonthwise.Checked = True Then
                            If cMonth <> .Rows(i)("Months") Then
                                cMonth = .Rows(i)("Months")
                                Slr.AutoWord("Month : " & cMonth, "Autoword", 1)
                            End If
                        End If

                        Slr.InsertRow()
                        ' Date-wise summary rows leave the Date column empty.
                        If rbDatewise.Checked = True Then

                        Else
                            Slr.Fields("Account", .Rows(i)("AcName").ToString, False, 0, "Sub.Tot.")
                            Slr.Fields("Month", .Rows(i)("Months"), False, 0, "Sub.Tot.")
                        End If

                        If rbPcs.Checked = True Then
                            Slr.Fields("Op.Bal", CInt(OPbalPcs), False, 0, "Sub.Tot.")
                            Slr.Fields("Op.BalAmt", CDec(OPbalMtr), False, 0, "Sub.Tot.")
                            Slr.Fields("Inward", CInt(.Rows(i)("PPcs")), False, 0, "Sub.Tot.")
                            tInpQty = tInpQty + .Rows(i)("PPcs")
                            Slr.Fields("InwardAmt", CDec(.Rows(i)("PPAmt")), False, 0, "Sub.Tot.")
                            tInwAmt = tInwAmt + .Rows(i)("PPAmt")
                            Slr.Fields("Outward", CInt(.Rows(i)("SPcs")), False, 0, "Sub.Tot.")
                            tOutQty = tOutQty + .Rows(i)("SPcs")
                            If rbMillStock.Checked Then
                                OPbalPcs = OPbalPcs + (.Rows(i)("SPcs") - .Rows(i)("PPcs"))
                            Else
                                OPbalPcs = OPbalPcs + (.Rows(i)("PPcs") - .Rows(i)("SPcs"))
                            End If
                            cBal = cBal + .Rows(i)("PPcs")
                            Slr.Fields("AvgRate", Math.Abs(.Rows(i)("PQAmt") / IIf(.Rows(i)("PPcs") = 0, 1, .Rows(i)("PPcs"))), False, 0, "Sub.Tot.")
                            If rbFinishStock.Checked OrElse rbMillStock.Checked Then
                                If Math.Abs(.Rows(i)("PQAmt") / IIf(.Rows(i)("PPcs") = 0, 1, .Rows(i)("PPcs"))) = 0 Then
                                    Slr.Fields("AvgRate", Math.Abs(.Rows(i)("SQAmt") / IIf(.Rows(i)("SPcs") = 0, 1, .Rows(i)("SPcs"))), False, 0, "Sub.Tot.")
                                End If
                            End If
                            Slr.Fields("OutwardAmt", CDec(.Rows(i)("SPAmt")), False, 0, "Sub.Tot.")
                            tOutwAmt = tOutwAmt + .Rows(i)("SPAmt")
                            Slr.Fields("Balance", CInt(OPbalPcs), False, 0, "Sub.Tot.")
                            If rbMillStock.Checked Then
                                OPbalMtr = OPbalMtr + (.Rows(i)("SPAmt") - .Rows(i)("PPAmt"))
                            Else
                                OPbalMtr = OPbalMtr + (.Rows(i)("PPAmt") - .Rows(i)("SPAmt"))
                            End If
                            Slr.Fields("BalanceAmt", CDec(OPbalMtr), False, 0, "Sub.Tot.")
                        ElseIf rbMeters.Checked = True Then
                            Slr.Fields("Op.Bal", CDec(OPbalPcs), False, 0, "Sub.Tot.")
                            Slr.Fields("Op.BalAmt", CDec(OPbalMtr), False, 0, "Sub.Tot.")
                            Slr.Fields("Inward", CDec(.Rows(i)("PQty")), False, 0, "Sub.Tot.")
                            tInpQty = tInpQty + .Rows(i)("PQty")
                            Slr.Fields("InwardAmt", CDec(.Rows(i)("PQAmt")), False, 0, "Sub.Tot.")
                            tInwAmt = tInwAmt + .Rows(i)("PQAmt")
                            If rbMillStock.Checked Then
                                Slr.Fields("Shortage", System.Math.Round(CDec(.Rows(i)("SShort")), 2), False, 0, "Sub.Tot.")
                                OPbalPcs = OPbalPcs + (.Rows(i)("SQty") - .Rows(i)("SShort") - .Rows(i)("PQty"))
                            Else
                                OPbalPcs = OPbalPcs + (.Rows(i)("PQty") - .Rows(i)("SQty"))
                            End If
                            AvgRt = AvgRt + .Rows(i)("PQty")
                            Slr.Fields("AvgRate", Math.Abs(.Rows(i)("PQAmt") / IIf(.Rows(i)("PQty") = 0, 1, .Rows(i)("PQty"))), False, 0, "Sub.Tot.")
                            If rbFinishStock.Checked OrElse rbMillStock.Checked Then
                                If Math.Abs(.Rows(i)("PQAmt") / IIf(.Rows(i)("PQty") = 0, 1, .Rows(i)("PQty"))) = 0 Then
                                    Slr.Fields("AvgRate", Math.Abs(.Rows(i)("SQAmt") / IIf(.Rows(i)("SQty") = 0, 1, .Rows(i)("SQty"))), False, 0, "Sub.Tot.")
                                End If
                            End If
                            Slr.Fields("Outward", CDec(.Rows(i)("SQty")), False, 0, "Sub.Tot.")
                            Slr.Fields("OutwardAmt", CDec(.Rows(i)("SQAmt")), False, 0, "Sub.Tot.")
                            tOutwAmt = tOutwAmt + .Rows(i)("SQty")
                            tOutQty = tOutQty + .Rows(i)("SQty")
                            Slr.Fields("Balance", CDec(OPbalPcs), False, 0, "Sub.Tot.")
                            If rbMillStock.Checked Then
                                OPbalMtr = OPbalMtr + (.Rows(i)("SQAmt") - .Rows(i)("PQAmt"))
                            Else
                                OPbalMtr = OPbalMtr + (.Rows(i)("PQAmt") - .Rows(i)("SQAmt"))
                            End If
                            Slr.Fields("BalanceAmt", CDec(OPbalMtr), False, 0, "Sub.Tot.")
                        Else
                            Slr.Fields("Op.Bal", CDec(OPbalPcs), False, 0, "Sub.Tot.")
                            Slr.Fields("Inward", CDec(.Rows(i)("PQAmt")), False, 0, "Sub.Tot.")
                            AvgRt = AvgRt + .Rows(i)("PQty")
                            Slr.Fields("Outward", CDec(Math.Abs((OPbalPcs + .Rows(i)("PQAmt")) / IIf(AvgRt = 0, 1, AvgRt)) * .Rows(i)("SQty")), False, 0, "Sub.Tot.")
                            OPbalPcs = OPbalPcs + (.Rows(i)("PQAmt") - (Math.Abs((OPbalPcs + .Rows(i)("PQAmt")) / IIf(AvgRt = 0, 1, AvgRt)) * .Rows(i)("SQty")))
                            Slr.Fields("Balance", CDec(OPbalPcs), False, 0, "Sub.Tot.")
                        End If
                    End With
                Next

                ' In month-wise mode, the report is grouped on the Month column, and that column
                ' is then hidden.
                If rbDatewise.Checked = False Then
                    Slr.GroupText("Month")
                    Slr.HideColumn("Month")
                End If

                pBar.ResetText()
                ' Every stock type that reaches this method is grey, finish or mill, so anything
                ' other than grey or finish is captioned Mill.
                Slr.cRptCaption = IIf(rbGreyStock.Checked = True, "Grey", IIf(rbFinishStock.Checked = True, "Finish", "Mill")) & " Stock Report"
                Slr.cRptCaption2 = IIf(rbGreyStock.Checked = True, "Grey", IIf(rbFinishStock.Checked = True, "Finish", "Mill")) & " Stock Report" & ", " & IIf(StrQty <> "", " Qualitywise, ", "") & _
                    "From " & CDate(txtFrom.Text).ToString("dd-MM-yyyy") & " to " & CDate(txtTo.Text).ToString("dd-MM-yyyy")
                ' Me.Tag holds the parent form stored by LoadMe.
                Slr.ShowReport(Me.Tag, 0, True, False)

            Else
                ' Shown when no bill matched the filters and dates.
                MessageBox.Show("No Record are found.....")
            End If
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub
    Private Sub AllStkRpt()
    End Sub

    ''' <summary>
    ''' Reverses GridListValid: it hides the picker and its heading, clears the search text and
    ''' brings back the run and close buttons. OpeningMst and the Escape and F9 keys call it too.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        lblPostName.Visible = False
        btnBack.Visible = False
        Button1.Visible = True
        Button2.Visible = True
    End Sub

    ''' <summary>
    ''' Loads every account with actype 1 into the picker, passing the current strs so it starts as
    ''' the pre-selection. It then sets lblGrey: "All" when nothing is chosen, the account's name
    ''' for a single id, "All" again when as many accounts as exist are chosen, and "Selective"
    ''' otherwise. For example, 3 ids out of 40 accounts give "Selective". Clicking the button, the
    ''' Validating handler and OpeningMst all call this.
    ''' </summary>
    Private Sub btnGrey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrey.Click
        Dim dTable As New DataTable
        Dim lSql As String = ""

        lSql = "select a.`TrnasID`, a.acname as Account   from accountmaster a    where a.actype = 1  order by 2;"
        Using adp As New MySqlDataAdapter(lSql, conn)
            adp.Fill(dTable)
        End Using

        GridList1.LoadCursor(dTable, "", False, 0, True, strs, "SELECTION", "sFieldText")

        If strs.Trim = "" Then
            lblGrey.Text = "All"
        Else
            ' Drops two characters from each end of the stored string and puts the remaining ids
            ' back inside "in (...)". A string shorter than four characters makes Substring throw.
            Dim withValue = strs.Substring(2, strs.Length - 4)

            Dim dTable2 As New DataTable
            lSql = " select a.`TrnasID`, a.acname Account  from accountmaster " & _
                    "a    where a.trnasId in (" & withValue & ") order by 2;"

            Using adp2 As New MySqlDataAdapter(lSql, conn)
                adp2.Fill(dTable2)
            End Using

            ' A single id contains no comma, so Split gives one part and the label shows that
            ' account's name.
            If strs.Split(","c).Length = 1 Then
                If dTable2.Rows.Count > 0 Then
                    lblGrey.Text = dTable2.Rows(0).Item(1)
                End If
            Else
                ' Several ids are compared by count with the full account list.
                If dTable2.Rows.Count = dTable.Rows.Count Then
                    lblGrey.Text = "All"
                Else
                    lblGrey.Text = "Selective"
                End If
            End If
            dTable2.Dispose()
        End If
        ' Shows the picker with this button's text as its Tag. The Validating handler uses that
        ' Tag to decide which selection string to update.
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Same steps as btnGrey_Click, but it reads and writes strings and sets lblFinish.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        Dim dTable As New DataTable
        Dim lSql As String = ""

        lSql = "select a.`TrnasID`, a.acname as Account   from accountmaster a    where a.actype = 1  order by 2;"
        Using adp As New MySqlDataAdapter(lSql, conn)
            adp.Fill(dTable)
        End Using
        GridList1.LoadCursor(dTable, "", False, 0, True, strings, "SELECTION", "sFieldText")

        If strings.Trim = "" Then
            lblFinish.Text = "All"
        Else
            Dim withValue = strings.Substring(2, strings.Length - 4)

            Dim dTable2 As New DataTable
            lSql = " select a.`TrnasID`, a.acname Account  " & _
                   "from accountmaster a    where a.trnasId in (" & withValue & ") order by 2;"

            Using adp2 As New MySqlDataAdapter(lSql, conn)
                adp2.Fill(dTable2)
            End Using

            If strings.Split(","c).Length = 1 Then
                If dTable2.Rows.Count > 0 Then
                    lblFinish.Text = dTable2.Rows(0).Item(1)
                End If
            Else
                If dTable2.Rows.Count = dTable.Rows.Count Then
                    lblFinish.Text = "All"
                Else
                    lblFinish.Text = "Selective"
                End If
            End If
            dTable2.Dispose()
        End If
        GridListValid(sender)
    End Sub
    ''' <summary>
    ''' Same steps as btnGrey_Click, but it reads and writes StrMill and sets lblMill.
    ''' </summary>
    Private Sub btnMill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMill.Click
        Dim dTable As New DataTable
        Dim lSql As String = ""

        lSql = "select a.`TrnasID`, a.acname as Account   from accountmaster a    where a.actype = 1  order by 2;"
        Using adp As New MySqlDataAdapter(lSql, conn)
            adp.Fill(dTable)
        End Using
        GridList1.LoadCursor(dTable, "", False, 0, True, StrMill, "SELECTION", "sFieldText")

        If StrMill.Trim = "" Then
            lblMill.Text = "All"
        Else
            Dim withValue = StrMill.Substring(2, StrMill.Length - 4)

            Dim dTable2 As New DataTable
            lSql = " select a.`TrnasID`, a.acname Account  from accountmaster a    where" & _
                        " a.trnasId in (" & withValue & ") order by 2;"

            Using adp2 As New MySqlDataAdapter(lSql, conn)
                adp2.Fill(dTable2)
            End Using

            If StrMill.Split(","c).Length = 1 Then
                If dTable2.Rows.Count > 0 Then
                    lblMill.Text = dTable2.Rows(0).Item(1)
                End If
            Else
                If dTable2.Rows.Count = dTable.Rows.Count Then
                    lblMill.Text = "All"
                Else
                    lblMill.Text = "Selective"
                End If
            End If
            dTable2.Dispose()
        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Places GridList1 over TabPage1 and tags it with the calling button's text.
    ''' GridList1_Validating matches that text against "Grey", "Finish", "Mill" and "Quality".
    ''' sender must be a Button, or DirectCast throws. Button1 and Button2 stay hidden while the
    ''' picker is open, so no report can start with a selection half done.
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)
        GridList1.Visible = True
        GridList1.Tag = DirectCast(sender, Button).Text
        GridList1.Top = TabPage1.Top - 25
        GridList1.Left = TabPage1.Left - 2
        GridList1.Width = TabPage1.Width - 2
        GridList1.Height = TabPage1.Height - 35

        ' The fourth grid column is widened only when it exists.
        If GridList1.flx.Cols.Count > 3 Then
            GridList1.flx.Cols(3).Width = 200
        End If

        btnBack.Visible = True
        btnBack.Top = TabPage1.Height - 30
        btnBack.Left = TabPage1.Width - 200

        lblPostName.Visible = True
        lblPostName.Top = TabPage1.Top - 20
        lblPostName.Left = CInt(TabPage1.Width / 2 - 20)
        ' ProperCase turns the button text into a heading: "GREY" becomes "Select Grey".
        lblPostName.Text = "Select " & StrConv(DirectCast(sender, Button).Text, VbStrConv.ProperCase)
        lblPostName.ForeColor = Color.Chocolate
        lblPostName.BringToFront()
        Button1.Visible = False
        Button2.Visible = False

        GridList1.txt_search.Focus()
    End Sub

    ''' <summary>
    ''' When the visible picker loses focus, its chosen values are turned into a list string and
    ''' stored in the selection that matches its Tag. The matching button handler is then called
    ''' again to refresh the label. A Tag outside the four listed values leaves every selection
    ''' string unchanged.
    ''' </summary>
    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridList1.Validating
        If DirectCast(sender, GridList).Visible = True Then
            If GridList1.Tag = "Grey" Then
                strs = MIVOTOR.Class1.ArrayToStrList(DirectCast(sender, GridList).GetValue())
                btnGrey_Click(btnGrey, Nothing)
            ElseIf GridList1.Tag = "Finish" Then
                strings = MIVOTOR.Class1.ArrayToStrList(DirectCast(sender, GridList).GetValue())
                btnFinish_Click(btnFinish, Nothing)
            ElseIf GridList1.Tag = "Mill" Then
                StrMill = MIVOTOR.Class1.ArrayToStrList(DirectCast(sender, GridList).GetValue())
                btnMill_Click(btnMill, Nothing)
            ElseIf GridList1.Tag = "Quality" Then
                StrQty = MIVOTOR.Class1.ArrayToStrList(DirectCast(sender, GridList).GetValue())
                btnQuality_Click(btnQuality, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Escape or F9 closes the picker through btnBack's click handler.
    ''' </summary>
    Private Sub frmStockReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then
            btnBack.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Lists every item with its name cut to 20 characters and its group name. The label rules
    ''' match btnGrey_Click, applied to StrQty and lblQuality.
    ''' </summary>
    Private Sub btnQuality_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuality.Click
        Dim dTable As New DataTable
        Dim lSql As String = ""

        lSql = " select a.`TrnasID`, substr(a.ItemName,1,20) ItemName, a.gpname  from Itemmaster a    order by 2;"
        Using adp As New MySqlDataAdapter(lSql, conn)
            adp.Fill(dTable)
        End Using
        GridList1.LoadCursor(dTable, "", False, 0, True, StrQty, "SELECTION", "sFieldText")

        If StrQty.Trim = "" Then
            lblQuality.Text = "All"
        Else
            Dim withValue = StrQty.Substring(2, StrQty.Length - 4)

            Dim dTable2 As New DataTable
            lSql = " select a.`TrnasID`, substr(a.ItemName,1,20) ItemName, a.gpname  from Itemmaster a    where" & _
                    " a.trnasId in (" & withValue & ") order by 2;"

            Using adp2 As New MySqlDataAdapter(lSql, conn)
                adp2.Fill(dTable2)
            End Using

            If StrQty.Split(","c).Length = 1 Then
                If dTable2.Rows.Count > 0 Then
                    lblQuality.Text = dTable2.Rows(0).Item(1)
                End If
            Else
                If dTable2.Rows.Count = dTable.Rows.Count Then
                    lblQuality.Text = "All"
                Else
                    lblQuality.Text = "Selective"
                End If
            End If
            dTable2.Dispose()
        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Same steps as btnGrey_Click, but it reads StrAcc, whose ids filter the bill's account for
    ''' every stock type, and sets lblAccount.
    ''' </summary>
    Private Sub btnAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccount.Click
        Dim dTable As New DataTable
        Dim lSql As String = ""

        lSql = "select a.`TrnasID`, a.acname as Account   from accountmaster a    where a.actype = 1  order by 2;"
        Using adp As New MySqlDataAdapter(lSql, conn)
            adp.Fill(dTable)
        End Using
        GridList1.LoadCursor(dTable, "", False, 0, True, StrAcc, "SELECTION", "sFieldText")

        If StrAcc.Trim = "" Then
            lblAccount.Text = "All"
        Else
            Dim withValue = StrAcc.Substring(2, StrAcc.Length - 4)

            Dim dTable2 As New DataTable
            lSql = " select a.`TrnasID`, a.acname Account  from accountmaster a    where" & _
                        " a.trnasId in (" & withValue & ") order by 2;"

            Using adp2 As New MySqlDataAdapter(lSql, conn)
                adp2.Fill(dTable2)
            End Using

            If StrAcc.Split(","c).Length = 1 Then
                If dTable2.Rows.Count > 0 Then
                    lblAccount.Text = dTable2.Rows(0).Item(1)
                End If
            Else
                If dTable2.Rows.Count = dTable.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            dTable2.Dispose()
        End If
        GridListValid(sender)
    End Sub
End Class
