' Builds and opens the taka-wise purchase return form, joins its control events, and holds the
' calculation, saving and taka routines the rest of the class calls. The constructor opens the
' MySQL connection kept in conn for the form's life. ShowMeNow or EditMeNow then set the menu and
' taka mode before StartForm builds the grids. An entry edit runs EvaluatateFormulaAndTotals and
' then CalculateNETAmount, whose NET_AMOUNT, ACTUAL_NET_AMOUNT and mdDifference are what
' UpdateBillMaster and the posting functions write. Picked takas gather in TAKA_TABLE under the
' line's TAKA number until SaveTakas writes them as GOUT rows, and FormClosing lets go the
' reservations held in Me.Tag and closes conn.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

' The half of the taka-wise purchase return that none of its pieces declares: how it is made and
' opened (as MDI_frm_Main calls it), the event joins of its controls, and the helpers its pieces
' call, written after its siblings (greypfrm, the grey purchase whose takas it sends back, and
' salereturnfrm). A returned taka is a takas row of trtype GOUT whose contakarow is the takarow
' of the purchased (GPUR) taka and whose ubillid is that purchase bill.
Partial Public Class pReturnTaka

    ''' <summary>
    ''' Rounded net minus unrounded net, set by CalculateNETAmount and posted with the round-off
    ''' flag; 0 when the entry pad does not round. E.g. a net of 1030.50 becomes 1031 with a
    ''' difference of 0.50, and 1030.40 becomes 1030 with -0.40.
    ''' </summary>
    Private mdDifference As Double

    ''' <summary>
    ''' Handlers are joined right after InitializeComponent because they attach to the designer's
    ''' controls; the remaining fields get their starting values before the connection opens, and
    ''' the form becomes a child of ParentFrm last.
    ''' </summary>
    Public Sub New(ByVal ParentFrm As Form, ByVal DataBaseName As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer)
        InitializeComponent()
        JoinHandlers()
        NET_AMOUNT = 0 : ACTUAL_NET_AMOUNT = 0
        COMPANY_DESIMALS_FORMAT = "0"
        ALLOW_DESPATCH_DETAILS = True
        BILL_MOVE_SELECTED_ACTION = ""
        AC_POSTING = "YES"
        TAKA_TABLE = New DataTable
        TAKA_SMALLA_TABLE = New DataTable
        AddLessDSet = New DataSet
        SchemaDataTable = New DataTable
        dsBills = New DataSet
        aListBill = New ArrayList
        EvaluatEv = New ExpressionEv.ComputeExpressions
        ColCheckEx = New ColumnCheckEx.CheckColumn
        _ComnFunc = New GARRETRA.Common.comfunc
        validator = New GARRETRA.Validators.verify
        Services = New RaldaDor.Services.Fetch(DataBaseName)
        ' The connection is opened once here and shared by every query of the form;
        ' pReturnTaka_FormClosing is where it is closed.
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        _DatabaseName = DataBaseName
        ' AcYear is split on '-': the first piece gives the from-year and the last the to-year,
        ' through Val, so a non-numeric piece gives 0; without a dash both years come from the
        ' whole string.
        Dim bits() As String = AcYear.Split("-"c)
        _AcYear = AcYear
        _AcFromDateYear = CInt(Val(bits(0)))
        _AcToDateYear = CInt(Val(bits(bits.Length - 1)))
        _CompanyID = CompanyID
        _UserID = UserID
        _EPTemplateID = EPTID
        ' The serial of drive C goes with every voucher-number and edit reservation call,
        ' alongside the reservation id held in Me.Tag.
        _DSerial = sysmanage.DriveInformation.GetDriveSerialNumber("C")
        _ScreenWidth = My.Computer.Screen.Bounds.Width
        _bckColor = Color.Wheat
        ShowMessageIfReservered = True
        SHOW_ITEM_LISTER = True
        GeneratedBill = "" : CopiedString = "" : _mnuName = "" : _mnuAccountName = ""
        ' A Tag of 0 on these boxes means nothing chosen yet; StartForm later sets txt_REFAC.Tag
        ' to the reference account.
        txt_sbill.Tag = 0 : txt_REFAC.Tag = 0 : txt_delivery.Tag = 0
        MdiParent = ParentFrm
    End Sub

    ''' <summary>
    ''' Opens a new return of the menu. TakaWise (the menu's taka_wise) makes the lines take their
    ''' takas: from the pending takas of the purchase vouchers kept under RefAccountID, or typed
    ''' in by hand when the menu names no such account.
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String,
                         ByVal TakaWise As Integer, ByVal RefAccountID As Integer, ByVal ParentMenu As Integer)
        _mnuName = MenuName : _mnuMasterAcID = MenuAcID : _mnuType = MenuType : _mnuAccountName = MenuAcName
        _parantMenu = ParentMenu
        ' The taka mode is set before StartForm because StartForm reads REFERENCE_ACCOUNT_ID to
        ' fill txt_REFAC; when StartForm fails it has already closed the form, so nothing after it
        ' runs.
        SetTakaMode(TakaWise, RefAccountID)
        EditMode = False
        If Not StartForm() Then Exit Sub
        ' A fresh voucher number is reserved and the menu's saved bills are listed before the form
        ' shows, so Previous is enabled only when the menu already has bills.
        AutoGenerations()
        RefreshExistedBills()
        Me.Show()
        txt_Account.Focus()
    End Sub

    ''' <summary>Opens voucher VoucherNo of menu MenuType for editing (as the GST e-invoice list does).</summary>
    Public Sub EditMeNow(ByVal MenuType As Integer, ByVal VoucherNo As Integer)
        _mnuType = MenuType
        Dim menu As New DataTable
        ' Menu name, master account and taka settings come from the first menumaster row of the
        ' type; ifnull turns a missing reference account or taka flag into 0. With no such row
        ' those fields keep their earlier values.
        Using da As New MySqlDataAdapter("select menudesc,actrnasid,ifnull(ref_account,0) as ref_account,ifnull(taka_wise,'0') as taka_wise from menumaster where (menutype=@mt) limit 1;", conn)
            da.SelectCommand.Parameters.AddWithValue("@mt", MenuType)
            da.Fill(menu)
        End Using
        If menu.Rows.Count > 0 Then
            _mnuName = menu.Rows(0)("menudesc").ToString
            _mnuMasterAcID = CInt(Val("" & menu.Rows(0)("actrnasid")))
            SetTakaMode(CInt(Val("" & menu.Rows(0)("taka_wise"))), CInt(Val("" & menu.Rows(0)("ref_account"))))
        End If
        ' EditMode is set before StartForm so the form is built for editing; the voucher number
        ' then goes into txt_VucherNo for PrepareToLoadExistedBill to load.
        EditMode = True
        If Not StartForm() Then Exit Sub
        txt_VucherNo.Text = VoucherNo.ToString
        ' LOADING is raised only while the bill loads; the form is shown when loading succeeded
        ' and closed otherwise, which also runs FormClosing and its releases.
        LOADING = True
        Dim loaded As Boolean = PrepareToLoadExistedBill()
        LOADING = False
        If loaded Then Me.Show() Else Me.Close()
    End Sub

    Private Sub SetTakaMode(ByVal pTakaWise As Integer, ByVal pRefAccountID As Integer)
        ' Any non-zero taka flag turns taka entry on; hand-typed takas are used when it is on and
        ' no positive reference account is given. E.g. (1, 0) gives hand entry, (1, 45) takas from
        ' purchases kept under account 45, and (0, 45) turns both off.
        TAKAWISE_ENTRY = (pTakaWise <> 0)
        REFERENCE_ACCOUNT_ID = pRefAccountID
        NON_PURCHASE_ENTRY = TAKAWISE_ENTRY AndAlso pRefAccountID <= 0
    End Sub

    ''' <summary>Sets up the grids from the menu's entry pad and loads the lists; closes the form when that fails.</summary>
    Private Function StartForm() As Boolean
        ' The number format follows the company's decimal places, e.g. 2 gives "0.00"; amounts and
        ' totals across the form are formatted with it.
        COMPANY_DESIMALS_FORMAT = "0." & New String("0"c, Services.GetCoDesimalsUsed(_CompanyID, conn))
        ' The calendar is held to the company's period; its start is asked for with the menu type,
        ' its end with menu type 0.
        MCalendar.MinDate = validator.GetCompanyPediodStart(_CompanyID, conn, _mnuType, "")
        MCalendar.MaxDate = validator.GetCompanyPediodEnd(_CompanyID, conn, 0, "")
        txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
        ' AndAlso stops at the first setup that fails, so a failed grid setup skips the entry pad
        ' and misc grids; the form is closed and False returned so the caller stops as well.
        If Not (InitilizeGrd() AndAlso SetEntryPad(_EPTemplateID) AndAlso SetMiscGrids()) Then
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Return False
        End If
        ' Lists load only once the grids exist; then the menu account and the reference account
        ' are shown, the account name being looked up only for a positive id.
        RefreshAllData(EumRefresh.All)
        txt_MainAc.Text = _mnuAccountName : txt_MainAc.Tag = _mnuMasterAcID
        txt_REFAC.Tag = REFERENCE_ACCOUNT_ID
        If REFERENCE_ACCOUNT_ID > 0 Then txt_REFAC.Text = Services.GetAccountName(REFERENCE_ACCOUNT_ID, conn, True)
        ' The pop-up panels (purchase vouchers, typed takas, item list, progress) and the calendar
        ' start hidden.
        pnl_odr_lst.Visible = False : pnl_dout_taka.Visible = False
        pnl_ItemList.Visible = False : pnl_MainProcess.Visible = False : MCalendar.Visible = False
        Return True
    End Function

    Private Function DocumentName() As String
        ' Menu types 801 to 899 are debit notes, every other type a purchase return: 850 gives
        ' "Debit Note", 900 gives "Purchase Return".
        Return If(_mnuType >= 801 AndAlso _mnuType <= 899, "Debit Note", "Purchase Return")
    End Function

    Private Sub AutoGenerations()
        ' The service answers in one string split on ';': voucher number, bill number, and the
        ' reservation id kept in Me.Tag for FormClosing and MoveToBill to release. Fewer than
        ' three pieces leaves voucher, bill and title as they were and shows a message.
        Dim gen() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSerial, _mnuType, _CompanyID, conn, _parantMenu).Split(";"c)
        If gen.Length > 2 Then
            txt_VucherNo.Text = gen(0)
            GeneratedBill = gen(1)
            txt_Bill.Text = GeneratedBill
            Me.Tag = CInt(Val(gen(2)))
            Me.Text = "New " & DocumentName() & " of " & _mnuName & " [ Voucher " & gen(0) & " ]"
        Else
            Exceptions("Could not generate Voucher Number at this time." & vbCrLf & "Restart the software and try again.", "AutoGenerations")
        End If
    End Sub

    ''' <summary>The transport (flx_Misc) and default (flx_Misc_Defalt) grids as label/value pairs.</summary>
    Private Function SetMiscGrids() As Boolean
        Try
            ' The eight transport labels go two rows by four label/value pairs: label i sits at
            ' row i \ 4, column (i Mod 4) * 2, its value one column right. E.g. Freight (i = 5) is
            ' at (1, 2) with its value at (1, 3), where UpdateBillMaster reads pFreight.
            Dim trans() As String = {"LR No.", "LR Date", "Case No.", "Transporter", "Weight", "Freight", "Cases", "Destination"}
            With flx_Misc
                .Rows.Count = 2 : .Rows.Fixed = 0 : .Cols.Count = 8 : .Cols.Fixed = 0
                For i As Integer = 0 To trans.Length - 1
                    .Item(i \ 4, (i Mod 4) * 2) = trans(i)
                    .Item(i \ 4, (i Mod 4) * 2 + 1) = ""
                Next
                ' Label columns 0, 2, 4 and 6 get the read-only shade, the colour
                ' FindNextEditableCol passes over.
                For c As Integer = 0 To 6 Step 2
                    .Cols(c).StyleNew.BackColor = _bckColor
                Next
                ' The LR date value cell (0, 3) starts as the bill date, so txtmsk_Date must
                ' already hold a parsable date here.
                .Item(0, 3) = Date.Parse(txtmsk_Date.Text)
            End With
            ' Row order matters: other routines read broker at row 0, haste 1, dhara 2, pay days 3
            ' and remarks 5. Dhara and pay days start at 0, the rest empty.
            Dim defs() As String = {"Broker", "Haste", "Dhara", "Pay Days", "Delivery to", "Remarks"}
            With flx_Misc_Defalt
                .Rows.Count = defs.Length : .Rows.Fixed = 0 : .Cols.Count = 2 : .Cols.Fixed = 0
                .Cols(0).StyleNew.BackColor = _bckColor
                For r As Integer = 0 To defs.Length - 1
                    .Item(r, 0) = defs(r)
                    .Item(r, 1) = If(r = 2 OrElse r = 3, CObj(0), "")
                Next
            End With
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "SetMiscGrids")
        End Try
        Return False
    End Function

#Region "Joins"
    ''' <summary>
    ''' Handlers are added in code rather than by Handles, so this must run once, as the constructor
    ''' does; a second call would make each handler fire twice.
    ''' </summary>
    Private Sub JoinHandlers()
        AddHandler Me.KeyDown, AddressOf pReturnTaka_KeyDown
        AddHandler Me.FormClosing, AddressOf pReturnTaka_FormClosing
        AddHandler btn_Save.Click, AddressOf btn_Save_Click
        AddHandler btn_Close.Click, AddressOf btn_Close_Click
        AddHandler btn_Refresh.Click, AddressOf btn_Refresh_Click
        AddHandler btn_Print.Click, AddressOf btn_Print_Click
        AddHandler btn_Previous.Click, AddressOf btn_Previous_Click
        AddHandler btn_Next.Click, AddressOf btn_Next_Click
        ' All six buttons share one Enter and one Leave handler.
        For Each b As Button In New Button() {btn_Save, btn_Close, btn_Refresh, btn_Print, btn_Previous, btn_Next}
            AddHandler b.Enter, AddressOf btn_Close_Enter
            AddHandler b.Leave, AddressOf btn_Close_Leave
        Next
        AddHandler txt_Account.Enter, AddressOf txt_Account_Enter
        ' Both account boxes share the Enter handler while keeping their own TextChanged and
        ' Validating handlers.
        AddHandler txt_MainAc.Enter, AddressOf txt_Account_Enter
        AddHandler txt_Account.TextChanged, AddressOf txt_Account_TextChanged
        AddHandler txt_MainAc.TextChanged, AddressOf txt_MainAc_TextChanged
        AddHandler txt_Account.Validating, AddressOf txt_Account_Validating
        AddHandler txt_MainAc.Validating, AddressOf txt_MainAc_Validating
        AddHandler txt_Bill.Validating, AddressOf txt_Bill_Validating
        AddHandler txt_Bill.KeyDown, AddressOf txt_Bill_KeyDown
        AddHandler txt_VucherNo.KeyDown, AddressOf txt_VucherNo_KeyDown
        AddHandler txt_VucherNo.Validating, AddressOf txt_VucherNo_Validating
        AddHandler txtmsk_Date.KeyDown, AddressOf txtmsk_Date_KeyDown
        AddHandler txtmsk_Date.Validating, AddressOf txtmsk_Date_Validating
        AddHandler txt_sbill.TextChanged, AddressOf txt_sbill_TextChanged
        AddHandler txt_REFAC.TextChanged, AddressOf txt_PutchVhrs_TextChanged
        AddHandler txt_REFAC.KeyPress, AddressOf txt_REFAC_KeyPress
        AddHandler MCalendar.LostFocus, AddressOf MCalendar_LostFocus
        AddHandler MCalendar.DateChanged, AddressOf MCalendar_DateChanged
        AddHandler MCalendar.DateSelected, AddressOf MCalendar_DateSelected
        AddHandler MCalendar.KeyPress, AddressOf MCalendar_KeyPress
        AddHandler flx_Entry.KeyDown, AddressOf flx_Entry_KeyDown
        AddHandler flx_Entry.Enter, AddressOf flx_Entry_Enter
        AddHandler flx_Entry.StartEdit, AddressOf flx_Entry_StartEdit
        AddHandler flx_Entry.LeaveEdit, AddressOf flx_Entry_LeaveEdit
        AddHandler flx_Entry.MouseDown, AddressOf flx_Entry_MouseDown
        AddHandler flx_Entry.BeforeEdit, AddressOf flx_Entry_BeforeEdit
        AddHandler flx_Entry.AfterEdit, AddressOf flx_Entry_AfterEdit
        AddHandler flx_AddLess.BeforeEdit, AddressOf flx_AddLess_BeforeEdit
        AddHandler flx_AddLess.AfterEdit, AddressOf flx_AddLess_AfterEdit
        AddHandler flx_AddLess.Enter, AddressOf flx_AddLess_Enter
        AddHandler flx_AddLess.KeyDown, AddressOf flx_AddLess_KeyDown
        AddHandler flx_AddLess.MouseDown, AddressOf flx_AddLess_MouseDown
        AddHandler flx_Misc.BeforeEdit, AddressOf flx_Misc_BeforeEdit
        AddHandler flx_Misc.AfterEdit, AddressOf flx_Misc_AfterEdit
        AddHandler flx_Misc.KeyDown, AddressOf flx_Misc_KeyDown
        AddHandler flx_ItemList.Leave, AddressOf flx_ItemList_Leave
        AddHandler flx_ItemList.DoubleClick, AddressOf flx_ItemList_DoubleClick
        AddHandler txt_GrdEditor.TextChanged, AddressOf txt_GrdEditor_TextChanged
        AddHandler txt_GrdEditor.Leave, AddressOf txt_GrdEditor_Leave
        AddHandler txt_GrdEditor.KeyDown, AddressOf txt_GrdEditor_KeyDown
        AddHandler txt_GrdEditor.Enter, AddressOf txt_GrdEditor_Enter
        AddHandler txt_GrdEditor.Validating, AddressOf txt_GrdEditor_Validating
        AddHandler InsertRowAtLastToolStripMenuItem.Click, AddressOf InsertRowAtLastToolStripMenuItem_Click
        AddHandler InsertRowAthereToolStripMenuItem.Click, AddressOf InsertRowAthereToolStripMenuItem_Click
        AddHandler RemoveCurrentRowToolStripMenuItem.Click, AddressOf RemoveCurrentRowToolStripMenuItem_Click
        AddHandler RefreshItemQualityListToolStripMenuItem.Click, Sub() RefreshAllData(EumRefresh.ItemList)
        ' These context-menu items act on the add/less grid through lambdas over the shared row
        ' helpers.
        AddHandler mitm_InsertLast.Click, Sub() InsertNewRowAtLast(flx_AddLess)
        AddHandler mitm_Inserthere.Click, Sub() InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
        AddHandler mitm_Removerow.Click, Sub() RemoveSelectedRows(flx_AddLess)
        AddHandler RecalculateWithDefaultvaluesToolStripMenuItem.Click, AddressOf RecalculateWithDefaultvaluesToolStripMenuItem_Click
        AddHandler RefreshALDescriptionListToolStripMenuItem.Click, AddressOf RefreshALDescriptionListToolStripMenuItem_Click
        ' The taka panels: the purchase vouchers and their takas, and the hand-typed takas.
        AddHandler flx_taka_Entry.BeforeEdit, AddressOf flx_taka_Entry_BeforeEdit
        AddHandler flx_taka_Entry.AfterEdit, AddressOf flx_taka_Entry_AfterEdit
        AddHandler flx_p_vhers.BeforeEdit, AddressOf flx_p_vhers_BeforeEdit
        AddHandler flx_p_vhers.AfterEdit, AddressOf flx_p_vhers_AfterEdit
        AddHandler txt_search_vh.Enter, AddressOf txt_search_vh_Enter
        AddHandler txt_search_vh.KeyDown, AddressOf txt_search_vh_KeyDown
        AddHandler txt_search_vh.TextChanged, AddressOf txt_search_vh_TextChanged
        AddHandler btn_o_ok.Click, AddressOf btn_o_ok_Click
        AddHandler btn_o_close.Click, AddressOf btn_o_close_Click
        ' The vouchers panel and pnl_title share the same mouse down, move and up handlers.
        For Each p As Control In New Control() {pnl_odr_lst, pnl_title}
            AddHandler p.MouseDown, AddressOf pnl_odr_lst_MouseDown
            AddHandler p.MouseMove, AddressOf pnl_odr_lst_MouseMove
            AddHandler p.MouseUp, AddressOf pnl_odr_lst_MouseUp
        Next
        AddHandler Button1.Click, AddressOf Button1_Click
        AddHandler Button2.Click, AddressOf Button2_Click
        AddHandler flx_dout_takas.AfterEdit, AddressOf flx_dout_takas_AfterEdit
        AddHandler flx_dout_takas.KeyDown, AddressOf flx_dout_takas_KeyDown
    End Sub

    ''' <summary>F9 closes, F5 refreshes, Ctrl+S saves, Ctrl+P prints, Ctrl+PgUp/PgDn move to the next/previous voucher.</summary>
    Private Sub pReturnTaka_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Ctrl+PgUp goes to the higher voucher number (Next) and Ctrl+PgDn to the lower
        ' (Previous); the save and print keys act only while their buttons are enabled.
        If e.KeyCode = Keys.F9 Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            btn_Refresh.PerformClick()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S AndAlso btn_Save.Enabled Then
            ' SuppressKeyPress keeps the S from reaching the focused box.
            e.SuppressKeyPress = True : btn_Save.PerformClick()
        ElseIf e.Control AndAlso e.KeyCode = Keys.P AndAlso btn_Print.Enabled Then
            btn_Print.PerformClick()
        ElseIf e.Control AndAlso e.KeyCode = Keys.PageUp Then
            btn_Next.PerformClick()
        ElseIf e.Control AndAlso e.KeyCode = Keys.PageDown Then
            btn_Previous.PerformClick()
        End If
    End Sub

    ''' <summary>The voucher number kept for this form and the bill held for editing are let go.</summary>
    Private Sub pReturnTaka_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' Both reservations are keyed by the id in Me.Tag and the drive serial and are released
        ' only while the connection is still open, which is then closed. An error is shown but
        ' does not cancel closing.
        Try
            If conn.State = ConnectionState.Open Then
                Services.ReleaseVoucherReservation(CInt(Val("" & Me.Tag)), _DSerial, conn)
                Services.ReleaseEditModeReserveations(CInt(Val("" & Me.Tag)), _DSerial, _mnuType, conn)
                conn.Close()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FormClosing")
        End Try
    End Sub

    Private Sub btn_Print_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Printing needs a saved bill: txt_Bill.Tag holds its id, 0 for a new return.
        If Val(txt_Bill.Tag) > 0 Then PrintCall(CInt(txt_Bill.Tag), False)
    End Sub

    Private Sub btn_Next_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' '>' with ascending order gives the nearest higher voucher number, '<' with descending
        ' the nearest lower: with vouchers 12, 14 and 17 and 15 shown, Next loads 17 and Previous
        ' 14.
        MoveToBill(">", "ASC")
    End Sub

    Private Sub btn_Previous_Click(ByVal sender As Object, ByVal e As EventArgs)
        MoveToBill("<", "DESC")
    End Sub

    ''' <summary>Loads the voucher of this menu that comes after (cmp "&gt;") or before (cmp "&lt;") the one shown.</summary>
    Private Sub MoveToBill(ByVal cmp As String, ByVal order As String)
        Try
            Dim billID As Object
            ' cmp and order come only from the two button handlers and are joined into the SQL;
            ' the values go as parameters.
            Using cmd As New MySqlCommand("select trnasid from billmaster where coid=@co and menutype=@mt and voucherno" & cmp & "@vno order by voucherno " & order & " limit 1;", conn)
                cmd.Parameters.AddWithValue("@co", _CompanyID)
                cmd.Parameters.AddWithValue("@mt", _mnuType)
                ' Val of an empty voucher box is 0, so Next then loads the menu's first voucher
                ' and Previous finds none.
                cmd.Parameters.AddWithValue("@vno", Val(txt_VucherNo.Text))
                billID = cmd.ExecuteScalar()
            End Using
            ' With no voucher that way the form stays as it is.
            If billID Is Nothing OrElse IsDBNull(billID) Then Exit Sub
            ' The edit reservation held for the bill on screen is let go before another bill is
            ' loaded.
            Services.ReleaseEditModeReserveations(CInt(Val("" & Me.Tag)), _DSerial, _mnuType, conn)
            txt_Bill.Tag = CInt(billID)
            EditMode = True
            ' Save turns into Update and Print is enabled only when the bill loaded.
            If PrepareToLoadBill() Then
                btn_Save.Text = "&Update [Ctrl+S]"
                btn_Print.Enabled = True
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "MoveToBill")
        End Try
    End Sub

    ''' <summary>The bill date must fall in the company's accounting period.</summary>
    Private Sub txtmsk_Date_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' The last argument is True when e is given. Only the error icon is set and e is not
        ' cancelled, so focus can still leave a date that failed.
        If validator.ValidateTrasactionDate(txtmsk_Date.Text, _CompanyID, conn, _mnuType, False, False, e IsNot Nothing) Then
            ErrProvdr.SetError(txtmsk_Date, "")
        Else
            ErrProvdr.SetError(txtmsk_Date, "Invalid date.")
        End If
    End Sub

    Private Sub flx_ItemList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        SelectItem()
    End Sub
#End Region

#Region "Common"
    ''' <summary>
    ''' Shows the message with the name of the routine that caught it; callers carry on after it
    ''' returns, the functions among them returning False.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' DoEvents lets the panel and its text repaint before the caller's work goes on.
    ''' </summary>
    Private Sub ShowProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")
        lbl_ProText.Text = ProText
        pnl_MainProcess.Visible = Shows
        If Shows Then pnl_MainProcess.BringToFront() Else pnl_MainProcess.SendToBack()
        Application.DoEvents()
    End Sub

    Private Sub SetFlexGridAppearance(ByVal ctrlContainer As Control, ByVal backColor As Color, ByVal rowHeight As Integer, ByVal align As TextAlignEnum, ByVal corporate As Boolean)
        Services.SetFlexGridAppearance(ctrlContainer, backColor, rowHeight, align, corporate)
    End Sub

    ''' <summary>
    ''' True when the entry grid has a column of that name, matched the way FindColumn matches.
    ''' </summary>
    Private Function SearchColumns(ByVal fldName As String) As Boolean
        Return FindColumn(fldName) >= 0
    End Function

    ''' <summary>Index of the entry grid column named sColName (any case), -1 when there is none.</summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        ' Both names are trimmed and compared ignoring case; a column with no name counts as an
        ' empty name.
        For i As Integer = 0 To flx_Entry.Cols.Count - 1
            If String.Equals(("" & flx_Entry.Cols(i).Name).Trim, sColName.Trim, StringComparison.OrdinalIgnoreCase) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Column type from the entry pad's data type (int, double, tinyint, else text).</summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd.Cols(mCol)
            ' Only the first three letters of the upper-cased type decide: int(11) is Integer,
            ' double is Double with pDecimals places (3 gives "0.000", a negative count none),
            ' tinyint a check box; others such as varchar or bigint become text.
            Select Case Strings.Left(("" & mDType).ToUpper, 3)
                Case "INT" : .DataType = GetType(Integer) : .Format = "0"
                Case "DOU" : .DataType = GetType(Double) : .Format = "0." & New String("0"c, Math.Max(pDecimals, 0))
                Case "TIN" : .DataType = GetType(Boolean)
                Case Else : .DataType = GetType(String)
            End Select
            ' Text is left-aligned, numbers and check boxes right-aligned.
            .StyleNew.TextAlign = If(.DataType Is GetType(String), TextAlignEnum.LeftCenter, TextAlignEnum.RightCenter)
        End With
    End Sub

    Private Sub SetGrdSrNos(ByVal flx As C1FlexGrid)
        ' Numbers rows from 1 as two digits and a dot: row 3 gets "03.", row 100 "100.".
        For r As Integer = 1 To flx.Rows.Count - 1
            flx.Item(r, 0) = r.ToString("00") & "."
        Next
    End Sub

    ''' <summary>
    ''' Next visible column after currentCol that is not shaded read-only; -2 past the last
    ''' column of the last row, -1 past the last column of another row.
    ''' </summary>
    Private Function FindNextEditableCol(ByVal flxGrd As C1FlexGrid, ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        ' A column counts when visible, wider than 0 and the cell's displayed back colour is not
        ' the shade. With rows 1 to 4 and nothing editable after the current column, row 4 gives
        ' -2 (the caller adds a line) and row 2 gives -1 (it moves down).
        For c As Integer = currentCol + 1 To flxGrd.Cols.Count - 1
            If flxGrd.Cols(c).Visible AndAlso flxGrd.Cols(c).Width > 0 AndAlso
               flxGrd.GetCellRange(currentRow, c).StyleDisplay.BackColor <> _bckColor Then Return c
        Next
        Return If(currentRow = flxGrd.Rows.Count - 1, -2, -1)
    End Function

    ''' <summary>
    ''' An entry line may follow the last one; an add/less line only when every line has its
    ''' rate and on-amount.
    ''' </summary>
    Private Function ValidateRow(ByVal flx As C1FlexGrid) As Boolean
        ' The entry grid, and a grid holding only its header row, pass at once; every add/less
        ' line, not just the last, needs a positive rate and on-amount.
        If flx.Rows.Count <= 1 OrElse flx Is flx_Entry Then Return True
        For r As Integer = 1 To flx.Rows.Count - 1
            If Val("" & flx.Item(r, flxALCols.RateAmount)) <= 0 OrElse Val("" & flx.Item(r, flxALCols.OnAmount)) <= 0 Then
                MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." & vbCrLf & "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        Next
        Return True
    End Function
#End Region

#Region "Calculations"
    ''' <summary>
    ''' Works out the formula columns of row mRow (the entry pad's formulas, IIF{...} ones as
    ''' decisions; an amount only with a rate) and, for the entry grid, the column totals.
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer, ByVal flx As C1FlexGrid)
        Try
            With flx
                ' Column UserData is a '|' list of at least five fields: ud(3) the formula, ud(2)
                ' "1" to total the column, ud(1) "0" to zero a rate-less amount. Hidden columns
                ' and those without UserData are passed over, totals included.
                For c As Integer = 1 To .Cols.Count - 1
                    If Not .Cols(c).Visible OrElse .Cols(c).UserData Is Nothing Then Continue For
                    Dim ud() As String = .Cols(c).UserData.ToString.Split("|"c)
                    If ud.Length < 5 Then Continue For
                    Dim formula As String = ud(3).Trim
                    Dim isAmount As Boolean = String.Equals(.Cols(c).Name, "Amount", StringComparison.OrdinalIgnoreCase)
                    ' Formulas run only for a data row, so mRow 0 just refreshes totals. An Amount
                    ' column whose rate is 0 or less is not evaluated: with rate blank and ud(1)
                    ' "0" the amount becomes 0.
                    If formula.Length > 0 AndAlso mRow > 0 Then
                        If isAmount AndAlso Val("" & .Item(mRow, "Rate")) <= 0 Then
                            If ud(1) = "0" Then .Item(mRow, c) = 0
                        ElseIf formula.ToUpper.StartsWith("IIF{") Then
                            ' IIF{ formulas go to the decision evaluator unformatted; the rest are
                            ' formatted with the company format.
                            .Item(mRow, c) = EvaluatEv.EvaluateMultipleDecisionExpression(flx, mRow, formula)
                        Else
                            .Item(mRow, c) = Format(EvaluatEv.EvaluateExpression(flx, mRow, formula, "", 0, 0, False), COMPANY_DESIMALS_FORMAT)
                        End If
                    End If
                    ' Totals are kept only for the entry grid, in row 0 of flx_ETotals, over every
                    ' data row: amounts 100.5 and 200 total 300.50 with "0.00". Columns not
                    ' totalled are blanked.
                    If flx Is flx_Entry Then
                        If ud(2) = "1" Then
                            Dim tot As Double = 0
                            For r As Integer = 1 To .Rows.Count - 1
                                tot += Val("" & .Item(r, c))
                            Next
                            ' The totals column's own format wins when it has one.
                            flx_ETotals.Item(0, c) = Format(tot, If(String.IsNullOrEmpty(flx_ETotals.Cols(c).Format), COMPANY_DESIMALS_FORMAT, flx_ETotals.Cols(c).Format))
                        Else
                            flx_ETotals.Item(0, c) = ""
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        End Try
    End Sub

    ''' <summary>
    ''' The return's net amount: the lines' gross amount with each add/less line worked out in
    ''' turn (added or taken off when it counts with the bill); ACTUAL_NET_AMOUNT leaves out the
    ''' lines posted to their own accounts. Rounded to the rupee when the entry pad says so.
    ''' </summary>
    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        Try
            ' Gross is the Amount total in flx_ETotals, so EvaluatateFormulaAndTotals must have
            ' run first.
            Dim gross As Double = Val("" & flx_ETotals.Item(0, "Amount"))
            Dim net As Double = gross, actual As Double = gross
            With flx_AddLess
                ' Lines without an add/less id are skipped. Forcing works each line out top-down,
                ' so each line's on-amount uses the fresh output of the line above.
                For r As Integer = 1 To .Rows.Count - 1
                    If Val("" & .Item(r, flxALCols.TransID)) <= 0 Then Continue For
                    If ForceToALCalculation Then CalculateAddLessValue(r)
                    Dim sign As Integer = ALSign("" & .Item(r, flxALCols.Behavior))
                    If sign = 0 Then Continue For
                    Dim amt As Double = Val("" & .Item(r, flxALCols.ALAmount))
                    ' Worked: gross 1000, an ADD of 50 counted with the bill and not posted, a
                    ' LESS of 20 counted with the bill and posted on its own: net 1000 + 50 - 20 =
                    ' 1030, actual 1000 + 50 = 1050, since actual ignores the count-with-bill flag
                    ' and leaves out posted lines.
                    If Val(.GetDataDisplay(r, flxALCols.CalWithBill)) = 1 Then net += sign * amt
                    If .GetCellCheck(r, flxALCols.PostInAC) <> CheckEnum.Checked Then actual += sign * amt
                Next
            End With
            ' Formatting and reading back rounds to the company's decimals; with round-off the net
            ' is rounded to whole units from the unrounded value, halves away from zero (1030.50
            ' to 1031), and the gap is kept in mdDifference.
            NET_AMOUNT = Val(net.ToString(COMPANY_DESIMALS_FORMAT))
            mdDifference = 0
            If ROUNDOFF_NET_AMT Then
                NET_AMOUNT = Math.Round(net, 0, MidpointRounding.AwayFromZero)
                mdDifference = NET_AMOUNT - net
            End If
            ACTUAL_NET_AMOUNT = Val(actual.ToString(COMPANY_DESIMALS_FORMAT))
            lbl_NetAmount.Text = "Amount : " & NET_AMOUNT.ToString(COMPANY_DESIMALS_FORMAT)
            ' Keeps the label flush with the right edge of its group box.
            lbl_NetAmount.Left = gpBx_Head_1.Width - lbl_NetAmount.Width
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateNETAmount")
        End Try
        Return False
    End Function

    ''' <summary>+1 for the behaviours that add to the bill, -1 for those that take off, 0 for the rest (TDS).</summary>
    Private Shared Function ALSign(ByVal behavior As String) As Integer
        ' Behaviour is trimmed and upper-cased first, so " add " counts as ADD; names in neither
        ' list, TDS among them, give 0 and drop out of both totals.
        Select Case behavior.Trim.ToUpper
            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "KFCES", "TCS" : Return 1
            Case "LESS", "RGB", "RGP" : Return -1
        End Select
        Return 0
    End Function

    ''' <summary>
    ''' One add/less line: its on-amount (the gross amount on the first line or for "Amount"
    ''' lines, else the output of the line above; the pieces for "On Pieces"), its amount from
    ''' its formula and rate, and its output.
    ''' </summary>
    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        Try
            With flx_AddLess
                ' The expression's first ';' piece picks how the on-amount is found; the number of
                ' pieces also goes to the output calculation.
                Dim exp() As String = ("" & .Item(mRow, flxALCols.Expression)).Split(";"c)
                Dim gross As Object = flx_ETotals.Item(0, "Amount")
                ' With a gross of 0 nothing is worked out and False is returned, leaving the
                ' line's old values.
                If Val("" & gross) = 0 Then Return False
                Dim base As Object = If(mRow = 1, gross, .Item(mRow - 1, flxALCols.OutPut))
                Select Case exp(0).ToUpper
                    Case "ON PIECES" : .Item(mRow, flxALCols.OnAmount) = GetTotalPcs()
                    Case "AMOUNT" : If Val("" & .Item(mRow, flxALCols.OnAmount)) <= 0 Then .Item(mRow, flxALCols.OnAmount) = gross
                    Case Else : If Val("" & .Item(mRow, flxALCols.OnAmount)) <= 0 OrElse Not EditMode Then .Item(mRow, flxALCols.OnAmount) = Val("" & base)
                End Select
                Dim isTDS As Boolean = ("" & .Item(mRow, flxALCols.Behavior)).ToUpper = "TDS"
                ' TDS lines are flagged to the evaluator; the amount is then rounded by the rule
                ' of the line's add/less id, and its output is worked from the base and that
                ' amount.
                Dim amt As Double = EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, .Item(mRow, flxALCols.RateAmount), .Item(mRow, flxALCols.OnAmount), exp, mRow, .Item(mRow, flxALCols.Kind), isTDS)
                .Item(mRow, flxALCols.ALAmount) = _ComnFunc.GetAddlessRoundedValue(CInt(Val(.GetDataDisplay(mRow, flxALCols.TransID))), amt, conn, COMPANY_DESIMALS_FORMAT)
                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, base, .Item(mRow, flxALCols.ALAmount), .Item(mRow, flxALCols.Behavior), .Item(mRow, flxALCols.CalWithBill), exp.Length), COMPANY_DESIMALS_FORMAT)
            End With
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateAddLessValue")
        End Try
        Return False
    End Function

    Private Function GetTotalPcs() As Double
        Return SumEntryColumn("pcs")
    End Function

    Private Function GetTotalQty() As Double
        Return SumEntryColumn("qty")
    End Function

    ''' <summary>Sum of a column over the lines that hold an item.</summary>
    Private Function SumEntryColumn(ByVal pCol As String) As Double
        ' A missing column gives 0. Only lines with an item code above 0 count: pcs 2 and 3 on
        ' item lines and 5 on a line without an item sum to 5.
        Dim tot As Double = 0
        If FindColumn(pCol) < 0 Then Return 0
        For r As Integer = 1 To flx_Entry.Rows.Count - 1
            If Val(flx_Entry.GetDataDisplay(r, "ITEMCODE")) > 0 Then tot += Val(flx_Entry.GetDataDisplay(r, pCol))
        Next
        Return tot
    End Function
#End Region

#Region "Entry grid"
    ''' <summary>
    ''' Shaded columns are not typed into. With hand-typed takas the pieces and metres of a line
    ''' come from the taka panel.
    ''' </summary>
    Private Sub flx_Entry_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs)
        ' The header row is ignored. The shade test reads the column's style, whereas
        ' FindNextEditableCol reads the cell's.
        If e.Row < 1 Then Exit Sub
        Dim name As String = ("" & flx_Entry.Cols(e.Col).Name).ToUpper
        If flx_Entry.Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
            e.Cancel = True
        ElseIf NON_PURCHASE_ENTRY AndAlso (name = "PCS" OrElse name = "QTY") Then
            e.Cancel = True
            ShowTakaManul(True, e.Row)
        End If
    End Sub

    ''' <summary>
    ''' A purchase voucher typed on a line opens its pending takas; any other value works out the
    ''' line and the net amount and moves to the next column (a new line after the last).
    ''' </summary>
    Private Sub flx_Entry_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs)
        With flx_Entry
            If e.Row < 1 Then Exit Sub
            ' Only in purchase taka mode does a typed purchase voucher open its pending takas,
            ' with the line's lot when the grid has LOTNO; btn_o_ok_Click fills and works out the
            ' line later, so nothing else runs here.
            If String.Equals(.Cols(e.Col).Name, "PUR_VOUCHER", StringComparison.OrdinalIgnoreCase) AndAlso TAKAWISE_ENTRY AndAlso Not NON_PURCHASE_ENTRY Then
                ShowTakaEntry(True, .GetDataDisplay(e.Row, e.Col), e.Row, If(SearchColumns("LOTNO"), .GetDataDisplay(e.Row, "LOTNO"), ""))
                Exit Sub
            End If
            ' The line is worked out and the add/less lines forced to follow the new gross before
            ' the cursor moves.
            EvaluatateFormulaAndTotals(e.Row, flx_Entry)
            CalculateNETAmount(True)
            ' -2 past the last line adds a line; -1 goes to column 1 of the next line.
            Dim nextCol As Integer = FindNextEditableCol(flx_Entry, e.Row, e.Col)
            If nextCol >= 0 Then
                .Col = nextCol
            ElseIf nextCol = -2 Then
                InsertNewRowAtLast(flx_Entry)
            Else
                .Row = e.Row + 1 : .Col = 1
            End If
        End With
    End Sub

    Private Sub RefreshExistedBills()
        Try
            ' A new DataSet each time, so a refresh replaces the list; aListBill holds the bill
            ' numbers trimmed and upper-cased, in voucher order.
            dsBills = New DataSet
            Using adpt As New MySqlDataAdapter("select trnasid,voucherno,bill from billmaster where coid=@co and menutype=@mt order by voucherno;", conn)
                adpt.SelectCommand.Parameters.AddWithValue("@co", _CompanyID)
                adpt.SelectCommand.Parameters.AddWithValue("@mt", _mnuType)
                adpt.Fill(dsBills)
            End Using
            aListBill = New ArrayList
            For Each r As DataRow In dsBills.Tables(0).Rows
                aListBill.Add(r("bill").ToString.Trim.ToUpper)
            Next
            ' Previous is enabled only when the menu has saved bills.
            btn_Previous.Enabled = aListBill.Count > 0
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshExistedBills")
        End Try
    End Sub

    ''' <summary>Clears the form for the next return; the party stays when pRepeatParty.</summary>
    Private Sub PrepareToNewBill(ByVal pRepeatParty As Boolean)
        Try
            EditMode = False
            NET_AMOUNT = 0 : ACTUAL_NET_AMOUNT = 0
            lbl_NetAmount.Text = "Amount : 0.00"
            ' The loop stops before the last row, so whether the party is kept or not, remarks
            ' (row 5) is cleared on the following line.
            If Not pRepeatParty Then
                txt_Account.Clear() : txt_Account.Tag = 0
                For r As Integer = 0 To flx_Misc_Defalt.Rows.Count - 2
                    flx_Misc_Defalt.Item(r, 1) = If(r = 2 OrElse r = 3, CObj(0), "")
                Next
            End If
            flx_Misc_Defalt.Item(5, 1) = ""
            txt_Bill.Tag = 0 : txt_LotNo.Clear() : txt_remarks.Clear()
            ' SHOW_ITEM_LISTER is off while txt_sbill is cleared, so its TextChanged handler runs
            ' with the flag off.
            SHOW_ITEM_LISTER = False : txt_sbill.Clear() : SHOW_ITEM_LISTER = True
            txt_sbill.Tag = 0
            ' Kept takas go, and the three taka grids, the entry grid and the add/less grid fall
            ' back to their header row.
            TAKA_TABLE.Clear()
            flx_taka_Entry.Rows.Count = 1 : flx_p_vhers.Rows.Count = 1 : flx_dout_takas.Rows.Count = 1
            flx_Entry.Rows.Count = 1
            ' One empty line is left, numbered 01. with TAKA 1; the TAKA number is what ties a
            ' line to its takas in TAKA_TABLE. The add/less grid keeps one blank line too.
            flx_Entry.Rows.Add()
            flx_Entry(1, "SrNo") = "01."
            flx_Entry(1, "TAKA") = 1
            flx_AddLess.Rows.Count = 2
            flx_AddLess.Item(1, flxALCols.SrNo) = "01."
            For c As Integer = 0 To flx_ETotals.Cols.Count - 1 : flx_ETotals.Item(0, c) = "" : Next
            For c As Integer = 0 To flx_AlTotal.Cols.Count - 1 : flx_AlTotal.Item(0, c) = "" : Next
            ' SetMiscGrids rewrites both misc grids, and AutoGenerations reserves the next voucher
            ' number.
            SetMiscGrids()
            AutoGenerations()
            btn_Save.Text = "&Save [Ctrl+S]"
            btn_Print.Enabled = False
            txt_Account.Focus()
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToNewBill")
        End Try
    End Sub
#End Region

#Region "Saving"
    ''' <summary>
    ''' Writes the return's item lines (btrans) afresh: one line per entry line with an item, each
    ''' btrans column from the entry column of the same name, the keys and menu from the bill.
    ''' </summary>
    Private Function SaveBillTransactions(ByVal pBillID As Integer) As Boolean
        Try
            ' The btrans schema is read once and kept in SchemaDataTable for later saves.
            If SchemaDataTable Is Nothing OrElse SchemaDataTable.Rows.Count = 0 Then
                SchemaDataTable = Services.GetSchema("btrans", Services.GetConnectedDatabaseName, conn).Tables(0)
            End If
            ' The bill's existing item lines are removed first, so saving again rewrites them
            ' rather than adding more.
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_bill, pBillID, 0, conn, 0)
            Dim line As Integer = 0
            For r As Integer = 1 To flx_Entry.Rows.Count - 1
                If Val(flx_Entry.GetDataDisplay(r, "ITEMCODE")) <= 0 Then Continue For
                line += 1
                Dim cols As New List(Of String)
                Using cmd As New MySqlCommand("", conn)
                    For Each sc As DataRow In SchemaDataTable.Rows
                        Dim col As String = sc("colname").ToString
                        Dim value As Object = BTransValue(col, sc("datatype").ToString, r, line, pBillID)
                        ' Columns with no value are left out of the insert so the table default
                        ' fills them; parameters are named @p0, @p1, and so on in the order
                        ' columns are added.
                        If value Is Nothing Then Continue For
                        cmd.Parameters.AddWithValue("@p" & cols.Count, value)
                        cols.Add("`" & col & "`")
                    Next
                    ' Column names are back-quoted; the values go only as parameters.
                    cmd.CommandText = "insert into btrans (" & String.Join(",", cols) & ") values (" & String.Join(",", Enumerable.Range(0, cols.Count).Select(Function(i) "@p" & i)) & ");"
                    cmd.ExecuteNonQuery()
                End Using
            Next
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "SaveBillTransactions")
        End Try
        Return False
    End Function

    ''' <summary>The value of btrans column pCol for entry line pRow; Nothing leaves the column to its default.</summary>
    Private Function BTransValue(ByVal pCol As String, ByVal pType As String, ByVal pRow As Integer, ByVal pLine As Integer, ByVal pBillID As Integer) As Object
        Select Case pCol.ToUpper
            Case "TRNASID" : Return pBillID.ToString("000000000000") & "." & pLine.ToString("000")
            Case "BILLTRANSID", "BILLID" : Return pBillID
            Case "COMPANYID" : Return _CompanyID
            Case "MENU_TYPE" : Return _mnuType
            Case "SRNO" : Return pLine
            Case "BILLDT" : Return Date.Parse(txtmsk_Date.Text).ToString("yyyy-MM-dd")
            Case "SQTY" : Return Val(flx_Entry.GetDataDisplay(pRow, "QTY"))
            Case "SPCS" : Return If(FindColumn("PCS") >= 0, Val(flx_Entry.GetDataDisplay(pRow, "PCS")), 0)
        End Select
        ' Any other btrans column takes the entry column of the same name, or is left out when
        ' there is none.
        Dim c As Integer = FindColumn(pCol)
        If c < 0 Then Return Nothing
        Dim v As Object = flx_Entry.Item(pRow, c)
        Dim t As String = Strings.Left(pType.ToLower, 3)
        ' Numeric types take a check box as 1 or 0 and other values through Val, so a blank is 0;
        ' a date that does not parse is left out; everything else goes as trimmed text.
        If t = "int" OrElse t = "dec" OrElse t = "dou" OrElse t = "tin" OrElse t = "flo" OrElse t = "big" Then
            If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
            Return Val("" & v)
        ElseIf t = "dat" Then
            Return If(IsDate(v), CDate(v).ToString("yyyy-MM-dd"), Nothing)
        End If
        Return ("" & v).Trim
    End Function

    ''' <summary>
    ''' Posts the return to the party: the party is debited against the menu's purchase account
    ''' with the net amount (less the add/less lines posted on their own).
    ''' </summary>
    Private Function SaveGARRETRABillTransactions(ByVal pBillID As Integer) As Boolean
        Try
            ' The clearing data is read before the old posting is removed; its pieces 0, 1 and 2
            ' go into the new posting, piece 0 parsed as a date.
            Dim info() As String = Services.GetGARRETRAClearingData(pBillID, _CompanyID, conn, _mnuType).Split(";"c)
            Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PurchaseReturnEntry, pBillID, _mnuType, _CompanyID, 0, 0, conn)
            ' With posting off the old posting is still removed, but nothing new is written.
            If AC_POSTING = "NO" Then Return True
            ' Remarks are cut to 30 characters; pay days come from default row 3, the amount
            ' posted is ACTUAL_NET_AMOUNT, and the round-off flag and mdDifference go last.
            Dim remarks As String = Strings.Left(flx_Misc_Defalt.GetDataDisplay(5, 1), 30)
            Return Services.SaveGARRETRATransaction(CInt(Val(txt_VucherNo.Text)), pBillID, txt_Bill.Text, CInt(Val(txt_Account.Tag)), _mnuMasterAcID, _CompanyID, _mnuType,
                        Date.Parse(txtmsk_Date.Text), ACTUAL_NET_AMOUNT, CInt(Val(flx_Misc_Defalt.GetDataDisplay(3, 1))), "", Date.Parse("26/05/1979"), CInt(GetTotalPcs()), GetTotalQty(), 0,
                        remarks, info(2), _UserID, info(1), Date.Parse(info(0)), "0", 0, 0, 0, _BrokerCode, _EPTemplateID, _AcYear, True, conn,
                        0, False, 0, False, 0, "", "BILL", "", "", "0", Date.MinValue, ROUNDOFF_NET_AMT, mdDifference)
        Catch ex As Exception
            Exceptions(ex.Message, "SaveGARRETRABillTransactions")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Posts each add/less line ticked to post: the party against the line's account, debited for
    ''' the lines that add to the return and credited for those that take off.
    ''' </summary>
    Private Function SaveGARRETRAAddLessTransactions(ByVal pBillID As Integer) As Boolean
        ' With posting off nothing is done here at all.
        If AC_POSTING = "NO" Then Return True
        Try
            Dim info() As String = Services.GetGARRETRAClearingData(pBillID, _CompanyID, conn, _mnuType).Split(";"c)
            With flx_AddLess
                For r As Integer = 1 To .Rows.Count - 1
                    ' Only lines with an add/less id that are ticked to post are written.
                    If Val("" & .Item(r, flxALCols.TransID)) <= 0 OrElse .GetCellCheck(r, flxALCols.PostInAC) <> CheckEnum.Checked Then Continue For
                    ' The last argument is True for lines that add (ALSign above 0). The first
                    ' failed posting returns False at once, leaving earlier lines posted.
                    If Not Services.SaveGARRETRATransaction(CInt(Val(txt_VucherNo.Text)), pBillID, txt_Bill.Text, CInt(Val(txt_Account.Tag)), CInt(Val("" & .Item(r, flxALCols.ACTransID))),
                            _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), Val("" & .Item(r, flxALCols.ALAmount)), CInt(Val(flx_Misc_Defalt.GetDataDisplay(3, 1))), "", Date.Parse("26/05/1979"),
                            0, 0, 0, "Add/Less Entry of Bill " & txt_Bill.Text, info(2), _UserID, info(1), Date.Parse(info(0)), "0", CInt(Val("" & .Item(r, flxALCols.TransID))),
                            Val("" & .Item(r, flxALCols.RateAmount)), Val("" & .Item(r, flxALCols.OnAmount)), _BrokerCode, _EPTemplateID, _AcYear,
                            ALSign("" & .Item(r, flxALCols.Behavior)) > 0, conn) Then Return False
                Next
            End With
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "SaveGARRETRAAddLessTransactions")
        End Try
        Return False
    End Function

    Private Function UpdateBillMaster(ByVal pBillID As Integer) As Boolean
        Try
            ' _BrokerCode is set here and read by both posting functions, so this must run before
            ' them.
            _BrokerCode = GetBrokerID(flx_Misc_Defalt.GetDataDisplay(0, 1))
            ' The bill date feeds the challan date, the LR date fallback and the due date, which
            ' is the bill date plus the pay days: 30 pay days give the date 30 days after the
            ' bill.
            Dim billDate As Date = Date.Parse(txtmsk_Date.Text)
            ' Values go by name to the stored procedure Update_Bill_Master; bill and challan both
            ' take the bill number, and pact_recamt the net amount. Text fields are cut: LR and
            ' case numbers to 20, cases, weight, freight and dhara to 10, destination to 50.
            Dim values As New List(Of Object()) From {
                ({"pTrnasID", pBillID}), ({"pVoucherNo", txt_VucherNo.Text}), ({"pAcTrnasID", CInt(Val(txt_Account.Tag))}),
                ({"pBill", txt_Bill.Text.Trim.ToUpper}), ({"pChalln", txt_Bill.Text.Trim.ToUpper}), ({"pBillDate", billDate.ToString("yyyy/MM/dd")}),
                ({"pBrokerCode", _BrokerCode}), ({"pTranportrCode", Services.GetTransporterID(flx_Misc.GetDataDisplay(0, 7), conn)}),
                ({"pHasteCode", Services.GetHasteID(flx_Misc_Defalt.GetDataDisplay(1, 1), conn)}), ({"pLRNumber", Strings.Left(flx_Misc.GetDataDisplay(0, 1), 20)}),
                ({"pLRDate", If(IsDate(flx_Misc(0, 3)), CDate(flx_Misc(0, 3)), billDate).ToString("yyyy/MM/dd")}), ({"pCaseNo", Strings.Left(flx_Misc.GetDataDisplay(0, 5), 20)}),
                ({"pNoOfCases", Strings.Left(flx_Misc.GetDataDisplay(1, 5), 10)}), ({"pWeight", Strings.Left(flx_Misc.GetDataDisplay(1, 1), 10)}),
                ({"pFreight", Strings.Left(flx_Misc.GetDataDisplay(1, 3), 10)}), ({"pDhara", Strings.Left(flx_Misc_Defalt.GetDataDisplay(2, 1), 10)}),
                ({"pPayDays", Val(flx_Misc_Defalt.GetDataDisplay(3, 1))}), ({"pRemarks", txt_remarks.Text.Trim.ToUpper}),
                ({"pNetAmount", NET_AMOUNT}), ({"pActualNetAmount", ACTUAL_NET_AMOUNT}), ({"pOrderNo", 0}), ({"pOrderDate", Now.ToString("yyyy/MM/dd")}),
                ({"pUpdatedUser", _UserID}), ({"pUpdatedOn", Now.ToString("yyyy/MM/dd")}), ({"pmnuAcTransID", _mnuMasterAcID}),
                ({"pGCODE", Services.GetAccountPartyGroupID(CInt(Val(txt_Account.Tag)), conn)}), ({"pEPTID", _EPTemplateID}), ({"pGAmt", GetGrossAmt()}),
                ({"pDelivery", Val(txt_delivery.Tag)}), ({"pDestination", Strings.Left(flx_Misc.GetDataDisplay(1, 7), 50).Trim.ToUpper}),
                ({"pduedate", billDate.AddDays(Val(flx_Misc_Defalt.GetDataDisplay(3, 1))).ToString("yyyy/MM/dd")}), ({"pbillno", GetNumeralBillNo()}),
                ({"pchecker", ""}), ({"pchdt", billDate.ToString("yyyy/MM/dd")}), ({"pcheckdt", "1979/05/29"}), ({"pgodown", ""}),
                ({"plotno", txt_LotNo.Text.Trim.ToUpper}), ({"pterms", ""}), ({"ptot_pcs", GetTotalPcs()}), ({"ptot_qty", GetTotalQty()}),
                ({"pEXCNG_AMT", 0}), ({"pEXCNG_RATE", 0}), ({"pTAX_TYPE", ""}), ({"pINV_TYPE", ""}), ({"pact_recamt", NET_AMOUNT})}
            ' Parameters are added in list order and matched by name.
            Using cmd As New MySqlCommand("Update_Bill_Master", conn)
                cmd.CommandType = CommandType.StoredProcedure
                For Each v As Object() In values
                    cmd.Parameters.AddWithValue(CStr(v(0)), v(1))
                Next
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateBillMaster")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Prints the return in the format chosen for its menu (settings); without one the user is
    ''' told so, unless the call comes from saving.
    ''' </summary>
    Private Sub PrintCall(ByVal pBillID As Integer, ByVal pSaving As Boolean)
        Try
            Dim settings As New DataTable
            ' Settings rows for the menu's upper-cased name and this company or company 0 are
            ' read; when there are none, a message appears only when not called from saving.
            Using adpt As New MySqlDataAdapter("select * from settings where menu_descr=@menu and companyid in (@co,0);", conn)
                adpt.SelectCommand.Parameters.AddWithValue("@menu", _mnuName.ToUpper)
                adpt.SelectCommand.Parameters.AddWithValue("@co", _CompanyID)
                adpt.Fill(settings)
            End Using
            If settings.Rows.Count = 0 Then
                If Not pSaving Then MessageBox.Show("Print format not valid or not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Using dlg As New PrintDialog.dialogfrm
                dlg.ShowPrintDialog(Me.MdiParent, _mnuType, _CompanyID, settings)
                Dim fmt As String = dlg.GetFormat
                ' The chosen format reads "name(code)": split on '(' the code, closing ')'
                ' trimmed, goes first to ShowMe and the name second; a format without '(' prints
                ' nothing.
                If fmt.Split("("c).Length < 2 Then Exit Sub
                ' Each copy is a separate PrintSamples run on the same bill id.
                For i As Integer = 1 To dlg.GetCopies
                    Using psmp As New PrintSample.PrintSamples(Services.GetConnectedDatabaseName)
                        psmp.nTransid = pBillID
                        psmp.ShowMe(fmt.Split("("c)(1).TrimEnd(")"c), fmt.Split("("c)(0), "", 0, 1, True)
                    End Using
                Next
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "PrintCall")
        End Try
    End Sub
#End Region

#Region "Takas"
    ''' <summary>
    ''' Another line (not pRow) already takes the takas of purchase voucher pVoucher.
    ''' </summary>
    Private Function CheckVoucherNumberEntered(ByVal pVoucher As String, ByVal pRow As Integer) As Boolean
        ' Vouchers are compared through Val, so "007" matches "7" and an empty voucher matches any
        ' other line left empty.
        For r As Integer = 1 To flx_Entry.Rows.Count - 1
            If r <> pRow AndAlso Val(flx_Entry.GetDataDisplay(r, "PUR_VOUCHER")) = Val(pVoucher) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Lists in flx_p_vhers the purchase vouchers kept under the reference account that still
    ''' hold takas not sent back (all of them with pShowCleared), of lot pLotNo when given and of
    ''' parties whose name starts with pFilter.
    ''' </summary>
    Private Function GetGPVouchers(ByVal pFilter As String, ByVal pShowCleared As Boolean, ByVal pLotNo As String) As Boolean
        Try
            Dim dt As New DataTable
            ' Purchase bills kept under the reference account are joined to their GPUR takas and
            ' summed per bill for pieces and metres; the lot filter narrows the takas summed, and
            ' party names match when they start with pFilter.
            Dim sql As String = "select b.trnasid,b.voucherno,b.bill,b.billdate,ifnull(a.acname,'') as party,sum(t.pcs) as tpcs,sum(t.qty) as tmtrs " &
                "from billmaster b inner join takas t on (t.billid=b.trnasid) and (t.trtype='GPUR') left join accountmaster a on (a.trnasid=b.actrnasid) " &
                "where (b.coid=@co) and (b.mnuactransid=@ref) and (a.acname like @f)" & If(pShowCleared, "", " and (ifnull(b.takacleared,'0')<>'1' or b.trnasid in (select ubillid from takas where billid=@out))") &
                If(("" & pLotNo).Trim.Length > 0, " and (t.lotno=@lot)", "") & " group by b.trnasid order by b.voucherno;"
            Using da As New MySqlDataAdapter(sql, conn)
                da.SelectCommand.Parameters.AddWithValue("@co", _CompanyID)
                da.SelectCommand.Parameters.AddWithValue("@ref", REFERENCE_ACCOUNT_ID)
                da.SelectCommand.Parameters.AddWithValue("@f", ("" & pFilter).Trim & "%")
                da.SelectCommand.Parameters.AddWithValue("@out", CInt(Val(txt_Bill.Tag)))
                da.SelectCommand.Parameters.AddWithValue("@lot", ("" & pLotNo).Trim)
                da.Fill(dt)
            End Using
            With flx_p_vhers
                ' The grid is rebuilt from its header with every voucher unticked, and the taka
                ' panel is emptied.
                .Rows.Count = 1
                For Each r As DataRow In dt.Rows
                    Dim i As Integer = .Rows.Add.Index
                    .Item(i, grdvhcol.srno) = i.ToString("00")
                    .Item(i, grdvhcol.sel) = False
                    .Item(i, grdvhcol.vhdt) = CDate(r("billdate")).ToString("dd/MM/yyyy")
                    .Item(i, grdvhcol.vh) = r("voucherno").ToString
                    .Item(i, grdvhcol.bill) = r("bill").ToString
                    .Item(i, grdvhcol.party) = r("party").ToString
                    .Item(i, grdvhcol.tpcs) = Val("" & r("tpcs"))
                    .Item(i, grdvhcol.tmtrs) = Val("" & r("tmtrs"))
                    .Item(i, grdvhcol.billid) = CInt(r("trnasid"))
                Next
            End With
            flx_taka_Entry.Rows.Count = 1
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "GetGPVouchers")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Adds to the taka panel the pending takas of purchase voucher pVoucher for line pRow
    ''' (pClear empties it first); the takas this return or line already holds are ticked.
    ''' </summary>
    Private Sub GetTakaRows(ByVal pRow As Integer, ByVal pVoucher As Integer, ByVal pClear As Boolean, ByVal pLotNo As String)
        Try
            ' Pending takas are asked for with this return's bill id, and the line's TAKA number
            ' is stamped on every row added.
            Dim dt As DataTable = Services.GetPendingTakaItems(pVoucher, _CompanyID, REFERENCE_ACCOUNT_ID, CInt(Val(txt_Bill.Tag)), conn, pLotNo)
            Dim taka As Integer = CInt(Val(flx_Entry.GetDataDisplay(pRow, "TAKA")))
            With flx_taka_Entry
                ' Redraw is off while rows are added and back on before the totals refresh.
                .Redraw = False
                If pClear Then .Rows.Count = 1
                For Each r As DataRow In dt.Rows
                    ' Takas whose uid is already in the panel are skipped, so adding a second
                    ' voucher without clearing does not repeat rows.
                    If .FindRow(r("uid").ToString, 1, .Cols("uid").Index, False, True, False) > 0 Then Continue For
                    Dim i As Integer = .Rows.Add.Index
                    For c As Integer = 1 To .Cols.Count - 1
                        ' Only panel columns the result also has are filled; column 0 gets the row
                        ' number as three digits.
                        If dt.Columns.Contains(.Cols(c).Name) Then .Item(i, c) = r(.Cols(c).Name)
                    Next
                    .Item(i, 0) = i.ToString("000")
                    .Item(i, "TAKA") = taka
                    ' A taka starts ticked when the result's EX is above 0 or TAKA_TABLE already
                    ' holds its uid; quotes in the uid are doubled for the Select filter.
                    Dim held As Boolean = Val("" & r("EX")) > 0 OrElse TAKA_TABLE.Select("uid='" & r("uid").ToString.Replace("'", "''") & "'").Length > 0
                    .SetCellCheck(i, .Cols("SEL").Index, If(held, CheckEnum.Checked, CheckEnum.Unchecked))
                Next
                .Redraw = True
            End With
            TakaTotals()
        Catch ex As Exception
            Exceptions(ex.Message, "GetTakaRows")
        End Try
    End Sub

    ''' <summary>
    ''' The ticked takas become the takas of the line: they replace the line's takas kept so far,
    ''' and the line takes the first one's item, voucher and rate with the ticked pieces and metres.
    ''' </summary>
    Private Sub btn_o_ok_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The panel's Tag holds the entry line; a line out of range does nothing.
        Dim row As Integer = CInt(Val("" & pnl_odr_lst.Tag))
        If row < 1 OrElse row >= flx_Entry.Rows.Count Then Exit Sub
        Try
            Dim taka As String = flx_Entry.GetDataDisplay(row, "TAKA")
            ' The line's old takas go first, so OK replaces them rather than adding; with nothing
            ' ticked the line is left with no takas and its cells unchanged.
            RemoveTakaEntries(taka)
            TakaTotals()
            Dim first As Integer = -1
            With flx_taka_Entry
                For r As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(r, .Cols("SEL").Index) <> CheckEnum.Checked Then Continue For
                    Dim nr As DataRow = TAKA_TABLE.NewRow
                    For Each dc As DataColumn In TAKA_TABLE.Columns
                        ' Each TAKA_TABLE column is filled from the panel column of the same name
                        ' through CellValue, then marked with the line's TAKA number and ticked.
                        nr(dc) = CellValue(.Item(r, dc.ColumnName), dc.DataType)
                    Next
                    nr("TAKA") = CInt(Val(taka))
                    nr("SEL") = True
                    TAKA_TABLE.Rows.Add(nr)
                    If first < 0 Then first = r
                Next
                ' The first ticked taka gives the line its other columns; pieces and metres come
                ' from the totals row flx_taka_total. Columns missing from the entry grid or at
                ' index 0, and SEL, TAKA and UID, are skipped.
                If first > 0 Then
                    For c As Integer = 1 To .Cols.Count - 1
                        Dim name As String = .Cols(c).Name.ToUpper
                        Dim ec As Integer = FindColumn(name)
                        If ec < 1 OrElse name = "SEL" OrElse name = "TAKA" OrElse name = "UID" Then Continue For
                        flx_Entry.Item(row, ec) = If(name = "PCS" OrElse name = "QTY", flx_taka_total.Item(0, c), .Item(first, c))
                    Next
                End If
            End With
            ' The panel closes before the line and the net amount are worked out again.
            ShowTakaEntry(False)
            EvaluatateFormulaAndTotals(row, flx_Entry)
            CalculateNETAmount(True)
            flx_Entry.Row = row
            flx_Entry.Focus()
        Catch ex As Exception
            Exceptions(ex.Message, "btn_o_ok_Click")
        End Try
    End Sub

    Private Sub btn_o_close_Click(ByVal sender As Object, ByVal e As EventArgs)
        ShowTakaEntry(False)
        flx_Entry.Focus()
    End Sub

    ''' <summary>Only the tick is changed in the taka panel, and the pieces and metres where they are not shaded.</summary>
    Private Sub flx_taka_Entry_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs)
        Dim name As String = ("" & flx_taka_Entry.Cols(e.Col).Name).ToUpper
        ' SEL can be changed at any time, PCS and QTY only when their column is not shaded, and
        ' every other edit is cancelled.
        e.Cancel = Not (name = "SEL" OrElse ((name = "PCS" OrElse name = "QTY") AndAlso flx_taka_Entry.Cols(e.Col).StyleDisplay.BackColor <> _bckColor))
    End Sub

    Private Shared Function CellValue(ByVal v As Object, ByVal t As Type) As Object
        ' Nothing and DBNull become DBNull, as does a blank for a non-text column; anything else
        ' is converted with the invariant culture, so "12.5" to Double gives 12.5, and a value
        ' that will not convert throws to the caller's handler.
        If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
        If t IsNot GetType(String) AndAlso ("" & v).Trim.Length = 0 Then Return DBNull.Value
        Return Convert.ChangeType(v, t, Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Drops the takas kept for a line (its TAKA number).</summary>
    Private Sub RemoveTakaEntries(ByVal pTaka As String)
        ' Select() returns an array, so rows can be removed while looping; TAKA numbers are
        ' compared through Val.
        For Each r As DataRow In TAKA_TABLE.Select()
            If Val("" & r("TAKA")) = Val(pTaka) Then TAKA_TABLE.Rows.Remove(r)
        Next
    End Sub

    ''' <summary>The takas a saved return sends back, with their purchase voucher, party and item.</summary>
    Private Function LoadTakas(ByVal pBillID As Integer) As Boolean
        Try
            Dim dt As New DataTable
            ' Columns are renamed to the panel's names: contakarow as uid, ubillid as pur_bill_id,
            ' voucherno as pur_voucher, item name as desc1, and rate also as acitemrate. Only the
            ' bill's GOUT takas are read, in takarow order.
            Using da As New MySqlDataAdapter("select t.taka,t.itemcode,t.contakarow as uid,t.ubillid as pur_bill_id,t.pcs,t.qty,t.rate,t.rate as acitemrate,t.lotno," &
                    "p.voucherno as pur_voucher,ifnull(a.acname,'') as party,ifnull(i.itemname,'') as desc1 from takas t left join billmaster p on (p.trnasid=t.ubillid) " &
                    "left join accountmaster a on (a.trnasid=p.actrnasid) left join itemmaster i on (i.trnasid=t.itemcode) where (t.billid=@b) and (t.trtype='GOUT') order by t.takarow;", conn)
                da.SelectCommand.Parameters.AddWithValue("@b", pBillID)
                da.Fill(dt)
            End Using
            ' TAKA_TABLE is emptied first and receives only the columns it already has; every
            ' loaded taka is ticked.
            TAKA_TABLE.Clear()
            For Each r As DataRow In dt.Rows
                Dim nr As DataRow = TAKA_TABLE.NewRow
                For Each dc As DataColumn In TAKA_TABLE.Columns
                    If dt.Columns.Contains(dc.ColumnName) Then nr(dc) = CellValue(r(dc.ColumnName), dc.DataType)
                Next
                nr("SEL") = True
                TAKA_TABLE.Rows.Add(nr)
            Next
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTakas")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Writes the return's takas afresh (trtype GOUT): taka-wise, the takas picked for each line;
    ''' otherwise one taka for each line that names a purchase bill. Each points at the purchased
    ''' taka (contakarow) and its bill (ubillid).
    ''' </summary>
    Private Sub SaveTakas(ByVal pTakawise As Boolean, ByVal pBillID As Integer)
        Try
            ' The bill's old taka entries are removed first, so each save rewrites them.
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.TakaEntries, pBillID, 0, conn, 0)
            ' Each row becomes a lookup by column name that returns Nothing when the column is
            ' absent, so Val gives 0 and text gives an empty string; tr and er are copied locals
            ' so each lookup keeps its own row.
            Dim rows As New List(Of Func(Of String, Object))
            If pTakawise Then
                For Each r As DataRow In TAKA_TABLE.Rows
                    Dim tr As DataRow = r
                    rows.Add(Function(n) If(tr.Table.Columns.Contains(n), tr(n), Nothing))
                Next
            Else
                For i As Integer = 1 To flx_Entry.Rows.Count - 1
                    Dim er As Integer = i
                    ' Without taka-wise entry, only lines with both a purchase bill id and an item
                    ' code above 0 give a taka.
                    If Val(flx_Entry.GetDataDisplay(er, "PUR_BILL_ID")) > 0 AndAlso Val(flx_Entry.GetDataDisplay(er, "ITEMCODE")) > 0 Then
                        rows.Add(Function(n) If(FindColumn(n) >= 0, flx_Entry.Item(er, n), Nothing))
                    End If
                Next
            End If
            Using cmd As New MySqlCommand("insert_takas", conn)
                cmd.CommandType = CommandType.StoredProcedure
                For n As Integer = 1 To rows.Count
                    Dim v As Func(Of String, Object) = rows(n - 1)
                    ' takarow and uid are both the bill id to 15 digits and the sequence to 3:
                    ' bill 42, second taka gives "000000000000042.002".
                    Dim key As String = pBillID.ToString(New String("0"c, 15)) & "." & n.ToString("000")
                    ' Pieces and metres fill the dispatched, sent and plain quantities alike as
                    ' well as CHKMTRS, and trnasid is fetched from GetMaxNo for each taka.
                    Dim pcs As Double = Val("" & v("pcs")), qty As Double = Val("" & v("qty")), taka As Integer = CInt(Val("" & v("TAKA")))
                    ' Taka-wise, rate comes from GetTakaRate and the amount is the line's amount
                    ' shared by metres, to 2 decimals: a line of 1000 over 50 metres and a taka of
                    ' 20 metres gives 400, and a line with no metres gives the whole line amount.
                    ' Otherwise rate and amount come from the line.
                    Dim values As New List(Of Object()) From {
                        ({"ptrnasid", Services.GetMaxNo("takas", "trnasid", "", conn)}), ({"ptakarow", key}), ({"puid", key}), ({"ptrtype", "GOUT"}),
                        ({"pbillid", pBillID}), ({"plotno", ("" & v("LOTNO")).Trim.ToUpper}), ({"pdpcs", pcs}), ({"pdqty", qty}), ({"pcpcs", 0}), ({"pcqty", 0}),
                        ({"pppcs", 0}), ({"ppqty", 0}), ({"pspcs", pcs}), ({"psqty", qty}), ({"ppcs", pcs}), ({"pqty", qty}), ({"pSHORT", 0}), ({"pSHRT_PER", 0}),
                        ({"pcontakarow", ("" & v("uid")).Trim}), ({"ptaka", taka}), ({"pitemcode", CInt(Val("" & v("ITEMCODE")))}),
                        ({"prate", If(pTakawise, GetTakaRate(taka), Val("" & v("RATE")))}), ({"pamount", If(pTakawise, Math.Round(GetTakaAmount(taka) * If(GetTakaQty(taka) > 0, qty / GetTakaQty(taka), 1), 2), Val("" & v("AMOUNT")))}),
                        ({"ptp", 0}), ({"pWEIGHT", 0}), ({"pCHKMTRS", qty}), ({"pCHKKG", 0}), ({"pMTRSDIFF", 0}), ({"pKGDIFF", 0}), ({"pWASTE", 0}),
                        ({"pubillid", CInt(Val("" & v("PUR_BILL_ID")))}), ({"pTAKANO", 0}), ({"pTP_DESC", ""}), ({"pPCHALN", ""}), ({"pBSRNO", 0})}
                    ' Parameters are cleared before each taka so the one command is reused.
                    cmd.Parameters.Clear()
                    For Each p As Object() In values
                        cmd.Parameters.AddWithValue(CStr(p(0)), p(1))
                    Next
                    cmd.ExecuteNonQuery()
                Next
            End Using
        Catch ex As Exception
            ' An error stops the loop after the message; takas already written stay.
            Exceptions(ex.Message, "SaveTakas")
        End Try
    End Sub

    ''' <summary>The metres of the line whose TAKA number is pTaka (0 when there is none).</summary>
    Private Function GetTakaQty(ByVal pTaka As Integer) As Double
        ' Searches the TAKA column from row 1 for a full, case-insensitive match of the number; no
        ' match gives -1 and so 0 metres.
        Dim ri As Integer = flx_Entry.FindRow(pTaka.ToString, 1, flx_Entry.Cols("TAKA").Index, False, True, False)
        Return If(ri > 0, Val(flx_Entry.GetDataDisplay(ri, "QTY")), 0)
    End Function
#End Region

End Class
