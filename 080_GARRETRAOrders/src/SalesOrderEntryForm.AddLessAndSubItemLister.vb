' Holds the working routines of the garment sales order window: its error box, column lookup, item
' and size/colour sub-item listers, new-order reset, add/less and net amount working, voucher
' clearance and save. CalculateNETAmount walks the add/less grid from the top, has
' CalculateAddLessValue fill each charged row's amount and output from the gross in flx_ETotals or
' from rows above it, and sums the results into txt_netamt, NET_AMOUNT and ACTUAL_NET_AMOUNT. The
' item editor's typing fills flx_ItemList, which ShowItemLister places under the cell.
' SetItemSubLister copies the entry grid's columns, so the entry grid has to be laid out before it
' runs. Saving writes the header, then the lines, prints, and then moves to another order or calls
' PrepareToNewBill, which frees the reservations and clears the screen.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports VB = Microsoft.VisualBasic

' Members this form's pieces call but none of them declares. This garment sales order screen is
' the purchase order's (porderform) twin with a size/colour sub-item lister: the error message,
' column search, item lister and new-bill reset are porderform's, the add/less and net amount
' working the catalogue sales order's (saleordercatlog); the sub-item lister and the voucher
' clearance are written for this screen's controls.
Partial Public Class SalesOrderEntryForm

    ''' <summary>
    ''' The common catch handler of the routines below: ErrGeneratedIN names the routine that failed
    ''' and is shown in brackets above the message.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbNewLine & _
                        "Please contact the Software Vendor to inform about this exception." & vbNewLine & _
                        "Sorry for the inconvenience." & vbNewLine & vbNewLine & _
                        "Exception Description: [ " & ErrGeneratedIN & " ]" & vbNewLine & _
                        ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' Matches the grid's column names trimmed and without regard to case, and returns False
    ''' when none match.
    ''' </summary>
    Private Function SearchColumns(ByVal flx As C1FlexGrid, ByVal fldName As String) As Boolean
        SearchColumns = False
        ' Stops at the first match; a grid with no columns leaves the result False.
        For int_I As Integer = 0 To flx.Cols.Count - 1
            If flx.Cols(int_I).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                SearchColumns = True : Exit For
            End If
        Next
    End Function

    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            ' With the item group lister option set to "1", this panel is neither shown nor
            ' hidden, and the grid editor's typing does not fill it either.
            If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then Exit Sub
            If mShow = True Then
                ' The list takes half the entry grid's height.
                Me.pnl_ItemList.Height = CType(Me.flx_Entry.Height / 2, Integer)
                With Me.flx_Entry
                    ' Cell rectangles are relative to the grid, so the grid's and the group box's
                    ' offsets are added to place the panel just below the current cell, 4 pixels
                    ' lower, on the form.
                    Me.pnl_ItemList.Top = CType(.GetCellRect(.Row, .Col).Top + .Top + Me.gp_entry.Top + 4 + .GetCellRect(.Row, .Col).Height, Integer)
                    ' The panel's left edge lines up with the desc1 column, whatever column is
                    ' being edited.
                    Me.pnl_ItemList.Left = CType(.Cols("desc1").Left + .Left + Me.gp_entry.Left, Integer)
                    Me.pnl_ItemList.Visible = mShow
                    Me.pnl_ItemList.BringToFront()
                End With
            Else
                Me.pnl_ItemList.Visible = mShow
                Me.pnl_ItemList.SendToBack()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowItemLister")
        End Try
    End Sub

    Private Sub PrepareToNewBill(ByVal prepeatParty As Boolean)
        Try
            EDIT_MODE = False
            ' The voucher number and edit-mode reservations held under this window's tag and
            ' series are released before the fields are cleared, so another window can take them.
            Services.ReleaseVoucherReservation(CInt(Me.Tag), _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(CInt(Me.Tag), _DSERIAL, MENU_TYPE, CONN)
            ' A Tag of 0 makes the next save insert a new order instead of updating one (see
            ' btn_Save_Click).
            txt_bill.Tag = 0 'New Bill
            ' Setting the count to 1 drops every data row and keeps only the header; the grids get
            ' their single blank row back further down.
            flx_Entry.Rows.Count = 1
            flx_AddLess.Rows.Count = 1
            Dim ll As Integer = 0
            For ll = 0 To flx_ETotals.Cols.Count - 1
                flx_ETotals.Item(0, ll) = ""
            Next
            For ll = 0 To flx_AlTotal.Cols.Count - 1
                flx_AlTotal.Item(0, ll) = ""
            Next

            txt_netamt.Text = 0.ToString(COMPANY_DESIMALS_FORMAT)
            txt_lrno.Clear()
            txt_case_no.Clear()
            txt_weight.Text = 0
            txt_freight.Text = 0
            txt_cases.Text = 0
            txt_dhara.Text = 0
            txt_pdays.Text = 0
            txt_remarks.Clear()

            ' With prepeatParty the party, broker, haste, transporter and delivery fields are
            ' refilled from the last bill instead of being cleared.
            If Not prepeatParty Then
                txt_Account.Clear()
                txt_Account.Tag = 0
                chkbx_moving.Checked = False
                chkbx_moving.Enabled = False
                txt_broker.Clear()
                txt_broker.Tag = 0
                cmb_haste.Text = ""
                cmb_haste.Tag = 0
                cmb_transport.Text = ""
                cmb_transport.Tag = 0
                txt_delivto.Clear()
                txt_delivto.Tag = 0
                txt_desti.Clear()
            Else
                SetLastBillParty()
            End If

            ' One blank row in each grid, ready for the first line and the first charge.
            flx_Entry.Rows.Count = 2
            flx_AddLess.Rows.Count = 2

            ' The option decides where the cursor starts: on the main account when it is "1", else
            ' on the party.
            Using _AppOpt As New GARRETRA.Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
                If _AppOpt.TR_PROD_MNU_EDIT = "1" Then
                    txt_MainAc.Focus()
                Else
                    txt_Account.Focus()
                End If
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToNewBill")
        Finally
            ' This runs even when the reset failed part way, so the automatic values are still
            ' generated.
            AutoGenerations()


        End Try

    End Sub

    Private Function CalculateAddLessValue(ByVal mRow As Integer) As Boolean
        CalculateAddLessValue = False
        Dim mResult() As String = Nothing
        Dim bFound As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                ' The row's expression is split on ";"; its first part names the base the charge
                ' is worked on, and a row without at least two parts is reported as invalid.
                mResult = .Item(mRow, flxALCols.Expression).ToString.Split(";"c)
                If mResult.Length > 1 Then
                    Select Case mResult(0).ToUpper
                        Case "OnAmount".ToUpper
                            ' On the first row the base is the gross amount; on later rows it is
                            ' the previous row's output, so the rows chain down the grid.
                            If mRow = 1 Then
                                ' A zero gross cannot be charged on: the row's remarks, id, rate
                                ' and description are cleared, so CalculateNETAmount later skips
                                ' it because its TransID is 0.
                                If VB.Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                    .Item(mRow, flxALCols.Remarks) = ""
                                    .Item(mRow, flxALCols.TransID) = 0
                                    .Item(mRow, flxALCols.RateAmount) = 0
                                    MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                        & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                        & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                    .Item(mRow, flxALCols.Description) = ""
                                    CalculateAddLessValue = False
                                Else
                                    ' A base the user typed (above 0) is kept; only an empty or
                                    ' zero base is filled in.
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = VB.Val(flx_ETotals.Item(0, "Amount"))
                                    End If
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                End If
                            Else
                                If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                    .Item(mRow, flxALCols.OnAmount) = VB.Val(.Item(mRow - 1, flxALCols.OutPut))
                                End If
                                .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                CalculateAddLessValue = True
                            End If

                        ' "Amount" always works on the gross total, whatever row the charge is on.
                        Case "Amount".ToUpper
                            If VB.Val(flx_ETotals.Item(0, "Amount")) = 0 Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. Valid Gross Amount required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                    & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                    & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                .Item(mRow, flxALCols.Description) = ""
                                .Col = flxALCols.Description
                                CalculateAddLessValue = False
                            Else
                                ' A TDS row gets its base from CalculateTDSOnAmount rather than
                                ' the plain gross, and the last argument to EvaluateExpression is
                                ' True only here.
                                If .Item(mRow, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = Format(EvaluatEv.CalculateTDSOnAmount(flx_AddLess, VB.Val(flx_ETotals.Item(0, "Amount"))), COMPANY_DESIMALS_FORMAT)
                                    End If
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), True), COMPANY_DESIMALS_FORMAT)
                                Else
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = VB.Val(flx_ETotals.Item(0, "Amount"))
                                    End If
                                    .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                End If

                                If mRow = 1 Then
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow, flxALCols.OnAmount)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                Else
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                    End If
                                    .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                    CalculateAddLessValue = True
                                End If
                            End If

                        Case Else

                            ' Any other first part is another row's description: the rows are
                            ' searched upward from this row to row 1, and the first match's amount
                            ' becomes this row's base unless a base was typed.
                            For mChkRow As Integer = mRow To 1 Step -1
                                If .Item(mChkRow, flxALCols.Description).ToString.ToUpper = mResult(0).ToUpper Then
                                    bFound = True
                                    If VB.Val(.GetDataDisplay(mRow, flxALCols.OnAmount)) <= 0 Then
                                        .Item(mRow, flxALCols.OnAmount) = .Item(mChkRow, flxALCols.ALAmount)
                                    End If

                                    If mRow = 1 Then
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(flx_ETotals.Item(0, "Amount")), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                        CalculateAddLessValue = True
                                    Else
                                        .Item(mRow, flxALCols.ALAmount) = Format(EvaluatEv.EvaluateExpression(flx_AddLess, flx_ETotals, CDbl(.Item(mRow, flxALCols.RateAmount)), CDbl(.Item(mRow, flxALCols.OnAmount)), mResult, mRow, CStr(.Item(mRow, flxALCols.Kind)), False), COMPANY_DESIMALS_FORMAT)
                                        .Item(mRow, flxALCols.OutPut) = Format(EvaluatEv.GetAddLessOutPut(flx_AddLess, mRow, CDbl(.Item(mRow - 1, flxALCols.OutPut)), CDbl(.Item(mRow, flxALCols.ALAmount)), CStr(.Item(mRow, flxALCols.Behavior)), CStr(.Item(mRow, flxALCols.CalWithBill)), mResult.Length), COMPANY_DESIMALS_FORMAT)
                                        CalculateAddLessValue = True
                                    End If
                                    Exit For
                                End If
                            Next
                            ' When no row above carries that description, the row is cleared the
                            ' same way as for a zero gross, and the cursor is put back on its
                            ' description.
                            If Not bFound Then
                                .Item(mRow, flxALCols.Remarks) = ""
                                .Item(mRow, flxALCols.TransID) = 0
                                .Item(mRow, flxALCols.RateAmount) = 0
                                MessageBox.Show("Evaluation Failed. " & mResult(0).ToUpper & " required to calculate " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                    & "." & vbCrLf & "Check Add/Less Description details of " & .Item(mRow, flxALCols.Description).ToString.ToUpper _
                                    & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                .Item(mRow, flxALCols.Description) = ""
                                .Col = flxALCols.Description
                                CalculateAddLessValue = False
                            Else
                                CalculateAddLessValue = True
                            End If
                    End Select
                Else
                    Exceptions("Invalid Add/Less Description Expression.", "CalculateAddLessValue")
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateAddLessValue")
        Finally
            ' The cursor is reset here, so every exit path, including the early ones, leaves the
            ' normal cursor.
            mResult = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        CalculateNETAmount = False
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            ' A missing gross cell stops the working; the function then returns False with both
            ' totals left at 0.
            If IsNothing(flx_ETotals.Item(0, "Amount")) Then
                MessageBox.Show("Gross Amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                GoTo exitsub
            End If

            Dim mGrossAmount As Double = Val(flx_ETotals.Item(0, "Amount"))
            Dim mNetAmount As Double = mGrossAmount

            With flx_AddLess

                ' Rows are worked top to bottom because a row's base can be the output or amount
                ' of a row above it.
                For mcount As Int32 = 1 To .Rows.Count - 1
                    ' Rows with no account id (empty or cleared by a failed evaluation) add
                    ' nothing to either total.
                    If Val(.Item(mcount, flxALCols.TransID)) > 0 Then
                        CalculateAddLessValue(mcount)

                        ' Add-type behaviours raise the totals and less-type ones lower them; any
                        ' other behaviour changes neither total.
                        Select Case .Item(mcount, flxALCols.Behavior).ToString.ToUpper
                            Case "add".ToUpper, "vat".ToUpper, "excise".ToUpper, "cst".ToUpper, "stax".ToUpper
                                mGrossAmount += Val(.Item(mcount, flxALCols.ALAmount))
                                ' A charge ticked to post in the account and calculated with the
                                ' bill still changes the gross but is left out of the net, so the
                                ' net holds only what is not posted separately.
                                If .GetCellCheck(mcount, flxALCols.PostInAC) = CheckEnum.Checked And .Item(mcount, flxALCols.CalWithBill) = "1" Then
                                Else
                                    mNetAmount += Val(.Item(mcount, flxALCols.ALAmount))
                                End If

                            Case "less".ToUpper, "rgb".ToUpper, "rgp".ToUpper
                                mGrossAmount -= Val(.Item(mcount, flxALCols.ALAmount))
                                If .GetCellCheck(mcount, flxALCols.PostInAC) = CheckEnum.Checked And .Item(mcount, flxALCols.CalWithBill) = "1" Then
                                Else
                                    mNetAmount -= Val(.Item(mcount, flxALCols.ALAmount))
                                End If
                        End Select

                    End If
                Next

                ' Example: gross 1234.56 rounds to 1235, so mdiff is 0.44; a net of 1200.56 then
                ' becomes 1201.00, moved by the same amount as the gross.
                If ROUNDOFF_NET_AMT Then
                    Dim mTempNetAmount As Double = Val(mGrossAmount.ToString("0"))

                    Dim mdiff As Double = mTempNetAmount - mGrossAmount

                    txt_netamt.Text = mTempNetAmount.ToString(COMPANY_DESIMALS_FORMAT)

                    mNetAmount = Val((mNetAmount + mdiff).ToString(COMPANY_DESIMALS_FORMAT))
                    ' NET_AMOUNT holds the rounded gross shown in txt_netamt. ACTUAL_NET_AMOUNT
                    ' holds the net without the posted charges.
                    NET_AMOUNT = mTempNetAmount
                    ACTUAL_NET_AMOUNT = mNetAmount
                Else
                    txt_netamt.Text = mGrossAmount.ToString(COMPANY_DESIMALS_FORMAT)

                    ' Without rounding, both totals are only cut to the company's decimal format.
                    mNetAmount = Val(mNetAmount.ToString(COMPANY_DESIMALS_FORMAT))
                    NET_AMOUNT = Val(mGrossAmount.ToString(COMPANY_DESIMALS_FORMAT))
                    ACTUAL_NET_AMOUNT = mNetAmount

                End If
                ' Reached only when every row was worked without an exception.
                CalculateNETAmount = True
            End With
        Catch ex As Exception
            CalculateNETAmount = False
            Exceptions(ex.Message, "CalculateNETAmount")
        Finally
            Me.Cursor = Cursors.Default
        End Try
exitsub:
    End Function

    ''' <summary>Reloads the haste, transporter and add/less lists; False when one of them throws.</summary>
    Private Function RefreshData() As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The three lists are reloaded in turn; an exception in one skips the ones after it.
            LoadHaste()
            LoadTransporter()
            LoadAddLess()
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshData")
            Return False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Lays out the sub-item (size/colour) grid and its totals row with the entry grid's columns:
    ''' names, types, formats, captions and widths; only the columns shown in the entry grid are
    ''' shown.
    ''' </summary>
    Private Sub SetItemSubLister()
        Try
            ' Both grids receive the same columns so the totals row lines up under the sub-item
            ' grid.
            For Each g As C1FlexGrid In New C1FlexGrid() {flxsubItem, flxSubTotal}
                With g
                    .Redraw = False
                    .Rows.Count = If(g Is flxsubItem, 1, 1)
                    ' Only the sub-item grid has a fixed header row; the totals grid's single row
                    ' holds data.
                    .Rows.Fixed = If(g Is flxsubItem, 1, 0)
                    .Cols.Count = flx_Entry.Cols.Count
                    ' The first column stays fixed in both grids.
                    .Cols.Fixed = 1
                    For c As Integer = 0 To flx_Entry.Cols.Count - 1
                        .Cols(c).Name = flx_Entry.Cols(c).Name
                        .Cols(c).DataType = flx_Entry.Cols(c).DataType
                        .Cols(c).Format = flx_Entry.Cols(c).Format
                        .Cols(c).UserData = flx_Entry.Cols(c).UserData
                        .Cols(c).Width = flx_Entry.Cols(c).Width
                        .Cols(c).Visible = flx_Entry.Cols(c).Visible
                        ' Header captions are copied only to the sub-item grid, the totals grid
                        ' having no header row.
                        If g Is flxsubItem Then .Item(0, c) = flx_Entry.Item(0, c)
                    Next
                    .Redraw = True
                End With
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SetItemSubLister")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the sub-item lister over the entry grid with the current line's own sizes: those kept
    ''' in its size description, else one first sub line of its item (InsertNewRowAtLast) at its rate,
    ''' the totals of another line's sizes cleared; or closes it (its totals worked out) and goes back
    ''' to the entry grid.
    ''' </summary>
    Private Sub ShowSubItemLister(ByVal mShow As Boolean, ByVal pRow As Integer)
        Try
            If mShow Then
                ' Nothing opens when no line of the entry grid is current.
                If flx_Entry.Row < 1 Then Exit Sub
                ' The totals are cleared first, so no totals from the last line opened stay on
                ' show.
                For c As Integer = 0 To flxSubTotal.Cols.Count - 1
                    flxSubTotal(0, c) = Nothing
                Next
                ' A line that already has a size description gets its saved sub lines back;
                ' otherwise one blank sub line is started.
                If flx_Entry.GetDataDisplay(flx_Entry.Row, "SIZEDESC").Trim.Length > 0 Then
                    LoadSubListData(flx_Entry.Row)
                Else
                    flxsubItem.Rows.Count = 1
                    InsertNewRowAtLast(flxsubItem)
                    ' The new sub line starts at the line's own rate, when a RATE column exists.
                    If FindColumn("RATE") >= 0 Then flxsubItem(1, "RATE") = flx_Entry(flx_Entry.Row, "RATE")
                End If
                ' The lister is centred across the window's width, and never placed left of its
                ' edge.
                gp_vhlister.Left = Math.Max(0, (Me.ClientSize.Width - gp_vhlister.Width) \ 2)
                gp_vhlister.Visible = True
                gp_vhlister.BringToFront()
                flxsubItem.Focus()
                ' The chosen row is kept within the sub lines: with 3 rows (header plus two) a
                ' pRow of 5 selects row 2, and a pRow of 0 selects row 1.
                flxsubItem.Row = Math.Max(1, Math.Min(If(pRow > 0, pRow, 1), flxsubItem.Rows.Count - 1))
            Else
                ' The sizes' totals, which OK hands to the line, are worked out from every sub line as
                ' it stands (typing only works them out after the pieces).
                For r As Integer = 1 To flxsubItem.Rows.Count - 1
                    EvaluatateFormulaAndTotals(r, flxsubItem)
                Next
                gp_vhlister.Visible = False
                gp_vhlister.SendToBack()
                flx_Entry.Focus()
            End If
            ' The entry group is disabled while the lister is open, so the line cannot be changed
            ' under it.
            gp_entry.Enabled = Not gp_vhlister.Visible
        Catch ex As Exception
            Exceptions(ex.Message, "ShowSubItemLister")
        End Try
    End Sub

    ''' <summary>
    ''' Marks the order pBillID as cleared (billmaster.takacleared "1") once a voucher has been
    ''' made from it, so it no longer shows among the pending orders; 0 marks nothing.
    ''' </summary>
    Private Sub SetVoucherClearance(ByVal pBillID As Integer)
        If pBillID <= 0 Then Exit Sub
        Try
            ' The order is found by its own id alone, with no company filter.
            Using cmd As New MySqlCommand("UPDATE billmaster SET takacleared='1' WHERE trnasid=@id;", CONN)
                cmd.Parameters.AddWithValue("@id", pBillID)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SetVoucherClearance")
        End Try
    End Sub

    ''' <summary>
    ''' The item column's editor, as the twin purchase order's: the items whose name starts with
    ''' what is typed are listed under the cell; Up and Down move in the list, Enter takes the
    ''' item into the line (SelectItem), Escape and leaving close the list.
    ''' </summary>
    Private Sub txt_GrdEditor_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_GrdEditor.TextChanged
        ' An empty editor does not query, so the list keeps its last contents.
        If APP_OPTIONS.CO_ITMGRP_LISTER = "1" OrElse txt_GrdEditor.Text.Trim.Length = 0 Then Exit Sub
        Try
            ' The typed text is passed as the filter, and the item master is read as of the
            ' order's date.
            flx_ItemList.DataSource = Services.GetItemMasterForLister(COMPANY_ID, txtmsk_Date.Text, False, CONN, False, "", "", txt_GrdEditor.Text).Tables(0)
            ' The twin's columns are shown; the others stay for SelectItem to read.
            For Each c As Column In flx_ItemList.Cols
                c.Visible = {"CODE", "ITEMNAME", "PURCRATE", "DESCRIPTION", "STOCK"}.Contains(c.Name.ToUpper)
            Next
            flx_ItemList.Cols("ItemName").Width = 200
            If Not pnl_ItemList.Visible Then ShowItemLister(True)
            ' The first item is selected, so Enter right away takes the best match.
            If flx_ItemList.Rows.Count > 1 Then flx_ItemList.Row = 1
        Catch ex As Exception
            Exceptions(ex.Message, "txt_GrdEditor_TextChanged")
        End Try
    End Sub

    Private Sub txt_GrdEditor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_GrdEditor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                ' Handled keeps the arrow keys from moving the editor's caret; they only move the
                ' list's selection.
                e.Handled = True
                If flx_ItemList.Row > 1 Then flx_ItemList.Row -= 1
            Case Keys.Down
                e.Handled = True
                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then flx_ItemList.Row += 1
            Case Keys.Enter
                ' Enter takes an item only while the list is open and a data row is selected;
                ' otherwise the grid's own Enter handling goes ahead.
                If pnl_ItemList.Visible AndAlso flx_ItemList.Row > 0 Then SelectItem()
            Case Keys.Escape
                ShowItemLister(False)
        End Select
    End Sub

    ''' <summary>
    ''' Leaving the editor always closes the list, so it never stays open over another control.
    ''' </summary>
    Private Sub txt_GrdEditor_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txt_GrdEditor.Leave
        ShowItemLister(False)
    End Sub

    ''' <summary>
    ''' Set while a save runs, so a second click, which DoEvents below can let through, is ignored.
    ''' </summary>
    Private mSaveInProgress As Boolean = False

    ''' <summary>
    ''' Saves the order as the other order windows do: a new one (no id in txt_bill.Tag) or the one
    ''' loaded, then its lines; prints it and moves on as the last move chose, or starts a new order.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click
        ' The id is read before the guard: 0 means a new order, any other value is the order
        ' loaded for editing.
        Dim mBillID As Integer = CInt(Val(txt_bill.Tag))
        If mSaveInProgress = True Then Exit Sub
        mSaveInProgress = True
        Try
            ' Leaving here still runs the Finally block, which clears the guard flag and the
            ' cursor.
            If ValidateChallan() = False Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            lbl_process.Text = "Saving..." : pic_proc.Visible = True
            ' Lets the window paint the "Saving..." label before the save blocks it.
            Application.DoEvents()
            If mBillID = 0 Then
                mBillID = SaveInBillMaster()
            ElseIf UpdateBillMaster(mBillID) = False Then
                Exit Sub
            End If
            ' A non-positive id from SaveInBillMaster stops the save before any lines are written.
            If mBillID <= 0 Then Exit Sub
            If SaveBillTransactions(mBillID) = False Then Exit Sub
            lbl_process.Text = "" : pic_proc.Visible = False
            PrintCall(mBillID, False)
            ' Any choice other than MOVE_PREVIOUS moves to the next order; when the way is not
            ' open, the screen is cleared for a new order instead.
            Select Case BILL_MOVE_SELECTED_ACTION
                Case "MOVE_PREVIOUS"
                    If btn_Previous.Enabled Then btn_Previous.PerformClick() Else PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                Case Else
                    If btn_Next.Enabled Then btn_Next.PerformClick() Else PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
            End Select
        Catch ex As Exception
            Exceptions(ex.Message, "btn_Save_Click")
        Finally
            lbl_process.Text = "" : pic_proc.Visible = False
            Me.Cursor = Cursors.Default
            mSaveInProgress = False
        End Try
    End Sub

End Class
