Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports GARRETRA.Common

''' <summary>
''' Members of hndwinwardform that its other files call but the checkout lacks: the constructor
''' and ShowMeNow that MDI_frm_Main calls, the Fetch lookups the files call without the Services
''' prefix, the lister/column helpers and the handlers named in EVENTS.md.
''' </summary>
Partial Public Class hndwinwardform

    ''' <summary>
    ''' Account kinds the party lister (acLister) is opened for, chosen by the EPT's autocating
    ''' flag: every account, or the trading party ledgers (purchase and sale parties).
    ''' </summary>
    Private Enum Acctype As Integer
        General = Enumerations.ACCOUNTTYPES.ALL
        Legders = Enumerations.ACCOUNTTYPES.TRADE_PARTY_ACCOUNTS
    End Enum

    ''' <summary>
    ''' The btrans columns that a line's pieces and quantity are saved in: PPcs/PQty, goods coming
    ''' into stock; an entry that takes goods out of stock (consumption) sets SPcs/SQty.
    ''' </summary>
    Protected STOCK_PCS As String = "PPcs", STOCK_QTY As String = "PQty"

    Public Sub New(ByVal parentform As Form, ByVal databasename As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer, ByVal REFERENCE_ACCOUNT As Integer)
        InitializeComponent()
        PARENT_FRM = parentform
        REF_ACCOUNT = REFERENCE_ACCOUNT
        DATABSAE_NAME = databasename
        REF_AC_NAME = ""
        COMPANY_ID = CompanyID
        USER_ID = UserID
        EPT_ID = EPTID
        AC_YEAR = AcYear
        MENU_NAME = "" : MENU_AC_NAME = ""
        COMPANY_DESIMALS_FORMAT = "0.00"
        BILL_MOVE_SELECTED_ACTION = ""
        SCREEN_WIDTH = My.Computer.Screen.Bounds.Width
        GENERATEDBILL = ""
        ROUNDOFF_NET_AMT = True
        TRANSACTION_DETAILS_SHOW = True
        ADDLESS_ENABLE = True
        DTBLE_ADDLESS = New DataTable
        _BCKCOLOR = Color.LightSkyBlue
        _DSERIAL = Global.sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
        _COMN = New comfunc
        VALIDATOR = New GARRETRA.Validators.verify
        EvaluatEv = New ExpressionEv.ComputeExpressions
        Services = New Fetch(DATABSAE_NAME)
        Try
            CONN = New MySqlConnection(Services.GetConnectionString)
            CONN.Open()
        Catch ex As Exception
            Exceptions(ex.Message, "Connection couldn't be opened")
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the menu, builds the entry pad and lists, starts a new bill and shows the form; any
    ''' failing step closes the form instead.
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String)
        Me.MdiParent = PARENT_FRM
        MENU_TYPE = MenuType
        MENU_NAME = MenuName
        MENU_AC_NAME = MenuAcName
        Me.Text = MenuName
        txt_MainAc.Text = MENU_AC_NAME
        txt_MainAc.Tag = MenuAcID
        gp_vhlister.Visible = False
        txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy") : txtmsk_chDate.Text = txtmsk_Date.Text
        LOADING = True
        If InitializeObjects() AndAlso RefreshData() Then
            REF_AC_NAME = Services.GetAccountName(REF_ACCOUNT, CONN, True)
            gp_vhlister.Text = "Pending Voucher Lister of " & REF_AC_NAME
            SetVoucherLister()
            RefreshItemList()
            ShowItemLister(False)
            PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
            LOADING = False
            MyBase.Show()
        Else
            LOADING = False
            CloseMe()
        End If
    End Sub

