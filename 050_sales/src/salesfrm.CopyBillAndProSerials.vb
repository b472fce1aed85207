' Copies the open sales bill to another company and menu, and edits the comma-separated product
' serial list held in the item grid's ITEMSRNO cell. btn_copybill calls ShowCopy, which locks the
' main entry areas and fills the company and menu combos. Picking a company or menu stores the
' chosen values in the combo Tags and in Label1.Tag and Label2.Tag, then recalculates the voucher
' and bill numbers through SetVoucherBill. btn_cop_copy then either reopens the items in a new
' salesfrm or saves master, item and add/less rows in that order, each step only after the one
' before it succeeds. For serials, the ITEMSRNO cell button opens flxProSrNo filled from the cell,
' and btnPSOK joins the rows back into the cell.
Imports MySql.Data.MySqlClient
Imports Microsoft.VisualBasic.Interaction
Imports C1.Win.C1FlexGrid
Imports accountLister.listerfrm

Partial Public Class salesfrm
    Inherits Form

    ''' <summary>
    ''' Toggles between the copy panel and normal editing by disabling every entry group and action
    ''' button while the panel is shown.
    ''' </summary>
    Private Sub ShowCopy(ByVal mShow As Boolean)
        gpBx_Head_1.Enabled = Not (mShow)
        gpBx_Entry.Enabled = Not (mShow)
        gpBx_AddLess.Enabled = Not (mShow)
        gbBx_Misc.Enabled = Not (mShow)
        pnl_flxMic.Enabled = Not (mShow)
        btn_copybill.Enabled = Not (mShow)
        btn_Refresh.Enabled = Not (mShow)
        btn_Print.Enabled = Not (mShow)
        btn_Previous.Enabled = Not (mShow)
        btn_Next.Enabled = Not (mShow)
        btn_Save.Enabled = Not (mShow)
        If mShow Then
            ' LoadMenus must fill cmb_cop_menu before SetMenus runs, because SetMenus picks its
            ' entry by exact description; SetMenus does nothing unless rb_cop_menu is checked.
            LoadCompanies()
            LoadMenus()
            SetMenus()
            ' Centres the panel on the form, e.g. a form 1000 wide and a panel 400 wide gives Left
            ' = 300.
            gp_copyopt.Left = (Me.Width - gp_copyopt.Width) / 2
            gp_copyopt.Top = (Me.Height - gp_copyopt.Height) / 2
            gp_copyopt.BringToFront()
            rb_cop_items.Focus()
            BTN_BILL_ARNGE.Enabled = EnableGenerateInv()
        End If
        ' Visibility is set last, so the panel is positioned and populated before it appears.
        gp_copyopt.Visible = mShow
    End Sub
    Private Sub LoadCompanies()
        Dim CompDt As New DataTable
        Dim sqlQry As String = "SELECT TrnasID,CoName FROM companymaster ORDER BY CoName;"
        Try
            Using SDA As New MySqlDataAdapter(sqlQry, conn)
                SDA.Fill(CompDt)
            End Using
            With cmb_cop_co
                .BeginUpdate()
                .Items.Clear()
                For Each dr As DataRow In CompDt.Rows
                    .Items.Add(New ItemData2(dr.Item("CoName"), dr.Item("TrnasID")))
                Next
                .EndUpdate()
                ' Label1.Tag keeps the last company picked in this panel, so reopening restores
                ' it; otherwise the form's own company (_CompanyID) is selected by name.
                If Label1.Tag.ToString.Trim.Length > 0 Then
                    ' FindStringExact returns -1 when no name matches, leaving nothing selected;
                    ' any real selection fires cmb_cop_co_SelectedIndexChanged, which sets the Tag
                    ' and refreshes the numbers.
                    .SelectedIndex = .FindStringExact(Label1.Tag.ToString)
                Else
                    .SelectedIndex = .FindStringExact(Services.GetCompanyName(_CompanyID, conn, ""))
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadCompanies")
        Finally
            CompDt.Dispose()
        End Try
    End Sub
    Private Sub LoadMenus()
        Dim dt As New DataTable
        ' Only menu types in these five ranges can be copied to; SetVoucherBill gives the 201–299
        ' range its own bill numbering.
        Dim SqlQuery As String = "SELECT MenuType,MenuDesc FROM menumaster WHERE (MenuType BETWEEN 101 AND 199) OR (MenuType BETWEEN 201 AND 299) OR (MenuType BETWEEN 601 AND 699) or (MenuType BETWEEN 701 AND 799) or (MenuType BETWEEN 8201 AND 8299) ORDER BY MenuType;"
        Try
            Using mysqlDB As New MySqlDataAdapter(SqlQuery, conn)
                mysqlDB.Fill(dt)
            End Using
            With cmb_cop_menu
                .BeginUpdate()
                .Items.Clear()
                For Each dr As DataRow In dt.Rows
                    .Items.Add(New ItemData2(dr.Item("MenuDesc"), dr.Item("MenuType")))
                Next
                .EndUpdate()
                If Label2.Tag.ToString.Trim.Length > 0 Then
                    .SelectedIndex = .FindStringExact(Label2.Tag.ToString)
                Else
                    ' With no remembered menu the first row is taken, which is the lowest MenuType
                    ' because of the ORDER BY.
                    .SelectedIndex = 0
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadMenus")
        Finally
            dt.Dispose()
        End Try
    End Sub
    Private Sub btn_cop_copy_Click(sender As Object, e As EventArgs) Handles btn_cop_copy.Click
        ' The items option copies no rows here: a new salesfrm is opened with this form's item
        ' grid as ITEM_GRID and the current account, and this form is then closed.
        If rb_cop_items.Checked Then
            Me.Cursor = Cursors.WaitCursor

            Dim sales As New salesfrm(MdiParent, Services.GetConnectedDatabaseName, _CompanyID, _AcYear, _UserID, _EPTemplateID, REFERENCE_AC_ID, _CoNature, False) With {
                    .ITEM_GRID = flx_Entry
                }
            sales.ShowMeNow(_mnuName, _mnuMasterAcID, _mnuType, _mnuAccountName, _parantMenu, _ewaygen, txt_Account.Text, Val(txt_Account.Tag))
            Me.Close()
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        If CopyValidation(txt_cop_vher.Text, txt_cop_bill.Text, cmb_cop_co.Tag, cmb_cop_menu.Tag) Then
            ' The voucher number is read again from billmaster right before saving, so the saved
            ' value reflects the table at that moment, not when the panel opened.
            txt_cop_vher.Text = Services.GetMaxNo("billmaster", "VoucherNo", "CoID=" & cmb_cop_co.Tag & " AND  MenuType=" & cmb_cop_menu.Tag, conn)
            ' A positive bNo is required before any detail rows are written; items and then
            ' add/less rows are saved against it, and the success message appears only if all
            ' three steps return success.
            Dim bNo As Integer = SaveInBillMaster(txt_cop_acc.Tag, txt_cop_vher.Text, txt_cop_bill.Text, cmb_cop_co.Tag, cmb_cop_menu.Tag, gp_copyopt.Tag, txt_cop_mnuac.Tag)
            If bNo > 0 Then
                If SaveBillTransactions(bNo, cmb_cop_co.Tag, cmb_cop_menu.Tag, txt_cop_acc.Tag) Then
                    If SaveBillAddLessTransactions(bNo, cmb_cop_co.Tag) Then
                        ' Cancel hides the panel and re-enables the form before Refresh runs, so
                        ' the refresh acts on an unlocked form.
                        btn_cop_cancel.PerformClick()
                        btn_Refresh.PerformClick()
                        MessageBox.Show("Bill has been copied to " + cmb_cop_co.Text + " and its Voucher No." + txt_cop_vher.Text + "." & vbCrLf & "Update this bill to post in account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Passes only when no billmaster row has the same bill number for the target CoID and
    ''' MenuType; a duplicate shows a warning and focuses the bill box, and any exception also
    ''' yields False.
    ''' </summary>
    Private Function CopyValidation(ByVal mVhno As Integer, ByVal mBill As String, ByVal mCoid As Integer, ByVal mMenuType As Integer) As Boolean
        CopyValidation = False
        Try
            ' A null bill is treated as an empty string and the value is escaped before it is
            ' placed in the filter.
            If Services.EntryExist("billmaster", " Bill='" & MySqlHelper.EscapeString(If(mBill, "")) & "' and CoID=" & mCoid & " and MenuType=" & mMenuType, conn, False) > 0 Then
                MessageBox.Show("Bill Number already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_cop_bill.Focus()
                Exit Function
            End If
            CopyValidation = True
        Catch ex As Exception
            CopyValidation = False
            Exceptions(ex.Message, "CopyValidation")
        End Try
    End Function
    Private Sub btn_cop_cancel_Click(sender As Object, e As EventArgs) Handles btn_cop_cancel.Click
        ShowCopy(False)
    End Sub
    Private Sub rb_cop_menu_CheckedChanged(sender As Object, e As EventArgs) Handles rb_cop_menu.CheckedChanged
        ' The copy controls are usable only in menu mode; checking it re-runs SetMenus and
        ' SetVoucherBill so the panel reflects the current selection.
        If rb_cop_menu.Checked Then
            pnl_cop.Enabled = True
            SetMenus()
            SetVoucherBill()
            cmb_cop_co.Focus()
        Else
            pnl_cop.Enabled = False
            rb_cop_items.Focus()
        End If
    End Sub
    Private Sub cmb_cop_co_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_cop_co.SelectedIndexChanged
        With cmb_cop_co
            If .SelectedIndex < 0 Then Exit Sub
            Dim Item As ItemData2 = .Items(.SelectedIndex)
            ' The Tag is what later goes into the CoID filters and the save calls, and Label1.Tag
            ' remembers the name for the next LoadCompanies.
            cmb_cop_co.Tag = Item.b
            Label1.Tag = Item.Name
            SetVoucherBill()
        End With
    End Sub
    Private Sub cmb_cop_menu_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_cop_menu.SelectedIndexChanged
        With cmb_cop_menu
            If .SelectedIndex < 0 Then Exit Sub
            Dim Item As ItemData2 = .Items(.SelectedIndex)
            cmb_cop_menu.Tag = Item.b
            Label2.Tag = Item.Name
            ' SetMenus re-selects this combo by description; when that finds the same index, no
            ' further change event is raised, so the handler does not repeat.
            SetMenus(cmb_cop_menu.Tag)
            SetVoucherBill()
        End With
    End Sub
    Private Sub SetMenus(Optional ByVal mMenuType As Integer = 0)
        Dim dt As New DataTable
        Try
            If rb_cop_menu.Checked = False Then Exit Sub
            ' Zero means use this form's own menu (_mnuType); any other argument only signals that
            ' cmb_cop_menu.Tag should be used instead of the argument's value.
            If mMenuType = 0 Then
                dt = Services.GetMenuWithEPT(_mnuType, conn)
            Else
                dt = Services.GetMenuWithEPT(cmb_cop_menu.Tag, conn)
            End If
            If dt.Rows.Count > 0 Then
                cmb_cop_menu.SelectedIndex = cmb_cop_menu.FindStringExact(dt.Rows(0).Item("MenuDesc"))
                txt_cop_mnuac.Text = dt.Rows(0).Item("MenuAcName")
                txt_cop_mnuac.Tag = dt.Rows(0).Item("AcTrnasID")
                ' Label16.Tag holds the account last picked through the copy lister; while it is 0
                ' the copy defaults to the bill's own account.
                If Val(Label16.Tag) = 0 Then
                    txt_cop_acc.Tag = txt_Account.Tag
                    txt_cop_acc.Text = txt_Account.Text
                Else
                    txt_cop_acc.Tag = Val(Label16.Tag)
                    txt_cop_acc.Text = Services.GetAccountName(txt_cop_acc.Tag, conn, True)
                End If
                ' The ept_id is parked in gp_copyopt.Tag and passed to SaveInBillMaster when
                ' copying.
                gp_copyopt.Tag = dt.Rows(0).Item("ept_id")
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetMenus")
        Finally
            dt.Dispose()
        End Try
    End Sub
    Private Sub SetVoucherBill()
        Dim dt As New DataTable
        Dim VoucherNo As String = ""
        ' Falls back to the form's own menu when no target menu is chosen. Example: Tag 205 is in
        ' 201–299, so the bill number is read from billmaster's billno; Tag 101 reuses the current
        ' txt_Bill text.
        Dim mType As Integer = IIf(Val(cmb_cop_menu.Tag) = 0, _mnuType, cmb_cop_menu.Tag)
        Try
            txt_cop_vher.Text = Services.GetMaxNo("billmaster", "VoucherNo", "CoID=" & cmb_cop_co.Tag & " AND  MenuType=" & mType, conn)
            If mType >= 201 And mType <= 299 Then
                txt_cop_bill.Text = Services.GetMaxNo("billmaster", "billno", "CoID=" & cmb_cop_co.Tag & " AND  MenuType=" & mType, conn)
            Else
                txt_cop_bill.Text = txt_Bill.Text
            End If
            ' The copy keeps the source bill's date.
            txt_cop_date.Text = txtmsk_Date.Text
        Catch ex As Exception
            Exceptions(ex.Message, "SetVoucherBill")
        Finally
            dt.Dispose()
        End Try
    End Sub
    Private Sub txt_cop_acc_TextChanged(sender As Object, e As EventArgs) Handles txt_cop_acc.TextChanged
        Dim accLister As New accountLister.listerfrm
        Dim dt As New DataTable
        Try
            ' Typing the first character opens the account lister, filtered by that character, the
            ' target company and the menu account.
            If txt_cop_acc.Text.Length = 1 Then
                dt = accLister.LoadLister(MdiParent, 0, txt_cop_acc.Text, "0", Val(cmb_cop_co.Tag), conn, , Val(txt_cop_mnuac.Tag))
                If dt.Rows.Count > 0 Then
                    txt_cop_acc.Tag = dt.Rows(0).Item("TrnasID")
                    ' Setting Text re-enters this handler; Label16.Tag records the pick for
                    ' SetMenus, and the simulated Tab moves focus on.
                    txt_cop_acc.Text = dt.Rows(0).Item("Account")
                    Label16.Tag = dt.Rows(0).Item("TrnasID")
                    SendKeys.SendWait("{TAB}")
                End If
            ElseIf txt_cop_acc.Text.Trim.Length = 0 Then
                ' Clearing the box resets the account id to 0.
                txt_cop_acc.Tag = 0
            End If
        Catch ex As Exception
            Exceptions(ex.Message, Me.Name + " -> " + "Select Account - Copy")
        Finally
            accLister.Dispose()
            dt.Dispose()
        End Try
    End Sub
    Private Sub btn_copybill_Click(sender As Object, e As EventArgs) Handles btn_copybill.Click
        ShowCopy(True)
    End Sub

    Private Sub ShowProSerialList(ByVal mShow As Boolean, ByVal CloseAfterEntry As Boolean)
        Dim mColi As Integer = FindColumn("ITEMSRNO")
        Try
            If mShow Then
                ' Places the serial panel under the current ITEMSRNO cell; Panel2.Top and the
                ' fixed 82 offset convert grid coordinates into form coordinates.
                gpBoxProSrNo.Left = flx_Entry.Cols(mColi).Left + 4
                gpBoxProSrNo.Top = Panel2.Top + flx_Entry.GetCellRect(flx_Entry.Row, mColi).Bottom + 82
                SetProSerials(flx_Entry.Row, mColi)
                gpBoxProSrNo.Visible = True
                gpBoxProSrNo.BringToFront()
                flxProSrNo.Focus()
            Else
                gpBoxProSrNo.Visible = False
                ' On close, focus moves to the column after ITEMSRNO so entry continues along the
                ' row.
                flx_Entry.Col = mColi + 1
                flx_Entry.Focus()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowProSerialList")
        End Try
    End Sub
    Private Sub flx_Entry_CellButtonClick(sender As Object, e As RowColEventArgs) Handles flx_Entry.CellButtonClick
        Try
            With flx_Entry
                If e.Col = FindColumn("ITEMSRNO") Then
                    ShowProSerialList(True, False)
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "Click")
        End Try
    End Sub
    Private Sub btnPSOK_Click(sender As Object, e As EventArgs) Handles btnPSOK.Click
        Dim mColi As Integer = FindColumn("ITEMSRNO")
        Dim ProSerials As String = ""
        Try
            With flxProSrNo
                ' Row 0 is the header and column 0 holds the running number, so only column 1 of
                ' data rows is read. Example: "a1", blank, "b2" gives "a1,b2," and then "A1,B2"
                ' after trimming and upper-casing.
                For ci As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(ci, 1).Trim.Length > 0 Then
                        ProSerials += .GetDataDisplay(ci, 1).Trim + ","
                    End If
                Next
                ' The trailing comma is trimmed only when at least one serial exists; with none,
                ' an empty string is written and the cell is cleared.
                If ProSerials.Contains(",") Then
                    ProSerials = Mid(ProSerials, 1, ProSerials.Length - 1)
                End If
                flx_Entry(flx_Entry.Row, mColi) = ProSerials.ToUpper
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "Serial OK")
        Finally
            ' Runs in Finally so the panel closes even if building the list fails.
            ShowProSerialList(False, True)
        End Try
    End Sub
    Private Sub SetProSerials(ByVal mRow As Integer, ByVal mCol As Integer)
        Dim ProSrno() As String
        Dim srno As Integer = 0
        Try
            ' Setting Rows.Count to 1 clears all data rows and keeps the header.
            flxProSrNo.Rows.Count = 1
            ' An empty cell gives a single blank row numbered "001", ready for typing.
            If flx_Entry.GetDataDisplay(mRow, mCol).Trim.Length = 0 Then
                srno = flxProSrNo.Rows.Add.Index
                flxProSrNo(srno, 0) = srno.ToString("000")
                flxProSrNo.Row = srno
                flxProSrNo.Col = 1
                flxProSrNo.Focus()
                Exit Sub
            End If
            ' Each comma-separated part gets its own numbered row, e.g. "A1,B2" fills 001 and 002,
            ' and a blank row 003 is added after them for the next serial.
            ProSrno = flx_Entry.GetDataDisplay(mRow, mCol).Split(","c)
            If ProSrno.Length > 0 Then
                flxProSrNo.Rows.Count = ProSrno.Length + 1
                For i As Integer = 0 To ProSrno.Length - 1
                    srno += 1
                    flxProSrNo(srno, 0) = srno.ToString("000")
                    flxProSrNo(srno, 1) = ProSrno(i)
                Next
                srno = flxProSrNo.Rows.Add.Index
                flxProSrNo(srno, 0) = srno.ToString("000")
                flxProSrNo.Row = srno
                flxProSrNo.Col = 1
                flxProSrNo.Focus()
            Else
                srno = flxProSrNo.Rows.Add.Index
                flxProSrNo(srno, 0) = srno.ToString("000")
                flxProSrNo.Row = srno
                flxProSrNo.Col = 1
                flxProSrNo.Focus()
            End If
            flxProSrNo.Focus()
        Catch ex As Exception
            Exceptions(ex.Message, "SetProSerials")
        Finally
            Erase ProSrno
        End Try
    End Sub
    Private Sub flxProSrNo_AfterEdit(sender As Object, e As RowColEventArgs) Handles flxProSrNo.AfterEdit
        ' Leaving a serial blank commits the list through btnPSOK; otherwise the cursor moves
        ' down, and a new numbered row is added when the edited row was the last.
        If e.Col = 1 Then
            Dim srno As Integer = 0
            If flxProSrNo.GetDataDisplay(e.Row, 1).Trim.Length = 0 Then
                btnPSOK.PerformClick()
            End If
            If e.Row = flxProSrNo.Rows.Count - 1 Then
                srno = flxProSrNo.Rows.Add.Index
                flxProSrNo(srno, 0) = srno.ToString("000")
                flxProSrNo.Row = srno

            Else
                flxProSrNo.Row = e.Row + 1
            End If
            flxProSrNo.Col = 1
            flxProSrNo.Focus()
        End If
    End Sub
    Private Sub flxProSrNo_KeyDown(sender As Object, e As KeyEventArgs) Handles flxProSrNo.KeyDown
        If e.Control = False And e.Shift = False Then
            ' Insert without Ctrl or Shift adds a first data row, but only when the grid holds
            ' just the header.
            If e.KeyCode = Keys.Insert Then
                If flxProSrNo.Rows.Count = 1 Then
                    Dim srno As Integer = flxProSrNo.Rows.Add.Index
                    flxProSrNo(srno, 0) = srno.ToString("000")
                    flxProSrNo.Row = srno
                    flxProSrNo.Col = 1
                    flxProSrNo.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub txtmsk_Date_Leave(sender As Object, e As EventArgs) Handles txtmsk_Date.Leave
        ' For a new entry only, leaving the date field copies its text into txtmsk_chDate; in edit
        ' mode that field is left untouched.
        If EditMode = False Then
            txtmsk_chDate.Text = txtmsk_Date.Text
        End If
    End Sub
    Private Sub btn_Print_KeyPress(sender As Object, e As KeyPressEventArgs) Handles btn_Print.KeyPress
        ' Keys.Escape has the value 27, matching the Escape character code, so pressing Escape on
        ' the print button returns focus to the bill number box.
        If Asc(e.KeyChar) = Keys.Escape Then
            txt_Bill.Focus()
        End If
    End Sub
End Class
