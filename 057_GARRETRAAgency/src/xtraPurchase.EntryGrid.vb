' Drives keyboard entry in the purchase grid flxEntry. Each committed cell is routed by column to
' a party lookup, a company and voucher-number refresh, a totals recount or a save, and the cursor
' then moves to the next editable cell or to a new row. Party lookups go through xtraLister, and
' SetData copies the first returned row into the grid. MoveToNextCol picks the next cell, and
' running past the last column either steps down a row or calls InsertNewRowAtLast, which
' validates every row and needs the current row saved. The TransportOnCustomer tag is read on each
' use and changes both column order and where the company comes from.
Imports GARRETRA.Common.Enumerations
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Util
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers
Imports ExpressionEv
Imports GARRETRA.Core
Imports GARRETRA.Validator
Imports DevExpress.XtraEditors
Partial Public Class xtraPurchase
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Customer selected"
    ''' <summary>
    ''' Branches on the grid's current column after a commit. A Nothing result from the lister means
    ''' no party was chosen, and it gets an error message.
    ''' </summary>
    Private Sub flxEntry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxEntry.AfterEdit
        Dim dTBle As DataTable
        Dim instLstr As New xtraLister(_CONN, True)
        Select Case flxEntry.Col
            Case flxcols.cust
                ' The typed text becomes the lister's search text, limited to debtor/creditor
                ' accounts.
                dTBle = instLstr.xShow(MdiParent, flxEntry.GetDataDisplay(e.Row, e.Col), ACCOUNTTYPES.Sundry_Debtors_Creditors, 0, _COMPANYID, True, 0)
                If Not IsNothing(dTBle) Then
                    If SetData(e.Row, dTBle, True) Then
                        ' With TransportOnCustomer = 1 the company arrives with the customer, so
                        ' the cursor skips to the supplier. Otherwise it stops on the company
                        ' column so the user picks one.
                        If _CONFIG.GetTagValue(ConfigTags.TransportOnCustomer, _CONN, 0) = 1 Then
                            flxEntry.Col = flxcols.supp
                        Else
                            flxEntry.Col = flxcols.com
                        End If
                        ' Leaving here keeps the column chosen above, because the shared
                        ' navigation below would replace it.
                        Exit Sub
                    End If
                Else
                    XtraMessageBox.Show("Its not a valid customer.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Case flxcols.supp
                dTBle = instLstr.xShow(MdiParent, flxEntry.GetDataDisplay(e.Row, e.Col), ACCOUNTTYPES.Supplier, 0, _COMPANYID, True, 0)
                If Not IsNothing(dTBle) Then
                    ' A failed lookup or SetData still falls through to the shared navigation
                    ' below.
                    If SetData(e.Row, dTBle, False) Then
                        flxEntry.Col = MoveToNextCol(e.Row, e.Col)
                    End If
                Else
                    XtraMessageBox.Show("Its not a valid supplier.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Case flxcols.com
                If _CONFIG.GetTagValue(ConfigTags.TransportOnCustomer, _CONN, 0) = 1 Then
                    ' When the company was filled from the customer, a manual change must be
                    ' confirmed. Answering No keeps the old company id and voucher number.
                    If XtraMessageBox.Show("Are you sure you want to change the company?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        flxEntry(e.Row, flxcols.comid) = Val(GetCompanyID(flxEntry.GetDataDisplay(e.Row, flxcols.com)))
                        ' Only a row with no bill id yet gets a new voucher number. GetVoucherNo
                        ' scopes it by the company id just written, so this order matters.
                        If Val(flxEntry.GetDataDisplay(e.Row, flxcols.billid)) = 0 Then
                            flxEntry(e.Row, flxcols.vhno) = GetVoucherNo()
                        End If
                    End If
                Else
                    flxEntry(e.Row, flxcols.comid) = Val(GetCompanyID(flxEntry.GetDataDisplay(e.Row, flxcols.com)))
                    If Val(flxEntry.GetDataDisplay(e.Row, flxcols.billid)) = 0 Then
                        flxEntry(e.Row, flxcols.vhno) = GetVoucherNo()
                    End If
                End If
                flxEntry.Col = flxcols.supp
            Case flxcols.pcs, flxcols.qty
                SetTotals()
            Case flxcols.gst
                ' The amount is derived only while it is zero or blank, so a typed amount
                ' survives. Example: gross 1000, discount 50, GST 47.5 gives 997.5.
                If Val(flxEntry.GetDataDisplay(e.Row, flxcols.amt)) = 0 Then
                    flxEntry(e.Row, flxcols.amt) = Val(flxEntry.GetDataDisplay(e.Row, flxcols.gamt)) - Val(flxEntry.GetDataDisplay(e.Row, flxcols.rddisc)) + Val(flxEntry.GetDataDisplay(e.Row, flxcols.gst))
                End If
                SetTotals()
            Case flxcols.bdt - 1
                ' Queues a D keystroke for the grid. It is processed after this handler has moved
                ' to the next column. ("D", as Mono's SendKeys takes no letter in braces.)
                SendKeys.Send("D")
            Case flxcols.amt
                SetTotals()
                ' If SetDispatchDetails succeeds the voucher is saved at once. Otherwise focus
                ' stays on the row and Exit Sub skips navigation.
                If SetDispatchDetails(e.Row) = True Then
                    btnSave.PerformClick()
                Else
                    flxEntry.Row = e.Row
                    flxEntry.Focus()
                    Exit Sub
                End If
            Case flxcols.bdt
                ' An LR date that is not yet a valid date is copied from the bill date just typed.
                ' Date.Parse throws if that bill date cannot be parsed.
                If Not IsDate(flxEntry.GetDataDisplay(e.Row, flxcols.lrdt)) Then
                    flxEntry(e.Row, flxcols.lrdt) = Date.Parse(flxEntry.GetDataDisplay(e.Row, e.Col)).ToString("dd/MM/yyyy")
                End If

        End Select
        ' Runs for every edited column except the failed-dispatch case and an accepted customer
        ' above. It replaces any column chosen inside the other cases. -2 moves to the customer
        ' column of the next row, and -1 appends a row.
        Dim nxtcol As Integer = 0
        With flxEntry
            nxtcol = MoveToNextCol(e.Row, e.Col)
            If nxtcol = -2 Then
                .Row = e.Row + 1
                .Col = flxcols.cust
                .Select()
                .Focus()
            ElseIf nxtcol = -1 Then
                InsertNewRowAtLast()
            Else
                .Col = nxtcol
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds every total from scratch on each call, so an edited or cleared cell never leaves a
    ''' stale running sum.
    ''' </summary>
    Private Sub SetTotals()
        Dim srno As Integer = 0, totqty As Double, totgam As Double, totdisc As Double, totgst As Double, totamt As Double
        Try
            With flxEntry
                ' Row 0 is the header, so data rows start at 1.
                For i As Integer = 1 To .Rows.Count - 1
                    ' Only rows with a positive supplier id count, which leaves out a fresh row
                    ' still waiting for its supplier. Val turns blank or non-numeric text into 0.
                    If Val(.GetDataDisplay(i, flxcols.suppid)) > 0 Then

                        srno = srno + Val(.GetDataDisplay(i, flxcols.pcs))
                        totqty = totqty + Val(.GetDataDisplay(i, flxcols.qty))
                        totgam = totgam + Val(.GetDataDisplay(i, flxcols.gamt))
                        totdisc = totdisc + Val(.GetDataDisplay(i, flxcols.rddisc))
                        totgst = totgst + Val(.GetDataDisplay(i, flxcols.gst))
                        totamt = totamt + Val(.GetDataDisplay(i, flxcols.amt))
                    End If
                Next
            End With
            ' Pieces are written as a plain number and the rest with two decimals. Example:
            ' quantities 10.5 and 4 show as "14.50".
            flxTotal(0, flxcols.pcs) = srno
            flxTotal(0, flxcols.qty) = totqty.ToString("0.00")
            flxTotal(0, flxcols.gamt) = totgam.ToString("0.00")
            flxTotal(0, flxcols.rddisc) = totdisc.ToString("0.00")
            flxTotal(0, flxcols.gst) = totgst.ToString("0.00")
            flxTotal(0, flxcols.amt) = totamt.ToString("0.00")
        Catch ex As Exception
            XtraMessageBox.Show("[SetTotals]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only once every assignment for the chosen party type has run. An exception
    ''' shows a message and leaves the result False.
    ''' </summary>
    Private Function SetData(ByVal mrow As Integer, ByVal dTBle As DataTable, ByVal customerdata As Boolean) As Boolean
        SetData = False
        Try
            With flxEntry
                If customerdata Then
                    ' Only the first row of the lookup table is used.
                    .SetData(mrow, flxcols.cust, dTBle.Rows(0).Item("PARTY"))
                    .SetData(mrow, flxcols.custid, dTBle.Rows(0).Item("P_ID"))
                    .SetData(mrow, flxcols.custgrpid, 0)
                    ' Transport, destination and item are filled only while blank, so values the
                    ' user already typed are kept.
                    If .GetDataDisplay(mrow, flxcols.tranport).Trim.Length = 0 Then
                        .SetData(mrow, flxcols.tranport, dTBle.Rows(0).Item("P_TRANSPORT"))
                    End If
                    If .GetDataDisplay(mrow, flxcols.desti).Trim.Length = 0 Then
                        .SetData(mrow, flxcols.desti, dTBle.Rows(0).Item("P_CITY"))
                    End If
                    If .GetDataDisplay(mrow, flxcols.item).Trim.Length = 0 Then
                        .SetData(mrow, flxcols.item, dTBle.Rows(0).Item("P_ITEM"))
                    End If
                    If Val(_CONFIG.GetTagValue(ConfigTags.TransportOnCustomer, _CONN, 0)) = 1 Then
                        .SetData(mrow, flxcols.com, dTBle.Rows(0).Item("P_COM"))
                        ' A customer with company id 0 falls back to the form's _COMPANYID.
                        .SetData(mrow, flxcols.comid, IIf(Val(dTBle.Rows(0).Item("P_CO_ID")) = 0, _COMPANYID, dTBle.Rows(0).Item("P_CO_ID")))
                    Else
                        ' Without TransportOnCustomer the company is inherited from the row above.
                        ' The first row takes the current company returned by the lookup.
                        If mrow > 1 Then
                            .SetData(mrow, flxcols.com, .GetData(mrow - 1, flxcols.com))
                            .SetData(mrow, flxcols.comid, .GetData(mrow - 1, flxcols.comid))
                        Else
                            .SetData(mrow, flxcols.com, dTBle.Rows(0).Item("CURENT_COMP"))
                            .SetData(mrow, flxcols.comid, Val(dTBle.Rows(0).Item("CURENT_COMP_ID")))
                        End If
                    End If
                    ' GetVoucherNo reads the company from the grid's current row, so the company
                    ' must be written before this call.
                    If Val(flxEntry.GetDataDisplay(mrow, flxcols.billid)) = 0 Then
                        .SetData(mrow, flxcols.vhno, GetVoucherNo())
                    End If
                    SetData = True
                Else
                    .SetData(mrow, flxcols.supp, dTBle.Rows(0).Item("PARTY"))
                    .SetData(mrow, flxcols.suppid, dTBle.Rows(0).Item("P_ID"))
                    .SetData(mrow, flxcols.supgrpid, 0)
                    If .GetDataDisplay(mrow, flxcols.remark).Trim.Length = 0 Then
                        .SetData(mrow, flxcols.remark, dTBle.Rows(0).Item("P_REF"))
                    End If
                    ' When PickSupplierTerms is not 1, the supplier's own terms fill a blank terms
                    ' cell. Otherwise GetSuppCustTerms always overwrites it.
                    If Not (_CONFIG.GetTagValue(ConfigTags.PickSupplierTerms, _CONN, 0) = 1) Then
                        If .GetDataDisplay(mrow, flxcols.terms).Trim.Length = 0 Then
                            .SetData(mrow, flxcols.terms, dTBle.Rows(0).Item("P_TERMS"))
                        End If
                    Else
                        .SetData(mrow, flxcols.terms, GetSuppCustTerms(mrow))
                    End If
                    SetData = True
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first column after mccol that is visible and not painted _BCKCOLOR. Reaching the
    ''' last column returns -1 on the last row or -2 on any other row. Example: from column 4, with
    ''' 5 hidden, 6 painted _BCKCOLOR and 7 plain, the result is 7.
    ''' </summary>
    Private Function MoveToNextCol(ByVal mcrow As Integer, ByVal mccol As Integer) As Integer

        ' Stays 0 when mccol is already the last column, because the loop never runs.
        MoveToNextCol = 0
        Try
            With flxEntry
                For i As Integer = mccol + 1 To .Cols.Count - 1
                    ' The last column is never returned as a target. It only signals the end of
                    ' the row.
                    If i = .Cols.Count - 1 Then
                        If mcrow = .Rows.Count - 1 Then
                            MoveToNextCol = -1 'insert new row
                        Else
                            MoveToNextCol = -2
                        End If
                    ElseIf Not .Cols(i).Visible Then
                        MoveToNextCol = MoveToNextCol(mcrow, i)
                    Else
                        Dim cellBndry As CellRange = .GetCellRange(mcrow, i)
                        ' Cells painted with _BCKCOLOR count as non-editable and are skipped, the
                        ' same as hidden columns.
                        If Not (cellBndry.StyleDisplay.BackColor = _BCKCOLOR) Then
                            MoveToNextCol = i
                            Exit Function
                        Else
                            MoveToNextCol = MoveToNextCol(mcrow, i)
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[MoveToNextCol]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Adds a row only if every cell of every existing row validates. The first failure moves the
    ''' cursor to the column left in mInValidCol and stops.
    ''' </summary>
    Private Sub InsertNewRowAtLast()
        Dim mainrow, mInValidCol, iColIndex As Integer
        mainrow = 0
        mInValidCol = 0
        iColIndex = 0
        Try
            With flxEntry
                If .Rows.Count > 1 Then
                    For mainrow = 1 To .Rows.Count - 1
                        For iColIndex = 1 To flxEntry.Cols.Count - 1
                            If Not ValidateEntries(mainrow, iColIndex, mInValidCol) Then
                                .Row = mainrow
                                .Col = mInValidCol
                                .Focus()
                                Exit Sub
                            End If
                        Next
                    Next
                    ' Checks the grid's current row. A row not yet saved, which has bill id 0,
                    ' blocks a new line.
                    If Val(.GetDataDisplay(.Row, flxcols.billid)) = 0 Then
                        XtraMessageBox.Show("Save this voucher first.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
                mainrow = .Rows.Add.Index
                ' The serial number is the row index padded to three digits, e.g. row 7 gives
                ' "007".
                .SetData(mainrow, flxcols.srno, mainrow.ToString("000"))
                .SetData(mainrow, flxcols.slipno, "")
                .SetData(mainrow, flxcols.vhno, 0)
                .SetData(mainrow, flxcols.billid, 0)
                .SetData(mainrow, flxcols.paid, 0)
                .SetData(mainrow, flxcols.pcs, 0)
                .SetData(mainrow, flxcols.qty, 0)
                .SetData(mainrow, flxcols.amt, 0)
                .SetData(mainrow, flxcols.disSaved, 0)
                .SetData(mainrow, flxcols.tallied, 0)
                .SetData(mainrow, flxcols.gamt, 0)
                .SetData(mainrow, flxcols.gst, 0)
                .SetData(mainrow, flxcols.rddisc, 0)

                ' A later row inherits the parties, company, bill date, dhara, days and due date
                ' from the row above. Its item, terms, transport and destination start blank.
                If mainrow > 1 Then
                    .SetData(mainrow, flxcols.cust, .GetDataDisplay(mainrow - 1, flxcols.cust))
                    .SetData(mainrow, flxcols.custid, .GetDataDisplay(mainrow - 1, flxcols.custid))
                    .SetData(mainrow, flxcols.supp, .GetDataDisplay(mainrow - 1, flxcols.supp))
                    .SetData(mainrow, flxcols.suppid, .GetDataDisplay(mainrow - 1, flxcols.suppid))
                    .SetData(mainrow, flxcols.com, .GetDataDisplay(mainrow - 1, flxcols.com))
                    .SetData(mainrow, flxcols.comid, .GetDataDisplay(mainrow - 1, flxcols.comid))
                    txtbilldt.Text = .GetDataDisplay(mainrow - 1, flxcols.bdt)
                    .SetData(mainrow, flxcols.bdt, .GetDataDisplay(mainrow - 1, flxcols.bdt))
                    .SetData(mainrow, flxcols.dhara, .GetDataDisplay(mainrow - 1, flxcols.dhara))
                    .SetData(mainrow, flxcols.sDays, Val(.GetDataDisplay(mainrow - 1, flxcols.sDays)))
                    .SetData(mainrow, flxcols.duedate, .GetDataDisplay(mainrow - 1, flxcols.duedate))
                    .SetData(mainrow, flxcols.item, "")
                    .SetData(mainrow, flxcols.terms, "")
                    .SetData(mainrow, flxcols.tranport, "")
                    .SetData(mainrow, flxcols.desti, "")
                Else
                    ' The first row defaults its bill and due dates to today and its dhara and
                    ' days to 0.
                    txtbilldt.Text = Now.Date.ToString("dd/MM/yyyy")
                    .SetData(mainrow, flxcols.bdt, Now.Date.ToString("dd/MM/yyyy"))
                    .SetData(mainrow, flxcols.dhara, 0)
                    .SetData(mainrow, flxcols.sDays, 0)
                    .SetData(mainrow, flxcols.duedate, Now.Date.ToString("dd/MM/yyyy"))
                End If
                .Row = mainrow
                .Col = flxcols.cust
                .Select()
                .Focus()
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[MoveToNextCol]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Asks _Services.GetMaxNo about billmaster.voucherno, limited to positive numbers, the form's
    ''' _MENUTYPE and the company id of the current grid row. Returns 0 on any error.
    ''' </summary>
    Private Function GetVoucherNo() As Integer
        GetVoucherNo = 0
        Try
            GetVoucherNo = _Services.GetMaxNo("billmaster", "voucherno", "voucherno>0 and menutype=" & _MENUTYPE & " and coid=" & Val(flxEntry.GetDataDisplay(flxEntry.Row, flxcols.comid)), _CONN)
        Catch ex As Exception
            GetVoucherNo = 0
            XtraMessageBox.Show("[GetVoucherNo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

    Private Sub xtraPurchase_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Every close, whatever started it, runs CloseMe before the form goes away.
        CloseMe()
    End Sub

    Private Sub xtraPurchase_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut needs an exact modifier set: F9 closes, Ctrl+S saves and Ctrl+B opens old
        ' bills.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then btnClose.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then btnSave.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.B Then btnoldbills.PerformClick()
        ' Ctrl+Shift+Alt+S starts auto-update only when it is not already running.
        ' Ctrl+Shift+Alt+Q sets the cancel flag and repaints.
        If e.Control = True And e.Shift = True And e.Alt = True And e.KeyCode = Keys.S Then If AUTO_UPDATE = False Then StartAutoUpdate()
        If e.Control = True And e.Shift = True And e.Alt = True And e.KeyCode = Keys.Q Then CANCEL_AUTO_UPDATE = True : Refresh()
        ' Lets pending messages, such as those from the button clicks above, run before the
        ' handler returns.
        Application.DoEvents()
    End Sub

    Private Sub xtraPurchase_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The grid's column layout is recomputed on every resize.
        SetGrdCols()
    End Sub

    Private Sub msktxt_EDate_Enter(sender As Object, e As EventArgs) Handles msktxt_EDate.Enter
        ' Places the caret at the start of the masked date so typing fills it from the first
        ' position.
        SendKeys.Send("{HOME}")
    End Sub
End Class
