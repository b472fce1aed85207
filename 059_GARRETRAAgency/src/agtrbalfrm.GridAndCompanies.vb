' Builds and drives a trial-balance report form. It defines the empty result table and lays out
' three C1FlexGrid grids: a group filter grid, the balance grid and a one-row totals strip beneath
' it. It also lists companies for selection and wires keyboard shortcuts, resizing and period-date
' checks. The filtercol and bgrdCols index sets filled in InitializeGrd are used by every later
' grid access, so that setup has to run before SetColWidth, LoadLedger or any loading. The Show
' button ties it together: it validates the dates, collects the checked company IDs into
' COMPANY_IDS, then runs UpdateTotals and, only if that succeeds, LoadTrialBal.
Imports GARRETRA.Structures
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class agtrbalfrm
    Inherits System.Windows.Forms.Form

#Region "Validations"
    Private Sub SetDate()
        ' sAcYear is expected as two numeric parts around a hyphen, e.g. "2019-2020" gives 2019
        ' and 2020; without a hyphen sPrs(1) is out of range, and a non-numeric part fails in
        ' CInt; neither is caught here.
        Dim sPrs() As String = Split(sAcYear, "-")
        iAcFromDateYear = CInt(sPrs(0))
        iAcToDateYear = CInt(sPrs(1))
        ' The visible period bounds come from the validator for the current company, independently
        ' of the two year fields just set.
        txtmak_FromDate.Text = validator.GetCompanyPediodStart(iCompanyID, conn, 0)
        txtmak_toDate.Text = validator.GetCompanyPediodEnd(iCompanyID, conn, 0)
    End Sub
#End Region
#Region "Initialize Table"
    Private Sub InitializeTable()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Reset drops columns as well as rows, so a repeated call rebuilds the schema instead
            ' of raising a duplicate-column error on Add.
            DTBLE_TRIAL.Reset()
            DTBLE_TRIAL.Columns.Add("ACGROUP", GetType(String))
            DTBLE_TRIAL.Columns.Add("ACGROUPID", GetType(Integer))
            DTBLE_TRIAL.Columns.Add("ACCOUNT", GetType(String))
            DTBLE_TRIAL.Columns.Add("ACCODE", GetType(String))
            ' The four amount columns are Double, matching the Double data type given to the
            ' amount columns of flxtrbal.
            DTBLE_TRIAL.Columns.Add("OPBAL", GetType(Double))
            DTBLE_TRIAL.Columns.Add("BAL", GetType(Double))
            DTBLE_TRIAL.Columns.Add("DRBAL", GetType(Double))
            DTBLE_TRIAL.Columns.Add("CRBAL", GetType(Double))
            DTBLE_TRIAL.Columns.Add("ACID", GetType(Integer))
        Catch ex As Exception
            Exceptions(ex.Message, "InitializeTable")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub
