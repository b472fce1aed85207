' Builds a customer ledger report for the chosen accounts over a date range. For each account and
' year it shows an opening balance row, then every transaction in range with a running balance,
' then per-account totals. LoadMe checks the user's privilege, sets the default dates, decimal
' format and company, and reads the letter header and footer into dtLetter before the form is
' shown. The Account, Schedule and Company buttons each fill the shared GridList1 overlay, and
' GridList1_Validating uses the overlay's Tag to store the picked ids into strAccount, strSchedule
' or strComp. btnOk then runs LoadReport, which filters its query on those strings and passes the
' rows to an SlReport, with every query going through the one MySqlConnection opened in the
' constructor.
Imports MySql.Data.MySqlClient
Imports MIVOTOR.Class1
Imports System.ComponentModel

Public Class frmCustomerLedger
    ''' <summary>
    ''' Built from the database name in the constructor; it supplies the connection string, the
    ''' company's decimal count and the company-name query.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Shared by every adapter, by the privilege check and by the SlReport in LoadReport; every
    ''' query in this form expects it to be open.
    ''' </summary>
    Private conn As MySqlConnection
    ''' <summary>
    ''' Number pattern for the money columns. LoadReport also uses its length minus 2 as the
    ''' rounding digit count, so the pattern must keep its "0." prefix.
    ''' </summary>
    Private coDecimalFormat As String
    ''' <summary>
    ''' Database name, passed on to SlReport.
    ''' </summary>
    Private dtname As String
    ''' <summary>
    ''' Accounting-year text given to LoadMe; only its first four characters are used, as the year
    ''' of the default From date.
    ''' </summary>
    Private _GolbalDate As String = ""
    ''' <summary>
    ''' Company id from LoadMe. Both report queries join it as companymaster b to get the company
    ''' name, signatures and person, and it is also passed to SlReport.
    ''' </summary>
    Private iCompanyid As Integer
    Private dTable As New DataTable
    Private dTable2 As New DataTable
    Private nCompid As Integer = 0
    ''' <summary>
    ''' Selected company ids in the bracketed "( ... )" form that is placed straight after IN in the
    ''' SQL. LoadMe sets it to the single login company, e.g. "( 3 )". An empty string drops the
    ''' company filter.
    ''' </summary>
    Private strComp As String = ""
    ''' <summary>
    ''' Selected account ids in the same bracketed form; LoadReport runs only when this is not
    ''' empty.
    ''' </summary>
    Private strAccount As String = ""
    ''' <summary>
    ''' Selected account group ids in the same bracketed form, matched against the account's
    ''' actypegrpid; an empty string means no group filter.
    ''' </summary>
    Private strSchedule As String = ""
    ''' <summary>
    ''' Holds at most one row, with the header and footer text of the report setting; it has no rows
    ''' when no setting is found.
    ''' </summary>
    Public dtLetter As New DataTable

    ''' <summary>
    ''' After this dispose no handler of the form can query.
    ''' </summary>
    Private Sub frmCustomerLedger_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        conn.Dispose()
    End Sub

    ''' <summary>
    ''' Escape and F9 both act as the Back button, hiding the picker overlay whether or not it is
    ''' open.
    ''' </summary>
    Private Sub frmConfirmationLedger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            btnBack_Click(btnBack, Nothing)
        End If
        If e.KeyCode = Keys.F9 Then
            btnBack_Click(btnBack, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' The connection is opened at once, so a failed open throws from the constructor before LoadMe
    ''' can run.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        dtname = databaseName
        ' Default used until LoadMe reads the company's decimal count.
        coDecimalFormat = "0.00"
        Services = New RaldaDor.Services.Fetch(databaseName)
        ' The connection opens here and stays open. It is closed when the privilege check or the
        ' setup in LoadMe fails, and disposed when the form closes.
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
    End Sub

    ''' <summary>
    ''' Sets the defaults and shows the form as an MDI child. Any exception in the setup is
    ''' reported, the connection is closed and the form is not shown.
    ''' </summary>
    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal golbalUser As Integer)
        Dim command As String = ""
        Dim dtReportRef As New DataTable
        Try
            ' The check uses the shared connection. On a denial the method returns before any
            ' field is set, so the form is never shown.
            Using RightPrivilege As New GARRETRA.Users.Privileges
                If RightPrivilege.GetStandardPrivilege(golbalUser, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.CustomerLedger, conn) = False Then
                    MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    conn.Close()
                    Return
                End If
            End Using
            iCompanyid = pCompanyid
            Me.MdiParent = parent
            Me.Text = ("Report Parameters")
            _GolbalDate = GolbalDate
            ' Builds one zero per decimal place. A count of 3 gives Space(3), three blanks that
            ' become "000", so the pattern is "0.000". A count of 0 gives "0.", and later rounding
            ' then uses 0 digits.
            coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, conn)), " ", "0")
            ' Defaults the From date to 1 April of the year in the first four characters of the
            ' global date: "2023-24" gives "01-04-2023". Date.Parse reads the text with the
            ' current culture.
            txtFromDate.Text = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            ' Both date boxes are read back with CDate in LoadReport, so their dd-MM-yyyy text
            ' must parse in the current culture.
            txtToDate.Text = Now.Date.Date.ToString("dd-MM-yyyy")
            ' Throws if the company id has no row. The Catch below then reports it.
            lblCompany.Text = (Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & pCompanyid).Tables(0).Rows(0).Item(0))
            ' Company 3 gives "( 3 )", the same bracketed form the picker produces, so LoadReport
            ' filters on the login company until another company is picked.
            strComp = "( " & pCompanyid & " )"
            ' Columns and rows are cleared first, so calling LoadMe again still leaves at most one
            ' header/footer pair.
            dtLetter.Columns.Clear()
            dtLetter.Columns.Add("LetterHeader", Type.GetType("System.String"))
            dtLetter.Columns.Add("LetterFooter", Type.GetType("System.String"))
            ' nCompid is passed to the company picker. btnCompany_Click sets it to 0.
            nCompid = CInt(pCompanyid)
            dtLetter.Rows.Clear()
            ' The caption text must match the reportsetting row exactly; only the first matching
            ' row is used.
            command = "select * from reportsetting where rptcaption = 'Confrimation Ledger'"
            Using da As New MySqlDataAdapter(command, conn)
                da.Fill(dtReportRef)
            End Using
            If dtReportRef.Rows.Count > 0 Then
                dtLetter.Rows.Add()
                ' A null header or footer becomes an empty string, so readers of dtLetter never
                ' get DBNull.
                dtLetter.Rows(0).Item(0) = IIf(dtReportRef.Rows(0).Item("LetterHeader") Is DBNull.Value, "", dtReportRef.Rows(0).Item("LetterHeader"))
                dtLetter.Rows(0).Item(1) = IIf(dtReportRef.Rows(0).Item("LetterFooter") Is DBNull.Value, "", dtReportRef.Rows(0).Item("LetterFooter"))
            End If
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            conn.Close()
            Return
        Finally
            ' Runs on every path, the early returns included.
            dtReportRef.Dispose()
        End Try
        ' Reached only when the privilege check and every setup step succeed.
        Me.Show()
    End Sub

    ''' <summary>
    ''' Reverses GridListValid: hides the overlay, clears its search text and swaps Back for the OK
    ''' and Cancel buttons.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        btnBack.Visible = False
        btnOk.Visible = True
        btnCancel.Visible = True
    End Sub

    ''' <summary>
    ''' Shows the shared picker over Panel1 and stores the clicking button's caption in Tag. The
    ''' Validating handler dispatches on that Tag, so the buttons must keep the captions "Account",
    ''' "Schedule" and "Company".
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)
        GridList1.Visible = True
        GridList1.Tag = CType(sender, Button).Text
        ' Placed 2 pixels up and left of the panel and slightly smaller than it, so the picker
        ' covers the parameter controls.
        GridList1.Top = Panel1.Top - 2
        GridList1.Left = Panel1.Left - 2
        GridList1.Width = Panel1.Width - 2
        GridList1.Height = Panel1.Height - 5
        btnBack.Visible = True
        btnOk.Visible = False
        btnCancel.Visible = False
        GridList1.BringToFront()
        GridList1.txt_search.Focus()
    End Sub

    ''' <summary>
    ''' Fires when focus leaves the visible picker. The picked ids are turned into a bracketed list
    ''' and stored in the field that matches the Tag. The same button handler then runs again to
    ''' refresh its label from the new selection, and through GridListValid that handler shows the
    ''' picker again.
    ''' </summary>
    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles GridList1.Validating
        If GridList1.Visible Then
            If GridList1.Tag = "Account" Then
                strAccount = ArrayToStrList(CType(sender, GridList).GetValue())
                btnAccount_Click(btnAccount, Nothing)
            ElseIf GridList1.Tag = "Schedule" Then
                strSchedule = ArrayToStrList(CType(sender, GridList).GetValue())
                btnSchedule_Click(btnSchedule, Nothing)
            ElseIf GridList1.Tag = "Company" Then
                strComp = ArrayToStrList(CType(sender, GridList).GetValue())
                btnCompany_Click(btnCompany, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' An account selection is required; without one the report is not built. A bad date in the
    ''' From or To box throws while LoadReport builds its query, before LoadReport's own Try, and is
    ''' reported by the Catch here.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim strError As String = ""
        Try
            If strAccount <> "" Then
                LoadReport()

            Else
                MessageBox.Show(" You have select a particular Account", "GARRETRA Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Closing the form disposes the connection through the FormClosed handler.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Runs one query and writes its rows to an SlReport grouped by account. Each row shows the
    ''' running balance, and each account ends with an "Account Total" row and a Debit or Credit
    ''' Balance row.
    ''' </summary>
    Private Sub LoadReport()
        Dim command As String = ""
        Dim dtRptData As New DataSet
        Dim dttb As New DataTable
        Dim dttb1 As New DataTable
        Dim dtb3 As New DataTable
        Dim garretra As Decimal = 0
        Dim garretra1 As Decimal = 0
        Dim garretra2 As Decimal = 0
        Dim garretra3 As String = ""
        Dim garretra4 As String = ""
        Dim garretra5 As String = ""
        ' The report object gets the shared connection and the login company, not the picked
        ' companies.
        Dim RepObj As New SlReport(dtname, iCompanyid, conn)
        Dim _accountlist As String = ""
        Dim _schedulelist As String = ""
        Dim _Companylist As String = ""
        Dim pbrokerlist As String = ""
        Dim DrTotal As Decimal = 0
        Dim CrTotal As Decimal = 0
        Dim dTable As New DataTable
        Dim Count As Integer = 0
        Dim DrCrAmount As Decimal = 0
        Dim TotDrAmount As Decimal = 0
        Dim TotCrAmount As Decimal = 0
        Dim TotDrAmount1 As Decimal = 0
        Dim TotCrAmount1 As Decimal = 0
        Dim NetAmount As Decimal = 0
        Dim drcr As Boolean = True
        Dim dbtotal As Decimal = 0
        Dim crtotal0 As Decimal = 0
        Dim dbtotal1 As Decimal = 0
        Dim crtotal1 As Decimal = 0

        ' Substring(2, Length - 4) removes two characters from each end, so "( 5,7 )" becomes
        ' "5,7".
        If strAccount <> "" Then _accountlist = strAccount.Substring(2, strAccount.Length - 4)
        If strSchedule <> "" Then _schedulelist = strSchedule.Substring(2, strSchedule.Length - 4)
        If _Companylist <> "" Then _Companylist = strComp.Substring(2, strComp.Length - 4)
        ' The first SELECT builds opening rows. It takes everything dated before the From date,
        ' groups it per account and year, and nets it to one side: Dr 500 and Cr 800 give CrAmount
        ' 300 and DrAmount 0. A row with BillId -100 is compared one day earlier, so one dated on
        ' the From date still counts as opening. The second SELECT lists every other row from From
        ' to To inclusive, and BillId -100 rows never appear there. Both SELECTs must keep the
        ' same column order for UNION ALL.
        command = "" & _
                      "SELECT 'Opening' AS RefAcName,'' CoName,'' CoShtName,        a.AcName as Account,a.AcFlatno Address1, a.AcStreetrd Address2, a.AcOthers Address3, " & _
                      " a.`AcPAN`, 0 AS ComID, companymaster.CoAYear AS CoAcYear,'' AS GrpAcName,'' AS BrokerName," & _
                      "       0 TrnasID,0 VoucherNo,'' Bill,'' Tallied,'' PartyStatus,0 RefAcTrnasID," & _
                      "       case when sum(garretra.DrAmount) - sum(garretra.CrAmount) > 0 then sum(garretra.DrAmount) - sum(garretra.CrAmount) else 0 end DrAmount," & _
                      "       case when sum(garretra.DrAmount) - sum(garretra.CrAmount) < 0 then sum(garretra.CrAmount) - sum(garretra.DrAmount) else 0 end CrAmount," & _
                      "       '' MenuType,cast('" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' as Date) AcDate,0 PayDays,'' ChequeNo,'' ChequeDate,0 RecType,0 TotalPcs,0 TotalQty,0 LessQty,'' Remark,0 Slips," & _
                      "'' PostingDate,'' ClearingDate,0 EPTID,garretra.AcYear,garretra.AcTrnasID," & _
                      "        cast(concat(concat('01-04-',SUBSTRING(garretra.`AcYear`,1,4)), 'to',concat('01-04-',SUBSTRING(garretra.`AcYear`,6,4))) as Char) PeriodOf," & _
                      " cast(concat(SUBSTRING(garretra.`AcYear`,1,4) + 1, '-', SUBSTRING(garretra.`AcYear`,6,4) + 1) as char) AsseYear," & _
                      "        b.CoName as Company, b.Destination Signatures, b.CoPerson Person, '' Remarks,0 PayDays FROM garretra " & _
                      " left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) " & _
                      " left JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) LEFT OUTER JOIN accountmaster GroupAcMatr ON " & _
                      " (garretra.RefGCODE = GroupAcMatr.TrnasID) LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID LEFT OUTER JOIN accountmaster BrokerAcMastr ON " & _
                      " (garretra.bcd = BrokerAcMastr.TrnasID) " & _
                      " left JOIN companymaster b ON (" & iCompanyid & " = b.TrnasID) " & _
                      "        WHERE CASE WHEN garretra.BillId = -100 then DATE_SUB(garretra.AcDate,INTERVAL 1 DAY) else garretra.AcDate end " & _
                      " < '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "'" & _
                      IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount, "") & _
                       IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule, "") & _
                      IIf(strComp <> "", " AND garretra.CompanyID in " & strComp, "") & _
                      " group by a.AcName,companymaster.CoAYear , garretra.AcYear,garretra.AcTrnasID" & _
                      " Union All" & _
                      " SELECT case when  garretra.`MenuType` between 101 and 199 then 'PURCHASE AMOUNT'" & _
                      "   when garretra.`MenuType` between 201 and 299 then 'SALES AMOUNT' " & _
                      "   when garretra.`MenuType` between 301 and 399 then 'PAYMENT AMOUNT' " & _
                      "   when garretra.`MenuType` between 401 and 499 then 'RECEIPT AMOUNT' " & _
                      "   when garretra.`MenuType` between 501 and 599 then 'JOURNAL AMOUNT' " & _
                      "   when garretra.`MenuType` between 601 and 699 then 'GREY PURCHASE AMOUNT' " & _
                      "   ELSE accountmaster.AcName END AS RefAcName, companymaster.CoName,companymaster.CoShtName, a.AcName as Account,a.AcFlatno Address1, a.AcStreetrd Address2, a.AcOthers Address3,a.`AcPAN`, " & _
                      "companymaster.TrnasID AS ComID,companymaster.CoAYear AS CoAcYear,GroupAcMatr.AcName AS GrpAcName," & _
                      "BrokerAcMastr.AcName AS BrokerName,garretra.TrnasID,garretra.VoucherNo," & _
                      "garretra.Bill,garretra.Tallied,garretra.PartyStatus,garretra.RefAcTrnasID,garretra.DrAmount,garretra.CrAmount,garretra.MenuType,garretra.AcDate,garretra.PayDays,garretra.ChequeNo," & _
                      "garretra.ChequeDate,garretra.RecType,garretra.TotalPcs,garretra.TotalQty,garretra.LessQty,garretra.Remarks,garretra.Slips,garretra.PostingDate,ifnull(cast( date_format(garretra.ClearingDate,'%d-%m-%Y') as char),'') ClearingDate, " & _
                      "garretra.EPTID,garretra.AcYear,garretra.AcTrnasID," & _
                      "cast(concat(concat('01-04-',SUBSTRING(garretra.`AcYear`,1,4)), 'to',concat('01-04-',SUBSTRING(garretra.`AcYear`,6,4))) as Char) PeriodOf, " & _
                      "cast(concat(SUBSTRING(garretra.`AcYear`,1,4) + 1, '-', SUBSTRING(garretra.`AcYear`,6,4) + 1) as char) AsseYear,b.CoName as Company, b.Destination Signatures, b.CoPerson Person, '' Remarks,garretra.PayDays FROM garretra " & _
                      "left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) left JOIN companymaster " & _
                      "ON (garretra.CompanyID = companymaster.TrnasID) LEFT OUTER JOIN accountmaster GroupAcMatr ON " & _
                      "(garretra.RefGCODE = GroupAcMatr.TrnasID) LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID LEFT OUTER JOIN accountmaster BrokerAcMastr ON " & _
                      "(garretra.bcd = BrokerAcMastr.TrnasID) " & _
                      " left JOIN companymaster b ON (" & iCompanyid & " = b.TrnasID) " & _
                      "WHERE Garretra.billid " & " <> -100 " & _
                      IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount, "") & _
                       IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule, "") & _
                      " AND garretra.AcDate BETWEEN '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & _
                      "' AND '" & CDate(txtToDate.Text).ToString("yyyy-MM-dd") & "'" & _
                      IIf(strComp <> "", " AND garretra.CompanyID in " & strComp, "") & _
                      " ORDER BY 4,22,14,15, 19,11;"

        ' ORDER BY uses column positions: 4 Account, 22 AcDate, 14 VoucherNo, 15 Bill, 19 DrAmount
        ' and 11 GrpAcName. Rows therefore arrive grouped by account name and in date order, and
        ' the grouping loop below depends on this. Adding or moving a column in either SELECT
        ' shifts these numbers. A MenuType in the hundred-wide ranges from 101 to 699 shows a
        ' fixed caption as RefAcName; any other MenuType shows the referenced account's name.
        Try
            Using da As New MySqlDataAdapter(command, conn)
                da.Fill(dtRptData, "LoadReport")
            End Using
            ' drcr only records whether any row came back; with no rows, no columns are added and
            ' a message is shown instead.
            drcr = dtRptData.Tables(0).Rows.Count > 0
            If drcr Then

                ' Columns are declared before any row is inserted, and the Fields calls below
                ' refer to them by these names. For example, TransDate carries AcDate and Side
                ' carries PayDays.
                RepObj.AddColumn("Account", "Account", "C", 30, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("TransDate", "TransDate", "D", 10, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("VouchNo", "VouchNo", "C", 10, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("BillNo/ChqNo", "BillNo/ChqNo", "C", 10, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("SlipNo", "SlipNo", "C", 10, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("ClearingDate", "ClearingDate", "C", 10, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("RefAccount", "RefAccount", "C", 30, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                ' The money format is nine # placeholders plus the company pattern, e.g.
                ' "#########0.00" for two decimals.
                RepObj.AddColumn("Debit", "Debit", "N", 12, "#########" & coDecimalFormat, True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("Credit", "Credit", "N", 12, "#########" & coDecimalFormat, True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("Balance", "Balance", "N", 12, "#########" & coDecimalFormat, True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("Address1", "Address1", "C", 30, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("Address2", "Address2", "C", 30, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("Address3", "Address3", "C", 30, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("AcPAN", "AcPAN", "C", 30, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                ' PeriodOf and AsseYear come from the query. An AcYear of "2023-2024" gives
                ' "01-04-2023to01-04-2024" and "2024-2025".
                RepObj.AddColumn("PeriodOf", "PeriodOf", "C", 20, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("AsseYear", "AsseYear", "C", 20, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("Company", "Company", "C", 20, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("Person", "Person", "C", 20, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("Signatures", "Signatures", "C", 20, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("Remarks", "Remarks", "C", 50, "", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                RepObj.AddColumn("Side", "Side", "N", 5, "#####0", True, SummaryOption.NONE, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

                pBar.Visible = True

                Dim dtReport As New DataTable
                dtReport = dtRptData.Tables(0)

                With dtReport
                    If .Rows.Count > 0 Then
                        ' The bar runs from 1 to the row count and steps once per source row.
                        pBar.Minimum = 1
                        pBar.Maximum = .Rows.Count
                        pBar.Value = 1
                        pBar.Step = 1
                    End If

                    If .Rows.Count > 0 Then
                        For i As Integer = 0 To .Rows.Count - 1

                            ' An account name change starts a new group. A null name counts as "".
                            ' All per-account sums, including the running balance garretra, reset here.
                            If garretra3 <> IIf(.Rows(i).Item("Account") Is DBNull.Value, "", .Rows(i).Item("Account")) Then
                                garretra3 = IIf(.Rows(i).Item("Account") Is DBNull.Value, "", .Rows(i).Item("Account"))
                                ' Adds an "Account : name" caption line before the account's first
                                ' row.
                                RepObj.AutoWord("Account : " & garretra3, "Autoword", 1)
                                dbtotal = 0 : crtotal0 = 0 : dbtotal1 = 0 : crtotal1 = 0 : garretra1 = 0 : garretra2 = 0 : garretra = 0
                            End If
                            ' Each source row becomes one report row, and the Fields calls after
                            ' InsertRow fill that row.
                            RepObj.InsertRow()
                            pBar.PerformStep()
                            RepObj.Fields("Account", .Rows(i).Item("Account"), False, 0, "Sub.Tot.")
                            RepObj.Fields("Address1", .Rows(i).Item("Address1"), False, 0, "Sub.Tot.")
                            RepObj.Fields("Address2", .Rows(i).Item("Address2"), False, 0, "Sub.Tot.")
                            RepObj.Fields("Address3", .Rows(i).Item("Address3"), False, 0, "Sub.Tot.")
                            RepObj.Fields("AcPAN", .Rows(i).Item("AcPAN"), False, 0, "Sub.Tot.")
                            RepObj.Fields("PeriodOf", .Rows(i).Item("PeriodOf"), False, 0, "Sub.Tot.")
                            RepObj.Fields("AsseYear", .Rows(i).Item("AsseYear"), False, 0, "Sub.Tot.")
                            RepObj.Fields("Company", .Rows(i).Item("Company"), False, 0, "Sub.Tot.")
                            RepObj.Fields("Person", .Rows(i).Item("Person"), False, 0, "Sub.Tot.")
                            RepObj.Fields("Signatures", .Rows(i).Item("Signatures"), False, 0, "Sub.Tot.")
                            RepObj.Fields("Remarks", .Rows(i).Item("Remarks"), False, 0, "Sub.Tot.")
                            RepObj.Fields("TransDate", .Rows(i).Item("AcDate"), False, 0, "Sub.Tot.")

                            Dim eDate As Date = CDate(txtToDate.Text)
                            eDate = eDate.AddDays(1)
                            RepObj.Fields("Side", CInt(.Rows(i).Item("PayDays")), False, 0, "Sub.Tot.")
                            RepObj.Fields("VouchNo", CStr(.Rows(i).Item("VoucherNo")), False, 0, "Sub.Tot.")
                            RepObj.Fields("BillNo/ChqNo", .Rows(i).Item("Bill"), False, 0, "Sub.Tot.")
                            RepObj.Fields("SlipNo", CStr(Val(.Rows(i).Item("Slips"))), False, 0, "Sub.Tot.")
                            ' The clearing date arrives as dd-MM-yyyy text or as "" (always "" on
                            ' opening rows). Text equal to this literal leaves the column empty.
                            If .Rows(i).Item("ClearingDate") <> "26-05-1979" Then
                                RepObj.Fields("ClearingDate", .Rows(i).Item("ClearingDate"), False, 0, "Sub.Tot.")
                            End If
                            RepObj.Fields("RefAccount", .Rows(i).Item("RefAcName"), False, 0, "Sub.Tot.")
                            RepObj.Fields("Debit", CDec(.Rows(i).Item("DrAmount")), False, 0, "Sub.Tot.")
                            ' garretra1 and garretra2 are per-account sums. DrTotal and CrTotal
                            ' run across all accounts and are never reset.
                            garretra1 = garretra1 + .Rows(i).Item("DrAmount") : DrTotal += .Rows(i).Item("DrAmount")
                            RepObj.Fields("Credit", CDec(.Rows(i).Item("CrAmount")), False, 0, "Sub.Tot.")
                            garretra2 = garretra2 + .Rows(i).Item("CrAmount") : CrTotal += .Rows(i).Item("CrAmount")
                            ' Running balance, with debit positive: an opening Cr 300 followed by
                            ' a Dr 500 row shows -300 and then 200.
                            garretra += .Rows(i).Item("DrAmount") - .Rows(i).Item("CrAmount")
                            dbtotal1 += .Rows(i).Item("DrAmount") : crtotal1 += .Rows(i).Item("CrAmount")
                            ' Rounded to the company's decimal count: "0.00" has length 4, which
                            ' gives 2 digits.
                            RepObj.Fields("Balance", Math.Round(garretra, coDecimalFormat.Length - 2), False, 0, "Sub.Tot.")

                            ' Look-ahead: an account's totals are written when the next row
                            ' belongs to a different account. The last row has no next row, so the
                            ' final account's totals are written after the loop.
                            If i <> .Rows.Count - 1 Then
                                If garretra3 <> IIf(.Rows(i + 1).Item("Account") Is DBNull.Value, "", .Rows(i + 1).Item("Account")) Then
                                    RepObj.InsertRow()
                                    RepObj.Fields("Account", garretra3, False, 0, "Sub.Tot.")
                                    ' garretra1 and garretra2 always equal dbtotal1 and crtotal1. The two
                                    ' summary rows differ only in caption and in rounding of the
                                    ' balance.
                                    RepObj.Fields("RefAccount", "Account Total", True, 0, "")
                                    RepObj.Fields("Debit", dbtotal1, True, 0, "")
                                    RepObj.Fields("Credit", crtotal1, True, 0, "")
                                    RepObj.Fields("Balance", dbtotal1 - crtotal1, True, 0, "")
                                    RepObj.InsertRow()
                                    ' A zero balance is labelled as a debit balance.
                                    If garretra >= 0 Then
                                        garretra5 = " Debit Balance "
                                    Else
                                        garretra5 = " Credit Balance "
                                    End If
                                    RepObj.Fields("Account", IIf(.Rows.Count > 0, garretra3, ""), False, 0, "Sub.Tot.")
                                    RepObj.Fields("RefAccount", garretra5, True, 0, "")
                                    RepObj.Fields("Debit", garretra1, True, 0, "")
                                    RepObj.Fields("Credit", garretra2, True, 0, "")
                                    RepObj.Fields("Balance", Math.Round(garretra, coDecimalFormat.Length - 2), True, 0, "")
                                End If
                            End If


                        Next
                    End If

                    ' Totals for the final account, using the sums still held after the loop ends.
                    RepObj.InsertRow()

                    RepObj.Fields("Account", IIf(.Rows.Count > 0, garretra3, ""), False, 0, "Sub.Tot.")
                    RepObj.Fields("RefAccount", "Account Total", True, 0, "")
                    RepObj.Fields("Debit", dbtotal1, True, 0, "")
                    RepObj.Fields("Credit", crtotal1, True, 0, "")
                    RepObj.Fields("Balance", dbtotal1 - crtotal1, True, 0, "")
                    RepObj.InsertRow()
                    If garretra >= 0 Then
                        garretra5 = " Debit Balance "
                    Else
                        garretra5 = " Credit Balance "
                    End If
                    RepObj.Fields("Account", IIf(.Rows.Count > 0, garretra3, ""), False, 0, "Sub.Tot.")
                    RepObj.Fields("RefAccount", garretra5, True, 0, "")
                    RepObj.Fields("Debit", garretra1, True, 0, "")
                    RepObj.Fields("Credit", garretra2, True, 0, "")
                    RepObj.Fields("Balance", Math.Round(garretra, coDecimalFormat.Length - 2), True, 0, "")
                End With
                ' Groups the report on Account, then hides the account, address, PAN, period,
                ' company, person, signature and remark columns, which are still filled on every
                ' row.
                RepObj.GroupText("Account")
                RepObj.HideColumn("Account")
                RepObj.HideColumn("Address1")
                RepObj.HideColumn("Address2")
                RepObj.HideColumn("Address3")
                RepObj.HideColumn("AcPAN")
                RepObj.HideColumn("PeriodOf")
                RepObj.HideColumn("AsseYear")
                RepObj.HideColumn("Company")
                RepObj.HideColumn("Person")
                RepObj.HideColumn("Signatures")
                RepObj.HideColumn("Remarks")
                pBar.ResetText()
                RepObj.cRptCaption = "Customer Ledger"
                ' The second caption repeats the date range in dd-MM-yyyy form.
                RepObj.cRptCaption2 = " Customer Ledger Report, From " & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & " to " & CDate(txtToDate.Text).ToString("dd-MM-yyyy")
                RepObj.ShowReport(Me.MdiParent, 0, True, False)

            Else
                MessageBox.Show("No record are found......", "GARRETRA Message")

            End If

        Catch ex As Exception
            ' Query and build errors are shown with the caption "LoadReport" and are not rethrown,
            ' so btnOk never sees them.
            MessageBox.Show(ex.Message, "LoadReport")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Fills the picker with every account ordered by name, marked with the current strAccount
    ''' selection, then sets lblAccount. An empty selection shows "All", a single id shows that
    ''' account's name, and several ids show "All" only when every account is chosen, otherwise
    ''' "Selective".
    ''' </summary>
    Private Sub btnAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccount.Click
        Dim dtabl As New DataTable
        Dim command As String = ""
        command = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a  " & _
                  "  order by 2;"
        Using dba As New MySqlDataAdapter(command, conn)
            dba.Fill(dtabl)
        End Using
        GridList1.LoadCursor(dtabl, "", False, 0, True, strAccount, "SELECTION", "sFieldText")
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            Dim lst As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim dtable1 As New DataTable
            command = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a  " & _
                      "  where a.trnasId in (" & lst & ") order by 2;"
            Using dba As New MySqlDataAdapter(command, conn)
                dba.Fill(dtable1)
            End Using
            ' No comma means a single id. With 3 accounts in the table, picking all 3 shows "All"
            ' and picking 2 shows "Selective".
            If strAccount.Split(",").Length = 1 Then
                If dtable1.Rows.Count > 0 Then
                    ' If the single id matches no account row, the label keeps its previous text.
                    lblAccount.Text = CStr(dtable1.Rows(0).Item(1))
                End If
            Else
                If dtable1.Rows.Count = dtabl.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            dtable1.Dispose()
        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Same flow as btnAccount_Click but over CompanyMaster; unlike the other pickers, it passes
    ''' True and nCompid to LoadCursor.
    ''' </summary>
    Private Sub btnCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompany.Click
        Dim dtabl As New DataTable
        Dim command As String = ""
        command = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a  " & _
                  "  order by 2;"
        Using dba As New MySqlDataAdapter(command, conn)
            dba.Fill(dtabl)
        End Using
        GridList1.LoadCursor(dtabl, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            ' "( 3 )" set by LoadMe becomes "3" for the IN list.
            Dim lst As String = strComp.Substring(2, strComp.Length - 4)
            Dim dtable1 As New DataTable
            command = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a  " & _
                      "  where a.trnasId in (" & lst & ") order by 2;"
            Using dba As New MySqlDataAdapter(command, conn)
                dba.Fill(dtable1)
            End Using
            If strComp.Split(",").Length = 1 Then
                If dtable1.Rows.Count > 0 Then
                    lblCompany.Text = CStr(dtable1.Rows(0).Item(1))
                End If
            Else
                If dtable1.Rows.Count = dtabl.Rows.Count Then
                    lblCompany.Text = "All"
                Else
                    lblCompany.Text = "Selective"
                End If
            End If
            dtable1.Dispose()
        End If
        GridListValid(sender)
        ' The company id is cleared after the picker has opened once, so later openings of the
        ' picker see 0.
        nCompid = 0
    End Sub

    ''' <summary>
    ''' Same flow as btnAccount_Click but over acgroupmaster; the ids picked here filter on the
    ''' account's actypegrpid in LoadReport.
    ''' </summary>
    Private Sub btnSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchedule.Click
        Dim command As String = ""
        Dim dtab As New DataTable
        command = "select a.trnasid, a.AcGpName  from acgroupmaster a  " & _
                  "order by 2;"
        Using dbda As New MySqlDataAdapter(command, conn)
            dbda.Fill(dtab)
        End Using
        GridList1.LoadCursor(dtab, "", False, 0, True, strSchedule, "SELECTION", "sFieldText")
        If strSchedule = "" Then
            lblSchedule.Text = "All"
        Else
            ' "( 2,4 )" becomes "2,4" for the IN list.
            Dim lst As String = strSchedule.Substring(2, strSchedule.Length - 4)
            Dim dtable2 As New DataTable
            command = "select a.trnasid, a.AcGpName  from acgroupmaster a  " & _
                      "where a.trnasId in (" & lst & ") order by 2;"
            Using dbda As New MySqlDataAdapter(command, conn)
                dbda.Fill(dtable2)
            End Using
            If strSchedule.Split(",").Length = 1 Then
                If dtable2.Rows.Count > 0 Then
                    lblSchedule.Text = CStr(dtable2.Rows(0).Item(1))
                End If
            Else
                If dtable2.Rows.Count = dtab.Rows.Count Then
                    lblSchedule.Text = "All"
                Else
                    lblSchedule.Text = "Selective"
                End If
            End If
            dtable2.Dispose()
        End If
        GridListValid(sender)
    End Sub

End Class