#Region "Fetch lookups called without the Services prefix"
    Private Function GetMaxNo(ByVal tableName As String, ByVal fldName As String, ByVal WhereCondition_WITHOUT_WHERE As String, ByVal mysqlConn As MySqlConnection) As Long
        Return Services.GetMaxNo(tableName, fldName, WhereCondition_WITHOUT_WHERE, mysqlConn)
    End Function
    Private Function GetAccountPartyGroupID(ByVal mAccountID As Integer, ByVal mysqlConn As MySqlConnection) As Integer
        Return Services.GetAccountPartyGroupID(mAccountID, mysqlConn)
    End Function
    Private Function GetSchema(ByVal TableName As String, ByVal DataBaseName As String, ByVal mysqlConn As MySqlConnection) As DataSet
        Return Services.GetSchema(TableName, DataBaseName, mysqlConn)
    End Function
    Private ReadOnly Property GetConnectedDatabaseName() As String
        Get
            Return Services.GetConnectedDatabaseName
        End Get
    End Property
    Private Function GetSchemaInfo(ByVal TableName As String, ByVal ColumnName As String, ByVal mysqlconn As MySqlConnection) As String
        Return Services.GetSchemaInfo(TableName, ColumnName, mysqlconn)
    End Function
    Private Function RemoveItemsFromBill(ByVal RemoveWhat As Fetch.RemoveWhatFromBill, ByVal BillID As Integer, ByVal CompanyID As Integer, ByVal mysqlConn As MySqlConnection, ByVal pArg As Integer) As Boolean
        Return Services.RemoveItemsFromBill(RemoveWhat, BillID, CompanyID, mysqlConn, pArg)
    End Function
    Private Function EntryExist(ByVal tableName As String, ByVal WhereCondition As String, ByVal mysqlConn As MySqlConnection, ByVal pCheckInUserMst As Boolean) As Integer
        Return Services.EntryExist(tableName, WhereCondition, mysqlConn, pCheckInUserMst)
    End Function
    Private Sub ReleaseVoucherReservation(ByVal rTransactionID As Integer, ByVal DSerial As String, ByVal mysqlConn As MySqlConnection)
        Services.ReleaseVoucherReservation(rTransactionID, DSerial, mysqlConn)
    End Sub
    Private Sub ReleaseEditModeReserveations(ByVal TransactionID As Integer, ByVal mDrvSerial As String, ByVal MenuType As Integer, ByVal mysqlConn As MySqlConnection)
        Services.ReleaseEditModeReserveations(TransactionID, mDrvSerial, MenuType, mysqlConn)
    End Sub
#End Region