#End Region
#Region "Initialize Grid"
    Private Sub InitializeGrd()
        ' Sizes the form to the screen, leaving 78 pixels above it and 133 pixels of height
        ' unused.
        Me.Top = My.Computer.Screen.Bounds.Top + 78
        Me.Width = My.Computer.Screen.Bounds.Width - 5
        Me.Height = My.Computer.Screen.Bounds.Height - 133
        probar.Style = ProgressBarStyle.Blocks
        probar.Minimum = 0
        probar.Step = 1
        ' Column indexes for flx_filters; the grid below has six columns, and acgpid and oldShow
        ' are kept hidden.
        With filtercol
            .srno = 0
            .acgroup = 1
            .show = 2
            .summery = 3
            .acgpid = 4
            .oldShow = 5
        End With

        With flx_filters
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Count = 6
            .Cols.Fixed = 1
            .Item(0, filtercol.srno) = "Sr No"
            .Item(0, filtercol.acgroup) = "Account Group"
            .Item(0, filtercol.show) = "Show"
            .Item(0, filtercol.summery) = "Summery"
            .Item(0, filtercol.acgpid) = "acgpid"
            .Item(0, filtercol.oldShow) = "oldShow"
            .Cols(filtercol.srno).Width = 45
            .Cols(filtercol.acgroup).Width = 284
            .Cols(filtercol.show).Width = 60
            .Cols(filtercol.summery).Width = 100
            .Cols(filtercol.show).ComboList = "YES|NO"
            .Cols(filtercol.summery).ComboList = "DETAIL|SUMMERY"
            .Cols(filtercol.acgpid).Visible = False
            .Cols(filtercol.oldShow).Visible = False
            ' Stretches the Account Group column to fill the grid: the other visible columns sum
            ' to 45+60+100 = 205, so a 600-pixel grid gives 600-205-20 = 375, replacing the 284
            ' set above.
            Dim tWidth As Integer = 0
            For i As Integer = 0 To .Cols.Count - 1
                If .Cols(i).Visible = True Then
                    If i <> filtercol.acgroup Then tWidth += .Cols(i).Width
                End If
            Next
            .Cols(filtercol.acgroup).Width = .Width - tWidth - 20
        End With
        ' Column indexes for the 13 columns of flxtrbal (0 to 12); flxtot reuses the same indexes.
        With bgrdCols
            .AccGrp = 0
            .sel = 1
            .acode = 2
            .AccName = 3
            .Opening = 4
            .Debit = 5
            .Credit = 6
            .Balance = 7
            .AcYear = 8
            .UsId = 9
            .CompId = 10
            .AcTrnID = 11
            .types = 12
        End With
        With flxtrbal
            .Rows.Count = 0
            .Rows.Fixed = 1
            .Cols.Count = 13
            .Cols.Fixed = 0
            .Rows.MinSize = 20
            ' Free merging combined with whole-row selection; the AccGrp and types columns are
            ' hidden, so they hold data for code rather than for display.
            .AllowMerging = AllowMergingEnum.Free
            .SelectionMode = SelectionModeEnum.Row
            .Cols(bgrdCols.acode).Width = 70
            .Cols(bgrdCols.sel).Width = 25
            .Cols(bgrdCols.Opening).Width = 120
            .Cols(bgrdCols.Debit).Width = 125
            .Cols(bgrdCols.Credit).Width = 125
            .Cols(bgrdCols.AcYear).Width = 0
            .Cols(bgrdCols.UsId).Width = 0
            .Cols(bgrdCols.CompId).Width = 0
            .Cols(bgrdCols.AcTrnID).Width = 0
            .Cols(bgrdCols.Balance).Width = 125
            ' The amount columns are typed Double and share the company decimal format, so sorting
            ' and display treat them as numbers.
            .Cols(bgrdCols.Opening).DataType = GetType(Double)
            .Cols(bgrdCols.Debit).DataType = GetType(Double)
            .Cols(bgrdCols.Credit).DataType = GetType(Double)
            .Cols(bgrdCols.Balance).DataType = GetType(Double)
            .Cols(bgrdCols.sel).StyleNew.ImageAlign = ImageAlignEnum.CenterCenter
            .Cols(bgrdCols.Opening).Format = COMPANY_DESIMALS_FORMAT
            .Cols(bgrdCols.Debit).Format = COMPANY_DESIMALS_FORMAT
            .Cols(bgrdCols.Credit).Format = COMPANY_DESIMALS_FORMAT
            .Cols(bgrdCols.Balance).Format = COMPANY_DESIMALS_FORMAT
            .Cols(bgrdCols.AccGrp).Visible = False
            .Cols(bgrdCols.AcYear).Visible = False
            .Cols(bgrdCols.UsId).Visible = False
            .Cols(bgrdCols.CompId).Visible = False
            .Cols(bgrdCols.AcTrnID).Visible = False
            .Cols(bgrdCols.types).Visible = False
        End With
        ' The totals strip has exactly the balance grid's column count, so SetColWidth can copy
        ' widths and visibility index by index; it has no scroll bars and is disabled, so it never
        ' takes focus.
        With flxtot
            .Rows.Count = 1
            .Rows.Fixed = 0
            .Cols.Count = flxtrbal.Cols.Count
            .Cols.Fixed = 0
            .Rows.MinSize = 20
            .ScrollBars = ScrollBars.None
            .Enabled = False
        End With

        SetColWidth()
    End Sub
