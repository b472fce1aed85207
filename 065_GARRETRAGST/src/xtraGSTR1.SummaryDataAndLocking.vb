' Builds the report caption, fetches summary tables for a GSTR-1 screen and locks or unlocks bills
' by setting billmaster.shfted. Everything depends on the months chosen in CMB_MONTHS. When that
' choice changes, the form checks whether any matching bill is already locked and sets the lock
' button's caption to match. A click on the button then flips shfted row by row. The caption text
' is the only lock state the form keeps, so the change handler and the click handler must use
' exactly the same strings. Every routine shows its error in a message box and then returns its
' default: an empty string, an empty table or False.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Validators

Partial Public Class xtraGSTR1
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns the date range when every month item is checked, or when the list is empty;
    ''' otherwise it returns the checked items' descriptions. Example: with only "APR" and "MAY"
    ''' checked, sqlMonths becomes "APR, MAY, " and the result is "FOR THE MONTH(S) - APR, MAY".
    ''' </summary>
    Private Function GetSummaryPeriod(frmDate As Date, toDate As Date) As String

        Dim summPeriod As String = ""
        Dim sqlMonths As String = ""
        Dim allmonths As Boolean = True

        Try

            For i As Integer = 0 To CMB_MONTHS.Properties.Items.Count - 1

                If (CMB_MONTHS.Properties.Items(i).CheckState = CheckState.Checked) Then

                    sqlMonths = sqlMonths & CMB_MONTHS.Properties.Items(i).Description & ", "

                Else

                    ' A single unchecked item is enough to switch to the month-list form of the
                    ' caption.
                    allmonths = False

                End If

            Next

            If allmonths Then

                '************ ALL MONTHS ARE SELECTED *********)
                summPeriod = "FROM " & frmDate.ToString("dd/MM/yyyy") & " TO " & toDate.ToString("dd/MM/yyyy")
            Else

                ' Trim removes the trailing space, and Mid with length minus one then drops the
                ' trailing comma.
                sqlMonths = Mid(sqlMonths.Trim(), 1, sqlMonths.Trim().Length - 1)
                summPeriod = "FOR THE MONTH(S) - " & sqlMonths

            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetSummaryPeriod]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

        Return summPeriod

    End Function

    ''' <summary>
    ''' Runs the GSTR1_SUMARY stored procedure with sWhere as its ST_WHERE parameter and returns
    ''' whatever rows it fills. The Using block disposes only the adapter; the shared _CONN stays
    ''' open.
    ''' </summary>
    Private Function GetSummaryData(sWhere As String) As DataTable

        Dim dt As New DataTable

        Try

            Using da As New MySqlDataAdapter("GSTR1_SUMARY", _CONN)

                ' The command timeout reuses the connection's ConnectionTimeout value instead of
                ' having its own setting.
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.CommandType = CommandType.StoredProcedure

                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", sWhere)

                da.Fill(dt)

            End Using

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetSummaryData]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Same pattern as GetSummaryData but calls GSTR1_HSN_SUMARY. Its filter text normally comes
    ''' from GetHSNSummaryWhere.
    ''' </summary>
    Private Function GetHSNSummaryData(sWhere As String) As DataTable

        Dim dt As New DataTable

        Try

            Using da As New MySqlDataAdapter("GSTR1_HSN_SUMARY", _CONN)

                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.CommandType = CommandType.StoredProcedure

                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", sWhere)

                da.Fill(dt)

            End Using

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetHSNSummaryData]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Builds a filter by company, one month number and a date range, with dates written as
    ''' yyyy/MM/dd. Example: coid 5 and month_no 6 give " and (billmaster.coid in (5))  and
    ''' (month(billmaster.billdate) in (6))  and (billmaster.billdate between ...) ". Each clause
    ''' starts with " and ", so the text can be appended after an existing condition.
    ''' </summary>
    Private Function GetHSNSummaryWhere(coid As Integer, frmDate As Date, toDate As Date, month_no As Integer) As String

        Dim strWhere As String = ""

        Try

            strWhere = " and (billmaster.coid in (" & coid & ")) "
            strWhere = strWhere & " and (month(billmaster.billdate) in (" & month_no & ")) "
            strWhere = strWhere & " and (billmaster.billdate between '" & frmDate.ToString("yyyy/MM/dd") & "' and '" & toDate.ToString("yyyy/MM/dd") & "') "

        Catch ex As Exception
            strWhere = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetHSNSummaryWhere]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        End Try

        Return strWhere

    End Function

    ''' <summary>
    ''' The current caption decides whether to lock or unlock. The caption changes only when
    ''' LockUnlockData returns True, so answering No or hitting an error leaves it unchanged.
    ''' </summary>
    Private Sub BTN_LOCK_DATA_Click(sender As Object, e As EventArgs) Handles BTN_LOCK_DATA.Click

        If (BTN_LOCK_DATA.Text = "Lock Data [Ctrl+L]") Then

            If LockUnlockData(True) Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Data have been locked successfully.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                BTN_LOCK_DATA.Text = "Unlock Data [Ctrl+L]"
            End If

        Else

            If LockUnlockData(False) Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Data have been unlocked successfully.", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                BTN_LOCK_DATA.Text = "Lock Data [Ctrl+L]"
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the user confirms and every selected row has been updated. The period
    ''' bounds come from the company period through _VALIDATOR, before the Try block. The three
    ''' action buttons stay disabled during the loop, and Finally re-enables them and clears the
    ''' message and progress bar on every path.
    ''' </summary>
    Private Function LockUnlockData(lockData As Boolean) As Boolean

        Dim ret As Boolean = False
        Dim sqlQry As String = ""
        Dim dtData As New DataTable

        Dim fromDate As String = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "").ToString("yyyy/MM/dd")
        Dim toDate As String = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "").ToString("yyyy/MM/dd")
        Dim trnasid As Integer = 0
        Dim shFted_mast As Integer = 0

        Try

            PBAR_CTRL.EditValue = 0

            ' The confirmation defaults to No, so pressing Enter cancels.
            If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to " & IIf(lockData, "lock data", "unlock data") & "?", My.Application.Info.Title, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                BTN_LOCK_DATA.Enabled = False
                BTN_EXP_GSTR1.Enabled = False
                BTN_SUMARY.Enabled = False

                ' The two branches differ only in the shfted filter and the target value. Lock
                ' selects rows with shfted=0 and sets them to 1; unlock selects rows with 1 and
                ' sets them to 0. CMB_MONTHS.EditValue is placed directly inside the IN list, so
                ' it has to be a comma-separated list of month numbers.
                If lockData Then
                    shFted_mast = 1
                    TXT_MSG.Text = "Locking data. Please wait.."
                    Application.DoEvents()

                    ' Menu types 201-299 and 701-799 always qualify. Types 801-899 and 901-999
                    ' qualify only when menumaster.sw_gstr1 is '1'. Because of the left join,
                    ' bills with no menumaster row can still match the first two ranges.
                    sqlQry = "select billmaster.trnasid from billmaster left join menumaster on menumaster.menutype=billmaster.menutype " &
                             "where (month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ")) and " &
                             "(billmaster.billdate between '" & fromDate & "' and '" & toDate & "') and " &
                             "(billmaster.coid=" & _CompanyID & ") and (billmaster.shfted=0) and " &
                             "((billmaster.menutype between 201 and 299) or  " &
                             "(billmaster.MenuType between 701 and 799) or " &
                             "((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='1')) or " &
                             "((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='1'))) " &
                             "order by billmaster.trnasid;"
                    dtData = _COMON.GetData(sqlQry, _CONN, False)
                Else
                    shFted_mast = 0
                    TXT_MSG.Text = "Unlocking data. Please wait.."
                    Application.DoEvents()

                    sqlQry = "select billmaster.trnasid from billmaster left join menumaster on menumaster.menutype=billmaster.menutype " &
                             "where (month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ")) and " &
                             "(billmaster.billdate between '" & fromDate & "' and '" & toDate & "') and " &
                             "(billmaster.coid=" & _CompanyID & ") and (billmaster.shfted=1) and " &
                             "((billmaster.menutype between 201 and 299) or  " &
                             "(billmaster.MenuType between 701 and 799) or " &
                             "((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='1')) or " &
                             "((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='1'))) " &
                             "order by billmaster.trnasid;"
                    dtData = _COMON.GetData(sqlQry, _CONN, False)
                End If

                ' The progress bar's maximum equals the row count, and PerformStep advances it
                ' once per row. With zero rows the loop is skipped and the function still returns
                ' True.
                PBAR_CTRL.Properties.Maximum = dtData.Rows.Count

                For Each roww As DataRow In dtData.Rows

                    trnasid = roww("trnasid")

                    ' Each bill is updated and committed on its own. If one fails midway, earlier
                    ' rows keep their new value and the function returns False.
                    sqlQry = "update billmaster set shfted=" & shFted_mast & " where (trnasid=" & trnasid & "); commit;"
                    _COMON.ExecuteQry(sqlQry, _CONN)

                    PBAR_CTRL.PerformStep()
                    ' DoEvents lets the progress bar and message repaint during the long loop.
                    Application.DoEvents()

                Next

                ret = True

            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LockUnlockData]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Finally
            BTN_LOCK_DATA.Enabled = True
            BTN_EXP_GSTR1.Enabled = True
            BTN_SUMARY.Enabled = True
            TXT_MSG.Text = " "
            PBAR_CTRL.EditValue = 0
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Uses the same selection as LockUnlockData, restricted to shfted=1. It returns True if at
    ''' least one such bill exists, so a period with only some bills locked still reports as locked.
    ''' </summary>
    Private Function CheckDataLockStatus() As Boolean

        Dim ret As Boolean = False

        Dim sqlQry As String = ""
        Dim dtData As New DataTable

        Dim fromDate As String = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "").ToString("yyyy/MM/dd")
        Dim toDate As String = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "").ToString("yyyy/MM/dd")

        Try

            TXT_MSG.Text = "Checking data lock status. Please wait.."
            Application.DoEvents()

            sqlQry = "select billmaster.bill,billmaster.trnasid from billmaster left join menumaster on menumaster.menutype=billmaster.menutype " &
                     "where (month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ")) and " &
                     "(billmaster.billdate between '" & fromDate & "' and '" & toDate & "') and " &
                     "(billmaster.coid=" & _CompanyID & ") and (billmaster.shfted=1) and " &
                     "((billmaster.menutype between 201 and 299) or  " &
                     "(billmaster.MenuType between 701 and 799) or " &
                     "((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='1')) or " &
                     "((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='1'))) " &
                     "order by billmaster.trnasid;"

            dtData = _COMON.GetData(sqlQry, _CONN, False)

            If (dtData.Rows.Count > 0) Then
                ret = True
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CheckDataLockStatus]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Finally
            TXT_MSG.Text = " "
            Application.DoEvents()
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Runs a database check on every change of the month selection. With no months chosen, it
    ''' disables the lock, export and summary buttons.
    ''' </summary>
    Private Sub CMB_MONTHS_EditValueChanged(sender As Object, e As EventArgs) Handles CMB_MONTHS.EditValueChanged

        If (CMB_MONTHS.Text.Trim().Length > 0) Then

            ' The caption set here is what BTN_LOCK_DATA_Click later reads to choose between
            ' locking and unlocking.
            If CheckDataLockStatus() Then
                BTN_LOCK_DATA.Text = "Unlock Data [Ctrl+L]"
            Else
                BTN_LOCK_DATA.Text = "Lock Data [Ctrl+L]"
            End If

            BTN_LOCK_DATA.Enabled = True
            BTN_EXP_GSTR1.Enabled = True
            BTN_SUMARY.Enabled = True

        Else

            BTN_LOCK_DATA.Enabled = False
            BTN_EXP_GSTR1.Enabled = False
            BTN_SUMARY.Enabled = False

        End If

    End Sub

    Private Structure fcols

        Dim srno As Integer

        Dim vhno As Integer
        Dim bno As Integer
        Dim menu As Integer
        Dim btaxamt As Integer
        Dim bigst As Integer
        Dim bcgst As Integer
        Dim bsgst As Integer
        Dim brtaxamt As Integer
        Dim brigst As Integer
        Dim brcgst As Integer
        Dim brsgst As Integer
        Dim diff As Integer

    End Structure

End Class
