' Loads a saved bill into the form and switches the form between showing a bill and starting a new
' one. PrepareToLoadBill runs three loaders in a fixed order, each reading rows from _Services:
' first the header fields, then the item grid flxEntry, then the add/less grid FLXADDLESS. Edit
' mode is set only when all three succeed. The header load stores the reservation returned by
' _Services in Me.Tag, and the previous, next, voucher-number and new-bill paths release it before
' they move on. Each loader catches its own exceptions, shows them with its method name in
' brackets and returns False.
Imports GARRETRA.Agency.ValueConversion
Imports System.Data
Imports DevExpress.XtraEditors
Imports GARRETRA.Agency.Validation
Imports GARRETRA.Agency.RowsHighlight
Imports GARRETRA.Agency.bulkentry
Imports GARRETRA.Validation.Interface
Imports GARRETRA.Validation
Imports GARRETRA.Listers.Product
Imports GARRETRA.Printing
Partial Public Class xtraPurchdetails
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fills the header controls from the bill's master rows and returns True once a row has been
    ''' read. With no rows it returns False, which PrepareToLoadBill reports as a missing bill. Null
    ''' columns fall back to 0 or an empty string. The loop never exits early, so with several rows
    ''' the values of the last row remain.
    ''' </summary>
    Private Function LoadBillMaster(ByVal pBILLID As Integer) As Boolean
        Dim RtnFlag As Boolean = False
        Dim pTable As New DataTable
        Dim ds As New DataSet
        Try
            pTable = _Services.LoadBillMaster(pBILLID, _MENUTYPE, _CONN).Tables(0)
            For Each dr As DataRow In pTable.Rows
                TXT_VHNO.Text = IIf(IsDBNull(dr("VoucherNo")), 0, dr("VoucherNo"))
                TXT_SUPPLIER.Text = IIf(IsDBNull(dr("MENU_ACNAME_CODE")), "", dr("MENU_ACNAME_CODE"))
                TXT_SUPPLIER.Tag = IIf(IsDBNull(dr("mnuAcTransID")), 0, dr("mnuAcTransID"))
                ' This depends on TXT_SUPPLIER.Tag being set on the line above, because the party
                ' group is looked up from that account id.
                LAYOUT_ITM_SUPP.Tag = _Services.GetAccountPartyGroupID(CInt(TXT_SUPPLIER.Tag), _CONN)
                ' _MENUTYPE is overwritten here after it was passed to the query above. Later
                ' reservation and lookup calls therefore use the menu type stored with this bill.
                _MENUTYPE = IIf(IsDBNull(dr("MenuType")), 0, dr("MenuType"))

                TXT_CUSTOMER.Text = IIf(IsDBNull(dr("ACNAME_CODE")), "", dr("ACNAME_CODE"))
                TXT_CUSTOMER.Tag = IIf(IsDBNull(dr("AcTrnasID")), 0, dr("AcTrnasID"))

                TXT_BILNO.Text = IIf(IsDBNull(dr("Bill")), "", dr("Bill"))
                TXT_BILNO.Tag = IIf(IsDBNull(dr("TrnasID")), 0, dr("TrnasID"))

                TXT_BIL_DT.Value = IIf(IsDBNull(dr("BillDate")), "", dr("BillDate"))

                TXT_BROKER.Tag = IIf(IsDBNull(dr("brokerid")), 0, dr("brokerid"))
                TXT_BROKER.Text = IIf(IsDBNull(dr("brokername")), "", dr("brokername"))

                txtLRNo.Text = IIf(IsDBNull(dr("LRNumber")), 0, dr("LRNumber"))

                txtLRDt.Value = dr("LRDate")

                txtCases.Text = IIf(IsDBNull(dr("NoOfCases")), 0, dr("NoOfCases"))

                txtDest.Text = IIf(IsDBNull(dr("Destination")), "", dr("Destination"))

                txtRemarks.Text = IIf(IsDBNull(dr("Remarks")), "", dr("Remarks"))

                CMBTerms.Text = IIf(IsDBNull(dr("TERMS")), "", dr("TERMS"))


                cmbTransp.Text = IIf(IsDBNull(dr("TrnsName")), "", dr("TrnsName"))
                TXT_DHARA.Text = IIf(IsDBNull(dr("dhara")), 0, dr("dhara"))
                TXT_SDAYS.Text = IIf(IsDBNull(dr("paydays")), 0, dr("paydays"))
                TXT_ORDER.Text = IIf(IsDBNull(dr("OrderNo")), "", dr("OrderNo"))

                ' The displayed text and NET_AMOUNT are rounded the same way, because Val parses
                ' the formatted string back. For example, with a format of "0.00", a stored
                ' 1234.5678 shows as 1234.57 and NET_AMOUNT becomes 1234.57.
                TXT_NET_AMT.Text = Format(Val(IIf(IsDBNull(dr("NetAmount")), 0, dr("NetAmount"))), COMPANY_DESIMALS_FORMAT)
                NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(dr("NetAmount")), 0, dr("NetAmount"))), COMPANY_DESIMALS_FORMAT))

                ACTUAL_NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(dr("ActualNetAmount")), 0, dr("ActualNetAmount"))), COMPANY_DESIMALS_FORMAT))


                ' Me.Tag keeps what AddEditModeResevation returns for this bill. The release calls
                ' elsewhere in this file pass Me.Tag back, so they refer to the most recently
                ' loaded bill.
                Me.Tag = _Services.AddEditModeResevation(TXT_BILNO.Tag, My.Computer.Name, _DSERIAL, _USERID, _MENUTYPE, _COMPANYID, _CONN)
                ' The move option is enabled once a bill is loaded. PrepareToNewBill disables it
                ' again when the party is not repeated.
                CHK_MOVE.Enabled = True

                RtnFlag = True
            Next

        Catch ex As Exception
            RtnFlag = False
            XtraMessageBox.Show("[LoadBillMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            pTable.Dispose()
        End Try

        Return RtnFlag
    End Function

    ''' <summary>
    ''' Copies each transaction row into flxEntry and matches data columns to grid columns by name
    ''' through GetEntryPadGridColumnIndex. Columns without a grid match, which return an index
    ''' below 0, are skipped. Row 0 is the header, so data starts at row 1 and the grid is sized to
    ''' the row count plus 1.
    ''' </summary>
    Private Function LoadBillTransactions(ByVal pBILLID As Integer) As Boolean
        Dim RtnFlag As Boolean = False
        Dim pTable As New DataTable
        Dim GRow As Integer = 0
        Dim GCol As Integer = 0
        Try
            pTable = _Services.LoadBillTransactions(pBILLID, _CONN, "").Tables(0)
            If pTable.Rows.Count > 0 Then
                With flxEntry
                    .Rows.Count = pTable.Rows.Count + 1
                    .BeginUpdate()

                    For Each dr As DataRow In pTable.Rows
                        GRow = GRow + 1
                        For Each dcol As DataColumn In pTable.Columns
                            GCol = _COMNFUNC.GetEntryPadGridColumnIndex(flxEntry, dcol.ColumnName)
                            If GCol >= 0 Then
                                If dcol.ColumnName.ToUpper = "SrNo".ToUpper Then
                                    ' SrNo is shown zero-padded to three digits; for example, 7
                                    ' becomes 007.
                                    .Item(GRow, GCol) = (Val(dr(dcol.ColumnName)).ToString("000"))
                                Else
                                    .Item(GRow, GCol) = IIf(IsDBNull(dr(dcol.ColumnName)), 0, dr(dcol.ColumnName))
                                End If
                            End If
                        Next
                    Next
                    .EndUpdate()

                    ' Formulas and totals are evaluated only after every row is filled and
                    ' EndUpdate has run, with one call per data row from row 1 to the last row.
                    Dim Crow As Integer = 0
                    For Crow = 1 To .Rows.Count - 1
                        EvaluatateFormulaAndTotals(Crow)
                    Next

                End With
            Else 'No Records Found

                ' With no stored lines, the grid is cut back to its header and one blank row is
                ' appended so that entry can start.
                flxEntry.Rows.Count = 1
                InsertNewRowAtLast(flxEntry)

            End If
            ' Both branches reach this line, so a bill with no lines still counts as loaded.
            RtnFlag = True
        Catch ex As Exception
            RtnFlag = False
            XtraMessageBox.Show("[LoadBillTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            pTable.Dispose()
        End Try
        Return RtnFlag
    End Function

    ''' <summary>
    ''' Rebuilds FLXADDLESS from the bill's add/less rows. The grid is reset to its header and then
    ''' grows by one row per record. The SrNo, PostInAccount, OutPutAmount, Behavior and amount
    ''' columns get special handling. Every other matched column is copied, with nulls set to 0.
    ''' </summary>
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Integer) As Boolean
        Dim Rtnflag As Boolean = False
        Dim GRow As Integer = 0
        Dim GCol As Integer = 0
        Dim pTable As New DataTable
        Try
            pTable = _Services.LoadBillAddLessTransactions(BillTransID, _COMPANYID, _CONN).Tables(0)
            If pTable.Rows.Count > 0 Then
                With FLXADDLESS
                    .BeginUpdate()
                    .Rows.Count = 1
                    For Each dr As DataRow In pTable.Rows
                        ' The first ";"-separated part of Expression decides whether the OnAmount
                        ' cell is shaded. If it is "OnAmount" in any case, the cell is left plain;
                        ' any other first part shades it with _BCKCOLOR.
                        Dim BSplit() As String = CType(dr("Expression").ToString, String).Split(";")
                        .Rows.Add()
                        GRow = GRow + 1
                        For Each dcol As DataColumn In pTable.Columns
                            GCol = _COMNFUNC.GetEntryPadGridColumnIndex(FLXADDLESS, dcol.ColumnName)
                            If GCol >= 0 Then
                                Dim Cellrng As C1.Win.C1FlexGrid.CellRange
                                If dcol.ColumnName.ToUpper = "SrNo".ToUpper Then
                                    ' SrNo is renumbered from the load position rather than read
                                    ' from the data, so the first row always shows 001.
                                    .Item(GRow, GCol) = (GRow.ToString("000"))
                                ElseIf dcol.ColumnName.ToUpper = "PostInAccount".ToUpper Then
                                    ' PostInAccount holds three states: "1" gives a checked box,
                                    ' "-1" gives no box and a shaded cell, and any other value
                                    ' gives an unchecked box.
                                    If dr(dcol.ColumnName) = "1" Then
                                        .SetCellCheck(GRow, GCol, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                    ElseIf dr(dcol.ColumnName) = "-1" Then
                                        .SetCellCheck(GRow, GCol, C1.Win.C1FlexGrid.CheckEnum.None)
                                        Cellrng = .GetCellRange(GRow, GCol)
                                        Cellrng.StyleNew.BackColor = _BCKCOLOR
                                    Else
                                        .SetCellCheck(GRow, GCol, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                    End If
                                ElseIf dcol.ColumnName.ToUpper = "OutPutAmount".ToUpper Then
                                    .Item(GRow, GCol) = IIf(IsDBNull(dr(dcol.ColumnName)), 0, dr(dcol.ColumnName))
                                    Cellrng = .GetCellRange(GRow, GCol)
                                    Cellrng.StyleNew.BackColor = _BCKCOLOR
                                ElseIf dcol.ColumnName.ToUpper = "Behavior".ToUpper Then
                                    .Item(GRow, GCol) = IIf(IsDBNull(dr(dcol.ColumnName)), "", dr(dcol.ColumnName))
                                    If BSplit(0).ToUpper <> "OnAmount".ToUpper Then
                                        Cellrng = .GetCellRange(GRow, flxALCols.OnAmount)
                                        Cellrng.StyleNew.BackColor = _BCKCOLOR
                                    End If
                                    If dr(dcol.ColumnName).ToString.ToUpper = "tds".ToUpper Then
                                    End If
                                ElseIf dcol.ColumnName.ToUpper = "amount".ToUpper Then
                                    ' The amount is formatted to three decimals whatever the
                                    ' company format; for example, 12.5 shows as 12.500.
                                    .Item(GRow, GCol) = Format(Val(IIf(IsDBNull(dr(dcol.ColumnName)), 0, dr(dcol.ColumnName))), "0.000")
                                    Cellrng = .GetCellRange(GRow, GCol)
                                    Cellrng.StyleNew.BackColor = _BCKCOLOR
                                Else
                                    .Item(GRow, GCol) = IIf(IsDBNull(dr(dcol.ColumnName)), 0, dr(dcol.ColumnName))
                                End If
                            End If
                        Next
                        ' Each row's value is calculated once all its cells are filled.
                        ' CalculateNETAmount(True) then runs once after the whole grid is loaded,
                        ' so the net total covers every row.
                        CalculateAddLessValue(GRow)
                    Next
                    .EndUpdate()
                    CalculateNETAmount(True)
                End With

            Else
                FLXADDLESS.Rows.Count = 1
                InsertNewRowAtLast(FLXADDLESS)
            End If
            Rtnflag = True
        Catch ex As Exception
            Rtnflag = False
            XtraMessageBox.Show("[LoadBillAddLessTrasactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            pTable.Dispose()
        End Try
        Return Rtnflag
    End Function

    ''' <summary>
    ''' Loads the bill whose id is in TXT_BILNO.Tag, running each loader only if the one before it
    ''' succeeded. _EDITMODE is cleared first and set to True only after all three succeed, so a
    ''' partial load leaves the form out of edit mode. Only a failed header load shows "Bill not
    ''' found"; the later loaders show their own errors.
    ''' </summary>
    Private Function PrepareToLoadBill() As Boolean
        '1 ) LOAD BILLMASTER 
        Dim Rtnflag As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            _EDITMODE = False
            If LoadBillMaster(TXT_BILNO.Tag) Then
                If LoadBillTransactions(TXT_BILNO.Tag) Then
                    If LoadBillAddLessTrasactions(TXT_BILNO.Tag) Then
                        _EDITMODE = True
                        ManagePreNextButns()
                        TXT_BILNO.Focus()
                        Rtnflag = True
                    Else
                    End If
                End If
            Else
                XtraMessageBox.Show("Bill not found !", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            Rtnflag = False
            XtraMessageBox.Show("[PrepareToLoadBill]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The wait cursor is reset whether loading succeeds, fails or throws.
            Me.Cursor = Cursors.Default
        End Try
        Return Rtnflag
    End Function

    ''' <summary>
    ''' Clears the form for a new bill after releasing the reservations held under Me.Tag.
    ''' TXT_BILNO.Tag is set to 0, and both entry grids are cut back to their header plus one blank
    ''' row. When REPEAT_PARTY_ACCOUNT is set, the party comes from SetLastBillParty; otherwise the
    ''' party and its terms are cleared and moving is disabled.
    ''' </summary>
    Private Sub PrepareToNewBill()
        Try
            _EDITMODE = False
            _Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, _CONN)
            _Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, _MENUTYPE, _CONN)
            TXT_BILNO.Tag = 0

            flxEntry.Rows.Count = 1
            FLXADDLESS.Rows.Count = 1
            ' Only the contents of flxTotal are cleared; its rows and styles stay.
            flxTotal.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)

            TXT_NET_AMT.Text = 0.ToString(COMPANY_DESIMALS_FORMAT)

            txtLRNo.Text = ""

            txtCases.Text = ""

            txtRemarks.Text = ""

            TXT_ORDER.Text = ""

            flxEntry.Rows.Count = 1
            InsertNewRowAtLast(flxEntry)

            FLXADDLESS.Rows.Count = 1
            InsertNewRowAtLast(FLXADDLESS)

            If REPEAT_PARTY_ACCOUNT = False Then
                TXT_SUPPLIER.Text = ""
                TXT_SUPPLIER.Tag = 0
                LAYOUT_ITM_SUPP.Tag = 0
                CHK_MOVE.Checked = False
                CHK_MOVE.Enabled = False
                TXT_DHARA.Text = 0
                TXT_SDAYS.Text = 0
                cmbTransp.Text = ""
                txtDest.Text = ""
                CMBTerms.Text = ""
                cmbItems.Text = " "
                TXT_SUPPLIER.Select()
            Else
                SetLastBillParty()
                TXT_SUPPLIER.SelectAll()
                TXT_SUPPLIER.Focus()
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[PrepareToNewBill]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' AutoGenerations runs in Finally, so it still runs when clearing the form throws.
            AutoGenerations()
        End Try
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        ' The next button also serves as New. When its caption matches this text exactly, the
        ' handler clears the form instead of moving.
        If btnNext.Text = "&New [Ctrl+PgUp]" Then
            PrepareToNewBill()
            Return
        End If
        ' With a positive id, the old reservations are released while Me.Tag still refers to the
        ' bill being left, and LoadBillMaster then replaces Me.Tag. With 0 or less, the current
        ' bill is reloaded without releasing anything.
        Dim pNewID As Integer = GetNextVoucherID(True)
        If pNewID > 0 Then
            TXT_BILNO.Tag = pNewID
            _Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, _CONN)
            _Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, _MENUTYPE, _CONN)
            PrepareToLoadBill()
            BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT"
            btnNext.Focus()
        Else
            PrepareToLoadBill()
        End If
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        ' Unlike the next handler, this one does nothing when no id above 0 comes back, so the
        ' current bill stays as it is.
        Dim pNewID As Integer = GetNextVoucherID(False)
        If pNewID > 0 Then
            TXT_BILNO.Tag = pNewID
            _Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, _CONN)
            _Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, _MENUTYPE, _CONN)
            BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS"
            PrepareToLoadBill()
            btnPrevious.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Pressing Enter in the voucher field looks up the bill id by company, voucher number and menu
    ''' type. Val turns text that is not numeric into 0. Only the first matching row is used, and
    ''' with no match the form is left unchanged.
    ''' </summary>
    Private Sub TXT_VHNO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_VHNO.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            Dim ssql As String = ""
            Dim ptable As New DataTable
            Try
                ssql = "select trnasid from billmaster where (coid=" & _COMPANYID & ") and (voucherno=" & Val(TXT_VHNO.Text) & ") and (menutype=" & _MENUTYPE & ");"
                ptable = _Services.ExecuteQuery(ssql, _CONN).Tables(0)
                If ptable.Rows.Count > 0 Then 'Record Found Then
                    Dim pBillNo As Integer = Val(ptable.Rows(0)("TrnasID"))
                    ' Loads without PrepareToLoadBill, so _EDITMODE and the previous/next buttons
                    ' keep their earlier state. A failed lookup query shows a message, and the
                    ' load functions report their own errors.
                    _Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, _CONN)
                    _Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, _MENUTYPE, _CONN)
                    If LoadBillMaster(pBillNo) Then
                        If LoadBillTransactions(pBillNo) Then
                            If LoadBillAddLessTrasactions(pBillNo) Then
                                'Success Full Loaded
                            Else
                            End If
                        Else
                        End If
                    Else
                    End If

                End If
            Catch ex As Exception
                XtraMessageBox.Show("[TXT_VHNO_KeyPress]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' The lookup table is disposed whether or not a bill was found.
                ptable.Dispose()
            End Try

        End If
    End Sub

End Class