#End Region
#Region "Set Col Width"
    ''' <summary>
    ''' Gives the account-name column all width not used by the other visible columns, then mirrors
    ''' every width and visibility onto flxtot. With sel 25, acode 70 and four amount columns of
    ''' 120+125+125+125, the fixed total is 590, so a 1200-pixel grid leaves 1200-590-20 = 590 for
    ''' names. Any error is silently ignored.
    ''' </summary>
    Private Sub SetColWidth()
        Try
            Dim tWidth As Integer = 0
            For i As Integer = 0 To flxtrbal.Cols.Count - 1
                If flxtrbal.Cols(i).Visible = True Then
                    If flxtrbal.Cols(i).Index <> bgrdCols.AccName Then tWidth += flxtrbal.Cols(i).Width
                End If
            Next
            flxtrbal.Cols(bgrdCols.AccName).Width = flxtrbal.Width - tWidth - 20
            For ix As Integer = 0 To flxtot.Cols.Count - 1
                flxtot.Cols(ix).Width = flxtrbal.Cols(ix).Width
                flxtot.Cols(ix).Visible = flxtrbal.Cols(ix).Visible
            Next
            flxtot.Cols(bgrdCols.AccName).Width = flxtrbal.Cols(bgrdCols.AccName).Width
        Catch ex As Exception
        End Try

    End Sub
#End Region
#Region "Ledger"
    Private Sub LoadLedger(ByVal mRow As Integer)
        ' Nothing to open when only the header row exists or when the header row or a negative
        ' index is passed.
        If flxtrbal.Rows.Count <= 1 Then Exit Sub

        If mRow <= 0 Then Exit Sub
        With flxtrbal
            ' Only rows whose hidden types column displays "D" are acted on.
            If .GetDataDisplay(mRow, bgrdCols.types) = "D" Then
                Try
                    Me.Cursor = Cursors.WaitCursor
                    Me.Cursor = Cursors.Default
                Catch ex As Exception
                    MessageBox.Show("Invalid account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Finally
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End With
    End Sub
#End Region
#Region "Close"
    ''' <summary>
    ''' Releases the validator, the data tables and Services, then disposes the form. Any error
    ''' along the way is ignored, and the Finally still closes the shared connection whenever it is
    ''' not already closed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            validator = Nothing
            DTBLE_COMPANY.Dispose()
            DTBLE_GROUPS.Dispose()
            DTBLE_TRIAL.Dispose()
            DTBLE_AC_DISTINT.Dispose()
            DTBLE_AC_BALANCE.Dispose()
            DTBLE_OPENING.Dispose()
            Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If conn.State <> ConnectionState.Closed Then conn.Close()
        End Try
    End Sub

    Private Sub trbalfrm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Ctrl+S, Ctrl+D and Ctrl+O switch the report type only while the filter panel is hidden;
    ''' Escape closes the panel only while it is shown. F3 toggles the panel, F9 closes the form,
    ''' and Ctrl+P, Ctrl+E and F5 act through the buttons' PerformClick, so they follow the same
    ''' code as a mouse click.
    ''' </summary>
    Private Sub trbalfrm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If pnl_filters.Visible = False Then
            If e.Control = True And e.KeyCode = Keys.S Then cmb_types.SelectedIndex = cmb_types.FindStringExact("Standard")
            If e.Control = True And e.KeyCode = Keys.D Then cmb_types.SelectedIndex = cmb_types.FindStringExact("Detail")
            If e.Control = True And e.KeyCode = Keys.O Then cmb_types.SelectedIndex = cmb_types.FindStringExact("Opening Balance")
        Else
            If e.KeyCode = Keys.Escape Then ShowHideFilters()
        End If
        If e.KeyCode = Keys.F3 Then ShowHideFilters()
        If e.KeyCode = Keys.F9 Then Me.Close()
        If e.Control = True And e.KeyCode = Keys.P Then btn_Print.PerformClick()
        If e.Control = True And e.KeyCode = Keys.E Then btn_export.PerformClick()
        If e.KeyCode = Keys.F5 Then btn_show.PerformClick()
    End Sub
#End Region

    Private Sub TrbalExF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Trial Balance"
        TTMNGR.ToolTipTitle = My.Application.Info.Title
        ' Starts with the progress panel hidden.
        ShowProcess(False)
    End Sub

#Region "Load Companies"
    ''' <summary>
    ''' Reads every row of companymaster into flx_cos. Column 1 holds the checkbox, column 2 the
    ''' name, and the hidden columns 3 and 4 hold TrnasID and MasterCoID. The row number is
    ''' formatted "00", so row 1 shows "01" while row 100 still shows "100". Redraw stays off while
    ''' filling. The current company is checked afterwards.
    ''' </summary>
    Private Sub LoadCompaines()
        Dim sSql As String = ""
        Dim tDt As New DataTable
        Dim iRow As Integer = 0
        Try
            sSql = "SELECT * FROM `companymaster`;"
            Using adp As New MySqlDataAdapter(sSql, conn)
                adp.Fill(tDt)
            End Using
            With flx_cos
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 5
                .Cols.Fixed = 1
                .Item(0, 0) = "Sr No"
                .Item(0, 1) = "Sel"
                .Item(0, 2) = "Company Name"
                .Item(0, 3) = "ID"
                .Item(0, 4) = "MCOID"
                .Cols(0).Width = 45
                .Cols(1).Width = 35
                ' Width 0 is a placeholder; after filling, column 2 is stretched to grid width
                ' minus 45+35 minus 20.
                .Cols(2).Width = 0
                .Cols(3).Visible = False
                .Cols(4).Visible = False
                .Redraw = False
                For Each dr As DataRow In tDt.Rows
                    iRow = .Rows.Add().Index
                    .Item(iRow, 0) = iRow.ToString("00")
                    .SetCellCheck(iRow, 1, CheckEnum.Unchecked)
                    .Item(iRow, 2) = dr.Item("coname")
                    .Item(iRow, 3) = dr.Item("TrnasID")
                    .Item(iRow, 4) = dr.Item("MasterCoID")
                Next
                Dim w As Integer = 0
                w += .Cols(0).Width
                w += .Cols(1).Width
                .Cols(2).Width = .Width - w - 20
                .Redraw = True
                CheckMasterCo()
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "LoadCompaines")
        Finally
            tDt.Dispose()
        End Try
    End Sub
