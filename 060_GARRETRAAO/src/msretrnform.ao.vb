' Runs the window's grid of sale-return bills, one bill per row. Editing a cell goes through
' flx_entry_AfterEdit: it validates the field, looks the party up in an account lister, and moves
' the caret with MoveToNextCol; reaching the last column saves the row. EvaluatateFormulaAndTotals
' works out each row's formula columns and the totals strip. ShowACTips and GetAcTipdata show a
' pop-up with the account's code, address, group, city and ledger balance, placed under the cell
' or box in focus. LoadVoucher puts a saved voucher back into the first row, and RemoveRow deletes
' a saved bill from billmaster, btrans and the ledger. All of these share flx_entry, CONN,
' COMPANY_ID and BCKCOLOR, which marks the cells that cannot be edited.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Options

' The members msretrnform calls that none of its own files hold. DFILEDS, GetStringBillNo,
' Check_Bill_Can_Clear, EvaluatateFormulaAndTotals, ShowACTips and GetAcTipdata are those of its
' sale sibling msform (061_GARRETRAAO, msform.FormulasAndSaveData.vb and msform.RowsAndAcTips.vb), which works on the same
' designer controls and the same EPT columns; the rest is written from the callers.
Partial Public Class msretrnform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Codes that AfterEdit passes to ValidateRow to name the field of the row being checked.
    ''' </summary>
    Private Enum DFILEDS As Integer
        VOUCHER = 0
        PARTY = 1
        BILL = 2
        BILLDATE = 3
        AMOUNT = 4
    End Enum
    ''' <summary>
    ''' True only when the account named by txt_account's tag has an account code containing "CBCA",
    ''' in any case; for example "ab-cbca-01" gives True. No matching row, a null code or any error
    ''' gives False. When several rows are read, the last one decides.
    ''' </summary>
    Private Function Check_Bill_Can_Clear() As Boolean

        Dim mRtn As Boolean = False

        Dim reader As MySqlDataReader = Nothing
        ' Val turns the tag into a number, so only digits reach the SQL text; an empty tag becomes
        ' 0.
        Dim query As String = "SELECT accode FROM accountmaster WHERE TrnasID=" & Val(txt_account.Tag) & ";"

        Try

            Using oCommand As New MySqlCommand(query, CONN)
                reader = oCommand.ExecuteReader
            End Using

            While reader.Read
                If Not reader.IsDBNull(0) Then
                    mRtn = reader.GetString("accode").ToUpper.Contains("CBCA")
                End If
            End While

        Catch ex As Exception
            mRtn = False
            Exceptions(ex.Message, "Check_Bill_Can_Clear")
        Finally
            ' The reader is not in a Using block, so it is closed here on every path, errors
            ' included.
            If Not IsNothing(reader) Then reader.Close()
        End Try

        Return mRtn

    End Function
    ''' <summary>
    ''' With mShow False, hides the tips box and resets its labels so no old account shows next
    ''' time. With True, places the box at mTop/mLeft in form coordinates and shows the first panel
    ''' while GetAcTipdata fills the labels, then swaps to the second panel. DoEvents repaints the
    ''' box at each step so the swap can be seen.
    ''' </summary>
    Private Sub ShowACTips(ByVal mShow As Boolean, ByVal mTop As Integer, ByVal mLeft As Integer, acid As Integer)

        Try

            If Not mShow Then

                gp_ac_tips.Visible = False
                lbl_code.Text = ""
                lbl_address.Text = ""
                lbl_group.Text = ""
                lbl_balance.Text = "0.00"
                lbl_city.Text = ""
                Application.DoEvents()
            Else

                pnl_ac_tip_2.Visible = False
                pnl_ac_tip_1.Visible = True
                gp_ac_tips.Top = mTop
                gp_ac_tips.Left = mLeft
                gp_ac_tips.Visible = True
                Application.DoEvents()

                ' The company option is read again each time tips are shown. "1" shows the balance
                ' and its caption; any other value hides both.
                Using mOpt As New GARRETRA.Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")

                    If mOpt.CO_SHOW_BAL_AC_TIPS = "1" Then
                        lbl_balance.Visible = True
                        lbl_act_bal.Visible = True
                    Else
                        lbl_balance.Visible = False
                        lbl_act_bal.Visible = False
                    End If

                End Using

                GetAcTipdata(acid, COMPANY_ID)

                pnl_ac_tip_1.Visible = False
                pnl_ac_tip_2.Visible = True
                Application.DoEvents()

            End If
            Return

        Catch ex As Exception
            Exceptions(ex.Message, "ShowACTips")
        End Try

    End Sub

    ''' <summary>
    ''' One row per account: GROUP BY TrnasID folds its ledger rows. The LEFT JOIN keeps an account
    ''' that has no ledger rows for company mcoid, and IFNULL then gives it a balance of 0. The
    ''' balance is debits minus credits over all of the company's garretra rows.
    ''' </summary>
    Private Sub GetAcTipdata(macid As Integer, mcoid As Integer)

        Dim mTab As New DataTable
        Dim query As String = ""
        Try
            query = "SELECT accountmaster.`AcName` AS AC_NAME,accountmaster.accode AS AC_CODE, " & _
                "accountmaster.AcGpName AS AC_GP_NAME,accountmaster.AcFlatNo AS AC_ADD1, " & _
                "accountmaster.CityName AS AC_CITY,IFNULL(SUM(garretra.DrAmount)-SUM(garretra.CrAmount),0) AS AC_BAL " & _
                "FROM accountmaster LEFT JOIN garretra ON (accountmaster.TrnasID = garretra.AcTrnasID AND garretra.CompanyID =" & mcoid & ") " & _
                "WHERE (accountmaster.TrnasID =" & macid & ") GROUP BY accountmaster.`TrnasID`;"
            mTab = Services.ExecuteQuery(query, CONN).Tables(0)

            For Each irow As DataRow In mTab.Rows

                gp_ac_tips.Text = "Tips of " + irow("AC_NAME").ToString.ToUpper
                lbl_code.Text = irow("AC_CODE").ToString.ToUpper
                lbl_address.Text = irow("AC_ADD1").ToString.ToUpper
                lbl_group.Text = irow("AC_GP_NAME").ToString.ToUpper

                ' A negative balance is a credit. Dr 500 and Cr 800 give -300, shown as "-300.00
                ' [Credit Balance]". A balance of 0 is labelled Debit.
                If Val(irow("AC_BAL")) < 0 Then
                    lbl_balance.Text = Val(irow("AC_BAL")).ToString("0.00") + "  [Credit Balance]"
                Else
                    lbl_balance.Text = Val(irow("AC_BAL")).ToString("0.00") + "  [Debit Balance]"
                End If

                lbl_city.Text = irow("AC_CITY").ToString.ToUpper

            Next

        Catch ex As Exception
            Exceptions(ex.Message, "GetAcTipdata")
        Finally
            mTab.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Recomputes row mRow and the totals. Each visible column whose UserData holds at least four
    ''' "|" fields is handled as follows: field 3 is the formula, field 1 decides whether Amount is
    ''' cleared when there is no rate, and field 2 = "1" makes the column totalled.
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Dim Params() As String = Nothing
        Try
            With flx_entry
                Me.Cursor = Cursors.WaitCursor
                ' Column 0 is never evaluated or totalled.
                For i As Integer = 1 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If Not IsNothing(.Cols(i).UserData) Then
                            Params = .Cols(i).UserData.ToString().Split("|"c)
                            If Params(3).Trim.Length > 0 Then
                                ' A formula starting with "IIF{", in any case, goes to the
                                ' multiple-decision evaluator; every other formula goes to
                                ' EvaluateExpression.
                                If Mid(Params(3).ToString(), 1, 4).ToUpper = "IIF{" Then
                                    If .Cols(i).Name.ToUpper = "Amount".ToUpper Then
                                        If Not FindColumn("RATE") < 0 Then
                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                flx_entry(mRow, i) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_entry, mRow, Params(3)), .Cols(i).Format)
                                            ElseIf Params(1) = "0" Then
                                                .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    Else
                                        flx_entry(mRow, i) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_entry, mRow, Params(3)), .Cols(i).Format)
                                    End If
                                ElseIf .Cols(i).Name.ToUpper = "Rate".ToUpper Then
                                    ' A Rate column with a plain formula takes its value from
                                    ' ComputeItemVATRate for the row, not from the formula text.
                                    flx_entry(mRow, i) = Format(EvaluatEv.ComputeItemVATRate(flx_entry, mRow, i, "30/06/2017", 0), .Cols(i).Format)
                                ElseIf .Cols(i).Name.ToUpper = "Amount".ToUpper Then
                                    If Not FindColumn("RATE") < 0 Then
                                        If Val(.Item(mRow, "Rate")) > 0 Then
                                            flx_entry(mRow, i) = Format(EvaluatEv.EvaluateExpression(flx_entry, mRow, Params(3), "", 0, 0, False), .Cols(i).Format)
                                        ElseIf Params(1) = "0" Then
                                            .Item(mRow, "Amount") = 0
                                        End If
                                    End If
                                Else
                                    flx_entry(mRow, i) = Format(EvaluatEv.EvaluateExpression(flx_entry, mRow, Params(3), "", 0, 0, False), .Cols(i).Format)
                                End If
                            End If
                            ' The column total is rebuilt from zero over every data row, so an
                            ' edit in any row updates it. Rows of 100 and 250 give 350, in the
                            ' totals column's format. Columns not totalled are blanked.
                            If Params(2) = "1" Then
                                flx_ETotals(0, i) = 0.0
                                For j As Integer = 1 To .Rows.Count - 1
                                    flx_ETotals(0, i) = Format(Val(flx_ETotals(0, i)) + Val(.Item(j, i)), flx_ETotals.Cols(i).Format)
                                Next
                            Else
                                flx_ETotals(0, i) = ""
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        Finally
            Params = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Keeps only the non-digit characters of the trimmed bill number, in upper case. For example
    ''' "ab12c" becomes "ABC" and "1234" becomes "".
    ''' </summary>
    Private Function GetStringBillNo(ByVal BNO As String) As String
        Dim RNO As String = ""
        Dim ctrl As String = ""
        Try
            For i = 1 To BNO.Trim.Length
                ctrl = Mid(BNO.Trim, i, 1)
                If Not IsNumeric(ctrl) Then
                    RNO = RNO & ctrl
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetStringBillNo")
        Finally
            ctrl = Nothing
        End Try
        Return RNO.ToUpper
    End Function
    ''' <summary>
    ''' True when another data row of the grid already holds the voucher number of mrow.
    ''' </summary>
    Private Function SearchVoucher(ByVal mrow As Integer) As Boolean
        ' Compares by Val, so "007" and "7" count as the same voucher, and two blank rows both
        ' read as 0 and match.
        SearchVoucher = False
        With flx_entry
            For r As Integer = 1 To .Rows.Count - 1
                If r <> mrow AndAlso Val(.GetDataDisplay(r, "VOUCHER")) = Val(.GetDataDisplay(mrow, "VOUCHER")) Then
                    SearchVoucher = True
                    Exit For
                End If
            Next
        End With
    End Function
    ''' <summary>
    ''' True when another data row of the grid holds the same bill number (ignoring case and
    ''' surrounding spaces) for the same party.
    ''' </summary>
    Private Function SearchBillNo(ByVal mrow As Integer) As Boolean
        ' The bill number lives in the DESIGN_IMG column; the party is compared by the numeric
        ' AL_AC_ID.
        SearchBillNo = False
        With flx_entry
            For r As Integer = 1 To .Rows.Count - 1
                If r <> mrow AndAlso Val(.GetDataDisplay(r, "AL_AC_ID")) = Val(.GetDataDisplay(mrow, "AL_AC_ID")) AndAlso
                   .GetDataDisplay(r, "DESIGN_IMG").Trim.ToUpper = .GetDataDisplay(mrow, "DESIGN_IMG").Trim.ToUpper Then
                    SearchBillNo = True
                    Exit For
                End If
            Next
        End With
    End Function
    ''' <summary>
    ''' Loads saved voucher pvhno of this company and menu type into the first data row: the
    ''' billmaster keys and every grid column that btrans holds. False when no such bill exists.
    ''' </summary>
    Private Function LoadVoucher(ByVal pvhno As Integer) As Boolean
        ' Only the first btrans row of the bill is copied, so only row 1 of the grid is filled,
        ' and it must already exist.
        Dim Loaded As Boolean = False
        Dim dtBill As New DataTable
        Dim dtTrans As New DataTable
        Try
            Cursor = Cursors.WaitCursor
            Using cmd As New MySqlCommand("SELECT TrnasID, VoucherNo, AcTrnasID FROM billmaster WHERE VoucherNo=@vhno AND CoID=@coid AND MenuType=@mnutype;", CONN)
                cmd.Parameters.AddWithValue("@vhno", pvhno)
                cmd.Parameters.AddWithValue("@coid", COMPANY_ID)
                cmd.Parameters.AddWithValue("@mnutype", MENU_TYPE)
                Using da As New MySqlDataAdapter(cmd)
                    da.Fill(dtBill)
                End Using
            End Using
            ' When no bill matches, the grid is left untouched and False is returned.
            If dtBill.Rows.Count > 0 Then
                Using cmd As New MySqlCommand("SELECT * FROM btrans WHERE BILLTRANSID=@billid;", CONN)
                    cmd.Parameters.AddWithValue("@billid", dtBill.Rows(0)("TrnasID"))
                    Using da As New MySqlDataAdapter(cmd)
                        da.Fill(dtTrans)
                    End Using
                End Using
                With flx_entry
                    If dtTrans.Rows.Count > 0 Then
                        For c As Integer = 0 To .Cols.Count - 1
                            ' Grid columns are matched to btrans columns by name. A grid column
                            ' with no btrans counterpart, or with a null value, keeps its current
                            ' content.
                            If dtTrans.Columns.Contains(.Cols(c).Name) AndAlso Not IsDBNull(dtTrans.Rows(0)(.Cols(c).Name)) Then
                                .Item(1, c) = dtTrans.Rows(0)(.Cols(c).Name)
                            End If
                        Next
                    End If
                    ' These are set after the btrans copy, so billmaster's ids and voucher number
                    ' override any btrans column of the same name. DESIGN_ID also receives the
                    ' voucher number.
                    .Item(1, "SRNO") = "001"
                    .Item(1, "AL_AC_ID") = Val(dtBill.Rows(0)("AcTrnasID"))
                    .Item(1, "BILLTRANSID") = Val(dtBill.Rows(0)("TrnasID"))
                    .Item(1, "VOUCHER") = Val(dtBill.Rows(0)("VoucherNo"))
                    .Item(1, "DESIGN_ID") = Val(dtBill.Rows(0)("VoucherNo"))
                    ' Recomputes the formula columns and totals from the loaded values before the
                    ' row is shown.
                    EvaluatateFormulaAndTotals(1)
                    ' Saved rows show in blue, as SaveData leaves them.
                    .GetCellRange(1, 1, 1, .Cols.Count - 1).StyleNew.ForeColor = Color.Blue
                    .Row = 1
                    .Col = .Cols("PARTY").Index
                End With
                Loaded = True
            End If
        Catch ex As Exception
            Loaded = False
            Exceptions(ex.Message, "LoadVoucher")
        Finally
            ' Runs on every path, including a missing bill and errors, so the tables are freed and
            ' the wait cursor is always reset.
            dtBill.Dispose()
            dtTrans.Dispose()
            Cursor = Cursors.Default
        End Try
        Return Loaded
    End Function
    ''' <summary>
    ''' Disposes the form and its services; the connection opened in New is closed in any case.
    ''' </summary>
    Private Sub CloseMe()
        ' An exception from any dispose skips the disposals after it and is ignored. The
        ' connection check in Finally still runs.
        Try
            DTBLE_BTRANS_SCHEMA.Dispose()
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If CONN.State <> ConnectionState.Closed Then
                CONN.Close()
            End If
        End Try
    End Sub
    Private Sub msretrnform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AlignCtrls()
    End Sub

    ' The window's controls joined to its own routines as the sale sibling msform joins them
    ' (msform.EntryGridEvents.vb grid AfterEdit, MoveToNextCol, AfterRowColChange, BeforeEdit; msform.RowsAndAcTips.vb
    ' btn_save.Click, grid KeyDown, RemoveRow; msform.ao.vb form KeyDown, close, account box Enter/Leave).

    ''' <summary>
    ''' Handles each column's follow-up after an edit and then moves the caret: the party is looked
    ''' up in the account lister, the last column saves the row. The Finally block works the row's
    ''' formulas and the totals out.
    ''' </summary>
    Private Sub flx_entry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_entry.AfterEdit
        ' VOUCHER and PARTY jump to a fixed next column when ValidateRow returns True. For
        ' DESIGN_IMG, a False result moves to BILLDT; for BILLDT, a False result stops. Every
        ' other outcome falls through to MoveToNextCol. Each Exit Sub still passes through
        ' Finally, so the row's formulas and totals are always recomputed.
        Try
            With flx_entry
                Dim mx As Integer
                Select Case .Cols(e.Col).Name.ToUpper
                    Case "VOUCHER"
                        If ValidateRow(e.Row, DFILEDS.VOUCHER) = True Then
                            .Col = .Cols("PARTY").Index
                            Exit Sub
                        End If
                    Case "PARTY"
                        Dim frm As New accountLister.listerfrm, dtselect As New DataTable
                        Try
                            ' The lister is seeded with the text typed in PARTY and is given the
                            ' window's account id from txt_account's tag.
                            dtselect = frm.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.MasterBase, .GetDataDisplay(e.Row, "PARTY"), "0", COMPANY_ID, CONN, 0, Val(txt_account.Tag), accountLister.listerfrm.BillEnum.All, "", accountLister.listerfrm.BillStatEnum.All, False, False, "", False, True, False)
                            If dtselect.Rows.Count > 0 Then
                                .SetData(e.Row, "PARTY", dtselect.Rows(0).Item("Account"))
                                .SetData(e.Row, "AL_AC_ID", Val(dtselect.Rows(0).Item("TrnasID")))
                                ' The tips box goes just below the edited cell in form
                                ' coordinates: cell top + grid top + group top + cell height + 3.
                                ' A cell top of 40, grid top of 20, group top of 100 and height of
                                ' 18 give 181.
                                ShowACTips(True, .GetCellRect(.Row, .Col).Top + .Top + gp_entry.Top + .GetCellRect(.Row, .Col).Height + 3, .Cols("PARTY").Left + .Left + gp_entry.Left, Val(.GetDataDisplay(e.Row, "AL_AC_ID")))
                            Else
                                .SetData(e.Row, "PARTY", "")
                                .SetData(e.Row, "AL_AC_ID", 0)
                            End If
                        Catch ex As Exception
                            Exceptions(ex.Message, "Load Source Account Lister")
                        Finally
                            dtselect.Dispose()
                            frm.Dispose()
                        End Try
                        If ValidateRow(e.Row, DFILEDS.PARTY) = True Then
                            .Col = .Cols("DESIGN_IMG").Index
                            Exit Sub
                        End If
                    Case "DESIGN_IMG"
                        If ValidateRow(e.Row, DFILEDS.BILL) = False Then
                            .Col = .Cols("BILLDT").Index
                            Exit Sub
                        End If
                    Case "BILLDT"
                        If ValidateRow(e.Row, DFILEDS.BILLDATE) = False Then
                            Exit Sub
                        End If
                End Select
                ' -1: last column of the last row, save and append a row; -2: last column of
                ' another row, save and go to the next row's PARTY.
                mx = MoveToNextCol(e.Row, e.Col)
                ' -2: a saved row moves the caret to the next row's PARTY; a failed save leaves
                ' the caret where it is.
                If mx = -2 Then
                    If SaveData(e.Row) = True Then
                        .Focus()
                        .Row = e.Row + 1
                        .Col = .Cols("PARTY").Index
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                ElseIf mx = -1 Then
                    ' -1: a saved last row gets a new row appended by InsertNewRow(True); a failed
                    ' save appends nothing.
                    If SaveData(e.Row) = True Then
                        InsertNewRow(True)
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                Else
                    .Col = mx
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "AE")
        Finally
            EvaluatateFormulaAndTotals(e.Row)
        End Try
    End Sub
    ''' <summary>
    ''' -1 when the scan reaches the last column on the last row, -2 on any other row, otherwise the
    ''' first visible column after mccol whose cell back color differs from BCKCOLOR.
    ''' </summary>
    Private Function MoveToNextCol(ByVal mcrow As Integer, ByVal mccol As Integer) As Integer
        ' Each call looks only at the column right after mccol. A hidden column, or a cell whose
        ' displayed back color equals BCKCOLOR, makes the function call itself from that column.
        ' The grid's last column index gives -1 or -2 whatever its visibility or color. For
        ' example, with columns 0 to 6, mccol 2, column 3 hidden, column 4 BCKCOLOR and column 5
        ' editable, the result is 5. When mccol is already the last column the loop does not run
        ' and 0 is returned. Errors are ignored and return the value set so far.
        MoveToNextCol = 0
        Try
            With flx_entry
                For ix As Integer = (mccol + 1) To .Cols.Count - 1
                    If ix = .Cols.Count - 1 Then
                        If mcrow = .Rows.Count - 1 Then
                            MoveToNextCol = -1
                        Else
                            MoveToNextCol = -2
                        End If
                    ElseIf (.Cols(ix).Visible = False) Then
                        MoveToNextCol = MoveToNextCol(mcrow, ix)
                        Exit For
                    Else
                        Dim crange = .GetCellRange(mcrow, ix)
                        If crange.StyleDisplay.BackColor <> BCKCOLOR Then
                            MoveToNextCol = ix
                            Exit For
                        Else
                            MoveToNextCol = MoveToNextCol(mcrow, ix)
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Header-row moves are ignored. Arriving at BILLDT sends an Enter keystroke. The company
    ''' option is read on every move; all errors are ignored.
    ''' </summary>
    Private Sub flx_entry_AfterRowColChange(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flx_entry.AfterRowColChange
        If e.NewRange.r1 > 0 Then
            Try
                If (e.NewRange.c1 = flx_entry.Cols("BILLDT").Index) Then
                    SendKeys.Send("{ENTER}")
                End If
                With flx_entry
                    Using OGet As New GARRETRA.Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
                        ' With the option "1", tips follow the row: they are shown or hidden only
                        ' when the row changes, whatever the column. Otherwise they show only
                        ' while the caret is on PARTY of a row that has a party.
                        If OGet.CO_ALSW_AC_TIPS_ENTS = "1" Then
                            If e.NewRange.r1 <> e.OldRange.r1 Then
                                If Val(.GetDataDisplay(e.NewRange.r1, "AL_AC_ID")) > 0 Then
                                    ShowACTips(True, .GetCellRect(.Row, .Col).Top + .Top + gp_entry.Top + .GetCellRect(.Row, .Col).Height + 3, .Cols("PARTY").Left + .Left + gp_entry.Left, Val(.GetDataDisplay(e.NewRange.r1, "AL_AC_ID")))
                                Else
                                    ShowACTips(False, 0, 0, 0)
                                End If
                            End If
                        Else
                            If e.NewRange.c1 = .Cols("PARTY").Index Then
                                If Val(.GetDataDisplay(e.NewRange.r1, "AL_AC_ID")) > 0 Then
                                    ShowACTips(True, .GetCellRect(.Row, .Col).Top + .Top + gp_entry.Top + .GetCellRect(.Row, .Col).Height + 3, .Cols("PARTY").Left + .Left + gp_entry.Left, Val(.GetDataDisplay(e.NewRange.r1, "AL_AC_ID")))
                                Else
                                    ShowACTips(False, 0, 0, 0)
                                End If
                            Else
                                ShowACTips(False, 0, 0, 0)
                            End If
                        End If
                    End Using
                End With
            Catch ex As Exception

            End Try
        End If
    End Sub
    ''' <summary>
    ''' PARTY is always editable; other cells are refused when their column is a non-editable one
    ''' (BCKCOLOR) or no party has been picked yet.
    ''' </summary>
    Private Sub flx_entry_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_entry.BeforeEdit
        Try
            With flx_entry
                If e.Row = 0 Then Exit Sub
                If e.Col <> .Cols("PARTY").Index Then
                    ' This tests the column's style, while MoveToNextCol tests the cell's
                    ' displayed style, so a cell colored on its own does not block editing here.
                    If .Cols(e.Col).StyleDisplay.BackColor = BCKCOLOR Then
                        e.Cancel = True
                    ElseIf Val(.GetDataDisplay(e.Row, "AL_AC_ID")) = 0 Then
                        e.Cancel = True
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "BE")
        End Try
    End Sub
    ''' <summary>
    ''' Saves only the row the caret is on.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save.Click
        SaveData(flx_entry.Row)
    End Sub
    Private Sub flx_entry_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flx_entry.KeyDown
        ' Insert adds a row through InsertNewRow(False). Shift+Delete removes the current row, and
        ' after a successful removal a window opened from the ledger closes itself.
        If e.KeyCode = Keys.Insert Then
            InsertNewRow(False)
        End If
        If e.Shift And e.KeyCode = Keys.Delete Then
            If RemoveRow(flx_entry.Row) Then
                MessageBox.Show("Data has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                If LOADED_FRM_LEDGER Then Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Removes the row: a saved bill, after its confirmation (No by default), from billmaster,
    ''' btrans and the ledger, each delete only if the one before it succeeded; a row never saved
    ''' from the grid alone.
    ''' </summary>
    Private Function RemoveRow(ByVal mrow As Integer) As Boolean
        ' Row 0, the header, is never removed; a cancelled confirmation also returns False and
        ' leaves the row in the grid.
        Dim isReg As Boolean = False
        Dim msg As String = ""
        Try
            If mrow > 0 Then
                With flx_entry
                    If Val(.GetDataDisplay(mrow, "BILLTRANSID")) > 0 Then
                        msg = "This voucher [ " & .GetDataDisplay(mrow, "VOUCHER") & " ] already saved." + vbCrLf + "Are you sure you want to remove this Voucher?"
                        If MessageBox.Show(msg, My.Application.Info.Title + " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            ' The bill id is passed through Val before it is put in each DELETE,
                            ' so only a number enters the SQL.
                            If Services.ExecuteQuery("DELETE FROM billmaster WHERE TrnasID=" + Val(.GetDataDisplay(mrow, "BILLTRANSID")).ToString + ";", True, CONN) Then
                                If Services.ExecuteQuery("DELETE FROM btrans WHERE BILLTRANSID=" + Val(.GetDataDisplay(mrow, "BILLTRANSID")).ToString + ";", True, CONN) Then
                                    ' The ledger rows are removed as a sale-return entry, keyed by
                                    ' bill id, menu type and company.
                                    If Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.SaleReturnEntry, Val(.GetDataDisplay(mrow, "BILLTRANSID")).ToString, MENU_TYPE, COMPANY_ID, 0, 0, CONN) Then
                                        ShowACTips(False, 0, 0, 0)
                                        .RemoveItem(mrow)
                                        isReg = True
                                    End If
                                End If
                            End If
                        End If
                    Else
                        msg = "Are you sure you want to remove this Data Row?"
                        ' A row never saved asks with Yes as the default button, unlike a saved
                        ' bill.
                        If MessageBox.Show(msg, My.Application.Info.Title + " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            ShowACTips(False, 0, 0, 0)
                            .RemoveItem(mrow)
                            isReg = True
                        End If
                    End If
                End With
            End If
        Catch ex As Exception
            isReg = False
            Exceptions(ex.Message, "RemoveRow")
        End Try
        Return isReg
    End Function
    ''' <summary>
    ''' F9 closes, Ctrl+S saves, F5 refreshes, Ctrl+P prints (KeyPreview is set in the designer).
    ''' </summary>
    Private Sub msretrnform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Non-short-circuit And, and Shift and Alt are not checked, so Shift+F9 also closes and
        ' Ctrl+Shift+S also saves.
        If Not e.Control And e.KeyCode = Keys.F9 Then
            btn_close.PerformClick()
        ElseIf e.Control And e.KeyCode = Keys.S Then
            btn_save.PerformClick()
        ElseIf Not e.Control And e.KeyCode = Keys.F5 Then
            btn_refresh.PerformClick()
        ElseIf e.Control And e.KeyCode = Keys.P Then
            btn_print.PerformClick()
        End If
    End Sub
    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Each of the four buttons turns red while it has focus and back to black when focus leaves.
    ''' </summary>
    Private Sub btn_save_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save.Enter, btn_close.Enter, btn_print.Enter, btn_refresh.Enter
        DirectCast(sender, Button).ForeColor = Color.Red
    End Sub
    Private Sub btn_save_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save.Leave, btn_close.Leave, btn_print.Leave, btn_refresh.Leave
        DirectCast(sender, Button).ForeColor = Color.Black
    End Sub
    Private Sub txt_account_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_account.Enter
        txt_account.SelectAll()
        ' Tips appear under the account box only when an account is already set; leaving the box
        ' hides them.
        If Val(txt_account.Tag) > 0 Then
            ShowACTips(True, gp_account.Top + txt_account.Top + txt_account.Height + 3, gp_account.Left + txt_account.Left, CInt(Val(txt_account.Tag)))
        End If
    End Sub
    Private Sub txt_account_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_account.Leave
        ShowACTips(False, 0, 0, 0)
    End Sub
End Class
