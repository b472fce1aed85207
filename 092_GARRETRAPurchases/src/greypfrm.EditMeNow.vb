' Runs the edit path of a purchase voucher form and its pending-order lister. EditMeNow prepares
' state, runs CommonSettings and loads an existing bill. The FormClosed handler releases the
' reservations keyed by Me.Tag and disposes shared objects. The lister pairs two grids: checking a
' voucher in flx_inw_vhers loads its items into flx_inw_items, whose columns mirror flx_Entry, and
' SelectVhItems copies the checked items into flx_Entry. The grdcol indices serve both lister
' grids, so SEL sits at column 1 in each. KeyDown routes shortcuts to save, print, navigation,
' deletion and the lister.
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common.Enumerations

Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form
#Region " Voucher listers handler"
    ''' <summary>
    ''' Builds both lister grids and sizes the lister group box. It does nothing without a reference
    ''' account, because the lister only lists pending orders for that account.
    ''' </summary>
    Private Sub SetVoucherLister()
        If REFERENCE_ACCOUNT_ID <= 0 Then Return
        Try
            Dim ColIndex As Integer, wdth_vhers As Integer, wdth_items As Integer
            ' These indices are also used on flx_inw_items, where the SEL column is inserted at
            ' position 1 below, so grdcol.sel must stay 1 for SelectVhItems to read the right
            ' checkbox.
            With grdcol
                .srno = 0
                .sel = 1
                .orderdt = 2
                .ordervh = 3
                .vendor = 4
                .billid = 5
                .menu = 6
                .menutype = 7
                .vendorid = 8
            End With
            With flx_inw_vhers
                .SelectionMode = SelectionModeEnum.Row
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 9
                .Cols.Fixed = 1
                .Cols(grdcol.srno).Caption = "SrNo" : .Cols(grdcol.sel).Caption = "SEL" : .Cols(grdcol.ordervh).Caption = "Voucher" : .Cols(grdcol.orderdt).Caption = "Date" : .Cols(grdcol.vendor).Caption = "Vendor" : .Cols(grdcol.billid).Caption = "billid" : .Cols(grdcol.menu).Caption = "Menu" : .Cols(grdcol.menutype).Caption = "MenuType" : .Cols(grdcol.vendorid).Caption = "vendorid"
                .Cols(grdcol.srno).Width = 45 : .Cols(grdcol.sel).Width = 40
                .Cols(grdcol.ordervh).Width = 60
                .Cols(grdcol.orderdt).Width = 80
                .Cols(grdcol.vendor).Width = 200
                .Cols(grdcol.billid).Width = 10
                .Cols(grdcol.menu).Width = 150
                .Cols(grdcol.vendorid).Width = 10
                .Cols(grdcol.sel).DataType = GetType(Boolean)
                ' The bill id, menu type and vendor id stay in hidden columns so that AfterEdit
                ' and SelectVhItems can read them without the user seeing them.
                .Cols(grdcol.billid).Visible = False : .Cols(grdcol.menutype).Visible = False : .Cols(grdcol.vendorid).Visible = False
            End With
            ' The item grid copies every flx_Entry column, keeping its name, type, format,
            ' UserData and header caption, so SelectVhItems can move values between the two grids
            ' by column name.
            With flx_inw_items
                .SelectionMode = SelectionModeEnum.ListBox
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 0
                ' Tag starts at 0 and later holds the RATE of the last item copied into flx_Entry.
                .Tag = 0
                For x = 0 To flx_Entry.Cols.Count - 1
                    ColIndex = .Cols.Add.Index
                    .Cols(ColIndex).Name = flx_Entry.Cols(x).Name
                    .Cols(ColIndex).DataType = flx_Entry.Cols(x).DataType
                    .Cols(ColIndex).Format = flx_Entry.Cols(x).Format
                    .Cols(ColIndex).UserData = flx_Entry.Cols(x).UserData
                    .Item(0, ColIndex) = flx_Entry.Item(0, x)
                    If Not flx_Entry.Cols(x).Visible Then
                        .Cols(ColIndex).Visible = False
                    Else
                        ' A visible entry column is still hidden here when field 4 of its
                        ' pipe-separated UserData is "0". UserData with fewer than five fields
                        ' throws, and the Catch reports it and stops the setup.
                        If Not IsNothing(.Cols(ColIndex).UserData) Then
                            If CStr(.Cols(ColIndex).UserData.ToString.Split("|")(4)) = "0" Then
                                .Cols(ColIndex).Visible = False
                            Else
                                .Cols(ColIndex).Visible = True
                            End If
                        Else
                            .Cols(ColIndex).Visible = True
                        End If
                    End If
                    ' Width depends on the source column's index: column 0 (grdcol.srno) gets 45,
                    ' desc1 gets 110, and every other column gets 80. desc1 is resized again at
                    ' the end.
                    Select Case flx_Entry.Cols(x).Index
                        Case grdcol.srno
                            .Cols(ColIndex).Width = 45
                        Case Else
                            If .Cols(ColIndex).Name.ToUpper = "desc1".ToUpper Then
                                .Cols(ColIndex).Width = 110
                            Else
                                .Cols(ColIndex).Width = 80
                            End If
                    End Select
                Next
                ' The checkbox column is inserted after the copied columns, which shifts every
                ' copied column from index 1 onward one place right.
                ColIndex = .Cols.Insert(1).Index
                .Cols(ColIndex).Name = "SEL"
                .Cols(ColIndex).DataType = GetType(Boolean)
                .Cols(ColIndex).Visible = True
                .Cols(ColIndex).Width = 45
                .Item(0, ColIndex) = "Select"
                .Cols.Fixed = 1
            End With
            ' The widths are summed so both grids come out the same width. The voucher grid's
            ' visible columns total 45+40+80+60+200+150 = 575, giving a grid width of 595.
            wdth_vhers = 0 : wdth_items = 0
            For x = 0 To flx_inw_vhers.Cols.Count - 1
                If flx_inw_vhers.Cols(x).Visible Then wdth_vhers += flx_inw_vhers.Cols(x).Width
            Next
            For x = 0 To flx_inw_items.Cols.Count - 1
                If flx_inw_items.Cols(x).Visible Then
                    ' desc1 is left out of the item total so it can take whatever width remains.
                    ' If the other visible item columns, SEL included, total 400, desc1 becomes
                    ' 575 - 400 = 175.
                    If flx_inw_items.Cols(x).Name.ToUpper <> "desc1".ToUpper Then wdth_items += flx_inw_items.Cols(x).Width
                End If
            Next
            flx_inw_vhers.Width = wdth_vhers + 20
            flx_inw_items.Width = flx_inw_vhers.Width
            gp_vhlister.Width = flx_inw_vhers.Left + flx_inw_vhers.Width + 4
            flx_inw_items.Cols("desc1").Width = wdth_vhers - wdth_items
            ' The Cancel link is right-aligned 3 pixels inside the group box, and the Select link
            ' sits 2 pixels to its left.
            ll_cancel.Left = gp_vhlister.Width - ll_cancel.Width - 3
            ll_select.Left = ll_cancel.Left - ll_select.Width - 2
        Catch ex As Exception
            Exceptions(ex.Message, "SetVoucherLister")
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Takes a new voucher number from the service's ";"-separated reply. Part 0 is the displayed
    ''' voucher number, part 1 becomes GeneratedBill, and part 2 goes into Me.Tag, which the close
    ''' and delete paths pass to ReleaseVoucherReservation.
    ''' </summary>
    Private Sub AutoGenerations()
        Dim Vhvals() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Purchase, _DSerial, _mnuType, _CompanyID, conn, 0).Split(";")
        ' A reply with fewer than three parts leaves all fields unchanged and only reports an
        ' error.
        If Vhvals.Length > 2 Then
            GeneratedBill = Vhvals(1)
            txt_VucherNo.Text = Vhvals(0)
            Me.Tag = Val(Vhvals(2))
            Me.Text = "New Gray Purchase of " & _mnuName & " [ Voucher " & Vhvals(0) & " ]"
        Else
            Exceptions("Could not generate Voucher Number at this time." & vbCrLf & "Restart the software and try again.", "AutoGenerations")
        End If
    End Sub
    ''' <summary>
    ''' Opens an existing bill for editing. Each failure branch either shows a message, or runs the
    ''' close cleanup and then closes the form.
    ''' </summary>
    Public Sub EditMeNow(ByVal MenuType As Integer, ByVal BillVoucherNo As Integer)
        EditMode = True
        _mnuType = MenuType
        txt_VucherNo.Text = BillVoucherNo
        AddLessDSet = New Data.DataSet
        SchemaDataTable = New Data.DataTable
        Call CheckMenu(_mnuType)
        ' Builds a numeric format with one zero per company decimal place. For example, 3 decimals
        ' gives "0." followed by three zeros, that is "0.000".
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        If InitializeObjects() Then
            If CommonSettings(EditMode) Then
                ' All three dates default to today before PrepareToLoadExistedBill runs.
                txtmsk_Date.Text = Now.Date.ToString
                txtmsk_ChlnDate.Text = Now.Date.ToString
                txtmsk_ChkrDate.Text = Now.Date.ToString
                If Me.PrepareToLoadExistedBill Then
                    Me.Show()
                Else
                    ' If loading fails, the form is neither shown nor closed, and a message
                    ' appears only when ShowMessageIfReservered is set.
                    If ShowMessageIfReservered Then MessageBox.Show("Could not load Bill. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                PurchaseIxvezoBasicFrm_FormClosed(Nothing, Nothing)
                Me.Close()
            End If
        Else
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Information)
            PurchaseIxvezoBasicFrm_FormClosed(Nothing, Nothing)
            Me.Close()
        End If

    End Sub
    ''' <summary>
    ''' Resets the lister, panels, calendar and print button to their idle state. It returns True
    ''' only if every step completes; an exception is reported and the function returns False.
    ''' </summary>
    Private Function CommonSettings(ByVal Editmode As Boolean) As Boolean
        CommonSettings = False
        Try
            pnl_odr_lst.Visible = False
            gp_vhlister.Visible = False
            lbl_TDS_msg.Visible = False
            Call ShowProcess(False)
            Call ShowItemLister(False)
            Call ShowAccountInf(False, 0)
            MCalendar.SendToBack()
            MCalendar.Visible = False
            btn_Print.Enabled = False
            flx_Misc_Defalt.Rows(0).UserData = 0
            ' The main account box accepts typing and tab focus only when the TR_GRP_MNU_EDIT
            ' option is "1".
            If APP_OPTION.TR_GRP_MNU_EDIT = "1" Then
                txt_MainAc.ReadOnly = False
                txt_MainAc.TabStop = True
            Else
                txt_MainAc.ReadOnly = True
                txt_MainAc.TabStop = False
            End If
            gp_vhlister.Text = "Pending Order Voucher Lister of " & Services.GetAccountName(REFERENCE_ACCOUNT_ID, conn, True)
            SetHelpOnCtrls()
            ShowTakaEntry(False)
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "CommonSettings")
        End Try
    End Function
    ''' <summary>
    ''' The three context-menu items work only on the flx_AddLess grid. Insert-here uses that grid's
    ''' current row.
    ''' </summary>
    Private Sub mitm_InsertLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitm_InsertLast.Click
        InsertNewRowAtLast(flx_AddLess)
    End Sub

    Private Sub mitm_Inserthere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitm_Inserthere.Click
        InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
    End Sub
    Private Sub mitm_Removerow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitm_Removerow.Click
        RemoveSelectedRows(flx_AddLess)
    End Sub

    ''' <summary>
    ''' Each time the form gains focus it reloads all cached data and records itself through
    ''' SaveExplorerHandler.
    ''' </summary>
    Private Sub PurchaseIxvezoBasicFrm_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Enter
        RefreshAllData(EumRefresh.All)
        _ComnFunc.SaveExplorerHandler(_DSerial, _mnuType, 0, conn)
    End Sub

    ''' <summary>
    ''' Releases the voucher and edit-mode reservations keyed by Me.Tag, then disposes shared
    ''' objects. EditMeNow also calls this directly with Nothing arguments.
    ''' </summary>
    Private Sub PurchaseIxvezoBasicFrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The empty Catch ends the cleanup at the first failing step without any message. The
        ' Finally still closes an open connection.
        Try
            validator = Nothing
            APP_OPTION.Dispose()
            TAKA_TABLE.Dispose()
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
            FirstRun_for_textChange_AccountList = False
            Services = Nothing
            AddLessDSet.Dispose()
            SchemaDataTable.Dispose()
            EvaluatEv = Nothing
            ColCheckEx.Dispose()
            dsBills.Dispose()
            aListBill = Nothing
            _ComnFunc = Nothing
            Me.Dispose()
        Catch ex As Exception
        Finally
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

    Private Sub txtmsk_Date_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmsk_Date.Enter, txtmsk_ChkrDate.Enter, txtmsk_ChlnDate.Enter
        ' Sending HOME puts the caret at the start of the masked date box when it gets focus.
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub txtmsk_Date_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtmsk_Date.Validating, txtmsk_ChkrDate.Validating, txtmsk_ChlnDate.Validating
        ' Whichever of the three boxes raised the event, txtmsk_Date's text is checked against the
        ' accounting period; a challan or checker date only has to be a date. On success
        ' txtmsk_Date's date is copied into cell (0,3) of flx_Misc.
        If validator.ValidateTrasactionDate(txtmsk_Date.Text, _CompanyID, conn, _mnuType, True, False, True) = False Then
            ErrProvdr.SetError(txtmsk_Date, "Invalid date.")
        ElseIf Not IsDate(CType(sender, Control).Text) Then
            ErrProvdr.SetError(CType(sender, Control), "Invalid date.")
        Else
            ' Both errors are cleared because a failure raised from another box may have left its
            ' error on txtmsk_Date.
            ErrProvdr.SetError(txtmsk_Date, "")
            ErrProvdr.SetError(sender, "")
            flx_Misc.Item(0, 3) = txtmsk_Date.Text
        End If
    End Sub

    Private Sub PurchaseIxvezoBasicFrm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then
            Me.Close()
        ElseIf e.Shift = True And e.KeyCode = Keys.Pause Then

            ' Shift+Pause writes the current widths of visible columns back to the entry template.
            ' Field 0 of UserData is the column's template ID. The success message shows only when
            ' every column was updated.
            Dim EptColSts() As String = Nothing, RecordUpdated As Boolean = False, AllUpdated As Boolean = True
            ' The loop starts at 1, so column 0 is never written back. Columns without UserData
            ' are skipped, and if none is processed, no message appears.
            For i As Integer = 1 To flx_Entry.Cols.Count - 1
                If flx_Entry.Cols(i).Visible Then
                    If Not IsNothing(flx_Entry.Cols(i).UserData) Then
                        EptColSts = flx_Entry.Cols(i).UserData.ToString.Split("|")
                        RecordUpdated = UpdateEPTColumns(Integer.Parse(EptColSts(0)), _EPTemplateID, flx_Entry.Cols(i).Width)
                        If Not RecordUpdated Then AllUpdated = False
                        EptColSts = Nothing
                    End If
                End If
            Next
            If RecordUpdated And AllUpdated Then MessageBox.Show("Columns are re-captured successfully.", My.Application.Info.Title & " [EPT Updation]", MessageBoxButtons.OK, MessageBoxIcon.Information)
            EptColSts = Nothing
        ElseIf e.Shift = True And e.Alt = True And e.KeyCode = Keys.Delete Then
            ' Deletion works only in edit mode. It stops silently if the company is closed, or if
            ' the voucher is fixed, locked or not allowed to change.
            If EditMode Then
                If _ComnFunc.IsCompanyClosed(Services.GetConnectedDatabaseName, _CompanyID, conn) Then Exit Sub
                If _ComnFunc.IsFixedVoucher(txt_Bill.Tag, _mnuType, _CompanyID, conn) = True Then Exit Sub
                If _ComnFunc.IsVoucherLocked(txt_Bill.Tag, conn, _CompanyID, _AcYear, True) = True Then Exit Sub
                If _ComnFunc.IsThisVoucherCanChange(Val(txt_Bill.Tag), _CompanyID, _AcYear, conn) = False Then Exit Sub

                ' The dialog's default button is No, so pressing Enter does not delete.
                If MessageBox.Show("Are you sure you want to remove the Purchase Bill " & txt_Bill.Text & "?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    If Val(txt_Bill.Tag) > 0 Then
                        ' The delete is logged before RemovePurchaseVoucher runs, so a failed
                        ' removal still leaves a log entry.
                        _ComnFunc.WriteActionLog(Me.MdiParent, _CompanyID, _UserID, txt_Bill.Tag, _mnuType, LogActions.Delete, conn, "")
                        If Me.RemovePurchaseVoucher = True Then
                            SetOrderVoucherClearance()
                            MessageBox.Show("Purchase bill [" & txt_Bill.Text & "] has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            RefreshAllData(EumRefresh.ItemList)
                            RefreshExistedBills()
                            btn_Previous.Enabled = True
                            ' After a successful delete, the reservation is released and the form
                            ' moves on to a new bill for the repeat party account.
                            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
                            PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                        End If
                    End If
                End If
            End If
        ElseIf e.KeyCode = Keys.Next And e.Control Then
            MovePrevious()
        ElseIf e.KeyCode = Keys.Prior And e.Control Then
            MoveNext()
        ElseIf e.KeyCode = Keys.F5 Then
            btn_Refresh.PerformClick()
        ElseIf e.KeyCode = Keys.S And e.Control Then
            btn_Save.PerformClick()
        ElseIf e.KeyCode = Keys.P And e.Control Then
            btn_Print.PerformClick()
        ElseIf e.Control = False And e.KeyCode = Keys.Escape Then
            ' Escape copies the lister's selection only while the lister is visible and its Select
            ' link is enabled.
            If gp_vhlister.Visible Then
                If ll_select.Enabled Then
                    SelectVhItems()
                End If
            End If
        ElseIf e.Control = False And e.KeyCode = Keys.F3 Then
            If REFERENCE_ACCOUNT_ID > 0 Then
                ShowVoucherLister(Not gp_vhlister.Visible)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Replaces flx_Entry's rows with the checked lister items. LOADING_ORDER stays set during the
    ''' copy and is cleared in Finally, even on error.
    ''' </summary>
    Private Sub SelectVhItems()
        Try
            With flx_Entry
                .Rows.Count = 1
                .Redraw = False
                LOADING_ORDER = True
                For R As Integer = 1 To flx_inw_vhers.Rows.Count - 1
                    If flx_inw_vhers.GetCellCheck(R, grdcol.sel) = CheckEnum.Checked Then
                        ' The vendor of a checked voucher fills the account only when no account
                        ' is set yet. The order number and bill id come from the last checked row.
                        If Val(txt_Account.Tag) = 0 Then
                            txt_Account.Text = flx_inw_vhers.GetDataDisplay(R, grdcol.vendor)
                            txt_Account.Tag = Val(flx_inw_vhers.GetDataDisplay(R, grdcol.vendorid))
                        End If
                        Me.nedit_porder.Text = Val(flx_inw_vhers.GetDataDisplay(R, grdcol.ordervh))
                        Me.nedit_porder.Tag = Val(flx_inw_vhers.GetDataDisplay(R, grdcol.billid))
                    End If
                Next
                flx_inw_items.Tag = 0
                For i As Integer = 1 To flx_inw_items.Rows.Count - 1
                    If flx_inw_items.GetCellCheck(i, grdcol.sel) = CheckEnum.Checked Then
                        InsertNewRowAtLast(flx_Entry)
                        For cc As Integer = 1 To flx_inw_items.Cols.Count - 1
                            ' Values are matched by column name and copied as display text. The
                            ' TAKA column is not copied.
                            If SearchColumns(flx_inw_items.Cols(cc).Name) Then
                                If flx_inw_items.Cols(cc).Name.ToUpper <> "TAKA" Then
                                    .Item(.Row, flx_inw_items.Cols(cc).Name) = flx_inw_items.GetDataDisplay(i, flx_inw_items.Cols(cc).Name)
                                    flx_inw_items.Tag = Val(flx_inw_items.GetDataDisplay(i, "RATE"))
                                End If
                            End If
                        Next
                    End If
                Next
                SetGrdSrNos(flx_Entry)
                ShowVoucherLister(False)
                ' In takawise mode, taka entry opens for the current entry row if its desc1 is not
                ' blank. Otherwise that row's formulas and totals are evaluated.
                If TAKAWISE_PURCHASE_ENABLED Then
                    If .GetDataDisplay(.Row, "desc1").Trim.Length > 0 Then
                        ShowTakaEntry(True, flx_Entry.GetDataDisplay(.Row, "desc1"), CInt(flx_Entry.GetDataDisplay(.Row, "taka")), CInt(flx_Entry.GetDataDisplay(.Row, "ITEMCODE")))
                    End If
                Else
                    Call EvaluatateFormulaAndTotals(flx_Entry.Row, flx_Entry)
                End If
                .Redraw = True
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SelectVhItems")
        Finally
            flx_Entry.Redraw = True
            LOADING_ORDER = False
        End Try
    End Sub
    ''' <summary>
    ''' Lets only one voucher be checked at a time. Checking a voucher unchecks all others and loads
    ''' its items by bill id; unchecking it removes that bill's items from flx_inw_items.
    ''' </summary>
    Private Sub flx_inw_vhers_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_inw_vhers.AfterEdit
        With flx_inw_vhers
            If e.Col = grdcol.sel Then
                If .GetCellCheck(e.Row, grdcol.sel) = CheckEnum.Checked Then
                    For rr As Integer = 1 To .Rows.Count - 1
                        If rr <> e.Row Then
                            .SetCellCheck(rr, grdcol.sel, CheckEnum.Unchecked)
                        End If
                    Next

                    GetVoucherItems(Val(.GetDataDisplay(e.Row, grdcol.billid)), 0)
                Else
                    RemovevhListerItems(Val(.GetDataDisplay(e.Row, grdcol.billid)))
                End If
            End If
        End With
    End Sub

End Class
