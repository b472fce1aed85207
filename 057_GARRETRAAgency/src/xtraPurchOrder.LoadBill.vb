' Loads a saved purchase-order bill into the form, resets the form for a new bill, and moves
' between bills by button or voucher number. PrepareToLoadBill reads the bill ID from
' TXT_BILNO.Tag and calls the three loaders in order: header fields first, then item rows, then
' add/less rows. Each later step runs only if the header step succeeded. Me.Tag holds the value
' returned by AddEditModeResevation, and each navigation and new-bill path passes it to the two
' release calls before switching bills. In both grids row 0 is the header and data starts at row
' 1.
Imports GARRETRA.Core
Imports GARRETRA.Common
Imports GARRETRA.Printing
Imports C1.Win.C1FlexGrid

Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Partial Public Class xtraPurchOrder
    Inherits DevExpress.XtraEditors.XtraForm
#Region "LOAD DATA"
    ''' <summary>
    ''' The result is set only inside the row loop, so an empty result table returns False. If
    ''' several rows come back, the last row's values are the ones left in the controls.
    ''' </summary>
    Private Function LoadBillMaster(ByVal pBILLID As Integer) As Boolean
        Dim bResult As Boolean = False
        Dim dtBill As New DataTable
        Dim dsBill As New DataSet
        Try
            dtBill = _Services.LoadBillMaster(pBILLID, _MENUTYPE, _CONN).Tables(0)

            For Each drBill As DataRow In dtBill.Rows
                '[1] Assign Main Infomation
                TXT_VHNO.Text = IIf(IsDBNull(drBill("VoucherNo")), 0, drBill("VoucherNo"))
                TXT_SUPPLIER.Text = IIf(IsDBNull(drBill("MENU_ACNAME_CODE")), "", drBill("MENU_ACNAME_CODE"))
                TXT_SUPPLIER.Tag = IIf(IsDBNull(drBill("mnuAcTransID")), 0, drBill("mnuAcTransID"))
                ' The party group is looked up from the supplier account ID that was just stored
                ' in TXT_SUPPLIER.Tag, so this line must stay after that assignment.
                LAYOUT_ITM_SUPP.Tag = _Services.GetAccountPartyGroupID(TXT_SUPPLIER.Tag, _CONN)
                ' _MENUTYPE is replaced by the bill's own menu type, so the reservation call below
                ' and later voucher lookups use the loaded bill's type.
                _MENUTYPE = IIf(IsDBNull(drBill("MenuType")), 0, drBill("MenuType"))
                TXT_CUSTOMER.Text = IIf(IsDBNull(drBill("ACNAME_CODE")), "", drBill("ACNAME_CODE"))
                TXT_CUSTOMER.Tag = IIf(IsDBNull(drBill("AcTrnasID")), 0, drBill("AcTrnasID"))
                TXT_BILNO.Text = IIf(IsDBNull(drBill("Bill")), "", drBill("Bill"))
                TXT_BILNO.Tag = IIf(IsDBNull(drBill("TrnasID")), 0, drBill("TrnasID"))
                TXT_BIL_DT.Value = IIf(IsDBNull(drBill("BillDate")), "", drBill("BillDate"))
                TXT_BROKER.Tag = IIf(IsDBNull(drBill("brokerid")), 0, drBill("brokerid"))
                TXT_BROKER.Text = IIf(IsDBNull(drBill("brokername")), "", drBill("brokername"))
                ' Any nonzero value of takacleared checks the box; zero leaves it unchecked.
                CHK_CLEARSTK.Checked = Not Val(drBill("takacleared")) = 0
                txtCases.Text = IIf(IsDBNull(drBill("NoOfCases")), 0, drBill("NoOfCases"))
                txtDest.Text = IIf(IsDBNull(drBill("Destination")), "", drBill("Destination"))
                txtRemarks.Text = IIf(IsDBNull(drBill("Remarks")), "", drBill("Remarks"))
                CMBTerms.Text = IIf(IsDBNull(drBill("TERMS")), "", drBill("TERMS"))

                cmbTransp.Text = IIf(IsDBNull(drBill("TrnsName")), "", drBill("TrnsName"))
                TXT_DHARA.Text = IIf(IsDBNull(drBill("dhara")), 0, drBill("dhara"))
                TXT_SDAYS.Text = IIf(IsDBNull(drBill("paydays")), 0, drBill("paydays"))
                ' The amount is formatted with COMPANY_DESIMALS_FORMAT, and the two fields below
                ' turn that formatted text back into a number. This keeps the stored values equal
                ' to what is displayed. With a two-decimal format, 1234.567 becomes "1234.57" and
                ' then 1234.57.
                TXT_NET_AMT.Text = Format(Val(IIf(IsDBNull(drBill("NetAmount")), 0, drBill("NetAmount"))), COMPANY_DESIMALS_FORMAT)
                NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(drBill("NetAmount")), 0, drBill("NetAmount"))), COMPANY_DESIMALS_FORMAT))
                ACTUAL_NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(drBill("ActualNetAmount")), 0, drBill("ActualNetAmount"))), COMPANY_DESIMALS_FORMAT))

                ' The reservation value is kept in Me.Tag and released by the navigation handlers
                ' and PrepareToNewBill. CHK_MOVE becomes usable only once a bill is loaded.
                Me.Tag = _Services.AddEditModeResevation(CInt(TXT_BILNO.Tag), My.Computer.Name, _DSERIAL, _USERID, _MENUTYPE, _COMPANYID, _CONN)
                CHK_MOVE.Enabled = True

                LoadBillMaster = True
            Next
        Catch ex As Exception
            LoadBillMaster = False
            XtraMessageBox.Show("[LoadBillMaster]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtBill.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Fills flxEntry from the first table returned for the bill. Columns are matched to grid
    ''' columns by name, and columns with no matching grid column are skipped.
    ''' </summary>
    Private Function LoadBillTransactions(ByVal pBILLID As Integer) As Boolean
        Dim bResult As Boolean = False
        Dim dtBillContainerDetails As New DataTable
        Dim iRow As Integer = 0
        Dim iCol As Integer = 0
        Try
            dtBillContainerDetails = _Services.LoadBillTransactions(pBILLID, _CONN, "ctrans").Tables(0)
            If dtBillContainerDetails.Rows.Count > 0 Then
                With Me.flxEntry
                    ' The row count is the number of data rows plus one for the header. For
                    ' example, 5 item rows give a count of 6.
                    .Rows.Count = dtBillContainerDetails.Rows.Count + 1
                    .BeginUpdate()
                    For Each drBillSHEDITM As DataRow In dtBillContainerDetails.Rows
                        iRow = iRow + 1
                        For Each dcCol As DataColumn In dtBillContainerDetails.Columns
                            iCol = _COMNFUNC.GetEntryPadGridColumnIndex(flxEntry, dcCol.ColumnName)
                            If iCol >= 0 Then
                                If dcCol.ColumnName.ToUpper = "SrNo".ToUpper Then
                                    ' SrNo is zero-padded to three digits, so 7 is shown as "007".
                                    .Item(iRow, iCol) = Val(drBillSHEDITM(dcCol.ColumnName)).ToString("000")
                                Else
                                    .Item(iRow, iCol) = IIf(IsDBNull(drBillSHEDITM(dcCol.ColumnName)), 0, drBillSHEDITM(dcCol.ColumnName))
                                End If
                            End If
                        Next
                    Next
                    .EndUpdate()
                    ' Formulas and totals are evaluated per row only after EndUpdate, once every
                    ' cell of every row has been filled.
                    For iRow = 1 To .Rows.Count - 1
                        EvaluatateFormulaAndTotals(iRow)
                    Next
                End With
            Else
                ' With no item rows, the grid keeps only the header and gets one blank entry row.
                With Me.flxEntry
                    .Rows.Count = 1
                    InsertNewRowAtLast(flxEntry)
                End With
            End If

            LoadBillTransactions = True
        Catch ex As Exception
            LoadBillTransactions = False
            XtraMessageBox.Show("[LoadBillTransactions]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtBillContainerDetails.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads the add/less rows for the bill into FLXADDLESS. Each row's Expression column is split
    ''' on ";", and its first part decides the shading of the OnAmount cell.
    ''' </summary>
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Integer) As Boolean
        Dim bResult As Boolean = False
        Dim iRow As Integer = 0
        Dim iCol As Integer = 0
        Dim fStyle As CellRange
        Dim ArrListMiscDesc() As String

        Dim dtAddLess As New DataTable
        Try
            dtAddLess = _Services.LoadBillAddLessTransactions(BillTransID, _COMPANYID, _CONN).Tables(0)
            If dtAddLess.Rows.Count > 0 Then
                With Me.FLXADDLESS
                    .BeginUpdate()
                    ' The grid is cut back to the header, and one row is added for each data row.
                    .Rows.Count = 1
                    For Each dr As DataRow In dtAddLess.Rows
                        ArrListMiscDesc = dr.Item("Expression").ToString.Split(";")
                        .Rows.Add()
                        iRow = iRow + 1
                        'Misc Description
                        For Each c As DataColumn In dtAddLess.Columns
                            iCol = _COMNFUNC.GetEntryPadGridColumnIndex(FLXADDLESS, c.ColumnName)
                            If iCol >= 0 Then
                                If c.ColumnName.ToUpper = "SrNo".ToUpper Then
                                    ' The serial number comes from the row's position, not from
                                    ' the stored value, so rows are renumbered 001, 002 and so on.
                                    .Item(iRow, iCol) = iRow.ToString("000")
                                ElseIf c.ColumnName.ToUpper = "PostInAccount".ToUpper Then
                                    ' PostInAccount has three states. "1" shows a checked box.
                                    ' "-1" shows no checkbox and a _BCKCOLOR background. Any other
                                    ' value shows an unchecked box.
                                    If dr(c.ColumnName) = "1" Then
                                        .SetCellCheck(iRow, iCol, CheckEnum.Checked)
                                    ElseIf dr(c.ColumnName) = "-1" Then
                                        .SetCellCheck(iRow, iCol, CheckEnum.None)
                                        fStyle = .GetCellRange(iRow, iCol)
                                        fStyle.StyleNew.BackColor = _BCKCOLOR
                                    Else
                                        .SetCellCheck(iRow, iCol, CheckEnum.Unchecked)
                                    End If
                                ElseIf c.ColumnName.ToUpper = "OutPutAmount".ToUpper Then
                                    .Item(iRow, iCol) = IIf(IsDBNull(dr(c.ColumnName)), 0, dr(c.ColumnName))
                                    fStyle = .GetCellRange(iRow, iCol)
                                    fStyle.StyleNew.BackColor = _BCKCOLOR
                                ElseIf c.ColumnName.ToUpper = "Behavior".ToUpper Then
                                    .Item(iRow, iCol) = IIf(IsDBNull(dr(c.ColumnName)), "", dr(c.ColumnName))
                                    'Added 2021-02-02 for set default column service charge
                                    If ArrListMiscDesc(0).ToUpper <> "OnAmount".ToUpper Then
                                        fStyle = .GetCellRange(iRow, flxALCols.OnAmount)
                                        fStyle.StyleNew.BackColor = _BCKCOLOR
                                    End If
                                ElseIf c.ColumnName.ToUpper = "amount".ToUpper Then
                                    ' The amount is shown with three decimals, so 12.5 is shown as
                                    ' "12.500".
                                    .Item(iRow, iCol) = Format(Val(IIf(IsDBNull(dr(c.ColumnName)), 0, dr(c.ColumnName))), "0.000")
                                    fStyle = .GetCellRange(iRow, iCol)
                                    fStyle.StyleNew.BackColor = _BCKCOLOR
                                Else
                                    .Item(iRow, iCol) = IIf(IsDBNull(dr(c.ColumnName)), 0, dr(c.ColumnName))
                                End If
                            End If
                        Next
                        ' Each row's add/less value is calculated as soon as that row is filled.
                        ' The net amount is calculated once, after all rows are in.
                        CalculateAddLessValue(iRow)
                    Next
                    .EndUpdate()
                    CalculateNETAmount(True)
                End With
            Else
                With Me.FLXADDLESS
                    .Rows.Count = 1
                    InsertNewRowAtLast(FLXADDLESS)
                End With
            End If

            LoadBillAddLessTrasactions = True
        Catch ex As Exception
            LoadBillAddLessTrasactions = False
            XtraMessageBox.Show("[LoadBillAddLessTrasactions]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            fStyle = Nothing
            dtAddLess.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' _EDITMODE stays False while loading and is set True only when both the header and the item
    ''' rows load. The result of the add/less load does not affect the return value.
    ''' </summary>
    Private Function PrepareToLoadBill() As Boolean
        Dim bResult As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            _EDITMODE = False
            If LoadBillMaster(CInt(TXT_BILNO.Tag)) Then
                If LoadBillTransactions(CInt(TXT_BILNO.Tag)) Then
                    LoadBillAddLessTrasactions(CInt(TXT_BILNO.Tag))
                    _EDITMODE = True
                    ManagePreNextButns()
                    TXT_BILNO.Focus()
                    bResult = True
                End If
            Else
                ' This message also follows an exception inside LoadBillMaster, because that
                ' function catches it, shows its own error and returns False.
                XtraMessageBox.Show("Bill not found !", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            bResult = False
            XtraMessageBox.Show("[PrepareToLoadBill]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return bResult
    End Function
    ''' <summary>
    ''' Releases the reservations held in Me.Tag, then clears the bill ID, the grids, the totals and
    ''' the entry fields. When REPEAT_PARTY_ACCOUNT is set, the party fields are refilled from the
    ''' last bill instead of being cleared.
    ''' </summary>
    Private Sub PrepareToNewBill()
        Try
            _EDITMODE = False
            ' Both release calls must run before any new reservation replaces Me.Tag.
            _Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, _CONN)
            _Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, _MENUTYPE, _CONN)
            TXT_BILNO.Tag = 0

            With Me.flxEntry
                ' The grids are first cut back to the header so that no rows from the previous
                ' bill remain. Each then gets exactly one blank row below.
                .Rows.Count = 1
            End With
            With Me.FLXADDLESS
                .Rows.Count = 1
            End With
            With Me.flxTotal
                .Clear(ClearFlags.Content)
            End With

            TXT_NET_AMT.Text = (0).ToString(COMPANY_DESIMALS_FORMAT)

            CHK_CLEARSTK.Checked = False
            txtCases.Text = ""
            txtRemarks.Text = ""

            With Me.flxEntry
                .Rows.Count = 1
                InsertNewRowAtLast(flxEntry)
            End With
            With Me.FLXADDLESS
                .Rows.Count = 1
                InsertNewRowAtLast(FLXADDLESS)
            End With

            If Not REPEAT_PARTY_ACCOUNT Then
                TXT_SUPPLIER.Text = "" : TXT_SUPPLIER.Tag = 0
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
            XtraMessageBox.Show("[PrepareToNewBill]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' AutoGenerations runs in Finally, so it still runs after an error shown above.
            AutoGenerations()
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' The button's caption decides its action. With the caption "&amp;New [Ctrl+PgUp]" it starts a
    ''' new bill; with any other caption it moves to the next voucher.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim ID As Integer
        If Me.btnNext.Text = "&New [Ctrl+PgUp]" Then
            PrepareToNewBill()
        Else
            ID = GetNextVoucherID(True)
            If ID > 0 Then
                ' The next ID is stored before loading because PrepareToLoadBill reads it from
                ' TXT_BILNO.Tag. The release calls still use the old Me.Tag, which LoadBillMaster
                ' then overwrites.
                TXT_BILNO.Tag = ID
                _Services.ReleaseVoucherReservation(CInt(Me.Tag), _DSERIAL, _CONN)
                'Added 19/06/2019
                _Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, _MENUTYPE, _CONN)
                PrepareToLoadBill()
                BILL_MOVE_SELECTED_ACTION = "MOVE_NEXT"
                btnNext.Focus()
            Else
                ' When no next ID is returned, the bill ID already in TXT_BILNO.Tag is reloaded.
                PrepareToLoadBill()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Nothing happens when there is no previous voucher, that is, when the ID is 0 or less.
    ''' </summary>
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        Dim ID As Integer = GetNextVoucherID(False)
        If ID > 0 Then
            TXT_BILNO.Tag = ID
            _Services.ReleaseVoucherReservation(CInt(Me.Tag), _DSERIAL, _CONN)
            'Added 19/06/2019
            _Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, _MENUTYPE, _CONN)
            BILL_MOVE_SELECTED_ACTION = "MOVE_PREVIOUS"
            PrepareToLoadBill()
            btnPrevious.Focus()
        End If
    End Sub
    Private Sub TXT_VHNO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_VHNO.KeyPress
        ' Key code 13 is Enter. Voucher numbers that are not numeric become 0 through Val.
        If Asc(e.KeyChar) = 13 Then
            Dim strSQL As String = ""
            Dim dtBill As New DataTable
            Try
                ' The lookup is limited to the current company and menu type, and only the first
                ' matching TrnasID is used.
                strSQL = "select TrnasID from billmaster where (CoID=" & _COMPANYID & ") and (VoucherNo=" & Val(TXT_VHNO.Text) & ") and (MenuType=" & _MENUTYPE & ");"
                dtBill = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)
                If dtBill.Rows.Count > 0 Then
                    Dim BILL_ID As Integer = Val(dtBill.Rows(0).Item("TrnasID"))
                    ' Reservations are released only when a match exists, so an unknown voucher
                    ' number leaves the current bill and its reservation as they are.
                    _Services.ReleaseVoucherReservation(CInt(Me.Tag), _DSERIAL, _CONN)
                    _Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, _MENUTYPE, _CONN)
                    ' The loaders are called directly here, not through PrepareToLoadBill. As a
                    ' result, _EDITMODE and the previous/next buttons are not updated on this
                    ' path.
                    If LoadBillMaster(BILL_ID) Then
                        If LoadBillTransactions(BILL_ID) Then
                            LoadBillAddLessTrasactions(BILL_ID)
                        End If
                    End If
                End If
            Catch ex As Exception
                XtraMessageBox.Show("[TXT_VHNO_KeyPress]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dtBill.Dispose()
            End Try
        End If
    End Sub

    Private Sub BTN_PRINT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_PRINT.Click
        ' The bill ID is converted with Val, so a new bill, whose ID is reset to 0, passes 0.
        PrintCall(Val(TXT_BILNO.Tag))
    End Sub

End Class
