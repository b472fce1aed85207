' Backs a purchase entry form with a main grid (flx) of purchase rows, a detail grid (flxDetails)
' tied to the selected main row, and two account lister grids for debtors and creditors. A new
' main row is seeded from the row above it, and rows are validated in grid order before saving,
' with dates checked against the accounting year in _AcYear. Account lists are loaded through
' Services and sized by screen width. Bill data is removed from three tables by one id. Detail
' rows can only be edited while their H_RowNo matches the current main row.
#Region "Imports..."
Imports GARRETRA.Common.CommonConstants
Imports GARRETRA.Common.CommonUtils
Imports GARRETRA.Common.Utils
Imports GARRETRA.Options.Interface
Imports GARRETRA.Printing
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Logistics.Utils
#End Region

Partial Public Class PurchaseShort
    Inherits System.Windows.Forms.Form

#Region "Variable Decelaration"

#End Region

#Region "Sub Procedure"

#Region "Load Previous Row"
    ''' <summary>
    ''' Prepares row mCurrentRow for a new entry by copying the party, account, broker, transport,
    ''' terms and date columns from the row above, and zeroing or blanking the per-bill columns
    ''' (amount, quantity, bill no, voucher and the reserve and bill ids). AutoGenerations then runs
    ''' on the prepared row.
    ''' </summary>
    Private Sub LoadPreviousDataRow(ByVal mCurrentRow As Integer)
        Dim mPreviousRow As Integer
        'Save Current Data Row
        '---------------------
        If mCurrentRow > 1 Then
            mPreviousRow = mCurrentRow - 1
            Try
                With flx
                    ' Redraw stays off for the whole batch of cell writes and AutoGenerations, so
                    ' the grid repaints only once.
                    .Redraw = False
                    .Item(mCurrentRow, grd.Amount) = 0
                    .Item(mCurrentRow, grd.BillNo) = ""
                    .Item(mCurrentRow, grd.H_preserve_vhno) = 0
                    .Item(mCurrentRow, grd.H_VhReserveID) = 0
                    .Item(mCurrentRow, grd.VNo) = 0
                    .Item(mCurrentRow, grd.company) = .Item(mPreviousRow, grd.company)
                    .Item(mCurrentRow, grd.Purchase_AC) = .Item(mPreviousRow, grd.Purchase_AC)
                    .Item(mCurrentRow, grd.H_AcCodeCust) = .Item(mPreviousRow, grd.H_AcCodeCust)
                    .Item(mCurrentRow, grd.H_AcCodeSup) = .Item(mPreviousRow, grd.H_AcCodeSup)
                    .Item(mCurrentRow, grd.H_BillID) = 0
                    .Item(mCurrentRow, grd.H_Brokers) = .Item(mPreviousRow, grd.H_Brokers)
                    .Item(mCurrentRow, grd.H_City) = .Item(mPreviousRow, grd.H_City)
                    .Item(mCurrentRow, grd.H_CoID) = .Item(mPreviousRow, grd.H_CoID)
                    .Item(mCurrentRow, grd.H_Dhara) = .Item(mPreviousRow, grd.H_Dhara)
                    .Item(mCurrentRow, grd.H_GrCust) = .Item(mPreviousRow, grd.H_GrCust)
                    .Item(mCurrentRow, grd.H_GrSup) = .Item(mPreviousRow, grd.H_GrSup)
                    .Item(mCurrentRow, grd.H_preserve_coid) = 0
                    .Item(mCurrentRow, grd.H_PymntDays) = .Item(mPreviousRow, grd.H_PymntDays)
                    .Item(mCurrentRow, grd.H_Transptr) = .Item(mPreviousRow, grd.H_Transptr)
                    .Item(mCurrentRow, grd.Quantity) = 0
                    .Item(mCurrentRow, grd.sDate) = .Item(mPreviousRow, grd.sDate)
                    .Item(mCurrentRow, grd.Party_AC) = .Item(mPreviousRow, grd.Party_AC)
                    AutoGenerations(mCurrentRow)
                    .Redraw = True
                End With
            Catch ex As Exception
                Exceptions(ex.Message, "LoadPreviousDataRow")
            End Try
        End If
    End Sub
