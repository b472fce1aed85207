' Sets up and drives the two entry grids of the purchase form: flx holds one purchase voucher per
' row, and flxDetails holds that voucher's dispatch details (LR number, cases, broker,
' transporter, destination). InititalizeGrd fixes the column indexes in grd and grdDetals, and
' flx_AfterEdit and InsertNewRowAtLast read and write cells through those indexes, so it must run
' before rows are added or edited. InsertNewRowAtLast gives each new row a hidden running number
' in H_RowNo. Once Amount is entered, flx_AfterEdit uses that number to move into the matching
' details row. Entering the form reloads the account, transporter and broker lists, and closing it
' releases vouchers, deletes this transaction's reservations, disposes the lookup tables and
' closes the connection.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.Common.StringMessages
Imports GARRETRA.Appearance
Imports MySql.Data.MySqlClient
Imports GARRETRA.PrintUtility
Imports GARRETRA.Printing
Imports GARRETRA.Purchases.Printing
Imports C1.Win.C1Input
Imports Infragistics2.Win.UltraWinEditors
Partial Public Class PurchaseShort
    Inherits System.Windows.Forms.Form


    'Flex grid column collection


    Private Sub InititalizeGrd()
        ' If any step fails, the message goes to Exceptions with the method name and the remaining
        ' steps are skipped, so the grids can be left only partly configured.
        Try

            'Initiailizing Flex Grid Structure for Transaction Entries
            grd.SrNo = 0
            ' The indexes 0 to 24 must agree with Cols.Count = 25 below, so adding a column means
            ' changing both; indexes 9 to 24 hold per-row bookkeeping values that are never shown.
            grd.Purchase_AC = 1
            grd.company = 2
            grd.Party_AC = 3
            grd.VNo = 4
            grd.BillNo = 5
            grd.sDate = 6
            grd.Quantity = 7
            grd.Amount = 8
            grd.H_GrSup = 9
            grd.H_GrCust = 10
            grd.H_AcCodeSup = 11
            grd.H_AcCodeCust = 12
            grd.H_CoID = 13
            grd.H_VhReserveID = 14
            grd.H_PymntDays = 15
            grd.H_Dhara = 16
            grd.H_RowNo = 17
            grd.H_preserve_coid = 18
            grd.H_preserve_vhno = 19
            grd.H_BillID = 20
            grd.H_Brokers = 21
            grd.H_Transptr = 22
            grd.H_City = 23
            grd.H_Remarks = 24

            With flx
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = AllowFreezingEnum.None
                .AllowMerging = AllowMergingEnum.None
                .AllowResizing = AllowResizingEnum.Columns
                .AllowSorting = AllowSortingEnum.None
                ' Enter has no built-in grid action here, so moving between cells after an edit is
                ' done by flx_AfterEdit.
                .KeyActionEnter = KeyActionEnum.None
                .SelectionMode = SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                ' Only the fixed title row exists at first; with AllowAddNew off, data rows are
                ' added in code, as InsertNewRowAtLast does.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 25
                .Cols.Fixed = 1
                .Cols(0).Width = 50


                'Setting height of Title row
                .Rows.MinSize = 20
                .Rows(0).Height = 30


                'Captioning Grid Col Ttitles
                .Item(0, grd.SrNo) = "Sr.No"
                .Item(0, grd.VNo) = "Voucher"
                .Item(0, grd.sDate) = "Date"
                .Item(0, grd.BillNo) = "Bill"
                .Item(0, grd.Party_AC) = "Purchase Account"
                .Item(0, grd.company) = "Company"
                .Item(0, grd.Amount) = "Amount"
                .Item(0, grd.Purchase_AC) = "Party Account"
                .Item(0, grd.Quantity) = "Quantity"
                'Hidden Columns
                .Item(0, grd.H_CoID) = "CoID"
                .Item(0, grd.H_VhReserveID) = "RevVhID"
                .Item(0, grd.H_PymntDays) = "PayDay"
                .Item(0, grd.H_Dhara) = "Dhara"
                .Item(0, grd.H_RowNo) = "RowNo"
                .Item(0, grd.H_preserve_coid) = "PresCoID"
                .Item(0, grd.H_preserve_vhno) = "PresVhNo"
                .Item(0, grd.H_BillID) = "BillID"
                .Item(0, grd.H_Brokers) = "Broker"
                .Item(0, grd.H_Transptr) = "Trasportr"
                .Item(0, grd.H_City) = "City"
                .Item(0, grd.H_Remarks) = "Remarks"


                'Assigning column name to column Srno for reference
                .Cols(grd.SrNo).Name = "SrNo"

                'Hidden Column visibility
                .Cols(grd.company).Visible = False
                .Cols(grd.H_GrSup).Visible = False
                .Cols(grd.H_GrCust).Visible = False
                .Cols(grd.H_AcCodeCust).Visible = False
                .Cols(grd.H_AcCodeSup).Visible = False
                .Cols(grd.H_CoID).Visible = False
                .Cols(grd.H_VhReserveID).Visible = False
                .Cols(grd.H_PymntDays).Visible = False
                .Cols(grd.H_Dhara).Visible = False
                .Cols(grd.H_RowNo).Visible = False
                .Cols(grd.H_preserve_coid).Visible = False
                .Cols(grd.H_preserve_vhno).Visible = False
                .Cols(grd.H_BillID).Visible = False
                .Cols(grd.H_Brokers).Visible = False
                .Cols(grd.H_Transptr).Visible = False
                .Cols(grd.H_City).Visible = False
                .Cols(grd.H_Remarks).Visible = False

                'Setting columns width
                .Cols(grd.SrNo).Width = 45
                .Cols(grd.VNo).Width = 60
                .Cols(grd.BillNo).Width = 70
                .Cols(grd.Amount).Width = 75
                .Cols(grd.sDate).Width = 65
                .Cols(grd.Quantity).Width = 55

                'Party AccountCol Width
                If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                    .Cols(grd.Party_AC).Width = 195
                    .Cols(grd.Purchase_AC).Width = 195
                ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                    .Cols(grd.Party_AC).Width = 307
                    .Cols(grd.Purchase_AC).Width = 307
                Else
                    .Cols(grd.Party_AC).Width = 190
                    .Cols(grd.Purchase_AC).Width = 190
                End If

                'adding numeric data type
                .Cols(grd.Quantity).DataType = GetType(Double)
                .Cols(grd.Amount).DataType = GetType(Double)

                'adding numeric format
                .Cols(grd.Quantity).Format = "0.000"
                .Cols(grd.Amount).Format = "0.000"

                ' attaching edit maks to date column
                .Cols(grd.sDate).EditMask = "00/00/0000"


                'adding drop down list to purchase account column
                .Cols(grd.Purchase_AC).Editor = txt_GrdEd_Cust

                'adding drop down list to party account
                .Cols(grd.Party_AC).Editor = txt_GrdEd_Supp

                .Cols(grd.company).Editor = cmb_Company


            End With

            'Help Provider set for FlexGrid Shortcut Keys
            hlp_pvdr.SetHelpString(Me.flx, "Press F5 to Refresh lister." & vbCrLf & _
                                   "Press Shift+Del to remove selected Data Row." & vbCrLf & _
                                   "Press Insert to insert [add] new Data Row.")
            ' Inside the nested With flxDetails a leading dot means flxDetails, so grdDetals
            ' fields are written out in full in that block.
            With grdDetals

                'Initiailizing Flex Grid Details Structure for Transaction Entries
                .Srno = 0
                .LRNo = 1
                .LRDate = 2
                .NoofCases = 3
                .Dhara = 4
                .PayDays = 5
                .Broker = 6
                .Transportr = 7
                .Destination = 8
                .Remarks = 9
                .H_RowNo = 10


                With flxDetails
                    .AllowAddNew = False
                    .AllowDelete = False
                    .AllowDragging = AllowDraggingEnum.None
                    .AllowEditing = True
                    .AllowFreezing = AllowFreezingEnum.None
                    .AllowMerging = AllowMergingEnum.None
                    .AllowResizing = AllowResizingEnum.Columns
                    .AllowSorting = AllowSortingEnum.None
                    .KeyActionEnter = KeyActionEnum.None
                    .SelectionMode = SelectionModeEnum.Row
                    .ShowCursor = False
                    .ShowCellLabels = True
                    .Rows.Count = 1
                    .Rows.Fixed = 1
                    ' Eleven columns cover the detail indexes 0 to 10; H_RowNo is the hidden last
                    ' column.
                    .Cols.Count = 11
                    .Cols.Fixed = 1

                    'Setting hieght of Title Row
                    .Rows.MinSize = 20
                    .Rows(0).Height = 40
                    'Captioning Grid Col Ttitles
                    .Item(0, grdDetals.Srno) = "SrNo"
                    .Item(0, grdDetals.LRNo) = "LR No."
                    .Item(0, grdDetals.LRDate) = "LR Date"
                    .Item(0, grdDetals.NoofCases) = "No. of cases"
                    .Item(0, grdDetals.Dhara) = "Dhara"
                    .Item(0, grdDetals.PayDays) = "Pay Days"
                    .Item(0, grdDetals.Broker) = "Broker"
                    .Item(0, grdDetals.Transportr) = "Transporter"
                    .Item(0, grdDetals.Destination) = "Destination"
                    .Item(0, grdDetals.Remarks) = "Remarks"
                    .Item(0, grdDetals.H_RowNo) = "RowNo"

                    'Assigning column name to column Srno for reference
                    .Cols(grdDetals.Srno).Name = "SrNo"

                    'Setting columns width
                    .Cols(grdDetals.Srno).Width = 40
                    .Cols(grdDetals.LRNo).Width = 100
                    .Cols(grdDetals.LRDate).Width = 65
                    .Cols(grdDetals.NoofCases).Width = 50
                    .Cols(grdDetals.PayDays).Width = 35
                    .Cols(grdDetals.Dhara).Width = 43

                    'Broker Col Width
                    If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then

                        .Cols(grdDetals.Broker).Width = 177
                        .Cols(grdDetals.Transportr).Width = 75
                        .Cols(grdDetals.Destination).Width = 75
                        .Cols(grdDetals.Remarks).Width = 100

                    ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then

                        .Cols(grdDetals.Broker).Width = 290
                        .Cols(grdDetals.Transportr).Width = 100
                        .Cols(grdDetals.Destination).Width = 100
                        .Cols(grdDetals.Remarks).Width = 161
                    Else

                        .Cols(grdDetals.Broker).Width = 274
                        .Cols(grdDetals.Transportr).Width = 100
                        .Cols(grdDetals.Destination).Width = 100
                        .Cols(grdDetals.Remarks).Width = 155
                    End If

                    ' Drop Down cmb added for transporter and broker cols
                    .Cols(grdDetals.Transportr).Editor = cmb_TransPotr
                    .Cols(grdDetals.Broker).Editor = cmb_Broker

                    'LRRowNo Col
                    .Cols(grdDetals.H_RowNo).Visible = False

                    'adding numeric data type
                    .Cols(grdDetals.PayDays).DataType = GetType(Int32)
                    .Cols(grdDetals.Dhara).DataType = GetType(Int32)
                    .Cols(grdDetals.NoofCases).DataType = GetType(Int32)

                    ' attaching edit maks to date column
                    .Cols(grdDetals.LRDate).EditMask = "00/00/0000"

                End With

            End With

            'Disabling Account Lists
            Me.flx_AccList_Cust.Enabled = False
            ' Both account list grids start disabled.
            Me.flx_AccList_Supp.Enabled = False

        Catch ex As Exception
            Exceptions(ex.Message, "InititalizeGrd")
        End Try
    End Sub

    ''' <summary>
    ''' This runs every time the form becomes active, so the lists are rebuilt from the data source
    ''' on each return to the form.
    ''' </summary>
    Private Sub frmPurchFix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        RefreshAccountList()
        LoadTransporter()  'Loading of Transport Company Companies 
        LoadBrokers()
    End Sub

    Private Sub frmPurchFix_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            'making voucher no free on purchase Registration Number Flexgrid After Edit
            ReleaseVouchers()

            'Deleting Reserve Vouchers
            If Val(Me.Tag) > 0 Then
                ' Val turns a non-numeric Tag into 0, which skips the delete; when the Tag holds a
                ' positive number, that number is the TrnasID whose reservations are removed.
                Services.ExecuteQuery("DELETE FROM reservevh_agency WHERE TrnasID=" & Val(Me.Tag), True, conn)
            End If

            'Disposing Objects . . . . 
            Services.Dispose()
            ' If one Dispose throws, the ones after it are skipped, but the Finally block still
            ' closes the connection.
            dtbleDebtors.Dispose()
            dtbleCreditors.Dispose()
            dtbleCompanies.Dispose()
            dtbleTransporter.Dispose()
            dtbleBroker.Dispose()
            ' The form is disposed here and finalization is suppressed, after the tables it owns.
            Dispose(True)
            GC.SuppressFinalize(Me)

        Catch ex As Exception
            Exceptions(ex.Message, "frmPurchFix_FormClosed")
        Finally
            ' The connection is closed only when it is still open, so this also runs safely after
            ' an earlier failure.
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the next cell from the column just edited, so the user can move through a voucher
    ''' row with the keyboard.
    ''' </summary>
    Private Sub flx_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.AfterEdit
        Select Case e.Col
            Case Is = grd.Purchase_AC
                flx.Col = grd.Party_AC
                ' The Enter keystroke is sent to whichever control has focus once the column has
                ' moved to Party_AC.
                System.Windows.Forms.SendKeys.Send("{ENTER}")

            Case Is = grd.Party_AC
                ' This jumps from index 3 straight to 5, skipping the Voucher column at index 4.
                flx.Col = grd.BillNo

            Case Is = grd.Amount

                ' Only a row that ValidateRow accepts moves focus into flxDetails; otherwise the
                ' cursor stays on Amount.
                If ValidateRow(True, e.Row) = True Then

                    flxDetails.Focus()
                    ' LocateDetailsEntry gets the hidden H_RowNo value, which InsertNewRowAtLast
                    ' sets on every row it adds, together with the grid row index.
                    flxDetails.Row = LocateDetailsEntry(CInt(flx.Item(e.Row, grd.H_RowNo)), e.Row)

                End If
            Case Else
                ' Moves one column to the right, so for example Date (6) goes to Quantity (7) and
                ' Quantity goes to Amount (8).
                flx.Col = e.Col + 1
                ' This runs after an edit in any column that reaches this branch, not only Bill,
                ' so the bill number stays trimmed and upper case, e.g. " ab12 " becomes "AB12".
                If Not IsNothing(flx.Item(e.Row, grd.BillNo)) Then
                    flx.Item(e.Row, grd.BillNo) = flx.Item(e.Row, grd.BillNo).ToString().Trim().ToUpper()
                End If
        End Select

    End Sub

    'Returns the 1st next enabled cell from the crnt cell.
    Private Function FindNextEditableCol(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        ' Returns the index of the next editable column, -1 when there is none in this row, or -2
        ' when there is none and this is the last row.
        Dim NextCol As Integer = -1, nextColInd As Integer = currentCol + 1, vis_index As Integer = 0
        Try
            With flxGrd
                For i As Integer = 0 To .Cols.Count - 1

                    If .Cols(i).Visible = True Then
                        vis_index = vis_index + 1
                    End If

                Next
                ' When the current column is already the last one, the method returns -1 at once,
                ' even on the last row.
                If nextColInd = .Cols.Count Then
                    GoTo lbl
                End If

                For ctr As Integer = nextColInd To .Cols.Count - 1
                    If .Cols(ctr).Visible = True Then
                        ' A column is treated as editable when it is visible and its displayed
                        ' back colour differs from _bckColor.
                        If .GetCellRange(currentRow, ctr, currentRow, ctr).StyleDisplay.BackColor <> _bckColor Then
                            NextCol = ctr
                            GoTo lbl
                        End If
                    End If
                Next
                ' With nothing editable to the right, only the last row returns -2; earlier rows
                ' keep -1.
                If currentRow = .Rows.Count - 1 Then
                    NextCol = -2
                End If
            End With
        Catch ex As Exception
            ' After an error the method still returns whatever NextCol held at that point.
            Exceptions(ex.Message, "FindNextEditableCol")
        End Try
lbl:    Return NextCol
    End Function

    ''' <summary>
    ''' noMsgInValidation is passed on to ValidateRow; blankrow chooses between copying the previous
    ''' row and starting with only today's date.
    ''' </summary>
    Private Sub InsertNewRowAtLast(Optional ByVal noMsgInValidation As Boolean = True, Optional ByVal blankrow As Boolean = False)
        Dim cr As CellRange
        Try

            Me.Cursor = Cursors.WaitCursor
            'Add a new row and move to it so the user can enter the next item
            If Me.flx.Rows.Count > 1 Then
                ' A row is added only when ValidateRow passes; if it fails, the current row's
                ' Voucher cell is still coloured and serial numbers are still refreshed.
                If ValidateRow(noMsgInValidation, 0) Then
                    Me.flx.Row = Me.flx.Rows.Add.Index
                    Me.flx.Col = 1
                    ' The new running number is one more than the row above it, e.g. 4 becomes 5,
                    ' so it does not depend on the grid row index.
                    Me.flx.Item(Me.flx.Row, grd.H_RowNo) = Val(Me.flx.Item(Me.flx.Row - 1, grd.H_RowNo)) + 1

                    If blankrow = False Then
                        ' LoadPreviousDataRow fills the new row from the row above it, so
                        ' successive vouchers can reuse the previous entries.
                        LoadPreviousDataRow(Me.flx.Row)
                    Else
                        Me.flx.Item(Me.flx.Row, grd.sDate) = Format(Microsoft.VisualBasic.Now.Date, "dd/MM/yyyy")
                    End If
                End If
            Else
                ' On an empty grid the first data row has index 1, so its running number is 1.
                Me.flx.Row = Me.flx.Rows.Add.Index
                Me.flx.Col = 1
                Me.flx.Item(Me.flx.Row, grd.H_RowNo) = Me.flx.Row
                Me.flx.Item(Me.flx.Row, grd.sDate) = Format(Microsoft.VisualBasic.Now.Date, "dd/MM/yyyy")

            End If
            ' The Wheat colour is a cell style, so it applies only to the Voucher cell of the
            ' current row.
            cr = Me.flx.GetCellRange(Me.flx.Row, grd.VNo, Me.flx.Row, grd.VNo)
            cr.StyleNew.BackColor = Color.Wheat

            ' SetGrdSrNo renumbers the Sr.No column after the row change.
            SetGrdSrNo(Me.flx)
            Me.flx.Focus()

        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            ' The Finally block restores the cursor even when an exception occurs.
            cr = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
