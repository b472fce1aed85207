' Builds a two-sided ledger report for a date range, with debits in the left columns and credits
' in the right columns of the same rows, grouped by account. The caller constructs the form with a
' database name, which opens a MySQL connection that stays open for the form's life. LoadMe must
' run next: it checks the report-designer privilege and fills the default dates and company. The
' Account, Schedule and Company buttons load a pick list into the shared GridList1 overlay, and
' its Validating handler stores the picked ids in strAccount, strSchedule or strComp. OK runs
' LoadReport, which queries the openings and the period entries in one UNION and pairs them into
' SlReport rows.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Users

Public Class frmFanalizeDoubleSidedLedger
    ''' <summary>
    ''' Opened in the constructor on the form's one connection; the privilege check, every pick-list
    ''' query and the report query all share it.
    ''' </summary>
    Dim Services As RaldaDor.Services.Fetch
    Dim conn As MySqlConnection
    ''' <summary>
    ''' Format suffix for money columns; "0.00" until LoadMe replaces it with the company's decimal
    ''' count.
    ''' </summary>
    Dim coDecimalFormat As String
    Dim dtname As String
    Private _GolbalDate As String = ""
    Dim iCompanyid As Integer
    Dim dTable As New DataTable
    Dim dTable2 As New DataTable
    ''' <summary>
    ''' Passed to the company pick list and reset to 0 after each use, so it never carries a value
    ''' into the next click.
    ''' </summary>
    Dim nCompid As Integer = 0
    ''' <summary>
    ''' Id filters kept as parenthesised lists that follow "in" directly in SQL, such as "( 5 )"; an
    ''' empty string means no filter on that field.
    ''' </summary>
    Dim strComp As String = ""
    Dim strAccount As String = ""
    Dim strSchedule As String = ""
    Public Sub New(ByVal databaseName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Kept so LoadReport can give SlReport the same database name.
        dtname = databaseName
        coDecimalFormat = "0.00"
        Services = New RaldaDor.Services.Fetch(databaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        ' Opened here, not on demand, so every later query assumes an open connection.
        conn.Open()
    End Sub
    ''' <summary>
    ''' Must run after construction and before the user presses OK, because it sets iCompanyid, the
    ''' decimal format and the default dates that LoadReport reads.
    ''' </summary>
    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal golbalUser As Integer)
        Dim strsql As String = ""
        Try
            Using uPriv As New Privileges
                ' On a denied privilege the connection is closed and Exit Sub leaves before
                ' Me.Show, so the form is never displayed.
                If uPriv.GetStandardPrivilege(golbalUser, Privileges.StdPrivilegesTypeEnum.ReportDesigner, conn) = False Then
                    MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    conn.Close()
                    Exit Sub
                End If
            End Using
            iCompanyid = pCompanyid
            Me.MdiParent = parent
            Me.Text = "Report Parameters"
            _GolbalDate = GolbalDate
            ' Builds a format with one zero per decimal place: 2 decimals gives "0." plus "00",
            ' which is "0.00"; 0 decimals gives "0.".
            coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, conn)), " ", "0")
            ' Defaults the start date to 1 April of the year in the first four characters of the
            ' global date: a global date starting "2023" gives "01-04-2023".
            txtFromDate.Text = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            txtToDate.Text = Now.Date.Date.ToString("dd-MM-yyyy")
            ' Reads the first cell of the first row, so a company id with no CompanyMaster row
            ' throws here and the catch below skips the rest of the setup.
            lblCompany.Text = Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & pCompanyid).Tables(0).Rows(0)(0)
            ' Seeds the company filter with the login company, so the report is limited to it
            ' until the user picks others.
            strComp = "( " & pCompanyid & " )"
        Catch ex As Exception
        Finally

        End Try
        ' Reached after any exception caught above, so the form can appear with only part of its
        ' fields filled.
        Me.Show()
    End Sub
    ''' <summary>
    ''' Hides the pick-list overlay and brings back OK and Cancel, undoing what GridListValid
    ''' changed.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        btnBack.Visible = False
        btnOk.Visible = True
        btnCancel.Visible = True
    End Sub
    ''' <summary>
    ''' Lays GridList1 over Panel1 and records the calling button's Text in Tag; the Validating
    ''' handler relies on that Text being exactly "Account", "Schedule" or "Company".
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)
        GridList1.Visible = True
        GridList1.Tag = CType(sender, Button).Text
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
    ''' Runs when the overlay loses focus while it is shown; the Tag decides which filter receives
    ''' the picked ids.
    ''' </summary>
    Private Sub GridList1_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridList1.Validating
        If GridList1.Visible = True Then
            If GridList1.Tag = "Account" Then
                strAccount = MIVOTOR.Class1.ArrayToStrList(DirectCast(sender, GridList).GetValue)
                ' Calling the button handler again refreshes the label from the new selection and
                ' shows the overlay once more with that selection loaded.
                btnAccount_Click(btnAccount, Nothing)
            ElseIf GridList1.Tag = "Schedule" Then
                strSchedule = MIVOTOR.Class1.ArrayToStrList(DirectCast(sender, GridList).GetValue)
                btnSchedule_Click(btnSchedule, Nothing)
            ElseIf GridList1.Tag = "Company" Then
                strComp = MIVOTOR.Class1.ArrayToStrList(DirectCast(sender, GridList).GetValue)
                btnCompany_Click(btnCompany, Nothing)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Exceptions that escape LoadReport are shown in a message box here.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        Dim strsql As String = ""
        Try
            LoadReport()
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs one UNION query of openings and period entries, defines the report columns, then walks
    ''' the sorted rows account by account, placing credits and debits side by side before showing
    ''' the report.
    ''' </summary>
    Private Sub LoadReport()
        Dim strSql As String = ""
        Dim oDataAdapter As MySqlDataAdapter
        Dim oDataSet As New DataSet
        Dim dtTemp As New DataTable
        Dim dt_tmp As New DataTable
        Dim drntot As Decimal = 0
        Dim crntot As Decimal = 0
        Dim lBal As Decimal = 0
        Dim Account As String = ""
        Dim crday As String = ""
        Dim Bankacct As String = ""
        Dim SlR As New SlReport(dtname, iCompanyid, conn)
        Dim strAcc As String = ""
        Dim strSchd As String = ""
        Dim strCom As String = ""
        Dim strGrp As String = ""
        Dim FirstOpen As Decimal = 0
        Dim FirstBal As Decimal = 0
        Dim AcRowId As Integer = 0
        Dim CreditTot As Decimal = 0
        Dim DebitTot As Decimal = 0
        Dim CreditLastTot As Decimal = 0
        Dim DebitLastTot As Decimal = 0
        Dim grandOpening As Decimal = 0
        Dim SomeRowIndex As Integer = 0
        Dim drLastTotal As Decimal = 0
        Dim crLastTotal As Decimal = 0
        Dim drLastBTotal As Decimal = 0
        Dim crLastBTotal As Decimal = 0
        Dim someChem As Integer = 0
        If strAccount <> "" Then
            strAcc = strAccount.Substring(2, strAccount.Length - 4)
        End If

        If strSchedule <> "" Then
            strSchd = strSchedule.Substring(2, strSchedule.Length - 4)
        End If

        If strCom <> "" Then
            strCom = strComp.Substring(2, strComp.Length - 4)
        End If
        Try
            ' First half of the UNION: one opening row per account and year, netting every entry
            ' dated before the start date. The net goes to one side only: Dr 500 and Cr 200 give
            ' DrAmount 300 and CrAmount 0, and code 1.
            strSql = "SELECT 'Opening' AS RefAcName," &
                           "'' CoName,'' CoShtName," &
                            "        a.AcName as Account,a.AcFlatno Address1, a.AcStreetrd Address2, a.AcOthers Address3, ifnull(a.CityName,'') CityName,  a.`AcPAN`, " &
                           "0 AS ComID, companymaster.CoAYear AS CoAcYear,'' AS GrpAcName,'' AS BrokerName," &
                           "       0 TrnasID,0 VoucherNo,'' Bill,'' Tallied,'' PartyStatus,0 RefAcTrnasID," &
                           "       case when sum(garretra.DrAmount) - sum(garretra.CrAmount) > 0 then sum(garretra.DrAmount) - sum(garretra.CrAmount) else 0 end DrAmount," &
                           "       case when sum(garretra.DrAmount) - sum(garretra.CrAmount) < 0 then sum(garretra.CrAmount) - sum(garretra.DrAmount) else 0 end CrAmount," &
                           "       '' MenuType,cast('" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' as Date) AcDate,0 PayDays,'' ChequeNo,'' ChequeDate,0 RecType,0 TotalPcs,0 TotalQty,0 LessQty,'' Remark,0 Slips,'' PostingDate,'' ClearingDate,0 EPTID,garretra.AcYear,garretra.AcTrnasID, " &
                           "       cast(concat('" & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & "', ' to ','" & CDate(txtToDate.Text).ToString("dd-MM-yyyy") & "') as Char) PeriodOf, cast(concat('" & CDbl(CDate(txtFromDate.Text).ToString("yyyy")) + 1 & "', '-','" & CDbl(CDate(txtToDate.Text).ToString("yyyy")) + 1 & "') as char) AsseYear," &
                           "        b.CoName as Company, b.Destination Signatures, b.CoPerson Person, '' Remarks, ''  Narration, " &
                           "        case when sum(garretra.DrAmount) - sum(garretra.CrAmount) > 0  then 1 else 0 end code " &
                           " FROM garretra  left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID)  left JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID)"
            ' Entries with BillId -100 are moved back one day before the comparison. With a start
            ' date of 2023-04-01, such an entry dated 2023-04-01 counts as 2023-03-31 and falls
            ' into the opening.
            strSql &= " LEFT OUTER JOIN accountmaster GroupAcMatr ON " &
                      " (garretra.RefGCODE = GroupAcMatr.TrnasID) LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID LEFT OUTER JOIN accountmaster BrokerAcMastr ON " &
                      " (garretra.bcd = BrokerAcMastr.TrnasID) " &
                      " left JOIN companymaster b ON (" & iCompanyid & " = b.TrnasID) " &
                      "        WHERE CASE WHEN garretra.BillId = -100 then DATE_SUB(garretra.AcDate,INTERVAL 1 DAY) else garretra.AcDate end  < '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "'"
            ' The selected id lists are appended as they stand after "in"; each filter applies to
            ' both halves of the UNION.
            strSql &= IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount, "")
            strSql &= IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule, "")
            strSql &= IIf(strComp <> "", " AND garretra.CompanyID in " & strComp, "")
            ' Every group is kept. A debit net reaches the fill loop on the debit side and a
            ' credit net on the credit side.
            strSql &= " group by a.AcName,companymaster.CoAYear , garretra.AcYear,garretra.AcTrnasID  "
            ' Second half of the UNION: one row per entry in the period. MySQL takes the result
            ' column names from the first half, so both halves must list their columns in the same
            ' order and count.
            strSql &= " Union All SELECT  cast(concat('To,',accountmaster.AcName) as Char)  AS RefAcName, companymaster.CoName,companymaster.CoShtName, a.AcName as Account,a.AcFlatno Address1, a.AcStreetrd Address2, a.AcOthers Address3, ifnull(a.CityName,'') CityName,a.`AcPAN`, "
            strSql &= "companymaster.TrnasID AS ComID,companymaster.CoAYear AS CoAcYear,GroupAcMatr.AcName AS GrpAcName,"
            strSql &= "BrokerAcMastr.AcName AS BrokerName,garretra.TrnasID,garretra.VoucherNo,"
            ' Falls back to the cheque number when the bill number is null or empty.
            strSql &= "case when ifnull(garretra.Bill,'') = '' then ifnull(garretra.ChequeNo,'') else ifnull(garretra.Bill,'') end  Bill,garretra.Tallied,garretra.PartyStatus,garretra.RefAcTrnasID,garretra.DrAmount,garretra.CrAmount,garretra.MenuType,garretra.AcDate,garretra.PayDays,garretra.ChequeNo,"
            strSql &= "garretra.ChequeDate,garretra.RecType,garretra.TotalPcs,garretra.TotalQty,garretra.LessQty,garretra.Remarks,garretra.Slips,garretra.PostingDate,ifnull(cast( garretra.ClearingDate as char),'') ClearingDate, "
            strSql &= "garretra.EPTID,garretra.AcYear,garretra.AcTrnasID,"
            strSql &= "       cast(concat('" & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & "', ' to ','" & CDate(txtToDate.Text).ToString("dd-MM-yyyy") & "') as Char) PeriodOf, cast(concat('" & CDbl(CDate(txtFromDate.Text).ToString("yyyy")) + 1 & "', '-','" & CDbl(CDate(txtToDate.Text).ToString("yyyy")) + 1 & "') as char) AsseYear, b.CoName as Company, b.Destination Signatures, b.CoPerson Person, '' Remarks, ifnull(garretra.`Remarks`,'')  Narration, "
            ' Marks debit entries with 1 and every other entry with 0; the sort below uses this
            ' value.
            strSql &= " case when garretra.dramount > 0 then 1 else 0 end code "
            strSql &= "FROM garretra left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) left JOIN companymaster "
            strSql &= "ON (garretra.CompanyID = companymaster.TrnasID) LEFT OUTER JOIN accountmaster GroupAcMatr ON "
            strSql &= "(garretra.RefGCODE = GroupAcMatr.TrnasID) LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID LEFT OUTER JOIN accountmaster BrokerAcMastr ON "
            strSql &= "(garretra.bcd = BrokerAcMastr.TrnasID) "
            strSql &= " left JOIN companymaster b ON (" & iCompanyid & " = b.TrnasID) "
            ' Entries with BillId -100 never appear as period lines; they only reach the report
            ' through the opening net above.
            strSql &= "WHERE Garretra.billid  <> -100 "
            strSql &= IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount, "")
            strSql &= IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule, "")

            ' BETWEEN includes both end dates.
            strSql &= " AND garretra.AcDate BETWEEN '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtToDate.Text).ToString("yyyy-MM-dd") & "'"
            strSql &= IIf(strComp <> "", " AND garretra.CompanyID in " & strComp, "")
            ' Sorts by column position: Account (4), code (45), AcDate (23), DrAmount (20),
            ' GrpAcName (12). Each account's code-0 rows, mostly credits, come before its debits,
            ' which is the order the fill loop expects.
            strSql &= " ORDER BY 4,45,23,20,12;"

            Using dptr As New MySqlDataAdapter(strSql, conn)
                dptr.Fill(dtTemp)
            End Using
            ' Left half: account, date, bill, reference and Debit. A "|" column separates it from
            ' the right half, which repeats date, bill and reference with Credit. The remaining
            ' columns carry header data and are hidden after the fill.
            SlR.AddColumn("Account", "Account", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("TransDate", "TransDate", "D", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("BillNo/ChqNo", "BillNo/ChqNo", "C", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("RefAccount", "RefAccount", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            ' Amounts use nine optional digits plus the company's decimal format, such as
            ' "#########0.00".
            SlR.AddColumn("Debit", "Debit", "N", 12, "#########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("|", "|", "C", 2, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("TransDates", "TransDates", "D", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("BillNo/ChqNos", "BillNo/ChqNos", "C", 10, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("RefAccounts", "RefAccounts", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("Credit", "Credit", "N", 12, "#########" & coDecimalFormat, True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)

            SlR.AddColumn("Address1", "Address1", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("Address2", "Address2", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("Address3", "Address3", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("AcPAN", "AcPAN", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("PeriodOf", "PeriodOf", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("AsseYear", "AsseYear", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("Company", "Company", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("Person", "Person", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("Signatures", "Signatures", "C", 20, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            SlR.AddColumn("CityName", "CityName", "C", 30, "", True, MIVOTOR.Class1.SummaryOption.None, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
            pBar.Visible = True
            With dtTemp
                If dtTemp.Rows.Count > 0 Then
                    If dtTemp.Rows.Count > 0 Then
                        ' A worked case of the pairing: with 10 report rows before an account and
                        ' 3 credits, the credits take rows 10 to 12. The first three debits fill
                        ' the left side of rows 10, 11 and 12, and a fourth debit inserts row 13.
                        For i As Integer = 0 To dtTemp.Rows.Count - 1
                            ' A change of Account starts a new block. The running totals are
                            ' reset, and someChem saves the index of the last report row before
                            ' this account's block.
                            If Account <> IIf(dtTemp.Rows(i)("Account") Is DBNull.Value, "", dtTemp.Rows(i)("Account")) Then
                                ' A null account is treated as "", so all rows without an account
                                ' name fall into one block.
                                Account = IIf(dtTemp.Rows(i)("Account") Is DBNull.Value, "", dtTemp.Rows(i)("Account"))
                                SlR.AutoWord("Account : " & Account, "Autoword", 1)
                                drLastTotal = 0
                                crLastTotal = 0
                                drLastBTotal = 0
                                crLastBTotal = 0
                                crntot = 0
                                lBal = 0
                                drntot = 0
                                ' AcRowId starts equal to the row count before the block, and the
                                ' first credit takes that index.
                                someChem = SlR.oGrid.DataRows.Count - 1
                                AcRowId = someChem + 1
                            End If

                            ' Each credit inserts a new row. AcRowId counts the report's rows, and
                            ' the debit side uses that count to decide whether a row already
                            ' exists.
                            If dtTemp.Rows(i)("CrAmount") > 0 Then
                                ' Each credit fills only the right-side columns plus the hidden
                                ' header fields of its new row.
                                SlR.InsertRow()
                                pBar.PerformStep()
                                SlR.Fields("Account", dtTemp.Rows(i)("Account"), False, 0, "Sub.Tot.")
                                SlR.Fields("Address1", dtTemp.Rows(i)("Address1"), False, 0, "Sub.Tot.")
                                SlR.Fields("Address2", dtTemp.Rows(i)("Address2"), False, 0, "Sub.Tot.")
                                SlR.Fields("Address3", dtTemp.Rows(i)("Address3"), False, 0, "Sub.Tot.")
                                SlR.Fields("CityName", dtTemp.Rows(i)("CityName"), False, 0, "Sub.Tot.")
                                SlR.Fields("Narration", dtTemp.Rows(i)("Narration"), False, 0, "Sub.Tot.")
                                SlR.Fields("AcPAN", dtTemp.Rows(i)("AcPAN"), False, 0, "Sub.Tot.")
                                SlR.Fields("PeriodOf", dtTemp.Rows(i)("PeriodOf"), False, 0, "Sub.Tot.")
                                SlR.Fields("AsseYear", dtTemp.Rows(i)("AsseYear"), False, 0, "Sub.Tot.")
                                SlR.Fields("Company", dtTemp.Rows(i)("Company"), False, 0, "Sub.Tot.")
                                SlR.Fields("Person", dtTemp.Rows(i)("Person"), False, 0, "Sub.Tot.")
                                SlR.Fields("Signatures", dtTemp.Rows(i)("Signatures"), False, 0, "Sub.Tot.")
                                SlR.Fields("Remarks", dtTemp.Rows(i)("Remarks"), False, 0, "Sub.Tot.")
                                SlR.Fields("TransDates", dtTemp.Rows(i)("AcDate"), False, 0, "Sub.Tot.")
                                SlR.Fields("VouchNos", CStr(dtTemp.Rows(i)("VoucherNo")), False, 0, "Sub.Tot.")
                                SlR.Fields("BillNo/ChqNos", dtTemp.Rows(i)("Bill"), False, 0, "Sub.Tot.")
                                SlR.Fields("RefAccounts", dtTemp.Rows(i)("RefAcName"), False, 0, "Sub.Tot.")
                                ' CDec turns the database value into a Decimal so it matches the
                                ' numeric column.
                                SlR.Fields("Credit", CDec(dtTemp.Rows(i)("CrAmount")), False, 0, "Sub.Tot.")
                                AcRowId += 1
                            Else
                                ' Each debit goes on from someChem, the row of the block's last
                                ' debit, so debits fill the rows the credits created, starting from
                                ' the top.
                                SlR.nRowIndex = someChem

                                ' Moves down while a row created by a credit still has an empty
                                ' left side: with AcRowId 13 and nRowIndex 11, the debit goes to
                                ' row 12.
                                If SlR.nRowIndex < AcRowId - 1 Then
                                    SlR.nRowIndex += 1
                                Else
                                    ' Past the last row, a new row is inserted. AcRowId is
                                    ' advanced so later debits see the extra row, and the hidden
                                    ' header fields are filled because no credit wrote them.
                                    SlR.InsertRow()
                                    AcRowId += 1
                                    SlR.Fields("Account", dtTemp.Rows(i)("Account"), False, 0, "Sub.Tot.")
                                    SlR.Fields("Address1", dtTemp.Rows(i)("Address1"), False, 0, "Sub.Tot.")
                                    SlR.Fields("Address2", dtTemp.Rows(i)("Address2"), False, 0, "Sub.Tot.")
                                    SlR.Fields("Address3", dtTemp.Rows(i)("Address3"), False, 0, "Sub.Tot.")
                                    SlR.Fields("CityName", dtTemp.Rows(i)("CityName"), False, 0, "Sub.Tot.")
                                    SlR.Fields("Narration", dtTemp.Rows(i)("Narration"), False, 0, "Sub.Tot.")
                                    SlR.Fields("AcPAN", dtTemp.Rows(i)("AcPAN"), False, 0, "Sub.Tot.")
                                    SlR.Fields("PeriodOf", dtTemp.Rows(i)("PeriodOf"), False, 0, "Sub.Tot.")
                                    SlR.Fields("AsseYear", dtTemp.Rows(i)("AsseYear"), False, 0, "Sub.Tot.")
                                    SlR.Fields("Company", dtTemp.Rows(i)("Company"), False, 0, "Sub.Tot.")
                                    SlR.Fields("Person", dtTemp.Rows(i)("Person"), False, 0, "Sub.Tot.")
                                    SlR.Fields("Signatures", dtTemp.Rows(i)("Signatures"), False, 0, "Sub.Tot.")
                                    SlR.Fields("Remarks", dtTemp.Rows(i)("Remarks"), False, 0, "Sub.Tot.")
                                End If
                                ' Fills only the left-side columns on whichever row was chosen
                                ' above.
                                SlR.Fields("TransDate", dtTemp.Rows(i)("AcDate"), False, 0, "Sub.Tot.")
                                SlR.Fields("VouchNo", CStr(dtTemp.Rows(i)("VoucherNo")), False, 0, "Sub.Tot.")
                                SlR.Fields("BillNo/ChqNo", dtTemp.Rows(i)("Bill"), False, 0, "Sub.Tot.")
                                SlR.Fields("RefAccount", dtTemp.Rows(i)("RefAcName"), False, 0, "Sub.Tot.")
                                SlR.Fields("Debit", CDec(dtTemp.Rows(i)("DrAmount")), False, 0, "Sub.Tot.")
                                ' After any debit, including an opening, the next debit continues
                                ' from the current row.
                                someChem = SlR.nRowIndex
                            End If
                        Next i
                    End If
                    ' Grouping uses the Account column before it is hidden, so the account still
                    ' heads each block.
                    SlR.GroupText("Account")
                    SlR.HideColumn("Account")
                    SlR.HideColumn("Address1")
                    SlR.HideColumn("Address2")
                    SlR.HideColumn("Address3")
                    SlR.HideColumn("AcPAN")
                    SlR.HideColumn("PeriodOf")
                    SlR.HideColumn("AsseYear")
                    SlR.HideColumn("Company")
                    SlR.HideColumn("Person")
                    SlR.HideColumn("Signatures")
                    SlR.HideColumn("CityName")
                    pBar.ResetText()
                    SlR.cRptCaption = "Fanalize Double Sided Ledger"
                    ' The second caption repeats the chosen date range in dd-MM-yyyy form.
                    SlR.cRptCaption2 = "Fanalize Double Sided Ledger Report, From " & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & " to " & CDate(txtToDate.Text).ToString("dd-MM-yyyy")
                    ' Opened as a child of the same MDI parent that LoadMe assigned.
                    SlR.ShowReport(Me.MdiParent, 0, True, False)
                Else
                    ' Shown when neither half of the query returns a row for the chosen filters
                    ' and dates.
                    MessageBox.Show("No record are found......", "GARRETRA Message")
                End If
            End With
        Catch ex As Exception
            ' Catches failures in the query or the fill, including start and end texts that CDate
            ' cannot parse.
            MessageBox.Show(ex.Message, "LoadReport")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Loads every account into the overlay with the current selection, updates the label, then
    ''' shows the overlay.
    ''' </summary>
    Private Sub btnAccount_Click(sender As Object, e As EventArgs) Handles btnAccount.Click
        Dim dt As New DataTable
        Dim strSql As String = ""
        Dim lrows As Integer
        strSql = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a    order by 2;"

        Using myAdapter As New MySqlDataAdapter(strSql, conn)
            myAdapter.Fill(dt)
        End Using
        ' The current strAccount is passed in so that earlier picks are already marked when the
        ' list reopens.
        GridList1.LoadCursor(dt, "", True, 0, True, strAccount, "SELECTION", "sFieldText")
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            ' Removes the two-character wrapper from each end: "( 3,7 )" becomes "3,7" for the
            ' "in" clause below.
            Dim acc As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim dt1 As New DataTable
            strSql = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a    where a.trnasId in (" & acc & ") order by 2;"

            Using myAdapter As New MySqlDataAdapter(strSql, conn)
                myAdapter.Fill(dt1)
            End Using
            ' One id shows that account's name. For several ids, the label reads "All" when the
            ' matched rows equal the full list, such as 3 of 3, and "Selective" otherwise.
            If strAccount.Split(",").Length = 1 Then
                If dt1.Rows.Count > 0 Then
                    lblAccount.Text = dt1.Rows(0)(1)
                End If
            Else
                If dt1.Rows.Count = dt.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            dt1.Dispose()
        End If
        GridListValid(sender)

    End Sub
    ''' <summary>
    ''' Same pattern as the account button, over CompanyMaster; the picked ids limit
    ''' garretra.CompanyID in the report.
    ''' </summary>
    Private Sub btnCompany_Click(sender As Object, e As EventArgs) Handles btnCompany.Click
        Dim dt As New DataTable
        Dim strSql As String = ""
        Dim lrows As Integer
        strSql = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a    order by 2;"

        Using myAdapter As New MySqlDataAdapter(strSql, conn)
            myAdapter.Fill(dt)
        End Using
        ' nCompid is passed where the account list passes 0, and it is cleared after the overlay
        ' opens.
        GridList1.LoadCursor(dt, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")

        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            Dim acc As String = strComp.Substring(2, strComp.Length - 4)
            Dim dt1 As New DataTable
            strSql = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a    where a.trnasId in (" & acc & ") order by 2;"

            Using myAdapter As New MySqlDataAdapter(strSql, conn)
                myAdapter.Fill(dt1)
            End Using
            ' Same label rule as for accounts: one id shows the company's name, and several show
            ' "All" or "Selective".
            If strComp.Split(",").Length = 1 Then
                If dt1.Rows.Count > 0 Then
                    lblCompany.Text = dt1.Rows(0)(1)
                End If
            Else
                If dt1.Rows.Count = dt.Rows.Count Then
                    lblCompany.Text = "All"
                Else
                    lblCompany.Text = "Selective"
                End If
            End If
            dt1.Dispose()
        End If
        GridListValid(sender)
        ' The report query's join on companymaster b uses iCompanyid, not nCompid.
        nCompid = 0
    End Sub
    ''' <summary>
    ''' Lists acgroupmaster groups; the report matches the picked ids against the account's
    ''' actypegrpid.
    ''' </summary>
    Private Sub btnSchedule_Click(sender As Object, e As EventArgs) Handles btnSchedule.Click
        Dim dt As New DataTable
        Dim strSql As String = ""
        Dim lrows As Integer
        strSql = "select a.trnasid, a.AcGpName  from acgroupmaster a  order by 2;"
        Using myAdapter As New MySqlDataAdapter(strSql, conn)
            myAdapter.Fill(dt)
        End Using
        GridList1.LoadCursor(dt, "", False, 0, True, strSchedule, "SELECTION", "sFieldText")
        If strSchedule = "" Then
            lblSchedule.Text = "All"
        Else
            ' Removes the two-character wrapper from each end, leaving the bare ids for the "in"
            ' clause.
            Dim acc As String = strSchedule.Substring(2, strSchedule.Length - 4)
            Dim dt1 As New DataTable
            strSql = "select a.trnasid, a.AcGpName  from acgroupmaster a  where a.trnasId in (" & acc & ") order by 2;"
            Using myAdapter As New MySqlDataAdapter(strSql, conn)
                myAdapter.Fill(dt1)
            End Using
            If strSchedule.Split(",").Length = 1 Then
                If dt1.Rows.Count > 0 Then
                    lblSchedule.Text = dt1.Rows(0)(1)
                End If
            Else
                If dt1.Rows.Count = dt.Rows.Count Then
                    lblSchedule.Text = "All"
                Else
                    lblSchedule.Text = "Selective"
                End If
            End If
            dt1.Dispose()
        End If
        GridListValid(sender)
    End Sub
    ''' <summary>
    ''' Escape and F9 both act as the Back button and close the pick-list overlay.
    ''' </summary>
    Private Sub frmDoubleSidedLedger_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then
            btnBack_Click(btnBack, Nothing)
            Exit Sub
        End If
    End Sub
End Class