#End Region
#Region "Check Master Co"
    Private Sub CheckMasterCo()
        Dim iRow As Integer = 0
        Try
            With flx_cos
                ' Searches the hidden ID column from row 1 for the current company's ID; the row
                ' is checked only if a data row is found, so a missing ID leaves every company
                ' unchecked.
                iRow = .FindRow(iCompanyID.ToString, 1, 3, False, True, False)
                If iRow > 0 Then .SetCellCheck(iRow, 1, CheckEnum.Checked)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckMasterCo")
        End Try

    End Sub
#End Region
#Region "SHOW PROCESS FUNCTION"
    ''' <summary>
    ''' Shows or hides the progress panel, label and bar together and always clears lbl_names;
    ''' DoEvents lets the screen repaint before long synchronous work, but it also processes any
    ''' pending user input.
    ''' </summary>
    Private Sub ShowProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")
        pnl_proce.Visible = Shows
        lbl_promsg.Visible = Shows
        probar.Visible = Shows
        lbl_promsg.Text = ProText
        lbl_names.Text = ""
        System.Windows.Forms.Application.DoEvents()
    End Sub
#End Region

#Region "Align Ctrls"
    ''' <summary>
    ''' Lays everything out from the current form size and returns True only if no exception
    ''' occurred. The balance grid fills the space between the filter group and the button row,
    ''' minus the 20-pixel totals strip placed 1 pixel beneath it. SetColWidth then refits the
    ''' columns to the new width.
    ''' </summary>
    Private Function AlignCtrls() As Boolean
        Dim Success As Boolean = False
        Try
            gpbx_Filter.Left = 4
            gpbx_Filter.Top = 4
            gpbx_Filter.Width = Me.Width - 10
            ll_filters.Left = txtmak_toDate.Left + txtmak_toDate.Width + 5
            ll_filters.Top = Label2.Top
            pnl_filters.Left = gpbx_Filter.Width - pnl_filters.Width
            pnl_filters.Top = gpbx_Filter.Top + gpbx_Filter.Height - 7


            btn_show.Left = gpbx_Filter.Width - btn_show.Width - 5

            btn_Close.Top = Me.Width - btn_Close.Height - 5
            btn_Close.Top = Me.Height - btn_Close.Height - 5


            btn_Close.Left = gpbx_Filter.Width - btn_Close.Width + 4
            btn_Print.Left = btn_Close.Left - btn_Print.Width - 2
            btn_Print.Top = btn_Close.Top
            btn_export.Left = btn_Print.Left - btn_export.Width - 2
            btn_export.Top = btn_Close.Top

            flxtot.Height = 20
            flxtrbal.Top = gpbx_Filter.Top + gpbx_Filter.Height + 2
            flxtrbal.Left = gpbx_Filter.Left
            flxtrbal.Width = gpbx_Filter.Width
            flxtrbal.Height = btn_Close.Top - flxtrbal.Top - flxtot.Height - 2
            flxtot.Top = flxtrbal.Top + flxtrbal.Height + 1
            flxtot.Width = flxtrbal.Width
            flxtot.Left = flxtrbal.Left

            lbl_message.Left = gpbx_Filter.Left
            lbl_message.Top = btn_Close.Top + 2
            ' Centres the progress panel using the balance grid's width and height; CInt rounds
            ' halves to even, e.g. (1195-300)/2 = 447.5 gives 448.
            pnl_proce.Left = CInt((flxtrbal.Width - pnl_proce.Width) / 2)
            pnl_proce.Top = CInt((flxtrbal.Height - pnl_proce.Height) / 2)

            SetColWidth()
            Success = True
        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrls()")
        Finally
        End Try

        Return Success
    End Function
#End Region

    ''' <summary>
    ''' Any size change, including the Width and Height set in InitializeGrd, re-runs the full
    ''' layout and column fitting.
    ''' </summary>
    Private Sub TrbalExF_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        AlignCtrls()
    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub txtmak_FromDate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmak_FromDate.Enter, txtmak_toDate.Enter
        ' Puts the caret at the start of the masked date on entry.
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub txtmak_FromDate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmak_FromDate.KeyPress
        ' Enter moves to the next control by simulating Tab.
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtmak_toDate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmak_toDate.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtmak_toDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtmak_toDate.Validating
        ' Only sets or clears the ErrorProvider text and never sets e.Cancel, so focus can still
        ' leave; btn_update_Click reads this text. Because e is not used, these handlers can be
        ' called directly with Nothing.
        If validator.ValidateTrasactionDate(txtmak_toDate.Text, iCompanyID, conn, 0, True, False, True) = False Then
            ErrProvdr.SetError(txtmak_toDate, "Invalid date as per Accounting Period.")
        Else
            ErrProvdr.SetError(txtmak_toDate, "")
        End If
    End Sub

    Private Sub txtmak_FromDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtmak_FromDate.Validating
        If validator.ValidateTrasactionDate(txtmak_FromDate.Text, iCompanyID, conn, 0, True, False, True) = False Then
            ErrProvdr.SetError(txtmak_FromDate, "Invalid date as per Accounting Period.")
        Else
            ErrProvdr.SetError(txtmak_FromDate, "")
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is attached to cmb_types.KeyPress.
    ''' </summary>
    Private Sub cmb_colFilter_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmb_types.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

