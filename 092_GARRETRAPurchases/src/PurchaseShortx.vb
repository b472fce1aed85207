' Part of a purchase entry form built around a main grid of purchase rows (flx) and a details grid
' (flxDetails) linked to it through a hidden row-number column. When a row's company ID changes,
' AutoGenerations releases that row's earlier voucher reservation and asks Services for a new
' voucher number, bill number and reservation ID. The transporter, broker and company combos are
' filled from Services tables, and the company combo writes its ID into the current row's hidden
' H_CoID column. Customer and supplier text editors drive pop-up lister grids: typing filters
' them, the arrow keys move through them, and Enter selects from them.
Imports MySql.Data.MySqlClient
Imports sales.AccountLister
Imports sales.ProductLister
Imports GARRETRA.Common
Imports GARRETRA.Common.CommonVariables
Imports GARRETRA.Common.CommonUtils
Imports GARRETRA.Common.RichListers
Imports GARRETRA.Common.GARRETRAProcs
Imports GARRETRA.Common.TreeFlx
Imports GARRETRA.Common.AccListFlx
Imports GARRETRA.Common.ProdListFlx
Imports GARRETRA.Common.UCCLib
Imports RaldaDor.Services
Imports GARRETRA.Common.BillingFormat
Imports GARRETRA.Listers.Customer
Imports GARRETRA.Listers.Supplier
Imports GARRETRA.Listers.Product
Imports sysmanage

Partial Public Class PurchaseShort
    Inherits System.Windows.Forms.Form