#End Region

#Region "Set Grd Sr No"
    ''' <summary>
    ''' Numbers every data row of the given grid as a zero-padded serial; for example, row 5 gets
    ''' "005.". Row 0 is skipped, and the grid must have a column keyed "SrNo".
    ''' </summary>
    Private Sub SetGrdSrNo(cFlx As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim mRow As Integer
        Try
            With cFlx
                .Redraw = False
                For mRow = 1 To .Rows.Count - 1
                    .Item(mRow, "SrNo") = Format(mRow, "000") & "."
                Next mRow
                .Redraw = True
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNo")
        End Try
    End Sub
#End Region

#Region " Validate Row "
    ''' <summary>
    ''' Returns True only when the checked row or rows pass every test. With mRow = 0 it walks all
    ''' rows of flx; otherwise it checks just mRow. Messages are suppressed when noMsg is False, but
    ''' validdate still shows its own.
    ''' </summary>
    Private Function ValidateRow(Optional ByVal noMsg As Boolean = True, Optional ByVal mRow As Integer = 0) As Boolean
        Dim mValid As Boolean = False
        Try
            With flx
                If mRow = 0 Then
                    ' Each pass resets mValid, so the result is that of the last row examined. The
                    ' loop stops at the first row whose Purchase_AC is empty, or at the first row
                    ' that fails.
                    For ii As Integer = 1 To .Rows.Count - 1
                        mValid = False
                        If .Item(ii, grd.Purchase_AC) <> "" Then
                            If .Item(ii, grd.Purchase_AC) = "" Then
                                If noMsg Then MessageBox.Show("Invalid Customer.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ElseIf .Item(ii, grd.Party_AC) = "" Then
                                If noMsg Then MessageBox.Show("Invalid Supplier.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ElseIf Not validdate(.Item(ii, grd.sDate)) Then
                                ' An out-of-range or unparsable date is replaced with today's
                                ' date, but the row still fails on this call; only a later call
                                ' can pass it.
                                .Item(ii, grd.sDate) = Format(Now.Date, "dd/MM/yyyy")
                            ElseIf Val(.Item(ii, grd.H_CoID)) = 0 Then
                                If noMsg Then MessageBox.Show("Company ID is empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ElseIf Val(.Item(ii, grd.Amount)) = 0 Then
                                If noMsg Then MessageBox.Show("Invalid Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ElseIf Val(.Item(ii, grd.VNo)) = 0 Then
                                If noMsg Then MessageBox.Show("Invalid Voucher Number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            ElseIf .Item(ii, grd.BillNo) = "" Then
                                If noMsg Then MessageBox.Show("Invalid Bill Reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Else
                                ' Only after all field checks pass does ValidateBillNo decide the
                                ' row's result.
                                If ValidateBillNo(ii) Then
                                    mValid = True
                                End If
                            End If
                        Else
                            Exit For
                        End If
                        If Not mValid Then
                            Exit For
                        End If
                    Next
                Else
                    mValid = False
                    If .Item(mRow, grd.Purchase_AC) = "" Then
                        If noMsg Then MessageBox.Show("Invalid Customer.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ElseIf .Item(mRow, grd.Party_AC) = "" Then
                        If noMsg Then MessageBox.Show("Invalid Supplier.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ElseIf Not validdate(.Item(mRow, grd.sDate)) Then
                        .Item(mRow, grd.sDate) = Format(Now.Date, "dd/MM/yyyy")
                    ElseIf Val(.Item(mRow, grd.H_CoID)) = 0 Then
                        If noMsg Then MessageBox.Show("Company ID is empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ElseIf Val(.Item(mRow, grd.Amount)) = 0 Then
                        If noMsg Then MessageBox.Show("Invalid Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ElseIf Val(.Item(mRow, grd.VNo)) = 0 Then
                        If noMsg Then MessageBox.Show("Invalid Voucher Number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ElseIf .Item(mRow, grd.BillNo) = "" Then
                        If noMsg Then MessageBox.Show("Invalid Bill Reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        If ValidateBillNo(mRow) Then
                            mValid = True
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "ValidateRow")
        End Try
        Return mValid
    End Function
#End Region

#Region " Remove Data "
    ''' <summary>
    ''' Deletes one bill by id from billmaster, btrans and garretra in that order. All three deletes
    ''' share one Try, so an error on one delete skips the deletes after it.
    ''' </summary>
    Private Sub RemoveData(ByVal mbillid As Integer)
        Try
            Services.ExecuteQuery("DELETE FROM billmaster WHERE TrnasID=" & mbillid, True, conn)
            Services.ExecuteQuery("DELETE FROM btrans WHERE BillTransID=" & mbillid, True, conn)
            Services.ExecuteQuery("DELETE FROM garretra WHERE BillID=" & mbillid, True, conn)
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveData")
        End Try
    End Sub
#End Region

#Region " Enter key "
    ''' <summary>
    ''' Drives keyboard flow through the detail grid. After Remarks, focus jumps to Save only if
    ''' LRDate is valid; otherwise LRDate is reset to the main row's date and the cursor returns to
    ''' it. Other columns advance one column and send an Enter keystroke.
    ''' </summary>
    Private Sub flxDetails_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxDetails.AfterEdit
        With flxDetails
            If e.Col = grdDetals.Remarks Then
                If validdate(.Item(e.Row, grdDetals.LRDate)) Then
                    btn_Save.Select()
                Else
                    .Item(e.Row, grdDetals.LRDate) = flx.Item(flx.Row, grd.sDate)
                    .Col = grdDetals.LRDate
                End If
            ElseIf e.Col = grdDetals.Dhara Then
                ' PayDays is derived as Dhara × 18; for example, a Dhara of 2 gives 36.
                .Item(e.Row, grdDetals.PayDays) = Val(.Item(e.Row, grdDetals.Dhara)) * 18
                .Col = e.Col + 1
                SendKeys.Send("{ENTER}")

            Else
                .Col = e.Col + 1
                SendKeys.Send("{ENTER}")
            End If
        End With
    End Sub
#End Region

#Region " Refresh Account List "
    ''' <summary>
    ''' Shows or hides the busy panel with its caption. DoEvents lets the panel paint before the
    ''' caller starts blocking work.
    ''' </summary>
    Private Sub ShowProcess(ByVal shows As Boolean, Optional ByVal sProText As String = "")
        pnl_MainProcess.Enabled = shows
        pnl_MainProcess.Visible = shows
        lbl_ProText.Text = sProText
        Application.DoEvents()
    End Sub
#End Region

#End Region

#Region " Validate Date "
    ''' <summary>
    ''' Accepts a date only if it parses and lies within the accounting year in _AcYear, taken as
    ''' "start-end". For example, "2023-2024" allows 01/04/2023 through 31/03/2024. It shows a
    ''' message on any rejection and returns False if an exception occurs.
    ''' </summary>
    Public Function validdate(ByVal strdt As String) As Boolean
        validdate = False
        Dim strDTY_Str() As String
        Try
            If IsDate(strdt) Then
                strDTY_Str = _AcYear.Split("-"c)
                ' The bounds are built as dd/MM/yyyy text and parsed under the current culture,
                ' the same way strdt itself is parsed.
                If Date.Parse(strdt) < Date.Parse("01/04/" & strDTY_Str(0)) Or Date.Parse(strdt) > Date.Parse("31/03/" & strDTY_Str(1)) Then
                    MessageBox.Show("Invalid date as per Accounting Year." & vbNewLine & "Provide a date between 01/04/" & strDTY_Str(0) & " and 31/03/" & strDTY_Str(1) & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    validdate = True
                End If
            Else
                MessageBox.Show("Invalid date or date format.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "validdate")
        End Try
    End Function

#End Region

#Region " General "
    ''' <summary>
    ''' Reloads debtor (True) and creditor (False) account tables for _CompanyID, then rebinds and
    ''' formats both lister grids. Finally hides the busy panel and restores the cursor even when
    ''' loading fails.
    ''' </summary>
    Private Sub RefreshAccountList()
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ShowProcess(True, "Refreshing Account List")
            ' Debtor and Creditor Name
            dtbleDebtors = Services.GetACLister_AgentC(True, _CompanyID, conn)
            dtbleCreditors = Services.GetACLister_AgentC(False, _CompanyID, conn)
            SetListerGrds(flx_AccList_Cust, True)
            ' The supplier grid is formatted last, so its visible width sets the width of both
            ' lister panels.
            SetListerGrds(flx_AccList_Supp, False)
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshAccountList")
        Finally
            ShowProcess(False, "")
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Binds the lister grid to the debtor or creditor table chosen by Customer, then lays it out.
    ''' The named columns (Account, Codes, GroupAddress, City, State, PartyGroup, TrnasID,
    ''' coid_agncy, GrpID and, for debtors, the five extra ones) must exist in the bound table, or
    ''' the lookup throws and is reported through Exceptions.
    ''' </summary>
    Private Sub SetListerGrds(ListerGrd As C1.Win.C1FlexGrid.C1FlexGrid, Customer As Boolean)
        Dim mFixedWidth As Integer
        Try
            If Customer Then
                ListerGrd.DataSource = dtbleDebtors
            Else
                ListerGrd.DataSource = dtbleCreditors
            End If

            With ListerGrd
                .Redraw = False
                .Rows.Fixed = 1
                .Cols.Fixed = 0
                .SelectionMode = SelectionModeEnum.Row
                ' Widths are picked by screen-width band: 800–999, 1024–1099, or anything else,
                ' which includes widths below 800, 1000–1023 and 1100 and above. For 1024, the six
                ' set widths add up to 250+60+250+120+100+110 = 890.
                If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                    .Cols("Account").Width = 190
                    .Cols("Codes").Width = 60
                    .Cols("GroupAddress").Width = 154
                    .Cols("City").Width = 100
                    .Cols("State").Width = 100
                    .Cols("PartyGroup").Width = 110

                ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                    .Cols("Account").Width = 250
                    .Cols("Codes").Width = 60
                    .Cols("GroupAddress").Width = 250
                    .Cols("City").Width = 120
                    .Cols("State").Width = 100
                    .Cols("PartyGroup").Width = 110
                Else
                    .Cols("Account").Width = 200
                    .Cols("Codes").Width = 60
                    .Cols("GroupAddress").Width = 100
                    .Cols("City").Width = 100
                    .Cols("State").Width = 90
                    .Cols("PartyGroup").Width = 110
                End If

                .Cols("TrnasID").Visible = False
                .Cols("coid_agncy").Visible = False
                .Cols("GrpID").Visible = False
                'For Debtors
                If Customer Then
                    .Cols("brokerName").Visible = False
                    .Cols("transporter").Visible = False
                    .Cols("Dhara").Visible = False
                    .Cols("Term").Visible = False
                    .Cols("items").Visible = False
                End If
                .Redraw = True
                'Set Width
                For ii As Integer = 0 To .Cols.Count - 1
                    If .Cols(ii).Visible = True Then
                        mFixedWidth = mFixedWidth + .Cols(ii).Width
                    End If
                Next

                pnl_acLst_Cust.Width = mFixedWidth + 20
                pnl_acLst_Supp.Width = pnl_acLst_Cust.Width

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetListerGrds")
        End Try
    End Sub
#End Region

#Region " Validate Before Edit "
    ''' <summary>
    ''' Cancels any detail-grid edit whose row's H_RowNo does not numerically equal the H_RowNo of
    ''' the current main-grid row. Detail rows of other purchases stay read-only.
    ''' </summary>
    Private Sub flxDetails_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxDetails.BeforeEdit
        With flxDetails
            If Not (Val(.Item(e.Row, grdDetals.H_RowNo)) = Val(flx.Item(flx.Row, grd.H_RowNo))) Then
                e.Cancel = True
            End If
        End With
    End Sub
#End Region

End Class