#Region "Set Company Ids"
    ''' <summary>
    ''' Joins the hidden ID column of each checked company with commas and trims the final comma.
    ''' For example, checked IDs 3 and 7 give "3,7," and then "3,7". With nothing checked the result
    ''' stays empty, which the caller rejects.
    ''' </summary>
    Private Sub SetCoIDs()
        COMPANY_IDS = ""
        Try
            With flx_cos
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, 1) = CheckEnum.Checked Then
                        COMPANY_IDS = COMPANY_IDS & .GetDataDisplay(i, 3) & ","
                    End If
                Next
                If COMPANY_IDS.Contains(",") Then COMPANY_IDS = Mid(COMPANY_IDS, 1, COMPANY_IDS.Length - 1)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetCoIDs")
        End Try

    End Sub
#End Region

    Private Sub btn_update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btn_show.Click
        ' Forces both date checks first, because the user may click Show without ever leaving a
        ' date box.
        txtmak_FromDate_Validating(txtmak_FromDate, Nothing)
        txtmak_toDate_Validating(txtmak_toDate, Nothing)
        If pnl_filters.Visible = True Then pnl_filters.Visible = False
        If ErrProvdr.GetError(txtmak_FromDate).Length > 0 Then
            MessageBox.Show("Check Period start Date.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtmak_FromDate.Focus()
            Exit Sub
        End If
        If ErrProvdr.GetError(txtmak_toDate).Length > 0 Then
            MessageBox.Show("Check Period end Date.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtmak_toDate.Focus()
            Exit Sub
        End If
        ' Group selection is checked only after both dates pass; the company list is built only
        ' after that.
        If ValidateAcGpSelection() = False Then Exit Sub

        SetCoIDs()
        If COMPANY_IDS.Trim.Length = 0 Then
            MessageBox.Show("Company does not referred.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Controls stay disabled during the totals update, and LoadTrialBal runs only when
        ' UpdateTotals returns True.
        EnableCtrl(False)
        If UpdateTotals() = True Then LoadTrialBal()

        EnableCtrl(True)
    End Sub


    End Class
