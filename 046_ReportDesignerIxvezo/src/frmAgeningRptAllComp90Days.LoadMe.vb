' Collects the parameters for an ageing report across companies and then starts it. LoadMe must be
' called first: it checks the user's reports privilege, fills in default dates and the current
' company, and only then shows the form. The Account, Company and Schedules buttons each fill
' GridList1 with rows to pick from. When the grid loses focus, GridList1_Validating stores the
' picked IDs in strAccount, strComp or strAcGrpType and reruns that button's handler to refresh
' its label. OK checks the day field and calls CheckNewYearExisted, which chooses the account
' table source and calls LoadReport; both LoadMe and OK open the shared Conn and close it again.
Imports MySql.Data.MySqlClient

Partial Public Class frmAgeningRptAllComp90Days
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selected ID lists, wrapped in two characters at each end as LoadMe writes strComp, "( 12 )".
    ''' An empty string means no restriction and is shown as All.
    ''' </summary>
    Dim strAccount As String = "", strComp As String = "", strAcGrpType As String = ""
    ''' <summary>
    ''' nCompid is passed to LoadCursor for the company and schedule lists and is reset to 0 after
    ''' each one.
    ''' </summary>
    Dim nCompid As Integer = 0, dtname As String = ""

    Public Sub New(ByVal databaseName As String)
        InitializeComponent()
        dtname = databaseName
        ' Two decimals by default; LoadMe replaces this with the company's own decimal count.
        coDecimalFormat = "0.00"
        validate = New GARRETRA.Validators.verify
        Services = New RaldaDor.Services.Fetch(databaseName)
    End Sub

    Private Sub btnAccount_Click(sender As System.Object, e As System.EventArgs) Handles btnAccount.Click


        Dim dt As New DataTable
        'garretra201415
        Dim strQry As String = ""
        Dim sqlDb() As String


        ' Start year of the financial year that holds the from-date, with years beginning in
        ' April: 15-02-2024 gives 2023, and 01-04-2023 also gives 2023.
        Dim tmpdateFrom As Integer = CDate(txtFromDate.Text).Year - If(CDate(txtFromDate.Text).Month > 3, 0, 1)
        Dim tmpdateTo As Integer = CDate(txtToDate.Text).Year

        Dim Y As Integer = 0
        ' Y adds the financial year that starts in April of the to-date's year, once the to-date
        ' is past March.
        If CDate(txtToDate.Text).Month > 3 Then
            Y = 1
        End If
        ' Number of financial-year databases to list. From 01-04-2023 to 15-06-2024 gives (2024 +
        ' 1) - 2023 = 2: garretra20232024 and garretra20242025. A to-date of 15-02-2024 gives 1.
        Dim a As Integer = (tmpdateTo + Y) - tmpdateFrom
        Dim t As Integer = tmpdateFrom

        ' The date range must give a of at least 1, because sqlDb(a - 1) is read below.
        ReDim Preserve sqlDb(a - 1)

        For k As Integer = 0 To a - 1
            ' The + is evaluated before &, so t = 2023 gives "garretra20232024".
            sqlDb(k) = "garretra" & t & t + 1
            t = t + 1
        Next

        ' Lists the accounts from the last financial-year database in the range, ordered by name.
        strQry = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from " & sqlDb(a - 1) & ".accountmaster a  " & _
                              "  order by 2;"

        Using da As New MySqlDataAdapter(strQry, Conn)
            da.Fill(dt)
        End Using
        GridList1.LoadCursor(dt, "", False, 0, True, strAccount, "SELECTION", "sFieldText")
        If strAccount = "" Then
            lblAccount.Text = "All"

        Else
            ' Strips the two-character wrappers: "( 5,7 )" has length 7, so Substring(2, 3) gives
            ' "5,7" for the IN list.
            Dim ids As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim dt1 As New DataTable
            strQry = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from " & sqlDb(a - 1) & ".accountmaster a  " & _
                              "  where a.trnasId in (" & ids & ") order by 2;"
            Using da As New MySqlDataAdapter(strQry, Conn)
                da.Fill(dt1)
            End Using
            ' A single ID shows that account's name. Several IDs show All when they match every
            ' listed account, and Selective otherwise.
            If strAccount.Split(",").Length = 1 Then
                If dt1.Rows.Count > 0 Then lblAccount.Text = dt1.Rows(0)(1)
            Else
                If dt1.Rows.Count = dt.Rows.Count Then
                    lblAccount.Text = "All"
                Else
                    lblAccount.Text = "Selective"
                End If
            End If
            dt1.Dispose()
        End If

        ' Shows the grid over Panel1 so the user can change the choice.
        GridListValid(sender)
    End Sub
    Private Sub btnCompany_Click(sender As System.Object, e As System.EventArgs) Handles btnCompany.Click
        Dim dt As New DataTable
        'garretra201415
        Dim strQry As String = ""
        strQry = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a  " & _
                             "  order by 2;"
        Using da As New MySqlDataAdapter(strQry, Conn)

            da.Fill(dt)
        End Using
        GridList1.LoadCursor(dt, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            ' Same unwrapping as for accounts; straight after LoadMe this turns "( 12 )" into
            ' "12".
            Dim ids As String = strComp.Substring(2, strComp.Length - 4)
            Dim dt1 As New DataTable
            strQry = "select a.`TrnasID`, a.`CoName`  from CompanyMaster a  " & _
                              "  where a.trnasId in (" & ids & ") order by 2;"
            Using da As New MySqlDataAdapter(strQry, Conn)
                da.Fill(dt1)
            End Using
            If strComp.Split(",").Length = 1 Then
                If dt1.Rows.Count > 0 Then lblCompany.Text = dt1.Rows(0)(1)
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
        nCompid = 0
    End Sub
    Private Sub btnGrpType_Click(sender As System.Object, e As System.EventArgs) Handles btnSchedules.Click
        Dim dt As New DataTable
        Dim strQry As String = ""
        strQry = " select a.`TrnasID`, a.`AcGpName`  from `acgroupmaster` a  order by 2"
        Using da As New MySqlDataAdapter(strQry, Conn)
            da.Fill(dt)
        End Using
        ' The schedules list uses strAcGrpType in the same way the company list uses strComp.
        GridList1.LoadCursor(dt, "", True, nCompid, True, strAcGrpType, "SELECTION", "sFieldText")
        If strAcGrpType = "" Then
            lblSchedules.Text = "All"
        Else
            Dim ids As String = strAcGrpType.Substring(2, strAcGrpType.Length - 4)
            Dim dt1 As New DataTable
            strQry = " select a.`TrnasID`, a.`AcGpName`  from `acgroupmaster` a " & _
                              " where a.trnasId in (" & ids & ") order by 2;"
            Using da As New MySqlDataAdapter(strQry, Conn)
                da.Fill(dt1)
            End Using
            If strAcGrpType.Split(",").Length = 1 Then
                If dt1.Rows.Count > 0 Then lblSchedules.Text = dt1.Rows(0)(1)
            Else
                If dt1.Rows.Count = dt.Rows.Count Then
                    lblSchedules.Text = "All"
                Else
                    lblSchedules.Text = "Selective"
                End If
            End If
            dt1.Dispose()
        End If
        GridListValid(sender)
        nCompid = 0
    End Sub
    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer, ByVal GolbalDate As String, ByVal gblUserID As Integer)
        Dim strID As String = ""

        Try
            ' Conn is shared with the other handlers and is closed again in Finally, whether or
            ' not the checks pass.
            Conn = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
            Conn.Open()

            Using rp As New GARRETRA.Users.Privileges
                If Not rp.GetStandardPrivilege(gblUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.REPORTS, Conn) Then
                    MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Conn.Close()
                    ' Returning here still runs Finally but skips MyBase.Show, so a user without
                    ' the reports privilege never sees the form.
                    Return
                End If
            End Using

            iCompanyid = pCompanyid
            Me.MdiParent = parent
            Me.Text = "Report Parameters"
            _GolbalDate = GolbalDate
            ' Builds the number format from the company's decimal count: 3 gives Space(3), which
            ' becomes "000", so the format is "0.000".
            coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, Conn)), " ", "0")

            ' Sets the from-date to 1 April of the year in the first four characters of
            ' _GolbalDate, and the to-date to today.
            Me.txtFromDate.Text = Date.Parse("01-04-" & _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            Me.txtToDate.Text = Now.Date.Date.ToString("dd-MM-yyyy")

            lblCompany.Text = Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & pCompanyid).Tables(0).Rows(0).Item(0)
            ' Preselects the current company in the same wrapped form that the button handlers
            ' unwrap.
            strComp = "( " & pCompanyid & " )"
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return

        Finally
            If Not IsNothing(Conn) Then
                If Not Conn.State = ConnectionState.Closed Then Conn.Close()
            End If
        End Try

        ' Reached only when no exception occurred and the privilege check passed.
        MyBase.Show()
    End Sub
    Private Sub btnBack_Click(sender As System.Object, e As System.EventArgs) Handles btnBack.Click
        ' Undoes GridListValid: hides the grid and Back, and restores OK and Cancel.
        GridList1.Visible = False
        GridList1.txt_search.Text = ""
        btnBack.Visible = False
        btnOk.Visible = True
        btnCancel.Visible = True
    End Sub
    Private Sub GridListValid(sender As Object)
        GridList1.Visible = True
        ' The Tag takes the button's Text. GridList1_Validating compares it with "Account",
        ' "Company" and "Schedules" to decide which selection it is storing.
        GridList1.Tag = CType(sender, Button).Text
        GridList1.Top = Panel1.Top - 2
        GridList1.Left = Panel1.Left - 2
        GridList1.Width = Panel1.Width - 2
        GridList1.Height = Panel1.Height - 5
        ' Widens the fourth grid column when the grid has one.
        If GridList1.flx.Cols.Count > 3 Then GridList1.flx.Cols(3).Width = 200
        btnBack.Visible = True
        btnBack.Top = Me.ClientSize.Height - 100
        btnBack.Left = Me.ClientSize.Width - 200
        btnBack.BringToFront()
        btnOk.Visible = False
        btnCancel.Visible = False
        GridList1.BringToFront()
        GridList1.txt_search.Focus()
    End Sub
    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridList1.Validating
        ' Acts only while the grid is shown. The chosen values become an ID list string, and the
        ' matching button handler is rerun to refresh its label.
        If GridList1.Visible = True Then
            If GridList1.Tag = "Account" Then
                strAccount = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnAccount_Click(btnAccount, Nothing)
            ElseIf GridList1.Tag = "Company" Then
                strComp = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue)

                btnCompany_Click(btnCompany, Nothing)


            ElseIf GridList1.Tag = "Schedules" Then
                strAcGrpType = MIVOTOR.Class1.ArrayToStrList(CType(sender, GridList).GetValue)
                btnGrpType_Click(btnSchedules, Nothing)
            End If
        End If
    End Sub
    Private Sub frmAgeningRpt90Days_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Drops the validator and closes Conn if a handler left it open.
        validate = Nothing
        If Not IsNothing(Conn) Then
            If Not Conn.State = ConnectionState.Closed Then Conn.Close()
        End If
    End Sub
    Private Sub frmConfirmationLedger_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape or F9 closes the selection grid in the same way as Back.
        If e.KeyCode = Keys.Escape Or e.KeyCode = Keys.F9 Then
            btnBack_Click(btnBack, Nothing)
        End If
    End Sub
    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        Dim strId As String = ""
        Try
            ' CheckNewYearExisted reads Conn.Database, so the connection is opened before that
            ' call.
            Conn = New MySqlConnection(Services.GetConnectionString)
            Conn.Open()
            ' Val gives 0 for empty or non-numeric text, so such text is rejected just like an
            ' explicit 0.
            If Val(TXT_DAY1.Text) = 0 Then
                MessageBox.Show("Day not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_DAY1.Select()
                TXT_DAY1.Focus()

            Else

                ' OK is disabled and the wait cursor set while the report is built; Finally
                ' restores both and closes Conn even on error.
                btnOk.Enabled = False
                Refresh()
                Me.Cursor = Cursors.WaitCursor

                CheckNewYearExisted()


            End If
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            btnOk.Enabled = True
            Refresh()
            If Not IsNothing(Conn) Then
                If Not Conn.State = ConnectionState.Closed Then Conn.Close()
            End If
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Function CheckNewYearExisted() As Boolean
        Dim flag As Boolean = False
        ' The database name with "garretra" removed, e.g. "garretra20232024" becomes "20232024"; its first
        ' four digits give the start year of the current financial year.
        Dim i As Integer, j As Integer, currDbName As String = Conn.Database.Replace("garretra", ""), secondDbName As String = "", ogSecondDBname As String = "", secondDBnamecont As String = ""
        Dim newTable As String = ""



        Try
            ' Only a to-date past the company's period end looks for a following financial-year
            ' database; otherwise the report uses accountmaster directly.
            If Date.Parse(txtToDate.Text) > validate.GetCompanyPediodEnd(iCompanyid, Conn) Then

                ' The next financial year's database: for "20232024", i = 2024 and j = 2025, so
                ' secondDbName is "garretra20242025".
                i = Val(Mid(currDbName, 1, 4)) + 1
                j = i + 1

                'garretra201415
                Dim strQry As String = ""
                Dim sqlDb() As String


                ' Same financial-year range calculation as in btnAccount_Click; newTable below
                ' uses the last database in that range.
                Dim tmpdateFrom As Integer = CDate(txtFromDate.Text).Year - If(CDate(txtFromDate.Text).Month > 3, 0, 1)
                Dim tmpdateTo As Integer = CDate(txtToDate.Text).Year

                Dim Y As Integer = 0
                If CDate(txtToDate.Text).Month > 3 Then
                    Y = 1
                End If
                Dim a As Integer = (tmpdateTo + Y) - tmpdateFrom
                Dim t As Integer = tmpdateFrom

                secondDbName = "garretra" & i.ToString & j.ToString
                ReDim Preserve sqlDb(a - 1)

                For k As Integer = 0 To a - 1
                    sqlDb(k) = "garretra" & t & t + 1
                    t = t + 1
                Next

                If secondDbName.Trim.Length > 0 Then
                    ' The latest database's accountmaster is used only when the next-year database
                    ' exists and GenerateTempTable(secondDbName) succeeds. Every other path falls
                    ' back to plain accountmaster.
                    If IsDBExisted(secondDbName) Then


                        newTable = sqlDb(a - 1) & ".accountmaster"

                        If GenerateTempTable(secondDbName) Then
                            LoadReport("garretra", newTable)
                        Else
                            LoadReport("garretra", "accountmaster")

                        End If
                    Else
                        LoadReport("garretra", "accountmaster")

                    End If
                Else
                    LoadReport("garretra", "accountmaster")

                End If
            Else
                LoadReport("garretra", "accountmaster")
            End If


        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return flag
    End Function
End Class