#Region "AutoGeneration Of Voucher, Bill Numbers & Others"
    ''' <summary>
    ''' Decides whether the row needs a fresh voucher by comparing H_CoID with H_preserve_coid. A
    ''' first assignment (preserved ID 0) or a changed company triggers generation, and the same
    ''' company leaves the numbers untouched. The company is read from mRow, but the voucher, bill
    ''' and reservation columns are read and written on the grid's current row (.Row).
    ''' </summary>
    Private Sub AutoGenerations(ByVal mRow As Integer)
        Dim CoID As Integer
        With flx
            If Val(.Item(mRow, grd.H_CoID)) <> 0 Then
                ' A preserved ID of 0 means no voucher has been generated for this row yet.
                If Val(.Item(mRow, grd.H_preserve_coid)) = 0 Then
                    CoID = Val(.Item(mRow, grd.H_CoID))
                    .Item(mRow, grd.H_preserve_coid) = CoID
                    ' The earlier reservation is released before a new one is requested, so each
                    ' row holds at most one reservation ID in H_VhReserveID.
                    If Val(.Item(.Row, grd.H_VhReserveID)) > 0 Then
                        Services.ReleaseVoucherReservation(Val(.Item(.Row, grd.H_VhReserveID)), _DSerial, conn)
                    End If
                    ' The service reply is split on ";" into voucher number, bill number and
                    ' reservation ID. For example "120;45;9001" gives VNo 120, bill 45 and
                    ' reservation 9001. A reply with fewer than three parts is reported as a
                    ' failure instead.
                    Dim generatedArr() As String = Services.GenerateVoucherNumber(VoucherFor.Purchase, _DSerial, _mnyType, CoID, conn, 0).Split(";")
                    If generatedArr.Length > 2 Then
                        GeneratedBill = generatedArr(1)
                        .Item(.Row, grd.VNo) = generatedArr(0)
                        ' On this first-generation path, H_preserve_vhno is set only if it is
                        ' still empty, so any earlier value is kept.
                        If Val(.Item(.Row, grd.H_preserve_vhno)) = 0 Then .Item(.Row, grd.H_preserve_vhno) = generatedArr(0)
                        .Item(.Row, grd.BillNo) = GetBillFormat(mRow, GeneratedBill, .Item(.Row, grd.H_CoID))
                        ' Integer.Parse throws if the third part is not numeric, unlike the Val
                        ' calls elsewhere that quietly return 0.
                        .Item(.Row, grd.H_VhReserveID) = Integer.Parse(generatedArr(2))
                    Else
                        Exceptions("Could not generate Voucher Number at this time." & vbNewLine & "Restart the software and try again.", "AutoGenerations")
                    End If
                    generatedArr = Nothing
                ElseIf Val(.Item(mRow, grd.H_CoID)) = Val(.Item(mRow, grd.H_preserve_coid)) Then
                    .Item(mRow, grd.H_CoID) = .Item(mRow, grd.H_preserve_coid)
                Else
                    ' The company changed, so the new ID becomes the preserved one before the old
                    ' reservation is released.
                    CoID = Val(.Item(mRow, grd.H_CoID))
                    .Item(mRow, grd.H_preserve_coid) = CoID
                    If Val(.Item(.Row, grd.H_VhReserveID)) > 0 Then
                        Services.ReleaseVoucherReservation(Val(.Item(.Row, grd.H_VhReserveID)), _DSerial, conn)
                    End If
                    Dim generatedArr() As String = Services.GenerateVoucherNumber(VoucherFor.Purchase, _DSerial, _mnyType, CoID, conn, 0).Split(";")
                    If generatedArr.Length > 2 Then
                        GeneratedBill = generatedArr(1)
                        .Item(.Row, grd.VNo) = generatedArr(0)
                        ' Unlike the first-generation path, a company change always overwrites the
                        ' preserved voucher number.
                        .Item(.Row, grd.H_preserve_vhno) = generatedArr(0)
                        .Item(.Row, grd.BillNo) = GetBillFormat(mRow, GeneratedBill, .Item(.Row, grd.H_CoID))
                        .Item(.Row, grd.H_VhReserveID) = Integer.Parse(generatedArr(2))
                    Else
                        Exceptions("Could not generate Voucher Number at this time." & vbNewLine & "Restart the software and try again.", "AutoGenerations")
                    End If
                    generatedArr = Nothing
                End If
            Else
                MessageBox.Show("Company ID is empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Sizes the form to the primary screen and chains each control's position off the one before
    ''' it. The order of statements matters because later controls read Left/Top/Width values set
    ''' just above. Returns True on success; after an exception the function falls through and
    ''' returns its default False.
    ''' </summary>
    Private Function AlignCtrls() As Boolean
        Try
            Me.Top = Screen.PrimaryScreen.Bounds.Top + 78
            Me.Width = Screen.PrimaryScreen.Bounds.Width - 5
            Me.Height = Screen.PrimaryScreen.Bounds.Height - 133
            _ScreenWidth = Screen.PrimaryScreen.Bounds.Width

            lbl_EntryDt.Top = 15 : lbl_EntryDt.Left = 2
            msktxt_EDate.Left = lbl_EntryDt.Left + lbl_EntryDt.Width + 5 : msktxt_EDate.Top = lbl_EntryDt.Top - 2
            btn_Search.Left = msktxt_EDate.Left + msktxt_EDate.Width + 6 : btn_Search.Top = msktxt_EDate.Top - 3
            lbl_Msg.Left = btn_Search.Left + btn_Search.Width + 10 : lbl_Msg.Top = lbl_EntryDt.Top

            gpBx_Entry.Top = msktxt_EDate.Top + 27 : gpBx_Entry.Left = 2
            gpBx_Entry.Width = Me.Width - 10
            gpbDetails.Left = gpBx_Entry.Left
            gpbDetails.Width = gpBx_Entry.Width

            ' Only widths from 800 to 999 get the shorter grids. Every other width, including
            ' below 800 and 1000 to 1023, gets 355/165 through the other two branches.
            If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                gpBx_Entry.Height = 205
                gpbDetails.Height = 150
            ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                gpBx_Entry.Height = 355
                gpbDetails.Height = 165
            Else
                gpBx_Entry.Height = 355
                gpbDetails.Height = 165
            End If

            ' The buttons are placed after the group box widths are set, because their Left values
            ' depend on gpBx_Entry.Width.
            btn_Close.Left = gpBx_Entry.Width - btn_Close.Width : btn_Close.Top = Me.Height - 65
            btn_Save.Left = btn_Close.Left - btn_Save.Width - 4 : btn_Save.Top = btn_Close.Top
            ' gpbDetails is positioned only after gpBx_Entry.Height has been chosen above, since
            ' its Top depends on that height.
            gpbDetails.Top = gpBx_Entry.Top + gpBx_Entry.Height + 5

            pnl_MainProcess.Top = btn_Save.Top : pnl_MainProcess.Left = gpBx_Entry.Left
            lbl_KeyNavs.Left = pnl_MainProcess.Left + pnl_MainProcess.Width + 10
            lbl_KeyNavs.Top = pnl_MainProcess.Top + 6
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrls")
        End Try
    End Function
    ''' <summary>
    ''' Reloads the transporter combo from the service table. A blank item with ID 0 is added so
    ''' that "no transporter" can be selected.
    ''' </summary>
    Private Sub LoadTransporter()
        Dim mtable As DataTable, mrow As DataRow
        Try
            Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Transporters..")
            dtbleTransporter = Services.GetTransporterMaster(conn).Tables(0)
            If Not IsDBNull(dtbleTransporter) Then
                With cmb_TransPotr
                    .Sorted = True : .BeginUpdate() : .Items.Clear()
                    ' Because the combo is sorted, the empty name goes at the front of the list,
                    ' and index 0 then selects it as the default.
                    .Items.Add(New ItemData1("", 0, 0))
                    For Each mrow In dtbleTransporter.Rows
                        ' ItemData1 takes the name, the ID (column "TrnasID") and the phone number
                        ' of each transporter.
                        .Items.Add(New ItemData1(mrow("TrnsName"), mrow("TrnasID"), mrow("TrnsPhone")))
                    Next
                    .EndUpdate() : If .Items.Count > 0 Then .SelectedIndex = 0
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTransporter")
        Finally
            mtable = Nothing : mrow = Nothing : ShowProcess(False, "") : Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as LoadTransporter: a sorted combo, a blank ID-0 entry, then one ItemData2 per
    ''' broker row using its BrokerName and TransID.
    ''' </summary>
    Private Sub LoadBrokers()
        Dim mtable As DataTable, mrow As DataRow
        Try
            Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Brokers..")
            dtbleBroker = Services.GetBrokers(0, conn).Tables(0)
            If Not IsDBNull(dtbleBroker) Then
                With cmb_Broker
                    .Sorted = True : .BeginUpdate() : .Items.Clear()
                    .Items.Add(New ItemData2("", 0))
                    For Each mrow In dtbleBroker.Rows
                        .Items.Add(New ItemData2(mrow("BrokerName"), mrow("TransID")))
                    Next
                    .EndUpdate() : If .Items.Count > 0 Then .SelectedIndex = 0
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBrokers")
        Finally
            mtable = Nothing : mrow = Nothing : ShowProcess(False, "") : Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
    Private Sub frmPurchFix_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.Control And e.KeyCode = Keys.Q Then
            Me.Close()
        End If
    End Sub
    Private Sub frmPurchFix_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    End Sub

#Region "Company Loading Proc"
    ''' <summary>
    ''' Refills the company combo without a blank entry and without setting a selection. The ID in
    ''' each ItemData2 (b) is what cmb_Company_SelectedIndexChanged copies into the grid.
    ''' </summary>
    Private Sub LoadCompanies()
        Try
            Dim mrow As DataRow
            ShowProcess(True, "Refreshing Company List")
            dtbleCompanies = Services.GetCompanies(conn, 0).Tables(0)
            With cmb_Company
                .BeginUpdate() : .Items.Clear()
                For Each mrow In dtbleCompanies.Rows
                    .Items.Add(New ItemData2(mrow("coname"), mrow("trnasid")))
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadCompanies")
        Finally
            ShowProcess(False, "")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Moves the details grid to the detail row whose H_RowNo matches the current main-grid row's
    ''' H_RowNo. The search starts at row 1, past the header.
    ''' </summary>
    Private Sub SelectDetailRow()
        Try
            With flx
                ' Row 0 is the header, and a details grid with only one row has no data rows to
                ' match.
                If .Row <= 0 Then Exit Sub
                If flxDetails.Rows.Count = 1 Then Exit Sub
                ' Redraw is switched off around the row change and switched back on afterwards.
                flxDetails.Redraw = False
                flxDetails.Row = flxDetails.FindRow(flx.Item(flx.Row, grd.H_RowNo), 1, grdDetals.H_RowNo, False, True, True)
                flxDetails.Redraw = True
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SelectDetailRow")
        End Try
    End Sub
    Private Sub flx_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flx.AfterRowColChange
        ' The details grid is resynced only when the row changes, not when the user moves to
        ' another column on the same row.
        If e.NewRange.r1 <> e.OldRange.r1 Then
            Call SelectDetailRow()
        End If
    End Sub
    ''' <summary>
    ''' Blocks edits in two cases. Cells styled Wheat are always locked. Every column except
    ''' Purchase_AC stays locked until the row has a non-zero customer account code, so the account
    ''' must be chosen first.
    ''' </summary>
    Private Sub flx_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.BeforeEdit
        Dim r As C1.Win.C1FlexGrid.CellRange = flx.GetCellRange(e.Row, e.Col, e.Row, e.Col)
        With flx
            If r.StyleDisplay.BackColor = Color.Wheat Then
                e.Cancel = True : Exit Sub
            Else
                Select Case e.Col
                    ' Purchase_AC is always editable so the account can be picked on an empty row.
                    Case grd.Purchase_AC

                    Case Else
                        If Val(.Item(e.Row, grd.H_AcCodeCust)) = 0 Then
                            e.Cancel = True
                            Exit Sub
                        End If
                End Select
            End If
        End With
    End Sub
    Private Sub flx_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles flx.Enter
        lbl_KeyNavs.Text = "» Use Enter Key to further entries or Escape Key to locate for further action"
    End Sub
    Private Sub flx_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flx.KeyDown
        ' F5 reloads the account list and all three lookup combos. Insert appends a row,
        ' Shift+Delete removes rows, and Escape moves focus to the details grid, or to Close when
        ' that grid has no data rows.
        If e.KeyCode = Keys.F5 Then
            RefreshAccountList()
            LoadTransporter()
            LoadCompanies()
            LoadBrokers()
        ElseIf e.KeyCode = Keys.Insert Then
            InsertNewRowAtLast(True, False)
        ElseIf e.Shift And e.KeyCode = Keys.Delete Then
            RemoveRows()
        ElseIf e.KeyCode = Keys.Escape Then
            If flxDetails.Rows.Count = 1 Then btn_Close.Focus() Else flxDetails.Focus()
        End If
    End Sub

    Private Sub cmb_Company_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_Company.SelectedIndexChanged
        ' A negative index (no selection, for example right after Items.Clear) is ignored.
        If cmb_Company.SelectedIndex < 0 Then Exit Sub
        Dim cmbitem As ItemData2 = cmb_Company.Items(cmb_Company.SelectedIndex)
        ' Only the hidden company ID on the current row is written here; no voucher generation is
        ' triggered from this handler.
        flx.Item(flx.Row, grd.H_CoID) = cmbitem.b
    End Sub

    Private Sub txt_GrdEd_Cust_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txt_GrdEd_Cust.Enter
        If Not flx_AccList_Cust.Visible Then ShowAccountLister(True, True)
    End Sub
    ''' <summary>
    ''' Up and Down move the lister's highlight while the focus stays in the text box, and row 1 is
    ''' the lowest row reached because row 0 is the header. Enter with a lister row selected calls
    ''' SelectCustomers when there is text or the lister is visible, and otherwise shows the lister.
    ''' </summary>
    Private Sub txt_GrdEd_Cust_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_GrdEd_Cust.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                If flx_AccList_Cust.Row > 1 Then flx_AccList_Cust.Row -= 1 : Exit Sub
            Case Keys.Down
                e.Handled = True
                If flx_AccList_Cust.Row < flx_AccList_Cust.Rows.Count - 1 Then flx_AccList_Cust.Row += 1 : Exit Sub
            Case Keys.Enter
                If flx_AccList_Cust.Row > 0 Then
                    If txt_GrdEd_Cust.Text.Trim.Length > 0 Or flx_AccList_Cust.Visible Then
                        SelectCustomers()
                    ElseIf txt_GrdEd_Cust.Text.Trim.Length = 0 Or Not flx_AccList_Cust.Visible Then
                        e.Handled = True : ShowAccountLister(True, True)
                    Else
                        e.Handled = True
                    End If
                End If
            Case Keys.PageDown
                e.Handled = True : flx_AccList_Cust.Col = flx_AccList_Cust.Cols.Count - 1
            Case Keys.PageUp
                e.Handled = True : flx_AccList_Cust.Col = 0
            Case Keys.Escape
                ShowAccountLister(True, False)
        End Select
    End Sub
    Private Sub txt_GrdEd_Cust_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txt_GrdEd_Cust.Leave
        ShowAccountLister(True, False)
    End Sub
    ''' <summary>
    ''' Each keystroke searches the lister's first column for a match on the typed text. When no row
    ''' matches, the last character is removed, so the text can only hold values found in the list.
    ''' For example, typing "ABX" against "ABC" trims the text back to "AB". That change fires this
    ''' handler again, and the search reruns on the shorter text.
    ''' </summary>
    Private Sub txt_GrdEd_Cust_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_GrdEd_Cust.TextChanged
        If txt_GrdEd_Cust.Text.Trim.Length > 0 Then
            If Not flx_AccList_Cust.Visible Then ShowAccountLister(True, True)
            flx_AccList_Cust.Row = flx_AccList_Cust.FindRow(txt_GrdEd_Cust.Text, 1, 0, 0, False, True)
            If flx_AccList_Cust.Row < 0 Then
                txt_GrdEd_Cust.Text = Mid(txt_GrdEd_Cust.Text, 1, txt_GrdEd_Cust.Text.Length - 1)
                txt_GrdEd_Cust.SelectionStart = txt_GrdEd_Cust.Text.Length
            End If
        End If
    End Sub

    Private Sub txt_GrdEd_Supp_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txt_GrdEd_Supp.Enter
        If Not flx_AccList_Supp.Visible Then ShowAccountLister(False, True)
    End Sub
    ''' <summary>
    ''' Mirrors txt_GrdEd_Cust_KeyDown for the supplier lister, calling SelectSuppliers on Enter.
    ''' </summary>
    Private Sub txt_GrdEd_Supp_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_GrdEd_Supp.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                If flx_AccList_Supp.Row > 1 Then flx_AccList_Supp.Row -= 1 : Exit Sub
            Case Keys.Down
                e.Handled = True
                If flx_AccList_Supp.Row < flx_AccList_Supp.Rows.Count - 1 Then flx_AccList_Supp.Row += 1 : Exit Sub
            Case Keys.Enter
                If flx_AccList_Supp.Row > 0 Then
                    If txt_GrdEd_Supp.Text.Trim.Length > 0 Or flx_AccList_Supp.Visible Then
                        SelectSuppliers()
                    ElseIf txt_GrdEd_Supp.Text.Trim.Length = 0 Or Not flx_AccList_Supp.Visible Then
                        e.Handled = True : ShowAccountLister(False, True)
                    Else
                        e.Handled = True
                    End If
                End If
            Case Keys.PageDown
                e.Handled = True : flx_AccList_Supp.Col = flx_AccList_Supp.Cols.Count - 1
            Case Keys.PageUp
                e.Handled = True : flx_AccList_Supp.Col = 0
            Case Keys.Escape
                ShowAccountLister(False, False)
        End Select
    End Sub
    Private Sub txt_GrdEd_Supp_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txt_GrdEd_Supp.Leave
        ShowAccountLister(False, False)
    End Sub
    ''' <summary>
    ''' Same character-trimming search as the customer handler, run against the supplier lister.
    ''' </summary>
    Private Sub txt_GrdEd_Supp_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_GrdEd_Supp.TextChanged
        If txt_GrdEd_Supp.Text.Trim.Length > 0 Then
            If Not flx_AccList_Supp.Visible Then ShowAccountLister(False, True)
            flx_AccList_Supp.Row = flx_AccList_Supp.FindRow(txt_GrdEd_Supp.Text, 1, 0, 0, False, True)
            If flx_AccList_Supp.Row < 0 Then
                txt_GrdEd_Supp.Text = Mid(txt_GrdEd_Supp.Text, 1, txt_GrdEd_Supp.Text.Length - 1)
                txt_GrdEd_Supp.SelectionStart = txt_GrdEd_Supp.Text.Length
            End If
        End If
    End Sub

    ''' <summary>
    ''' cusmList picks the customer panel (True) or the supplier panel (False), and mShow shows or
    ''' hides it. A shown panel is sized to half the grid's height and placed 60 pixels below the
    ''' current cell. Both panels are lined up horizontally with the Purchase_AC column, whatever
    ''' column is current.
    ''' </summary>
    Private Sub ShowAccountLister(ByVal cusmList As Boolean, ByVal mShow As Boolean)
        Try
            If cusmList = True Then
                If mShow Then
                    pnl_acLst_Cust.Height = flx.Height / 2
                    With flx
                        pnl_acLst_Cust.Top = .GetCellRect(.Row, .Col).Top + .GetCellRect(.Row, .Col).Height + 60
                        ' The horizontal offset adds the column's Left, flx.Left twice, and the
                        ' group box Left, plus 2.
                        pnl_acLst_Cust.Left = .Cols(grd.Purchase_AC).Left + .Left + gpBx_Entry.Left + .Left + 2
                    End With
                    pnl_acLst_Cust.Visible = mShow
                    pnl_acLst_Cust.BringToFront()
                Else
                    pnl_acLst_Cust.Visible = mShow
                    ' SendToBack along with Visible False keeps the hidden panel behind the grid
                    ' editors.
                    pnl_acLst_Cust.SendToBack()
                End If
            Else
                If mShow Then
                    pnl_acLst_Supp.Height = flx.Height / 2
                    With flx
                        pnl_acLst_Supp.Top = .GetCellRect(.Row, .Col).Top + .GetCellRect(.Row, .Col).Height + 60
                        pnl_acLst_Supp.Left = .Cols(grd.Purchase_AC).Left + .Left + gpBx_Entry.Left + .Left + 2
                    End With
                    pnl_acLst_Supp.Visible = mShow
                    pnl_acLst_Supp.BringToFront()
                Else
                    pnl_acLst_Supp.Visible = mShow
                    pnl_acLst_Supp.SendToBack()
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowAccountLister")
        End Try
    End Sub

End Class
