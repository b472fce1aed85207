' Lists voucher numbers for one menu type and company as a check list, marking gaps in the
' numbering as missing vouchers. A caller sets SHOWINGTYPE and then calls ShowMeNow. ShowTabs
' fills the parent-menu combo from menumaster; picking a parent fills the child combo, and the
' chosen child item's value is kept in that combo's Tag. Loading finds the highest voucher number,
' reads vouchers 1 to that number into DTBLE_VOUCHERS, then walks every number and lets ReadData
' pick, by the filter combo, which rows go into the grid. Menu type 3002 reads recdtrn_ag and
' every other type reads billmaster, both joined to accountmaster, over one MySQL connection kept
' open from the constructor until CloseMe.
Imports System.Windows.Forms
Imports System.Windows.Forms.Control
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports RaldaDor.Services
Imports GARRETRA.Common
Public Class checklstform
    Public Enum SHOWING_TYPE
        NONE = 0
        MISSING_VHRS = 1
        MISSING_CHEQUE = 2
        ' The main window's Data > Missing Vouchers opens the list of missing vouchers so.
        RECONCILE = MISSING_VHRS
    End Enum
    ''' <summary>
    ''' Column indexes into flx_vm, filled in by InitializeGrd so the grid code uses named slots
    ''' instead of literal numbers.
    ''' </summary>
    Private Structure grdvmcols
        Public srno As Integer
        Public vhno As Integer
        Public vhdate As Integer
        Public remark As Integer
    End Structure
    Private grdvmcol As grdvmcols
    ''' <summary>
    ''' Stays NONE until the SHOWINGTYPE property is set, and ShowMeNow refuses to show the form
    ''' while it is NONE.
    ''' </summary>
    Private SHOWTYPE As SHOWING_TYPE
    Private CONN As MySqlConnection
    Private Services As Fetch
    Private COMPANY_ID As Integer
    Private USER_ID As Integer
    Private TRANS_MENU As ToolStripMenuItem
    Private INV_MENU As ToolStripMenuItem
    ''' <summary>
    ''' Shared by FillVouchers, which loads it, and ReadData, which looks up each voucher number in
    ''' it, so it must be filled for the same last number before the grid is built.
    ''' </summary>
    Private DTBLE_VOUCHERS As DataTable
    ''' <summary>
    ''' Opens the connection straight away and keeps it open for the whole life of the form; every
    ''' later query reuses CONN, and CloseMe is where it is closed.
    ''' </summary>
    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.COMPANY_ID = 0
        Me.USER_ID = 0
        Me.SHOWTYPE = SHOWING_TYPE.NONE
        DTBLE_VOUCHERS = New DataTable
        Me.Services = New Fetch(databasename)
        Me.CONN = New MySqlConnection(Me.Services.GetConnectionString)
        CONN.Open()
    End Sub
    ''' <summary>
    ''' Write-only so the show type can be set only from outside; it has to be set before ShowMeNow,
    ''' which reads it through ShowTabs.
    ''' </summary>
    Public WriteOnly Property SHOWINGTYPE() As SHOWING_TYPE
        Set(ByVal pType As SHOWING_TYPE)
            Me.SHOWTYPE = pType
        End Set
    End Property
    ''' <summary>
    ''' Stores the company, user and menu context first, because ShowTabs and the later queries read
    ''' those fields. If ShowTabs returns False the form is disposed without ever being shown.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parent As Form, ByVal coid As Integer, ByVal pUserid As Integer, _
                         ByVal pTransMenu As ToolStripMenuItem, ByVal pInvMenu As ToolStripMenuItem)
        Me.MdiParent = parent
        Me.COMPANY_ID = coid
        Me.USER_ID = pUserid
        Me.TRANS_MENU = pTransMenu
        Me.INV_MENU = pInvMenu
        Me.Text = "Check List"
        If Not ShowTabs() Then
            MessageBox.Show("Showing Type not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CloseMe()
        Else
            MyBase.Show()
            AlignCtrl()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the form is ready to show, and sets that result before the setup
    ''' calls so an exception in them can still turn it back to False.
    ''' </summary>
    Private Function ShowTabs() As Boolean
        ShowTabs = False
        Try
            Select Case Me.SHOWTYPE
                Case SHOWING_TYPE.MISSING_VHRS
                    ShowTabs = True
                    ' Both radio branches call SetMissingVhrs; only the menu item passed differs.
                    If Me.rb_mv_trans.Checked Then
                        SetMissingVhrs(Me.TRANS_MENU)
                    Else
                        SetMissingVhrs(Me.INV_MENU)
                    End If
                    InitializeGrd()
                    AlignCtrl()
                Case SHOWING_TYPE.MISSING_CHEQUE
                    InitializeGrd()
                    AlignCtrl()
                Case Else
                    ShowTabs = False
            End Select
        Catch ex As Exception
            ShowTabs = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ShowTabs]")
        End Try

    End Function
    ''' <summary>
    ''' Sets columns only for MISSING_VHRS, then always applies the Fetch service's grid appearance
    ''' to the form. Row count 1 with one fixed row leaves only the header, and each load starts
    ''' from that.
    ''' </summary>
    Private Sub InitializeGrd()
        Try
            Select Case Me.SHOWTYPE
                Case SHOWING_TYPE.MISSING_VHRS
                    With Me.grdvmcol
                        .srno = 0
                        .vhno = 1
                        .vhdate = 2
                        .remark = 3
                    End With
                    With Me.flx_vm
                        .Rows.Count = 1
                        .Rows.Fixed = 1
                        .Cols.Count = 4
                        .Cols.Fixed = 1
                        .Cols(Me.grdvmcol.srno).Caption = "SrNo"
                        .Cols(Me.grdvmcol.vhno).Caption = "Voucher"
                        .Cols(Me.grdvmcol.vhdate).Caption = "Date"
                        .Cols(Me.grdvmcol.remark).Caption = "Description"
                        .Cols(Me.grdvmcol.srno).Width = 90
                        .Cols(Me.grdvmcol.vhno).Width = 150
                        .Cols(Me.grdvmcol.vhdate).Width = 90
                        .Cols(Me.grdvmcol.remark).Width = 100
                    End With

            End Select
            With Me.Services
                Call .SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [InitializeGrd]")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the parent-menu combo: distinct non-blank ParantMenu values in upper case, ordered
    ''' by MenuType, followed by the two fixed agency entries handled in GetChildMenus.
    ''' </summary>
    Private Function SetMissingVhrs(ByVal pMenuItem As ToolStripMenuItem) As Boolean
        SetMissingVhrs = False
        Dim query As String = "select ParantMenu from menumaster group by ParantMenu order by MenuType;"
        Dim dTable As New DataTable

        Try
            dTable = Me.Services.ExecuteQuery(query, Me.CONN).Tables(0)
            With Me.cmb_mv_types
                ' Puts the filter combo on its first option so ReadData always finds a known
                ' filter text.
                .SelectedIndex = 0
            End With
            With Me.cmb_mv_pamnus
                .BeginUpdate()
                .Items.Clear()
                For Each rows As DataRow In dTable.Rows
                    If rows("ParantMenu").ToString.Trim.Length > 0 Then
                        .Items.Add(rows("ParantMenu").ToString.ToUpper)
                    End If
                Next
                .Items.Add("AGENCY PURCHASE")
                .Items.Add("AGENCY PAYMENT")
                ' Selecting the first parent fires cmb_mv_pamnus_SelectedIndexChanged, which loads
                ' the child menus and enables or disables the load button.
                .SelectedIndex = 0
                .EndUpdate()
            End With
        Catch ex As Exception
            SetMissingVhrs = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetTabVisibility]")
        Finally
            dTable.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Fills the child-menu combo for the given parent and returns whether it holds any entries;
    ''' the result drives btn_mv_load.Enabled. The two agency parents get one fixed entry each, with
    ''' 10001 and 3002 as values, and no database query is made.
    ''' </summary>
    Private Function GetChildMenus(ByVal parentmenu As String) As Boolean
        GetChildMenus = False
        Dim query As String = ""
        Dim dTable As New DataTable
        Dim iDatas As ItemData2 = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor

            Select Case parentmenu.ToUpper
                Case "AGENCY PURCHASE"
                    With Me.cmb_mv_chmnus
                        .BeginUpdate()
                        .Items.Clear()
                        iDatas = New ItemData2("AG PURCHASE", 10001)
                        .Items.Add(iDatas)
                        .EndUpdate()
                    End With
                    GetChildMenus = True
                    ' Exit Function still runs the Finally block, so the cursor is reset and the
                    ' table disposed on these early returns as well.
                    Exit Function
                Case "AGENCY PAYMENT"
                    With Me.cmb_mv_chmnus
                        .BeginUpdate()
                        .Items.Clear()
                        iDatas = New ItemData2("AG PAYMENT", 3002)
                        .Items.Add(iDatas)
                        .EndUpdate()
                    End With
                    GetChildMenus = True
                    Exit Function
                Case Else
                    query = "SELECT `menumaster`.MenuDesc,`menumaster`.MenuType FROM `menumaster` WHERE (`menumaster`.ParantMenu LIKE @parentmenu);"
            End Select
            Using sDa As New MySqlDataAdapter(query, Me.CONN)
                ' The parent name is passed as a parameter to LIKE, so any wildcard characters
                ' stored in the menu name still act as wildcards.
                sDa.SelectCommand.Parameters.AddWithValue("@parentmenu", parentmenu)
                sDa.Fill(dTable)
            End Using

            With Me.cmb_mv_chmnus
                .BeginUpdate()
                .Items.Clear()
                If dTable.Rows.Count > 0 Then

                    For Each rows As DataRow In dTable.Rows
                        iDatas = New ItemData2(rows("MenuDesc"), rows("MenuType"))
                        .Items.Add(iDatas)
                    Next
                    ' Setting SelectedIndex fires cmb_mv_chmnus_SelectedIndexChanged, which copies
                    ' the item's value into the combo's Tag for the voucher queries to read.
                    .SelectedIndex = 0
                    GetChildMenus = True
                Else
                    GetChildMenus = False

                End If
                .EndUpdate()
            End With
        Catch ex As Exception
            GetChildMenus = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetTabVisibility]")
        Finally
            dTable.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Stretches the Description column to fill the grid. It adds up the widths of the other
    ''' visible columns and gives the remainder less 20 to remark; for example a grid 800 wide with
    ''' 90, 150 and 90 leaves 800 - 330 - 20 = 450. It is called again on every resize.
    ''' </summary>
    Private Sub AlignCtrl()
        Try
            Dim cwidth As Integer = 0
            Select Case Me.SHOWTYPE
                Case SHOWING_TYPE.MISSING_VHRS
                    With Me.flx_vm
                        If .Rows.Count > 0 Then
                            For cols As Integer = 0 To .Cols.Count - 1
                                If .Cols(cols).Visible Then
                                    If Not cols = Me.grdvmcol.remark Then
                                        cwidth = cwidth + .Cols(cols).Width
                                    End If
                                End If
                            Next
                            .Cols(Me.grdvmcol.remark).Width = .Width - cwidth - 20
                        End If
                    End With

            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [AlignCtrl]")
        End Try
    End Sub
    ''' <summary>
    ''' Frees the voucher table, the Fetch service and the form. The connection is closed in Finally
    ''' so that it closes even if one of the disposals throws; such an exception is ignored.
    ''' </summary>
    Private Sub CloseMe()
        Try
            DTBLE_VOUCHERS.Dispose()
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Me.CONN.State <> ConnectionState.Closed Then Me.CONN.Close()
        End Try
    End Sub
    Private Sub checklstform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub checklstform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
        Handles Me.KeyDown
        ' Not binds to e.Control alone, so this reads as Ctrl not held and key is F9; F9 closes
        ' the form and F5 loads, both by clicking the buttons so the click handlers do the work.
        If Not e.Control And e.KeyCode = Keys.F9 Then
            Me.btn_mv_close.PerformClick()
        End If
        If Not e.Control And e.KeyCode = Keys.F5 Then
            Me.btn_mv_load.PerformClick()
        End If
    End Sub
    Private Sub checklstform_Resize(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.Resize
        AlignCtrl()
    End Sub
    ''' <summary>
    ''' Re-runs ShowTabs, which reloads the parent menus and resets the grid, whenever the radio
    ''' choice changes.
    ''' </summary>
    Private Sub rb_mv_inv_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rb_mv_inv.CheckedChanged
        ShowTabs()
    End Sub
    Private Sub cmb_mv_pamnus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_mv_pamnus.SelectedIndexChanged
        Me.btn_mv_load.Enabled = GetChildMenus(Me.cmb_mv_pamnus.Text)
    End Sub
    Private Sub btn_mv_load_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_mv_print.Enter, btn_mv_load.Enter, btn_mv_close.Enter
        CType(sender, Button).ForeColor = Color.Red
    End Sub
    Private Sub btn_mv_load_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_mv_print.Leave, btn_mv_load.Leave, btn_mv_close.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_mv_close.Click
        CloseMe()
    End Sub

    Private Sub btn_mv_load_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_mv_load.Click
        ' On success, focuses the grid on its first data row; row 0 is the header.
        If Me.GetVouchers Then
            Me.flx_vm.Select()
            Me.flx_vm.Row = 1
        Else

        End If
    End Sub
    ''' <summary>
    ''' Chains the load in order: the highest voucher number sets the range, FillVouchers caches
    ''' vouchers 1 to that number, and PopulateVhList builds the grid from the cache. Val turns an
    ''' empty or non-numeric Tag into 0, which then takes the billmaster branch in GetLastVoucher.
    ''' </summary>
    Private Function GetVouchers() As Boolean
        GetVouchers = False
        Dim lastNo As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            lastNo = Me.GetLastVoucher(CInt(Val(Me.cmb_mv_chmnus.Tag)))
            ' A last number of 0 means no voucher exists, or the max query failed, so nothing is
            ' filled.
            If lastNo > 0 Then
                Call Me.FillVouchers(lastNo)
                GetVouchers = Me.PopulateVhList(lastNo)
            Else
                MessageBox.Show("There are no Vouchers existed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            GetVouchers = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetVouchers]")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Walks every number from 1 to pLstVher and adds a row only when ReadData accepts it. Example:
    ''' last 5 with vouchers 1, 2, 4 and 5 stored gives one row under Missing Only (number 3, dated
    ''' like voucher 2) and five rows under Both, with row 3 in red.
    ''' </summary>
    Private Function PopulateVhList(ByVal pLstVher As Integer) As Boolean
        PopulateVhList = False
        Dim row As Integer = 0
        Dim dRows() As DataRow = Nothing
        Dim exist As Boolean = False

        Try
            With flx_vm
                ' Drops all earlier data rows but keeps the header; Redraw stays off while rows
                ' are added and is switched back on in Finally even after an error.
                .Rows.Count = 1
                .Redraw = False
                For rcount As Integer = 1 To pLstVher
                    If ReadData(rcount, dRows, exist) Then
                        row = .Rows.Add.Index
                        ' The serial number is the grid row index, so it counts only the rows
                        ' shown and is not the voucher number.
                        .Item(row, grdvmcol.srno) = row.ToString
                        .Item(row, grdvmcol.vhno) = rcount.ToString
                        If Not exist Then
                            .Item(row, grdvmcol.remark) = "MISSING VOUCHER"
                            ' A missing voucher has no date of its own, so it takes the date of
                            ' the number just below it; for voucher 1 that is number 0, and when
                            ' no row matches the date stays empty.
                            .Item(row, grdvmcol.vhdate) = GetPreviousVoucherDate(rcount - 1)
                            .GetCellRange(row, grdvmcol.vhno, row, grdvmcol.remark).StyleNew.ForeColor = Color.Red
                        Else
                            .Item(row, grdvmcol.vhdate) = DateTime.Parse(CStr(dRows(0)("vhdt"))).ToString("dd/MM/yyyy")
                            .Item(row, grdvmcol.remark) = dRows(0)("DESCR")
                        End If
                        .GetCellRange(row, grdvmcol.srno, row, grdvmcol.srno).StyleNew.TextAlign = TextAlignEnum.RightCenter
                    End If
                Next
                .Redraw = True
                ' Only the header row left means the filter matched nothing.
                If .Rows.Count = 1 Then
                    MessageBox.Show("There is no entries with given type [" & Me.cmb_mv_types.Text & "]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    PopulateVhList = True
                End If
            End With
        Catch ex As Exception
            PopulateVhList = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetVouchers]")
        Finally
            flx_vm.Redraw = True
        End Try
    End Function
    ''' <summary>
    ''' Runs one query per missing voucher, against the same table that FillVouchers chose for this
    ''' menu type. Returns an empty string when no row matches or the query fails.
    ''' </summary>
    Private Function GetPreviousVoucherDate(ByVal lastvoucher As Integer) As String
        GetPreviousVoucherDate = ""
        Dim query As String = ""
        Dim dtable As New DataTable
        Try
            Select Case Val(Me.cmb_mv_chmnus.Tag)
                Case 3002
                    query = "SELECT recdtrn_ag.TransDate as vhdt" & _
                                " FROM recdtrn_ag" & _
                                " INNER JOIN `accountmaster` ON (recdtrn_ag.AcTransID = `accountmaster`.TrnasID)" & _
                                " WHERE (recdtrn_ag.mnuType = " & Val(Me.cmb_mv_chmnus.Tag).ToString & ")" & _
                                " AND (recdtrn_ag.CompanyID = " & COMPANY_ID.ToString & ")" & _
                                " AND (recdtrn_ag.VoucherNo=" & lastvoucher.ToString & ");"
                Case Else
                    query = "SELECT billmaster.BillDate as vhdt" & _
                            " FROM billmaster" & _
                            " INNER JOIN `accountmaster` ON (billmaster.AcTrnasID = `accountmaster`.TrnasID)" & _
                            " WHERE (billmaster.MenuType = " & Val(Me.cmb_mv_chmnus.Tag).ToString & ")" & _
                            " AND (billmaster.CoID = " & COMPANY_ID.ToString & ")" & _
                            " AND (billmaster.VoucherNo=" & lastvoucher.ToString & ");"
            End Select

            dtable = Me.Services.ExecuteQuery(query, Me.CONN).Tables(0)
            If dtable.Rows.Count > 0 Then
                ' Reformats the stored date to day/month/year so it matches the dates
                ' PopulateVhList writes for existing vouchers.
                GetPreviousVoucherDate = DateTime.Parse(CStr(dtable.Rows(0)("vhdt"))).ToString("dd/MM/yyyy")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetPreviousVoucherDate]")
        Finally
            If Not IsNothing(dtable) Then dtable.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Looks up pValue in DTBLE_VOUCHERS, returns the matching rows through pdRow, and returns
    ''' whether the number belongs in the grid under the current filter. pExisted tells the caller
    ''' whether a row exists, so it knows to read pdRow(0). A filter text or show type not listed
    ''' here returns False, so no row is added.
    ''' </summary>
    Private Function ReadData(ByVal pValue As Integer, ByRef pdRow() As DataRow, ByRef pExisted As Boolean) As Boolean
        ReadData = False
        Dim dRows() As DataRow = Nothing
        Try

            Select Case Me.SHOWTYPE
                Case SHOWING_TYPE.MISSING_VHRS
                    With Me.cmb_mv_types
                        Select Case .Text.ToUpper
                            Case "Missing Only".ToUpper
                                dRows = DTBLE_VOUCHERS.Select("VH_NO='" & pValue.ToString & "'")
                                pdRow = dRows
                                ' Missing Only accepts a number only when no cached row has it;
                                ' the returned rows are then empty, and pExisted False tells the
                                ' caller not to read them.
                                ReadData = dRows.Length = 0
                                pExisted = False
                            Case "Occupied".ToUpper
                                dRows = DTBLE_VOUCHERS.Select("VH_NO='" & pValue.ToString & "'")
                                pdRow = dRows
                                ReadData = dRows.Length > 0
                                pExisted = True
                            Case "Both".ToUpper
                                dRows = DTBLE_VOUCHERS.Select("VH_NO='" & pValue.ToString & "'")
                                pdRow = dRows
                                ' Both accepts every number and reports presence separately, so
                                ' the caller colours missing numbers and reads data for the
                                ' others.
                                pExisted = dRows.Length > 0
                                ReadData = True
                        End Select
                    End With
            End Select
        Catch ex As Exception
            ReadData = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ReadData]")
        Finally
            dRows = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Loads every voucher numbered 1 to pLstVher for the selected menu type and company into
    ''' DTBLE_VOUCHERS, ordered by number. DESCR is the account name followed by its code in
    ''' brackets.
    ''' </summary>
    Private Sub FillVouchers(ByVal pLstVher As Integer)
        Dim query As String = ""
        Try

            Select Case Val(Me.cmb_mv_chmnus.Tag)
                Case 3002
                    query = "SELECT recdtrn_ag.VoucherNo AS VH_NO,recdtrn_ag.TransDate as vhdt, concat(`accountmaster`.AcName, ' [',`accountmaster`.accode,']') as DESCR" & _
                    " FROM recdtrn_ag" & _
                    " INNER JOIN `accountmaster` ON (recdtrn_ag.AcTransID = `accountmaster`.TrnasID)" & _
                    " WHERE (recdtrn_ag.mnuType = " & Val(Me.cmb_mv_chmnus.Tag).ToString & ")" & _
                    " AND (recdtrn_ag.CompanyID = " & COMPANY_ID.ToString & ")" & _
                    " AND (recdtrn_ag.VoucherNo BETWEEN 1 AND " & pLstVher.ToString & ") order by recdtrn_ag.VoucherNo;"
                Case Else
                    query = "SELECT billmaster.VoucherNo AS VH_NO,billmaster.BillDate as vhdt,concat(`accountmaster`.AcName, ' [',`accountmaster`.accode,']') as DESCR" & _
                                " FROM billmaster" & _
                                " INNER JOIN `accountmaster` ON (billmaster.AcTrnasID = `accountmaster`.TrnasID)" & _
                                " WHERE (billmaster.MenuType = " & Val(Me.cmb_mv_chmnus.Tag).ToString & ")" & _
                                " AND (billmaster.CoID = " & COMPANY_ID.ToString & ")" & _
                                " AND (billmaster.VoucherNo BETWEEN 1 AND " & pLstVher.ToString & ") order by billmaster.VoucherNo;"
            End Select
            ' Reset clears both rows and columns, so the columns come fresh from this query. If
            ' Fill then fails, the table stays empty and ReadData sees every number as missing.
            DTBLE_VOUCHERS.Reset()
            Using sDa As New MySqlDataAdapter(query, Me.CONN)
                sDa.Fill(DTBLE_VOUCHERS)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [FillVouchers]")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the highest voucher number for the menu type and company. MAX over no rows gives one
    ''' row holding DBNull, which is kept as 0, as is any query failure.
    ''' </summary>
    Private Function GetLastVoucher(ByVal pMenuType As Integer) As Integer
        GetLastVoucher = 0
        Dim query As String = ""
        Dim dtble As New DataTable
        Try
            Select Case pMenuType
                Case 3002
                    query = "SELECT max(`recdtrn_ag`.VoucherNo) as VH_NO" & _
                    " FROM recdtrn_ag" & _
                    " WHERE (`recdtrn_ag`.mnuType = " & pMenuType.ToString & ")" & _
                    " AND (`recdtrn_ag`.CompanyID =" & COMPANY_ID.ToString & ");"
                Case Else
                    query = "SELECT max(`billmaster`.VoucherNo) as VH_NO" & _
                                " FROM billmaster" & _
                                " WHERE (`billmaster`.MenuType = " & pMenuType.ToString & ")" & _
                                " AND (`billmaster`.CoID =" & COMPANY_ID.ToString & ");"
            End Select
            Using sDa As New MySqlDataAdapter(query, Me.CONN)
                sDa.Fill(dtble)
            End Using
            If dtble.Rows.Count > 0 Then
                If Not IsDBNull(dtble.Rows(0)("VH_NO")) Then
                    GetLastVoucher = CInt(Val(dtble.Rows(0)("VH_NO")))
                End If
            End If
        Catch ex As Exception
            GetLastVoucher = 0
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetVouchers]")
        End Try
    End Function
    ''' <summary>
    ''' Keeps the selected item's b value in Tag, where GetVouchers, FillVouchers and
    ''' GetPreviousVoucherDate read it through Val to pick the table and menu type.
    ''' </summary>
    Private Sub cmb_mv_chmnus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_mv_chmnus.SelectedIndexChanged
        Dim iDatas As ItemData2 = CType(Me.cmb_mv_chmnus.Items(Me.cmb_mv_chmnus.SelectedIndex), ItemData2)
        Me.cmb_mv_chmnus.Tag = iDatas.b
    End Sub

    Private Sub btn_mv_print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_mv_print.Click
        ' Prints through the grid's own PrintGrid, with the page setup dialog shown first and
        ' Missing Vouchers as the title.
        If Me.flx_vm.Rows.Count > 0 Then
            Me.flx_vm.PrintGrid("DOC", PrintGridFlags.ShowPageSetupDialog, "Missing Vouchers", "")
        End If
    End Sub

    Private Sub rb_mv_trans_CheckedChanged(sender As Object, e As EventArgs) Handles rb_mv_trans.CheckedChanged

    End Sub
End Class
