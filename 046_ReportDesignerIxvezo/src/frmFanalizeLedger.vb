Imports MySql.Data.MySqlClient
Imports MIVOTOR
''' <summary>
''' A parameter form that collects a date range and optional account, schedule and company filters,
''' then builds a final ledger with an opening row, transactions, totals and the balance carried
''' down for each account.
''' </summary>
Public Class frmFanalizeLedger
    Private Services As RaldaDor.Services.Fetch
    Dim conn As MySqlConnection
    Dim coDecimalFormat As String

    Dim dtname As String
    Dim _GolbalDate As String = ""
    Dim iCompanyid As Integer
    Dim dTable As New DataTable
    Dim dTable2 As New DataTable
    ''' <summary>
    ''' Filters: "" means no filter on that field. Any other value is a parenthesized id list placed
    ''' after IN.
    ''' </summary>
    Dim nCompid As Integer = 0
    Dim strComp As String = ""
    Dim strAccount As String = ""
    Dim strSchedule As String = ""
    Public Sub New(ByVal databaseName As String)
        InitializeComponent()
        dtname = databaseName
        coDecimalFormat = "0.00"
        Services = New RaldaDor.Services.Fetch(databaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        ' One connection is opened here and used by every query and by SlReport for the form's
        ' whole life.
        conn.Open()
    End Sub
    ''' <summary>
    ''' Checks the privilege, sets the decimal format and the default dates, limits the report to
    ''' the caller's company and shows the form as an MDI child. Exceptions after the privilege
    ''' check are swallowed.
    ''' </summary>
    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal golbalUser As Integer)
        Dim msg As String = ""
        Dim privilegeChecked As Boolean = False
        Try
            Using pv As New GARRETRA.Users.Privileges
                ' On refusal, Exit Sub leaves before Me.Show, so the form is never shown. The
                ' shared connection is closed on this path, when the lookup throws, and when the
                ' form closes.
                If pv.GetStandardPrivilege(golbalUser, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.FinancialReportings, conn) = False Then
                    MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    conn.Close()
                    Exit Sub
                End If
            End Using
            privilegeChecked = True
            iCompanyid = pCompanyid
            MdiParent = parent
            Me.Text = "Report Parameters"
            _GolbalDate = GolbalDate
            ' This gives "0." followed by one zero per decimal place, so 2 decimals give "0.00"
            ' and 3 give "0.000". The result is appended to "#########" for the Debit, Credit and
            ' Balance columns.
            coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, conn)), " ", "0")
            ' The year is the first four characters of GolbalDate, so that value must begin with a
            ' four-digit year. Date.Parse reads "01-04-yyyy" with the current culture, so this
            ' gives the first of April only where the culture reads the day first.
            txtFromDate.Text = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            txtToDate.Text = Now.Date.Date.ToString("dd-MM-yyyy")

            ' If no company row exists, Rows(0) throws. The empty Catch swallows it, strComp stays
            ' "" and the form still opens.
            lblCompany.Text = Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & pCompanyid).Tables(0).Rows(0).Item(0)
            ' This starts the company filter at the caller's company. The string is in the wrapped
            ' form that LoadReport and btnCompany_Click strip.
            strComp = "( " & pCompanyid & " )"
        Catch ex As Exception
            If Not privilegeChecked Then
                MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                conn.Close()
                Exit Sub
            End If
        Finally
        End Try
        Me.Show()
    End Sub
    ''' <summary>
    ''' Hides the pick grid and clears its search text so the next pick starts unfiltered.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        btnBack.Visible = False
        btnOk.Visible = True
        btnCancel.Visible = True
    End Sub
    ''' <summary>
    ''' Lays the pick list over Panel1 and hides OK and Cancel, so no report can run while a
    ''' selection is open. Back or Esc/F9 undoes this.
    ''' </summary>
    Private Sub GridListValid(ByVal sender As Object)

        GridList1.Visible = True
        ' The button text becomes the tag that GridList1_Validating checks. The designer's
        ' "Account", "Schedule" and "Company" texts must match those string literals.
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
    ''' When the visible grid loses focus, its selection is saved into the matching filter string.
    ''' The button handler is then run again so the label reflects the new selection. The handlers
    ''' ignore e, so passing Nothing is fine.
    ''' </summary>
    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridList1.Validating
        If GridList1.Visible = True Then
            If GridList1.Tag = "Account" Then
                strAccount = Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnAccount_Click(btnAccount, Nothing)
            ElseIf GridList1.Tag = "Schedule" Then
                strSchedule = Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnSchedule_Click(btnSchedule, Nothing)
            ElseIf GridList1.Tag = "Company" Then
                strComp = Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnCompany_Click(btnCompany, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' LoadReport already shows its own errors, so this handler only sees failures that escape it.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim msg As String = ""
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
    ''' Runs one query for opening balances and period rows, then walks the rows in account order to
    ''' write detail, narration, total and balance-carried-down rows into the report.
    ''' </summary>
    Private Sub LoadReport()
        Dim strQuery As String = ""
        Dim ds As New DataSet
        Dim dTable2 As New DataTable
        Dim dTable3 As New DataTable
        Dim _DrTotal As Decimal = 0.0
        Dim _CrTotal As Decimal = 0.0
        Dim _Total As Decimal = 0.0
        Dim rAccount As String = ""
        Dim rAcId As Integer = 0
        Dim rGroup As String = ""
        Dim rAcGroup As String = ""
        Dim oReporting As New SlReport(dtname, iCompanyid, conn)
        Dim sAcList As String = ""
        Dim sSchList As String = ""
        Dim sCompList As String = ""
        Dim DrCr As String = ""
        Dim DrTotal As Decimal = 0.0
        Dim CrTotal As Decimal = 0.0
        Dim LSlr As Integer = 0
        Dim Bal As Decimal = 0.0
        Dim OpDrAmount As Decimal = 0.0
        Dim OpCrAmount As Decimal = 0.0
        Dim OpBalance As Decimal = 0.0
        Dim totBalance As Decimal = 0.0
        Dim GBalance As Decimal = 0.0
        Dim returnRecord As Boolean = True
        Dim dTot As Integer = 0
        Dim GDrAmount As Decimal = 0.0
        Dim GCrAmount As Decimal = 0.0
        Dim totDrAmount As Decimal = 0.0
        Dim totCrAmount As Decimal = 0.0
        Dim Tbal As Decimal = 0.0
        Dim dircName As Integer = 0
        Dim Cnt As Integer = 0

        If strAccount <> "" Then
            ' The filter strings carry two wrapper characters on each side. LoadMe sets "( 3 )",
            ' and Substring(2, Length - 4) turns that into "3".
            sAcList = strAccount.Substring(2, strAccount.Length - 4)
        End If
        If strSchedule <> "" Then
            sSchList = strSchedule.Substring(2, strSchedule.Length - 4)
        End If

        If sCompList <> "" Then
            sCompList = strComp.Substring(2, strComp.Length - 4)
        End If

        Try
            ' The first SELECT builds one opening row per account. It covers entries dated before
            ' the from date, and it moves BillId -100 entries back one day, so such an entry dated
            ' on the from date still counts as opening. The second SELECT drops every BillId -100
            ' entry from the period rows. Both halves of the UNION ALL must keep the same column
            ' count and order.
            strQuery = "SELECT concat(ifnull(a.AcType,''),ifnull(a.AcTypeGrpID,''))" & _
                                          " as gp,'Opening' AS RefAcName,'' CoName,'' CoShtName, " & _
                                          "       concat( a.AcName,' [', a.accode ,'] ',(case when ifnull(a.AcPan,'') <> '' then concat(' PAN ',ifnull(a.AcPan,'')) else '' end), " & _
                                          "(case when ifnull(a.CityName,'') <> '' then concat(' ',ifnull(a.CityName,'')) else '' end)) as Account, a.trnasid AccId, " & _
                                          "       concat(ifnull(a.AcFlatno,''),' ',ifnull(a.AcStreetrd,''),' ',ifnull(a.AcOthers,''),' ', ifnull(a.CityName,'')) Address, " & _
                                          "      a.AcFlatno Address1, a.AcStreetrd Address2, a.AcOthers Address3, ifnull(a.CityName,'') CityName,  a.`AcPAN`, 0 AS ComID, " & _
                                          "companymaster.CoAYear AS CoAcYear,'' AS GrpAcName,'' AS BrokerName, " & _
                                          "      0 TrnasID,0 VoucherNo,'' Bill,'' Tallied,'' PartyStatus,0 RefAcTrnasID, " & _
                                          "      case when sum(garretra.DrAmount) - sum(garretra.CrAmount) > 0 then sum(garretra.DrAmount) - sum(garretra.CrAmount) else 0 end DrAmount, " & _
                                          "      case when sum(garretra.DrAmount) - sum(garretra.CrAmount) < 0 then sum(garretra.CrAmount) - sum(garretra.DrAmount) else 0 end CrAmount, " & _
                                          "      '' MenuType,cast('" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' as Date) AcDate,0 PayDays,'' ChequeNo,'' ChequeDate,0 RecType,0 TotalPcs,0 TotalQty,0 LessQty,'' Remark,0 Slips,'' PostingDate,'' ClearingDate,0 EPTID,garretra.AcYear,garretra.AcTrnasID, " & _
                                          "       cast(concat('" & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & "', ' to ','" & CDate(txtToDate.Text).ToString("dd-MM-yyyy") & "') as Char) PeriodOf, cast(concat('" & CDate(txtFromDate.Text).ToString("yyyy") + 1 & "', '-','" & CDate(txtToDate.Text).ToString("yyyy") + 1 & "') as char) AsseYear, " & _
                                          "       b.CoName as Company, b.Destination Signatures, b.CoPerson Person, '' Remarks, ''  Narration, " & _
                                          "        case when sum(garretra.DrAmount) - sum(garretra.CrAmount) > 0  then 1 else 0 end code " & _
                                          " FROM garretra " & _
                                          " left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) " & _
                                          " left JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) " & _
                                          "  LEFT OUTER JOIN accountmaster GroupAcMatr ON " & _
                                          " (garretra.RefGCODE = GroupAcMatr.TrnasID) LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID " & _
                                          "LEFT OUTER JOIN accountmaster BrokerAcMastr ON " & _
                                          " (garretra.bcd = BrokerAcMastr.TrnasID) " & _
                                          " left JOIN companymaster b ON (" & iCompanyid & " = b.TrnasID) " & _
                       "        WHERE CASE WHEN garretra.BillId = -100 then DATE_SUB(garretra.AcDate,INTERVAL 1 DAY) else garretra.AcDate end  < '" + CDate(txtFromDate.Text).ToString("yyyy-MM-dd") + "'" + _
                       IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount, "") & _
                       IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule, "") & _
                       IIf(strComp <> "", " AND garretra.CompanyID in " & strComp, "") & _
                 " group by a.AcName,garretra.AcTrnasID having case when sum(garretra.DrAmount) - sum(garretra.CrAmount) < 0 then sum(garretra.CrAmount) - sum(garretra.DrAmount) else sum(garretra.DrAmount) - sum(garretra.CrAmount) end <> 0  " & _
                    " and sum(garretra.DrAmount) - sum(garretra.CrAmount) <> 0  Union All SELECT  concat(ifnull(a.AcType,''),ifnull(a.AcTypeGrpID,'')) as gp,cast(accountmaster.AcName as Char)  AS RefAcName, companymaster.CoName,companymaster.CoShtName, concat( a.AcName,' [', a.accode ,'] ', (case when ifnull(a.AcPan,'') <> '' then concat(' PAN ',ifnull(a.AcPan,'')) else '' end), (case when ifnull(a.CityName,'') <> '' then concat(' ',ifnull(a.CityName,'')) else '' end)) as Account, a.trnasid AccId, concat(ifnull(a.AcFlatno,''),' ',ifnull(a.AcStreetrd,''),' ',ifnull(a.AcOthers,''),' ', ifnull(a.CityName,'')) Address, a.AcFlatno Address1, a.AcStreetrd Address2, a.AcOthers Address3, ifnull(a.CityName,'') CityName,a.`AcPAN`, " & _
                                    "companymaster.TrnasID AS ComID,companymaster.CoAYear AS CoAcYear,GroupAcMatr.AcName AS GrpAcName," & _
                                   "BrokerAcMastr.AcName AS BrokerName,garretra.TrnasID,garretra.VoucherNo," & _
                                   "case when ifnull(garretra.Bill,'') = '' then ifnull(garretra.ChequeNo,'') else ifnull(garretra.Bill,'') end  Bill,garretra.Tallied,garretra.PartyStatus,garretra.RefAcTrnasID,garretra.DrAmount,garretra.CrAmount,garretra.MenuType,garretra.AcDate,garretra.PayDays,garretra.ChequeNo," & _
                                   "garretra.ChequeDate,garretra.RecType,garretra.TotalPcs,garretra.TotalQty,garretra.LessQty,garretra.Remarks,garretra.Slips,garretra.PostingDate,ifnull(cast( garretra.ClearingDate as char),'') ClearingDate, " & _
                                   "garretra.EPTID,garretra.AcYear,garretra.AcTrnasID," & _
                                   "       cast(concat('" & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & "', ' to ','" & CDate(txtToDate.Text).ToString("dd-MM-yyyy") & "') as Char) PeriodOf, cast(concat('" & CDate(txtFromDate.Text).ToString("yyyy") + 1 & "', '-','" & CDate(txtToDate.Text).ToString("yyyy") + 1 & "') as char) AsseYear, b.CoName as Company, b.Destination Signatures, b.CoPerson Person, '' Remarks, ifnull(garretra.`Remarks`,'')  Narration,  case when garretra.dramount > 0 then 1 else 0 end code FROM garretra left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) " & _
                                    "left JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) LEFT OUTER JOIN accountmaster GroupAcMatr ON " & _
                                   "(garretra.RefGCODE = GroupAcMatr.TrnasID) LEFT OUTER JOIN accountmaster a on (a.trnasid = garretra.AcTrnasID) LEFT OUTER JOIN accountmaster BrokerAcMastr ON " & _
                                    "(garretra.bcd = BrokerAcMastr.TrnasID) " & _
                     " left JOIN companymaster b ON (" & iCompanyid & " = b.TrnasID) " & _
                     "WHERE Garretra.billid  <> -100 " & _
                     IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount, "") & _
                        IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule, "") & _
                     " AND garretra.AcDate BETWEEN '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtToDate.Text).ToString("yyyy-MM-dd") & "'" & _
                    IIf(strComp <> "", " AND garretra.CompanyID in " & strComp, "") & _
                               " ORDER BY 5,26,18,22,14;"

            ' This fills the local dTable2, which hides the field of the same name.
            Using da As New MySqlDataAdapter(strQuery, conn)
                da.Fill(dTable2)
            End Using
            oReporting.AddColumn("Account", "Account", "C", 30)
            oReporting.AddColumn("TransDate", "TransDate", "D", 10)
            oReporting.AddColumn("BillNo/ChqNo", "BillNo/ChqNo", "C", 10)
            oReporting.AddColumn("RefAccount", "RefAccount", "C", 30)
            oReporting.AddColumn("Debit", "Debit", "N", 12, "#########" & coDecimalFormat)
            oReporting.AddColumn("Credit", "Credit", "N", 12, "#########" & coDecimalFormat)
            oReporting.AddColumn("Balance", "Balance", "N", 12, "#########" & coDecimalFormat)
            oReporting.AddColumn("Address", "Address", "C", 30)
            oReporting.AddColumn("Address1", "Address1", "C", 30)
            oReporting.AddColumn("Address2", "Address2", "C", 30)
            oReporting.AddColumn("Address3", "Address3", "C", 30)
            oReporting.AddColumn("AcPAN", "AcPAN", "C", 30)
            oReporting.AddColumn("PeriodOf", "PeriodOf", "C", 20)
            oReporting.AddColumn("AsseYear", "AsseYear", "C", 20)
            oReporting.AddColumn("Company", "Company", "C", 20)
            oReporting.AddColumn("Person", "Person", "C", 20)
            oReporting.AddColumn("Signatures", "Signatures", "C", 20)
            oReporting.AddColumn("CityName", "CityName", "C", 30)
            oReporting.AddColumn("Narration", "Narration", "C", 100)
            oReporting.AddColumn("vouchno", "vouchno", "C", 10)

            pBar.Visible = True
            With dTable2
                If .Rows.Count > 0 Then
                    Dim narrats As Boolean = False
                    ' The user is asked once per report, before any rows are walked. The answer
                    ' applies to every account.
                    If MessageBox.Show("Do you print Narration ?", My.Application.Info.Title, MessageBoxButtons.YesNo) = DialogResult.Yes Then
                        narrats = True
                    End If

                    ' Minimum is 1 and Maximum is the row count, which is at least 1 here, so one
                    ' PerformStep per row fills the bar.
                    pBar.Minimum = 1
                    pBar.Maximum = .Rows.Count
                    pBar.Value = 1
                    pBar.Step = 1

                    If .Rows.Count > 0 Then

                        For i As Integer = 0 To .Rows.Count - 1
                            ' A new account starts when either the display text or the id changes
                            ' from the previous row. This depends on the ORDER BY keeping each
                            ' account's rows together.
                            If rAccount <> IIf(.Rows(i)("Account") Is DBNull.Value, "", .Rows(i)("Account")) _
                                OrElse rAcId <> IIf(.Rows(i)("AccId") Is DBNull.Value, "", .Rows(i)("AccId")) Then


                                ' Two different accounts that show the same text would merge under
                                ' GroupText. Cnt dots are added to the Account field so each one
                                ' forms its own group.
                                If rAccount = IIf(.Rows(i)("Account") Is DBNull.Value, "", .Rows(i)("Account")) AndAlso rAcId <> IIf(.Rows(i)("AccId") Is DBNull.Value, "", .Rows(i)("AccId")) Then
                                    Cnt += 1
                                    Class1.replicate(".", Cnt)
                                End If

                                rAccount = IIf(.Rows(i)("Account") Is DBNull.Value, "", .Rows(i)("Account"))
                                rAcId = IIf(.Rows(i)("AccId") Is DBNull.Value, "", .Rows(i)("AccId"))


                                oReporting.AutoWord("Account : " & rAccount, "Autoword", 1)
                                oReporting.AutoWord(.Rows(i)("Address"), "Autoword2", 1)

                                ' Totals and the running balance start again for every account, so
                                ' no figures carry over from the previous account.
                                GDrAmount = 0
                                GCrAmount = 0
                                totDrAmount = 0
                                totCrAmount = 0
                                _CrTotal = 0
                                _Total = 0
                                _DrTotal = 0
                                Tbal = 0

                                returnRecord = True
                                dircName = oReporting.nRowIndex
                            End If

                            oReporting.InsertRow()
                            pBar.PerformStep()
                            oReporting.Fields("Account", .Rows(i)("Account") + Class1.replicate(".", Cnt), False, , "Sub.Tot.")
                            oReporting.Fields("Address", .Rows(i)("Address"), False, , "Sub.Tot.")
                            oReporting.Fields("Address1", .Rows(i)("Address1"), False, , "Sub.Tot.")
                            oReporting.Fields("Address2", .Rows(i)("Address2"), False, , "Sub.Tot.")
                            oReporting.Fields("Address3", .Rows(i)("Address3"), False, , "Sub.Tot.")
                            oReporting.Fields("CityName", .Rows(i)("CityName"), False, , "Sub.Tot.")
                            oReporting.Fields("Narration", .Rows(i)("Narration"), False, , "Sub.Tot.")
                            oReporting.Fields("AcPAN", .Rows(i)("AcPAN"), False, , "Sub.Tot.")
                            oReporting.Fields("PeriodOf", .Rows(i)("PeriodOf"), False, , "Sub.Tot.")
                            oReporting.Fields("AsseYear", .Rows(i)("AsseYear"), False, , "Sub.Tot.")
                            oReporting.Fields("Company", .Rows(i)("Company"), False, , "Sub.Tot.")
                            oReporting.Fields("Person", .Rows(i)("Person"), False, , "Sub.Tot.")
                            oReporting.Fields("Signatures", .Rows(i)("Signatures"), False, , "Sub.Tot.")
                            oReporting.Fields("TransDate", .Rows(i)("AcDate"), False, , "Sub.Tot.")
                            oReporting.Fields("VouchNo", CStr(.Rows(i)("VoucherNo")), False, , "Sub.Tot.")
                            oReporting.Fields("BillNo/ChqNo", .Rows(i)("Bill"), False, , "Sub.Tot.")
                            ' Credit rows read "By," and all other rows read "To,". The opening
                            ' row's RefAcName is 'Opening', so it shows as "To,Opening" or
                            ' "By,Opening".
                            oReporting.Fields("RefAccount", IIf(.Rows(i)("CrAmount") <> 0, "By,", "To,") + .Rows(i)("RefAcName"), False, , "Sub.Tot.")
                            oReporting.Fields("Credit", CDec(.Rows(i)("CrAmount")), False, , "Sub.Tot.")
                            oReporting.Fields("Debit", CDec(.Rows(i)("DrAmount")), False, , "Sub.Tot.")
                            totCrAmount += .Rows(i)("CrAmount")
                            totDrAmount += .Rows(i)("DrAmount")
                            ' The running balance is debit minus credit, rounded to the company's
                            ' decimal places on each row. For example, an opening Dr 100 followed
                            ' by Cr 30 gives 70.
                            Tbal += Math.Round(.Rows(i)("DrAmount") - .Rows(i)("CrAmount"), coDecimalFormat.Length - 2)
                            oReporting.Fields("Balance", Tbal, False, , "Sub.Tot.")

                            ' The query wraps Narration in ifnull, so this comparison never meets
                            ' DBNull. The opening row's Narration is '', so it never gets a
                            ' narration line.
                            If .Rows(i)("Narration") <> "" AndAlso narrats = True Then
                                oReporting.InsertRow()
                                oReporting.Fields("Account", .Rows(i)("Account") + Class1.replicate(".", Cnt), False, , "Sub.Tot.")
                                oReporting.Fields("Address", .Rows(i)("Address"), False, , "Sub.Tot.")
                                oReporting.Fields("Address1", .Rows(i)("Address1"), False, , "Sub.Tot.")
                                oReporting.Fields("Address2", .Rows(i)("Address2"), False, , "Sub.Tot.")
                                oReporting.Fields("Address3", .Rows(i)("Address3"), False, , "Sub.Tot.")
                                oReporting.Fields("CityName", .Rows(i)("CityName"), False, , "Sub.Tot.")
                                oReporting.Fields("AcPAN", .Rows(i)("AcPAN"), False, , "Sub.Tot.")
                                oReporting.Fields("PeriodOf", .Rows(i)("PeriodOf"), False, , "Sub.Tot.")
                                oReporting.Fields("AsseYear", .Rows(i)("AsseYear"), False, , "Sub.Tot.")
                                oReporting.Fields("Company", .Rows(i)("Company"), False, , "Sub.Tot.")
                                oReporting.Fields("Person", .Rows(i)("Person"), False, , "Sub.Tot.")
                                oReporting.Fields("Signatures", .Rows(i)("Signatures"), False, , "Sub.Tot.")
                                oReporting.Fields("RefAccount", .Rows(i)("Narration"), False, , "Sub.Tot.")
                            End If


                            ' An account is closed only when the next row belongs to a different
                            ' one. The last row has no next row, so the final account is closed
                            ' after the loop.
                            If i <> (.Rows.Count - 1) Then
                                If rAccount <> IIf(.Rows(i + 1)("Account") Is DBNull.Value, "", .Rows(i + 1)("Account")) _
                                    OrElse rAcId <> IIf(.Rows(i + 1)("Accid") Is DBNull.Value, "", .Rows(i + 1)("Accid")) Then
                                    oReporting.InsertRow()
                                    oReporting.Fields("Account", .Rows(i)("Account") + Class1.replicate(".", Cnt), False, , "Sub.Tot.")
                                    oReporting.Fields("Address", .Rows(i)("Address"), False, , "Sub.Tot.")
                                    oReporting.Fields("Address1", .Rows(i)("Address1"), False, , "Sub.Tot.")
                                    oReporting.Fields("Address2", .Rows(i)("Address2"), False, , "Sub.Tot.")
                                    oReporting.Fields("Address3", .Rows(i)("Address3"), False, , "Sub.Tot.")
                                    oReporting.Fields("CityName", .Rows(i)("CityName"), False, , "Sub.Tot.")
                                    oReporting.Fields("AcPAN", .Rows(i)("AcPAN"), False, , "Sub.Tot.")
                                    oReporting.Fields("PeriodOf", .Rows(i)("PeriodOf"), False, , "Sub.Tot.")
                                    oReporting.Fields("AsseYear", .Rows(i)("AsseYear"), False, , "Sub.Tot.")
                                    oReporting.Fields("Company", .Rows(i)("Company"), False, , "Sub.Tot.")
                                    oReporting.Fields("Person", .Rows(i)("Person"), False, , "Sub.Tot.")
                                    oReporting.Fields("Signatures", .Rows(i)("Signatures"), False, , "Sub.Tot.")

                                    ' This totals row holds only the transaction sums. The balance
                                    ' carried down goes on the separate row after it.
                                    oReporting.Fields("Credit", totCrAmount, True, , "Sub.Tot.")
                                    oReporting.Fields("Debit", totDrAmount, True, , "Sub.Tot.")

                                    oReporting.InsertRow()
                                    oReporting.Fields("Account", .Rows(i)("Account") + Class1.replicate(".", Cnt), False, , "Sub.Tot.")
                                    oReporting.Fields("Address", .Rows(i)("Address"), False, , "Sub.Tot.")
                                    oReporting.Fields("Address1", .Rows(i)("Address1"), False, , "Sub.Tot.")
                                    oReporting.Fields("Address2", .Rows(i)("Address2"), False, , "Sub.Tot.")
                                    oReporting.Fields("Address3", .Rows(i)("Address3"), False, , "Sub.Tot.")
                                    oReporting.Fields("CityName", .Rows(i)("CityName"), False, , "Sub.Tot.")
                                    oReporting.Fields("AcPAN", .Rows(i)("AcPAN"), False, , "Sub.Tot.")
                                    oReporting.Fields("PeriodOf", .Rows(i)("PeriodOf"), False, , "Sub.Tot.")
                                    oReporting.Fields("AsseYear", .Rows(i)("AsseYear"), False, , "Sub.Tot.")
                                    oReporting.Fields("Company", .Rows(i)("Company"), False, , "Sub.Tot.")
                                    oReporting.Fields("Person", .Rows(i)("Person"), False, , "Sub.Tot.")
                                    oReporting.Fields("Signatures", .Rows(i)("Signatures"), False, , "Sub.Tot.")
                                    ' The balance carried down goes on the side opposite its sign
                                    ' so that both columns tally. For example, Tbal 70 (a debit
                                    ' balance) is written under Credit, and Tbal -40 is written as
                                    ' 40 under Debit.
                                    If Tbal < 0 Then
                                        oReporting.Fields("RefAccount", "Total Balance C/D", True, , "Sub.Tot.")
                                        oReporting.Fields("Debit", Math.Abs(Tbal), True, , "Sub.Tot.")
                                    ElseIf Tbal > 0 Then
                                        oReporting.Fields("RefAccount", "Total Balance C/D", True, , "Sub.Tot.")
                                        oReporting.Fields("Credit", Math.Abs(Tbal), True, , "Sub.Tot.")
                                    Else
                                        oReporting.Fields("RefAccount", " ", True, , "Sub.Tot.")
                                        oReporting.Fields("Credit", 0D, True, , "Sub.Tot.")
                                        oReporting.Fields("Debit", 0D, True, , "Sub.Tot.")
                                    End If

                                    ' This uses AndAlso where the break test uses OrElse. Cnt
                                    ' resets only when both the text and the id change, so the dot
                                    ' count keeps growing across a run of accounts with the same
                                    ' name.
                                    If rAccount <> IIf(.Rows(i + 1)("Account") Is DBNull.Value, "", .Rows(i + 1)("Account")) _
                                    AndAlso rAcId <> IIf(.Rows(i + 1)("Accid") Is DBNull.Value, "", .Rows(i + 1)("Accid")) Then
                                        Cnt = 0
                                    End If
                                End If

                            End If

                        Next

                    End If

                    ' These rows close the last account, which the loop never closes because the
                    ' loop checks against a next row.
                    oReporting.InsertRow()
                    oReporting.Fields("Account", .Rows(.Rows.Count - 1)("Account") + Class1.replicate(".", Cnt), False, , "Sub.Tot.")
                    oReporting.Fields("Address", .Rows(.Rows.Count - 1)("Address"), False, , "Sub.Tot.")
                    oReporting.Fields("Address1", .Rows(.Rows.Count - 1)("Address1"), False, , "Sub.Tot.")
                    oReporting.Fields("Address2", .Rows(.Rows.Count - 1)("Address2"), False, , "Sub.Tot.")
                    oReporting.Fields("Address3", .Rows(.Rows.Count - 1)("Address3"), False, , "Sub.Tot.")
                    oReporting.Fields("CityName", .Rows(.Rows.Count - 1)("CityName"), False, , "Sub.Tot.")
                    oReporting.Fields("AcPAN", .Rows(.Rows.Count - 1)("AcPAN"), False, , "Sub.Tot.")
                    oReporting.Fields("PeriodOf", .Rows(.Rows.Count - 1)("PeriodOf"), False, , "Sub.Tot.")
                    oReporting.Fields("AsseYear", .Rows(.Rows.Count - 1)("AsseYear"), False, , "Sub.Tot.")
                    oReporting.Fields("Company", .Rows(.Rows.Count - 1)("Company"), False, , "Sub.Tot.")
                    oReporting.Fields("Person", .Rows(.Rows.Count - 1)("Person"), False, , "Sub.Tot.")
                    oReporting.Fields("Signatures", .Rows(.Rows.Count - 1)("Signatures"), False, , "Sub.Tot.")

                    oReporting.Fields("Credit", totCrAmount, True, , "Sub.Tot.")
                    oReporting.Fields("Debit", totDrAmount, True, , "Sub.Tot.")
                    oReporting.InsertRow()
                    oReporting.Fields("Account", .Rows(.Rows.Count - 1)("Account") + Class1.replicate(".", Cnt), False, , "Sub.Tot.")
                    oReporting.Fields("Address", .Rows(.Rows.Count - 1)("Address"), False, , "Sub.Tot.")
                    oReporting.Fields("Address1", .Rows(.Rows.Count - 1)("Address1"), False, , "Sub.Tot.")
                    oReporting.Fields("Address2", .Rows(.Rows.Count - 1)("Address2"), False, , "Sub.Tot.")
                    oReporting.Fields("Address3", .Rows(.Rows.Count - 1)("Address3"), False, , "Sub.Tot.")
                    oReporting.Fields("CityName", .Rows(.Rows.Count - 1)("CityName"), False, , "Sub.Tot.")
                    oReporting.Fields("AcPAN", .Rows(.Rows.Count - 1)("AcPAN"), False, , "Sub.Tot.")
                    oReporting.Fields("PeriodOf", .Rows(.Rows.Count - 1)("PeriodOf"), False, , "Sub.Tot.")
                    oReporting.Fields("AsseYear", .Rows(.Rows.Count - 1)("AsseYear"), False, , "Sub.Tot.")
                    oReporting.Fields("Company", .Rows(.Rows.Count - 1)("Company"), False, , "Sub.Tot.")
                    oReporting.Fields("Person", .Rows(.Rows.Count - 1)("Person"), False, , "Sub.Tot.")
                    oReporting.Fields("Signatures", .Rows(.Rows.Count - 1)("Signatures"), False, , "Sub.Tot.")
                    If Tbal < 0 Then
                        oReporting.Fields("RefAccount", "Total Balance C/D", True, , "Sub.Tot.")
                        oReporting.Fields("Debit", Math.Abs(Tbal), True, , "Sub.Tot.")
                    ElseIf Tbal > 0 Then
                        oReporting.Fields("RefAccount", "Total Balance C/D", True, , "Sub.Tot.")
                        oReporting.Fields("Credit", Tbal, True, , "Sub.Tot.")
                    Else
                        ' At the end of the report a zero balance is labelled "Account are
                        ' Tailled". Inside the loop a zero balance gets a blank label instead.
                        oReporting.Fields("RefAccount", "Account are Tailled", True, , "Sub.Tot.")
                        oReporting.Fields("Credit", 0D, True, , "Sub.Tot.")
                        oReporting.Fields("Debit", 0D, True, , "Sub.Tot.")
                    End If
                    ' Grouping is on the Account field text, which is why the dot suffixes above
                    ' matter.
                    oReporting.GroupText("Account")
                    oReporting.HideColumn("Account")

                    oReporting.HideColumn("Address")
                    oReporting.HideColumn("Address1")
                    oReporting.HideColumn("Address2")
                    oReporting.HideColumn("Address3")
                    oReporting.HideColumn("AcPAN")
                    oReporting.HideColumn("PeriodOf")
                    oReporting.HideColumn("AsseYear")
                    oReporting.HideColumn("Company")
                    oReporting.HideColumn("Person")
                    oReporting.HideColumn("Signatures")
                    oReporting.HideColumn("CityName")

                    oReporting.blncmd12 = True
                    pBar.ResetText()

                    oReporting.cRptCaption = "Final Ledger"
                    oReporting.cRptCaption2 = "Final Ledger Report, From " & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & " to " & CDate(txtToDate.Text).ToString("dd-MM-yyyy")


                    oReporting.ShowReport(MdiParent, , , True)
                Else
                    MessageBox.Show("No record are found......", "GARRETRA Message")
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "LoadReport")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the full account list into the pick grid, updates the label from the current
    ''' strAccount, then shows the grid.
    ''' </summary>
    Private Sub btnAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccount.Click
        Dim dTable As New DataTable
        Dim strQ As String = ""

        strQ = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a  " & _
                  "  order by 2;"
        Using da As New MySqlDataAdapter(strQ, conn)
            da.Fill(dTable)
        End Using
        ' The current strAccount is passed in, so the grid opens with the earlier selection.
        GridList1.LoadCursor(dTable, , True, , True, strAccount, "SELECTION", "sFieldText")

        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            Dim strAcList As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim dTable2 As New DataTable
            strQ = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a  " & _
                      "  where a.trnasId in (" & strAcList & ") order by 2;"
            Using da As New MySqlDataAdapter(strQ, conn)
                da.Fill(dTable2)
            End Using
            ' With a single id, the label shows that item's name. With several ids and every row
            ' selected, the label shows "All"; otherwise it shows "Selective".
            If strAccount.Split(",").Length = 1 Then
                If dTable2.Rows.Count > 0 Then lblAccount.Text = dTable2.Rows(0).Item(1)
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

    Private Sub btnCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompany.Click
        Dim dTable As New DataTable
        Dim strQ As String = ""

        strQ = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a  " & _
                  "  order by 2;"
        Using da As New MySqlDataAdapter(strQ, conn)
            da.Fill(dTable)
        End Using
        GridList1.LoadCursor(dTable, , True, nCompid, True, strComp, "SELECTION", "sFieldText")

        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            Dim strAcList As String = strComp.Substring(2, strComp.Length - 4)
            Dim dTable2 As New DataTable
            strQ = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a  " & _
                      "  where a.trnasId in (" & strAcList & ") order by 2;"
            Using da As New MySqlDataAdapter(strQ, conn)
                da.Fill(dTable2)
            End Using
            If strComp.Split(",").Length = 1 Then
                If dTable2.Rows.Count > 0 Then lblCompany.Text = dTable2.Rows(0).Item(1)
            Else
                If dTable2.Rows.Count = dTable.Rows.Count Then
                    lblCompany.Text = "All"
                Else
                    lblCompany.Text = "Selective"
                End If
            End If
            dTable2.Dispose()
        End If
        GridListValid(sender)
        ' nCompid is passed to LoadCursor above and is always 0 after this handler. The report
        ' query joins company b on iCompanyid.
        nCompid = 0
    End Sub

    ''' <summary>
    ''' Works the same way as btnAccount_Click, but for account groups. The selected ids filter
    ''' a.actypegrpid in the report.
    ''' </summary>
    Private Sub btnSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchedule.Click
        Dim dTable As New DataTable
        Dim strQ As String = ""

        strQ = "select a.trnasid, a.AcGpName  from acgroupmaster a " & _
            " order by 2;"

        Using da As New MySqlDataAdapter(strQ, conn)
            da.Fill(dTable)
        End Using
        GridList1.LoadCursor(dTable, , False, , True, strSchedule, "SELECTION", "sFieldText")

        If strSchedule = "" Then
            lblSchedule.Text = "All"
        Else
            Dim strAcList As String = strSchedule.Substring(2, strSchedule.Length - 4)
            Dim dTable2 As New DataTable
            strQ = "select a.trnasid, a.AcGpName  from acgroupmaster a  where a.trnasId in (" & strAcList & ") order by 2;"
            Using da As New MySqlDataAdapter(strQ, conn)
                da.Fill(dTable2)
            End Using
            If strSchedule.Split(",").Length = 1 Then
                If dTable2.Rows.Count > 0 Then lblSchedule.Text = dTable2.Rows(0).Item(1)
            Else
                If dTable2.Rows.Count = dTable.Rows.Count Then
                    lblSchedule.Text = "All"
                Else
                    lblSchedule.Text = "Selective"
                End If
            End If
            dTable2.Dispose()
        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so Esc and F9 reach the form before the focused control. Both act as Back.
    ''' </summary>
    Private Sub frmDoubleSidedLedger_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then
            btnBack_Click(btnBack, Nothing)
        End If
    End Sub

    Private Sub frmFanalizeLedger_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        conn.Close()
        conn.Dispose()
    End Sub
End Class