#Region "Grid helpers"
    ''' <summary>True when flx_Entry has a column of that name (case and outer spaces ignored).</summary>
    Private Function SearchColumns(ByVal fldName As String) As Boolean
        Return FindColumn(fldName.Trim) >= 0
    End Function

    ''' <summary>Index of the flx_Entry column of that name (case ignored), -1 when none.</summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        For i As Integer = 0 To flx_Entry.Cols.Count - 1
            If flx_Entry.Cols(i).Name IsNot Nothing AndAlso flx_Entry.Cols(i).Name.Trim.ToUpper = sColName.Trim.ToUpper Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Inserts an empty row at mRow (never above the first data row) and numbers the rows again.</summary>
    Private Sub InsertNewRowAtHere(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mRow As Integer)
        If mRow < flx.Rows.Fixed Then mRow = flx.Rows.Fixed
        flx.Row = flx.Rows.Insert(mRow).Index
        SetGrdSrNos(flx)
    End Sub

    ''' <summary>
    ''' Fills the item list with every item, as the twin handwork outward's: code, name, sale rate,
    ''' description and stock shown, the other columns kept hidden for SelectItem.
    ''' </summary>
    Private Sub RefreshItemList()
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim dt As DataTable = Services.GetItemMasterForLister(COMPANY_ID, Me.txtmsk_Date.Text, False, CONN, False, "", "", "").Tables(0)
            pnl_ItemList.Width = 900
            With flx_ItemList
                .DataSource = Nothing
                .DataSource = dt
                For xc As Integer = 0 To .Cols.Count - 1
                    Select Case .Cols(xc).Name.ToUpper
                        Case "CODE" : .Cols(xc).Width = 100
                        Case "ITEMNAME" : .Cols(xc).Width = 400
                        Case "SALERATE" : .Cols(xc).Width = 80 : .Cols(xc).Format = COMPANY_DESIMALS_FORMAT
                        Case "DESCRIPTION" : .Cols(xc).Width = 200
                        Case "STOCK" : .Cols(xc).Width = 100 : .Cols(xc).Format = COMPANY_DESIMALS_FORMAT
                        Case Else : .Cols(xc).Visible = False
                    End Select
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshItemList")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "Layout"
    ''' <summary>
    ''' Lays the window out on every resize and on Load (once its boxes are scaled to the screen's
    ''' font), as the twin handwork outward's AlignCtrl does (the
    ''' designer leaves the notes, despatch, add/less and transaction boxes over the entry grid): the
    ''' buttons at the bottom, the add/less and transaction boxes above them, the despatch box above
    ''' those, the notes box right of the entry box, and the entry box filling the rest under the
    ''' header boxes, its totals row at its foot.
    ''' </summary>
    Private Sub AlignCtrl()
        Try
            flx_ETotals.Height = 22
            gp_ctrls.Left = 2 : gp_ctrls.Top = Me.ClientSize.Height - gp_ctrls.Height - 2
            gp_addless.Left = 2 : gp_addless.Top = gp_ctrls.Top - gp_addless.Height - 1
            gp_trans.Left = gp_addless.Left + gp_addless.Width + 2 : gp_trans.Top = gp_addless.Top
            gp_entry.Left = 2 : gp_entry.Top = gp_pro.Top + gp_pro.Height + 1
            gp_notes.Left = Me.ClientSize.Width - gp_notes.Width - 2 : gp_notes.Top = gp_entry.Top
            gp_entry.Width = gp_notes.Left - gp_entry.Left - 2
            gp_despatch.Left = 2 : gp_despatch.Top = gp_addless.Top - gp_despatch.Height - 1 : gp_despatch.Width = gp_entry.Width
            gp_entry.Height = gp_despatch.Top - gp_entry.Top - 2
            flx_Entry.Top = 20 : flx_Entry.Left = 3 : flx_Entry.Width = gp_entry.Width - flx_Entry.Left - 3
            flx_ETotals.Top = gp_entry.Height - flx_ETotals.Height - 3 : flx_ETotals.Left = flx_Entry.Left : flx_ETotals.Width = flx_Entry.Width
            flx_Entry.Height = flx_ETotals.Top - flx_Entry.Top - 2
        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrl")
        End Try
    End Sub

    Private Sub hndwinwardform_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize, Me.Load
        AlignCtrl()
    End Sub
#End Region

