' Builds a cumulative ledger report for the accounts, account groups and companies the user picks.
' One MySQL connection is opened in the constructor and shared by the privilege check, every
' lookup query and the report object, and it is disposed when the form closes. LoadMe must run
' first: it checks the privilege, sets the decimal format and default dates, and limits the
' company filter to the calling company. The Account, Schedule and Company buttons fill the shared
' GridList1 overlay, and its Validating handler stores each choice in a filter string. OK then
' runs LoadReport, which queries opening and period rows and writes them to an SlReport grouped by
' account.
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services

Public Class frmCumulativeLedger
    ''' <summary>
    ''' Built from the database name in the constructor and supplies the connection string for conn,
    ''' the company's decimal count and the company-name query.
    ''' </summary>
    Dim Services As Fetch
    ''' <summary>
    ''' Opened once in the constructor and reused by every query on this form. LoadMe closes it on
    ''' its failure paths, and FormClosed disposes it.
    ''' </summary>
    Dim conn As MySqlConnection
    ''' <summary>
    ''' Holds "0.00" until LoadMe rebuilds it from the company's decimal count. Its length minus two
    ''' is the number of decimal places used when rounding balances.
    ''' </summary>
    Dim coDecimalFormat As String
    Dim dtname As String
    Private _GolbalDate As String = ""
    Private iCompanyid As Int32
    Dim dTable As New DataTable
    Dim dTable2 As New DataTable
    ''' <summary>
    ''' Passed to GridList1.LoadCursor for the company list and reset to zero after each company
    ''' click.
    ''' </summary>
    Dim nCompid As Integer = 0
    ''' <summary>
    ''' Filter strings filled from the grid selection. Each is wrapped so that Substring(2, Length -
    ''' 4) yields the bare id list, and the full string is placed straight after "in" in SQL. An
    ''' empty string means no filter on that field.
    ''' </summary>
    Dim strComp As String = ""
    Dim strAccount As String = ""
    Dim strSchedule As String = ""

    Sub New(ByVal databaseName As String)

        ' This call is required by the designer.
        InitializeComponent()
        dtname = databaseName
        coDecimalFormat = "0.00"
        ' The connection must be open before LoadMe, because LoadMe passes it to the privilege
        ' check and then queries through Services.
        Me.Services = New Fetch(databaseName)
        Me.conn = New MySqlConnection(Me.Services.GetConnectionString)
        conn.Open()
    End Sub

    Public Sub LoadMe(ByVal parent As System.Windows.Forms.Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal golbalUser As Integer)
        ' A failure in setup, such as the company lookup, is reported and the form is not
        ' shown.
        Try
            ' When the privilege is missing, Exit Sub still disposes m_privilege through Using.
            ' The connection is closed and the form is never shown.
            Using m_privilege As New GARRETRA.Users.Privileges
                If Not m_privilege.GetStandardPrivilege(golbalUser, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.ptCreateReport, conn) Then
                    MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    conn.Close()
                    Exit Sub
                End If
            End Using
            iCompanyid = pCompanyid
            Me.MdiParent = parent
            Me.Text = "Report Parameters"
            _GolbalDate = GolbalDate
            ' Builds a format with one zero per company decimal. For example, 2 decimals gives
            ' Space(2) -> "  " -> "00", so the format is "0.00". With 0 decimals it is "0.", and
            ' balances are then rounded to whole numbers.
            coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, conn)), " ", "0")
            ' The from date is day 01, month 04 of the year in the first four characters of
            ' GolbalDate, parsed with the current culture. A GolbalDate shorter than four
            ' characters throws and is handled by the Catch below.
            txtFromDate.Text = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            txtToDate.Text = Now.Date.Date.ToString("dd-MM-yyyy")
            lblCompany.Text = Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & pCompanyid).Tables(0).Rows(0)(0)
            ' By default the company filter is only the calling company, in the same wrapped form
            ' the grid returns. For example, company 5 gives "( 5 )", and Substring(2, 1) then
            ' yields "5".
            strComp = "( " & pCompanyid & " )"
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            conn.Close()
            Exit Sub
        Finally

        End Try
        ' Reached only when every setup step succeeded, since both failure paths leave the method
        ' first.
        Me.Show()
    End Sub

    ''' <summary>
    ''' Hides the selection grid and restores OK and Cancel. The filter already chosen stays,
    ''' because only the search text is cleared.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        btnBack.Visible = False
        btnOk.Visible = True
        btnCancel.Visible = True
    End Sub
    ''' <summary>
    ''' Lays the grid over Panel1 and stores the clicked button's caption in Tag.
    ''' GridList1_Validating relies on that caption to decide which filter to update.
    ''' </summary>
    Private Sub GridListValid(sender As Object)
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
    ''' When focus leaves the visible grid, its selection is stored in the filter that matches the
    ''' Tag caption. The matching button handler is then called again, which reloads the list,
    ''' refreshes that label and shows the grid once more. A caption other than Account, Schedule or
    ''' Company changes nothing.
    ''' </summary>
    Private Sub GridList1_Validating(sender As Object, e As CancelEventArgs) Handles GridList1.Validating
        If GridList1.Visible = True Then
            If GridList1.Tag = "Account" Then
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
    ''' An account selection is required. Schedule and company may be empty, in which case that
    ''' filter is left out of the SQL.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strsql As String = ""
        Try
            If strAccount <> "" Then
                LoadReport()
            Else
                MessageBox.Show("Account is not selected, Atleast one Account must be selected ", "GARRETRA Message", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs the two-part query and walks its rows in order, writing one report line per row and a
    ''' running balance per account. After each account block it adds an "Account Total" line and a
    ''' balance-type line.
    ''' </summary>
    Private Sub LoadReport()
        Dim str_sql As String = ""
        Dim DataSet As New DataSet
        Dim DataTable As New DataTable
        Dim AcTable As New DataTable
        Dim refTable As New DataTable
        Dim SubBal As Decimal = 0
        Dim SubDebit As Decimal = 0
        Dim SubCredit As Decimal = 0
        Dim AcName As String = ""
        Dim RefAcName As String = ""
        Dim BalanceType As String = ""
        Dim _Rpt As New SlReport(dtname, iCompanyid, conn)
        Dim _mTo As String = ""
        Dim _mFrom As String = ""
        Dim _mCoId As String = ""
        Dim curCoid As String = ""
        Dim drsum As Decimal = 0
        Dim crsum As Decimal = 0
        Dim dt As New DataTable
        Dim _Récord As Integer = 0
        Dim AcTotalDr As Decimal = 0
        Dim AcTotalCr As Decimal = 0
        Dim AcTotalBal As Decimal = 0
        Dim GtTotalDr As Decimal = 0
        Dim GtTotalCr As Decimal = 0
        Dim GtTotalBal As Decimal = 0
        Dim pval As Boolean = True
        Dim GtrgDrTotalBal As Decimal = 0
        Dim GtrgCrTotalBal As Decimal = 0
        Dim RgDrTotalBal As Decimal = 0
        Dim RgCrTotalBal As Decimal = 0

        ' Strips the two outer characters from each end of the wrapped lists. For example, "( 3,7
        ' )" has length 7, and Substring(2, 3) gives "3,7".
        If strAccount <> "" Then
            _mTo = strAccount.Substring(2, strAccount.Length - 4)
        End If
        If strSchedule <> "" Then
            _mFrom = strSchedule.Substring(2, strSchedule.Length - 4)
        End If
        If _mCoId <> "" Then
            _mCoId = strComp.Substring(2, strComp.Length - 4)
        End If
        ' The first SELECT gives one opening row per account from entries dated before the from
        ' date. Entries with BillId -100 count as one day earlier, so a -100 entry dated on the
        ' from date still falls into the opening. The second SELECT leaves out -100 entries and
        ' sums movements per counter-account between the two dates, both ends included. The rows
        ' come by account (column 3), the opening first, so that each account is one block.
        str_sql = " SELECT ' Opening upto the starting date of " & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' AS RefAcName, '' RefAddress, " & _
                    "IFNULL(a.AcName,'') as Account,IFNULL(a.AcFlatno,'') Address1, ifnull(a.AcStreetrd,'') Address2, ifnull(a.AcOthers,'') Address3," & _
                    " ifnull(a.CityName,'') CityName,  " & _
                    " IFNULL(a.`AcPAN`,'') AcPan, companymaster.CoAYear AS CoAcYear, " & _
                    " '' AS UnserName, 0 RefAcTrnasID,  " & _
                    "case when sum(garretra.DrAmount) - sum(garretra.CrAmount) > 0 then sum(garretra.DrAmount) - sum(garretra.CrAmount) else 0 end DrAmount,  " & _
                    "case when sum(garretra.DrAmount) - sum(garretra.CrAmount) < 0 then sum(garretra.CrAmount) - sum(garretra.DrAmount) else 0 end CrAmount, " & _
                    " garretra.AcYear, garretra.AcTrnasID, garretra.`Remarks`  FROM garretra  " & _
                    " left JOIN accountmaster ON " & _
                    "(garretra.RefAcTrnasID = accountmaster.TrnasID)  " & _
                    " left JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) " & _
                    " LEFT OUTER JOIN accountmaster GroupAcMatr ON " & _
                    "(garretra.RefGCODE = GroupAcMatr.TrnasID) " & _
                    " LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID " & _
                    " LEFT OUTER JOIN accountmaster BrokerAcMastr ON  " & _
                    "(garretra.bcd = BrokerAcMastr.TrnasID)  left JOIN companymaster b ON " & _
                    "(1 = b.TrnasID)  WHERE " & _
                    "CASE WHEN garretra.BillId = -100 then DATE_SUB(garretra.AcDate,INTERVAL 1 DAY) else garretra.AcDate end  < '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "'" & _
                    IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount, "") & _
                    IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule, "") & _
                    IIf(strComp <> "", " AND garretra.CompanyID in " & strComp, "") & _
                    " group by a.AcName,companymaster.CoAYear ,garretra.AcYear,garretra.AcTrnasID " & _
                    " Union All  " & _
                    " SELECT accountmaster.AcName AS RefAcName, " & _
                    " concat(IFNULL(accountmaster.AcFlatno,'') ,' ', ifnull(accountmaster.AcStreetrd,'') ,' ', ifnull(accountmaster.AcOthers,''),' ', ifnull(accountmaster.CityName,'')) RefAddress," & _
                    " a.AcName as Account,IFNULL(a.AcFlatno,'') Address1, IFNULL(a.AcStreetrd,'') Address2, IFNULL(a.AcOthers,'') Address3, ifnull(a.CityName,'') CityName," & _
                    " IFNULL(a.`AcPAN`,'') AcPAN, " & _
                    " companymaster.CoAYear AS CoAcYear, " & _
                    " '' UserName ,garretra.RefAcTrnasID, " & _
                    " sum(garretra.DrAmount) DrAmount, " & _
                    " sum(garretra.CrAmount) CrAmount, " & _
                    " garretra.AcYear,garretra.AcTrnasID, garretra.`Remarks` " & _
                    " FROM garretra " & _
                    " left JOIN accountmaster ON (garretra.RefAcTrnasID = accountmaster.TrnasID) " & _
                    " left JOIN companymaster ON (garretra.CompanyID = companymaster.TrnasID) " & _
                    " LEFT OUTER JOIN accountmaster GroupAcMatr ON (garretra.RefGCODE = GroupAcMatr.TrnasID) " & _
                    " LEFT OUTER JOIN accountmaster a on a.trnasid = garretra.AcTrnasID " & _
                    " LEFT OUTER JOIN accountmaster BrokerAcMastr ON (garretra.bcd = BrokerAcMastr.TrnasID) " & _
                    " left JOIN companymaster b ON (1 = b.TrnasID) " & _
                    "        WHERE(Garretra.billid <> -100) " & _
                    IIf(strAccount <> "", " and garretra.AcTrnasID in " & strAccount, "") & _
                    IIf(strSchedule <> "", " and a.actypegrpid in " & strSchedule, "") & _
                    " AND garretra.AcDate BETWEEN '" & CDate(txtFromDate.Text).ToString("yyyy-MM-dd") & "' AND '" & CDate(txtToDate.Text).ToString("yyyy-MM-dd") & "'" & _
                    IIf(strComp <> "", " AND garretra.CompanyID in " & strComp, "") & _
                    "group by a.AcName,companymaster.CoAYear , garretra.AcYear,garretra.AcTrnasID,garretra.RefAcTrnasID " & _
                    "ORDER BY 3,1;"
        Try
            Using Dadapter As New MySqlDataAdapter(str_sql, conn)
                Dadapter.Fill(DataSet, "LoadReport")
            End Using
            ' An empty result skips building the report and shows the no-records message.
            pval = DataSet.Tables(0).Rows.Count > 0
            If pval Then
                _Rpt.AddColumn("Account", "Account", "C", 30, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                _Rpt.AddColumn("RefAccount", "RefAccount", "C", 30, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                _Rpt.AddColumn("AcPAN", "AcPAN", "C", 30, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                ' The amount columns use nine optional digits followed by the company format. For
                ' two decimals that is "#########0.00".
                _Rpt.AddColumn("Debit", "Debit", "N", 12, "#########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                _Rpt.AddColumn("Credit", "Credit", "N", 12, "#########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                _Rpt.AddColumn("Balance", "Balance", "N", 12, "#########" & coDecimalFormat, True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                _Rpt.AddColumn("Address1", "Address1", "C", 30, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                _Rpt.AddColumn("Address2", "Address2", "C", 30, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                _Rpt.AddColumn("Address3", "Address3", "C", 30, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                _Rpt.AddColumn("CityName", "CityName", "C", 30, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                _Rpt.AddColumn("Narration", "Narration", "C", 50, "", True, 0, SlReport.TEXTALIGN.NONE, SlReport.PRINTTYPE.NONE)
                Me.pBar.Visible = True
                Dim ft As New DataTable
                ft = DataSet.Tables(0)
                With ft
                    If .Rows.Count > 0 Then
                        ' The bar runs from 1 to the row count and moves one step per data row, so
                        ' it reaches its maximum on the last row.
                        Me.pBar.Minimum = 1
                        Me.pBar.Maximum = .Rows.Count
                        Me.pBar.Value = 1
                        Me.pBar.Step = 1
                    End If
                    If .Rows.Count > 0 Then
                        For i = 0 To .Rows.Count - 1
                            ' Rows arrive sorted by account name, so a change of name starts a new
                            ' block. That block gets a heading and fresh running totals. A null
                            ' account name is compared as an empty string.
                            If AcName <> IIf(.Rows(i)("Account") Is System.DBNull.Value, "", .Rows(i)("Account")) Then
                                AcName = IIf(.Rows(i)("Account") Is System.DBNull.Value, "", .Rows(i)("Account"))
                                _Rpt.AutoWord("Account : " & AcName, "Autoword", 1)
                                GtrgDrTotalBal = 0
                                GtrgCrTotalBal = 0
                                RgDrTotalBal = 0
                                RgCrTotalBal = 0
                                SubDebit = 0
                                SubCredit = 0
                                SubBal = 0
                            End If
                            _Rpt.InsertRow()
                            Me.pBar.PerformStep()
                            _Rpt.Fields("Account", .Rows(i)("Account"), False, 0, "Sub.Tot.")
                            _Rpt.Fields("Address1", .Rows(i)("Address1"), False, 0, "Sub.Tot.")
                            _Rpt.Fields("Address2", .Rows(i)("Address2"), False, 0, "Sub.Tot.")
                            _Rpt.Fields("Address3", .Rows(i)("Address3"), False, 0, "Sub.Tot.")
                            _Rpt.Fields("CityName", .Rows(i)("CityName"), False, 0, "Sub.Tot.")
                            _Rpt.Fields("AcPAN", .Rows(i)("AcPAN"), False, 0, "Sub.Tot.")
                            _Rpt.Fields("RefAccount", .Rows(i)("RefAcName"), False, 0, "Sub.Tot.")
                            ' The SQL gives each row one of its two amounts as zero for the
                            ' opening row, and summed amounts for period rows. Both add into the
                            ' block totals and into drsum and crsum.
                            _Rpt.Fields("Debit", CDec(.Rows(i)("DrAmount")), False, 0, "Sub.Tot.")
                            SubDebit += .Rows(i)("DrAmount")
                            drsum += .Rows(i)("DrAmount")
                            _Rpt.Fields("Credit", CDec(.Rows(i)("CrAmount")), False, 0, "Sub.Tot.")
                            _Rpt.Fields("Narration", .Rows(i)("Remarks"), False, 0, "Sub.Tot.")
                            SubCredit += .Rows(i)("CrAmount")
                            crsum += .Rows(i)("CrAmount")
                            ' SubBal is the running debit-minus-credit balance within the block.
                            ' For example, an opening Dr 100 gives a balance of 100, and a period
                            ' row of Dr 50 and Cr 80 brings it to 70.
                            SubBal += (.Rows(i)("DrAmount") - .Rows(i)("CrAmount"))
                            ' These accumulate the same amounts as SubDebit and SubCredit and are
                            ' reset at the same point. The Account Total line and the balance-type
                            ' line therefore carry equal debit and credit.
                            RgDrTotalBal += (.Rows(i)("DrAmount"))
                            RgCrTotalBal += (.Rows(i)("CrAmount"))
                            ' The balance is rounded to the company's decimal places.
                            _Rpt.Fields("Balance", System.Math.Round(SubBal, coDecimalFormat.Length - 2), False, 0, "Sub.Tot.")
                            ' Opening rows carry an empty RefAddress, so only period rows with a
                            ' counter-account address get the extra address line.
                            Dim addr As String = .Rows(i)("RefAddress")
                            If addr IsNot System.DBNull.Value Then
                                If MIVOTOR.Class1.Alltrim(addr) <> "" Then
                                    _Rpt.InsertRow()

                                    _Rpt.Fields("Account", AcName, False, 0, "Sub.Tot.")
                                    _Rpt.Fields("RefAccount", "Address : " & addr, False, 0, "Sub.Tot.")

                                End If
                            End If
                            ' Looks ahead one row. The block's two footer lines are written here
                            ' only when the next row belongs to another account. The last block is
                            ' closed after the loop ends.
                            If i <> .Rows.Count - 1 Then
                                If AcName <> IIf(.Rows(i + 1)("Account") Is System.DBNull.Value, "", .Rows(i + 1)("Account")) Then
                                    _Rpt.InsertRow()
                                    _Rpt.Fields("Account", AcName, False, 0, "Sub.Tot.")
                                    _Rpt.Fields("RefAccount", "Account Total", True, 0, "")
                                    _Rpt.Fields("Debit", RgDrTotalBal, True, 0, "")
                                    _Rpt.Fields("Credit", RgCrTotalBal, True, 0, "")
                                    ' The Account Total balance is the unrounded difference of the
                                    ' block sums. For the example above, Dr 150 and Cr 80 give 70.
                                    _Rpt.Fields("Balance", RgDrTotalBal - RgCrTotalBal, True, 0, "")
                                    _Rpt.InsertRow()

                                    ' A negative running balance is labelled a credit balance.
                                    ' Zero or positive is labelled a debit balance.
                                    If SubBal < 0 Then
                                        BalanceType = " Credit Balance "
                                    Else
                                        BalanceType = " Debit Balance "
                                    End If

                                    _Rpt.Fields("Account", IIf(.Rows.Count > 0, AcName, ""), False, 0, "Sub.Tot.")
                                    _Rpt.Fields("RefAccount", BalanceType, True, 0, "")
                                    _Rpt.Fields("Debit", SubDebit, True, 0, "")
                                    _Rpt.Fields("Credit", SubCredit, True, 0, "")
                                    _Rpt.Fields("Balance", System.Math.Round(SubBal, coDecimalFormat.Length - 2), True, 0, "")
                                End If
                            End If
                        Next
                    End If
                    ' Closes the final block, which the look-ahead inside the loop never handles
                    ' because it has no next row.
                    _Rpt.InsertRow()
                    _Rpt.Fields("Account", IIf(.Rows.Count > 0, AcName, ""), False, 0, "Sub.Tot.")
                    _Rpt.Fields("RefAccount", "Account Total", True, 0, "")
                    _Rpt.Fields("Debit", RgDrTotalBal, True, 0, "")
                    _Rpt.Fields("Credit", RgCrTotalBal, True, 0, "")
                    _Rpt.Fields("Balance", RgDrTotalBal - RgCrTotalBal, True, 0, "")
                    _Rpt.InsertRow()

                    If SubBal < 0 Then
                        BalanceType = " Credit Balance "
                    Else
                        BalanceType = " Debit Balance "
                    End If

                    _Rpt.Fields("Account", IIf(.Rows.Count > 0, AcName, ""), False, 0, "Sub.Tot.")
                    _Rpt.Fields("RefAccount", BalanceType, True, 0, "")
                    _Rpt.Fields("Debit", SubDebit, True, 0, "")
                    _Rpt.Fields("Credit", SubCredit, True, 0, "")
                    _Rpt.Fields("Balance", System.Math.Round(SubBal, coDecimalFormat.Length - 2), True, 0, "")
                End With


                ' Account is passed to GroupText and then hidden along with the address and
                ' narration columns. Those values are still filled on every row.
                _Rpt.GroupText("Account")
                _Rpt.HideColumn("Account")
                _Rpt.HideColumn("Address1")
                _Rpt.HideColumn("Address2")
                _Rpt.HideColumn("Address3")
                _Rpt.HideColumn("CityName")
                _Rpt.HideColumn("Narration")

                Me.pBar.ResetText()
                _Rpt.cRptCaption = "Cumulative Ledger"
                ' The caption repeats the chosen dates, reformatted from the text boxes through
                ' CDate. The same conversion was used to build the SQL date bounds.
                _Rpt.cRptCaption2 = "Cumulative Ledger Report, From " & CDate(txtFromDate.Text).ToString("dd-MM-yyyy") & " to " & CDate(txtToDate.Text).ToString("dd-MM-yyyy")
                _Rpt.ShowReport(MdiParent, 0, True, False)

            Else
                MessageBox.Show("No record are found......", "GARRETRA Message")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message(), "LoadReport")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Loads every account, sorted by name, into the grid with the current selection passed in. It
    ''' then sets lblAccount and opens the grid overlay.
    ''' </summary>
    Private Sub btnAccount_Click(sender As Object, e As EventArgs) Handles btnAccount.Click
        Dim dTable = New DataTable
        Dim sSQL As String = ""
        ' TrnasID comes first in the select list, and the grid selection is taken from it and
        ' later placed into the filter.
        sSQL = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3," & _
            "a.CityName, a.AcCode from accountmaster a  " & _
            "  order by 2;"
        Using Dadapter As New MySqlDataAdapter(sSQL, conn)
            Dadapter.Fill(dTable)
        End Using
        GridList1.LoadCursor(dTable, "", False, 0, True, strAccount, "SELECTION", "sFieldText")
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            Dim _mStr As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim itmTable As New DataTable
            sSQL = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a  " & _
                "  where a.trnasId in (" & _mStr & ") order by 2;"
            Using Dadapter As New MySqlDataAdapter(sSQL, conn)
                Dadapter.Fill(itmTable)
            End Using
            ' A list with no comma is one account, so its name is shown. If the selected rows
            ' equal the full list it shows "All"; otherwise it shows "Selective".
            If strAccount.Split(",").Length = 1 Then
                If itmTable.Rows.Count > 0 Then lblAccount.Text = itmTable.Rows(0).Item(1)
            Else
                ' Compares row counts only. Every account being selected counts as "All", the same
                ' label shown when nothing is selected.
                If itmTable.Rows.Count = dTable.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            itmTable.Dispose()
        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Handles companies the same way as accounts. It also passes True and nCompid to LoadCursor,
    ''' then resets nCompid after the grid is shown.
    ''' </summary>
    Private Sub btnCompany_Click(sender As Object, e As EventArgs) Handles btnCompany.Click
        Dim dTable As New DataTable
        Dim sSQL As String = ""
        sSQL = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a  " & _
            "  order by 2;"
        Using Dadapter As New MySqlDataAdapter(sSQL, conn)
            Dadapter.Fill(dTable)
        End Using
        GridList1.LoadCursor(dTable, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            Dim _mStr As String = strComp.Substring(2, strComp.Length - 4)
            Dim itmTable As New DataTable
            sSQL = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a  " & _
                "  where a.trnasId in (" & _mStr & ") order by 2;"
            Using Dadapter As New MySqlDataAdapter(sSQL, conn)
                Dadapter.Fill(itmTable)
            End Using
            ' With one company selected, its name replaces the label text that LoadMe had set from
            ' the initial company lookup.
            If strComp.Split(",").Length = 1 Then
                If itmTable.Rows.Count > 0 Then lblCompany.Text = itmTable.Rows(0).Item(1)
            Else
                If itmTable.Rows.Count = dTable.Rows.Count Then
                    lblCompany.Text = "All"
                Else
                    lblCompany.Text = "Selective"
                End If
            End If
            itmTable.Dispose()
        End If
        GridListValid(sender)
        nCompid = 0
    End Sub

    ''' <summary>
    ''' Lists account groups for the schedule filter. LoadReport matches these ids against the
    ''' account's actypegrpid.
    ''' </summary>
    Private Sub btnSchedule_Click(sender As Object, e As EventArgs) Handles btnSchedule.Click
        Dim dTable As New DataTable
        Dim sSQL As String = ""
        sSQL = "select a.trnasid, a.AcGpName  from acgroupmaster a " & _
         " order by 2;"

        Using Dadapter As New MySqlDataAdapter(sSQL, conn)
            Dadapter.Fill(dTable)
        End Using
        GridList1.LoadCursor(dTable, "", False, 0, True, strSchedule, "SELECTION", "sFieldText")
        If strSchedule = "" Then
            lblSchedule.Text = "All"
        Else
            Dim _mStr As String = strSchedule.Substring(2, strSchedule.Length - 4)
            Dim itmTable As New DataTable
            sSQL = "select a.trnasid, a.AcGpName  from acgroupmaster a " & _
                " where a.trnasId in (" & _mStr & ") order by 2;"
            Using Dadapter As New MySqlDataAdapter(sSQL, conn)
                Dadapter.Fill(itmTable)
            End Using
            If strSchedule.Split(",").Length = 1 Then
                If itmTable.Rows.Count > 0 Then lblSchedule.Text = itmTable.Rows(0).Item(1)
            Else
                If itmTable.Rows.Count = dTable.Rows.Count Then
                    lblSchedule.Text = "All"
                Else
                    lblSchedule.Text = "Selective"
                End If
            End If
            itmTable.Dispose()
        End If
        GridListValid(sender)
    End Sub

    ''' <summary>
    ''' Escape or F9 works like the Back button, hiding the selection grid and restoring OK and
    ''' Cancel.
    ''' </summary>
    Private Sub frmConfirmationLedger_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then
            btnBack_Click(btnBack, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Releases the connection opened in the constructor, since this form is its only owner.
    ''' </summary>
    Private Sub frmCumulativeLedger_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        conn.Dispose()
    End Sub
End Class
