' Manages the entry grid of the handwork outward form: it removes rows, moves between cells, works
' out formulas and totals, handles account lookup keys and checks the challan header.
' EvaluatateFormulaAndTotals reads each column's UserData split on pipes. Field 3 is the formula,
' field 1 the editable flag, and field 2 says whether flx_ETotals shows the column's sum. Removing
' rows renumbers the grid and re-runs that evaluation for every remaining row, which also
' refreshes txt_netamt. The account boxes keep the chosen record's id in Tag, which the lister
' filter and the Tab-forward checks read.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Options.Interface
Imports GARRETRA.Common
Imports GARRETRA.Common.CryptoFile
Imports GARRETRA.Common.Enumerations
Imports VB = Microsoft.VisualBasic
Imports ExpressionEv
Imports GARRETRA.Common.DataActionPermission
Imports GARRETRA.Listers
Imports C1.Win.C1FlexGrid

Partial Public Class hndwoutform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A zero mrRow means "ask, then remove the selected rows". Any other value removes that row
    ''' without asking. Row 0 is the caption row, so 0 is never a data row.
    ''' </summary>
    Private Sub RemoveSelectedRows(Optional ByVal mrRow As Integer = 0)
        Try
            ' Only the caption row is left, so there is nothing to remove.
            If Not flx_Entry.Rows.Count > 1 Then Exit Sub
            If mrRow = 0 Then
                If MsgBox("Are you sure you want to remove the selected Row(s)?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Me.Cursor = Cursors.WaitCursor
                    With flx_Entry
                        .Redraw = False
                        For Each r As Row In .Rows.Selected
                            .Rows.Remove(r.Index)
                        Next
                        .Redraw = True
                    End With
                End If
            Else
                flx_Entry.Rows.Remove(mrRow)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            ' Runs after a No answer or an error too. Serial numbers and totals are rebuilt from
            ' whatever rows remain.
            SetGrdSrNos(flx_Entry)
            If flx_Entry.Rows.Count > 1 Then
                For cntr As Integer = 1 To flx_Entry.Rows.Count - 1
                    EvaluatateFormulaAndTotals(cntr)
                Next
            End If
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns the next visible column to the right of mccol whose display back colour is not
    ''' _BCKCOLOR, the colour of non-editable columns. It returns -1 when the search reaches the
    ''' last column on the last row, -2 when it does so on any other row, and 0 when mccol is
    ''' already at or past the last column. Example: with 10 columns, a start at 3, column 4 greyed
    ''' and column 5 editable give 5.
    ''' </summary>
    Private Function MoveToNextCol(ByVal mcrow As Integer, ByVal mccol As Integer) As Integer
        MoveToNextCol = 0
        Try
            With Me.flx_Entry
                For mcntr As Integer = mccol + 1 To .Cols.Count - 1
                    ' The last column is never returned, even when it is visible. Reaching it only
                    ' signals the end of the row.
                    If mcntr = .Cols.Count - 1 Then
                        If mcrow = .Rows.Count - 1 Then
                            MoveToNextCol = -1
                        Else
                            MoveToNextCol = -2
                        End If
                    ElseIf Not .Cols(mcntr).Visible Then
                        ' The recursive result is overwritten by the loop's later iterations,
                        ' which reach the same columns. The value that counts is set by Exit For
                        ' or by the last-column branch.
                        MoveToNextCol = MoveToNextCol(mcrow, mcntr)
                    Else
                        Dim cr As C1.Win.C1FlexGrid.CellRange = .GetCellRange(mcrow, mcntr)
                        If cr.StyleDisplay.BackColor <> _BCKCOLOR Then
                            MoveToNextCol = mcntr
                            Exit For
                        Else
                            MoveToNextCol = MoveToNextCol(mcrow, mcntr)
                        End If
                        cr = Nothing
                    End If
                Next
            End With
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Each call re-evaluates only row mRow's formulas, but it rebuilds every summed total from all
    ''' data rows. Column 0, the serial number, is skipped.
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Dim NArray() As String = Nothing
        Try
            With flx_Entry
                Me.Cursor = Cursors.WaitCursor
                For mCol As Integer = 1 To .Cols.Count - 1
                    If .Cols(mCol).Visible Then
                        If Not IsNothing(.Cols(mCol).UserData) Then
                            NArray = .Cols(mCol).UserData.ToString.Split("|"c)
                            ' A blank formula field leaves the cell as entered. Only the totals
                            ' step below runs for it.
                            If NArray(3).Trim.Length > 0 Then
                                ' A formula starting with "IIF{" goes to the multiple-decision
                                ' evaluator. Any other formula goes to the plain expression
                                ' evaluator.
                                If Mid(NArray(3).ToString, 1, 4).ToUpper = "IIF{" Then
                                    If .Cols(mCol).Name.ToUpper = "Amount".ToUpper Then
                                        Dim irate As Integer = FindColumn("RATE")
                                        ' Without a RATE column the Amount cell is left untouched.
                                        If irate >= 0 Then
                                            ' Amount is computed only when Rate is positive. A
                                            ' non-editable Amount (field 1 is "0") is forced to 0
                                            ' otherwise, while an editable one keeps what the user
                                            ' typed.
                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                flx_Entry.Item(mRow, mCol) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, (NArray(3))), .Cols(mCol).Format)
                                            ElseIf NArray(1) = "0" Then
                                                .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    Else
                                        flx_Entry.Item(mRow, mCol) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, (NArray(3))), .Cols(mCol).Format)
                                    End If
                                Else
                                    If .Cols(mCol).Name.ToUpper = "Rate".ToUpper Then
                                        ' A Rate column with a non-IIF formula gets its value from
                                        ' ComputeItemVATRate, not from its formula text. The
                                        ' result is formatted with the column's own format.
                                        flx_Entry.Item(mRow, mCol) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, mCol, "30/06/2017", 0), .Cols(mCol).Format)
                                    ElseIf .Cols(mCol).Name.ToUpper = "Amount".ToUpper Then
                                        Dim irate As Integer = FindColumn("RATE")
                                        If irate >= 0 Then
                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                flx_Entry.Item(mRow, mCol) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, NArray(3), "", 0.0, 0.0, False), .Cols(mCol).Format)
                                            ElseIf NArray(1) = "0" Then
                                                .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    Else
                                        flx_Entry.Item(mRow, mCol) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, NArray(3), "", 0.0, 0.0, False), .Cols(mCol).Format)
                                    End If
                                End If
                            End If
                            ' Example: with ShowSum "1" and values 2.5 and 3 in rows 1 and 2, the
                            ' totals cell becomes 5.5 in the totals column's format. Val turns
                            ' blank or text cells into 0.
                            If NArray(2) = "1" Then
                                flx_ETotals.Item(0, mCol) = 0.0
                                For mCntr As Integer = 1 To .Rows.Count - 1
                                    flx_ETotals.Item(0, mCol) = Format(Val(flx_ETotals.Item(0, mCol)) + Val(.Item(mCntr, mCol)), flx_ETotals.Cols(mCol).Format)
                                Next
                            Else
                                ' Columns without a sum get a blank totals cell rather than 0.
                                flx_ETotals.Item(0, mCol) = ""
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        Finally
            ' Runs even after an error, so txt_netamt always mirrors the totals grid's amount cell
            ' in the company decimal format.
            txt_netamt.Text = Val(flx_ETotals.GetDataDisplay(0, "amount")).ToString(COMPANY_DESIMALS_FORMAT)
            NArray = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub flx_Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Entry.KeyDown
        ' Insert appends a row at the end. Shift+Delete removes the selected rows after
        ' confirmation.
        If e.KeyCode = Keys.Insert Then InsertNewRowAtLast()
        If e.Shift And e.KeyCode = Keys.Delete Then RemoveSelectedRows()
    End Sub

    Private Sub txt_MainAc_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_MainAc.KeyPress, txt_Account.KeyPress, txt_VucherNo.KeyPress, txtmsk_Date.KeyPress, txt_bill.KeyPress, TXT_DUE_DATE.KeyPress
        ' Enter acts as Tab in these header boxes. txt_Account is excluded because
        ' txt_Account_KeyPress decides itself when to move on.
        If Asc(e.KeyChar) = 13 AndAlso sender IsNot txt_Account Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_MainAc_TextChanged(sender As Object, e As System.EventArgs) Handles txt_MainAc.TextChanged
        Dim dt As New DataTable
        Try
            ' Clearing the box resets the stored account id to 0.
            If txt_MainAc.Text.Length = 0 Then
                txt_MainAc.Tag = 0
            ElseIf txt_MainAc.Text.Length = 1 Then
                With New accountLister.listerfrm
                    dt = .LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.NAME, txt_MainAc.Text, "0", COMPANY_ID, CONN, 0, Val(txt_Account.Tag), accountLister.listerfrm.BillEnum.ESTIMATE, "", Nothing, False, False, "", False, True, False)
                    If dt.Rows.Count > 0 Then
                        ' Setting Text below raises this event again. A picked name longer than
                        ' one character falls through both branches, so the lister does not
                        ' reopen.
                        txt_MainAc.Tag = dt.Rows(0)("TrnasID")
                        txt_MainAc.Text = dt.Rows(0)("Account")
                        txt_Account.Focus()
                    Else
                        txt_MainAc.Tag = 0
                    End If
                End With
            End If
        Catch ex As Exception
            ' Errors are reported under the name "FireLister".
            Exceptions(ex.Message, "FireLister")
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Keys are matched by the character code of the upper-cased character. That is why lowercase
    ''' letters also fall in 65 to 90.
    ''' </summary>
    Private Sub txt_Account_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Account.KeyPress
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            ' A period or Backspace clears the account, broker and deliver-to fields and their ids
            ' together.
            Case 46, 8
                txt_Account.Text = "" : txt_Account.Tag = 0
                txtBroker.Text = "" : txtBroker.Tag = 0
                txt_DevlTo.Text = 0 : txt_DevlTo.Tag = 0
            Case 65 To 90
                ' The letter is not typed. Instead the lister opens seeded with that letter,
                ' filtered by _LISTERACTYPE and the main account id.
                e.Handled = True
                With New acLister(CONN)
                    Dim dt As DataTable = .xShow(MdiParent, e.KeyChar, _LISTERACTYPE, Val(txt_MainAc.Tag), COMPANY_ID, False, 0, "")
                    ' No table back means no pick, so the current fields stay as they were.
                    If Not IsNothing(dt) Then
                        txt_Account.Text = dt.Rows(0).Item("PARTY")
                        txt_Account.Tag = dt.Rows(0).Item("P_ID")
                        txtBroker.Text = dt.Rows(0).Item("p_broker")
                        txtBroker.Tag = dt.Rows(0).Item("p_brok_id")
                        ' Deliver-to defaults to the chosen party itself.
                        txt_DevlTo.Text = dt.Rows(0).Item("PARTY")
                        txt_DevlTo.Tag = dt.Rows(0).Item("P_ID")
                        Me.ToolTipCtrl.SetTitle(txt_Account, dt.Rows(0).Item("P_ADD"))
                        Me.ToolTipCtrl.SetToolTip(txt_Account, "Phone: " & dt.Rows(0).Item("P_PHONE"))
                    End If
                    .Dispose()
                End With
                If Val(txt_Account.Tag) > 0 Then SendKeys.Send("{TAB}")
            ' Space opens the lister seeded with the text already in the box.
            Case 32
                e.Handled = True
                With New acLister(CONN)
                    Dim dt As DataTable = .xShow(MdiParent, txt_Account.Text, _LISTERACTYPE, Val(txt_MainAc.Tag), COMPANY_ID, False, 0, "")
                    If Not IsNothing(dt) Then
                        txt_Account.Text = dt.Rows(0).Item("PARTY")
                        txt_Account.Tag = dt.Rows(0).Item("P_ID")
                        txtBroker.Text = dt.Rows(0).Item("p_broker")
                        txtBroker.Tag = dt.Rows(0).Item("p_brok_id")
                        txt_DevlTo.Text = dt.Rows(0).Item("PARTY")
                        txt_DevlTo.Tag = dt.Rows(0).Item("P_ID")
                        Me.ToolTipCtrl.SetTitle(txt_Account, dt.Rows(0).Item("P_ADD"))
                        Me.ToolTipCtrl.SetToolTip(txt_Account, "Phone: " & dt.Rows(0).Item("P_PHONE"))
                    End If
                    .Dispose()
                End With
                If Val(txt_Account.Tag) > 0 Then SendKeys.Send("{TAB}")
            Case 13
                ' Enter opens the lister only while no account id is stored. With an account
                ' already chosen it just moves on.
                If Val(txt_Account.Tag) = 0 Then
                    e.Handled = True
                    With New acLister(CONN)
                        Dim dt As DataTable = .xShow(MdiParent, txt_Account.Text, _LISTERACTYPE, Val(txt_MainAc.Tag), COMPANY_ID, False, 0, "")
                        If Not IsNothing(dt) Then
                            txt_Account.Text = dt.Rows(0).Item("PARTY")
                            txt_Account.Tag = dt.Rows(0).Item("P_ID")
                            txtBroker.Text = dt.Rows(0).Item("p_broker")
                            txtBroker.Tag = dt.Rows(0).Item("p_brok_id")
                            txt_DevlTo.Text = dt.Rows(0).Item("PARTY")
                            txt_DevlTo.Tag = dt.Rows(0).Item("P_ID")
                            Me.ToolTipCtrl.SetTitle(txt_Account, dt.Rows(0).Item("P_ADD"))
                            Me.ToolTipCtrl.SetToolTip(txt_Account, "Phone: " & dt.Rows(0).Item("P_PHONE"))
                        End If
                        .Dispose()
                    End With
                End If
                If Val(txt_Account.Tag) > 0 Then SendKeys.Send("{TAB}")
        End Select

    End Sub

    ''' <summary>
    ''' Keeps only the digit characters of the bill text, in order, after a leading "0", so text
    ''' with no digits gives 0. Example: "HW-12A" builds "012" and returns 12. The parse runs
    ''' outside the Try, so more digits than an Integer holds throw to the caller.
    ''' </summary>
    Private Function GetNumeralBillNo() As Integer
        Dim bNumeric As String = "0"
        Dim g_msg As Object
        Try
            For cment As Integer = 1 To txt_bill.Text.Trim.Length
                g_msg = Mid(txt_bill.Text.Trim, cment, 1)
                If IsNumeric(g_msg) Then bNumeric = bNumeric & CStr(g_msg)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            g_msg = Nothing
        End Try
        Return Integer.Parse(bNumeric)
    End Function

    Private Function ValidateChallan() As Boolean
        ValidateChallan = False
        Try
            ' The validating handlers run directly with Nothing arguments so that their ErrProvdr
            ' errors are set before the checks below read them.
            txt_MainAc_Validating(Nothing, Nothing)
            txt_Account_Validating(Nothing, Nothing)
            txt_VucherNo_Validating(Nothing, Nothing)
            txt_Bill_Validating(Nothing, Nothing)
            txtmsk_Date_Validating(Nothing, Nothing)
            ' Errors are checked in a fixed order, and only the first one found is shown and
            ' focused. The function then returns False.
            If ErrProvdr.GetError(txt_MainAc) <> "" Then
                MessageBox.Show("Menu Account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_MainAc.Focus()
                Exit Function
            ElseIf ErrProvdr.GetError(txt_Account) <> "" Then
                MessageBox.Show("Handwork Outward Account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_Account.Focus()
                Exit Function
            ElseIf ErrProvdr.GetError(txt_VucherNo) <> "" Then
                MessageBox.Show("Voucher number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_VucherNo.Focus()
                Exit Function
            ElseIf ErrProvdr.GetError(txt_bill) <> "" Then
                MessageBox.Show("Handwork Outward challan number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_bill.Focus()
                Exit Function
            ElseIf ErrProvdr.GetError(txtmsk_Date) <> "" Then
                MessageBox.Show("Transaction date not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtmsk_Date.Focus()
                Exit Function
            End If
            Return True
        Catch ex As Exception
            ValidateChallan = False
            Exceptions(ex.Message, "ValidateChallan")
        End Try
    End Function

    Private Function GetNETAMOUNT() As Double
        ' Reads the net amount that EvaluatateFormulaAndTotals last wrote. Val turns blank or
        ' non-numeric text into 0.
        Dim NETAMOUNT = Val(txt_netamt.Text)
        Try
        Catch ex As Exception
            NETAMOUNT = 0
            Exceptions(ex.Message, "GetNETAMOUNT")
        End Try
        Return NETAMOUNT
    End Function

    ''' <summary>
    ''' Sums PCS over rows whose itemcode is above 0, so blank or unfinished rows are ignored. It
    ''' returns 0 when there is no PCS column or on error. The Double from Val is converted to
    ''' Integer when it is added.
    ''' </summary>
    Private Function GetTotalPCS() As Integer
        Dim iPcs As Integer = 0
        Try
            With flx_Entry
                Dim iPCSCol As Integer = FindColumn("PCS")
                If iPCSCol >= 0 Then
                    For cntr As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(cntr, "itemcode")) > 0 Then
                            iPcs = iPcs + Val(.GetDataDisplay(cntr, "PCS"))
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            iPcs = 0
            Exceptions(ex.Message, "GetTotalPCS")
        End Try
        Return iPcs
    End Function

    ''' <summary>
    ''' Example: rows with itemcode 5 and QTY 2.5, a blank itemcode with QTY 4, and itemcode 7 with
    ''' QTY 1 give 3.5. Without a QTY column, or after an error, the result is 0.
    ''' </summary>
    Private Function GetTotalQTY() As Double
        Dim dqty As Double = 0
        Try
            With flx_Entry
                Dim iQTYCol As Integer = FindColumn("QTY")
                If iQTYCol >= 0 Then
                    For cntr As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(cntr, "itemcode")) > 0 Then
                            dqty = dqty + Val(.GetDataDisplay(cntr, "QTY"))
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            dqty = 0
            Exceptions(ex.Message, "GetTotalQTY")
        End Try
        Return dqty
    End Function

End Class
