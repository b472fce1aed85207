' Collects the parameters for an ageing report and hands them to LoadReport. LoadMe opens a
' connection, checks a standard privilege, fills default dates and the company, and only then
' shows the form as an MDI child. The Account, Company and Schedules buttons each fill GridList1
' with a list and lay it over Panel1; when the grid validates, the chosen ids go into a wrapped
' string field and the same button handler runs again to refresh its label. btnOk checks the day
' value, then CheckNewYearExisted picks either the current tables or a combined temp table built
' with next year's database. Conn is a shared field that is opened in LoadMe and btnOk and closed
' in their Finally blocks and on form closing.
Imports System.Data.Common
Imports MySql.Data.MySqlClient

Partial Public Class frmAgeningRpt180Days
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selected account ids in the wrapped form "( ids )"; an empty string means no selection, and
    ''' the label then shows "All".
    ''' </summary>
    Dim strAccount As String = ""
    Dim strComp As String = ""
    ''' <summary>
    ''' Selected account group ids, in the same wrapped form as strAccount.
    ''' </summary>
    Dim strAcGrpType As String = ""
    ''' <summary>
    ''' Passed to the company and group lists, then reset to 0 after each of those handlers runs.
    ''' </summary>
    Dim nCompid As Integer = 0
    Dim dtname As String = ""
    Dim coDecimalFormat As String = ""

    ''' <summary>
    ''' databaseName is passed to Services, so every later connection string comes from that
    ''' database.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)
        InitializeComponent()
        dtname = databaseName
        coDecimalFormat = "0.00"
        validate = New GARRETRA.Validators.verify
        Services = New RaldaDor.Services.Fetch(databaseName)
    End Sub

    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, _
                      ByVal prepid As Integer, _
                      ByVal GolbalDate As String, _
                      ByVal gblUserID As Integer)

        Dim sqlstr As String = ""
        Try
            Conn = New MySqlConnection(Services.GetConnectionString)
            Conn.Open()

            ' Exit Sub inside this Using still disposes prv, and the outer Finally closes Conn
            ' again.
            Using prv As New GARRETRA.Users.Privileges
                Try
                    If Not prv.GetStandardPrivilege(gblUserID, GARRETRA.Users.Privileges.StdPrivilegesTypeEnum.NewYear, Conn) Then
                        MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Conn.Close()
                        Exit Sub
                    End If
                Catch ex As Exception
                    ' Rethrown so the outer Catch shows the message and the form is never shown.
                    Throw
                End Try
            End Using

            iCompanyid = pCompanyid

            MdiParent = parent
            Me.Text = "Report Parameters"
            _GolbalDate = GolbalDate

            ' Builds "0." followed by one zero per decimal place. For example, 3 decimals gives
            ' Space(3) = "   ", which becomes "0.000".
            coDecimalFormat = "0." & Replace(Space(Services.GetCoDesimalsUsed(pCompanyid, Conn)), " ", "0")
            ' The from date defaults to 1 April of the year in the first four characters of
            ' GolbalDate, so GolbalDate must start with a four-digit year. For example, "2023…"
            ' gives "01-04-2023".
            txtFromDate.Text = Date.Parse("01-04-" + _GolbalDate.Substring(0, 4)).ToString("dd-MM-yyyy")
            txtToDate.Text = Now.Date.Date.ToString("dd-MM-yyyy")
            ' Rows(0) throws when no CompanyMaster row matches. The outer Catch then shows the
            ' error and the form stays hidden.
            lblCompany.Text = Services.ExecuteQuery("select CoName from CompanyMaster where Trnasid = " & pCompanyid).Tables(0).Rows(0).Item(0)
            ' Starts the company selection with the current company, in the same "( id )" form
            ' that the company handler strips.
            strComp = "( " & pCompanyid & " )"

        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            If Not IsNothing(Conn) Then
                ' State converts to Boolean, so Closed (0) is False and any other state is True.
                If Conn.State Then Conn.Close()
            End If
        End Try
        ' The form is shown only when every step above succeeded. A missing privilege or a failed
        ' step returns before this line.
        Me.Show()
    End Sub
    ''' <summary>
    ''' Runs twice per selection: once from the button, to show the full list, and again from
    ''' GridList1_Validating with strAccount updated, to set the label.
    ''' </summary>
    Private Sub btnAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccount.Click
        Dim dt As New DataTable
        Dim query As String = ""
        query = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a " & _
                "   order by 2;"
        Using da As New MySqlDataAdapter(query, Conn)
            da.Fill(dt)
        End Using
        ' The full list in dt is kept so the count of selected rows can be compared with it below.
        GridList1.LoadCursor(dt, "", False, Nothing, True, strAccount, "SELECTION", "sFieldText")
        If strAccount = "" Then
            lblAccount.Text = "All"
        Else
            ' Strips two characters from each end. For example, "( 3,7 )" gives "3,7" for the IN
            ' clause.
            Dim str As String = strAccount.Substring(2, strAccount.Length - 4)
            Dim vDt As New DataTable
            query = "select a.`TrnasID`, a.`AcName`, a.acFlatNo Address1, a.acstreetrd Address2, a.AcOthers Address3,a.CityName, a.AcCode from accountmaster a " & _
                        "   where a.trnasId in (" + str + ") order by 2;"
            Using da As New MySqlDataAdapter(query, Conn)
                da.Fill(vDt)
            End Using
            ' One id shows that account's name. Several ids show "All" only when they match every
            ' account; for example, 3 of 10 gives "Selective".
            If strAccount.Split(",").Length = 1 Then
                If vDt.Rows.Count > 0 Then lblAccount.Text = vDt.Rows(0).Item(1)
            Else
                If vDt.Rows.Count = dt.Rows.Count Then lblAccount.Text = "All" Else lblAccount.Text = "Selective"
            End If
            vDt.Dispose()
        End If

        ' Called on both passes, so the grid is shown again after the label is refreshed.
        GridListValid(sender)
    End Sub
    Private Sub btnCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompany.Click
        Dim dt As New DataTable
        Dim query As String = ""
        query = "select a.`TrnasID`, a.`CoName` " & _
                " from CompanyMaster a " & _
                "   order by 2;"
        Using da As New MySqlDataAdapter(query, Conn)
            da.Fill(dt)
        End Using
        ' Unlike the account list, this call passes True and nCompid. nCompid is cleared after the
        ' handler.
        GridList1.LoadCursor(dt, "", True, nCompid, True, strComp, "SELECTION", "sFieldText")
        If strComp = "" Then
            lblCompany.Text = "All"
        Else
            Dim str As String = strComp.Substring(2, strComp.Length - 4)
            Dim vDt As New DataTable
            query = "select a.`TrnasID`, a.`CoName` " & _
                    " from CompanyMaster a " & _
                    "   where a.trnasId in (" + str + ") order by 2;"
            Using da As New MySqlDataAdapter(query, Conn)
                da.Fill(vDt)
            End Using
            If strComp.Split(",").Length = 1 Then
                If vDt.Rows.Count > 0 Then lblCompany.Text = vDt.Rows(0).Item(1)
            Else
                If vDt.Rows.Count = dt.Rows.Count Then lblCompany.Text = "All" Else lblCompany.Text = "Selective"
            End If
            vDt.Dispose()
        End If

        GridListValid(sender)
        nCompid = 0
    End Sub

    ''' <summary>
    ''' Handles btnSchedules and works on account groups, setting lblSchedules the same way the
    ''' account handler sets lblAccount.
    ''' </summary>
    Private Sub btnGrpType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSchedules.Click
        Dim dt As New DataTable
        Dim query As String = ""
        query = " select a.`TrnasID`, a.`AcGpName` " & _
                " from `acgroupmaster` a " & _
                " order by 2"
        Using da As New MySqlDataAdapter(query, Conn)
            da.Fill(dt)
        End Using
        GridList1.LoadCursor(dt, "", True, nCompid, True, strAcGrpType, "SELECTION", "sFieldText")
        If strAcGrpType = "" Then
            lblSchedules.Text = "All"
        Else
            Dim str As String = strAcGrpType.Substring(2, strAcGrpType.Length - 4)
            Dim vDt As New DataTable
            query = " select a.`TrnasID`, a.`AcGpName` " & _
                    " from `acgroupmaster` a " & _
                    " where a.trnasId in (" + str + ") order by 2;"
            Using da As New MySqlDataAdapter(query, Conn)
                da.Fill(vDt)
            End Using
            If strAcGrpType.Split(",").Length = 1 Then
                If vDt.Rows.Count > 0 Then lblSchedules.Text = vDt.Rows(0).Item(1)
            Else
                If vDt.Rows.Count = dt.Rows.Count Then lblSchedules.Text = "All" Else lblSchedules.Text = "Selective"
            End If
            vDt.Dispose()
        End If
        GridListValid(sender)
        nCompid = 0
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ' Hides the grid and clears its search text, so the next list opens unfiltered.
        GridList1.Visible = False : GridList1.txt_search.Text = ""
        btnBack.Visible = False : btnOk.Visible = True : btnCancel.Visible = True
    End Sub

    Private Sub GridListValid(ByVal sender As Object)
        ' The Tag takes the caller's button caption. GridList1_Validating branches on "Account",
        ' "Company" or "Schedules", so the captions must match these exactly.
        GridList1.Visible = True : GridList1.Tag = CType(sender, Button).Text
        GridList1.Top = Me.Panel1.Top - 2
        GridList1.Left = Me.Panel1.Left - 2
        GridList1.Width = Me.Panel1.Width - 2
        GridList1.Height = Me.Panel1.Height - 5
        ' Column index 3 exists only when there are at least four columns, so the width is set
        ' only then.
        If GridList1.flx.Cols.Count > 3 Then GridList1.flx.Cols(3).Width = 200
        btnBack.Visible = True
        btnBack.Top = Me.ClientSize.Height - 100
        btnBack.Left = Me.ClientSize.Width - 200
        btnBack.BringToFront()
        ' Ok and Cancel are hidden while the list is open. Back is the only way out, and it brings
        ' them back.
        btnOk.Visible = False : btnCancel.Visible = False
        GridList1.BringToFront()
        GridList1.txt_search.Focus()
    End Sub

    Private Sub GridList1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridList1.Validating
        ' Runs only while the list is shown, so focus leaving the hidden grid does not overwrite a
        ' selection.
        If GridList1.Visible Then
            If GridList1.Tag = "Account" Then
                ' The handler called next strips two characters at each end of this string, so the
                ' result is expected in the same wrapped form that LoadMe builds.
                strAccount = MIVOTOR.Class1.ArrayToStrList(CType(sender, ReportDesignerIxvezo.GridList).GetValue())
                btnAccount_Click(btnAccount, Nothing)
            ElseIf GridList1.Tag = "Company" Then
                strComp = MIVOTOR.Class1.ArrayToStrList(CType(sender, ReportDesignerIxvezo.GridList).GetValue())
                btnCompany_Click(btnCompany, Nothing)
            ElseIf GridList1.Tag = "Schedules" Then
                strAcGrpType = MIVOTOR.Class1.ArrayToStrList(CType(sender, ReportDesignerIxvezo.GridList).GetValue())
                btnGrpType_Click(btnSchedules, Nothing)
            End If
        End If
    End Sub
    Private Sub frmAgeningRpt90Days_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closes Conn, which other handlers may have left open.
        validate = Nothing
        If Not IsNothing(Conn) Then
            If Conn.State Then Conn.Close()
        End If
    End Sub
    Private Sub frmConfirmationLedger_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape and F9 both close the list the same way the Back button does.
        If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.F9 Then btnBack_Click(btnBack, Nothing)
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim strQuery As String = ""

        Try
            Conn = New MySqlConnection(Services.GetConnectionString)
            Conn.Open()
            ' Val returns 0 for empty or non-numeric text, so both cases are rejected. Exit Sub
            ' still runs the Finally, which re-enables the button and closes Conn.
            If Val(TXT_DAY1.Text) = 0 Then
                MessageBox.Show("Day not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_DAY1.Select()
                TXT_DAY1.Focus()
                Exit Sub
            End If

            ' The button stays disabled and the cursor stays waiting until the report call
            ' returns.
            btnOk.Enabled = False
            Me.Refresh()
            Me.Cursor = Cursors.WaitCursor

            ' Runs while Conn is open, because the checks below use it.
            CheckNewYearExisted()
        Catch ex As Exception
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            btnOk.Enabled = True
            Me.Refresh()

            If Not IsNothing(Conn) Then
                If Conn.State Then Conn.Close()
            End If
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Function CheckNewYearExisted() As Boolean
        ' No path sets True, so the result is always False. What matters is which LoadReport call
        ' runs.
        CheckNewYearExisted = False
        Dim datasas As String

        ' Strips the "garretra" prefix so the first four characters are a year. For example, a database
        ' "garretra20232024" gives "20232024", so nYear = 2024 and datayear = "garretra20242025".
        Dim freshDatabase As String = Conn.Database.Replace("garretra", "")
        Dim nYear As Integer
        Dim nYearnext As Integer
        Dim datayear As String = ""
        Dim tablename As String = ""
        Try

            ' Next year's data is looked at only when the To date is after the company's period
            ' end. Otherwise the current tables are used.
            If Date.Parse(txtToDate.Text) > validate.GetCompanyPediodEnd(iCompanyid, Conn, 0, "") Then
                ' get the value of transaction table avaliable
                nYear = Val(Mid(freshDatabase, 1, 4)) + 1
                nYearnext = nYear + 1
                datayear = "garretra" + (nYear).ToString + (nYearnext).ToString

                ' check the transaction table available
                If datayear.Trim.Length > 0 Then
                    'Check the year existence
                    If IsDBExisted(datayear) Then
                        tablename = datayear & ".accountmaster"
                        ' Uses the combined temp table and next year's accountmaster only if it
                        ' was built. Otherwise it falls back to the current year's tables.
                        If GenerateTempTable(datayear) Then
                            LoadReport("temp", tablename)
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
    End Function

    Private Function GenerateTempTable(ByVal newdbname As String) As Boolean
        GenerateTempTable = False
        Dim strQuery As String = ""

        Try


            ' Drops and recreates temp with the structure of the current garretra table, so rows
            ' from an earlier run do not remain.
            strQuery = "drop table if exists temp; commit;"
            strQuery = strQuery + "create table temp like garretra; commit;"
            ' Without the primary key, rows from both years that share a key value can be inserted
            ' side by side.
            strQuery = strQuery + "drop index `PRIMARY` ON temp;" ' avoid duplication 
            ' The copy runs only if the structure was built. A False result makes the caller fall
            ' back to the current tables.
            GenerateTempTable = Services.ExecuteQuery(strQuery, True, Conn)
            If GenerateTempTable Then
                strQuery = "insert into temp select * from garretra; commit;"
                ' Only the next year's rows with billid = -100 are left out. All rows of the
                ' current year's garretra table are copied.
                strQuery = strQuery + "insert into temp select * from " + newdbname + ".garretra where (billid<>-100); commit;"
                ' This batch is passed without Conn, unlike the one above.
                GenerateTempTable = Services.ExecuteQuery(strQuery, True)
            End If

        Catch ex As Exception
            ' Any failure returns False, so CheckNewYearExisted falls back to the current tables.
            GenerateTempTable = False
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    Private Function IsDBExisted(ByVal newdbname As String) As Boolean

        IsDBExisted = False
        Try
            ' Matched with LIKE against the generated name of the form "garretra" followed by two
            ' years.
            IsDBExisted = Services.ExecuteQuery("show databases like '" + newdbname + "';", Conn).Tables(0).Rows.Count > 0
        Catch ex As Exception
            ' On an error the result stays False, so the caller uses the current year's tables.
            MessageBox.Show("Message : " & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing raises FormClosing, which closes Conn.
        Me.Close()
    End Sub

End Class
