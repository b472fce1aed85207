' Builds an interest statement for ledger accounts from a MySQL database and hands it to SlReport
' for display. LoadMe checks a reporting privilege, fills default parameters and shows the form.
' The Account, Schedule and Company buttons fill strAccount, strSchedule and strComp through the
' shared selection grid GridList1, and btnOk runs LoadReport once an account or account group is
' chosen. LoadReport reads opening rows from before the From date and the period's transactions.
' It can regroup them by a filter column, then walks them in account order, computing either
' simple interest on the running balance or day-weighted products. It writes per-row lines, group,
' account and grand totals, and can add debit/credit interest columns and a TDS figure, all
' through one MySqlConnection opened in the constructor and shared by the form's queries.
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports GARRETRA.Users
Public Class frmInterestRpts
    ''' <summary>
    ''' Data helper built in the constructor from the database name; this form uses it for the
    ''' connection string, the company's decimal count, and account and company name lookups.
    ''' </summary>
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' The form's connection, opened in the constructor and passed to the adapters, SlReport, the
    ''' privilege check and the stored procedure call. It is closed on the denied-privilege path and
    ''' at FormClosed.
    ''' </summary>
    Dim conn As MySqlConnection
    ''' <summary>
    ''' Decimal part of every numeric report column format. It holds "0.00" until LoadMe replaces it
    ''' from the company's decimal count, and LoadReport prefixes it with "#########".
    ''' </summary>
    Dim coDecimalFormat As String
    ''' <summary>
    ''' Database name kept from the constructor so LoadReport can hand it to each new SlReport.
    ''' </summary>
    Dim dtname As String
    ''' <summary>
    ''' Year text from LoadMe; only its first four characters are read, to build the default From
    ''' date.
    ''' </summary>
    Dim _GolbalDate As String = ""
    ''' <summary>
    ''' Company id given to LoadMe and replaced by the company selection. LoadReport joins
    ''' companymaster row b on it for the Company, Signatures and Person values of every row, and
    ''' passes it to SlReport.
    ''' </summary>
    Dim nCompid As Integer
    Dim dTable As New DataTable
    Dim dTable2 As New DataTable
    ''' <summary>
    ''' Account selection, or empty for no account filter. LoadReport appends it straight after
    ''' "in", so it must already be a complete bracketed list, while btnAccount_Click strips two
    ''' characters from each end to reuse the bare ids.
    ''' </summary>
    Dim strAccount As String = ""
    ''' <summary>
    ''' Account group selection in the same form as strAccount; LoadReport matches it against
    ''' a.actypegrpid of the ledger account.
    ''' </summary>
    Dim strSchedule As String = ""
    ''' <summary>
    ''' Company selection in the same form as strAccount; LoadReport matches it against
    ''' garretra.CompanyID, which is separate from the single header company chosen by nCompid.
    ''' </summary>
    Dim strComp As String = ""
    ''' <summary>
    ''' Public table that LoadMe rebuilds with LetterHeader and LetterFooter string columns and no
    ''' rows on each call.
    ''' </summary>
    Public dtLetter As New DataTable
    ''' <summary>
    ''' The connection opens here, before LoadMe runs, so a failure to connect is raised out of New
    ''' and the form never reaches the privilege check.
    ''' </summary>
    Sub New(ByVal databaseName As String)
        'This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        dtname = databaseName
        coDecimalFormat = "0.00"
        Services = New RaldaDor.Services.Fetch(databaseName)
        ' The connection string comes from Services for the given database; conn has to be open
        ' before LoadMe, since LoadMe passes it to the privilege check.
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()

    End Sub
    ''' <summary>
    ''' Entry point after New: checks the reporting privilege, fills default parameters and shows
    ''' the form inside parent as an MDI child. GolbalDate must have at least four characters, since
    ''' its first four become the year of the default From date.
    ''' </summary>
    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal gblUserID As Integer)

        ' The check runs before any field is set; when it fails the connection is closed and the
        ' method returns without showing the form, so that instance has no open connection
        ' afterwards.
        Using oprv As New GARRETRA.Users.Privileges
            If oprv.GetStandardPrivilege(gblUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.prvReportOthers, conn) = False Then
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                conn.Close()
                Exit Sub
            End If
        End Using
        
        ' nCompid starts as the caller's company and stays so unless the company selection
        ' replaces it.
        nCompid = pCompanyid
        Me.MdiParent = parent
        Me.Text = "Report Parameters"
        ' Clearing the columns first lets LoadMe run more than once on the same instance; adding
        ' LetterHeader a second time without it would raise a duplicate column error.
        dtLetter.Columns.Clear()
        dtLetter.Columns.Add("LetterHeader", Type.GetType("System.String"))
        dtLetter.Columns.Add("LetterFooter", Type.GetType("System.String"))
        dtLetter.Rows.Clear()
        _GolbalDate = GolbalDate
        ' Builds "0." followed by one zero per company decimal, e.g. 3 decimals give Space(3),
        ' turned into three zeros, so "0.000"; 2 decimals give "0.00".
        Me.coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, conn)), " ", "0")
        ' The default From date is "01-04-" plus the first four characters of GolbalDate, read by
        ' CDate and written back in dd-MM-yyyy form; LoadReport later reads this text again with
        ' CDate.
        Me.txtFromDate.Text = CDate("01-04-" + _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
        ' To date defaults to today, in the same dd-MM-yyyy text form.
        Me.txtToDate.Text = Now.Date.Date.ToString("dd-MM-yyyy")
        ' Defaults: interest is divided by 365 days and the rate is 1 percent; both boxes are read
        ' back as text by LoadReport.
        Me.txtIntrDays.Text = 365
        Me.txtRate.Text = 1
        ' Recomputed with nCompid, which equals pCompanyid at this point, so the result matches
        ' the earlier assignment.
        coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(nCompid, conn)), " ", "0")
        ' AddFilter only appends to cmbFilter; it does not clear it first.
        AddFilter()
        ' TDS defaults: 10 percent, applied once the net interest magnitude exceeds 5000.
        Me.txtTDSPercentege.Text = "10.00"
        Me.txtAboveTDSAmount.Text = "5000.00"
        ' Showing comes last, after every default is in place; the denied-privilege path above
        ' never reaches it.
        MyBase.Show()
    End Sub
    ''' <summary>
    ''' Filter names offered in cmbFilter. Each non-blank text is also the key of a column
    ''' LoadReport adds for report type index 0, since LoadReport writes group values, groups and
    ''' hides by the selected text; it maps the text to the matching data column. The blank first
    ''' entry means no grouping.
    ''' </summary>
    Sub AddFilter()
        cmbFilter.Items.Add("")
        cmbFilter.Items.Add("Account")
        cmbFilter.Items.Add("TransDate")
        cmbFilter.Items.Add("VouchNo")
        cmbFilter.Items.Add("BillNo/ChqNo")
        cmbFilter.Items.Add("SlipNo")
        cmbFilter.Items.Add("ClearingDate")
        cmbFilter.Items.Add("RefAccount")
    End Sub
    ''' <summary>
    ''' Closes the selection grid and brings back OK and Cancel; the selection already stored in
    ''' strAccount, strSchedule or strComp is kept, only the search text is cleared.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        Me.GridList1.txt_search.Text = ""
        Me.btnBack.Visible = False
        Me.btnOk.Visible = True
        Me.btnCancel.Visible = True
    End Sub
    ''' <summary>
    ''' Shows GridList1 over Panel1 and gives focus to its search box. sender must be a Button,
    ''' since its caption becomes the grid's Tag, which GridList1_Validating reads to decide where
    ''' the selection is stored.
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)
        Me.GridList1.Visible = True
        Me.GridList1.Tag = CType(sender, Button).Text
        ' The offsets place the grid slightly over Panel1: 2 pixels up and left, 2 narrower and 5
        ' shorter.
        Me.GridList1.Top = Me.Panel1.Top - 2
        Me.GridList1.Left = Me.Panel1.Left - 2
        Me.GridList1.Width = Me.Panel1.Width - 2
        Me.GridList1.Height = Me.Panel1.Height - 5
        Me.btnBack.Visible = True
        Me.btnOk.Visible = False
        Me.btnCancel.Visible = False
        Me.GridList1.BringToFront()
        Me.GridList1.txt_search.Focus()
    End Sub
    ''' <summary>
    ''' Runs only while the grid is shown. The Tag must be exactly "Account", "Schedule" or
    ''' "Company", the captions of the three selection buttons; any other caption stores nothing.
    ''' </summary>
    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridList1.Validating
        If Me.GridList1.Visible = True Then
            If Me.GridList1.Tag = "Account" Then
                ' The grid's chosen values are turned into the list string that LoadReport inserts
                ' after "in".
                strAccount = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                ' Calling the button handler again with the button as sender reloads the list,
                ' sets the label from the new selection and ends in GridListValid, so the grid is
                ' shown again.
                btnAccount_Click(btnAccount, Nothing)
            ElseIf Me.GridList1.Tag = "Schedule" Then
                strSchedule = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnSchedule_Click(btnSchedule, Nothing)
            ElseIf Me.GridList1.Tag = "Company" Then
                strComp = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue())
                btnCompany_Click(btnCompany, Nothing)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cancel only closes the form; FormClosed then closes the connection.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Closes the shared connection opened in the constructor.
    ''' </summary>
    Private Sub frmInterestRpts_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        conn.Close()
    End Sub
    ''' <summary>
    ''' Builds and shows the report. One query returns opening and period rows; they are optionally
    ''' re-sorted by the chosen filter column, then walked once while keeping running totals per
    ''' account, per filter group and for the whole report, and detail, subtotal and total rows go
    ''' into RX before ShowReport. Every parameter is read straight from the form's controls and the
    ''' selection fields.
    ''' </summary>
    Private Sub LoadReport()
        ' Query text for the report. Both halves of its union take the same filters: cmbType
        ' "TALLIED" or "PENDING" adds Tallied = 1 or 0 and any other text adds none, and each
        ' non-empty selection string adds an "in" test. ORDER BY uses column positions, 4 Account,
        ' 22 AcDate, 19 DrAmount and 11 GrpAcName, so inserting a column ahead of these shifts the
        ' order; rows of one account on one date are ordered by DrAmount.
        Dim strMySQL As String = ""
        Dim ds As New DataSet
        Dim dtr1 As New DataTable
        Dim dtr As New DataTable
        Dim dtr2 As New DataTable
        ' Running balance of the current account, debits minus credits with the opening row
        ' included; it is reset at each account change and drives simple interest.
        Dim AccountTotal As Decimal = 0
        ' Debit and credit sums over every row of every account; never reset, so they feed only
        ' the grand total row.
        Dim AccountDrTotal As Decimal = 0
        Dim AccountCrTotal As Decimal = 0
        Dim strAcName As String = ""
        Dim strGrpAcName As String = ""
        Dim RX As New SlReport(dtname, nCompid, conn)
        Dim AccountId As String = ""
        Dim CompanyID As String = ""
        ' Report-wide sums of each row's interest or product (Dr) and of its final amount (Cr);
        ' like AccountDrTotal they are never reset.
        Dim TotalAmountDr As Decimal = 0
        Dim TotalAmountCr As Decimal = 0
        Dim strfilter As String = ""
        Dim NewDataView As DataView
        Dim NewDataTable As New DataTable
        Dim DayCount As Integer = 0
        ' Per-row results: days counted, interest or product, and final amount, all recomputed for
        ' each row.
        Dim intPeriodAmount As Decimal = 0
        ' Per-account sum of intPeriodAmount; FinalTotalPeriodAmount_Dr holds the per-account sum
        ' of FinalTotalAmount, and both reset at the account heading.
        Dim TotalPeriodAmount As Decimal = 0
        Dim FinalTotalAmount As Decimal = 0
        ' Per-group sums of interest and final amount, reset only when the filter value changes.
        Dim GroupPeriodAmount As Decimal = 0
        Dim GroupFinalAmount As Decimal = 0
        ' Debit and credit product and interest sums for the current account, reset at each
        ' account change and written on every later subtotal.
        Dim TotalCreditProductAmount As Decimal = 0
        Dim TotalDebitProductAmount As Decimal = 0
        Dim TotalCreditIntAmount As Decimal = 0
        Dim TotalDebitIntAmount As Decimal = 0
        ' True when the query returned rows; otherwise LoadReport only shows a message.
        Dim ITSCHARGED As Boolean = True
        ' Per-account debit and credit sums used on the account total row.
        Dim TotalBalDrAmout As Decimal = 0
        Dim TotalBalCrAmout As Decimal = 0
        ' Per-group debit and credit sums, reset only when the filter value changes, not at an
        ' account change.
        Dim TotalPeriodAmount_Dr As Decimal = 0
        Dim TotalPeriodAmount_Cr As Decimal = 0
        Dim FinalTotalPeriodAmount_Dr As Decimal = 0
        ' Key of the interest column, "Int.Amt" in simple mode or "Pro.Bal" in product mode, so
        ' the same Fields calls fill whichever column was added.
        Dim BalanceLable As String = ""
        ' TDS figure for the current account, holding the latest computed value.
        Dim TotalTDSAmount As Decimal = 0

        ' Opening half: rows dated before From are summed per account name, account id, CoAYear
        ' and AcYear, so an account can get several opening rows; a positive net goes to DrAmount,
        ' a negative one to CrAmount as a positive amount. AcDate is set to From so their interest
        ' starts there. A BillId -100 row counts one day earlier, so one dated on From joins the
        ' opening, and the period half, From to To inclusive, leaves such rows out. PeriodOf and
        ' AsseYear use AcYear characters 1-4 and 6-9: Y1 and Y2 give "01-04-Y1to01-04-Y2" and
        ' "Y1+1-Y2+1".
        strMySQL = "SELECT 'Opening' AS RefAcName," &
                    "'' CoName,'' CoShtName," &
                        "        a.AcName as Account,a.AcFlatno Address1, a.AcStreetrd Address2, a.AcOthers Address3," &
                        "  a.`AcPAN`, 0 AS ComID," &
                        " companymaster.CoAYear AS CoAcYear,'' AS GrpAcName," &
                        "'' AS BrokerName," &
                        "       0 TrnasID,0 VoucherNo,'' Bill,'' Tallied,'' PartyStatus,0 RefAcTrnasID," &
                        "       case when sum(garretra.DrAmount) - sum(garretra.CrAmount) > 0 then sum(garretra.DrAmount) - sum(garretra.CrAmount) else 0 end DrAmount," &
                        "       case when sum(garretra.DrAmount) - sum(garretra.CrAmount) < 0 then sum(garretra.CrAmount) - sum(garretra.DrAmount) else 0 end CrAmount," &
                        "       cast('' as char) MenuType," &
                        "cast('" + CDate(txtFromDate.Text).ToString("yyyy-MM-dd") + "' as Date) AcDate," &
                        "0 PayDays,'' ChequeNo,'' ChequeDate,0 RecType,0 TotalPcs,0 TotalQty," &
                        "0 LessQty,'' Remark,0 Slips,'' PostingDate,Cast( '1979-05-26' as Date) ClearingDate," &
                        "0 EPTID,garretra.AcYear,garretra.AcTrnasID," &
                      "        cast(concat(concat('01-04-',SUBSTRING(garretra.`AcYear`,1,4)), 'to'," &
                       "concat('01-04-',SUBSTRING(garretra.`AcYear`,6,4))) as Char) PeriodOf," &
                     " cast(concat(SUBSTRING(garretra.`AcYear`,1,4) + 1, '-', SUBSTRING(garretra.`AcYear`,6,4) + 1) as char) AsseYear," &
                     "        b.CoName as Company, b.Destination Signatures, b.CoPerson Person, '' Remarks" &
                        " FROM garretra " &
                        " left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) " &
                        " left JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) " &
                        "LEFT OUTER JOIN accountmaster GroupAcMatr ON  (garretra.RefGCODE = GroupAcMatr.TrnasID) " &
                        "LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID " &
                        "LEFT OUTER JOIN accountmaster BrokerAcMastr ON  (garretra.bcd = BrokerAcMastr.TrnasID)  " &
                         " left JOIN companymaster b ON (" &
                         nCompid &
                          " = b.TrnasID) " &
                       "        WHERE CASE WHEN garretra.BillId = -100 then DATE_SUB(garretra.AcDate,INTERVAL 1 DAY) else garretra.AcDate end  < '" +
                      CDate(txtFromDate.Text).ToString("yyyy-MM-dd") + "'" + IIf(cmbType.Text = "TALLIED", " and garretra.Tallied = 1", IIf(cmbType.Text = "PENDING", " and garretra.Tallied = 0", "")) & IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount, "") & IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule, "") & IIf(strComp <> "", " AND garretra.CompanyID in " & strComp, "") & " group by a.AcName,companymaster.CoAYear , garretra.AcYear,garretra.AcTrnasID" &
                    " Union All SELECT accountmaster.AcName AS RefAcName,companymaster.CoName,companymaster.CoShtName, a.AcName as Account,a.AcFlatno Address1, a.AcStreetrd Address2, a.AcOthers Address3,a.`AcPAN`, " &
                        "companymaster.TrnasID AS ComID,companymaster.CoAYear AS CoAcYear,GroupAcMatr.AcName AS GrpAcName," &
                        "BrokerAcMastr.AcName AS BrokerName, garretra.TrnasID,garretra.VoucherNo," &
                        "garretra.Bill,garretra.Tallied,garretra.PartyStatus,garretra.RefAcTrnasID,garretra.DrAmount,garretra.CrAmount,cast(garretra.MenuType as char) ,garretra.AcDate,garretra.PayDays,garretra.ChequeNo," &
                        "garretra.ChequeDate,garretra.RecType,garretra.TotalPcs,garretra.TotalQty,garretra.LessQty,garretra.Remarks,garretra.Slips,garretra.PostingDate,garretra.ClearingDate, " &
                        "garretra.EPTID,garretra.AcYear,garretra.AcTrnasID," &
                        "cast(concat(concat('01-04-',SUBSTRING(garretra.`AcYear`,1,4)), 'to'," &
                        "concat('01-04-',SUBSTRING(garretra.`AcYear`,6,4))) as Char) PeriodOf, " &
                        "cast(concat(SUBSTRING(garretra.`AcYear`,1,4) + 1, '-', SUBSTRING(garretra.`AcYear`,6,4) + 1) as char) AsseYear," &
                        "b.CoName as Company, b.Destination Signatures, b.CoPerson Person, '' Remarks" &
                        " FROM garretra left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID)" &
                        " left JOIN companymaster " &
                        "ON (garretra.CompanyID = companymaster.TrnasID) LEFT OUTER JOIN accountmaster GroupAcMatr ON " &
                        "(garretra.RefGCODE = GroupAcMatr.TrnasID) LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID LEFT OUTER JOIN accountmaster BrokerAcMastr ON " &
                        "(garretra.bcd = BrokerAcMastr.TrnasID)  " &
                        " left JOIN companymaster b " &
                        "ON (" & nCompid & " = b.TrnasID) " &
                      "WHERE Garretra.billid  <> -100 " &
                      IIf(cmbType.Text = "TALLIED", " and garretra.Tallied = 1", IIf(cmbType.Text = "PENDING", " and garretra.Tallied = 0", "")) & IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount, "") & IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule, "") & IIf(strComp <> "", " AND garretra.CompanyID in " & strComp, "") & " AND garretra.AcDate BETWEEN '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtToDate.Text).ToString("yyyy-MM-dd") & "'" &
                        " ORDER BY 4,22, 19,11;"

        ' This Try covers only the steps from here on; the SQL above is built, and its date texts
        ' read with CDate, before it, so a bad date reaches the caller's handler instead.
        Try
            Using da As New MySqlDataAdapter(strMySQL, conn)
                ' The result lands in ds.Tables(0); with no filter it is walked in the order the
                ' query returned.
                da.Fill(ds, "LoadReport")
            End Using

            ' The filter text picks the data column used for grouping: "RefAccount" becomes
            ' RefAcName, "TransDate" AcDate, "VouchNo" VoucherNo, "BillNo/ChqNo" Bill and "SlipNo"
            ' Slips, while "Account" and "ClearingDate" keep their names. Any other text leaves
            ' strfilter empty.
            If cmbFilter.Text.Trim <> "" Then
                If cmbFilter.Text.Trim = "Account" Then
                    strfilter = "Account"
                ElseIf cmbFilter.Text.Trim = "RefAccount" Then
                    strfilter = "RefAcName"
                ElseIf cmbFilter.Text.Trim = "TransDate" Then
                    strfilter = "AcDate"
                ElseIf cmbFilter.Text.Trim = "VouchNo" Then
                    strfilter = "VoucherNo"
                ElseIf cmbFilter.Text.Trim = "BillNo/ChqNo" Then
                    strfilter = "Bill"
                ElseIf cmbFilter.Text.Trim = "SlipNo" Then
                    strfilter = "Slips"
                ElseIf cmbFilter.Text.Trim = "ClearingDate" Then
                    strfilter = "ClearingDate"
                End If
                NewDataView = New DataView(ds.Tables(0))
                ' An empty strfilter gives "Account,AcDate". Sorting by Account first keeps each
                ' account's rows together, which the account-change test in the loop needs. Simple
                ' interest runs each balance up to the next row's date, so it keeps the rows in date
                ' order; Product interest runs every row to the To date, so its rows are grouped by
                ' the filter.
                If rbPartywise.Checked Then
                    NewDataView.Sort = "Account,AcDate" & IIf(strfilter = "", "", "," & strfilter)
                Else
                    ' E.g. filter "VouchNo" in product mode sorts by "Account,VoucherNo,AcDate",
                    ' while simple mode gives "Account,AcDate,VoucherNo".
                    NewDataView.Sort = "Account," & strfilter & IIf(strfilter = "", "AcDate", ",AcDate")
                End If
                ' The sorted copy replaces the query order for the rest of the method, since
                ' FinalTable is taken from it whenever a filter is chosen.
                NewDataTable = NewDataView.ToTable
            End If

            ' ITSCHARGED tests the unsorted query table; the sorted copy holds the same rows.
            ITSCHARGED = ds.Tables(0).Rows.Count > 0
            If ITSCHARGED Then


                ' Columns are added in display order, and later Fields calls address them by these
                ' keys.
                RX.AddColumn("Account", "Account", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                ' Report type index 0 adds the per-row columns and writes one line per ledger row;
                ' any other index writes no per-row lines.
                If cboReportType.SelectedIndex = 0 Then
                    RX.AddColumn("TransDate", "TransDate", "D", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    RX.AddColumn("VouchNo", "VouchNo", "C", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    RX.AddColumn("BillNo/ChqNo", "BillNo/ChqNo", "C", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    RX.AddColumn("SlipNo", "SlipNo", "C", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    RX.AddColumn("ClearingDate", "ClearingDate", "D", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    RX.AddColumn("RefAccount", "RefAccount", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                End If
                ' With two company decimals the format is "#########0.00".
                RX.AddColumn("Debit", "Debit", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RX.AddColumn("Credit", "Credit", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RX.AddColumn("Balance", "Balance", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                If cboReportType.SelectedIndex = 0 Then
                    ' Day counts are whole numbers, hence the "########0" format.
                    RX.AddColumn("Int.Days", "Int.Days", "N", 12, "########0", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                End If
                If rbPartywise.Checked Then
                    RX.AddColumn("Int.Amt", "Int.Amt", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    BalanceLable = "Int.Amt"
                Else
                    RX.AddColumn("Pro.Bal", "Pro.Bal", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    BalanceLable = "Pro.Bal"
                End If
                ' With chkCrDr the final amount is split into Dr.Amt and Cr.Amt, interest figures
                ' are split by side and TDS columns are added; without it a single signed Bal.Amt
                ' column is used.
                If chkCrDr.Checked Then
                    RX.AddColumn("Dr.Product", "Dr.Product", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    RX.AddColumn("Dr.Int", "Dr.Int", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    RX.AddColumn("Cr.Product", "Cr.Product", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    RX.AddColumn("Cr.Int", "Cr.Int", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    RX.AddColumn("Dr.Amt", "Dr.Amt", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    RX.AddColumn("Cr.Amt", "Cr.Amt", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

                    RX.AddColumn("Int.Bal", "Int.Bal", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    ' Threshold and TDS percent are repeated on each per-row line, so they exist
                    ' only for report type index 0.
                    If cboReportType.SelectedIndex = 0 Then
                        RX.AddColumn("AboveTDSAmount", "AboveTDSAmount", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                        RX.AddColumn("TDS%", "TDS%", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                    End If
                    RX.AddColumn("TDSAmount", "TDSAmount", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Else
                    RX.AddColumn("Bal.Amt", "Bal.Amt", "N", 12, "#########" + coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                End If

                ' The bar advances only on per-row lines, one step per row.
                pBar.Visible = True
                Dim FinalTable As New DataTable
                ' FinalTable is the sorted copy when a filter is chosen and the raw query table
                ' otherwise; the loop below relies on one account's rows being adjacent in either.
                If cmbFilter.Text.Trim <> "" Then
                    FinalTable = NewDataTable
                Else
                    FinalTable = ds.Tables(0)
                End If
                With FinalTable
                    If .Rows.Count > 0 Then

                        pBar.Minimum = 1
                        pBar.Maximum = .Rows.Count
                        pBar.Value = 1
                        pBar.Step = 1
                    End If
                    If .Rows.Count > 0 Then
                        ' Each pass handles one row: it opens account and group headings on a
                        ' change of value, writes the row's line, updates every running total,
                        ' computes interest, and writes a group or account total row when the next
                        ' row starts a new value. The last group and account totals are written
                        ' after the loop.
                        For j As Integer = 0 To .Rows.Count - 1

                            ' strAcName starts empty, so the first row always opens a heading. The
                            ' reset covers the per-account totals only; report-wide and group
                            ' totals keep running.
                            If strAcName <> .Rows(j)("Account") Then
                                strAcName = .Rows(j)("Account")
                                RX.AutoWord("Account : " & strAcName, "Autoword", 1)
                                TotalPeriodAmount = 0 : FinalTotalPeriodAmount_Dr = 0 : TotalBalDrAmout = 0 : TotalBalCrAmout = 0 : AccountTotal = 0
                                TotalDebitIntAmount = 0 : TotalDebitProductAmount = 0 : TotalCreditIntAmount = 0 : TotalCreditProductAmount = 0
                                TotalTDSAmount = 0
                            End If
                            If cmbFilter.Text.Trim <> "" Then
                                ' Compared as text, so date values group by their string form; a
                                ' group is not restarted at an account change when the new
                                ' account's first value matches the old one.
                                If strGrpAcName <> .Rows(j)(strfilter).ToString Then
                                    strGrpAcName = .Rows(j)(strfilter).ToString
                                    RX.AutoWord(strfilter & " : " & strGrpAcName, "Autoword2", 1)
                                    TotalPeriodAmount_Dr = 0 : TotalPeriodAmount_Cr = 0 : GroupPeriodAmount = 0 : GroupFinalAmount = 0
                                End If
                            End If
                            ' One line per ledger row, for report type index 0 only.
                            If cboReportType.SelectedIndex = 0 Then
                                RX.InsertRow()
                                pBar.PerformStep()
                                RX.Fields("Account", .Rows(j)("Account"), False, 0, "Sub.Tot.")
                                RX.Fields("TransDate", .Rows(j)("AcDate"), False, 0, "Sub.Tot.")
                                RX.Fields("VouchNo", CStr(.Rows(j)("VoucherNo")), False, 0, "Sub.Tot.")
                                RX.Fields("BillNo/ChqNo", .Rows(j)("Bill"), False, 0, "Sub.Tot.")
                                ' Val turns the slip text into a number, so empty or non-numeric
                                ' text shows as "0".
                                RX.Fields("SlipNo", CStr(Val(.Rows(j)("Slips"))), False, 0, "Sub.Tot.")
                                RX.Fields("ClearingDate", .Rows(j)("ClearingDate"), False, 0, "Sub.Tot.")
                                RX.Fields("RefAccount", .Rows(j)("RefAcName"), False, 0, "Sub.Tot.")
                                RX.Fields("Debit", CDec(.Rows(j)("DrAmount")), False, 0, "Sub.Tot.")
                                RX.Fields("Credit", CDec(.Rows(j)("CrAmount")), False, 0, "Sub.Tot.")
                            End If

                            ' These sums run for every row and every report type, so totals are
                            ' built whether or not per-row lines are written.
                            AccountDrTotal = AccountDrTotal + .Rows(j)("DrAmount")
                            TotalPeriodAmount_Dr = TotalPeriodAmount_Dr + .Rows(j)("DrAmount")
                            AccountCrTotal = AccountCrTotal + .Rows(j)("CrAmount")
                            TotalPeriodAmount_Cr = TotalPeriodAmount_Cr + .Rows(j)("CrAmount")
                            ' Example: an opening debit of 1000 then a credit of 400 leaves
                            ' AccountTotal at 600 on the second row.
                            AccountTotal = AccountTotal + (.Rows(j)("DrAmount") - .Rows(j)("CrAmount"))
                            TotalBalDrAmout = TotalBalDrAmout + .Rows(j)("DrAmount")
                            TotalBalCrAmout = TotalBalCrAmout + .Rows(j)("CrAmount")
                            If cboReportType.SelectedIndex = 0 Then
                                ' Shown rounded to 2 places whatever the company's decimal count;
                                ' the unrounded value keeps running.
                                RX.Fields("Balance", Math.Round(AccountTotal, 2), False, 0, "Sub.Tot.")
                            End If

                            ' TDate ends the row's interest span. Within an account it is the next
                            ' row's date less the side days, so a row on the 10th followed by one
                            ' on the 15th with 2 side days runs to the 13th, 3 days. The last row
                            ' of an account runs to the day after To less the side days, so with 0
                            ' side days a row dated on To gets 1 day.
                            Dim TDate As Date
                            If j <> .Rows.Count - 1 Then
                                If .Rows(j)("Account") = .Rows(j + 1)("Account") Then
                                    ' The To date text is passed to IsNull with the next row's
                                    ' date, and unlike the last-row branches no extra day is added
                                    ' to it.
                                    TDate = CDate(MIVOTOR.Class1.IsNull(.Rows(j + 1)("AcDate"), txtToDate.Text)).AddDays(-1 * txtSidesDays.Text)
                                Else
                                    ' txtSidesDays is converted implicitly here and in the next
                                    ' branch, so non-numeric or empty text raises and the outer
                                    ' Catch shows it.
                                    TDate = CDate(txtToDate.Text).AddDays(1).AddDays(-1 * txtSidesDays.Text)
                                End If
                            Else
                                TDate = CDate(txtToDate.Text).AddDays(1).AddDays(-1 * txtSidesDays.Text)
                            End If
                            If rbPartywise.Checked Then
                                ' Simple interest on the running balance over the span, e.g.
                                ' balance 10000, rate 12, 30 days and 365 interest days give
                                ' 10000*12*30*0.01/365 = 98.63. The span turns negative when side
                                ' days exceed the gap to the next row, giving negative interest.
                                DayCount = DateDiff(DateInterval.Day, CDate(.Rows(j)("AcDate")), TDate)
                                intPeriodAmount = Math.Round((AccountTotal * CDec(txtRate.Text)) * DayCount * 0.01 / Val(txtIntrDays.Text), 2)
                                ' In simple mode the final amount is this row's interest plus the
                                ' row's own debit minus credit, not the running balance.
                                FinalTotalAmount = intPeriodAmount + (.Rows(j)("DrAmount") - .Rows(j)("CrAmount"))
                            Else

                                ' Only three-character MenuType values starting with 1 or 2 have
                                ' the side days taken off; other rows, including every opening
                                ' row, whose MenuType is empty, run to the day after To.
                                If .Rows(j)("MenuType") Like "2??" OrElse .Rows(j)("MenuType") Like "1??" Then
                                    DayCount = DateDiff(DateInterval.Day, (CDate(.Rows(j)("AcDate"))), (CDate(txtToDate.Text).AddDays(1).AddDays(-1 * Val(txtSidesDays.Text))))
                                Else
                                    DayCount = DateDiff(DateInterval.Day, (CDate(.Rows(j)("AcDate"))), (CDate(txtToDate.Text).AddDays(1)))
                                End If
                                ' Product mode weights each row's own net amount by its days to
                                ' the end, without the rate, e.g. a debit of 3650 with 10 days and
                                ' 365 interest days gives 3650/365*10 = 100.00; credits give
                                ' negative products.
                                intPeriodAmount = Math.Round(CDec(.Rows(j)("DrAmount") - .Rows(j)("CrAmount")) / Val(txtIntrDays.Text) * DayCount, 2)
                                ' The final amount adds the product to the running balance.
                                FinalTotalAmount = intPeriodAmount + AccountTotal

                            End If
                            ' Int.Days and the interest column go on the row's line; BalanceLable
                            ' picks Int.Amt or Pro.Bal.
                            If cboReportType.SelectedIndex = 0 Then
                                RX.Fields("Int.Days", DayCount, False, 0, "Sub.Tot.")
                                RX.Fields(BalanceLable, intPeriodAmount, False, 0, "Sub.Tot.")
                            End If

                            If chkCrDr.Checked Then
                                If cboReportType.SelectedIndex = 0 Then


                                    ' A final amount of zero or less goes to Cr.Amt as its
                                    ' absolute value, e.g. -250 shows 250 under Cr.Amt and 0 under
                                    ' Dr.Amt.
                                    If FinalTotalAmount > 0 Then
                                        RX.Fields("Cr.Amt", 0D, False, 0, "Sub.Tot.")
                                        RX.Fields("Dr.Amt", FinalTotalAmount, False, 0, "Sub.Tot.")
                                    Else
                                        RX.Fields("Cr.Amt", Math.Abs(FinalTotalAmount), False, 0, "Sub.Tot.")
                                        RX.Fields("Dr.Amt", 0D, False, 0, "Sub.Tot.")
                                    End If
                                End If

                                ' A positive interest or product goes to the debit side, and zero
                                ' or negative goes to the credit side as its absolute value. Each
                                ' Int figure is the row's Int.Amt value, which already carries the
                                ' rate, or its Pro.Bal value times the rate percent. It is rounded
                                ' to 2 places row by row before summing, so
                                ' the totals are sums of rounded figures and can differ from
                                ' rounding a summed product.
                                If intPeriodAmount > 0 Then
                                    If cboReportType.SelectedIndex = 0 Then


                                        RX.Fields("Cr.Product", 0D, False, 0, "Sub.Tot.")
                                        RX.Fields("Dr.Product", intPeriodAmount, False, 0, "Sub.Tot.")
                                        RX.Fields("Cr.Int", 0D, False, 0, "Sub.Tot.")
                                        ' In simple mode the multiplier is 100, so 100*0.01 leaves
                                        ' the interest unchanged; in product mode a product of 100
                                        ' at rate 12 gives 12.00.
                                        RX.Fields("Dr.Int", CDec(Math.Round(intPeriodAmount * CDbl(IIf(rbPartywise.Checked, 100, txtRate.Text)) * 0.01, 2)), False, 0, "Sub.Tot.")
                                    End If
                                    TotalDebitProductAmount = TotalDebitProductAmount + intPeriodAmount
                                    TotalDebitIntAmount = TotalDebitIntAmount + Math.Round(intPeriodAmount * CDbl(IIf(rbPartywise.Checked, 100, txtRate.Text)) * 0.01, 2)
                                    TotalCreditProductAmount = TotalCreditProductAmount + 0
                                    TotalCreditIntAmount = TotalCreditIntAmount + 0
                                Else
                                    If cboReportType.SelectedIndex = 0 Then

                                        RX.Fields("Cr.Product", Math.Abs(intPeriodAmount), False, 0, "Sub.Tot.")
                                        RX.Fields("Dr.Product", 0D, False, 0, "Sub.Tot.")
                                        RX.Fields("Cr.Int", CDec(Math.Round(Math.Abs(intPeriodAmount) * CDbl(IIf(rbPartywise.Checked, 100, txtRate.Text)) * 0.01, 2)), False, 0, "Sub.Tot.")
                                        RX.Fields("Dr.Int", 0D, False, 0, "Sub.Tot.")
                                    End If
                                    TotalDebitProductAmount = TotalDebitProductAmount + 0
                                    TotalDebitIntAmount = TotalDebitIntAmount + 0
                                    TotalCreditProductAmount = TotalCreditProductAmount + Math.Abs(intPeriodAmount)
                                    TotalCreditIntAmount = TotalCreditIntAmount + Math.Round(Math.Abs(intPeriodAmount) * CDbl(IIf(rbPartywise.Checked, 100, txtRate.Text)) * 0.01, 2)
                                End If
                                If cboReportType.SelectedIndex = 0 Then
                                    ' Int.Bal is the account's debit minus credit interest so far,
                                    ' so each line shows the running net.
                                    RX.Fields("Int.Bal", TotalDebitIntAmount - TotalCreditIntAmount, False, 0, "Sub.Tot.")
                                End If

                            Else
                                If cboReportType.SelectedIndex = 0 Then
                                    ' Without chkCrDr the signed final amount goes into Bal.Amt.
                                    RX.Fields("Bal.Amt", FinalTotalAmount, False, 0, "Sub.Tot.")
                                End If
                            End If

                            ' The row's figures feed the account sums (TotalPeriodAmount,
                            ' FinalTotalPeriodAmount_Dr), the group sums and the report-wide sums
                            ' (TotalAmountDr, TotalAmountCr).
                            TotalPeriodAmount = TotalPeriodAmount + intPeriodAmount
                            FinalTotalPeriodAmount_Dr = FinalTotalPeriodAmount_Dr + FinalTotalAmount
                            GroupPeriodAmount = GroupPeriodAmount + intPeriodAmount
                            GroupFinalAmount = GroupFinalAmount + FinalTotalAmount
                            TotalAmountDr = TotalAmountDr + intPeriodAmount
                            TotalAmountCr = TotalAmountCr + FinalTotalAmount

                            ' A group total row is written on the last row of a group, found by
                            ' looking at the next row; the table's last row has no next row, so
                            ' the final group's total is written after the loop.
                            If cmbFilter.Text.Trim <> "" Then
                                If j <> .Rows.Count - 1 Then
                                    If strGrpAcName <> .Rows(j + 1)(strfilter) Then
                                        If cboReportType.SelectedIndex = 0 Then
                                            RX.InsertRow()
                                            RX.Fields("Account", strAcName, False, 0, "Sub.Tot.")
                                            RX.Fields("RefAccount", strfilter & " Total", True, 0, "")
                                        End If
                                        ' After ToUpper, "*DATE" matches TransDate and
                                        ' ClearingDate, whose stored text is turned back into a
                                        ' date with CDate, and "SLIP*" matches SlipNo, shown
                                        ' through Val; other values are written as text.
                                        If cmbFilter.Text.Trim.ToUpper Like "*DATE" Then
                                            RX.Fields(cmbFilter.Text.Trim(), CDate(strGrpAcName), False, 0, "Sub.Tot.")
                                        ElseIf cmbFilter.Text.Trim.ToUpper Like "SLIP*" Then
                                            RX.Fields(cmbFilter.Text.Trim(), CStr(Val(strGrpAcName)), False, 0, "Sub.Tot.")
                                        Else
                                            RX.Fields(cmbFilter.Text.Trim(), strGrpAcName, False, 0, "Sub.Tot.")
                                        End If

                                        ' Group Debit, Credit and Balance come from the per-group
                                        ' sums reset at each value change.
                                        RX.Fields("Debit", TotalPeriodAmount_Dr, True, 0, "")
                                        RX.Fields("Credit", TotalPeriodAmount_Cr, True, 0, "")
                                        RX.Fields("Balance", TotalPeriodAmount_Dr - TotalPeriodAmount_Cr, True, 0, "")
                                        RX.Fields(BalanceLable, GroupPeriodAmount, True, 0, "")

                                        If chkCrDr.Checked Then
                                            If GroupFinalAmount > 0 Then
                                                RX.Fields("Dr.Amt", GroupFinalAmount, True, 0, "")
                                                RX.Fields("Cr.Amt", 0D, True, 0, "")
                                            Else
                                                RX.Fields("Dr.Amt", 0D, True, 0, "")
                                                RX.Fields("Cr.Amt", Math.Abs(GroupFinalAmount), True, 0, "")
                                            End If
                                            ' Product and interest sums here are the account's
                                            ' running totals, not per group, as they reset only at
                                            ' an account change.
                                            RX.Fields("Cr.Product", TotalCreditProductAmount, True, 0, "")
                                            RX.Fields("Dr.Product", TotalDebitProductAmount, True, 0, "")
                                            RX.Fields("Cr.Int", TotalCreditIntAmount, True, 0, "")
                                            RX.Fields("Dr.Int", TotalDebitIntAmount, True, 0, "")
                                            RX.Fields("Int.Bal", TotalDebitIntAmount - TotalCreditIntAmount, True, 0, "")
                                        Else
                                            RX.Fields("Bal.Amt", GroupFinalAmount, True, 0, "")
                                        End If
                                    End If
                                End If
                            End If

                            If chkCrDr.Checked Then
                                If cboReportType.SelectedIndex = 0 Then
                                    ' Threshold and percent are echoed on each line as entered;
                                    ' CDec raises on non-numeric text, and the outer Catch shows
                                    ' it.
                                    RX.Fields("AboveTDSAmount", CDec(txtAboveTDSAmount.Text), False, 0, "Sub.Tot.")
                                    RX.Fields("TDS%", CDec(txtTDSPercentege.Text), False, 0, "Sub.Tot.")
                                End If
                                ' TDS applies only when the threshold is non-zero and the
                                ' account's net interest so far is strictly larger in magnitude; a
                                ' threshold of 0 switches it off. Example: threshold 5000, TDS 10
                                ' and net interest 6000 give 600. The test runs on every row, and
                                ' TotalTDSAmount keeps the latest figure, as the net interest is
                                ' already cumulative. A net credit interest gives a negative amount.
                                If CDec(txtAboveTDSAmount.Text) <> 0 AndAlso Math.Abs(CDec(txtAboveTDSAmount.Text)) < Math.Abs(TotalDebitIntAmount - TotalCreditIntAmount) Then
                                    If cboReportType.SelectedIndex = 0 Then
                                        RX.Fields("TDSAmount", (TotalDebitIntAmount - TotalCreditIntAmount) * (CDec(txtTDSPercentege.Text) / 100), False, 0, "Sub.Tot.")
                                    End If
                                    TotalTDSAmount = ((TotalDebitIntAmount - TotalCreditIntAmount) * (CDec(txtTDSPercentege.Text) / 100))
                                Else
                                    If cboReportType.SelectedIndex = 0 Then
                                        RX.Fields("TDSAmount", 0D, False, 0, "Sub.Tot.")
                                    End If
                                End If
                            End If

                            ' An account total row is written on an account's last row when
                            ' another account follows; the last account's total is written after
                            ' the loop.
                            If j <> .Rows.Count - 1 Then
                                If strAcName <> .Rows(j + 1)("Account") Then
                                    RX.InsertRow()
                                    RX.Fields("Account", strAcName, False, 0, "Sub.Tot.")
                                    If cboReportType.SelectedIndex = 0 Then
                                        RX.Fields("RefAccount", "Account Total", True, 0, "")
                                    End If
                                    If cmbFilter.Text.Trim <> "" Then
                                        If cmbFilter.Text.Trim.ToUpper Like "*DATE" Then
                                            RX.Fields(cmbFilter.Text.Trim(), CDate(strGrpAcName), False, 0, "Sub.Tot.")
                                        ElseIf cmbFilter.Text.Trim.ToUpper Like "SLIP*" Then
                                            RX.Fields(cmbFilter.Text.Trim(), CStr(Val(strGrpAcName)), False, 0, "Sub.Tot.")
                                        Else
                                            RX.Fields(cmbFilter.Text.Trim(), strGrpAcName, False, 0, "Sub.Tot.")
                                        End If

                                    End If
                                    ' Debit, Credit and Balance come from the per-account sums
                                    ' reset at the account heading.
                                    RX.Fields("Debit", TotalBalDrAmout, True, 0, "")
                                    RX.Fields("Credit", TotalBalCrAmout, True, 0, "")
                                    RX.Fields("Balance", TotalBalDrAmout - TotalBalCrAmout, True, 0, "")
                                    ' The interest column gets the account's summed interest or
                                    ' product.
                                    RX.Fields(BalanceLable, TotalPeriodAmount, True, 0, "")

                                    If chkCrDr.Checked Then
                                        ' The account's summed final amounts go to Dr.Amt if
                                        ' positive, else to Cr.Amt as an absolute value.
                                        If FinalTotalPeriodAmount_Dr > 0 Then
                                            RX.Fields("Dr.Amt", FinalTotalPeriodAmount_Dr, True, 0, "")
                                            RX.Fields("Cr.Amt", 0D, True, 0, "")
                                        Else
                                            RX.Fields("Dr.Amt", 0D, True, 0, "")
                                            RX.Fields("Cr.Amt", Math.Abs(FinalTotalPeriodAmount_Dr), True, 0, "")
                                        End If

                                        RX.Fields("Cr.Product", TotalCreditProductAmount, True, 0, "")
                                        RX.Fields("Dr.Product", TotalDebitProductAmount, True, 0, "")
                                        RX.Fields("Cr.Int", TotalCreditIntAmount, True, 0, "")
                                        RX.Fields("Dr.Int", TotalDebitIntAmount, True, 0, "")
                                        RX.Fields("Int.Bal", TotalDebitIntAmount - TotalCreditIntAmount, True, 0, "")
                                        ' TDSAmount carries the account's latest TDS figure.
                                        RX.Fields("TDSAmount", TotalTDSAmount, False, 0, "Sub.Tot.")
                                    Else
                                        RX.Fields("Bal.Amt", FinalTotalPeriodAmount_Dr, True, 0, "")
                                    End If
                                End If
                            End If

                        Next
                    Else
                        ' Runs only when FinalTable has no rows. It reads RefAccount and Value
                        ' columns, the shape GetOpeningBalance builds, treating each row as one
                        ' opening amount dated From and earning over the From to To span.
                        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                            RX.InsertRow()
                            RX.Fields("Account", Services.GetAccountName(AccountId, conn, True), False, 0, "Sub.Tot.")
                            RX.Fields("TransDate", CDate(txtFromDate.Text), False, 0, "Sub.Tot.")
                            RX.Fields("RefAccount", ds.Tables(0).Rows(i).Item("RefAccount"), False, 0, "Sub.Tot.")
                            ' A Value of 0 or more goes to Debit; a negative one goes to Credit
                            ' with its sign kept.
                            If ds.Tables(0).Rows(i).Item("Value") >= 0 Then
                                RX.Fields("Debit", CDec(ds.Tables(0).Rows(i).Item("Value")), False, 0, "Sub.Tot.")
                                AccountDrTotal = AccountDrTotal + ds.Tables(0).Rows(i).Item("Value")
                                RX.Fields("Credit", 0D, False, 0, "Sub.Tot.")
                                AccountCrTotal = AccountCrTotal + 0
                            Else
                                RX.Fields("Debit", 0D, False, 0, "Sub.Tot.")
                                AccountDrTotal = AccountDrTotal + 0
                                RX.Fields("Credit", CDec(ds.Tables(0).Rows(i).Item("Value")), False, 0, "Sub.Tot.")
                                AccountCrTotal = AccountCrTotal + ds.Tables(0).Rows(i).Item("Value")
                            End If

                            AccountTotal = AccountTotal + ds.Tables(0).Rows(i).Item("Value")
                            RX.Fields("Balance", Math.Round(AccountTotal, 2), False, 0, "Sub.Tot.")
                            If rbPartywise.Checked Then
                                ' The span here is From to To without the extra day used in the
                                ' main loop; e.g. 10000 at rate 12 over 30 days with 365 gives
                                ' 10000*12*30/36500 = 98.63.
                                DayCount = DateDiff(DateInterval.Day, (CDate(txtFromDate.Text)), (CDate(txtToDate.Text)))
                                intPeriodAmount = Math.Round(((CDec(ds.Tables(0).Rows(i).Item("Value")) * CDec(txtRate.Text)) * DayCount) / (Val(txtIntrDays.Text) * 100), 2)
                                FinalTotalAmount = intPeriodAmount + AccountTotal
                            Else
                                DayCount = DateDiff(DateInterval.Day, (CDate(txtFromDate.Text)), (CDate(txtToDate.Text)))
                                intPeriodAmount = Math.Round((CDec(ds.Tables(0).Rows(i).Item("Value"))) / Val(txtIntrDays.Text) * DayCount, 2)
                                FinalTotalAmount = intPeriodAmount + AccountTotal
                            End If
                            RX.Fields("Int.Days", DayCount, False, 0, "Sub.Tot.")
                            RX.Fields(BalanceLable, intPeriodAmount, False, 0, "Sub.Tot.")

                            If chkCrDr.Checked Then
                                ' The Dr/Cr side is chosen by GroupFinalAmount, the sum from
                                ' earlier rows of this loop, not by this row's final amount; the
                                ' first row, with that sum at 0, goes to Cr.Amt.
                                If GroupFinalAmount > 0 Then
                                    RX.Fields("Dr.Amt", FinalTotalAmount, False, 0, "Sub.Tot.")
                                    RX.Fields("Cr.Amt", 0D, False, 0, "Sub.Tot.")
                                Else
                                    RX.Fields("Dr.Amt", 0D, False, 0, "Sub.Tot.")
                                    RX.Fields("Cr.Amt", Math.Abs(FinalTotalAmount), False, 0, "Sub.Tot.")
                                End If

                                RX.Fields("Cr.Product", TotalCreditProductAmount, False, 0, "Sub.Tot.")
                                RX.Fields("Dr.Product", TotalDebitProductAmount, False, 0, "Sub.Tot.")
                                RX.Fields("Cr.Int", TotalCreditIntAmount, False, 0, "Sub.Tot.")
                                RX.Fields("Dr.Int", TotalDebitIntAmount, False, 0, "Sub.Tot.")
                                RX.Fields("Int.Bal", TotalDebitIntAmount - TotalCreditIntAmount, True, 0, "")
                            Else
                                RX.Fields("Bal.Amt", FinalTotalAmount, False, 0, "Sub.Tot.")
                            End If

                            ' Group and report-wide sums grow here; TotalPeriodAmount and
                            ' FinalTotalPeriodAmount_Dr are not updated in this branch.
                            GroupPeriodAmount = GroupPeriodAmount + intPeriodAmount
                            GroupFinalAmount = GroupFinalAmount + FinalTotalAmount
                            TotalAmountDr = TotalAmountDr + intPeriodAmount
                            TotalAmountCr = TotalAmountCr + FinalTotalAmount
                        Next

                    End If

                    ' Closing total for the last filter group, which the loop never writes since
                    ' its last row has no next row to compare.
                    If cmbFilter.Text.Trim <> "" Then
                        RX.InsertRow()
                        ' IIf evaluates both branches, so GetAccountName is called even when
                        ' strAcName is the value used.
                        RX.Fields("Account", IIf(.Rows.Count > 0, strAcName, Services.GetAccountName(AccountId, conn, True)), False, 0, "Sub.Tot.")
                        RX.Fields("RefAccount", strfilter & " Total", True, 0, "")
                        If cmbFilter.Text.Trim.ToUpper Like "SLIP*" Then
                            RX.Fields(cmbFilter.Text.Trim(), CStr(Val(strGrpAcName)), False, 0, "Sub.Tot.")
                        Else
                            RX.Fields(cmbFilter.Text.Trim(), strGrpAcName, False, 0, "Sub.Tot.")
                        End If

                        RX.Fields("Debit", TotalPeriodAmount_Dr, True, 0, "")
                        RX.Fields("Credit", TotalPeriodAmount_Cr, True, 0, "")
                        RX.Fields("Balance", TotalPeriodAmount_Dr - TotalPeriodAmount_Cr, True, 0, "")
                        RX.Fields(BalanceLable, GroupPeriodAmount, True, 0, "")

                        If chkCrDr.Checked Then
                            If GroupFinalAmount > 0 Then
                                RX.Fields("Dr.Amt", GroupFinalAmount, True, 0, "")
                                RX.Fields("Cr.Amt", 0D, True, 0, "")
                            Else
                                RX.Fields("Dr.Amt", 0D, True, 0, "")
                                RX.Fields("Cr.Amt", Math.Abs(GroupFinalAmount), True, 0, "")
                            End If

                            RX.Fields("Cr.Product", TotalCreditProductAmount, False, 0, "Sub.Tot.")
                            RX.Fields("Dr.Product", TotalDebitProductAmount, False, 0, "Sub.Tot.")
                            RX.Fields("Cr.Int", TotalCreditIntAmount, False, 0, "Sub.Tot.")
                            RX.Fields("Dr.Int", TotalDebitIntAmount, False, 0, "Sub.Tot.")
                            RX.Fields("Int.Bal", TotalDebitIntAmount - TotalCreditIntAmount, True, 0, "")

                            RX.Fields("TDSAmount", TotalTDSAmount, False, 0, "Sub.Tot.")
                        Else
                            RX.Fields("Bal.Amt", GroupFinalAmount, True, 0, "")
                        End If
                    End If
                    ' Closing total row for the last account, written for every report type.
                    RX.InsertRow()


                    ' In this class conn is closed on the denied-privilege path in LoadMe and when
                    ' the form closes; this guard reopens it before it is passed to GetAccountName.
                    If conn.State = ConnectionState.Closed Then conn.Open()

                    ' As with the other IIf calls, GetAccountName runs even when rows exist, and
                    ' it receives the connection checked above.
                    RX.Fields("Account", IIf(.Rows.Count > 0, strAcName, Services.GetAccountName(Val(AccountId), conn, True)), False, 0, "Sub.Tot.")
                    If cboReportType.SelectedIndex = 0 Then
                        RX.Fields("RefAccount", "Account Total", True, 0, "")
                    End If
                    If cmbFilter.Text.Trim <> "" Then
                        If cmbFilter.Text.Trim.ToUpper Like "*DATE" Then
                            RX.Fields(cmbFilter.Text.Trim(), CDate(strGrpAcName), False, 0, "Sub.Tot.")
                        ElseIf cmbFilter.Text.Trim.ToUpper Like "SLIP*" Then
                            RX.Fields(cmbFilter.Text.Trim(), CStr(Val(strGrpAcName)), False, 0, "Sub.Tot.")
                        Else
                            RX.Fields(cmbFilter.Text.Trim(), strGrpAcName, False, 0, "Sub.Tot.")
                        End If
                    End If
                    RX.Fields("Debit", TotalBalDrAmout, True, 0, "")
                    RX.Fields("Credit", TotalBalCrAmout, True, 0, "")
                    RX.Fields("Balance", TotalBalDrAmout - TotalBalCrAmout, True, 0, "")
                    RX.Fields(BalanceLable, TotalPeriodAmount, True, 0, "")

                    If chkCrDr.Checked Then
                        If FinalTotalPeriodAmount_Dr > 0 Then
                            RX.Fields("Dr.Amt", FinalTotalPeriodAmount_Dr, True, 0, "")
                            RX.Fields("Cr.Amt", 0D, True, 0, "")
                        Else
                            RX.Fields("Dr.Amt", 0D, True, 0, "")
                            RX.Fields("Cr.Amt", Math.Abs(FinalTotalPeriodAmount_Dr), True, 0, "")
                        End If
                        RX.Fields("Cr.Product", TotalCreditProductAmount, True, 0, "")
                        RX.Fields("Dr.Product", TotalDebitProductAmount, True, 0, "")
                        RX.Fields("Cr.Int", TotalCreditIntAmount, True, 0, "")
                        RX.Fields("Dr.Int", TotalDebitIntAmount, True, 0, "")
                        RX.Fields("Int.Bal", TotalDebitIntAmount - TotalCreditIntAmount, True, 0, "")
                        RX.Fields("TDSAmount", TotalTDSAmount, True, 0, "")
                    Else
                        RX.Fields("Bal.Amt", FinalTotalPeriodAmount_Dr, True, 0, "")
                    End If

                    ' Grand total row. Debit and Credit come from sums that are never reset.
                    ' Balance and the Debit/Credit Balance label come from their difference.
                    RX.InsertRow()
                    Dim BalanceBameen As String

                    ' Zero counts as a debit balance; e.g. debits 500 and credits 800 give -300,
                    ' labelled " Credit Balance " with Balance -300.00.
                    If AccountDrTotal - AccountCrTotal >= 0 Then
                        BalanceBameen = " Debit Balance "
                    Else
                        BalanceBameen = " Credit Balance "
                    End If
                    If cmbFilter.Text.Trim <> "" Then
                        If cmbFilter.Text.Trim.ToUpper Like "*DATE" Then
                            RX.Fields(cmbFilter.Text.Trim(), CDate(strGrpAcName), False, 0, "Sub.Tot.")
                        ElseIf cmbFilter.Text.Trim.ToUpper Like "SLIP*" Then
                            RX.Fields(cmbFilter.Text.Trim(), CStr(Val(strGrpAcName)), False, 0, "Sub.Tot.")
                        Else
                            RX.Fields(cmbFilter.Text.Trim(), strGrpAcName, False, 0, "Sub.Tot.")
                        End If
                    End If
                    RX.Fields("Account", "Total ", True, 0, "")
                    If cboReportType.SelectedIndex = 0 Then
                        RX.Fields("RefAccount", BalanceBameen, True, 0, "")
                    End If
                    RX.Fields("Debit", AccountDrTotal, True, 0, "")
                    RX.Fields("Credit", AccountCrTotal, True, 0, "")
                    RX.Fields("Balance", Math.Round(AccountDrTotal - AccountCrTotal, 2), True, 0, "")
                    ' The interest column of the grand total is TotalAmountDr, every row's
                    ' interest or product across all accounts.
                    RX.Fields(BalanceLable, TotalAmountDr, True, 0, "")

                    If chkCrDr.Checked Then
                        ' The side is chosen from TotalAmountCr, the sum of every row's final
                        ' amount.
                        If TotalAmountCr > 0 Then
                            RX.Fields("Dr.Amt", TotalAmountCr, True, 0, "")
                            RX.Fields("Cr.Amt", 0D, True, 0, "")
                        Else
                            RX.Fields("Dr.Amt", 0D, True, 0, "")
                            RX.Fields("Cr.Amt", Math.Abs(TotalAmountCr), True, 0, "")
                        End If
                        RX.Fields("Cr.Product", TotalCreditProductAmount, True, 0, "")
                        RX.Fields("Dr.Product", TotalDebitProductAmount, True, 0, "")
                        RX.Fields("Cr.Int", TotalCreditIntAmount, True, 0, "")
                        RX.Fields("Dr.Int", TotalDebitIntAmount, True, 0, "")
                        RX.Fields("Int.Bal", TotalDebitIntAmount - TotalCreditIntAmount, True, 0, "")
                        RX.Fields("TDSAmount", TotalTDSAmount, True, 0, "")
                    Else
                        RX.Fields("Bal.Amt", TotalAmountCr, True, 0, "")
                    End If

                    ' Extra lines for simple mode when rbNo is checked, each a label in RefAccount
                    ' and a figure in Debit; the first InsertRow leaves a line holding only the
                    ' account name.
                    If rbPartywise.Checked AndAlso rbNo.Checked Then
                        RX.InsertRow()
                        RX.Fields("Account", IIf(.Rows.Count > 0, strAcName, Services.GetAccountName(Val(AccountId), conn, True)), False, 0, "Sub.Tot.")
                        RX.InsertRow()
                        RX.Fields("Account", IIf(.Rows.Count > 0, strAcName, Services.GetAccountName(Val(AccountId), conn, True)), False, 0, "Sub.Tot.")
                        If cboReportType.SelectedIndex = 0 Then
                            RX.Fields("RefAccount", "Diff.In Products (DR-CR)", True, 0, "")
                        End If
                        ' The "Diff.In Products (DR-CR)" figure is TotalAmountCr, the report-wide
                        ' sum of final amounts.
                        RX.Fields("Debit", TotalAmountCr, True, 0, "")
                        RX.InsertRow()
                        RX.Fields("Account", IIf(.Rows.Count > 0, strAcName, Services.GetAccountName(Val(AccountId), conn, True)), False, 0, "Sub.Tot.")
                        RX.Fields("RefAccount", "Discount Side Days", True, 0, "")
                        ' Side days are shown as entered; this line and the "Vatav Diffrence Rate"
                        ' line below both show txtSidesDays.
                        RX.Fields("Debit", CDec(txtSidesDays.Text), True, 0, "")

                        RX.InsertRow()
                        If cboReportType.SelectedIndex = 0 Then
                            RX.Fields("RefAccount", "Discount Product on Side Days", True, 0, "")
                        End If
                        RX.Fields("Account", IIf(.Rows.Count > 0, strAcName, Services.GetAccountName(Val(AccountId), conn, True)), False, 0, "Sub.Tot.")
                        RX.Fields("Debit", 0D, True, 0, "")

                        RX.InsertRow()
                        RX.Fields("Account", IIf(.Rows.Count > 0, strAcName, Services.GetAccountName(Val(AccountId), conn, True)), False, 0, "Sub.Tot.")
                        RX.Fields("RefAccount", "Vatav Diffrence Rate ", True, 0, "")
                        RX.Fields("Debit", CDec(txtSidesDays.Text), True, 0, "")

                        RX.InsertRow()
                        RX.Fields("Account", IIf(.Rows.Count > 0, strAcName, Services.GetAccountName(Val(AccountId), conn, True)), False, 0, "Sub.Tot.")
                        RX.Fields("RefAccount", "Vatav Diffrence Amount", True, 0, "")
                        ' Interest on TotalAmountCr for the side days only, e.g. 36500 at rate 12
                        ' with 5 side days and 365 interest days gives 36500*12*5/36500 = 60.00.
                        intPeriodAmount = Math.Round(((TotalAmountCr * CDec(txtRate.Text)) * CDbl(txtSidesDays.Text)) / (Val(txtIntrDays.Text) * 100), 2)
                        RX.Fields("Debit", intPeriodAmount, True, 0, "")

                        RX.InsertRow()
                        RX.Fields("Account", IIf(.Rows.Count > 0, strAcName, Services.GetAccountName(Val(AccountId), conn, True)), False, 0, "Sub.Tot.")
                        RX.Fields("RefAccount", "Balance Amount", True, 0, "")
                        ' Both Balance Amount and Net Amount show the running balance of the last
                        ' account walked, rounded to 2 places.
                        RX.Fields("Debit", Math.Round(AccountTotal, 2), True, 0, "")


                        RX.InsertRow()
                        RX.Fields("Account", IIf(.Rows.Count > 0, strAcName, Services.GetAccountName(Val(AccountId), conn, True)), False, 0, "Sub.Tot.")
                        RX.Fields("RefAccount", "Net Amount", True, 0, "")
                        RX.Fields("Debit", Math.Round(AccountTotal, 2), True, 0, "")
                    End If
                    If cboReportType.SelectedIndex = 0 Then
                        ' In per-row reports the account becomes a group heading and its column is
                        ' hidden.
                        RX.GroupText("Account")
                        RX.HideColumn("Account")
                    End If
                    If cmbFilter.Text.Trim <> "" Then
                        ' The filter column is grouped and hidden for every report type, addressed
                        ' by the filter label rather than the data column name.
                        RX.GroupText(cmbFilter.Text.Trim())
                        RX.HideColumn(cmbFilter.Text.Trim())
                    End If
                    ' chkSinglePage sets SlReport's lLetter flag.
                    RX.lLetter = chkSinglePage.Checked
                    pBar.ResetText()
                    RX.cRptCaption = "Intreset Report"

                    ' The second caption shows both dates as dd-MM-yyyy, the rate as typed and
                    ' "(Simple)" for the simple option or "(Product)" otherwise.
                    RX.cRptCaption2 = " Intreset Report, From " + CDate(txtFromDate.Text).ToString("dd-MM-yyyy") + " to " + CDate(txtToDate.Text).ToString("dd-MM-yyyy") + " Rate Of Interest " & txtRate.Text & ", (" + IIf(rbPartywise.Checked, "Simple", "Product") + ")"
                    ' Shown inside the MDI parent set in LoadMe.
                    RX.ShowReport(Me.MdiParent, 0, True, False)
                End With


                Exit Sub
            Else
                MessageBox.Show("No record are found......", "GARRETRA Message")
                Exit Sub

            End If
        Catch ex As Exception
            ' Any failure after the query is built, including a CDec or CDate of bad text in the
            ' loop, ends here with a message titled "LoadReport" and no report.
            MessageBox.Show(ex.Message, "LoadReport")
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Calls the GetOpeningBalance stored procedure for one account, company and start year and
    ''' returns a one-row table with RefAccount, Value, Company, CoShrtName, Remarks, Tallied,
    ''' PartyStatus and TransID, the shape read by the fallback branch of LoadReport.
    ''' </summary>
    Private Function GetOpeningBalance(ByVal mFromDate As Date, ByVal mAccountID As Integer, ByVal mStartingYear As Integer, ByVal mCompanyID As Integer, ByVal mysqlConn As MySqlConnection) As DataTable
        Dim _Opening As Double = 0
        Dim mCompanyName As String = ""
        Dim mCompanyShrt As String = ""
        Dim mTallied As String = ""
        Dim mPartyStatus As String = ""
        Dim mTransID As Integer = 0
        Dim mAccTransID As Integer = 0
        Dim dt As New DataTable("OpTable")
        Dim sqlConn As MySqlConnection = Nothing
        Dim sqlComm As MySqlCommand = Nothing
        Try
            ' The given connection is opened if closed and is not closed by this function.
            If mysqlConn.State = ConnectionState.Closed Then mysqlConn.Open()
            sqlComm = New MySqlCommand("GetOpeningBalance", mysqlConn)
            With sqlComm
                .CommandType = CommandType.StoredProcedure
                ' The From date goes to the procedure as yyyy-MM-dd text.
                .Parameters.AddWithValue("pFromDate", Format(mFromDate, "yyyy-MM-dd"))
                .Parameters.AddWithValue("pAcTrnasID", mAccountID)
                .Parameters.AddWithValue("pStartYr", mStartingYear)
                .Parameters.AddWithValue("pCompanyID", mCompanyID)

                ' The o-prefixed parameters are added with their starting values and read back by
                ' the same names after the call.
                .Parameters.AddWithValue("oOpening", _Opening)
                .Parameters.AddWithValue("oCompanyName", mCompanyName)
                .Parameters.AddWithValue("oCompanyShrt", mCompanyShrt)
                .Parameters.AddWithValue("oTallied", mTallied)
                .Parameters.AddWithValue("oStatus", mPartyStatus)
                .Parameters.AddWithValue("oTransID", mTransID)
                .Parameters.AddWithValue("oacid", mAccTransID)
                .ExecuteNonQuery()

                _Opening = .Parameters.Item("oOpening").Value
                mCompanyName = .Parameters.Item("oCompanyName").Value
                mCompanyShrt = .Parameters.Item("oCompanyShrt").Value
                mTallied = .Parameters.Item("oTallied").Value
                mPartyStatus = .Parameters.Item("oStatus").Value
                mTransID = .Parameters.Item("oTransID").Value
                mAccTransID = .Parameters.Item("oacid").Value

                ' Columns are declared after the call; the catch branch declares the same list, so
                ' a change to one belongs in both to keep the table's shape the same on either
                ' path.
                dt.Columns.Add("RefAccount", System.Type.GetType("System.String")).ColumnName = "RefAccount"
                dt.Columns.Add("Value", System.Type.GetType("System.Double")).ColumnName = "Value"
                dt.Columns.Add("Company", System.Type.GetType("System.String")).ColumnName = "Company"
                dt.Columns.Add("CoShrtName", System.Type.GetType("System.String")).ColumnName = "CoShrtName"
                dt.Columns.Add("Remarks", System.Type.GetType("System.String")).ColumnName = "Remarks"
                dt.Columns.Add("Tallied", System.Type.GetType("System.String")).ColumnName = "Tallied"
                dt.Columns.Add("PartyStatus", System.Type.GetType("System.String")).ColumnName = "PartyStatus"
                dt.Columns.Add("TransID", GetType(Integer)).ColumnName = "TransID"

                Dim newRow As DataRow = dt.NewRow
                newRow("RefAccount") = "Opening Balance"
                newRow("Value") = _Opening
                newRow("Company") = mCompanyName
                newRow("CoShrtName") = mCompanyShrt
                ' The From date is joined into Remarks by string concatenation, so its text
                ' follows the current culture's date format.
                newRow("Remarks") = "Opening Balance [ " & mFromDate & " ]"
                newRow("Tallied") = mTallied
                newRow("PartyStatus") = mPartyStatus
                newRow("TransID") = mTransID
                dt.Rows.Add(newRow)
                newRow = Nothing

            End With
        Catch ex As Exception
            ' The MySQL no-data message, compared in upper case on both sides, is treated as no
            ' opening: a row with Value 0 and the company names fetched through Services is
            ' returned instead.
            If ex.Message.ToUpper = "No data - zero rows fetched, selected, or processed".ToUpper Then
                dt.Columns.Add("RefAccount", System.Type.GetType("System.String")).ColumnName = "RefAccount"
                dt.Columns.Add("Value", System.Type.GetType("System.Double")).ColumnName = "Value"
                dt.Columns.Add("Company", System.Type.GetType("System.String")).ColumnName = "Company"
                dt.Columns.Add("CoShrtName", System.Type.GetType("System.String")).ColumnName = "CoShrtName"
                dt.Columns.Add("Remarks", System.Type.GetType("System.String")).ColumnName = "Remarks"
                dt.Columns.Add("Tallied", System.Type.GetType("System.String")).ColumnName = "Tallied"
                dt.Columns.Add("PartyStatus", System.Type.GetType("System.String")).ColumnName = "PartyStatus"
                dt.Columns.Add("TransID", GetType(Integer)).ColumnName = "TransID"
                Dim newRow As DataRow = dt.NewRow
                newRow("RefAccount") = "Opening Balance"
                newRow("Value") = 0
                newRow("Company") = Services.GetCompanyName(mCompanyID, Nothing, "")
                newRow("CoShrtName") = Services.GetCompanyShortName(mCompanyID, "", Nothing)
                newRow("Remarks") = "Opening Balance"
                newRow("Tallied") = "0"
                newRow("PartyStatus") = "0"
                newRow("TransID") = 0
                dt.Rows.Add(newRow)
                newRow = Nothing
            Else
                ' Other errors show a message and return dt as it stands, which may have no
                ' columns.
                MessageBox.Show(ex.Message, "GetOpeningBalance")
            End If
        Finally
            If Not IsNothing(sqlConn) Then If sqlConn.State = ConnectionState.Open Then sqlConn.Close()
            sqlComm.Dispose()
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Loads every account, ordered by name, into the shared grid, then sets lblAccount from the
    ''' current strAccount.
    ''' </summary>
    Private Sub btnAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccount.Click
        Dim dtbl As New DataTable
        Dim strSQL As String = ""
        strSQL = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a   " +
                    " order by 2;"
        Using da As New MySqlDataAdapter(strSQL, conn)
            da.Fill(dtbl)
        End Using
        ' LoadCursor receives the current strAccount along with the table.
        GridList1.LoadCursor(dtbl, "", False, 0, True, strAccount, "SELECTION", "sFieldText")
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            ' Drops the first two and last two characters of strAccount to leave the ids for this
            ' query's own "in (...)".
            Dim new_str As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim dbl As New DataTable
            strSQL = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a   " +
                    " where a.trnasId in (" + new_str + ")" +
                    " order by 2;"
            Using da1 As New MySqlDataAdapter(strSQL, conn)
                da1.Fill(dbl)
            End Using

            ' One id, with no comma, shows that account's name; several show "All" when the
            ' matched rows equal the full account count and "Selective" otherwise, e.g. 3 chosen
            ' of 3 gives "All", 2 of 3 "Selective".
            If strAccount.Split(",").Length = 1 Then
                If dbl.Rows.Count > 0 Then lblAccount.Text = dbl.Rows(0).Item(1)
            Else
                If dbl.Rows.Count = dtbl.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            dbl.Dispose()
        End If

        ' Ends by showing the grid with this button's caption as Tag.
        GridListValid(sender)
    End Sub
    ''' <summary>
    ''' Same pattern for companies, but a selection also moves nCompid, which picks the header
    ''' company in LoadReport.
    ''' </summary>
    Private Sub btnCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompany.Click
        Dim dtbl As New DataTable
        Dim strSQL As String = ""
        strSQL = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a   " +
                    " order by 2;"
        Using da As New MySqlDataAdapter(strSQL, conn)
            da.Fill(dtbl)
        End Using


        ' Unlike the account and group lists, this one passes True and nCompid to LoadCursor.
        GridList1.LoadCursor(dtbl, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            Dim new_str As String = strComp.Substring(2, strComp.Length - 4)
            Dim dbl As New DataTable

            strSQL = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a   " +
                    " where a.trnasId in (" + new_str + ")" +
                    " order by 2;"
            Using da1 As New MySqlDataAdapter(strSQL, conn)
                da1.Fill(dbl)
            End Using
            If strComp.Split(",").Length = 1 Then
                If dbl.Rows.Count > 0 Then
                    lblCompany.Text = dbl.Rows(0).Item(1)
                    ' With one company chosen, nCompid becomes its id.
                    nCompid = dbl.Rows(0).Item(0)
                End If
            Else
                ' With several, nCompid becomes the first matched company in name order, since dbl
                ' is ordered by CoName.
                nCompid = dbl.Rows(0).Item(0)
                If dbl.Rows.Count = dtbl.Rows.Count Then
                    lblCompany.Text = "All"

                Else
                    lblCompany.Text = "Selective"
                End If
            End If
            dbl.Dispose()
        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Same pattern for account groups from acgroupmaster; strSchedule filters ledger accounts by
    ''' their group id in LoadReport.
    ''' </summary>
    Private Sub btnSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchedule.Click
        Dim dtbl As New DataTable
        Dim strSQL As String = ""
        strSQL = "select a.trnasid, a.AcGpName  from acgroupmaster a " +
                    " order by 2;"
        Using da As New MySqlDataAdapter(strSQL, conn)
            da.Fill(dtbl)
        End Using


        GridList1.LoadCursor(dtbl, "", False, 0, True, strSchedule, "SELECTION", "sFieldText")
        If strSchedule = "" Then
            lblSchedule.Text = "All"
        Else
            Dim new_str As String = strSchedule.Substring(2, strSchedule.Length - 4)
            Dim dbl As New DataTable

            strSQL = "select a.trnasid, a.AcGpName  from acgroupmaster a " +
                    " where a.trnasId in (" + new_str + ")" +
                    " order by 2;"
            Using da1 As New MySqlDataAdapter(strSQL, conn)
                da1.Fill(dbl)
            End Using
            If strSchedule.Split(",").Length = 1 Then
                If dbl.Rows.Count > 0 Then lblSchedule.Text = dbl.Rows(0).Item(1)
            Else
                If dbl.Rows.Count = dtbl.Rows.Count Then
                    lblSchedule.Text = "All"
                Else
                    lblSchedule.Text = "Selective"
                End If

            End If
            dbl.Dispose()
        End If
        GridListValid(sender)
    End Sub
    ''' <summary>
    ''' Escape or F9 acts as the Back button.
    ''' </summary>
    Private Sub frmInsertReport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then btnBack_Click(btnBack, Nothing)
    End Sub
    ''' <summary>
    ''' Runs LoadReport only when an account or account group is chosen; a company choice alone is
    ''' not enough.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim strSQL As String = ""
        Try
            If strAccount <> "" OrElse strSchedule <> "" Then
                LoadReport()
            Else
                MessageBox.Show("Account Group or Account are not selected ", "GARRETRA Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            ' LoadReport handles errors inside its own Try, so this shows failures from the parts
            ' before it, such as a From or To date that CDate cannot read while the SQL is built.
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
