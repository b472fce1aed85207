' A form for permanently removing accounting transactions for one company, either by date range or
' by voucher-number range. The user picks a menu type from a combo, and its numeric value decides
' the table used: RECDTRN, JOURNALTRN, RECDTRN_AG or BILLMASTER. xShow must run first; it stores
' the company id that every query filters on, fills the period dates and loads the menu list. The
' Delete button checks the inputs and asks for confirmation. RemoveEntries then selects the
' matching rows and, for each one, runs a batch of DELETE statements across the master, detail and
' linked tables. A single MySqlConnection is opened in the constructor, shared by every query on
' the form, and closed when the form closes.
Imports GARRETRA.Validators
Imports RaldaDor.Services
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Public Class xtraDelTrans

    ''' <summary>
    ''' Query helper built from the database name. It supplies the connection string and runs the
    ''' SELECT and DELETE batches.
    ''' </summary>
    Private _Services As Fetch
    ''' <summary>
    ''' One connection opened in New and left open for the life of the form. Every adapter and
    ''' ExecuteQuery call below reuses it, and CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _COMMON As ControlBindings
    ''' <summary>
    ''' Used only by SetCtrls, to read the company's period start and end dates.
    ''' </summary>
    Private _validator As verify
    ''' <summary>
    ''' Starts at 0 and is set by xShow. Every SQL statement on the form filters on this value, so
    ''' it must be set before any query runs.
    ''' </summary>
    Private _CompanyID As Integer

    ''' <summary>
    ''' Opens the shared connection here. If the connection string is wrong or the server is
    ''' unreachable, Open throws and the form is never constructed.
    ''' </summary>
    Public Sub New(ByVal databasename As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _validator = New GARRETRA.Validators.verify
        _Services = New Fetch(databasename)
        _COMMON = New ControlBindings

        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()

        _CompanyID = 0

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Entry point. The company id is stored before SetCtrls because the period lookups and
    ''' menu-driven queries all filter on it. The auto-post grid starts hidden, so the form opens at
    ''' its compact height.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal companyid As Integer)

        Me.Text = "Remove Transactions"

        _CompanyID = companyid
        SetCtrls()
        SetAutoVisibility(False)
        Me.Show(parant)

    End Sub
    Private Sub SetCtrls()

        ' The date panel starts disabled. rbGroup_SelectedIndexChanged enables the date panel or
        ' the voucher panel to match the chosen range mode.
        PanelControl1.Enabled = False

        ' Pre-fills the date range with the company's accounting period, so a date-mode removal
        ' covers the whole period by default.
        frmDate.Text = _validator.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
        toDate.Text = _validator.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")

        LoadMenus()

    End Sub
    Private Sub LoadMenus()
        ' Each item's text joins the menu description with its upper-cased parent menu in
        ' brackets. MenuType is carried as the value that later drives table selection.
        Dim sql As String = "select CONCAT(MenuDesc,' [',UPPER(ParantMenu),']') AS MenuDesc ,MenuType from menumaster order by MenuType;"
        Dim _data As New DataTable
        Try
            Using _DA As New MySqlDataAdapter(sql, _CONN)
                _DA.Fill(_data)
            End Using
            With chkCmbMenus
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                For Each dr As DataRow In _data.Rows
                    ' Adding items while BeginUpdate is active defers repainting until EndUpdate.
                    .Properties.Items.Add(New ItemData2(dr("MenuDesc"), dr("MenuType")))
                Next
                ' These two entries are appended after the database rows, so they are always
                ' listed even when menumaster returns nothing. Their values, 10001 and 3002, have
                ' their own branches in the query methods.
                .Properties.Items.Add(New ItemData2("AGENCY PURCHASE", 10001))
                .Properties.Items.Add(New ItemData2("AGENCY PAYMENT", 3002))
                .Properties.EndUpdate()

                ' The first item is selected only when the query returned rows. Setting the index
                ' raises chkCmbMenus_SelectedIndexChanged, which sets the Tag and the auto-post
                ' checkbox.
                If _data.Rows.Count > 0 Then .SelectedIndex = 0
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadMenus]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The table is only a staging buffer for the combo items, so it is disposed whether
            ' the load succeeds or fails.
            _data.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Called from FormClosing. Any exception from the disposal steps is swallowed, and the Finally
    ''' block still closes the connection if it is open.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _validator = Nothing
            _COMMON.Dispose()
            _Services = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' Closing is skipped when the connection is already closed or was never created, so a
            ' second call does not fail.
            If IsNothing(_CONN) = False Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub xtraDelTrans_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub

    Private Sub frmDate_Enter(sender As Object, e As System.EventArgs) Handles frmDate.Enter, toDate.Enter
        ' Moves the caret to the start of the date text when either date field gains focus.
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub frmDate_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles frmDate.KeyPress, toDate.KeyPress
        ' Enter in a date field acts like Tab and moves focus to the next control.
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub xtraDelTrans_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F9 with no modifier keys closes the form, and Ctrl+Delete with no other modifiers
        ' triggers Delete. Both go through PerformClick, so they follow the same paths as the
        ' buttons.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Delete Then
            btnDelete.PerformClick()
        End If
    End Sub

    Private Sub rbGroup_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles rbGroup.SelectedIndexChanged
        ' Index 0 enables only the date panel and index 1 only the voucher panel. Index -1, set
        ' after a successful removal, disables both, and btnDelete_Click then does nothing until a
        ' mode is picked again.
        PanelControl1.Enabled = (rbGroup.SelectedIndex = 0)
        PanelControl2.Enabled = (rbGroup.SelectedIndex = 1)
    End Sub
    ''' <summary>
    ''' Switches between two fixed layouts. With the grid shown, the form is 415 tall, the container
    ''' sits at 237 and the grid is reloaded. Hidden, the form is 250 tall and the container sits at
    ''' 70. The group box is then sized to end 5 pixels below the container; with a 100-pixel
    ''' container, for example, that gives 70+100+5 = 175 when hidden and 342 when shown.
    ''' </summary>
    Private Sub SetAutoVisibility(ByVal pVisible As Boolean)
        Try
            If pVisible Then
                Me.Height = 415
                flxEntries.Visible = True
                pnlContainer.Top = 237
                LoadAutoVouchers()
            Else
                Me.Height = 250
                flxEntries.Visible = False
                pnlContainer.Top = 70
            End If
            GroupControl1.Height = pnlContainer.Top + pnlContainer.Height + 5
        Catch ex As Exception
            XtraMessageBox.Show("[SetAutoVisibility]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub chkAutoEntry_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkAutoEntry.CheckedChanged
        ' Checking the box both shows the grid and, through SetAutoVisibility, reloads it for the
        ' current menu type.
        SetAutoVisibility(chkAutoEntry.Checked)
    End Sub

    Private Sub chkCmbMenus_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles chkCmbMenus.SelectedIndexChanged
        ' Assumes a valid selection. An index of -1 would make this lookup throw.
        Dim it As ItemData2 = chkCmbMenus.Properties.Items(chkCmbMenus.SelectedIndex)
        ' The Tag set here is what CheckAutoPostEntyExisted, LoadAutoVouchers and RemoveEntries
        ' read with Val to choose their table and mnuType filter.
        chkCmbMenus.Tag = it.b
        ' Unchecking first collapses the grid for the new menu. The box is enabled only when this
        ' menu type has auto-posted rows for the company.
        chkAutoEntry.Checked = False
        chkAutoEntry.Enabled = CheckAutoPostEntyExisted()
    End Sub
    ''' <summary>
    ''' Picks a table from the menu-type value and returns True when at least one row with
    ''' AUTO_POST='1' exists for that type and company. For example, Tag 450 queries RECDTRN, 550
    ''' queries JOURNALTRN, and 3002 queries RECDTRN_AG. Anything else, including 10001 or an empty
    ''' Tag (Val gives 0), queries BILLMASTER, which names its columns MenuType and CoID. On a query
    ''' error it shows a message and returns False.
    ''' </summary>
    Private Function CheckAutoPostEntyExisted() As Boolean
        Dim _b As Boolean = False
        Dim _SQL As String = ""
        Try
            Dim _m As Double = Val(chkCmbMenus.Tag)

            If _m >= 301 And _m <= 499 Then
                _SQL = "SELECT AUTO_POST FROM RECDTRN WHERE (AUTO_POST='1') AND (mnuType=" & chkCmbMenus.Tag & ") AND (CompanyID=" & _CompanyID & ");"
            ElseIf _m >= 501 And _m <= 599 Then
                _SQL = "SELECT AUTO_POST FROM JOURNALTRN WHERE (AUTO_POST='1') AND (mnuType=" & chkCmbMenus.Tag & ") AND (CompanyID=" & _CompanyID & ");"
            ElseIf _m = 3002 Then
                _SQL = "SELECT AUTO_POST FROM RECDTRN_AG WHERE (AUTO_POST='1') AND (mnuType=" & chkCmbMenus.Tag & ") AND (CompanyID=" & _CompanyID & ");"
            Else
                _SQL = "SELECT AUTO_POST FROM BILLMASTER WHERE (AUTO_POST='1') AND (MenuType=" & chkCmbMenus.Tag & ") AND (CoID=" & _CompanyID & ");"
            End If
            If _Services.ExecuteQuery(_SQL, _CONN).Tables(0).Rows.Count > 0 Then
                _b = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[CheckAutoPostEntyExisted]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return _b
    End Function
    ''' <summary>
    ''' Fills the grid with one row per month of auto-posted entries for the selected menu type and
    ''' company, showing the lowest and highest voucher number in that month. The month key is
    ''' DATE_FORMAT '%Y%m', a four-digit year followed by a two-digit month. It sorts as text in
    ''' calendar order and drives both the grouping and the ordering. The IN subquery repeats the
    ''' outer filters, so it admits only months that already have matching rows. Table routing
    ''' follows the same ranges as CheckAutoPostEntyExisted.
    ''' </summary>
    Private Sub LoadAutoVouchers()
        Dim _SQL As String = ""
        Dim _data As New DataTable
        Try
            Dim _m As Double = Val(chkCmbMenus.Tag)

            If _m >= 301 And _m <= 499 Then
                _SQL = "SELECT " & _
                            "UPPER(CAST(MONTHNAME(recdtrn.`TransDate`) AS CHAR)) AS `MONTHS`," & _
                            "DATE_FORMAT(recdtrn.`TransDate`,'%Y%m') as MONTH_HEAD," & _
                            "MIN(recdtrn.`VoucherNo`) AS `FIRST VHNO`, MAX(recdtrn.`VoucherNo`) AS `LAST VHNO` " & _
                            "FROM recdtrn " & _
                            "WHERE (recdtrn.AUTO_POST='1') AND (mnuType=" & chkCmbMenus.Tag & ") AND (CompanyID=" & _CompanyID & ") AND " & _
                            "DATE_FORMAT(recdtrn.`TransDate`,'%Y%m') IN " & _
                            "(SELECT DATE_FORMAT(recdtrn.`TransDate`,'%Y%m') as MONTH_HEAD " & _
                            "FROM recdtrn " & _
                            "WHERE (recdtrn.AUTO_POST='1') AND (mnuType=" & chkCmbMenus.Tag & ") AND (CompanyID=" & _CompanyID & ") " & _
                            "GROUP BY MONTH_HEAD ORDER BY MONTH_HEAD ) " & _
                            "GROUP BY MONTH_HEAD ORDER BY MONTH_HEAD;"
            ElseIf _m >= 501 And _m <= 599 Then
                _SQL = "SELECT " & _
                            "UPPER(CAST(MONTHNAME(journaltrn.`TransDate`) AS CHAR)) AS `MONTHS`," & _
                            "DATE_FORMAT(journaltrn.`TransDate`,'%Y%m') as MONTH_HEAD," & _
                            "MIN(journaltrn.`VoucherNo`) AS `FIRST VHNO`, MAX(journaltrn.`VoucherNo`) AS `LAST VHNO` " & _
                            "FROM journaltrn " & _
                            "WHERE (journaltrn.AUTO_POST='1') AND (mnuType=" & chkCmbMenus.Tag & ") AND (CompanyID=" & _CompanyID & ") AND " & _
                            "DATE_FORMAT(journaltrn.`TransDate`,'%Y%m') IN " & _
                            "(SELECT DATE_FORMAT(journaltrn.`TransDate`,'%Y%m') as MONTH_HEAD " & _
                            "FROM journaltrn " & _
                            "WHERE (journaltrn.AUTO_POST='1') AND (mnuType=" & chkCmbMenus.Tag & ") AND (CompanyID=" & _CompanyID & ") " & _
                            "GROUP BY MONTH_HEAD ORDER BY MONTH_HEAD ) " & _
                            "GROUP BY MONTH_HEAD ORDER BY MONTH_HEAD;"
            ElseIf _m = 3002 Then
                _SQL = "SELECT " & _
                            "UPPER(CAST(MONTHNAME(recdtrn_ag.`TransDate`) AS CHAR)) AS `MONTHS`," & _
                            "DATE_FORMAT(recdtrn_ag.`TransDate`,'%Y%m') as MONTH_HEAD," & _
                            "MIN(recdtrn_ag.`VoucherNo`) AS `FIRST VHNO`, MAX(recdtrn_ag.`VoucherNo`) AS `LAST VHNO` " & _
                            "FROM recdtrn_ag " & _
                            "WHERE (recdtrn_ag.AUTO_POST='1') AND (mnuType=" & chkCmbMenus.Tag & ") AND (CompanyID=" & _CompanyID & ") AND " & _
                            "DATE_FORMAT(recdtrn_ag.`TransDate`,'%Y%m') IN " & _
                            "(SELECT DATE_FORMAT(recdtrn_ag.`TransDate`,'%Y%m') as MONTH_HEAD " & _
                            "FROM recdtrn_ag " & _
                            "WHERE (recdtrn_ag.AUTO_POST='1') AND (mnuType=" & chkCmbMenus.Tag & ") AND (CompanyID=" & _CompanyID & ") " & _
                            "GROUP BY MONTH_HEAD ORDER BY MONTH_HEAD ) " & _
                            "GROUP BY MONTH_HEAD ORDER BY MONTH_HEAD;"
            Else
                _SQL = "SELECT " & _
                            "UPPER(CAST(MONTHNAME(billmaster.`BillDate`) AS CHAR)) AS `MONTHS`," & _
                            "DATE_FORMAT(billmaster.`BillDate`,'%Y%m') as MONTH_HEAD," & _
                            "MIN(billmaster.`VoucherNo`) AS `FIRST VHNO`, MAX(billmaster.`VoucherNo`) AS `LAST VHNO` " & _
                            "FROM billmaster " & _
                            "WHERE (billmaster.AUTO_POST='1') AND (MenuType=" & chkCmbMenus.Tag & ") AND (CoID=" & _CompanyID & ") AND " & _
                            "DATE_FORMAT(billmaster.`BillDate`,'%Y%m') IN " & _
                            "(SELECT DATE_FORMAT(billmaster.`BillDate`,'%Y%m') as MONTH_HEAD " & _
                            "FROM billmaster " & _
                            "WHERE (billmaster.AUTO_POST='1') AND (MenuType=" & chkCmbMenus.Tag & ") AND (CoID=" & _CompanyID & ") " & _
                            "GROUP BY MONTH_HEAD ORDER BY MONTH_HEAD ) " & _
                            "GROUP BY MONTH_HEAD ORDER BY MONTH_HEAD;"

            End If

            ' Takes the first table of the returned DataSet. If the query fails, the catch shows
            ' the message and the grid keeps its previous data.
            _data = _Services.ExecuteQuery(_SQL, _CONN).Tables(0)
            flxEntries.DataSource = _data
            ' No fixed columns, so the month-name column is the first one visible.
            flxEntries.Cols.Fixed = (0)
            ' MONTH_HEAD is needed only for grouping and ordering in SQL, so it is hidden. The
            ' month name is shown under the caption MONTH.
            flxEntries.Cols.Item("MONTH_HEAD").Visible = False
            flxEntries.Cols.Item("MONTHS").Width = 207
            flxEntries.Cols.Item("MONTHS").Caption = "MONTH"
        Catch ex As Exception
            XtraMessageBox.Show("[LoadAutoVouchers]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Validates whichever range mode is active, asks for confirmation, and then runs
    ''' RemoveEntries. _p becomes True only after the active mode's checks pass. If neither mode is
    ''' selected (index -1), _p stays False and the click does nothing.
    ''' </summary>
    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles btnDelete.Click
        Dim _p As Boolean = False
        '//validate entries before remove
        If rbGroup.SelectedIndex = 1 Then
            ' Val returns 0 for empty or non-numeric text, so blank or garbage input and a literal
            ' 0 are all rejected here.
            If Val(txtFromVh.Text) = 0 Then
                XtraMessageBox.Show("Starting Voucher number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtFromVh.Focus()
                Exit Sub
            ElseIf Val(txtToVh.Text) = 0 Then
                XtraMessageBox.Show("Ending Voucher number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtToVh.Focus()
                Exit Sub
            End If
            _p = True
        ElseIf rbGroup.SelectedIndex = 0 Then
            ' Each date is checked on its own; the first invalid one gets focus and stops the
            ' click.
            If IsDate(frmDate.Text) Then
                _p = True
            Else
                XtraMessageBox.Show("Starting Date not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                frmDate.Focus()
                Exit Sub
            End If
            If IsDate(toDate.Text) Then
                _p = True
            Else
                XtraMessageBox.Show("Ending Date not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                toDate.Focus()
                Exit Sub
            End If
        End If

        If _p Then
            ' The default button is No, so pressing Enter on the prompt cancels the removal.
            If XtraMessageBox.Show("The transaction data will be removed permanently." & vbCrLf & "Are you sure you want to remove?", _
                                   My.Application.Info.Title & " - Confirm Removal", _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The button stays hidden while RemoveEntries runs. That loop calls
                ' Application.DoEvents, so other UI events can be processed before it finishes.
                btnDelete.Visible = False
                If RemoveEntries() Then
                    XtraMessageBox.Show("Data removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' After removal, the check is run again. The checkbox is enabled and checked
                    ' only if auto-posted rows still exist, and checking it raises CheckedChanged,
                    ' which reloads the grid.
                    If CheckAutoPostEntyExisted() = False Then
                        chkAutoEntry.Enabled = False
                        chkAutoEntry.Checked = False
                    Else
                        chkAutoEntry.Enabled = True
                        chkAutoEntry.Checked = True
                    End If
                    ' Clearing the radio choice disables both range panels through
                    ' rbGroup_SelectedIndexChanged. The user has to pick a mode again before the
                    ' next removal.
                    rbGroup.SelectedIndex = -1
                    SetAutoVisibility(chkAutoEntry.Checked)
                End If
                btnDelete.Visible = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works in two stages. First it selects candidate rows for the chosen menu type and company by
    ''' date range or voucher range, adding an AUTO_POST='1' filter when the checkbox is ticked.
    ''' Then, for each candidate, it looks up the master ids by voucher, type and company, builds a
    ''' batch of DELETE statements for the master and its linked tables, and runs that batch. It
    ''' returns True only when rows were found and every executed batch reported success.
    ''' </summary>
    Private Function RemoveEntries() As Boolean
        Dim _b As Boolean = False
        Dim _failed As Boolean = False
        Dim _SQL As String = ""
        Dim _data As New DataTable

        ' Both dates are formatted as yyyy/MM/dd for the SQL BETWEEN text. This happens before the
        ' Try, so unparsable text in either date field throws out to the caller even in voucher
        ' mode, where the dates are not used.
        Dim _FromDate As String = Date.Parse(frmDate.Text).ToString("yyyy/MM/dd")
        Dim _ToDate As String = Date.Parse(toDate.Text).ToString("yyyy/MM/dd")
        Try
            If rbGroup.SelectedIndex = 0 Then
                Dim _m As Double = Val(chkCmbMenus.Tag)
                ' The ranges exclude 400, so a Tag of 400 falls through to the BILLMASTER branch
                ' here. CheckAutoPostEntyExisted and LoadAutoVouchers send 400 to RECDTRN instead.
                If (_m >= 301 And _m <= 399) Or (_m >= 401 And _m <= 499) Then
                    ' The columns are aliased to MENUTYPE and COM in every branch, so the deletion
                    ' loop reads the same column names whichever table supplied the row. BETWEEN
                    ' includes both end dates.
                    _SQL = "select TrnasID,mnuType AS MENUTYPE,VoucherNo,CompanyID AS COM from recdtrn where (mnuType=" & chkCmbMenus.Tag & _
                            ") AND (TransDate between '" & _FromDate & "' and '" & _ToDate & "') AND (CompanyID=" & _CompanyID & ") " & _
                            IIf(chkAutoEntry.Checked, " AND (AUTO_POST='1')", "") & ";"
                ElseIf _m >= 501 And _m <= 599 Then
                    _SQL = "select TrnasID,mnuType AS MENUTYPE,VoucherNo,CompanyID AS COM from journaltrn where (mnuType=" & chkCmbMenus.Tag & _
                            ") AND (TransDate between '" & _FromDate & "' and '" & _ToDate & "') AND (CompanyID=" & _CompanyID & ") " & _
                            IIf(chkAutoEntry.Checked, " AND (AUTO_POST='1')", "") & ";"
                ElseIf _m = 3002 Then
                    _SQL = "select TrnasID,mnuType AS MENUTYPE,VoucherNo,CompanyID AS COM from recdtrn_ag where (mnuType=" & chkCmbMenus.Tag & _
                            ") AND (TransDate between '" & _FromDate & "' and '" & _ToDate & "') AND (CompanyID=" & _CompanyID & ") " & _
                            IIf(chkAutoEntry.Checked, " AND (AUTO_POST='1')", "") & ";"
                Else
                    _SQL = "select TrnasID,MenuType AS MENUTYPE,VoucherNo,CoID AS COM from billmaster where (MenuType=" & chkCmbMenus.Tag & _
                            ") AND (BillDate between '" & _FromDate & "' and '" & _ToDate & "') AND (CoID=" & _CompanyID & ") " & _
                            IIf(chkAutoEntry.Checked, " AND (AUTO_POST='1')", "") & ";"
                End If
            Else
                Dim _m As Double = Val(chkCmbMenus.Tag)
                If (_m >= 301 And _m <= 399) Or (_m >= 401 And _m <= 499) Then
                    ' Voucher mode compares VoucherNo numerically, between Val of each text box,
                    ' and both ends are included. For example, 12 and 15 select vouchers 12, 13,
                    ' 14 and 15.
                    _SQL = "select TrnasID,mnuType AS MENUTYPE,VoucherNo,CompanyID AS COM from recdtrn where (mnuType=" & chkCmbMenus.Tag & _
                            ") AND (VoucherNo between " & Val(txtFromVh.Text) & " and " & Val(txtToVh.Text) & ") AND (CompanyID=" & _CompanyID & ") " & _
                            IIf(chkAutoEntry.Checked, " AND (AUTO_POST='1')", "") & ";"
                ElseIf _m >= 501 And _m <= 599 Then
                    _SQL = "select TrnasID,mnuType AS MENUTYPE,VoucherNo,CompanyID AS COM from journaltrn where (mnuType=" & chkCmbMenus.Tag & _
                            ") AND (VoucherNo between " & Val(txtFromVh.Text) & " and " & Val(txtToVh.Text) & ") AND (CompanyID=" & _CompanyID & ") " & _
                            IIf(chkAutoEntry.Checked, " AND (AUTO_POST='1')", "") & ";"
                ElseIf _m = 3002 Then
                    _SQL = "select TrnasID,mnuType AS MENUTYPE,VoucherNo,CompanyID AS COM from recdtrn_ag where (mnuType=" & chkCmbMenus.Tag & _
                            ") AND (VoucherNo between " & Val(txtFromVh.Text) & " and " & Val(txtToVh.Text) & ") AND (CompanyID=" & _CompanyID & ") " & _
                            IIf(chkAutoEntry.Checked, " AND (AUTO_POST='1')", "") & ";"
                Else
                    _SQL = "select TrnasID,MenuType AS MENUTYPE,VoucherNo,CoID AS COM from billmaster where (MenuType=" & chkCmbMenus.Tag & _
                            ") AND (VoucherNo between " & Val(txtFromVh.Text) & " and " & Val(txtToVh.Text) & ") AND (CoID=" & _CompanyID & ") " & _
                            IIf(chkAutoEntry.Checked, " AND (AUTO_POST='1')", "") & ";"
                End If
            End If


            '//load all necessaty data
            Using _DA As New MySqlDataAdapter(_SQL, _CONN)
                _DA.Fill(_data)
            End Using

            ' The progress bar's maximum is set to the number of candidate rows, and it is
            ' advanced once per row at the end of each iteration.
            pbar.EditValue = 0
            If _data.Rows.Count > 0 Then
                pbar.Properties.Maximum = _data.Rows.Count
                For Each dr As DataRow In _data.Rows
                    ' Routing now uses each row's own MENUTYPE rather than the Tag. The candidate
                    ' query filtered on the Tag, so the two values match.
                    Dim _m As Double = Val(dr("MENUTYPE"))
                    If _m >= 301 And _m <= 499 Then
                        '//receipt/payment/contra - transaction deleate
                        Dim _rec As New DataTable
                        Try
                            ' Looks up masters by voucher, type and company, which can return more
                            ' than one TRNASID for the same voucher number.
                            _SQL = "SELECT TRNASID FROM RECDTRN WHERE (VoucherNo=" & dr("VoucherNo") & ") AND (mnuType=" & dr("MENUTYPE") & ") AND (CompanyID=" & dr("COM") & ");"
                            Using _DA As New MySqlDataAdapter(_SQL, _CONN)
                                _DA.Fill(_rec)
                            End Using

                            For Each rec As DataRow In _rec.Rows
                                ' Child slip lines are deleted before their RECDTRN master, then
                                ' the linked PGRGSUB and GARRETRA rows. Each statement is followed
                                ' by its own COMMIT, so statements that already ran stay deleted
                                ' even if a later one in the batch fails.
                                _SQL = "DELETE FROM RECDTRN_TRANS WHERE (SlipID=" & rec("TrnasID") & ");COMMIT;" & _
                                       "DELETE FROM RECDTRN WHERE (TRNASID=" & rec("TrnasID") & ");COMMIT;" & _
                                       "DELETE FROM PGRGSUB WHERE (RTRAN_ID=" & dr("TrnasID") & ");COMMIT;" & _
                                       "DELETE FROM GARRETRA WHERE (VoucherNo=" & dr("VoucherNo") & ") AND (CompanyID=" & dr("COM") & ") AND (MenuType=" & dr("MENUTYPE") & ");COMMIT;"
                            Next
                        Catch ex As Exception
                        Finally
                            _rec.Dispose()
                        End Try
                    ElseIf _m >= 501 And _m <= 599 Then
                        '//Journal enty delete
                        Dim _rec As New DataTable
                        Try
                            ' Journal entries follow the same pattern. JOURNALTRN is looked up by
                            ' voucher, type and company, and each id's detail and master rows are
                            ' deleted.
                            _SQL = "SELECT TRNASID FROM JOURNALTRN WHERE (VoucherNo=" & dr("VoucherNo") & ") AND (mnuType=" & dr("MENUTYPE") & ") AND (CompanyID=" & dr("COM") & ");"
                            Using _DA As New MySqlDataAdapter(_SQL, _CONN)
                                _DA.Fill(_rec)
                            End Using
                            For Each rec As DataRow In _rec.Rows
                                ' Journal detail rows are keyed by MasterTransID and go before the
                                ' JOURNALTRN master. The GARRETRA row is matched on voucher,
                                ' company and type.
                                _SQL = "DELETE FROM JOURNALTRN_TRANS WHERE (MasterTransID=" & rec("TRNASID") & ");COMMIT;" & _
                                       "DELETE FROM JOURNALTRN WHERE (TRNASID=" & rec("TRNASID") & ");COMMIT;" & _
                                       "DELETE FROM GARRETRA WHERE (VoucherNo=" & dr("VoucherNo") & ") AND (CompanyID=" & dr("COM") & ") AND (MenuType=" & dr("MENUTYPE") & ");COMMIT;"
                            Next
                        Catch ex As Exception
                        Finally
                            _rec.Dispose()
                        End Try
                    ElseIf (_m >= 601 And _m <= 699) Or (_m >= 701 And _m <= 799) Then
                        '//billmaster delete
                        Dim _rec As New DataTable
                        Try
                            _SQL = "SELECT TRNASID FROM BILLMASTER WHERE (VoucherNo=" & dr("VoucherNo") & ") AND (MenuType=" & dr("MENUTYPE") & ") AND (coid=" & dr("COM") & ");"
                            Using _DA As New MySqlDataAdapter(_SQL, _CONN)
                                _DA.Fill(_rec)
                            End Using
                        Catch ex As Exception
                        Finally
                            _rec.Dispose()
                        End Try
                        For Each rec As DataRow In _rec.Rows
                            ' The ids in this batch come from the candidate row dr, not from the
                            ' looked-up row rec.
                            _SQL = "DELETE FROM BILLMASTER WHERE (TRNASID=" & dr("TRNASID") & ");COMMIT;" & _
                                    "DELETE FROM BTRANS WHERE (BILLTRANSID=" & dr("TRNASID") & ");COMMIT;" & _
                                    "DELETE FROM CTRANS WHERE (BILLTRANSID=" & dr("TRNASID") & ");COMMIT;" & _
                                    "DELETE FROM BILL_ADD_LESS_TRANS WHERE (BILLTRANSID=" & dr("TRNASID") & ");COMMIT;" & _
                                    "DELETE FROM BTRANSUB WHERE (BILLID=" & dr("TRNASID") & ");COMMIT;" & _
                                    "DELETE FROM BILLRGMAST WHERE (BTRID=" & dr("TRNASID") & ");COMMIT;" & _
                                    "DELETE FROM TAKAS WHERE (BILLID=" & dr("TRNASID") & ");COMMIT;" & _
                                    "DELETE FROM GARRETRA WHERE (BILLID=" & dr("TRNASID") & ") AND (VoucherNo=" & dr("VoucherNo") & ") AND (CompanyID=" & dr("COM") & ") AND (MenuType=" & dr("MENUTYPE") & ");COMMIT;"
                        Next
                    Else
                        ' The remaining types cover agency payment (3002), agency purchase (10001)
                        ' and every other value, which is handled as a general bill.
                        If _m = 3002 Then
                            '//agency payment delete
                            Dim _rec As New DataTable
                            Try
                                ' Agency payments are stored in RECDTRN_AG and are matched the
                                ' same way as ordinary receipts.
                                _SQL = "SELECT TRNASID FROM RECDTRN_AG WHERE (VoucherNo=" & dr("VoucherNo") & ") AND (mnuType=" & dr("MENUTYPE") & ") AND (CompanyID=" & dr("COM") & ");"
                                Using _DA As New MySqlDataAdapter(_SQL, _CONN)
                                    _DA.Fill(_rec)
                                End Using

                                For Each rec As DataRow In _rec.Rows
                                    ' Agency payments use the _AG tables and GARRETRA_AGENCY in
                                    ' place of RECDTRN, RECDTRN_TRANS and GARRETRA.
                                    _SQL = "DELETE FROM RECDTRN_TRANS_AG WHERE (SlipID=" & rec("TrnasID") & ");COMMIT;" & _
                                           "DELETE FROM RECDTRN_AG WHERE (TRNASID=" & rec("TrnasID") & ");COMMIT;" & _
                                           "DELETE FROM GARRETRA_AGENCY WHERE (VoucherNo=" & dr("VoucherNo") & ") AND (CompanyID=" & dr("COM") & ") AND (MenuType=" & dr("MENUTYPE") & ");COMMIT;"
                                Next
                            Catch ex As Exception
                            Finally
                                _rec.Dispose()
                            End Try
                        ElseIf _m = 10001 Then
                            '//Agency purchase delete
                            Dim _rec As New DataTable
                            Try
                                _SQL = "SELECT TRNASID FROM BILLMASTER WHERE (VoucherNo=" & dr("VoucherNo") & ") AND (MenuType=" & dr("MENUTYPE") & ") AND (coid=" & dr("COM") & ");"
                                Using _DA As New MySqlDataAdapter(_SQL, _CONN)
                                    _DA.Fill(_rec)
                                End Using
                            Catch ex As Exception
                            Finally
                                _rec.Dispose()
                            End Try
                            For Each rec As DataRow In _rec.Rows
                                ' Agency purchases are bills in BILLMASTER. Their batch clears
                                ' BILLRG in place of BILLRGMAST and GARRETRA_AGENCY in place of
                                ' GARRETRA.
                                _SQL = "DELETE FROM BILLMASTER WHERE (TRNASID=" & dr("TRNASID") & ");COMMIT;" & _
                                        "DELETE FROM BTRANS WHERE (BILLTRANSID=" & dr("TRNASID") & ");COMMIT;" & _
                                        "DELETE FROM CTRANS WHERE (BILLTRANSID=" & dr("TRNASID") & ");COMMIT;" & _
                                        "DELETE FROM BILL_ADD_LESS_TRANS WHERE (BILLTRANSID=" & dr("TRNASID") & ");COMMIT;" & _
                                        "DELETE FROM BTRANSUB WHERE (BILLID=" & dr("TRNASID") & ");COMMIT;" & _
                                        "DELETE FROM BILLRG WHERE (BILLID=" & dr("TRNASID") & ");COMMIT;" & _
                                        "DELETE FROM TAKAS WHERE (BILLID=" & dr("TRNASID") & ");COMMIT;" & _
                                        "DELETE FROM GARRETRA_AGENCY WHERE (BILLID=" & dr("TRNASID") & ") AND (VoucherNo=" & dr("VoucherNo") & ") AND (CompanyID=" & dr("COM") & ") AND (MenuType=" & dr("MENUTYPE") & ");COMMIT;"
                            Next
                        Else
                            '//other bills delete
                            Dim _rec As New DataTable
                            Try
                                ' This lookup also returns VoucherNo, CoID and MenuType, so the
                                ' GARRETRA delete below can match on the looked-up row's own
                                ' values.
                                _SQL = "SELECT TRNASID,VoucherNo,CoID,MenuType FROM BILLMASTER WHERE (VoucherNo=" & dr("VoucherNo") & ") AND (MenuType=" & dr("MENUTYPE") & ") AND (coid=" & dr("COM") & ");"
                                Using _DA As New MySqlDataAdapter(_SQL, _CONN)
                                    _DA.Fill(_rec)
                                End Using
                            Catch ex As Exception
                            Finally
                                _rec.Dispose()
                            End Try
                            For Each rec As DataRow In _rec.Rows
                                _SQL = "DELETE FROM BILLMASTER WHERE (TRNASID=" & rec("TRNASID") & ");COMMIT;" & _
                                        "DELETE FROM BTRANS WHERE (BILLTRANSID=" & rec("TRNASID") & ");COMMIT;" & _
                                        "DELETE FROM CTRANS WHERE (BILLTRANSID=" & rec("TRNASID") & ");COMMIT;" & _
                                        "DELETE FROM BILL_ADD_LESS_TRANS WHERE (BILLTRANSID=" & dr("TRNASID") & ");COMMIT;" & _
                                        "DELETE FROM BTRANSUB WHERE (BILLID=" & rec("TRNASID") & ");COMMIT;" & _
                                        "DELETE FROM BILLRG WHERE (BILLID=" & rec("TRNASID") & ");COMMIT;" & _
                                        "DELETE FROM TAKAS WHERE (BILLID=" & rec("TRNASID") & ");COMMIT;" & _
                                        "DELETE FROM GARRETRA WHERE (BILLID=" & rec("TRNASID") & ") AND (VoucherNo=" & rec("VoucherNo") & ") AND (CompanyID=" & rec("CoID") & ") AND (MenuType=" & rec("MenuType") & ");COMMIT;"
                            Next
                        End If
                    End If
                    ' Runs the batch built for this source row. The function returns success only
                    ' if every batch executed succeeded.
                    If Not _Services.ExecuteQuery(_SQL, True, _CONN) Then _failed = True
                    ' Once a batch fails, _failed stays True, so the result stays False for the
                    ' rest of the loop even if later batches succeed.
                    _b = Not _failed
                    pbar.PerformStep()
                    ' Lets the progress bar repaint between rows, since the loop runs on the UI
                    ' thread.
                    Application.DoEvents()
                Next
            Else
                ' With no candidate rows the function shows this notice and returns False, so the
                ' caller skips its success message and form reset.
                XtraMessageBox.Show("There is no data found to remove.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' Any unexpected error makes the whole removal count as failed. Batches that already
            ' ran are not undone.
            _b = False
            XtraMessageBox.Show("[RemoveEntries]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            _data.Dispose()
            ' The progress bar is reset to 0 on every exit path, whether the removal succeeded or
            ' failed.
            pbar.EditValue = 0
        End Try
        Return _b
    End Function

    Private Sub txtFromVh_Enter(sender As System.Object, e As System.EventArgs) Handles txtFromVh.Enter, txtToVh.Enter
        ' Both voucher boxes select their whole text on focus, so typing replaces the old number.
        ' The cast assumes the sender is a DevExpress TextEdit.
        CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
    End Sub
End Class
