' A MySQL data-check form: the user picks a check in RadioGroup1, and the rows it finds are shown
' in GridControl1. The constructor opens one connection, and every query uses it until the form
' closes. XShow sets the MDI parent and company id, then shows the form. The Check button or F5
' calls CheckProblems, which runs the query function for the selected index. Each function fills
' and returns a DataTable, says so when nothing is found, and reports its own errors. Closing the
' form disposes the services object and closes the shared connection.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports MySql.Data.MySqlClient
Public Class xtramissingpost
    ''' <summary>
    ''' Opened once in the constructor and shared by every check query. It stays open between checks
    ''' and is closed only in CloseMe.
    ''' </summary>
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Supplies the connection string in the constructor and is disposed in CloseMe.
    ''' </summary>
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Starts at 0 and is set by XShow. Only CheckBillMaster and QtyAmtMissing filter on it; the
    ''' other checks scan every company.
    ''' </summary>
    Private _CompanyID As Integer
    ''' <summary>
    ''' The connection is opened here, so a bad database name or an unreachable server throws out of
    ''' New before the form can be shown.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _CompanyID = 0
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()
    End Sub
    ''' <summary>
    ''' Call this before any check runs. Without it _CompanyID stays 0, and the two company-filtered
    ''' checks run for company 0.
    ''' </summary>
    Public Sub XShow(ByVal parant As Form, ByVal CompanyID As Integer)
        Me.MdiParent = parant
        Me.Text = "Check Data"
        _CompanyID = CompanyID
        GridView1.OptionsView.ColumnAutoWidth = True
        GridView1.OptionsView.ShowGroupPanel = False
        GridView1.OptionsView.ShowAutoFilterRow = True
        GridView1.BestFitColumns()
        Me.Show()
    End Sub
    ''' <summary>
    ''' Any exception from the disposal steps is caught and ignored, and the Finally block still
    ''' closes the connection. The state test skips Close when the connection is already closed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs on every close path, whether btnClose, F9 or the window's own close box, so the
    ''' connection is released each time.
    ''' </summary>
    Private Sub xtramissingpost_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The button and the F5 key both end up here.
    ''' </summary>
    Private Sub btnCheck_Click(sender As Object, e As EventArgs) Handles btnCheck.Click
        CheckProblems()
    End Sub
    ''' <summary>
    ''' Each query function catches its own exceptions and always returns a table, so the Catch here
    ''' only sees errors from binding the grid or rebuilding its columns.
    ''' </summary>
    Private Sub CheckProblems()
        Try
            ' Cleared first so the last result does not stay on screen while the next query runs.
            GridControl1.DataSource = Nothing
            Select Case RadioGroup1.SelectedIndex
                Case 0
                    GridControl1.DataSource = CheckBillMaster()
                Case 1
                    GridControl1.DataSource = CheckRecPay()
                Case 2
                    GridControl1.DataSource = CheckJournal()
                Case 3
                    GridControl1.DataSource = Recd_PartyChange()
                Case 4
                    GridControl1.DataSource = QtyAmtMissing()
                Case 5
                    GridControl1.DataSource = MillInward()

                Case 6
            End Select
            ' Each check returns a different set of columns, so the columns are rebuilt from the
            ' new data source after every bind.
            GridControl1.MainView.PopulateColumns()
        Catch ex As Exception
            XtraMessageBox.Show("[CheckProblems]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Function CheckDuplicate() As DataTable
        Dim strSql As String = ""
        Dim dt As New DataTable
        Try
            strSql = "select accountmaster.acname,garretra.actrnasid as id from garretra left join accountmaster on (accountmaster.trnasid=garretra.actrnasid) where (garretra.companyid=1) and (garretra.actrnasid>0) and (garretra.menutype not between 300 and 499) and (garretra.menutype>-1)  and (accountmaster.actype=1) group by garretra.actrnasid order by garretra.menutype;"
            Using DA As New MySqlDataAdapter(strSql, _CONN)
                DA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                DA.Fill(dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[CheckDuplicate]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Lists bills of the current company in the six menu-type ranges that have no RecType 1
    ''' GARRETRA row. Each listed row's AMOUNT is -1.
    ''' </summary>
    Private Function CheckBillMaster() As DataTable
        Dim dt As New DataTable
        Dim strSql As String = ""
        Try
            ' A bill counts as unposted when no GARRETRA row with RecType 1 matches it on bill id,
            ' company and menu type. The left join then gives NULL, IFNULL turns it into -1, and
            ' HAVING keeps only those rows. ABS of a real posting is never negative, so -1 cannot
            ' clash with a posted amount, even a zero one.
            strSql = "SELECT companymaster.`CoShtName` AS CO_SHRT,menumaster.`MenuDesc` AS MENU, BILLMASTER.`VoucherNo` AS VHNO,BILLMASTER.`BillDate` AS BDT, IFNULL(ABS(GARRETRA.`DrAmount`-GARRETRA.`CrAmount`),-1) AS AMOUNT FROM BILLMASTER left join garretra on (billmaster.trnasid=garretra.billid and garretra.rectype=1 and garretra.CompanyID=billmaster.CoID and garretra.MenuType=billmaster.MenuType) left join `companymaster` on (billmaster.`coid`=companymaster.`trnasid`) left join `menumaster` on (billmaster.`menutype`=menumaster.`menutype`) WHERE ((BILLMASTER.MenuType BETWEEN 101 AND 199) OR (BILLMASTER.MenuType BETWEEN 201 AND 299) OR (BILLMASTER.MenuType BETWEEN 601 AND 699) OR (BILLMASTER.MenuType BETWEEN 701 AND 799) OR (BILLMASTER.MenuType BETWEEN 1101 AND 1199) OR (BILLMASTER.MenuType BETWEEN 4101 AND 4199)) and (billmaster.CoID=" & _CompanyID & ") HAVING (AMOUNT = -1) ORDER BY companymaster.`CoShtName`,BILLMASTER.`MenuType`,BILLMASTER.`VoucherNo`,BILLMASTER.`BillDate`;"
            ' The command timeout is set to the connection's own timeout value, so a long query is
            ' cut off after that many seconds rather than the adapter's default.
            Using DA As New MySqlDataAdapter(strSql, _CONN)
                DA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                DA.Fill(dt)
            End Using
            ' An empty result still reaches the grid, so the grid shows no rows after this
            ' message.
            If dt.Rows.Count = 0 Then
                XtraMessageBox.Show("There is no issues.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[CheckBillMaster]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Checks receipt and payment vouchers, menu types 301 to 499, across all companies. A voucher
    ''' matches GARRETRA on voucher number, menu type and company, and only RecType 1 rows count.
    ''' TYPE is PAYMENT for 301 to 399 and RECEIPT for anything else, so 405 shows as RECEIPT.
    ''' </summary>
    Private Function CheckRecPay() As DataTable
        Dim dt As New DataTable
        Dim strSql As String = ""
        Try
            strSql = "SELECT companymaster.`CoShtName` AS CO_SHRT, (case when recdtrn.`mnuType` between 301 and 399 then 'PAYMENT' ELSE 'RECEIPT' END) AS `TYPE`, menumaster.`MenuDesc` AS MENU, recdtrn.`VoucherNo` AS VHNO, recdtrn.`TransDate` AS DT, IFNULL(ABS(GARRETRA.`DrAmount`-GARRETRA.`CrAmount`),-1) AS AMOUNT FROM recdtrn LEFT JOIN GARRETRA ON (recdtrn.`VoucherNo`=GARRETRA.`VoucherNo`) AND (GARRETRA.`RecType`=1) AND (recdtrn.`mnuType`=GARRETRA.`MenuType`) AND (recdtrn.`CompanyID`=GARRETRA.`CompanyID`) LEFT JOIN `companymaster` ON (recdtrn.`CompanyID`=companymaster.`TrnasID`) LEFT JOIN `menumaster` ON (recdtrn.`mnuType`=menumaster.`MenuType`)  WHERE (recdtrn.`mnuType` BETWEEN 301 AND 499) HAVING (AMOUNT = -1) ORDER BY companymaster.`CoShtName`,recdtrn.`mnuType`,recdtrn.`VoucherNo`,recdtrn.`TransDate`;"
            Using DA As New MySqlDataAdapter(strSql, _CONN)
                DA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                DA.Fill(dt)
            End Using
            If dt.Rows.Count = 0 Then
                XtraMessageBox.Show("There is no issues.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[CheckRecPay]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Checks journal vouchers, menu types 501 to 599, across all companies. A voucher matches on
    ''' voucher number, menu type and company, so a voucher posted under another company's id still
    ''' shows as missing.
    ''' </summary>
    Private Function CheckJournal() As DataTable
        Dim dt As New DataTable
        Dim strSql As String = ""
        Try
            ' This join does not restrict RecType, so any GARRETRA row for the voucher counts as a
            ' posting.
            strSql = "SELECT companymaster.`CoShtName` AS CO_SHRT,menumaster.`MenuDesc` AS MENU, journaltrn.`VoucherNo` AS VHNO, journaltrn.`TransDate` AS DT,IFNULL(ABS(GARRETRA.`DrAmount`-GARRETRA.`CrAmount`),-1) AS AMOUNT FROM journaltrn LEFT JOIN GARRETRA ON (journaltrn.`VoucherNo`=GARRETRA.`VoucherNo`) AND (journaltrn.`mnuType`=GARRETRA.`MenuType`) AND (journaltrn.`CompanyID`=GARRETRA.`CompanyID`) LEFT JOIN `companymaster` ON (journaltrn.`CompanyID`=companymaster.`TrnasID`) LEFT JOIN `menumaster` ON (journaltrn.`mnuType`=menumaster.`MenuType`) WHERE (journaltrn.`mnuType` BETWEEN 501 AND 599) HAVING (AMOUNT = -1) order by  companymaster.`CoShtName`,journaltrn.`VoucherNo`,journaltrn.`TransDate`;"
            Using DA As New MySqlDataAdapter(strSql, _CONN)
                DA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                DA.Fill(dt)
            End Using
            If dt.Rows.Count = 0 Then
                XtraMessageBox.Show("There is no issues.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[CheckJournal]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dt
    End Function


    ''' <summary>
    ''' The result shows both party names and both account ids side by side. For example, a voucher
    ''' with AcTransID 12 whose RecType 1 row has RefAcTrnasID 15 is listed, and one where both are
    ''' 12 is not. The HAVING clause tests the selected aliases, not the base columns.
    ''' </summary>
    Private Function Recd_PartyChange() As DataTable
        Dim dt As New DataTable
        Dim strSql As String = ""
        Try
            ' Only the GARRETRA row with RecType 1 for each receipt or payment voucher is joined, and
            ' its RefAcTrnasID is compared with the voucher's own account. If either id is NULL,
            ' for example when there is no GARRETRA row, the <> test is NULL and the row is dropped. So
            ' only vouchers whose two parties both exist and differ are listed.
            strSql = "SELECT COMPANYMASTER.`CoShtName` AS CO_SHRT,menumaster.`MenuDesc` AS MENU, recdtrn.`TransDate` AS TRN_DATE, recdtrn.`Amount` AS AMOUNT,recdtrn.VoucherNo AS RECD_VHNO, SASTBLE.`VoucherNo` AS GARRETRA_VH,REDCAC.`AcName` AS RECD_PARTY, SASAC.`AcName` AS GARRETRA_PARTY,REDCAC.`TrnasID` AS RECD_AC_ID, SASAC.`TrnasID` AS GARRETRA_AC_ID FROM recdtrn LEFT JOIN (SELECT * FROM GARRETRA WHERE (GARRETRA.`MenuType` BETWEEN 301 AND 499) AND (GARRETRA.`RecType`=1)) SASTBLE ON SASTBLE.`MenuType`=`recdtrn`.`mnuType` AND SASTBLE.`CompanyID`=`recdtrn`.`CompanyID` AND SASTBLE.`VoucherNo`=`recdtrn`.`VoucherNo` LEFT JOIN COMPANYMASTER ON (COMPANYMASTER.`TrnasID`=`recdtrn`.`CompanyID`) LEFT JOIN `menumaster` ON (recdtrn.`mnuType`=menumaster.`MenuType`)  LEFT JOIN `accountmaster` REDCAC ON (recdtrn.`AcTransID`=REDCAC.`TrnasID`) LEFT JOIN `accountmaster` SASAC ON (SASTBLE.`RefAcTrnasID`=SASAC.`TrnasID`) WHERE (recdtrn.mnuType between 301 and 499) HAVING  RECD_AC_ID<>GARRETRA_AC_ID order by CO_SHRT,RECD_VHNO,TRN_DATE;"
            Using DA As New MySqlDataAdapter(strSql, _CONN)
                DA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                DA.Fill(dt)
            End Using
            If dt.Rows.Count = 0 Then
                XtraMessageBox.Show("There is no issues.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Recd_PartyChange]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Covers the current company only and skips bills whose VoucherNo is 0 or less. BILL_GST is
    ''' shown for reference only and does not feed into DIFFER.
    ''' </summary>
    Private Function QtyAmtMissing() As DataTable
        Dim dt As New DataTable
        Dim strSql As String = ""
        Try

            ' DIFFER is the bill's net amount minus its GARRETRA total: credits for OUTWARD menus,
            ' debits for all others. For example, net 1180.000 against posted credits of 1000.000
            ' gives 180.000, and the bill is listed. When a bill has no GARRETRA rows the subquery is
            ' NULL, DIFFER is NULL and HAVING drops the bill, so this check misses bills with no
            ' posting at all. Casting to DECIMAL(15,3) rounds away differences below 0.0005. GROUP
            ' BY TRNASID folds the BTRANS lines into one row per bill.
            strSql = "SELECT MENUMASTER.MENUDESC AS MENU,MENUMASTER.MENUTYPE AS MENUTYPE,BILLMASTER.VOUCHERNO AS VHNO,CAST(BILLMASTER.NETAMOUNT AS DECIMAL(15,3)) AS BAMT,CAST(CASE WHEN MENUMASTER.TRANS_TYPE='OUTWARD' THEN (SELECT SUM(GARRETRA.CRAMOUNT) FROM GARRETRA WHERE (GARRETRA.BILLID=BTRANS.BILLTRANSID) AND (GARRETRA.MENUTYPE=BTRANS.MENU_TYPE) AND (GARRETRA.COMPANYID=BTRANS.COMPANYID) GROUP BY GARRETRA.BILLID) ELSE (SELECT SUM(GARRETRA.DRAMOUNT) FROM GARRETRA WHERE (GARRETRA.BILLID=BTRANS.BILLTRANSID) AND (GARRETRA.MENUTYPE=BTRANS.MENU_TYPE) AND (GARRETRA.COMPANYID=BTRANS.COMPANYID) GROUP BY GARRETRA.BILLID) END AS DECIMAL(15,3)) AS SASAMT, CAST(BILLMASTER.IGST_AMT+BILLMASTER.SGST_AMT+BILLMASTER.CGST_AMT AS DECIMAL(15,3)) AS BILL_GST,CAST((BILLMASTER.NETAMOUNT-(CASE WHEN MENUMASTER.TRANS_TYPE='OUTWARD' THEN (SELECT SUM(GARRETRA.CRAMOUNT) FROM GARRETRA WHERE (GARRETRA.BILLID=BTRANS.BILLTRANSID) AND (GARRETRA.MENUTYPE=BTRANS.MENU_TYPE) AND (GARRETRA.COMPANYID=BTRANS.COMPANYID) GROUP BY GARRETRA.BILLID) ELSE (SELECT SUM(GARRETRA.DRAMOUNT) FROM GARRETRA WHERE (GARRETRA.BILLID=BTRANS.BILLTRANSID) AND (GARRETRA.MENUTYPE=BTRANS.MENU_TYPE) AND (GARRETRA.COMPANYID=BTRANS.COMPANYID) GROUP BY GARRETRA.BILLID) END)) AS DECIMAL(15,3)) AS DIFFER FROM BILLMASTER LEFT JOIN BTRANS ON (BTRANS.BILLTRANSID = BILLMASTER.TRNASID) LEFT JOIN MENUMASTER ON (MENUMASTER.MENUTYPE=BILLMASTER.MENUTYPE) WHERE (BILLMASTER.COID=" & _CompanyID & ") AND (BILLMASTER.VOUCHERNO>0) GROUP BY BILLMASTER.TRNASID HAVING (DIFFER<>0) ORDER BY BILLMASTER.MENUTYPE,BILLMASTER.VOUCHERNO;"


            ' Same adapter pattern as the other checks, with the timeout taken from the
            ' connection.
            Using DA As New MySqlDataAdapter(strSql, _CONN)
                DA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                DA.Fill(dt)
            End Using
            ' Every bill with a nonzero rounded DIFFER is listed, whether the posted total is
            ' short or over.
            If dt.Rows.Count = 0 Then
                XtraMessageBox.Show("There is no issues.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[QtyAmtMissing]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Lists mill inward bills, menu types 4101 to 4199, that have no GARRETRA row at all. Unlike
    ''' CheckBillMaster, the join uses only menu type and bill id, ignoring company and RecType, so
    ''' any such row counts as a posting.
    ''' </summary>
    Private Function MillInward() As DataTable
        Dim dt As New DataTable
        Dim strSql As String = ""
        Try
            ' GARRETRA voucher number -1 marks a mill inward bill with no GARRETRA row. Because of the INNER
            ' JOINs, bills whose account, menu or company row is absent never appear. There is no
            ' company filter, so all companies are checked.
            strSql = "SELECT companymaster.CoName AS COM,menumaster.MenuDesc AS MENU,accountmaster.AcName AS PARTY, billmaster.VoucherNo AS VHNO,billmaster.Bill AS BILL,billmaster.BillDate AS BIL_DATE, CAST(IFNULL(garretra.VoucherNo, -1) AS SIGNED) AS GARRETRA_VHNO FROM billmaster LEFT OUTER JOIN garretra ON (billmaster.MenuType = garretra.MenuType) AND (billmaster.TrnasID = garretra.BillID) INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) INNER JOIN menumaster ON (billmaster.MenuType = menumaster.MenuType) INNER JOIN companymaster ON (billmaster.CoID = companymaster.TrnasID) WHERE (billmaster.MenuType BETWEEN 4101 AND 4199) HAVING (GARRETRA_VHNO=-1) ORDER BY companymaster.CoName,billmaster.BillDate,billmaster.VoucherNo; "
            ' Same adapter pattern as the other checks, with the timeout taken from the
            ' connection.
            Using DA As New MySqlDataAdapter(strSql, _CONN)
                DA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                DA.Fill(dt)
            End Using
            ' When every mill inward bill has a GARRETRA row, the user gets this message and an
            ' empty grid.
            If dt.Rows.Count = 0 Then
                XtraMessageBox.Show("There is no issues.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[MillInward]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' Exports whatever the grid currently shows, the last check's rows, to a fixed path. Failures
    ''' such as a path that cannot be written are reported in the message box, not thrown.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Try
            ' The success message below is shown only when this call returns without throwing.
            GridControl1.ExportToXls("C:\dcheck.xls")
            XtraMessageBox.Show("Data exported to C:\dcheck.xls.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            XtraMessageBox.Show("[btnExport_Click]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' F9 and F5 act only when Ctrl, Shift and Alt are all up. PerformClick sends them through the
    ''' same handlers as a mouse click, so F5 runs the selected check and F9 closes the form.
    ''' </summary>
    Private Sub xtramissingpost_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                btnClose.PerformClick()
            End If
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F5 Then
                btnCheck.PerformClick()
            End If
        End If
    End Sub
End Class
