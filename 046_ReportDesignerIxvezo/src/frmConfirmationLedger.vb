' Builds a confirmation-ledger report from MySQL data, using a parameter form for the period,
' remarks and account, group and company filters. The constructor opens one connection that every
' later query on the form reuses. LoadMe checks the accounting-report privilege, fills the default
' dates and the company label, loads the letter header and footer, and then shows the form. The
' Account, Schedule and Company buttons share one GridList picker. When the picker validates, its
' selection is stored in strAccount, strSchedule or strComp, and that button's handler runs again
' to refresh its label. OK runs LoadReport, which sends one UNION query for opening balances and
' period entries, writes the rows into an SlReport with running balances per account, and shows
' the report.
Imports MySql.Data.MySqlClient

Public Class frmConfirmationLedger
    ''' <summary>
    ''' Built in the constructor from the database name. It supplies the connection string, the
    ''' company's decimal count, ad hoc queries and company name lookups.
    ''' </summary>
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and passed to every adapter, the privilege check and
    ''' SlReport. LoadMe closes it only when the privilege check fails.
    ''' </summary>
    Dim conn As MySqlConnection
    ''' <summary>
    ''' Numeric format whose decimal count drives rounding. Length - 2 gives the number of decimals:
    ''' "0.000" has length 5, so values round to 3 places. A company with 0 decimals gets "0.",
    ''' which rounds to whole numbers.
    ''' </summary>
    Dim coDecimalFormat As String
    ''' <summary>
    ''' Database name, handed on to SlReport and to the letter-format form.
    ''' </summary>
    Dim dtname As String
    ''' <summary>
    ''' Only its first four characters are read, as the year for the default From date.
    ''' </summary>
    Dim _GolbalDate As String = ""
    ''' <summary>
    ''' Company the report is run for. LoadReport joins companymaster b on this id for the Company,
    ''' Signatures and Person columns.
    ''' </summary>
    Dim iCompanyid As Integer
    Dim dTable As New DataTable
    Dim dTable2 As New DataTable
    ''' <summary>
    ''' Starts as the LoadMe company and is passed to the company picker's LoadCursor.
    ''' </summary>
    Dim nCompid As Integer = 0
    ''' <summary>
    ''' Filters are held as parenthesised id lists, which the query appends after IN. LoadMe writes
    ''' "( 7 )". An empty string means no filter, and the label then shows "All". Callers strip the
    ''' wrapping with Substring(2, Length - 4), so exactly two characters must sit on each side of
    ''' the ids.
    ''' </summary>
    Dim strComp As String = ""
    Dim strAccount As String = ""
    Dim strSchedule As String = ""
    ''' <summary>
    ''' Holds zero or one row with LetterHeader and LetterFooter text. It is public and is handed by
    ''' reference to frmLetterFormat.
    ''' </summary>
    Public dtLetter As New DataTable
    ''' <summary>
    ''' Opens the connection right away, so a connection failure surfaces as an exception from New,
    ''' before LoadMe can run.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)
        InitializeComponent()
        dtname = databaseName
        ' Default of two decimals until LoadMe reads the company setting.
        coDecimalFormat = "0.00"
        Services = New RaldaDor.Services.Fetch(databaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
    End Sub
    ''' <summary>
    ''' Must be called after New. On success it ends by showing the form as an MDI child. Any
    ''' exception inside the Try is swallowed and the form is still shown, possibly with partly
    ''' filled fields.
    ''' </summary>
    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal golbalUser As Integer)
        Dim lSql As String = ""
        ' This local table holds the reportsetting rows and is disposed in the Finally block.
        Dim dTable2 As New DataTable

        Try
            Using objPrev As New GARRETRA.Users.Privileges
                If objPrev.GetStandardPrivilege(golbalUser, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.ACCOUNTING_REPORT, conn) = False Then
                    MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Closing the shared connection leaves the form unusable, which matches the
                    ' form never being shown on this path.
                    conn.Close()
                    ' Leaving here still runs the Finally block, but it skips Me.Show, so a user
                    ' without the privilege never sees the form.
                    Exit Sub
                End If
            End Using

            Me.iCompanyid = pCompanyid
            Me.MdiParent = parent
            Me.Text = "Report Parameters"

            _GolbalDate = GolbalDate
            ' Builds "0." followed by one zero per company decimal. With 2 decimals, Space(2)
            ' becomes "  ", which becomes "00", giving "0.00".
            coDecimalFormat = "0." + Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, conn)), " ", "0")

            ' The default From date is 1 April of the year in the first four characters of
            ' GolbalDate. A value starting "2023" gives 01-04-2023. Date.Parse reads "01-04-yyyy"
            ' under the current culture.
            txtFromDate.Text = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            ' The default To date is today, in the same dd-MM-yyyy text form that LoadReport later
            ' converts with CDate.
            txtToDate.Text = Now.Date.Date.ToString("dd-MM-yyyy")
            ' Rows(0) throws when the company id has no row. The empty Catch absorbs that, so the
            ' remaining setup steps are skipped.
            lblCompany.Text = Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & pCompanyid).Tables(0).Rows(0).Item(0)
            ' By default the report is limited to the opening company, for example "( 7 )".
            strComp = "( " & pCompanyid & " )"
            ' Columns are rebuilt on each call so that repeated LoadMe calls do not add duplicate
            ' columns.
            Me.dtLetter.Columns.Clear()
            Me.dtLetter.Columns.Add("LetterHeader", Type.GetType("System.String"))
            Me.dtLetter.Columns.Add("LetterFooter", Type.GetType("System.String"))
            nCompid = pCompanyid
            Me.dtLetter.Rows.Clear()

            ' The letter text is looked up by report caption. Only the first matching row is used.
            lSql = "select * from reportsetting where rptcaption = 'Confirmation Ledger'"
            Using cmd As New MySqlDataAdapter(lSql, conn)
                cmd.Fill(dTable2)
            End Using
            If dTable2.Rows.Count > 0 Then
                ' An empty value array adds a row of nulls, which the next two lines then
                ' overwrite.
                Me.dtLetter.Rows.Add(New Object() {})
                ' A DBNull header or footer becomes an empty string, so later copies into the
                ' report never carry DBNull.
                Me.dtLetter.Rows(0).Item(0) = IIf(dTable2.Rows(0).Item("LetterHeader") Is DBNull.Value, "", dTable2.Rows(0).Item("LetterHeader"))
                Me.dtLetter.Rows(0).Item(1) = IIf(dTable2.Rows(0).Item("LetterFooter") Is DBNull.Value, "", dTable2.Rows(0).Item("LetterFooter"))
            End If
        Catch ex As Exception
        Finally
            ' Runs on success, on a swallowed exception and on the privilege exit alike.
            dTable2.Dispose()
        End Try
        ' Reached after the Catch as well, so setup errors do not stop the form from opening.
        Me.Show()

    End Sub

    ''' <summary>
    ''' Returns from picker mode to parameter mode. It hides the picker, clears its search text and
    ''' brings back OK and Cancel.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        btnBack.Visible = False
        btnOk.Visible = True
        btnCancel.Visible = True
    End Sub
    ''' <summary>
    ''' Lays the picker over Panel1 and records which button opened it. The Validating handler
    ''' dispatches on this Tag, so the button captions must be exactly "Account", "Schedule" or
    ''' "Company".
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)
        GridList1.Visible = True
        GridList1.Tag = CType(sender, Button).Text
        ' Offsets the picker 2 pixels up and left of Panel1 and makes it slightly smaller, so it
        ' covers the panel's contents.
        GridList1.Top = Panel1.Top - 2
        GridList1.Left = Panel1.Left - 2
        GridList1.Width = Panel1.Width - 2
        GridList1.Height = Panel1.Height - 5
        btnBack.Visible = True
        ' OK and Cancel are hidden while a selection is open, so a report cannot be run part way
        ' through picking.
        btnOk.Visible = False
        btnCancel.Visible = False
        GridList1.BringToFront()
        GridList1.txt_search.Focus()
    End Sub

    ''' <summary>
    ''' Acts only while the picker is visible. It stores the picked ids for the button recorded in
    ''' Tag, then calls that button's handler again. The handler reloads the list, recomputes the
    ''' label and calls GridListValid, so the picker stays open.
    ''' </summary>
    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridList1.Validating
        If GridList1.Visible = True Then
            If GridList1.Tag = "Account" Then
                ' ArrayToStrList turns the picked values into the list string that LoadReport
                ' inserts after IN.
                strAccount = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnAccount_Click(btnAccount, Nothing)
            ElseIf GridList1.Tag = "Schedule" Then
                strSchedule = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnSchedule_Click(btnSchedule, Nothing)
            ElseIf GridList1.Tag = "Company" Then
                strComp = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnCompany_Click(btnCompany, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' LoadReport has its own Try, so only exceptions raised before that Try reach this Catch.
    ''' Examples are a CDate failure on unreadable date text while the SQL is built, or a failure in
    ''' the SlReport constructor.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim lSql As String = ""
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
    ''' Builds, fills and shows the ledger. One query returns the opening and period rows for every
    ''' selected account. One pass over the rows then writes the detail lines, the running balance
    ''' and the two total lines for each account.
    ''' </summary>
    Private Sub LoadReport()
        Dim lSQL As String = ""
        Dim lDs As New DataSet
        Dim dTable As New DataTable
        Dim dtVal As New DataTable
        Dim dTable2 As New DataTable
        Dim mBalance As Decimal = 0
        Dim mTotDR As Decimal = 0
        Dim mTotCR As Decimal = 0
        Dim VoucherDescr As String = ""
        Dim GrpPar As String = ""
        Dim mClosing As String = ""
        ' The report shares the form's open connection and company id.
        Dim rpt As New SlReport(dtname, iCompanyid, conn)
        Dim mAcTrnasID As String = ""
        Dim mAcGpTrnasID As String = ""
        Dim mCoTrnasID As String = ""
        Dim Slipno As String = ""
        Dim mOpTableDrAmt As Decimal = 0
        Dim mOpTableCrAmt As Decimal = 0
        Dim mOpTable As New DataTable
        Dim RowCnt As Integer = 0
        Dim mGrandTotalQty As Decimal = 0
        Dim mGrandTotalAmount As Decimal = 0
        Dim mGrandTotalPurchase As Decimal = 0
        Dim mGrandTotalGrandTotal As Decimal = 0
        Dim mOpTableBalAmt As Decimal = 0
        Dim mGrandOpTableBalAmt As Decimal = 0

        Dim lRecordFound As Boolean = True

        Dim mGrandOpTableDrAmt As Decimal = 0
        Dim mGrandOpTableCrAmt As Decimal = 0
        Dim mGrandDr As Decimal = 0
        Dim mGrandCr As Decimal = 0

        ' Strips two characters of wrapping from each end: "( 5,9 )" has length 7, so Substring(2,
        ' 3) gives "5,9".
        If strAccount <> "" Then mAcTrnasID = strAccount.Substring(2, strAccount.Length - 4)
        If strSchedule <> "" Then mAcGpTrnasID = strSchedule.Substring(2, strSchedule.Length - 4)
        If mCoTrnasID <> "" Then mCoTrnasID = strComp.Substring(2, strComp.Length - 4)

        ' The first branch gives opening rows. For each account and AcYear it sums all entries
        ' dated before the From date and places the net on one side only. For example, Dr 1500
        ' against Cr 400 gives DrAmount 1100 and CrAmount 0. Entries with BillId -100 are dated
        ' one day earlier for this test, so one dated on the From date counts as opening. The
        ' opening row is stamped with the From date and the fixed ClearingDate that the loop later
        ' blanks. Because AcYear is in the GROUP BY, an account can get one opening row per year.
        lSQL = "SELECT 'Opening' AS RefAcName,'' CoName,'' CoShtName,        a.AcName as Account,a.AcFlatno Address1, a.AcStreetrd Address2, a.AcOthers Address3, " _
        & " ifnull(a.CityName,'') CityName, a.`AcPAN`, 0 AS ComID, companymaster.CoAYear AS CoAcYear,'' AS GrpAcName,'' AS BrokerName, " _
        & "      0 TrnasID,0 VoucherNo,'' Bill,'' Tallied,'' PartyStatus,0 RefAcTrnasID, " _
        & "      case when sum(garretra.DrAmount) - sum(garretra.CrAmount) > 0 then sum(garretra.DrAmount) - sum(garretra.CrAmount) else 0 end DrAmount, " _
        & "      case when sum(garretra.DrAmount) - sum(garretra.CrAmount) < 0 then sum(garretra.CrAmount) - sum(garretra.DrAmount) else 0 end CrAmount, " _
        & "      '' MenuType,cast('" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' as Date) AcDate,0 PayDays,'' ChequeNo,'' ChequeDate,0 RecType,0 TotalPcs,0 PayDays, " _
        & "0 TotalQty,0 LessQty,'' Remark,0 Slips,'' PostingDate,Cast( '1979-05-26' as Date) ClearingDate,0 EPTID,garretra.AcYear,garretra.AcTrnasID, " _
        & "       cast(concat('" & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & "' , ' to ','" & CDate(txtToDate.Text).ToString("dd-MM-yyyy") & "' ) as Char) PeriodOf, " _
        & "cast(concat('" & CDbl(CDate(txtFromDate.Text).ToString("yyyy")) + 1 & "', '-','" & CDbl(CDate(txtToDate.Text).ToString("yyyy")) + 1 & "') as char) AsseYear, " _
        & "       b.CoName as Company, b.Destination Signatures, b.CoPerson Person, @Remarks Remarks, garretra.`Remarks`  Narration" _
        & " FROM garretra " _
        & " left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) " _
        & " left JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) " _
        & "LEFT OUTER JOIN accountmaster GroupAcMatr ON " _
        & " (garretra.RefGCODE = GroupAcMatr.TrnasID) " _
        & "LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID " _
        & "LEFT OUTER JOIN accountmaster BrokerAcMastr ON " _
        & " (garretra.bcd = BrokerAcMastr.TrnasID) " _
        & " left JOIN companymaster b ON (" & iCompanyid & " = b.TrnasID) " _
                & "        WHERE " _
        & "CASE WHEN garretra.BillId = -100 then DATE_SUB(garretra.AcDate,INTERVAL 1 DAY) else garretra.AcDate end  < '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "'" _
        & IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount & "", "") _
        & IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule & "", "") _
        & IIf(strComp <> "", " AND garretra.CompanyID in " & strComp & "", "") _
        & " group by a.AcName,companymaster.CoAYear , garretra.AcYear,garretra.AcTrnasID " _
        & "Union All " _
        & "SELECT accountmaster.AcName AS RefAcName,companymaster.CoName,companymaster.CoShtName, a.AcName as Account,a.AcFlatno Address1, a.AcStreetrd Address2, a.AcOthers Address3, ifnull(a.CityName,'') CityName,a.`AcPAN`, " _
        & "companymaster.TrnasID AS ComID,companymaster.CoAYear AS CoAcYear,GroupAcMatr.AcName AS GrpAcName," _
        & "BrokerAcMastr.AcName AS BrokerName,garretra.TrnasID,garretra.VoucherNo," _
        & "case when ifnull(garretra.Bill,'') = '' then ifnull(garretra.ChequeNo,'') else ifnull(garretra.Bill,'') end  Bill,garretra.Tallied,garretra.PartyStatus,garretra.RefAcTrnasID,garretra.DrAmount,garretra.CrAmount,garretra.MenuType,garretra.AcDate,garretra.PayDays,garretra.ChequeNo," _
        & "garretra.ChequeDate,garretra.RecType,garretra.TotalPcs,garretra.PayDays,garretra.TotalQty,garretra.LessQty,garretra.Remarks,garretra.Slips,garretra.PostingDate,garretra.ClearingDate, " _
        & "garretra.EPTID,garretra.AcYear,garretra.AcTrnasID," _
        & "cast(concat(concat('01-04-',SUBSTRING(garretra.`AcYear`,1,4)), ' to ',concat('01-04-',SUBSTRING(garretra.`AcYear`,6,4))) as Char) PeriodOf, " _
        & "cast(concat(SUBSTRING(garretra.`AcYear`,1,4) + 1, '-', SUBSTRING(garretra.`AcYear`,6,4) + 1) as char) AsseYear," _
        & "b.CoName as Company, b.Destination Signatures, b.CoPerson Person, @Remarks Remarks, garretra.`Remarks`  Narration FROM garretra " _
        & "left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) " _
        & "left JOIN companymaster " _
        & "ON (garretra.CompanyID = companymaster.TrnasID) " _
        & "LEFT OUTER JOIN accountmaster GroupAcMatr ON " _
        & "(garretra.RefGCODE = GroupAcMatr.TrnasID) " _
        & "LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID " _
        & "LEFT OUTER JOIN accountmaster BrokerAcMastr ON " _
        & "(garretra.bcd = BrokerAcMastr.TrnasID)  " _
        & " left JOIN companymaster b ON (" & iCompanyid & " = b.TrnasID) " _
        & "WHERE Garretra.billid  <> -100 " _
        & IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount & "", "") _
        & IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule & "", "") _
        & " AND garretra.AcDate BETWEEN '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtToDate.Text).ToString("yyyy-MM-dd") & "'" _
        & IIf(strComp <> "", " AND garretra.CompanyID in " & strComp & "", "") _
        & " ORDER BY 4,23,15,16,20,12;"


        Try
            ' The second branch adds each entry dated inside the period, inclusive at both ends,
            ' and leaves out BillId -100 entries. Its PeriodOf runs from 1 April of the year in
            ' AcYear characters 1-4 to 1 April of the year in characters 6-9. AsseYear adds one to
            ' each of those two years. ORDER BY 4,23,15,16,20,12 sorts by Account, AcDate,
            ' VoucherNo, Bill, DrAmount and GrpAcName. Opening rows therefore come ahead of
            ' same-day vouchers numbered above 0.
            Using cmd As New MySqlDataAdapter(lSQL, conn)
                ' Binds the user's remarks text to @Remarks. Both branches return it unchanged as
                ' the Remarks column.
                cmd.SelectCommand.Parameters.AddWithValue("@Remarks", txtRemarks.Text)
                cmd.Fill(lDs, "LoadReport")
            End Using
            ' An empty result shows a message and builds no report.
            lRecordFound = lDs.Tables(0).Rows.Count > 0
            If lRecordFound = True Then

                ' Columns are declared by name before any row is written. Every name passed to
                ' Fields below must appear here. Debit, Credit and Balance use nine #'s followed
                ' by the company's decimal format.
                rpt.AddColumn("Account", "Account", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("TransDate", "TransDate", "D", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("VouchNo", "VouchNo", "C", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("BillNo/ChqNo", "BillNo/ChqNo", "C", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("SlipNo", "SlipNo", "C", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("ClearingDate", "ClearingDate", "D", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("RefAccount", "RefAccount", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("Debit", "Debit", "N", 12, "#########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("Credit", "Credit", "N", 12, "#########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("Balance", "Balance", "N", 12, "#########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("Address1", "Address1", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("Address2", "Address2", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("Address3", "Address3", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("AcPAN", "AcPAN", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("PeriodOf", "PeriodOf", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("AsseYear", "AsseYear", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("Company", "Company", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("Person", "Person", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("Signatures", "Signatures", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("Remarks", "Remarks", "C", 50, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                ' Side is filled from each row's PayDays value.
                rpt.AddColumn("Side", "Side", "N", 5, "########0", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("CityName", "CityName", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                rpt.AddColumn("Narration", "Narration", "C", 50, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                pBar.Visible = True

                Dim lstemptable As New DataTable
                lstemptable = lDs.Tables(0)
                With lstemptable
                    If .Rows.Count > 0 Then
                        ' The bar runs from 1 up to the row count and advances one step per source
                        ' row.
                        pBar.Minimum = 1
                        pBar.Maximum = .Rows.Count
                        pBar.Value = 1
                        pBar.Step = 1
                    End If
                    If .Rows.Count > 0 Then
                        ' Rows of one account must be adjacent, which the ORDER BY on Account
                        ' guarantees. Account changes are detected by comparing names.
                        For idx As Integer = 0 To .Rows.Count - 1
                            ' A new account name starts a group. It prints an "Account :" heading
                            ' and resets every running total, so balances never carry over between
                            ' accounts. A null name is treated as "".
                            If VoucherDescr <> IIf(.Rows(idx).Item("Account") Is DBNull.Value, "", .Rows(idx).Item("Account")) Then
                                VoucherDescr = IIf(.Rows(idx).Item("Account") Is DBNull.Value, "", .Rows(idx).Item("Account"))
                                rpt.AutoWord("Account : " & VoucherDescr, "Autoword", 1)
                                mGrandOpTableDrAmt = 0
                                mGrandOpTableCrAmt = 0
                                mGrandDr = 0
                                mGrandCr = 0
                                mTotDR = 0
                                mTotCR = 0
                                mBalance = 0
                            End If
                            ' Each source row becomes exactly one detail row, whether it is an
                            ' opening row or a period row.
                            rpt.InsertRow()
                            pBar.PerformStep()
                            rpt.Fields("Account", .Rows(idx).Item("Account"), False, 0, "Sub.Tot.")
                            rpt.Fields("Address1", .Rows(idx).Item("Address1"), False, 0, "Sub.Tot.")
                            rpt.Fields("Address2", .Rows(idx).Item("Address2"), False, 0, "Sub.Tot.")
                            rpt.Fields("Address3", .Rows(idx).Item("Address3"), False, 0, "Sub.Tot.")
                            rpt.Fields("CityName", .Rows(idx).Item("CityName"), False, 0, "Sub.Tot.")
                            rpt.Fields("Narration", .Rows(idx).Item("Narration"), False, 0, "Sub.Tot.")
                            rpt.Fields("AcPAN", .Rows(idx).Item("AcPAN"), False, 0, "Sub.Tot.")
                            rpt.Fields("PeriodOf", .Rows(idx).Item("PeriodOf"), False, 0, "Sub.Tot.")
                            rpt.Fields("AsseYear", .Rows(idx).Item("AsseYear"), False, 0, "Sub.Tot.")
                            rpt.Fields("Company", .Rows(idx).Item("Company"), False, 0, "Sub.Tot.")
                            rpt.Fields("Person", .Rows(idx).Item("Person"), False, 0, "Sub.Tot.")
                            rpt.Fields("Signatures", .Rows(idx).Item("Signatures"), False, 0, "Sub.Tot.")
                            rpt.Fields("Remarks", .Rows(idx).Item("Remarks"), False, 0, "Sub.Tot.")
                            rpt.Fields("TransDate", .Rows(idx).Item("AcDate"), False, 0, "Sub.Tot.")
                            Dim NewDate As Date
                            NewDate = CDate(txtToDate.Text)
                            NewDate = NewDate.AddDays(1)
                            ' CInt accepts the 0 that opening rows carry. A DBNull PayDays on a
                            ' period row would throw, and the error would be reported by the Catch
                            ' at the end of this method.
                            rpt.Fields("Side", CInt(.Rows(idx).Item("PayDays")), False, 0, "Sub.Tot.")
                            ' VoucherNo is written as text. Opening rows show "0".
                            rpt.Fields("VouchNo", CStr(.Rows(idx).Item("VoucherNo")), False, 0, "Sub.Tot.")
                            rpt.Fields("BillNo/ChqNo", .Rows(idx).Item("Bill"), False, 0, "Sub.Tot.")
                            ' Val keeps the leading numeric part of Slips, so "12" prints as "12",
                            ' and the result is written back as text.
                            rpt.Fields("SlipNo", CStr(Val(.Rows(idx).Item("Slips"))), False, 0, "Sub.Tot.")
                            ' Rows that carry the fixed opening ClearingDate leave the cell empty.
                            ' Rows without a clearing date also leave it empty. All other rows
                            ' print their clearing date.
                            If Not IsDBNull(.Rows(idx).Item("ClearingDate")) AndAlso CDate(.Rows(idx).Item("ClearingDate")) <> New Date(1979, 5, 26) Then rpt.Fields("ClearingDate", .Rows(idx).Item("ClearingDate"), False, 0, "Sub.Tot.")
                            rpt.Fields("RefAccount", .Rows(idx).Item("RefAcName"), False, 0, "Sub.Tot.")
                            ' The Dr and Cr amounts feed two pairs of totals that are reset and
                            ' summed together, so both total lines show the same Debit and Credit
                            ' figures.
                            rpt.Fields("Debit", CDec(.Rows(idx).Item("DrAmount")), False, 0, "Sub.Tot.")
                            mTotDR += .Rows(idx).Item("DrAmount")
                            mOpTableDrAmt += .Rows(idx).Item("DrAmount")
                            rpt.Fields("Credit", CDec(.Rows(idx).Item("CrAmount")), False, 0, "Sub.Tot.")
                            mTotCR += .Rows(idx).Item("CrAmount")
                            mOpTableCrAmt += .Rows(idx).Item("CrAmount")
                            ' The running balance is debits minus credits over the account's rows
                            ' so far. For example, an opening Dr 1100 followed by Cr 250.5 gives
                            ' 849.5, which counts as a debit balance.
                            mBalance += .Rows(idx).Item("DrAmount") - .Rows(idx).Item("CrAmount")
                            mGrandDr += .Rows(idx).Item("DrAmount")
                            mGrandCr += .Rows(idx).Item("CrAmount")
                            ' Only the displayed balance is rounded to the company's decimals.
                            ' mBalance itself keeps full precision.
                            rpt.Fields("Balance", Math.Round(mBalance, coDecimalFormat.Length - 2), False, 0, "Sub.Tot.")
                            ' Looks one row ahead. When the next row belongs to another account,
                            ' the current account's two total lines are written here. The last
                            ' account has no next row, so its totals are written after the loop.
                            If idx <> .Rows.Count - 1 Then
                                If VoucherDescr <> IIf(.Rows(idx + 1).Item("Account") Is DBNull.Value, "", .Rows(idx + 1).Item("Account")) Then
                                    rpt.InsertRow()
                                    rpt.Fields("Account", VoucherDescr, False, 0, "Sub.Tot.")
                                    ' The "Account Total" line shows the raw difference of the
                                    ' group's debits and credits, without rounding.
                                    rpt.Fields("RefAccount", "Account Total", True, 0, "")
                                    rpt.Fields("Debit", mGrandDr, True, 0, "")
                                    rpt.Fields("Credit", mGrandCr, True, 0, "")
                                    rpt.Fields("Balance", mGrandDr - mGrandCr, True, 0, "")
                                    rpt.InsertRow()
                                    ' A balance of exactly zero is labelled as a debit balance.
                                    If mBalance >= 0 Then mClosing = " Debit Balance " Else mClosing = " Credit Balance "
                                    rpt.Fields("Account", IIf(.Rows.Count > 0, VoucherDescr, ""), False, 0, "Sub.Tot.")
                                    rpt.Fields("RefAccount", mClosing, True, 0, "")
                                    rpt.Fields("Debit", mTotDR, True, 0, "")
                                    rpt.Fields("Credit", mTotCR, True, 0, "")
                                    ' The closing line shows the same balance as the last detail
                                    ' row, rounded to the company's decimals.
                                    rpt.Fields("Balance", Math.Round(mBalance, coDecimalFormat.Length - 2), True, 0, "")
                                End If
                            End If
                        Next
                    End If

                    ' Total lines for the final account. They are written once after the loop,
                    ' using the totals left from its last row.
                    rpt.InsertRow()
                    rpt.Fields("Account", IIf(.Rows.Count > 0, VoucherDescr, ""), False, 0, "Sub.Tot.")
                    rpt.Fields("RefAccount", "Account Total", True, 0, "")
                    rpt.Fields("Debit", mGrandDr, True, 0, "")
                    rpt.Fields("Credit", mGrandCr, True, 0, "")
                    rpt.Fields("Balance", mGrandDr - mGrandCr, True, 0, "")

                    rpt.InsertRow()
                    If mBalance >= 0 Then mClosing = " Debit Balance " Else mClosing = " Credit Balance "
                    rpt.Fields("Account", IIf(.Rows.Count > 0, VoucherDescr, ""), False, 0, "Sub.Tot.")
                    rpt.Fields("RefAccount", mClosing, True, 0, "")
                    rpt.Fields("Debit", mTotDR, True, 0, "")
                    rpt.Fields("Credit", mTotCR, True, 0, "")
                    rpt.Fields("Balance", Math.Round(mBalance, coDecimalFormat.Length - 2), True, 0, "")

                End With

                ' The report is grouped on the Account column, whose values were written on every
                ' detail and total row.
                rpt.GroupText("Account")

                ' These columns are filled on every row but hidden from the displayed grid.
                rpt.HideColumn("Account")
                rpt.HideColumn("Address1")
                rpt.HideColumn("Address2")
                rpt.HideColumn("Address3")
                rpt.HideColumn("AcPAN")
                rpt.HideColumn("PeriodOf")
                rpt.HideColumn("AsseYear")
                rpt.HideColumn("Company")
                rpt.HideColumn("Person")
                rpt.HideColumn("Signatures")
                rpt.HideColumn("Remarks")
                rpt.HideColumn("CityName")
                rpt.HideColumn("Narration")

                ' The report's letter table is rebuilt with exactly one row, so the header and
                ' footer cells always exist when letter mode is enabled.
                rpt.dtLetter.Columns.Clear()
                rpt.dtLetter.Columns.Add("LetterHeader", Type.GetType("System.String"))
                rpt.dtLetter.Columns.Add("LetterFooter", Type.GetType("System.String"))
                rpt.dtLetter.Rows.Clear()
                rpt.dtLetter.Rows.Add(New Object() {})
                rpt.lLetter = True

                ' dtLetter has a row only when LoadMe found a report setting. Without it the
                ' header and footer are empty text.
                If dtLetter.Rows.Count > 0 Then
                    rpt.dtLetter.Rows(0).Item(0) = dtLetter.Rows(0).Item(0)
                    rpt.dtLetter.Rows(0).Item(1) = dtLetter.Rows(0).Item(1)
                Else
                    rpt.dtLetter.Rows(0).Item(0) = ""
                    rpt.dtLetter.Rows(0).Item(1) = ""
                End If

                pBar.ResetText()
                ' Both captions are fixed strings, whatever filters were chosen.
                rpt.cRptCaption = "Confirmation Ledger"
                rpt.cRptCaption2 = "Confirmation Ledger Report"
                ' The report opens under the same MDI parent as this form.
                rpt.ShowReport(Me.MdiParent, 0, True, False)
            Else
                MessageBox.Show("No record are found......", "GARRETRA Message")
            End If
        Catch ex As Exception
            ' Errors during the fill or the report build end here. The parameter form stays open
            ' for another attempt.
            MessageBox.Show(ex.Message, "LoadReport")
        Finally


        End Try

    End Sub
    ''' <summary>
    ''' Runs the GetOpeningBalance stored procedure and wraps its outputs in a one-row "OpTable"
    ''' with a "Opening Balance" row. When MySQL reports no data, the row carries a value of 0 and
    ''' the company names come from Services. Any other error shows a message and returns the table
    ''' with no columns and no rows.
    ''' </summary>
    Private Function GetOpeningBalance(ByVal mFromDate As Date, ByVal mAccountID As Integer, ByVal mStartingYear As Integer, ByVal mCompanyID As Integer, ByVal mysqlConn As MySqlConnection) As DataTable

        Dim retOpening As Double = 0
        Dim retCompanyName As String = ""
        Dim retCompanyShrt As String = ""
        Dim retTallied As String = ""
        Dim retStatus As String = ""

        Dim retTransID As Integer = 0
        Dim retacid As Integer = 0

        Dim lReturnTable As New DataTable("OpTable")
        Dim cn As MySqlConnection = Nothing


        Dim cmd As MySqlCommand = Nothing
        Try
            ' Opens the given connection only if it is closed, and leaves it open afterwards.
            If mysqlConn.State = ConnectionState.Closed Then mysqlConn.Open()
            cmd = New MySqlCommand("GetOpeningBalance", mysqlConn)
            cmd.CommandType = CommandType.StoredProcedure

            ' The From date is sent as yyyy-MM-dd text. The four inputs are followed by seven
            ' output-named parameters, seeded with zero or empty values.
            cmd.Parameters.AddWithValue("pFromDate", Format(mFromDate, "yyyy-MM-dd"))
            cmd.Parameters.AddWithValue("pAcTrnasID", mAccountID)
            cmd.Parameters.AddWithValue("pStartYr", mStartingYear)
            cmd.Parameters.AddWithValue("pCompanyID", mCompanyID)
            cmd.Parameters.AddWithValue("oOpening", retOpening)
            cmd.Parameters.AddWithValue("oCompanyName", retCompanyName)
            cmd.Parameters.AddWithValue("oCompanyShrt", retCompanyShrt)
            cmd.Parameters.AddWithValue("oTallied", retTallied)
            cmd.Parameters.AddWithValue("oStatus", retStatus)
            cmd.Parameters.AddWithValue("oTransID", retTransID)
            cmd.Parameters.AddWithValue("oacid", retacid)

            cmd.ExecuteNonQuery()

            ' Output values are converted implicitly to the local types. A DBNull output would
            ' throw, and the Catch below would handle it.
            retOpening = cmd.Parameters.Item("oOpening").Value
            retCompanyName = cmd.Parameters.Item("oCompanyName").Value
            retCompanyShrt = cmd.Parameters.Item("oCompanyShrt").Value
            retTallied = cmd.Parameters.Item("oTallied").Value
            retStatus = cmd.Parameters.Item("oStatus").Value
            retTransID = cmd.Parameters.Item("oTransID").Value
            retacid = cmd.Parameters.Item("oacid").Value

            lReturnTable.Columns.Add("RefAccount", System.Type.GetType("System.String")).ColumnName = "RefAccount"
            lReturnTable.Columns.Add("Value", System.Type.GetType("System.Double")).ColumnName = "Value"
            lReturnTable.Columns.Add("Company", System.Type.GetType("System.String")).ColumnName = "Company"
            lReturnTable.Columns.Add("CoShrtName", System.Type.GetType("System.String")).ColumnName = "CoShrtName"
            lReturnTable.Columns.Add("Remarks", System.Type.GetType("System.String")).ColumnName = "Remarks"
            lReturnTable.Columns.Add("Tallied", System.Type.GetType("System.String")).ColumnName = "Tallied"
            lReturnTable.Columns.Add("PartyStatus", System.Type.GetType("System.String")).ColumnName = "PartyStatus"
            lReturnTable.Columns.Add("TransID", GetType(Integer)).ColumnName = "TransID"

            Dim lDataRow As DataRow
            lDataRow = lReturnTable.NewRow

            lDataRow.Item("RefAccount") = "Opening Balance"
            lDataRow.Item("Value") = retOpening
            lDataRow.Item("Company") = retCompanyName
            lDataRow.Item("CoShrtName") = retCompanyShrt
            ' The remark embeds the From date in the current culture's default date format.
            lDataRow.Item("Remarks") = "Opening Balance [ " & mFromDate & " ]"
            lDataRow.Item("Tallied") = retTallied
            lDataRow.Item("PartyStatus") = retStatus
            lDataRow.Item("TransID") = retTransID

            lReturnTable.Rows.Add(lDataRow)

            lDataRow = Nothing

        Catch ex As Exception
            ' Matches the MySQL no-data message without regard to case. Only this exact message
            ' produces the zero-balance row.
            If ex.Message.ToUpper = "No data - zero rows fetched, selected, or processed".ToUpper Then

                lReturnTable.Columns.Add("RefAccount", System.Type.GetType("System.String")).ColumnName = "RefAccount"
                lReturnTable.Columns.Add("Value", System.Type.GetType("System.Double")).ColumnName = "Value"
                lReturnTable.Columns.Add("Company", System.Type.GetType("System.String")).ColumnName = "Company"
                lReturnTable.Columns.Add("CoShrtName", System.Type.GetType("System.String")).ColumnName = "CoShrtName"
                lReturnTable.Columns.Add("Remarks", System.Type.GetType("System.String")).ColumnName = "Remarks"
                lReturnTable.Columns.Add("Tallied", System.Type.GetType("System.String")).ColumnName = "Tallied"
                lReturnTable.Columns.Add("PartyStatus", System.Type.GetType("System.String")).ColumnName = "PartyStatus"
                lReturnTable.Columns.Add("TransID", GetType(Integer)).ColumnName = "TransID"

                Dim lDataRow As DataRow
                lDataRow = lReturnTable.NewRow

                lDataRow.Item("RefAccount") = "Opening Balance"
                lDataRow.Item("Value") = 0
                ' With no stored-procedure output to use, the company names are looked up by id
                ' instead.
                lDataRow.Item("Company") = Services.GetCompanyName(mCompanyID, Nothing, "")
                lDataRow.Item("CoShrtName") = Services.GetCompanyShortName(mCompanyID, "", Nothing)
                lDataRow.Item("Remarks") = "Opening Balance"
                lDataRow.Item("Tallied") = "0"
                lDataRow.Item("PartyStatus") = "0"
                lDataRow.Item("TransID") = 0
                lReturnTable.Rows.Add(lDataRow)
                lDataRow = Nothing

            Else
                ' Any other failure is shown to the user, and an empty table without columns is
                ' returned.
                MessageBox.Show(ex.Message, "GetOpeningBalance")
            End If
        Finally
            If Not IsNothing(cn) Then
                If cn.State = ConnectionState.Open Then cn.Close()
            End If
            cmd.Dispose()
        End Try

        Return lReturnTable

    End Function
    ''' <summary>
    ''' Loads every account into the picker along with the current selection, then sets the label.
    ''' It shows "All" when nothing or every account is picked, the account's name when one is
    ''' picked, and "Selective" otherwise. For example, 3 picked out of 40 shows "Selective". The
    ''' Validating handler also calls this method to refresh the label after a pick.
    ''' </summary>
    Private Sub btnAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccount.Click
        Dim dTable As New DataTable
        Dim lqur As String = ""

        lqur = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a    order by 2;"
        Using cmd As New MySqlDataAdapter(lqur, conn)
            cmd.Fill(dTable)
        End Using
        GridList1.LoadCursor(dTable, "", False, 0, True, strAccount, "SELECTION", "sFieldText")
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            ' Removes the two-character wrapping so the ids can go inside this query's own
            ' parentheses.
            Dim strList As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim dTable1 As New DataTable
            lqur = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a    where a.trnasId in (" & strList & ") order by 2;"
            Using cmd As New MySqlDataAdapter(lqur, conn)
                cmd.Fill(dTable1)
            End Using
            ' A list without commas holds one id, so the label shows that account's name. If the
            ' id no longer exists, the label is left unchanged.
            If strAccount.Split(CChar(",")).Length = 1 Then
                If dTable1.Rows.Count > 0 Then lblAccount.Text = dTable1.Rows(0).Item(1)
            Else
                ' Picking every listed account counts as "All".
                If dTable1.Rows.Count = dTable.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            dTable1.Dispose()
        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Works like the account picker but over CompanyMaster. Unlike the other pickers, it passes
    ''' True and nCompid to LoadCursor.
    ''' </summary>
    Private Sub btnCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompany.Click
        Dim dTable As New DataTable
        Dim lqur As String = ""
        lqur = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a    order by 2;"
        Using cmd As New MySqlDataAdapter(lqur, conn)
            cmd.Fill(dTable)
        End Using
        GridList1.LoadCursor(dTable, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            Dim strList As String = strComp.Substring(2, strComp.Length - 4)
            Dim dTable1 As New DataTable
            lqur = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a    where a.trnasId in (" & strList & ") order by 2;"
            Using cmd As New MySqlDataAdapter(lqur, conn)
                cmd.Fill(dTable1)
            End Using
            If strComp.Split(CChar(",")).Length = 1 Then
                If dTable1.Rows.Count > 0 Then lblCompany.Text = dTable1.Rows(0).Item(1)
            Else
                If dTable1.Rows.Count = dTable.Rows.Count Then
                    lblCompany.Text = "All"
                Else
                    lblCompany.Text = "Selective"
                End If
            End If
            dTable1.Dispose()
        End If
        GridListValid(sender)
        ' After the picker has opened, nCompid is 0. LoadReport joins company b on iCompanyid
        ' for Company, Signatures and Person, so this does not affect them.
        nCompid = 0
    End Sub

    ''' <summary>
    ''' Works like the account picker but over account groups. LoadReport applies this selection as
    ''' a filter on the account's actypegrpid.
    ''' </summary>
    Private Sub btnSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchedule.Click
        Dim dTable As New DataTable
        Dim lqur As String = ""
        lqur = "select a.trnasid, a.AcGpName  from acgroupmaster a  order by 2;"
        Using cmd As New MySqlDataAdapter(lqur, conn)
            cmd.Fill(dTable)
        End Using
        GridList1.LoadCursor(dTable, "", False, 0, True, strSchedule, "SELECTION", "sFieldText")
        If strSchedule = "" Then
            lblSchedule.Text = "All"
        Else
            Dim strList As String = strSchedule.Substring(2, strSchedule.Length - 4)
            Dim dTable1 As New DataTable
            lqur = "select a.trnasid, a.AcGpName  from acgroupmaster a  where a.trnasId in (" & strList & ") order by 2;"
            Using cmd As New MySqlDataAdapter(lqur, conn)
                cmd.Fill(dTable1)
            End Using
            If strSchedule.Split(CChar(",")).Length = 1 Then
                If dTable1.Rows.Count > 0 Then lblSchedule.Text = dTable1.Rows(0).Item(1)
            Else
                If dTable1.Rows.Count = dTable.Rows.Count Then
                    lblSchedule.Text = "All"
                Else
                    lblSchedule.Text = "Selective"
                End If

            End If
            dTable1.Dispose()
        End If
        GridListValid(sender)
    End Sub
    ''' <summary>
    ''' Esc or F9 leaves picker mode by way of the Back handler, which is harmless when the picker
    ''' is already hidden.
    ''' </summary>
    Private Sub frmConfirmationLedger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then
            btnBack_Click(Me.btnBack, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Opens the letter-format form on the same dtLetter object, not a copy. Whatever that form
    ''' leaves in the table is what LoadReport later copies into the report's header and footer.
    ''' </summary>
    Private Sub btnLetter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLetter.Click
        Dim cls As New frmLetterFormat
        cls._DatabaseName = dtname
        cls.dTable = Me.dtLetter
        cls.lFlag = False
        cls.MdiParent = Me.MdiParent
        cls.Show()
    End Sub
End Class