#Region "Voucher lister"
    ''' <summary>
    ''' Shows (filled, as the twin handwork outward's, with the reference account's pending handwork
    ''' outward vouchers) or hides the pending voucher lister; while it shows, the rest of the form is
    ''' disabled. pSelect enables the Select link; pFocusRef returns focus to the reference box on
    ''' hiding; pFilter is kept in the challan search box.
    ''' </summary>
    Private Sub ShowVoucherLister(ByVal pShow As Boolean, ByVal pSelect As Boolean, ByVal pFocusRef As Boolean, ByVal pFilter As String)
        ll_select.Enabled = pSelect
        If pShow Then
            flx_inw_vhers.Rows.Count = 1 : flx_inw_items.Rows.Count = 1
            Dim dt As New DataTable
            Using da As New MySqlDataAdapter("SELECT billmaster.TrnasID AS BILL_ID, billmaster.BillDate AS CHDATE, billmaster.Bill AS CHALLNNO, billmaster.VoucherNo AS VOUCHER, billmaster.lotno AS DESIGN, COUNT(T.TRNASID) AS ITEMS, accountmaster.AcName AS PARTY, IFNULL(menumaster.menudesc,'') AS MENU, billmaster.AcTrnasID AS ACTRANSID FROM billmaster INNER JOIN " & IIf(_READ_TABLE = "BTRANS", "btrans", "ctrans").ToString & " T ON (T.BILLTRANSID=billmaster.TrnasID) INNER JOIN accountmaster ON (accountmaster.TrnasID=billmaster.AcTrnasID) LEFT JOIN menumaster ON (menumaster.menutype=billmaster.MenuType) WHERE (billmaster.CoID=@co) AND (billmaster.takacleared<>'1') AND (billmaster.AcTrnasID=@ac) AND (billmaster.MenuType BETWEEN 5201 AND 5299) GROUP BY billmaster.TrnasID ORDER BY billmaster.BillDate, billmaster.VoucherNo;", CONN)
                da.SelectCommand.Parameters.AddWithValue("@co", COMPANY_ID)
                da.SelectCommand.Parameters.AddWithValue("@ac", REF_ACCOUNT)
                da.Fill(dt)
            End Using
            With flx_inw_vhers
                For Each dr As DataRow In dt.Rows
                    Dim r As Integer = .Rows.Add().Index
                    .Item(r, grdcol.SRNO) = r : .Item(r, grdcol.SEL) = False : .Item(r, grdcol.CHDATE) = Format(dr("CHDATE"), "dd/MM/yyyy")
                    .Item(r, grdcol.CHALLNNO) = dr("CHALLNNO") : .Item(r, grdcol.VOUHCER) = dr("VOUCHER") : .Item(r, grdcol.DESIGN) = dr("DESIGN")
                    .Item(r, grdcol.ITEMS) = dr("ITEMS") : .Item(r, grdcol.PATYNAME) = dr("PARTY") : .Item(r, grdcol.MENU) = dr("MENU")
                    .Item(r, grdcol.BILL_ID) = dr("BILL_ID") : .Item(r, grdcol.ACTRANSID) = dr("ACTRANSID")
                Next
            End With
            gp_vhlister.BringToFront()
            gp_vhlister.Visible = True
            If pFilter.Length > 0 Then TXT_SRCH_CHALN.Text = pFilter
            flx_inw_vhers.Focus()
        Else
            gp_vhlister.SendToBack() : gp_vhlister.Visible = False
        End If
        For Each g As Control In New Control() {gp_pro, gp_vhr, gp_chlan, gp_entry, gp_ref_vhers, gp_ctrls, gp_despatch, gp_addless, gp_trans, gp_notes}
            g.Enabled = Not gp_vhlister.Visible
        Next
        ' The reference box can take the focus only once its group is enabled again.
        If Not pShow And pFocusRef Then txt_ref_vhno.Focus()
    End Sub

    ''' <summary>Copies the checked item rows of the lister into the entry grid and closes the lister.</summary>
    Private Sub SelectVhItems()
        Dim selCol As Integer = flx_inw_items.Cols("SEL").Index
        Dim r As Integer
        With flx_Entry
            .Rows.Count = 1
            For i As Integer = 1 To flx_inw_items.Rows.Count - 1
                If CBool(IIf(flx_inw_items.Item(i, selCol) Is Nothing OrElse IsDBNull(flx_inw_items.Item(i, selCol)), False, flx_inw_items.Item(i, selCol))) Then
                    r = .Rows.Add().Index
                    For c As Integer = 1 To flx_inw_items.Cols.Count - 1
                        If c <> selCol AndAlso SearchColumns(flx_inw_items.Cols(c).Name) Then .Item(r, flx_inw_items.Cols(c).Name) = flx_inw_items.Item(i, c)
                    Next
                    EvaluatateFormulaAndTotals(r)
                End If
            Next
            SetGrdSrNos(flx_Entry)
        End With
        CalculateNETAmount(True)
        ShowVoucherLister(False, False, True, "")
    End Sub

    ''' <summary>After a bill is removed: a new bill is started and the next voucher number shown.</summary>
    Private Sub SetVoucherClearance()
        PrepareToNewBill(False)
    End Sub
#End Region

    ''' <summary>
    ''' Loads the bill whose TrnasID is in txt_bill.Tag: its header from billmaster, its items from
    ''' the read table (btrans or ctrans) into flx_Entry and its add/less rows; the form is then in
    ''' edit mode, its Previous / Next set for the bill.
    ''' </summary>
    Private Sub PrepareToLoadBill()
        Dim billID As Integer = CInt(Val(txt_bill.Tag))
        If billID = 0 Then Exit Sub
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim hdr As New DataTable
            Using da As New MySqlDataAdapter("SELECT * FROM billmaster WHERE TrnasID=@id AND CoID=@co AND MenuType=@mt", CONN)
                da.SelectCommand.Parameters.AddWithValue("@id", billID)
                da.SelectCommand.Parameters.AddWithValue("@co", COMPANY_ID)
                da.SelectCommand.Parameters.AddWithValue("@mt", MENU_TYPE)
                da.Fill(hdr)
            End Using
            If hdr.Rows.Count = 0 Then Exit Sub
            Dim h As DataRow = hdr.Rows(0)
            EDIT_MODE = True
            txt_VucherNo.Text = h("VoucherNo").ToString
            txt_bill.Text = h("Bill").ToString
            txt_challan.Text = h("Challn").ToString
            txtmsk_Date.Text = Format(CDate(h("BillDate")), "dd/MM/yyyy")
            txt_Account.Tag = h("AcTrnasID") : txt_Account.Text = Services.GetAccountName(CInt(h("AcTrnasID")), CONN, False)
            txt_MainAc.Tag = h("mnuAcTransID") : txt_MainAc.Text = Services.GetAccountName(CInt(h("mnuAcTransID")), CONN, False)
            txt_remarks.Text = h("Remarks").ToString
            Dim items As New DataTable
            Using da As New MySqlDataAdapter("SELECT * FROM " & IIf(_READ_TABLE = "CTRANS", "ctrans", "btrans").ToString & " WHERE BILLTRANSID=@id", CONN)
                da.SelectCommand.Parameters.AddWithValue("@id", billID)
                da.Fill(items)
            End Using
            With flx_Entry
                .Rows.Count = 1
                For Each ir As DataRow In items.Rows
                    Dim r As Integer = .Rows.Add().Index
                    For Each dc As DataColumn In items.Columns
                        If SearchColumns(dc.ColumnName) Then .Item(r, FindColumn(dc.ColumnName)) = ir(dc)
                    Next
                    EvaluatateFormulaAndTotals(r)
                Next
                SetGrdSrNos(flx_Entry)
            End With
            LoadBillAddLessTrasactions(billID)
            CalculateNETAmount(True)
            ManagePreNextButns()
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToLoadBill")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#Region "Header validation (also run by ValidateChallan with Nothing arguments)"
    Private Sub txt_MainAc_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_MainAc.Validating
        If txt_MainAc.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_MainAc, "Menu account can't be blank.")
        ElseIf Val(txt_MainAc.Tag) = 0 Then
            ErrProvdr.SetError(txt_MainAc, "Invalid Menu account Key.")
        Else
            ErrProvdr.SetError(txt_MainAc, "")
        End If
    End Sub

    Private Sub txt_Account_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Account.Validating
        If txt_Account.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_Account, "Handwork account can't be blank.")
        ElseIf Val(txt_Account.Tag) = 0 Then
            ErrProvdr.SetError(txt_Account, "Invalid Handwork account Key.")
        Else
            ErrProvdr.SetError(txt_Account, "")
        End If
    End Sub

    Private Sub txt_Bill_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_bill.Validating
        If txt_bill.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_bill, "Invalid Bill Number reference." & vbNewLine & "Bill Number should be provided.")
        ElseIf EntryExist("billmaster", "AcTrnasID=" & Val(txt_Account.Tag) & " AND Bill='" & MySqlHelper.EscapeString(txt_bill.Text.Trim.ToUpper) & "' AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE & " AND TrnasID<>" & Val(txt_bill.Tag), CONN, False) <> 0 Then
            ErrProvdr.SetError(txt_bill, "Ambiguous Bill reference detected." & vbNewLine & "A Bill, with this reference already exist.")
        Else
            If txt_challan.Text.Trim.Length = 0 Then txt_challan.Text = txt_bill.Text.Trim
            ErrProvdr.SetError(txt_bill, "")
        End If
    End Sub

    Private Sub txtmsk_Date_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtmsk_Date.Validating
        If Not VALIDATOR.ValidateTrasactionDate(txtmsk_Date.Text, COMPANY_ID, CONN, MENU_TYPE, True, False, True) Then
            ErrProvdr.SetError(txtmsk_Date, "Invalid Date.")
        Else
            txt_msk_lrdate.Text = txtmsk_Date.Text
            txtmsk_chDate.Text = txtmsk_Date.Text
            ErrProvdr.SetError(txtmsk_Date, "")
        End If
    End Sub
#End Region

#Region "Handlers named in EVENTS.md"
    ''' <summary>Saves the bill: header (insert or update), items and add/less rows, then starts a new bill.</summary>
    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click
        If Not ValidateChallan() Then Exit Sub
        Dim billID As Integer
        If Val(txt_bill.Tag) > 0 Then
            billID = CInt(Val(txt_bill.Tag))
            If Not UpdateBillMaster(billID) Then Exit Sub
        Else
            billID = SaveInBillMaster()
            If billID <= 0 Then Exit Sub
        End If
        If SaveBillTransactions(billID) Then PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Refresh.Click
        RefreshData()
        RefreshItemList()
    End Sub

    ''' <summary>The buttons show in the form's highlight colour while they have the focus.</summary>
    Private Sub btn_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Enter, btn_Next.Enter, btn_Previous.Enter, btn_Print.Enter, btn_Refresh.Enter, btn_Save.Enter, btn_copybill.Enter
        CType(sender, Button).BackColor = _BCKCOLOR
    End Sub

    Private Sub btn_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Leave, btn_Next.Leave, btn_Previous.Leave, btn_Print.Leave, btn_Refresh.Leave, btn_Save.Leave, btn_copybill.Leave
        CType(sender, Button).BackColor = SystemColors.Control
        CType(sender, Button).UseVisualStyleBackColor = True
    End Sub

    ''' <summary>Enter moves on to the next field, as in the other boxes of the form.</summary>
    Private Sub txt_NextOnEnter_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_broker.KeyPress, txt_case_no.KeyPress, txt_cases.KeyPress, txt_delivto.KeyPress, txt_desti.KeyPress, txt_dhara.KeyPress, txt_freight.KeyPress, txt_lrno.KeyPress, txt_msk_lrdate.KeyPress, txt_pdays.KeyPress, txt_remarks.KeyPress, txt_weight.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub cmb_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cmb_haste.KeyDown, cmb_transport.KeyDown, txt_ref_vhno.KeyDown
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub msk_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txt_msk_lrdate.Enter, txtmsk_Date.Enter, txtmsk_chDate.Enter
        CType(sender, MaskedTextBox).SelectAll()
    End Sub

    Private Sub flx_AddLess_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_AddLess.AfterEdit
        CalculateNETAmount(False)
    End Sub

    Private Sub ll_cancel_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles ll_cancel.LinkClicked
        ShowVoucherLister(False, False, True, "")
    End Sub

    Private Sub ll_select_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles ll_select.LinkClicked
        SelectVhItems()
    End Sub
#End Region
End Class
