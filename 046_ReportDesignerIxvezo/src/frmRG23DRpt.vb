' Collects a date range and optional account, company and menu filters, then builds a
' register-style report of bills and the later bills that reference them. The constructor opens
' one MySQL connection that every query, the privilege check and the report object share, so
' LoadMe must follow New on the same instance. Each filter button fills the shared GridList1
' picker and opens it over Panel1. When the picker validates, the picked ids are stored as an "(
' id,id )" list and that button's handler runs again to refresh its label. btnOk calls LoadReport,
' which writes each bill's lines on the left, the referencing bills' lines on the right, and a
' totals row with the balance.
Imports GARRETRA.Users
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports RaldaDor.Services
Imports MIVOTOR.GeneralClass
Imports MIVOTOR.CommanControls
Imports MIVOTOR
Public Class frmRG23DRpt
    Private MySqlDataAdapter As MySqlDataAdapter
    ''' <summary>
    ''' Opened in the constructor and never reopened here; LoadMe closes it when the user lacks the
    ''' report privilege, so that instance cannot run further queries.
    ''' </summary>
    Private Conn As MySqlConnection
    ''' <summary>
    ''' Each of the three filters is either "" (meaning All) or a parenthesised id list such as "(
    ''' 3,5 )", which LoadReport pastes directly after "in".
    ''' </summary>
    Private strAccount As String = ""
    Private strComp As String = ""
    Private strMenu As String = ""
    ''' <summary>
    ''' Passed to LoadCursor for the company and menu pickers and put back to 0 after each of those
    ''' pickers runs.
    ''' </summary>
    Private nCompid As Integer = 0
    Private dtname As String = ""
    ''' <summary>
    ''' Starts as "0.00" and is rebuilt in LoadMe from the company's decimal count.
    ''' </summary>
    Private coDecimalFormat As String = ""
    Private Services As Fetch
    ''' <summary>
    ''' The company passed to LoadMe, later handed to the report object.
    ''' </summary>
    Private iCompanyid As Integer
    ''' <summary>
    ''' Only its first four characters are read, as the year for the default start date.
    ''' </summary>
    Private _GolbalDate As String

    ''' <summary>
    ''' Needs the database name up front because the connection string comes from a Fetch built on
    ''' it, and the connection is opened immediately.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)
        InitializeComponent()
        ' Kept so LoadReport can pass the same database name to the report object.
        dtname = databaseName
        coDecimalFormat = "0.00"
        Services = New Fetch(databaseName)
        Conn = New MySqlConnection(Services.GetConnectionString)
        Conn.Open()
    End Sub

    ''' <summary>
    ''' Call once after New; nothing is filled in and the form is not shown unless the Reports
    ''' privilege check passes for gblUserID.
    ''' </summary>
    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal gblUserID As Integer)
        Using _Privileges As New Privileges
            ' The check runs on the shared connection, so the connection must already be open
            ' here.
            If _Privileges.GetStandardPrivilege(gblUserID, Privileges.StdPrivilegesTypeEnum.Reports, Conn) = False Then
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Conn.Close()
                Exit Sub
            End If
        End Using
        Dim mysql As String = ""
        ' Any exception while filling the defaults is caught, and the form is still shown with
        ' whatever fields were set before the failure.
        Try
            iCompanyid = pCompanyid
            Me.MdiParent = parent
            Me.Text = "Report Parameters"
            _GolbalDate = GolbalDate
            ' Space(n) gives n blanks, which become zeros, so 3 decimals gives "0.000" and 2 gives
            ' "0.00".
            coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, Conn)), " ", "0")
            ' The start date is 1 April of the year taken from the global date, so "2023..."
            ' becomes "01-04-2023".
            txtFromDate.Text = Date.Parse("01-04-" & _
                _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            ' The end date defaults to today in the same dd-MM-yyyy form that LoadReport parses
            ' back with CDate.
            txtToDate.Text = Now.Date.Date.ToString("dd-MM-yyyy")
            ' Reads the first column of the first row; if no company matches, the exception is
            ' caught by the surrounding Catch.
            lblCompany.Text = Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & pCompanyid).Tables(0).Rows(0).Item(0)
            ' Preselects the caller's company, so the report is limited to it until the user
            ' changes the company filter, e.g. id 5 gives "( 5 )".
            strComp = "( " & pCompanyid & " )"
        Catch ex As Exception
        End Try
        Me.Show()
    End Sub

    ''' <summary>
    ''' Loads every account into the picker with the current selection, then sets the label from
    ''' strAccount; the grid's Validating handler also calls this after a new pick.
    ''' </summary>
    Private Sub btnAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccount.Click
        Dim mtable As DataTable = New DataTable
        Dim mySql As String = ""
        mySql = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a    order by 2;"
        Using mAdapter As New MySqlDataAdapter(mySql, Conn)
            mAdapter.Fill(mtable)
        End Using
        ' The current strAccount is handed to the picker together with the full account table.
        GridList1.LoadCursor(mtable, "", False, 0, True, strAccount, "SELECTION", "sFieldText")
        ' An empty selection means no account filter, which LoadReport treats as all accounts.
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            ' Strips the leading "( " and trailing " )", so "( 3,5 )" becomes "3,5" for the
            ' in-clause.
            Dim mCodelist As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim mdt2 As DataTable = New DataTable
            mySql = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a  "
            mySql += "  where a.trnasId in (" & mCodelist & ") "
            mySql += "order by 2;"

            Using mAdapter As New MySqlDataAdapter(mySql, Conn)
                mAdapter.Fill(mdt2)
            End Using
            ' Splitting the whole list on commas gives one part for a single id, so "( 3 )" shows
            ' that account's name.
            If strAccount.Split(",").Length = 1 Then
                If mdt2.Rows.Count > 0 Then
                    lblAccount.Text = mdt2.Rows(0).Item(1)
                End If
            Else
                ' If every account was picked, the label reads All, although the stored list still
                ' filters by every id.
                If mdt2.Rows.Count = mtable.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            mdt2.Dispose()
        End If

        ' Reopens the picker over the panel; because the Validating handler calls this method, the
        ' grid stays open after each pick until Back is used.
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Same flow as the account picker, but over companies, and the preselected company from LoadMe
    ''' is the starting selection.
    ''' </summary>
    Private Sub btnCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompany.Click
        Dim mtable As DataTable = New DataTable
        Dim mySql As String = ""
        mySql = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a    order by 2;"
        Using mAdapter As New MySqlDataAdapter(mySql, Conn)
            mAdapter.Fill(mtable)
        End Using
        GridList1.LoadCursor(mtable, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            ' Removes the "( " and " )" wrapper, e.g. "( 5 )" gives "5".
            Dim mCodelist As String = strComp.Substring(2, strComp.Length - 4)
            Dim mdt2 As DataTable = New DataTable
            mySql = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a  "
            mySql += "  where a.trnasId in (" & mCodelist & ") "
            mySql += "order by 2;"

            Using mAdapter As New MySqlDataAdapter(mySql, Conn)
                mAdapter.Fill(mdt2)
            End Using
            ' One id shows the company name; several show All only when they cover every company
            ' row.
            If strComp.Split(",").Length = 1 Then
                If mdt2.Rows.Count > 0 Then
                    lblCompany.Text = mdt2.Rows(0).Item(1)
                End If
            Else
                If mdt2.Rows.Count = mtable.Rows.Count Then
                    lblCompany.Text = "All"
                Else
                    lblCompany.Text = "Selective"
                End If
            End If
            mdt2.Dispose()
        End If
        GridListValid(sender)
        ' Reset so the next company or menu picker starts with nCompid at 0.
        nCompid = 0
    End Sub

    ''' <summary>
    ''' Wired to btnMenu; follows the same list-then-label flow as the other pickers over menumaster
    ''' rows.
    ''' </summary>
    Private Sub btnGrpType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu.Click
        Dim mtable As DataTable = New DataTable
        Dim mysql As String = ""
        mysql = " select a.`TrnasID`, a.`Menudesc`  from `menumaster` a  order by 2"
        Using mAdapter As New MySqlDataAdapter(mysql, Conn)
            mAdapter.Fill(mtable)
        End Using
        GridList1.LoadCursor(mtable, "", True, nCompid, True, strMenu, "SELECTION", "sFieldText")
        If strMenu = "" Then
            lblMenu.Text = "All"
        Else
            ' Removes the "( " and " )" wrapper before the id list goes into the in-clause.
            Dim mCodelist As String = strMenu.Substring(2, strMenu.Length - 4)
            Dim mdt2 As DataTable = New DataTable
            mysql = " select a.`TrnasID`, a.`Menudesc`  from `menumaster` a "
            mysql += " where a.trnasId in (" & mCodelist & ") "
            mysql += "order by 2;"

            Using mAdapter As New MySqlDataAdapter(mysql, Conn)
                mAdapter.Fill(mdt2)
            End Using
            ' One id shows the menu description; several show All only when they cover every menu
            ' row.
            If strMenu.Split(",").Length = 1 Then
                If mdt2.Rows.Count > 0 Then
                    lblMenu.Text = mdt2.Rows(0).Item(1)
                End If
            Else
                If mdt2.Rows.Count = mtable.Rows.Count Then
                    lblMenu.Text = "All"
                Else
                    lblMenu.Text = "Selective"
                End If
            End If
            mdt2.Dispose()
        End If
        GridListValid(sender)
        ' Reset so the next company or menu picker starts with nCompid at 0.
        nCompid = 0
    End Sub

    ''' <summary>
    ''' Closes the picker and puts Ok and Cancel back; clearing the search box keeps the next picker
    ''' from opening with an old filter text.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        btnBack.Visible = False
        btnOk.Visible = True
        btnCancel.Visible = True
    End Sub

    ''' <summary>
    ''' Lays the picker over Panel1 and hides Ok and Cancel so the only way out is Back.
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)
        GridList1.Visible = True
        ' The button's caption becomes the tag that GridList1_Validating matches, so captions must
        ' be exactly "Account", "Company" or "Menu".
        GridList1.Tag = CType(sender, Button).Text
        GridList1.Top = Me.Panel1.Top - 2
        GridList1.Left = Me.Panel1.Left - 2
        GridList1.Width = Me.Panel1.Width - 2
        GridList1.Height = Me.Panel1.Height - 5
        btnBack.Visible = True
        ' Places Back 200 pixels from the right and 100 pixels from the bottom of the client area,
        ' above the grid.
        btnBack.Top = Me.ClientSize.Height - 100
        btnBack.Left = Me.ClientSize.Width - 200
        btnBack.BringToFront()
        btnOk.Visible = False
        btnCancel.Visible = False
        GridList1.BringToFront()
        GridList1.txt_search.Focus()
    End Sub

    ''' <summary>
    ''' Runs only while the picker is open; it converts the grid's picked values to the "( id,id )"
    ''' form and re-runs the owning button handler to refresh its label.
    ''' </summary>
    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridList1.Validating
        If GridList1.Visible = True Then

            ' A tag matching none of the three captions leaves every filter unchanged.
            If GridList1.Tag = "Account" Then
                strAccount = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnAccount_Click(btnAccount, Nothing)
            ElseIf GridList1.Tag = "Company" Then
                strComp = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnCompany_Click(btnCompany, Nothing)
            ElseIf GridList1.Tag = "Menu" Then
                strMenu = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnGrpType_Click(btnMenu, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Escape and F9 both act as Back and close the picker.
    ''' </summary>
    Private Sub frmConfirmationLedger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then
            btnBack_Click(btnBack, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Any exception from building the report is shown to the user instead of being raised.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim mySql As String = ""
        Try
            LoadReport()
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Runs one bill query for the filters, then one or more queries per bill, and writes rows
    ''' through an SlReport object, using its nRowIndex cursor to place two column blocks side by
    ''' side.
    ''' </summary>
    Private Sub LoadReport()
        Dim mysql As String = ""
        Dim mLinkFields As String = ""
        Dim mDs As DataSet = New DataSet
        Dim grndsubtot As Decimal()
        Dim nRowstart As Integer = 0
        Dim nRowstart2 As Integer = 0
        Try
            ' Filters arrive as ready-made lists such as "( 3,5 )" and are pasted in after "in".
            ' The menu, account and company filters are dropped when empty (All).
            mDs = Services.ExecuteQuery(" select * from billmaster where " & IIf(strMenu <> "", "menutype in ( select menutype from menumaster where trnasid in " + strMenu & " ) and ", "") & _
                " billdate between '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' and '" & CDate(txtToDate.Text).ToString("yyyy-MM-dd") & "'" & _
                IIf(strAccount <> "", " and actrnasid in " & strAccount, "") & _
                IIf(strComp <> "", " and coid in " & strComp, ""))
            ' One row per bill in the date range that passes the filters; each one gets its own
            ' block of report rows.
            Dim mdt As DataTable = mDs.Tables(0)

            If mdt.Rows.Count > 0 Then
                pBar.Visible = True
                ' The bar runs from 1 to the bill count and moves one step for each bill.
                pBar.Minimum = 1
                pBar.Maximum = mdt.Rows.Count
                pBar.Value = 1
                pBar.Step = 1


                ' Built on the same database, company and open connection as the form.
                Dim RptAcLedg As SlReport = New SlReport(dtname, iCompanyid, Conn)

                ' Columns are added in display order: two three-column-plus-amount blocks for each
                ' side and a final Balance column.
                RptAcLedg.AddColumn("Sr", "Sr", "C", 3, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Mfg.Inv&Dt.", "Mfg.Inv&Dt.", "C", 11, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Name & Add.of Mfg.", "Name & Add.of Mfg.", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("ProductName", "ProductName", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Qty", "Qty", "N", 7, "#####0.00", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Duty", "Duty", "N", 7, "#####0.00", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Amt.Duty", "Amt.Duty", "N", 10, "#####0.00", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Supp.Inv&Dt.", "Supp.Inv&Dt.", "C", 11, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Name & Add.of Supp.", "Name & Add.of Supp.", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Qty.", "Qty.", "N", 7, "#####0.00", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Duty.", "Duty.", "N", 7, "#####0.00", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Amt.Duty.", "Amt.Duty.", "N", 10, "#####0.00", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Our.Inv&Dt.", "Our.Inv&Dt.", "C", 11, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Name & Add.of Consignee.", "Name & Add.of Consignee.", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("ProductNames", "ProductNames", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Qtys", "Qtys", "N", 7, "#####0.00", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Dutys", "Dutys", "N", 7, "#####0.00", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Amt.Dutys", "Amt.Dutys", "N", 10, "#####0.00", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RptAcLedg.AddColumn("Balance", "Balance", "N", 10, "#####0.00", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

                ' Each bill adds its left-side rows, fills matching right-side rows from the bills
                ' that reference it, then appends a totals row.
                For ijk = 0 To mdt.Rows.Count - 1

                    pBar.PerformStep()
                    Dim mdt2 As New DataTable
                    mysql = ""
                    ' Builds nine SELECTs joined by union all, one per line slot 1 to 9; each slot
                    ' pairs one piece of the bill header with the btrans line whose id ends in
                    ' that slot number.
                    For iij = 0 To 8
                        Select Case iij
                            ' Slot 1 carries voucher number, bill number and account name; slots 2
                            ' to 9 carry the date, the address lines, the excise number and fixed
                            ' text.
                            Case 0 : mLinkFields = "cast(a.`VoucherNo` as char) `VoucherNo`, a.`Bill`, c.AcName Manufacture,"
                            Case 1 : mLinkFields = "'', cast(DATE_FORMAT(a.`BillDate`,'%d-%m-%Y') as char) , c.`AcFlatNo` Address1,"
                            Case 2 : mLinkFields = "'', '', c.`AcStreetRd` Address2,"
                            Case 3 : mLinkFields = "'', '', c.`AcOthers` Address3,"
                            Case 4 : mLinkFields = "'', '', c.Cityname Address3,"
                            Case 5 : mLinkFields = "'', '', concat('ExNo:',c.`AcExiseNO`) `EXNO`,"
                            Case 6 : mLinkFields = "'', '', 'Range I',"
                            Case 7 : mLinkFields = "'', '', 'DIV: II', "
                            Case 8 : mLinkFields = "'', '', 'COMM',"
                        End Select
                        ' SUBSTRING from LENGTH-2 takes the last three characters of b.trnasid, so
                        ' "1234005" gives 5; because of the left join, a slot with no matching
                        ' line still returns its header row with Qty 0.
                        mysql += " select " & mLinkFields & " ifnull(d.`ITEMNAME`,'') Product, " & _
                            "       ifnull(b.qty,0) Qty, b.`RG_AMT` DutyUnit, b.`RG_PAID` DutyAmt, " & (iij + 1).ToString & _
                            " from billmaster a " & _
                            " left join btrans b on a.`TrnasID` = b.`BILLTRANSID` and cast( SUBSTRING(b.trnasid,LENGTH(b.trnasid)-2,LENGTH(b.trnasid)) as SIGNED) = '" & (iij + 1).ToString & "'" & _
                            " left join `accountmaster` c on a.`AcTrnasID` = c.trnasid " & _
                            " left join itemmaster d on d.`TRNASID` = b.`ITEMCODE` " & _
                            " where(a.trnasid = '" + mdt.Rows(ijk)("trnasid").ToString + "') union all "
                    Next

                    ' A bill with more than nine lines gets one extra SELECT for every line whose
                    ' slot is above 9, with blank header columns.
                    If Services.ExecuteQuery("select count(trnasid) from btrans where billtransid = '" + mdt.Rows(ijk)("trnasid").ToString + "'", Conn).Tables(0).Rows(0)(0) > 9 Then
                        mysql += " select '', '', '',ifnull(d.`ITEMNAME`,'') Product, " & _
                            "       ifnull(b.qty,0) Qty, b.`RG_AMT` DutyUnit, b.`RG_PAID` DutyAmt, " & _
                            "cast( SUBSTRING(b.trnasid,LENGTH(b.trnasid)-2,LENGTH(b.trnasid)) as SIGNED)  from billmaster a " & _
                            " left join btrans b on a.`TrnasID` = b.`BILLTRANSID` and cast( SUBSTRING(b.trnasid,LENGTH(b.trnasid)-2,LENGTH(b.trnasid)) as SIGNED) > 9 " & _
                            " left join `accountmaster` c on a.`AcTrnasID` = c.trnasid " & _
                            " left join itemmaster d on d.`TRNASID` = b.`ITEMCODE` " & _
                            " where(a.trnasid = '" + mdt.Rows(ijk)("trnasid").ToString + "')"
                    Else
                        ' Otherwise the trailing " union all " is removed; it is exactly 11
                        ' characters long.
                        mysql = mysql.Substring(0, mysql.Length - 11)
                    End If
                    ' Column 8 is the slot number, so the header text and item lines come out in
                    ' slot order.
                    mysql += " order by 8"
                    Using mAdapter As New MySqlDataAdapter(mysql, Conn)
                        mAdapter.Fill(mdt2)
                    End Using


                    ' Index 0 holds quantity and index 1 holds duty amount for this bill's left
                    ' side, starting at zero for each bill.
                    grndsubtot = New Decimal(1) {}
                    If mdt2.Rows.Count > 0 Then
                        For ik = 0 To mdt2.Rows.Count - 1
                            If ik = 0 Then
                                ' Remembers the bill's first report row so the right-hand block
                                ' can later be written alongside it.
                                nRowstart = RptAcLedg.nRowIndex
                            End If

                            RptAcLedg.InsertRow()
                            RptAcLedg.Fields("Sr", mdt2.Rows(ik).Item("VoucherNo"), False, 0, "Sub.Tot.")
                            RptAcLedg.Fields("Mfg.Inv&Dt.", mdt2.Rows(ik).Item("Bill"), False, 0, "Sub.Tot.")
                            RptAcLedg.Fields("Name & Add.of Mfg.", mdt2.Rows(ik).Item("Manufacture"), False, 0, "Sub.Tot.")
                            RptAcLedg.Fields("ProductName", mdt2.Rows(ik).Item("Product"), False, 0, "Sub.Tot.")
                            ' Header-only slots have Qty 0 from ifnull, so their quantity cell is
                            ' left blank.
                            If mdt2.Rows(ik).Item("Qty") <> 0 Then
                                RptAcLedg.Fields("Qty", mdt2.Rows(ik).Item("Qty"), False, 0, "Sub.Tot.")
                            End If
                            RptAcLedg.Fields("Duty", mdt2.Rows(ik).Item("DutyUnit"), False, 0, "Sub.Tot.")
                            RptAcLedg.Fields("Amt.Duty", mdt2.Rows(ik).Item("DutyAmt"), False, 0, "Sub.Tot.")
                            If mdt2.Rows(ik).Item("Qty") IsNot System.DBNull.Value Then
                                grndsubtot(0) += mdt2.Rows(ik).Item("Qty")
                            End If
                            ' DutyAmt has no ifnull and is DBNull on header-only slots, so it is
                            ' added only when present.
                            If mdt2.Rows(ik).Item("DutyAmt") IsNot System.DBNull.Value Then
                                grndsubtot(1) += mdt2.Rows(ik).Item("DutyAmt")
                            End If
                        Next

                        'start Get child

                        Dim grndsubtot2 As Decimal() = New Decimal(2) {}


                        ' Finds the other bills that have btrans lines whose PUR_BILL_ID is this
                        ' bill and whose uid contains this bill's id followed by a dot, in voucher
                        ' order.
                        Dim mdt3 As New DataTable
                        mysql = " select distinct a.`TrnasID`,a.`VoucherNo` from billmaster a " & _
                        " left join btrans b on a.`TrnasID` = b.`BILLTRANSID` " & _
                        " where b.`PUR_BILL_ID` = '" + mdt.Rows(ijk)("trnasid").ToString + "' and b.uid like '%" + mdt.Rows(ijk)("trnasid").ToString + ".%' " & _
                        " order by a.`VoucherNo`"
                        Using mAdapter As New MySqlDataAdapter(mysql, Conn)
                            mAdapter.Fill(mdt3)
                        End Using

                        If mdt3.Rows.Count > 0 Then
                            ' Moves the write cursor back to the bill's first row so the
                            ' right-hand columns fill rows that already exist.
                            RptAcLedg.nRowIndex = nRowstart

                            For lm = 0 To mdt3.Rows.Count - 1
                                Dim mdt4 As New DataTable
                                mysql = ""
                                ' Same nine-slot union as above, but the join also keeps only
                                ' lines that point back to the current bill.
                                For iij2 = 0 To 8
                                    Select Case iij2
                                        Case 0 : mLinkFields = "cast(a.`VoucherNo` as char) `VoucherNo`, a.`Bill`, c.AcName Manufacture,"
                                        Case 1 : mLinkFields = "'', cast(DATE_FORMAT(a.`BillDate`,'%d-%m-%Y') as char) , c.`AcFlatNo` Address1,"
                                        Case 2 : mLinkFields = "'', '', c.`AcStreetRd` Address2,"
                                        Case 3 : mLinkFields = "'', '', c.`AcOthers` Address3,"
                                        Case 4 : mLinkFields = "'', '', c.Cityname Address3,"
                                        Case 5 : mLinkFields = "'', '', concat('ExNo:',c.`AcExiseNO`) `EXNO`,"
                                        Case 6 : mLinkFields = "'', '', 'Range I',"
                                        Case 7 : mLinkFields = "'', '', 'DIV: II', "
                                        Case 8 : mLinkFields = "'', '', 'COMM',"
                                    End Select
                                    mysql += " select " & mLinkFields & " ifnull(d.`ITEMNAME`,'') Product, " & _
                                        "       ifnull(b.qty,0) Qty, b.`RG_AMT` DutyUnit, b.`RG_PAID` DutyAmt, " & (iij2 + 1).ToString & _
                                        " from billmaster a " & _
                                        " left join btrans b on a.`TrnasID` = b.`BILLTRANSID` and cast( SUBSTRING(b.trnasid,LENGTH(b.trnasid)-2,LENGTH(b.trnasid)) as SIGNED) = '" & (iij2 + 1).ToString & "'" & _
                                        " and b.`PUR_BILL_ID` = '" + mdt.Rows(ijk)("trnasid").ToString + "' and b.uid like '%" + mdt.Rows(ijk)("trnasid").ToString + ".%' " & _
                                        " left join `accountmaster` c on a.`AcTrnasID` = c.trnasid " & _
                                        " left join itemmaster d on d.`TRNASID` = b.`ITEMCODE` " & _
                                        " where(a.trnasid = '" + mdt3.Rows(lm)("trnasid").ToString + "') union all "
                                Next
                                ' The threshold counts all btrans lines of the referencing bill,
                                ' not only the lines that point back to the current bill.
                                If Services.ExecuteQuery("select count(trnasid) from btrans where billtransid = '" + mdt3.Rows(lm)("trnasid").ToString + "'", Conn).Tables(0).Rows(0)(0) > 9 Then
                                    mysql += " select '', '', '',ifnull(d.`ITEMNAME`,'') Product, " & _
                                        "       ifnull(b.qty,0) Qty, b.`RG_AMT` DutyUnit, b.`RG_PAID` DutyAmt, " & _
                                        "cast( SUBSTRING(b.trnasid,LENGTH(b.trnasid)-2,LENGTH(b.trnasid)) as SIGNED)  from billmaster a " & _
                                        " left join btrans b on a.`TrnasID` = b.`BILLTRANSID` and cast( SUBSTRING(b.trnasid,LENGTH(b.trnasid)-2,LENGTH(b.trnasid)) as SIGNED) > 9 " & _
                                        " and b.`PUR_BILL_ID` = '" + mdt.Rows(ijk)("trnasid").ToString + "' and b.uid like '%" + mdt.Rows(ijk)("trnasid").ToString + ".%' " & _
                                        " left join `accountmaster` c on a.`AcTrnasID` = c.trnasid " & _
                                        " left join itemmaster d on d.`TRNASID` = b.`ITEMCODE` " & _
                                        " where(a.trnasid = '" + mdt3.Rows(lm)("trnasid").ToString + "')"
                                Else
                                    ' Drops the trailing 11-character " union all " when no extra
                                    ' SELECT was added.
                                    mysql = mysql.Substring(0, mysql.Length - 11)
                                End If
                                mysql += " order by 8"
                                Using mAdapter As New MySqlDataAdapter(mysql, Conn)
                                    mAdapter.Fill(mdt4)
                                End Using

                                If mdt4.Rows.Count > 0 Then

                                    For ik2 = 0 To mdt4.Rows.Count - 1
                                        ' While rows exist below the cursor, it moves down into
                                        ' them; after that, new rows are inserted. With 12 rows
                                        ' and the cursor at 5, it moves to 6.
                                        If RptAcLedg.nRowIndex < RptAcLedg.oGrid.DataRows.Count - 1 Then
                                            ' nRowstart2 is 0 only before the first right-hand
                                            ' line of the whole run, so that line is written on
                                            ' the starting row; after that, every reuse moves the
                                            ' cursor down one row first.
                                            If nRowstart2 <> 0 Then
                                                RptAcLedg.nRowIndex += 1
                                            End If
                                            nRowstart2 = 1
                                        Else
                                            RptAcLedg.InsertRow()
                                        End If

                                        RptAcLedg.Fields("Our.Inv&Dt.", mdt4.Rows(ik2).Item("Bill"), False, 0, "Sub.Tot.")
                                        RptAcLedg.Fields("Name & Add.of Consignee.", mdt4.Rows(ik2).Item("Manufacture"), False, 0, "Sub.Tot.")
                                        RptAcLedg.Fields("ProductNames", mdt4.Rows(ik2).Item("Product"), False, 0, "Sub.Tot.")
                                        ' As on the left side, a zero quantity leaves the cell
                                        ' blank.
                                        If mdt4.Rows(ik2).Item("Qty") <> 0 Then
                                            RptAcLedg.Fields("Qtys", mdt4.Rows(ik2).Item("Qty"), False, 0, "Sub.Tot.")
                                        End If
                                        RptAcLedg.Fields("Dutys", mdt4.Rows(ik2).Item("DutyUnit"), False, 0, "Sub.Tot.")
                                        RptAcLedg.Fields("Amt.Dutys", mdt4.Rows(ik2).Item("DutyAmt"), False, 0, "Sub.Tot.")
                                        ' Right-side totals add up across all referencing bills of
                                        ' the current bill.
                                        If mdt4.Rows(ik2).Item("Qty") IsNot System.DBNull.Value Then
                                            grndsubtot2(0) += mdt4.Rows(ik2).Item("Qty")
                                        End If
                                        If mdt4.Rows(ik2).Item("DutyAmt") IsNot System.DBNull.Value Then
                                            grndsubtot2(1) += mdt4.Rows(ik2).Item("DutyAmt")
                                        End If
                                    Next
                                End If
                            Next
                        End If
                        'End Get Child

                        RptAcLedg.InsertRow()
                        ' Totals go on a newly inserted row after the last row written; Balance is
                        ' left quantity minus right quantity, e.g. 100 - 60 gives 40.
                        RptAcLedg.Fields("Name & Add.of Mfg.", "Voucher Totals", True, 0, "")
                        RptAcLedg.Fields("Qty", grndsubtot(0), True, 0, "")
                        RptAcLedg.Fields("Amt.Duty", grndsubtot(1), True, 0, "")
                        RptAcLedg.Fields("Qtys", grndsubtot2(0), True, 0, "")
                        RptAcLedg.Fields("Amt.Dutys", grndsubtot2(1), True, 0, "")
                        RptAcLedg.Fields("Balance", grndsubtot(0) - grndsubtot2(0), True, 0, "")
                    End If
                Next
                ' The second caption repeats the chosen From and To dates in dd-MM-yyyy form.
                RptAcLedg.cRptCaption = "RG 23 D FORMAT REGISTER"
                RptAcLedg.cRptCaption2 = "RG 23 D FORMAT REGISTER, For " & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & " and " & CDate(txtToDate.Text).ToString("dd-MM-yyyy")

                ' The report opens under the same MDI parent as this form.
                RptAcLedg.ShowReport(Me.MdiParent, 0, True, False)
                pBar.ResetText()
            Else
                ' Shown when no bill matches the dates and filters; no report is created.
                MessageBox.Show("No record are found.", "GARRETRA Message")
            End If
            mdt = Nothing


        Catch ex As Exception
            MessageBox.Show(ex.Message, "LoadReport")
        Finally
            ' Runs even after a failure, so the bill DataSet is always cleared and disposed.
            mDs.Clear()
            mDs.Dispose()
        End Try
    End Sub
End Class
