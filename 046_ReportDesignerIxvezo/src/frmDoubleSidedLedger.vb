' Builds a two-column ledger report in which each selected account's debit entries run down the
' left half and its credit entries run down the right half. Each account gets an opening-balance
' row, side totals and a balancing carried-down figure. LoadMe checks the user's privilege, then
' sets the default dates, the company filter and the letter header and footer. The Account,
' Schedule and Company buttons fill strAccount, strSchedule and strComp through the shared
' GridList1 picker. btnOk requires an account selection and calls LoadReport, which runs two MySQL
' queries on the one connection opened in the constructor, lays the rows out in an SlReport grid
' and shows it.
Imports System.ComponentModel
Imports GARRETRA.Users
Imports Microsoft.Office.Interop
Imports MySql.Data.MySqlClient

''' <summary>
''' The form is created with a database name and stays hidden until LoadMe is called; LoadMe decides
''' whether it is shown at all.
''' </summary>
Public Class frmDoubleSidedLedger
    ''' <summary>
    ''' Created in the constructor from the database name. It supplies the connection string, the
    ''' company's decimal count and ad hoc queries such as the company-name lookup in LoadMe.
    ''' </summary>
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and shared by the privilege check, every query and SlReport.
    ''' The MySqlDataAdapter calls here use it without opening or closing it, so it must stay open
    ''' while the form is in use.
    ''' </summary>
    Dim conn As MySqlConnection
    ''' <summary>
    ''' Format for the decimal part of amounts. It is "0.00" until LoadMe replaces it with "0."
    ''' followed by one zero per company decimal place. LoadReport appends it to "#########" for the
    ''' Debit and Credit columns and uses its length minus 2 as the rounding digits.
    ''' </summary>
    Dim coDecimalFormat As String
    ''' <summary>
    ''' Database name from the constructor; handed on to SlReport and to the letter editor.
    ''' </summary>
    Dim dtname As String
    ''' <summary>
    ''' Global date string from LoadMe; only its leading year is read, for the default from-date.
    ''' </summary>
    Dim _GolbalDate As String = ""
    ''' <summary>
    ''' Company id from LoadMe. It is passed to SlReport and pasted into both report queries as the
    ''' id of the companymaster row aliased b.
    ''' </summary>
    Dim iCompanyid As Integer
    Dim dTable As New DataTable
    Dim dTable2 As New DataTable
    ''' <summary>
    ''' Set by LoadMe to the calling company's id and passed to GridList1.LoadCursor by
    ''' btnCompany_Click.
    ''' </summary>
    Dim nCompid As Integer = 0
    ''' <summary>
    ''' Company filter written as a parenthesised id list and pasted after "in" in both queries.
    ''' LoadMe seeds it with the calling company, so by default only that company's entries are
    ''' read. An empty string drops the filter and reads every company.
    ''' </summary>
    Dim strComp As String = ""
    ''' <summary>
    ''' Account filter in the same parenthesised form, set from the picker. btnOk refuses to build
    ''' the report while it is empty.
    ''' </summary>
    Dim strAccount As String = ""
    ''' <summary>
    ''' Schedule filter on a.actypegrpid in the same form; an empty string means no schedule filter.
    ''' </summary>
    Dim strSchedule As String = ""
    ''' <summary>
    ''' Letter header and footer: one row with LetterHeader and LetterFooter, or no rows when
    ''' reportsetting has no entry for this report. The same object is handed to frmLetterFormat,
    ''' and LoadReport copies its row 0 into the report.
    ''' </summary>
    Public dtLetter As New DataTable

    ''' <summary>
    ''' Opens the connection at once, before LoadMe runs, so the privilege check in LoadMe can use
    ''' it. If Open throws, the exception leaves the constructor and no form is returned.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dtname = databaseName
        ' Default two-place format, kept if LoadMe never reaches the line that reads the company's
        ' decimal count.
        coDecimalFormat = "0.00"

        ' Fetch is built for the same database, and its connection string is what conn opens
        ' below.
        Services = New RaldaDor.Services.Fetch(databaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()

    End Sub
    ''' <summary>
    ''' Must be called after construction for the form to appear. The order is: privilege check,
    ''' then the company format, dates, company filter and letter text, then Show. Any exception
    ''' inside the Try is swallowed. Whether the form is still shown depends only on whether the
    ''' privilege check had passed before the failure.
    ''' </summary>
    Public Shadows Sub LoadMe(ByVal parent As System.Windows.Forms.Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal golbalUser As Integer)
        Dim str As String = ""
        Dim dTtable As New DataTable
        Dim bPrivilegeGranted As Boolean = False
        Try
            ' Privileges is disposed at the end of the Using block, including on the early Return.
            Using prv As New Privileges
                ' On refusal the connection is closed and the method returns before Show, so the
                ' form is never displayed. The Finally still disposes dTtable.
                If Not prv.GetStandardPrivilege(golbalUser, Privileges.StdPrivilegesTypeEnum.BankBook, conn) Then
                    MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    conn.Close()
                    Return
                End If
            End Using
            ' Set only after the check passes. The test after the Try reads it to tell an
            ' exception before the grant from a completed setup.
            bPrivilegeGranted = True
            iCompanyid = pCompanyid
            Me.MdiParent = parent
            Me.Text = "Report Parameters"
            _GolbalDate = GolbalDate
            ' Builds one zero per decimal place: for 3 places Space(3) gives three spaces, Replace
            ' turns them into "000", and the format becomes "0.000". With 0 places it becomes
            ' "0.", and later rounding then uses 0 digits (length 2 minus 2).
            coDecimalFormat = "0." + Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, conn)), " ", "0")

            ' The from-date is the "01-04-" prefix plus the first four characters of _GolbalDate,
            ' parsed with the current culture and redisplayed as dd-MM-yyyy. A GolbalDate shorter
            ' than four characters throws here, and the rest of the setup is skipped, but the form
            ' is still shown.
            txtFromDate.Text = Date.Parse("01-04-" + _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            ' The to-date defaults to today. LoadReport reads both boxes back with CDate, so their
            ' text must stay parseable in the current culture.
            txtToDate.Text = Now.Date.Date.ToString("dd-MM-yyyy")
            ' Reads the first column of the first row. If no CompanyMaster row matches, Rows(0)
            ' throws, the filter and letter setup below are skipped, and the form is still shown.
            lblCompany.Text = Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & pCompanyid).Tables(0).Rows(0)(0)
            ' Seeds the company filter in the form the queries expect. For id 5 this gives " ( 5
            ' )", which the pickers trim with Substring(2, Length - 4) to " 5".
            strComp = " ( " + CStr(pCompanyid) + " )"
            ' dtLetter is rebuilt from scratch so that repeated LoadMe calls do not add duplicate
            ' columns or rows.
            dtLetter.Columns.Clear()
            dtLetter.Columns.Add("LetterHeader", Type.GetType("System.String"))
            dtLetter.Columns.Add("LetterFooter", Type.GetType("System.String"))
            nCompid = pCompanyid
            dtLetter.Rows.Clear()

            ' Letter text is keyed by the report caption, which must match the cRptCaption that
            ' LoadReport sets.
            str = "select * from reportsetting where rptcaption = '" & "Double Sided Ledger" & "'"
            Using dA As New MySqlDataAdapter(str, conn)
                dA.Fill(dTtable)
            End Using
            ' When no setting row exists, dtLetter stays empty and LoadReport falls back to an
            ' empty header and footer.
            If dTtable.Rows.Count > 0 Then
                dtLetter.Rows.Add()
                ' DBNull is replaced with an empty string so the later copy into the report's
                ' letter table always holds text.
                dtLetter.Rows(0)(0) = IIf(dTtable.Rows(0)("LetterHeader") Is DBNull.Value, "", dTtable.Rows(0)("LetterHeader"))
                dtLetter.Rows(0)(1) = IIf(dTtable.Rows(0)("LetterFooter") Is DBNull.Value, "", dTtable.Rows(0)("LetterFooter"))
            End If
        Catch ex As Exception

        Finally
            dTtable.Dispose()
        End Try
        ' Reached when an exception occurred before the privilege check completed; the connection
        ' is closed and the form is not shown.
        If Not bPrivilegeGranted Then
            conn.Close()
            Return
        End If
        ' Reached after a granted privilege, even if a later setup step failed.
        Me.Show()
    End Sub

    ''' <summary>
    ''' Closes the picker overlay and restores the OK and Cancel buttons that GridListValid hid. The
    ''' Escape and F9 keys also reach it.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        ' Clears the search text so the next opening of the picker starts with an empty search
        ' box.
        GridList1.txt_search.Text = ""
        btnBack.Visible = False
        btnOk.Visible = True
        btnCancel.Visible = True
    End Sub

    ''' <summary>
    ''' Shows GridList1 over Panel1 and switches the buttons into picker mode. The Tag is the
    ''' clicked button's text, and GridList1_Validating dispatches only on "Account", "Schedule" or
    ''' "Company", so the three buttons' captions must keep those exact texts.
    ''' </summary>
    Private Sub GridListValid(sender As Object)
        GridList1.Visible = True
        GridList1.Tag = (CType(sender, Button).Text)
        ' Places the list 2 pixels up and left of Panel1 and slightly smaller than it, so the list
        ' covers the panel's contents.
        GridList1.Top = Panel1.Top - 2

        GridList1.Left = Panel1.Left - 2
        GridList1.Width = Panel1.Width - 2
        GridList1.Height = Panel1.Height - 5

        btnBack.Visible = True
        btnOk.Visible = False
        btnCancel.Visible = False

        ' BringToFront lifts the list above Panel1's controls, and focus moves to its search box
        ' so the user can type at once.
        GridList1.BringToFront()
        GridList1.txt_search.Focus()
    End Sub

    ''' <summary>
    ''' Fires when focus leaves the picker while it is shown. The chosen keys become the filter
    ''' string for the field named in Tag. That field's click handler then runs again to refresh its
    ''' label, and it re-shows the picker through GridListValid.
    ''' </summary>
    Private Sub GridList1_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridList1.Validating
        If GridList1.Visible Then
            If GridList1.Tag = "Account" Then
                ' GetValue returns the chosen keys. ArrayToStrList turns them into the list that
                ' LoadReport pastes after "in" and that the click handlers trim with Substring.
                strAccount = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnAccount_Click(btnAccount, Nothing)
            ElseIf GridList1.Tag = "Schedule" Then
                strSchedule = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnSchedule_Click(btnSchedule, Nothing)
            ElseIf GridList1.Tag = "Company" Then
                strComp = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnCompany_Click(btnCompany, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the report only when at least one account is chosen; the schedule and company filters
    ''' are optional.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim str As String = ""

        Try

            ' strAccount stays empty until the account picker has been validated with a selection.
            If strAccount <> "" Then
                LoadReport()
            Else
                MessageBox.Show("You have to select a particular Account", "GARRETRA Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            ' LoadReport catches errors inside its own Try. Failures before that Try, such as in
            ' the SlReport constructor or the filter trimming, arrive here.
            MessageBox.Show("Message : " + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Reads the debit side and the credit side into two tables, then writes each account's rows
    ''' into the SlReport grid side by side. The side with more rows is appended row by row, and the
    ''' other side is then written into the same rows by index. Each account ends with a totals row
    ''' and a balance row whose figure sits on the smaller side, so both halves total the same.
    ''' Columns are then hidden, the letter text is attached and the report is shown.
    ''' </summary>
    Private Sub LoadReport()
        Dim str As String = ""
        Dim ds As New DataSet
        Dim dTable As New DataTable
        Dim dTable1 As New DataTable
        Dim dtOpening As New DataTable
        Dim dTotDr As Decimal = 0
        Dim dTotCr As Decimal = 0
        Dim dTotBal As Decimal = 0
        Dim sAccount As String = ""
        Dim s1Account As String = ""
        Dim sBalance As String = ""
        ' SlReport receives the shared open connection and the company id. Its grid collects every
        ' account's rows within this one call.
        Dim RpSlRpt As New SlReport(dtname, iCompanyid, conn)
        Dim jaccount As String = ""
        Dim jSchedule As String = ""
        Dim jCompany As String = ""
        Dim jRefacc As String = ""
        Dim dTotDrs As Decimal = 0
        Dim dTotCrs As Decimal = 0
        Dim dtSelect As New DataTable
        Dim jsRow As Integer = 0
        Dim dSubTotalDr As Decimal = 0
        Dim dSubTotalCr As Decimal = 0
        Dim dTotAmt As Decimal = 0
        Dim dClosingAmt As Decimal = 0
        Dim dSubTotalAmt As Decimal = 0
        Dim bDebit As Boolean = True
        Dim dBrought As Decimal = 0
        Dim dCarryForwd As Decimal = 0
        Dim dbalBKCF As Decimal = 0
        Dim dbalBBCF As Decimal = 0
        Dim dmsg As DialogResult = Windows.Forms.DialogResult.Yes
        If strAccount <> "" Then
            jaccount = strAccount.Substring(2, strAccount.Length - 4)
        End If
        If strSchedule <> "" Then
            jSchedule = strSchedule.Substring(2, strSchedule.Length - 4)
        End If
        If jCompany <> "" Then
            jCompany = strComp.Substring(2, strComp.Length - 4)
        End If
        Try
            ' The answer is kept in dmsg and checked when the longer side is written, where a Yes
            ' adds a narration row after each entry that has remarks.
            dmsg = MessageBox.Show("Do you want to Print Remarks?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            ' Debit-side query. The first SELECT makes one "Opening" row per account and year
            ' group from all entries before the from-date, putting the net in DrAmount when debits
            ' exceed credits. For example, 500 debit and 200 credit before the period give
            ' DrAmount 300 and CrAmount 0, so the row stays here and is dropped from the credit
            ' query. The second SELECT lists each in-period entry with a non-zero debit, labelled
            ' "To," plus the other account's name.
            str = "SELECT 'Opening' AS RefAcName,'' CoName,'' CoShtName, " & _
       "       CONCAT(a.AcName,' [',a.AcFlatno,' ',a.AcStreetrd,' ',ifnull(a.CityName,''),']')  as Account,a.AcFlatno Address1, a.AcStreetrd Address2, a.AcOthers Address3, ifnull(a.CityName,'') CityName, " & _
       " a.`AcPAN`, 0 AS ComID, companymaster.CoAYear AS CoAcYear,'' AS GrpAcName,'' AS BrokerName, " & _
       "      0 TrnasID,0 VoucherNo,'' Bill,'' Tallied,'' PartyStatus,0 RefAcTrnasID, " & _
       "      case when sum(garretra.DrAmount) - sum(garretra.CrAmount) > 0 then sum(garretra.DrAmount) - sum(garretra.CrAmount) else 0 end DrAmount, " & _
       "      case when sum(garretra.DrAmount) - sum(garretra.CrAmount) < 0 then sum(garretra.CrAmount) - sum(garretra.DrAmount) else 0 end CrAmount, " & _
       "      '' MenuType,cast('" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' as Date) AcDate,0 PayDays,'' ChequeNo,'' ChequeDate,0 RecType,0 TotalPcs,0 TotalQty,0 LessQty,'' Remark,0 Slips,'' PostingDate,'' ClearingDate,0 EPTID,garretra.AcYear,garretra.AcTrnasID, " & _
       "       cast(concat('" & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & "', ' to ','" & CDate(txtToDate.Text).ToString("dd-MM-yyyy") & "') as Char) PeriodOf, cast(concat('" & CDbl(CDate(txtFromDate.Text).ToString("yyyy")) + 1 & "', '-','" & CDbl(CDate(txtToDate.Text).ToString("yyyy")) + 1 & "') as char) AsseYear, " & _
       "       b.CoName as Company, b.Destination Signatures, b.CoPerson Person, '' Remarks, ''  Narration " & _
       " FROM garretra " & _
                " left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) " & _
                " left JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) " & _
                "LEFT OUTER JOIN accountmaster GroupAcMatr ON " & _
                " (garretra.RefGCODE = GroupAcMatr.TrnasID) " & _
                "LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID "
            ' The Company, Signatures and Person columns come from the form's company row
            ' (iCompanyid), not from each entry's company.
            str += "LEFT OUTER JOIN accountmaster BrokerAcMastr ON " & _
                " (garretra.bcd = BrokerAcMastr.TrnasID) " & _
                " left JOIN companymaster b ON (" & iCompanyid & " = b.TrnasID) "
            ' Entries with BillId -100 are compared one day earlier, so one dated on the from-date
            ' still counts toward the opening balance. The period listing below excludes such
            ' entries.
            str += "        WHERE CASE WHEN garretra.BillId = -100 then DATE_SUB(garretra.AcDate,INTERVAL 1 DAY) else garretra.AcDate end  < '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "'" & _
                           IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount, "") & _
        IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule, "") & _
        IIf(strComp <> "", " AND garretra.CompanyID in " & strComp, "")
            ' The HAVING expression equals the CrAmount column, so it passes when credits do not
            ' exceed debits. An account whose sums are equal passes here and in the credit query,
            ' giving a zero opening row on both sides. In the entry SELECT, Bill falls back to
            ' ChequeNo when it is empty, which is what the BillNo columns show.
            str += " group by a.AcName,companymaster.CoAYear , garretra.AcYear,garretra.AcTrnasID" & _
                " having case when sum(garretra.DrAmount) - sum(garretra.CrAmount) < 0 then sum(garretra.CrAmount) - sum(garretra.DrAmount) else 0 end = 0 " & _
                " Union All" & _
                " SELECT " & _
                " cast(concat('To,',accountmaster.AcName) as Char)  AS RefAcName, companymaster.CoName,companymaster.CoShtName, " & _
        "CONCAT(a.AcName,' [',a.AcFlatno,' ',a.AcStreetrd,' ',ifnull(a.CityName,''),']')  as Account,a.AcFlatno Address1, a.AcStreetrd Address2, a.AcOthers Address3, ifnull(a.CityName,'') CityName,a.`AcPAN`, " & _
        "companymaster.TrnasID AS ComID,companymaster.CoAYear AS CoAcYear,GroupAcMatr.AcName AS GrpAcName," & _
        "BrokerAcMastr.AcName AS BrokerName,garretra.TrnasID,garretra.VoucherNo," & _
       "case when ifnull(garretra.Bill,'') = '' then ifnull(garretra.ChequeNo,'') else ifnull(garretra.Bill,'') end  Bill,garretra.Tallied,garretra.PartyStatus,garretra.RefAcTrnasID,garretra.DrAmount,garretra.CrAmount,garretra.MenuType,garretra.AcDate,garretra.PayDays,garretra.ChequeNo," & _
       "garretra.ChequeDate,garretra.RecType,garretra.TotalPcs,garretra.TotalQty,garretra.LessQty,garretra.`Remarks`,garretra.Slips,garretra.PostingDate,ifnull(cast( garretra.ClearingDate as char),'') ClearingDate, " & _
        "garretra.EPTID,garretra.AcYear,garretra.AcTrnasID," & _
                "       cast(concat('" & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & "', ' to ','" & CDate(txtToDate.Text).ToString("dd-MM-yyyy") & "') as Char) PeriodOf, cast(concat('" & CDate(txtFromDate.Text).ToString("yyyy") + 1 & "', '-','" & CDate(txtToDate.Text).ToString("yyyy") + 1 & "') as char) AsseYear, b.CoName as Company, b.Destination Signatures, b.CoPerson Person, '' Remarks, ifnull(garretra.`Remarks`,'')  Narration " & _
        " FROM garretra left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) left JOIN companymaster " & _
        "ON (garretra.CompanyID = companymaster.TrnasID) LEFT OUTER JOIN accountmaster GroupAcMatr ON " & _
        "(garretra.RefGCODE = GroupAcMatr.TrnasID) LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID LEFT OUTER JOIN accountmaster BrokerAcMastr ON " & _
        "(garretra.bcd = BrokerAcMastr.TrnasID) " & _
        " left JOIN companymaster b ON (" & iCompanyid & " = b.TrnasID) "
            ' ORDER BY 23, 16 sorts the whole union by its 23rd column, AcDate, then its 16th,
            ' Bill. The opening row carries the from-date as AcDate and an empty Bill, so it sorts
            ' ahead of that day's entries that have a bill or cheque number.
            str += "WHERE Garretra.billid  <> -100 " & _
        " and garretra.DrAmount <> 0 " & _
        IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount, "") & _
        IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule, "") & _
        " AND garretra.AcDate BETWEEN '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtToDate.Text).ToString("yyyy-MM-dd") & "'" & _
        IIf(strComp <> "", " AND garretra.CompanyID in " & strComp, "") & " ORDER BY 23, 16;"
            Using dA As New MySqlDataAdapter(str, conn)
                dA.Fill(dTable)
            End Using
            ' Credit-side query, the mirror of the debit one. Its opening row carries the net in
            ' CrAmount, and its entries are those with a non-zero credit, labelled "By," plus the
            ' other account's name.
            str = "SELECT 'Opening' AS RefAcName,'' CoName,'' CoShtName, " & _
      "       CONCAT(a.AcName,' [',a.AcFlatno,' ',a.AcStreetrd,' ',ifnull(a.CityName,''),']')  as Account,a.AcFlatno Address1, a.AcStreetrd Address2, a.AcOthers Address3, ifnull(a.CityName,'') CityName, " & _
      " a.`AcPAN`, 0 AS ComID, companymaster.CoAYear AS CoAcYear,'' AS GrpAcName,'' AS BrokerName, " & _
      "      0 TrnasID,0 VoucherNo,'' Bill,'' Tallied,'' PartyStatus,0 RefAcTrnasID, " & _
      "      case when sum(garretra.DrAmount) - sum(garretra.CrAmount) > 0 then sum(garretra.DrAmount) - sum(garretra.CrAmount) else 0 end DrAmount, " & _
      "      case when sum(garretra.DrAmount) - sum(garretra.CrAmount) < 0 then sum(garretra.CrAmount) - sum(garretra.DrAmount) else 0 end CrAmount, " & _
      "      '' MenuType,cast('" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' as Date) AcDate,0 PayDays,'' ChequeNo,'' ChequeDate,0 RecType,0 TotalPcs,0 TotalQty,0 LessQty,'' Remark,0 Slips,'' PostingDate, '' ClearingDate,0 EPTID,garretra.AcYear,garretra.AcTrnasID, " & _
      "       cast(concat('" & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & "', ' to ','" & CDate(txtToDate.Text).ToString("dd-MM-yyyy") & "') as Char) PeriodOf, cast(concat('" & CDbl(CDate(txtFromDate.Text).ToString("yyyy")) + 1 & "', '-','" & CDbl(CDate(txtToDate.Text).ToString("yyyy")) + 1 & "') as char) AsseYear, " & _
      "       b.CoName as Company, b.Destination Signatures, b.CoPerson Person, '' Remarks, '' Narration " & _
      " FROM garretra " & _
               " left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) " & _
               " left JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) " & _
               "LEFT OUTER JOIN accountmaster GroupAcMatr ON " & _
               " (garretra.RefGCODE = GroupAcMatr.TrnasID) " & _
               "LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID "
            str += "LEFT OUTER JOIN accountmaster BrokerAcMastr ON " & _
               " (garretra.bcd = BrokerAcMastr.TrnasID)  " & _
               " left JOIN companymaster b ON (" & iCompanyid & " = b.TrnasID) "
            ' Same opening cut-off as the debit side, including the one-day shift for BillId -100,
            ' so both sides split the pre-period entries the same way.
            str += "        WHERE CASE WHEN garretra.BillId = -100 then DATE_SUB(garretra.AcDate,INTERVAL 1 DAY) else garretra.AcDate end  < '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "'" & _
                           IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount, "") & _
       IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule, "") & _
       IIf(strComp <> "", " AND garretra.CompanyID in " & strComp, "")
            ' This HAVING expression equals the DrAmount column, so it keeps groups whose debits
            ' do not exceed credits: the counterpart of the debit query's test.
            str += " group by a.AcName,companymaster.CoAYear , garretra.AcYear,garretra.AcTrnasID" & _
                " having case when sum(garretra.DrAmount) - sum(garretra.CrAmount) > 0 then sum(garretra.DrAmount) - sum(garretra.CrAmount) else 0 end  = 0 " & _
                " Union All" & _
                " SELECT " & _
                " cast(concat('By,',accountmaster.AcName) as Char) AS RefAcName, companymaster.CoName,companymaster.CoShtName, " & _
       "CONCAT(a.AcName,' [',a.AcFlatno,' ',a.AcStreetrd,' ',ifnull(a.CityName,''),']')  as Account,a.AcFlatno Address1, a.AcStreetrd Address2, a.AcOthers Address3, ifnull(a.CityName,'') CityName,a.`AcPAN`, " & _
       "companymaster.TrnasID AS ComID,companymaster.CoAYear AS CoAcYear,GroupAcMatr.AcName AS GrpAcName," & _
       "BrokerAcMastr.AcName AS BrokerName,garretra.TrnasID,garretra.VoucherNo," & _
       "case when ifnull(garretra.Bill,'') = '' then ifnull(garretra.ChequeNo,'') else ifnull(garretra.Bill,'') end  Bill,garretra.Tallied,garretra.PartyStatus,garretra.RefAcTrnasID,garretra.DrAmount,garretra.CrAmount,garretra.MenuType,garretra.AcDate,garretra.PayDays,garretra.ChequeNo," & _
       "garretra.ChequeDate,garretra.RecType,garretra.TotalPcs,garretra.TotalQty,garretra.LessQty,garretra.Remarks,garretra.Slips,garretra.PostingDate,ifnull(cast( garretra.ClearingDate as char),'') ClearingDate, " & _
       "garretra.EPTID,garretra.AcYear,garretra.AcTrnasID," & _
               "cast(concat('" & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & "', ' to ','" & CDate(txtToDate.Text).ToString("dd-MM-yyyy") & "') as Char) PeriodOf, cast(concat('" & CDate(txtFromDate.Text).ToString("yyyy") + 1 & "', '-','" & CDate(txtToDate.Text).ToString("yyyy") + 1 & "') as char) AsseYear, b.CoName as Company, b.Destination Signatures, b.CoPerson Person, '' Remarks, ifnull(garretra.`Remarks`,'')  Narration " & _
       " FROM garretra left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) left JOIN companymaster " & _
       "ON (garretra.CompanyID = companymaster.TrnasID) LEFT OUTER JOIN accountmaster GroupAcMatr ON " & _
       "(garretra.RefGCODE = GroupAcMatr.TrnasID) LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID LEFT OUTER JOIN accountmaster BrokerAcMastr ON " & _
       "(garretra.bcd = BrokerAcMastr.TrnasID) " & _
       " left JOIN companymaster b ON (" & iCompanyid & " = b.TrnasID) "
            ' Sorted the same way, AcDate then Bill, so each side runs in date order within an
            ' account.
            str += "WHERE Garretra.billid  <> -100 " & _
       " and garretra.CrAmount <> 0 " & _
        IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount, "") & _
        IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule, "") & _
        " AND garretra.AcDate BETWEEN '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtToDate.Text).ToString("yyyy-MM-dd") & "'" & _
        IIf(strComp <> "", " AND garretra.CompanyID in " & strComp, "") & " ORDER BY 23,16;"
            Using dA As New MySqlDataAdapter(str, conn)
                dA.Fill(dTable1)
            End Using

            ' Report layout: the left half (Date, BillNo/ChqNo, RefAccount, Debit) holds debit
            ' rows, "|" is the divider, and the right half (Dates, BillNo/ChqNos, RefAccounts,
            ' Credit) holds credit rows. The remaining columns carry per-row account and company
            ' details and are hidden before the report is shown.
            RpSlRpt.AddColumn("Account", "Account", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

            RpSlRpt.AddColumn("Date", "Date", "D", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("BillNo/ChqNo", "BillNo/ChqNo", "C", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("RefAccount", "RefAccount", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            ' Amounts use "#########" plus the company decimal format, for example "#########0.00"
            ' for two places; Credit below uses the same format.
            RpSlRpt.AddColumn("Debit", "Debit", "N", 12, "#########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("|", "|", "C", 2, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("Dates", "Dates", "D", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("BillNo/ChqNos", "BillNo/ChqNos", "C", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("RefAccounts", "RefAccounts", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("Credit", "Credit", "N", 12, "#########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("Address1", "Address1", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("Address2", "Address2", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("Address3", "Address3", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("AcPAN", "AcPAN", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("PeriodOf", "PeriodOf", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("AsseYear", "AsseYear", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("Company", "Company", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

            RpSlRpt.AddColumn("Person", "Person", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("Signatures", "Signatures", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            RpSlRpt.AddColumn("CityName", "CityName", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

            pBar.Visible = True
            ' True when the debit side is the longer one for the current account; it decides which
            ' half of the grid each table writes into.
            Dim bdBtcd As Boolean = True
            Dim dtBk As New DataTable
            Dim dtC1 As New DataTable
            ' When both queries return no rows, no report is built and a message is shown instead.
            If dTable.Rows.Count + dTable1.Rows.Count > 0 Then
            ' The two sides pair their rows by place, so each account is written on its own: its
            ' rows side by side, its totals and its balance carried down.
            Dim dtDrAll As DataTable = dTable
            ' The full tables are kept here because dTable and dTable1 are reused below to hold
            ' one account's rows.
            Dim dtCrAll As DataTable = dTable1
            ' The account list is built once, through ToList, before dTable is reassigned. Rows
            ' whose Account value is NULL, which MySQL CONCAT returns when any part is NULL, read
            ' as an empty string here and are grouped together. Accounts are written in the text
            ' order of their Account value.
            For Each acc As String In dtDrAll.Rows.Cast(Of DataRow).Concat(dtCrAll.Rows.Cast(Of DataRow)).Select(Function(r) r("Account").ToString).Distinct().OrderBy(Function(a) a).ToList()
            ' Clone copies the columns only; ImportRow then copies in this account's rows, keeping
            ' their query order of date then bill.
            dTable = dtDrAll.Clone()
            dTable1 = dtCrAll.Clone()
            For Each r As DataRow In dtDrAll.Rows.Cast(Of DataRow).Where(Function(x) x("Account").ToString = acc)
                dTable.ImportRow(r)
            Next
            For Each r As DataRow In dtCrAll.Rows.Cast(Of DataRow).Where(Function(x) x("Account").ToString = acc)
                dTable1.ImportRow(r)
            Next
            ' The side with more rows is written first with InsertRow, and on a tie the debit side
            ' goes first. For example, 5 debit rows and 3 credit rows make dtBk the debit table,
            ' dtC1 the credit table and bdBtcd True.
            If dTable.Rows.Count >= dTable1.Rows.Count Then
                dtBk = dTable
                dtC1 = dTable1
                bdBtcd = True
            Else
                dtBk = dTable1
                dtC1 = dTable
                bdBtcd = False
            End If
            ' The grid row count before this account is written; the shorter side starts its row
            ' index from here.
            Dim nFirstRow As Integer = RpSlRpt.oGrid.DataRows.Count
                With dtBk
                    If .Rows.Count > 0 Then
                        ' The progress bar is reset for each side of each account and advances one
                        ' step per row.
                        pBar.Minimum = 1
                        pBar.Maximum = .Rows.Count
                        pBar.Value = 1
                        pBar.Step = 1
                    End If
                    If .Rows.Count > 0 Then
                        For v = 0 To .Rows.Count - 1
                            ' On the first row of each account, sAccount still holds the previous
                            ' account's name, so the heading is written and all running totals are
                            ' reset here. The shorter pass meets the same name and keeps these
                            ' totals.
                            If sAccount <> IIf(.Rows(v)("Account") Is DBNull.Value, "", .Rows(v)("Account")) Then
                                sAccount = IIf(.Rows(v)("Account") Is DBNull.Value, "", .Rows(v)("Account"))
                                RpSlRpt.AutoWord("Account : " & sAccount, "Autoword", 1)
                                dSubTotalDr = 0
                                dSubTotalCr = 0
                                dTotAmt = 0
                                dClosingAmt = 0
                                dTotCr = 0
                                dTotDr = 0
                                dTotBal = 0
                            End If
                            ' If the shorter side's row at the same position is an opening row, a
                            ' row holding only the hidden details is inserted first. The shorter
                            ' pass then writes its opening onto that row, and the longer side's
                            ' first entry sits on the row after it. For example, with debit longer
                            ' and no debit opening, the credit opening shares the extra row and
                            ' debit row 0 takes the next one.
                            If dtC1.Rows.Count - 1 >= v Then
                                If dtC1.Rows(v)("RefAcName") = "Opening" Then
                                    RpSlRpt.InsertRow()
                                    RpSlRpt.Fields("Account", .Rows(v)("Account"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address1", .Rows(v)("Address1"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address2", .Rows(v)("Address2"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address3", .Rows(v)("Address3"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("AcPAN", .Rows(v)("AcPAN"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("PeriodOf", .Rows(v)("PeriodOf"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("AsseYear", .Rows(v)("AsseYear"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Company", .Rows(v)("Company"), False, 0, "Sub.Tot.")

                                    RpSlRpt.Fields("Person", .Rows(v)("Person"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Signatures", .Rows(v)("Signatures"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("CityName", .Rows(v)("CityName"), False, 0, "Sub.Tot.")
                                End If
                            End If
                            ' Each longer-side row gets its own grid row. The hidden detail
                            ' columns are filled on every row, so each row carries its account,
                            ' address and company text.
                            RpSlRpt.InsertRow()
                            RpSlRpt.Fields("|", "|", False, 0, "Sub.Tot.")
                            pBar.PerformStep()
                            RpSlRpt.Fields("Account", .Rows(v)("Account"), False, 0, "Sub.Tot.")
                            RpSlRpt.Fields("Address1", .Rows(v)("Address1"), False, 0, "Sub.Tot.")
                            RpSlRpt.Fields("Address2", .Rows(v)("Address2"), False, 0, "Sub.Tot.")
                            RpSlRpt.Fields("Address3", .Rows(v)("Address3"), False, 0, "Sub.Tot.")
                            RpSlRpt.Fields("AcPAN", .Rows(v)("AcPAN"), False, 0, "Sub.Tot.")
                            RpSlRpt.Fields("PeriodOf", .Rows(v)("PeriodOf"), False, 0, "Sub.Tot.")
                            RpSlRpt.Fields("AsseYear", .Rows(v)("AsseYear"), False, 0, "Sub.Tot.")
                            RpSlRpt.Fields("Company", .Rows(v)("Company"), False, 0, "Sub.Tot.")

                            RpSlRpt.Fields("Person", .Rows(v)("Person"), False, 0, "Sub.Tot.")
                            RpSlRpt.Fields("Signatures", .Rows(v)("Signatures"), False, 0, "Sub.Tot.")
                            RpSlRpt.Fields("CityName", .Rows(v)("CityName"), False, 0, "Sub.Tot.")
                            ' The IIf picks the half of the grid: debit rows go to Date,
                            ' BillNo/ChqNo and RefAccount, and credit rows go to the plural-named
                            ' right-hand columns.
                            RpSlRpt.Fields(IIf(bdBtcd, "Date", "Dates"), .Rows(v)("AcDate"), False, 0, "Sub.Tot.")
                            RpSlRpt.Fields(IIf(bdBtcd, "BillNo/ChqNo", "BillNo/ChqNos"), .Rows(v)("Bill"), False, 0, "Sub.Tot.")
                            RpSlRpt.Fields(IIf(bdBtcd, "RefAccount", "RefAccounts"), .Rows(v)("RefAcName"), False, 0, "Sub.Tot.")
                            ' Only the side's own amount column is written. dSubTotalDr or
                            ' dSubTotalCr collects the side total used by the totals and balance
                            ' rows.
                            If bdBtcd Then
                                RpSlRpt.Fields("Debit", CDec(.Rows(v)("DrAmount")), False, 0, "Sub.Tot.")
                                dSubTotalDr += .Rows(v)("DrAmount")
                                dTotDr += .Rows(v)("DrAmount")
                                dTotBal += .Rows(v)("DrAmount")
                            Else
                                RpSlRpt.Fields("Credit", CDec(.Rows(v)("CrAmount")), False, 0, "Sub.Tot.")
                                dSubTotalCr += .Rows(v)("CrAmount")
                                dTotCr += .Rows(v)("CrAmount")
                                dClosingAmt += .Rows(v)("CrAmount")
                            End If
                            If v <> .Rows.Count - 1 AndAlso sAccount <> IIf(.Rows(v + 1)("Account") Is DBNull.Value, "", .Rows(v + 1)("Account")) Then
                                RpSlRpt.InsertRow()
                                RpSlRpt.Fields("Account", sAccount, False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Address1", .Rows(v)("Address1"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Address2", .Rows(v)("Address2"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Address3", .Rows(v)("Address3"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("AcPAN", .Rows(v)("AcPAN"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("PeriodOf", .Rows(v)("PeriodOf"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("AsseYear", .Rows(v)("AsseYear"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Company", .Rows(v)("Company"), False, 0, "Sub.Tot.")

                                RpSlRpt.Fields("Person", .Rows(v)("Person"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Signatures", .Rows(v)("Signatures"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("CityName", .Rows(v)("CityName"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Address1", .Rows(v)("Address1"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Address2", .Rows(v)("Address2"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Address3", .Rows(v)("Address3"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("AcPAN", .Rows(v)("AcPAN"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("PeriodOf", .Rows(v)("PeriodOf"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("AsseYear", .Rows(v)("AsseYear"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Company", .Rows(v)("Company"), False, 0, "Sub.Tot.")

                                RpSlRpt.Fields("Person", .Rows(v)("Person"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Signatures", .Rows(v)("Signatures"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("CityName", .Rows(v)("CityName"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields(IIf(bdBtcd, "RefAccount", "RefAccounts"), "Account Total", True, 0, "")
                                RpSlRpt.Fields("Debit", dSubTotalDr, True, 0, "")
                                If bdBtcd Then
                                    RpSlRpt.Fields("Debit", dSubTotalDr, False, 0, "Sub.Tot.")
                                Else
                                    RpSlRpt.Fields("Credit", dSubTotalCr, False, 0, "Sub.Tot.")
                                End If
                                RpSlRpt.InsertRow()
                                If bdBtcd Then
                                    sBalance = " Debit Balance "
                                Else
                                    sBalance = " Credit Balance "
                                End If
                                RpSlRpt.Fields("Account", IIf(dtBk.Rows.Count > 0, sAccount, ""), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields(IIf(bdBtcd, "RefAccount", "RefAccounts"), sBalance, True, 0, "")

                                RpSlRpt.Fields("Address1", .Rows(v)("Address1"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Address2", .Rows(v)("Address2"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Address3", .Rows(v)("Address3"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("AcPAN", .Rows(v)("AcPAN"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("PeriodOf", .Rows(v)("PeriodOf"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("AsseYear", .Rows(v)("AsseYear"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Company", .Rows(v)("Company"), False, 0, "Sub.Tot.")

                                RpSlRpt.Fields("Person", .Rows(v)("Person"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Signatures", .Rows(v)("Signatures"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("CityName", .Rows(v)("CityName"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Address1", .Rows(v)("Address1"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Address2", .Rows(v)("Address2"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Address3", .Rows(v)("Address3"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("AcPAN", .Rows(v)("AcPAN"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("PeriodOf", .Rows(v)("PeriodOf"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("AsseYear", .Rows(v)("AsseYear"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Company", .Rows(v)("Company"), False, 0, "Sub.Tot.")

                                RpSlRpt.Fields("Person", .Rows(v)("Person"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Signatures", .Rows(v)("Signatures"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("CityName", .Rows(v)("CityName"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Debit", dTotBal, True, 0, "")
                                dTotAmt = dSubTotalDr - dSubTotalCr
                                RpSlRpt.InsertRow()
                                RpSlRpt.Fields("|", "|", False, 0, "Sub.Tot.")

                                If dTotAmt < 0 Then
                                    sBalance = " To Balance C/D "
                                    RpSlRpt.Fields("Account", IIf(dtBk.Rows.Count > 0, sAccount, ""), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address1", .Rows(v)("Address1"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address2", .Rows(v)("Address2"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address3", .Rows(v)("Address3"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("AcPAN", .Rows(v)("AcPAN"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("PeriodOf", .Rows(v)("PeriodOf"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("AsseYear", .Rows(v)("AsseYear"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Company", .Rows(v)("Company"), False, 0, "Sub.Tot.")

                                    RpSlRpt.Fields("Person", .Rows(v)("Person"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Signatures", .Rows(v)("Signatures"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("CityName", .Rows(v)("CityName"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address1", .Rows(v)("Address1"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address2", .Rows(v)("Address2"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address3", .Rows(v)("Address3"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("AcPAN", .Rows(v)("AcPAN"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("PeriodOf", .Rows(v)("PeriodOf"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("AsseYear", .Rows(v)("AsseYear"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Company", .Rows(v)("Company"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Person", .Rows(v)("Person"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Signatures", .Rows(v)("Signatures"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("CityName", .Rows(v)("CityName"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("RefAccount", sBalance, True, 0, "")

                                    ' The amount is rounded to the company's decimal places, the
                                    ' same as the column format from coDecimalFormat.
                                    RpSlRpt.Fields("Debit", Math.Abs(Math.Round(dTotAmt, coDecimalFormat.Length - 2)), True, 0, "")
                                End If
                                If Not (dTotAmt < 0) Then
                                    sBalance = " To Balance C/D "
                                    RpSlRpt.Fields("Account", IIf(dtBk.Rows.Count > 0, sAccount, ""), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("RefAccounts", sBalance, True, 0, "")
                                    RpSlRpt.Fields("Address1", .Rows(v)("Address1"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address2", .Rows(v)("Address2"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address3", .Rows(v)("Address3"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("AcPAN", .Rows(v)("AcPAN"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("PeriodOf", .Rows(v)("PeriodOf"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("AsseYear", .Rows(v)("AsseYear"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Company", .Rows(v)("Company"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Person", .Rows(v)("Person"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Signatures", .Rows(v)("Signatures"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("CityName", .Rows(v)("CityName"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address1", .Rows(v)("Address1"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address2", .Rows(v)("Address2"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address3", .Rows(v)("Address3"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("AcPAN", .Rows(v)("AcPAN"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("PeriodOf", .Rows(v)("PeriodOf"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("AsseYear", .Rows(v)("AsseYear"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Company", .Rows(v)("Company"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Person", .Rows(v)("Person"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Signatures", .Rows(v)("Signatures"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("CityName", .Rows(v)("CityName"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Credit", Math.Abs(Math.Round(dTotAmt, coDecimalFormat.Length - 2)), True, 0, "")
                                End If
                                RpSlRpt.AutoLineFill("=")
                                pBar.ResetText()
                            End If
                            ' Narration rows for the longer side are added only after a Yes
                            ' answer. Each takes a new grid row after its entry and shows the
                            ' remarks in that side's reference column. Opening rows have an empty
                            ' narration and never get one.
                            If dmsg = Windows.Forms.DialogResult.Yes Then
                                If .Rows(v)("Narration") <> "" Then
                                    RpSlRpt.InsertRow()
                                    RpSlRpt.Fields("|", "|", False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Account", .Rows(v)("Account"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address1", .Rows(v)("Address1"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address2", .Rows(v)("Address2"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Address3", .Rows(v)("Address3"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("AcPAN", .Rows(v)("AcPAN"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("PeriodOf", .Rows(v)("PeriodOf"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("AsseYear", .Rows(v)("AsseYear"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Company", .Rows(v)("Company"), False, 0, "Sub.Tot.")

                                    RpSlRpt.Fields("Person", .Rows(v)("Person"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("Signatures", .Rows(v)("Signatures"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields("CityName", .Rows(v)("CityName"), False, 0, "Sub.Tot.")
                                    RpSlRpt.Fields(IIf(bdBtcd, "RefAccount", "RefAccounts"), .Rows(v)("Narration"), False, 0, "Sub.Tot.")

                                End If
                            End If
                        Next
                    End If
                    ' Totals row for the longer side, added after all its entries; the shorter
                    ' pass later finds it as the last grid row.
                    RpSlRpt.InsertRow()
                    RpSlRpt.Fields("Account", IIf(dtBk.Rows.Count > 0, sAccount, ""), False, 0, "Sub.Tot.")
                    RpSlRpt.Fields("|", "|", False, 0, "Sub.Tot.")
                    RpSlRpt.Fields(IIf(bdBtcd, "RefAccount", "RefAccounts"), "Total " & IIf(bdBtcd, "Debit", "Credit"), True, 0, "")
                    If bdBtcd Then
                        RpSlRpt.Fields("Debit", dSubTotalDr, True, 0, "")
                    Else
                        RpSlRpt.Fields("Credit", dSubTotalCr, True, 0, "")
                    End If
                End With
                With dtC1
                    If .Rows.Count > 0 Then
                        pBar.Minimum = 1
                        pBar.Maximum = .Rows.Count
                        pBar.Value = 1
                        pBar.Step = 1
                    End If
                    If .Rows.Count > 0 Then
                        With RpSlRpt
                            ' The shorter side is written by row address, not by InsertRow.
                            ' Starting nRowIndex at the account's first row places its first entry
                            ' beside the first row of the longer side.
                            .nRowIndex = nFirstRow
                        End With
                        ' The loop writes by nRowIndex, so the shorter side's entries overwrite
                        ' the blank half of rows the longer pass already created.
                        For v = 0 To .Rows.Count - 1
                            If sAccount <> IIf(.Rows(v)("Account") Is DBNull.Value, "", .Rows(v)("Account")) Then
                                sAccount = IIf(.Rows(v)("Account") Is DBNull.Value, "", .Rows(v)("Account"))
                                dSubTotalDr = 0
                                dSubTotalCr = 0
                                dTotAmt = 0
                                dClosingAmt = 0
                                dTotCr = 0
                                dTotDr = 0
                                dTotBal = 0
                            End If
                            ' Mirrors the extra row from the longer pass. When the longer side
                            ' starts with its opening row, the shorter side moves down one, so its
                            ' first entry sits beside the longer side's first period entry rather
                            ' than beside the opening.
                            If dtBk.Rows(v)("RefAcName") = "Opening" Then
                                RpSlRpt.nRowIndex += 1
                            End If
                            ' After the first entry, each entry moves one grid row down.
                            If v <> 0 Then
                                RpSlRpt.nRowIndex += 1
                            End If
                            pBar.PerformStep()
                            RpSlRpt.Fields("Account", .Rows(v)("Account"), False, 0, "Sub.Tot.")
                            ' The column names are swapped relative to the longer pass, so this
                            ' side fills the other half of the grid.
                            RpSlRpt.Fields(IIf(bdBtcd, "Dates", "Date"), .Rows(v)("AcDate"), False, 0, "Sub.Tot.")
                            RpSlRpt.Fields(IIf(bdBtcd, "BillNo/ChqNos", "BillNo/ChqNo"), .Rows(v)("Bill"), False, 0, "Sub.Tot.")
                            RpSlRpt.Fields(IIf(bdBtcd, "RefAccounts", "RefAccount"), .Rows(v)("RefAcName"), False, 0, "Sub.Tot.")
                            ' Adds to the other side's total, which the longer pass left at zero
                            ' after its reset, so both totals now describe the same account.
                            If bdBtcd Then
                                RpSlRpt.Fields("Credit", CDec(.Rows(v)("CrAmount")), False, 0, "Sub.Tot.")
                                dSubTotalCr += .Rows(v)("CrAmount")
                                dTotCr += .Rows(v)("CrAmount")
                                dClosingAmt += .Rows(v)("CrAmount")
                            Else
                                RpSlRpt.Fields("Debit", CDec(.Rows(v)("DrAmount")), False, 0, "Sub.Tot.")
                                dSubTotalDr += .Rows(v)("DrAmount")
                                dTotDr += .Rows(v)("DrAmount")
                                dTotBal += .Rows(v)("DrAmount")
                            End If
                            If v <> .Rows.Count - 1 AndAlso sAccount <> IIf(.Rows(v + 1)("Account") Is DBNull.Value, "", .Rows(v + 1)("Account")) Then
                                RpSlRpt.nRowIndex += 1
                                If v <> 0 Then
                                    RpSlRpt.Fields("Account", sAccount, False, 0, "Sub.Tot.")
                                End If
                                RpSlRpt.Fields(IIf(bdBtcd, "RefAccounts", "RefAccount"), "Account Total", True, 0, "")
                                If bdBtcd Then
                                    RpSlRpt.Fields("Credit", dSubTotalCr, False, 0, "Sub.Tot.")
                                Else
                                    RpSlRpt.Fields("Debit", dSubTotalDr, False, 0, "Sub.Tot.")
                                End If
                            End If
                            If .Rows(v)("Narration").ToString.Trim <> "" Then
                                RpSlRpt.nRowIndex += 1
                                RpSlRpt.Fields("|", "|", False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Account", .Rows(v)("Account"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Address1", .Rows(v)("Address1"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Address2", .Rows(v)("Address2"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Address3", .Rows(v)("Address3"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("AcPAN", .Rows(v)("AcPAN"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("PeriodOf", .Rows(v)("PeriodOf"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("AsseYear", .Rows(v)("AsseYear"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Company", .Rows(v)("Company"), False, 0, "Sub.Tot.")

                                RpSlRpt.Fields("Person", .Rows(v)("Person"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("Signatures", .Rows(v)("Signatures"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields("CityName", .Rows(v)("CityName"), False, 0, "Sub.Tot.")
                                RpSlRpt.Fields(IIf(bdBtcd, "RefAccount", "RefAccounts"), .Rows(v)("Narration"), False, 0, "Sub.Tot.")
                            End If
                        Next
                    ' This jumps to the last grid row, the totals row added after the first pass.
                    ' The shorter side's total is then written beside it, when that side has rows.
                    RpSlRpt.nRowIndex = RpSlRpt.oGrid.DataRows.Count - 1
                    RpSlRpt.Fields("Account", sAccount, False, 0, "Sub.Tot.")
                    RpSlRpt.Fields("Account", dtC1.Rows(dtC1.Rows.Count - 1)("Account"), False, 0, "Sub.Tot.")
                    RpSlRpt.Fields("Address1", dtC1.Rows(dtC1.Rows.Count - 1)("Address1"), False, 0, "Sub.Tot.")
                    RpSlRpt.Fields("Address2", dtC1.Rows(dtC1.Rows.Count - 1)("Address2"), False, 0, "Sub.Tot.")
                    RpSlRpt.Fields("Address3", dtC1.Rows(dtC1.Rows.Count - 1)("Address3"), False, 0, "Sub.Tot.")
                    RpSlRpt.Fields("AcPAN", dtC1.Rows(dtC1.Rows.Count - 1)("AcPAN"), False, 0, "Sub.Tot.")
                    RpSlRpt.Fields("PeriodOf", dtC1.Rows(dtC1.Rows.Count - 1)("PeriodOf"), False, 0, "Sub.Tot.")
                    RpSlRpt.Fields("AsseYear", dtC1.Rows(dtC1.Rows.Count - 1)("AsseYear"), False, 0, "Sub.Tot.")
                    RpSlRpt.Fields("Company", dtC1.Rows(dtC1.Rows.Count - 1)("Company"), False, 0, "Sub.Tot.")

                    RpSlRpt.Fields("Person", dtC1.Rows(dtC1.Rows.Count - 1)("Person"), False, 0, "Sub.Tot.")
                    RpSlRpt.Fields("Signatures", dtC1.Rows(dtC1.Rows.Count - 1)("Signatures"), False, 0, "Sub.Tot.")
                    RpSlRpt.Fields("CityName", dtC1.Rows(dtC1.Rows.Count - 1)("CityName"), False, 0, "Sub.Tot.")

                    ' Overwrites the longer side's "Total Debit" or "Total Credit" label with
                    ' "Debit Total" or "Credit Total" and labels the shorter half. Only the
                    ' shorter side's amount is written here; the longer side's amount stays from
                    ' the totals row.
                    RpSlRpt.Fields(IIf(bdBtcd, "RefAccount", "RefAccounts"), IIf(bdBtcd, "Debit", "Credit") & " Total", True, 0, "")
                    RpSlRpt.Fields(IIf(bdBtcd, "RefAccounts", "RefAccount"), IIf(bdBtcd, "Credit", "Debit") & " Total", True, 0, "")
                    If bdBtcd Then
                        RpSlRpt.Fields("Credit", dSubTotalCr, True, 0, "")
                    Else
                        RpSlRpt.Fields("Debit", dSubTotalDr, True, 0, "")
                    End If
                    End If
                End With

                ' Balance carried down: dTotAmt is debit total minus credit total. Its absolute
                ' value, rounded to the company's decimals, goes on the smaller side so both
                ' halves add up to the same figure. For example, debits 800 and credits 300 give
                ' 500 on the credit side, while debits 300 and credits 800 give -500, shown as 500
                ' on the debit side.
                dTotAmt = dSubTotalDr - dSubTotalCr
                ' The balance row follows the totals row as a new grid row.
                RpSlRpt.InsertRow()
                RpSlRpt.Fields("|", "|", False, 0, "Sub.Tot.")
                ' A negative difference means credits exceed debits, so the figure goes in the
                ' left half under RefAccount and Debit.
                If dTotAmt < 0 Then
                    sBalance = " To Balance C/D "

                    RpSlRpt.Fields("Account", IIf(dtBk.Rows.Count > 0, sAccount, ""), False, 0, "Sub.Tot.")
                    RpSlRpt.Fields("RefAccount", sBalance, True, 0, "")

                    RpSlRpt.Fields("Debit", Math.Abs(Math.Round(dTotAmt, coDecimalFormat.Length - 2)), True, 0, "")
                End If
                ' Zero or positive places the figure in the right half, so an account with equal
                ' sides shows a balance of 0 under Credit.
                If Not (dTotAmt < 0) Then
                    sBalance = " To Balance C/D "

                    RpSlRpt.Fields("Account", IIf(dtBk.Rows.Count > 0, sAccount, ""), False, 0, "Sub.Tot.")
                    RpSlRpt.Fields("RefAccounts", sBalance, True, 0, "")
                    RpSlRpt.Fields("Credit", Math.Abs(Math.Round(dTotAmt, coDecimalFormat.Length - 2)), True, 0, "")

                End If
                ' A line of "=" closes the account's block before the next account starts.
                RpSlRpt.AutoLineFill("=")
            Next

                ' GroupText is given the Account column, and the detail columns are then hidden
                ' from view; their values remain in every grid row.
                RpSlRpt.GroupText("Account")
                RpSlRpt.HideColumn("Account")
                RpSlRpt.HideColumn("Address1")
                RpSlRpt.HideColumn("Address2")
                RpSlRpt.HideColumn("Address3")
                RpSlRpt.HideColumn("AcPAN")
                RpSlRpt.HideColumn("PeriodOf")
                RpSlRpt.HideColumn("AsseYear")
                RpSlRpt.HideColumn("Company")
                RpSlRpt.HideColumn("Person")
                RpSlRpt.HideColumn("Signatures")
                RpSlRpt.HideColumn("CityName")
                pBar.ResetText()
                ' The letter header and footer are copied into the report from dtLetter row 0,
                ' which LoadMe or the letter editor provides. Without it they are empty text.
                RpSlRpt.dtLetter.Columns.Clear()
                RpSlRpt.dtLetter.Columns.Add("LetterHeader", Type.GetType("System.String"))
                RpSlRpt.dtLetter.Columns.Add("LetterFooter", Type.GetType("System.String"))
                RpSlRpt.dtLetter.Rows.Clear()
                RpSlRpt.dtLetter.Rows.Add()
                ' The letter flag is always set, so the report always receives a letter table,
                ' whose text may be empty.
                RpSlRpt.lLetter = True
                If dtLetter.Rows.Count > 0 Then
                    RpSlRpt.dtLetter.Rows(0)(0) = dtLetter.Rows(0)(0)
                    RpSlRpt.dtLetter.Rows(0)(1) = dtLetter.Rows(0)(1)
                Else
                    RpSlRpt.dtLetter.Rows(0)(0) = ""
                    RpSlRpt.dtLetter.Rows(0)(1) = ""
                End If
                ' This caption must match the rptcaption value that LoadMe looks up in
                ' reportsetting.
                RpSlRpt.cRptCaption = "Double Sided Ledger"
                RpSlRpt.cRptCaption2 = "Confirmation Double Sided Ledger Report"
                ' Shown under the same MDI parent as this form.
                RpSlRpt.ShowReport(Me.MdiParent, 0, True, False)
            Else
                MessageBox.Show("No record are found......", "GARRETRA Message")
            End If
        Catch ex As Exception
            ' An error while querying or laying out stops the report before ShowReport, and the
            ' message is shown with the caption "LoadReport".
            MessageBox.Show(ex.Message, "LoadReport")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Loads every account into the picker together with the current selection, sets lblAccount
    ''' from strAccount, then shows the picker. It also runs after each picker validation to refresh
    ''' the label.
    ''' </summary>
    Private Sub btnAccount_Click(sender As Object, e As EventArgs) Handles btnAccount.Click
        Dim ds As New DataTable
        Dim str As String = ""

        str = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a   " & _
                " order by 2;"

        Using dA As New MySqlDataAdapter(str, conn)
            dA.Fill(ds)
        End Using
        GridList1.LoadCursor(ds, "", True, 0, True, strAccount, "SELECTION", "sFieldText")
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            ' Strips two characters from each end, the parenthesis and its space on each side in
            ' the form LoadMe uses, to get the bare id list for a new in (...) clause.
            Dim s1Account As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim dt2 As New DataTable
            str = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a    " & _
                    "where a.trnasId in (" & s1Account & ") order by 2;"
            Using dA As New MySqlDataAdapter(str, conn)
                dA.Fill(dt2)
            End Using
            ' Label rule: no comma means a single id, and that account's name is shown. Several
            ' ids show "All" when the lookup returns as many rows as the full account list,
            ' otherwise "Selective". For example, with 40 accounts, picking 2 shows "Selective"
            ' and picking all 40 shows "All".
            If strAccount.Split(",").Length = 1 Then
                If dt2.Rows.Count > 0 Then
                    lblAccount.Text = dt2.Rows(0)(1)
                End If
            Else
                If dt2.Rows.Count = ds.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            dt2.Dispose()
        End If

        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Same pattern as the account picker, over CompanyMaster and labelling lblCompany.
    ''' </summary>
    Private Sub btnCompany_Click(sender As Object, e As EventArgs) Handles btnCompany.Click
        Dim ds As New DataTable
        Dim str As String = ""

        str = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a   " & _
                " order by 2;"

        Using dA As New MySqlDataAdapter(str, conn)
            dA.Fill(ds)
        End Using
        ' nCompid, set by LoadMe to the calling company, is passed to LoadCursor in place of the 0
        ' the account picker uses.
        GridList1.LoadCursor(ds, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            Dim s1Account As String = strComp.Substring(2, strComp.Length - 4)
            Dim dt2 As New DataTable
            str = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a    " & _
                    "where a.trnasId in (" & s1Account & ") order by 2;"
            Using dA As New MySqlDataAdapter(str, conn)
                dA.Fill(dt2)
            End Using
            ' Same label rule as for accounts: one id shows the company name, a full list shows
            ' "All", anything else shows "Selective".
            If strComp.Split(",").Length = 1 Then
                If dt2.Rows.Count > 0 Then
                    lblCompany.Text = dt2.Rows(0)(1)
                End If
            Else
                If dt2.Rows.Count = ds.Rows.Count Then
                    lblCompany.Text = "All"
                Else
                    lblCompany.Text = "Selective"
                End If
            End If
            dt2.Dispose()
        End If

        GridListValid(sender)
        ' nCompid is used only on the first opening of the company list. After that it is 0.
        nCompid = 0
    End Sub

    ''' <summary>
    ''' Same pattern over acgroupmaster; the chosen ids filter a.actypegrpid in both report queries.
    ''' </summary>
    Private Sub btnSchedule_Click(sender As Object, e As EventArgs) Handles btnSchedule.Click
        Dim ds As New DataTable
        Dim str As String = ""
        str = "select a.trnasid, a.AcGpName  from acgroupmaster a " & _
                " order by 2;"
        Using dA As New MySqlDataAdapter(str, conn)
            dA.Fill(ds)
        End Using
        GridList1.LoadCursor(ds, "", False, 0, True, strSchedule, "SELECTION", "sFieldText")
        If strSchedule = "" Then
            lblSchedule.Text = "All"
        Else
            Dim s1Account As String = strSchedule.Substring(2, strSchedule.Length - 4)
            Dim dt2 As New DataTable
            str = "select a.trnasid, a.AcGpName  from acgroupmaster a  " & _
                    "where a.trnasId in (" & s1Account & ") order by 2;"
            Using dA As New MySqlDataAdapter(str, conn)
                dA.Fill(dt2)
            End Using
            If strSchedule.Split(",").Length = 1 Then
                If dt2.Rows.Count > 0 Then
                    lblSchedule.Text = dt2.Rows(0)(1)
                End If
            Else
                If dt2.Rows.Count = ds.Rows.Count Then
                    lblSchedule.Text = "All"
                Else
                    lblSchedule.Text = "Selective"
                End If
            End If
            dt2.Dispose()
        End If

        GridListValid(sender)

    End Sub

    ''' <summary>
    ''' Escape or F9 goes through btnBack_Click even when the picker is hidden, which then only
    ''' resets the buttons and the search box.
    ''' </summary>
    Private Sub frmDoubleSidedLedger_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then
            btnBack_Click(btnBack, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Opens the letter editor as a sibling MDI child with the database name and this form's
    ''' dtLetter object. LoadReport reads dtLetter when the report is built, so whatever that table
    ''' holds at that moment is copied into the report.
    ''' </summary>
    Private Sub btnLetter_Click(sender As Object, e As EventArgs) Handles btnLetter.Click
        Dim nfrmSH As New frmLetterFormat
        nfrmSH._DatabaseName = dtname
        nfrmSH.dTable = dtLetter
        nfrmSH.lFlag = False
        nfrmSH.MdiParent = Me.MdiParent
        nfrmSH.Show()
    End Sub
End Class
