Imports GARRETRA.Common
Imports GARRETRA.Inventories.Reports
Imports GARRETRA.Users
Imports Infragistics.Win.UltraWinGrid
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common.Enumerations

Partial Public Class hndwinwardform
    Inherits System.Windows.Forms.Form

#Region "Variables Work"

    'VALUES FOR FILLING THE ACCOUNT INFO

    'VARIABLE DECLARATION FOR EXPRESSION EVALAUTOR 

    'Color to check the narration message to be posted das to be allowed to be typed or not

#End Region

    ''' <summary>
    ''' Returns the next visible column after mcCol whose back colour differs from _BCKCOLOR. The
    ''' last column is never returned: reaching it gives -1 on the last row or -2 on any other row.
    ''' If mcCol is already the last column, the loop does not run and 0 is returned, as it is after
    ''' a swallowed exception.
    ''' </summary>
    Private Function MoveToNextCol(ByVal flx As C1FlexGrid, ByVal mcRow As Integer, ByVal mcCol As Integer) As Integer
        Dim mnCol1 As Integer = 0
        Try
            With flx
                For i As Integer = mcCol + 1 To .Cols.Count - 1
                    If i = .Cols.Count - 1 Then
                        'IF THIS IS THE LAST COLUMN
                        If mcRow = .Rows.Count - 1 Then
                            mnCol1 = -1
                        Else
                            'INDICATES SEARCH WITH NEXT
                            'ROW
                            mnCol1 = -2
                        End If
                    ElseIf .Cols(i).Visible = False Then
                        mnCol1 = MoveToNextCol(flx, mcRow, i)
                    Else
                        'THIS IS THE COLUMN
                        'TO BE RETURNED
                        Dim mcRange As CellRange
                        mcRange = .GetCellRange(mcRow, i)
                        If mcRange.StyleDisplay.BackColor <> _BCKCOLOR Then
                            mnCol1 = i
                            Exit For
                        Else
                            mnCol1 = MoveToNextCol(flx, mcRow, i)
                        End If
                        mcRange = Nothing
                    End If
                Next
            End With
        Catch ex As Exception

        End Try
        Return mnCol1
    End Function
    'THIS FUNCTION EVALUATES THE FORMULAS IN EACH ITEM COLUMN IS APPROPRIATE
    'If formula is found. ..then evaluation is done, if Total Required is also 
    'expected then sum of the subsequent  amounts is made
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Dim mClsString() As String = Nothing
        Try
            With flx_Entry
                Cursor = Cursors.WaitCursor
                ' Columns are evaluated left to right from column 1. A formula that reads a column
                ' to its right sees that column's value from before this pass.
                For i As Integer = 1 To .Cols.Count - 1
                    If .Cols(i).Visible = True Then
                        If Not IsNothing(.Cols(i).UserData) Then
                            ' UserData must split on "|" into at least four parts. Part 1 = "0"
                            ' lets Amount be zeroed, part 2 = "1" asks for a column total, and
                            ' part 3 holds the formula. Fewer parts throw, and the error is
                            ' reported through Exceptions.
                            mClsString = .Cols(i).UserData.ToString().Split("|")
                            'If Total 3 is length is zero then there is no formula for that column
                            If mClsString(3).Trim().Length > 0 Then
                                'condition added to take into consideration for tamil nadu and outstation
                                If Mid(mClsString(3).ToString(), 1, 4).ToUpper = "IIF{" Then
                                    If .Cols(i).Name.ToUpper() = "Amount".ToUpper() Then
                                        ' Amount is only recomputed when a RATE column exists and
                                        ' Rate is above zero. Otherwise it is zeroed when part 1
                                        ' is "0", or left as entered.
                                        If FindColumn("RATE") >= 0 Then
                                            If Val(.Item(mRow, "Rate")) > 0 Then
                                                ' Format stores the result as text in the column's
                                                ' format, and later sums read it back through Val.
                                                flx_Entry.Item(mRow, i) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, mClsString(3)), .Cols(i).Format)
                                            ElseIf mClsString(1) = "0" Then
                                                .Item(mRow, "Amount") = 0
                                            End If
                                        End If
                                    Else
                                        flx_Entry.Item(mRow, i) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, mClsString(3)), .Cols(i).Format)
                                    End If
                                ElseIf .Cols(i).Name.ToUpper() = "Rate".ToUpper() Then
                                    flx_Entry.Item(mRow, i) = Format(EvaluatEv.ComputeItemVATRate(flx_Entry, mRow, i, "30/06/2017", 0), .Cols(i).Format)
                                ElseIf .Cols(i).Name.ToUpper() = "Amount".ToUpper() Then
                                    If FindColumn("RATE") >= 0 Then
                                        If Val(.Item(mRow, "Rate")) > 0 Then
                                            flx_Entry.Item(mRow, i) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, mClsString(3), "", 0, 0, False), .Cols(i).Format)
                                        ElseIf mClsString(1) = "0" Then
                                            .Item(mRow, "Amount") = 0
                                        End If
                                    End If
                                Else
                                    flx_Entry.Item(mRow, i) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, mClsString(3), "", 0, 0, False), .Cols(i).Format)
                                End If
                            End If
                            'THE ABOVE IF GOT INCREASED BY 1, IN FOLLOWING ULTRGRID TO C1.FLEXGIRD CHANGE PROCESS
                            'MEANS IIF{3,4,2,0,0} is changed to IIF{2,3,1,0,0}... change this in the Suceeding Calestro vb files also
                            'Check and get the total also
                            If mClsString(2) = "1" Then

                                ' Totals go into flx_ETotals at the same column index, so both
                                ' grids must keep the same column layout. The sum covers every
                                ' data row, including rows without an item code, unlike
                                ' GetNETAMOUNT.
                                flx_ETotals.Item(0, i) = 0.0
                                'Take from first 
                                For rwIndx As Integer = 1 To .Rows.Count - 1
                                    flx_ETotals.Item(0, i) = Format(Val(flx_ETotals.Item(0, i)) + Val(.Item(rwIndx, i)), flx_ETotals.Cols(i).Format)
                                Next
                            Else
                                flx_ETotals.Item(0, i) = ""
                            End If
                        End If
                    End If
                Next i
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        Finally
            mClsString = Nothing
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub flx_AddLess_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_AddLess.BeforeEdit
        Try
            If IsNothing(flx_AddLess.Item(e.Row, flxALCols.Behavior)) Then Exit Sub
            ' On rows whose Behavior contains "GST" (any case), PostInAC and RateAmount cannot be
            ' edited and PostInAC is forced to checked. A row with no Behavior stays editable.
            If flx_AddLess.Item(e.Row, flxALCols.Behavior).ToString.ToUpper.Contains("GST") Then
                Select Case e.Col
                    Case flxALCols.PostInAC, flxALCols.RateAmount
                        flx_AddLess.SetCellCheck(e.Row, flxALCols.PostInAC, CheckEnum.Checked)
                        e.Cancel = True
                End Select
            End If
        Catch ex As Exception
            'DONE TO HANDLE DELETE ROW, entry DONE IN ANOTHER SUB
        End Try
    End Sub

    Private Sub flx_Entry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Entry.KeyDown, flx_AddLess.KeyDown
        ' Insert with no modifier appends a row to whichever grid has focus. Shift+Delete removes
        ' the selected rows.
        If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.Insert Then
            'ENTER ROW
            InsertNewRowAtLast(sender)
        End If
        If e.Shift = True And e.Control = False And e.Alt = False And e.KeyCode = Keys.Delete Then
            'DELETE ROW
            RemoveSelectedRows(sender, 0)
        End If
        If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            'ESCAPE TO NEXT CONRTOL ON A FORM
            If CType(sender, C1.Win.C1FlexGrid.C1FlexGrid).Name.ToUpper = "flx_Entry".ToUpper Then
                flx_AddLess.Focus()
            ElseIf CType(sender, C1.Win.C1FlexGrid.C1FlexGrid).Name.ToUpper = "flx_AddLess".ToUpper Then
                If gp_trans.Visible = True Then
                    txt_broker.Focus()
                Else
                    txt_delivto.Focus()
                End If
            End If
        End If
        If e.Shift = True And e.Control = False And e.Alt = False And e.KeyCode = Keys.Insert Then
            'ADDLESS HASE THE OPTION OF INERTING HERE
            If CType(sender, C1.Win.C1FlexGrid.C1FlexGrid).Name.ToUpper = "flx_AddLess".ToUpper Then
                ' Only the add/less grid inserts at the current row.
                InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
            End If
        ElseIf e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            If CType(sender, C1.Win.C1FlexGrid.C1FlexGrid).Name.ToUpper = "flx_AddLess".ToUpper Then
                ' Enter on RateAmount steps one column right.
                If flx_AddLess.Col = flxALCols.RateAmount Then
                    flx_AddLess.Col += 1
                End If
            End If
        End If
    End Sub

    Private Sub txt_MainAc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_MainAc.KeyPress, txt_Account.KeyPress, txt_VucherNo.KeyPress, txtmsk_Date.KeyPress, txt_bill.KeyPress, txt_ref_vhno.KeyPress, txtmsk_chDate.KeyPress, txt_challan.KeyPress, TXT_LOT_DESG.KeyPress
        ' Enter is turned into Tab to move to the next field. For txt_Account this is left to
        ' txt_Account_KeyPress, which acts on the same key.
        If Asc(e.KeyChar) = 13 AndAlso sender IsNot txt_Account Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txt_MainAc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_MainAc.TextChanged
        If LOADING Then Exit Sub
        Dim Dt As New DataTable
        Dim acLister As accountLister.listerfrm
        Try
            ' Tag holds the chosen account id, and 0 means none. The lister opens only when the
            ' text becomes exactly one character. Longer typed text leaves Tag as it was.
            If txt_MainAc.Text.Length = 0 Then
                txt_MainAc.Tag = 0
            ElseIf txt_MainAc.Text.Length = 1 Then
                'CALL ACCOUNT LISTER FOR MENU AC System Name="DEBTOR_" Caption="Debtors & Other Receivables" System Name="BANK_AC" Caption="Bank A/Cs, Loans & OverDrafts"
                acLister = New accountLister.listerfrm
                Dt = acLister.LoadLister(Me.MdiParent, _
                                    accountLister.listerfrm.ListerEnum.DEBTOR_, txt_MainAc.Text, _
                                   "0", COMPANY_ID, CONN, 0, Val(txt_Account.Tag), _
                               accountLister.listerfrm.BillEnum.NA_, "", _
                                    accountLister.listerfrm.BillStatEnum.bills_all, False, False, "", False, True, False)
                If Dt.Rows.Count > 0 Then
                    txt_MainAc.Tag = Dt.Rows(0).Item("TrnasID")
                    ' Setting Text fires this handler again. With a name longer than one character
                    ' it does not reopen the lister.
                    txt_MainAc.Text = Dt.Rows(0).Item("Account")
                    txt_Account.Focus()
                Else
                    txt_MainAc.Tag = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            Dt.Dispose()
        End Try
    End Sub

    Private Sub txt_Account_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Account.KeyPress
        If LOADING Then Exit Sub
        ' The key is upper-cased first, so lower-case letters also open the lister.
        Dim keyascinumber As Integer = Asc(e.KeyChar.ToString.ToUpper)
        '       ASC FOR (.) IS 46
        If keyascinumber = 46 Or keyascinumber = 8 Then
            'If account is deleted then DELTED ACCOUNT INFO , If Account NAme is to deleted the take it as a new account 
            '& reset the account info variables
            txt_Account.Text = ""
            ' The account id and TDS percentage are cleared with the name; _DISC_PERC keeps its
            ' last value.
            txt_Account.Tag = 0
            PARTY_TDS_PERC = 0
            '       ASC FOR "A" IS 65 & FOR "Z" IS 90 ACCOUNT LIST ......
        ElseIf keyascinumber >= 65 And keyascinumber <= 90 Then
            ' The letter is not typed. It is passed to the lister as the search start.
            e.Handled = True
            'FOR ENABLING THE ACCOUNT LISTER
            Dim AccountLister As Listers.acLister
            AccountLister = New Listers.acLister(CONN)
            Dim returntable As DataTable
            returntable = AccountLister.xShow(MdiParent, e.KeyChar, _LISTERACTYPE, Val(txt_MainAc.Tag), COMPANY_ID, False, 0, "")

            If Not IsNothing(returntable) Then
                ' A non-Nothing result is assumed to hold at least one row.
                txt_Account.Text = returntable.Rows(0).Item("PARTY")
                txt_Account.Tag = returntable.Rows(0).Item("P_ID")
                PARTY_TDS_PERC = Val(returntable.Rows(0).Item("AcTDS"))
                _DISC_PERC = Val(returntable.Rows(0).Item("PDISC"))
                ToolTipCtrl.SetTitle(txt_Account, returntable.Rows(0).Item("P_ADD"))
                ToolTipCtrl.SetToolTip(txt_Account, "Phone: " & returntable.Rows(0).Item("P_PHONE"))
            End If
            ' RCM is reset after every lister call, even a cancelled one. It then reflects
            ' whatever account id Tag holds.
            CHK_RCM.Checked = Not _COMN.IsThisGSTRegisteredDealer(txt_Account.Tag, CONN)

            AccountLister.Dispose()
            If Val(txt_Account.Tag) > 0 Then SendKeys.Send("{TAB}")
            'WHEN SPACE IS PRESSED IN ACCOUNT CASE
            '       ASC FOR SPACE IS 32
        ElseIf keyascinumber = 32 Then
            e.Handled = 1
            'FOR ENABLING THE ACCOUNT LISTER
            Dim AccountLister As Listers.acLister
            AccountLister = New Listers.acLister(CONN)
            Dim returntable As DataTable
            ' Space searches with the text already in the box.
            returntable = AccountLister.xShow(MdiParent, txt_Account.Text, _LISTERACTYPE, Val(txt_MainAc.Tag), COMPANY_ID, False, 0, "")
            If Not IsNothing(returntable) Then
                txt_Account.Text = returntable.Rows(0).Item("PARTY")
                txt_Account.Tag = returntable.Rows(0).Item("P_ID")
                PARTY_TDS_PERC = Val(returntable.Rows(0).Item("AcTDS"))
                _DISC_PERC = Val(returntable.Rows(0).Item("PDISC"))
                ToolTipCtrl.SetTitle(txt_Account, returntable.Rows(0).Item("P_ADD"))
                ToolTipCtrl.SetToolTip(txt_Account, "Phone: " & returntable.Rows(0).Item("P_PHONE"))
            End If
            CHK_RCM.Checked = Not _COMN.IsThisGSTRegisteredDealer(txt_Account.Tag, CONN)
            AccountLister.Dispose()
            If Val(txt_Account.Tag) > 0 Then SendKeys.Send("{TAB}")
        ElseIf keyascinumber = 13 Then


            ' Enter opens the lister only while no account id is held.
            If Val(txt_Account.Tag) = 0 Then
                'FOR ENABLING THE ACCOUNT LISTER
                Dim AccountLister As Listers.acLister
                e.Handled = 1
                AccountLister = New Listers.acLister(CONN)
                Dim returntable As DataTable

                returntable = AccountLister.xShow(MdiParent, txt_Account.Text, _LISTERACTYPE, Val(txt_MainAc.Tag), COMPANY_ID, False, 0, "")
                If Not IsNothing(returntable) Then
                    txt_Account.Text = returntable.Rows(0).Item("PARTY")
                    txt_Account.Tag = returntable.Rows(0).Item("P_ID")
                    PARTY_TDS_PERC = Val(returntable.Rows(0).Item("AcTDS"))
                    _DISC_PERC = Val(returntable.Rows(0).Item("PDISC"))
                    ToolTipCtrl.SetTitle(txt_Account, returntable.Rows(0).Item("P_ADD"))
                    ToolTipCtrl.SetToolTip(txt_Account, "Phone: " & returntable.Rows(0).Item("P_PHONE"))
                End If
                CHK_RCM.Checked = Not _COMN.IsThisGSTRegisteredDealer(txt_Account.Tag, CONN)
                AccountLister.Dispose()

            End If
            If Val(txt_Account.Tag) > 0 Then SendKeys.Send("{TAB}")
        End If
    End Sub

    'FUNCTION THAT EXTRACTS THE NUMERIC PART OF CHALLAN NUMBER 
    Private Function GetNumeralBillNo() As Integer
        Dim mstrBNo As String = "0"
        Dim mstrTmp As Object
        Try


            For cCounter As Integer = 1 To txt_bill.Text.Trim().Length
                mstrTmp = Mid(txt_bill.Text.Trim, cCounter, 1)
                If IsNumeric(mstrTmp) Then
                    mstrBNo &= mstrTmp
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            mstrTmp = Nothing
        End Try

        ' The "0" seed makes an empty or digit-free challan give 0. For example, "CH-12A5"
        ' collects "0125" and returns 125. Integer.Parse sits outside the Try, so a digit run
        ' beyond the Integer range throws to the caller.
        Return Integer.Parse(mstrBNo)
    End Function

    'FUNCTION VALIDATES THE HEADER PART OF handwork inward TRANSACTION
    Private Function ValidateChallan() As Boolean
        Dim mBln As Boolean = False
        Try
            ' The Validating handlers are called with Nothing for sender and e, so they must not
            ' use either. They only set ErrProvdr text, which is read back below.
            txt_MainAc_Validating(Nothing, Nothing)
            txt_Account_Validating(Nothing, Nothing)
            txt_VucherNo_Validating(Nothing, Nothing)
            txt_Bill_Validating(Nothing, Nothing)
            txtmsk_Date_Validating(Nothing, Nothing)

            ' Only the first failing field is reported and focused, in this order. The function
            ' returns False until every field is clear.
            If ErrProvdr.GetError(txt_MainAc) <> "" Then
                MessageBox.Show("Menu Account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_MainAc.Focus()
            ElseIf ErrProvdr.GetError(txt_Account) <> "" Then
                MessageBox.Show("Handwork Inward Account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_Account.Focus()
            ElseIf ErrProvdr.GetError(txt_VucherNo) <> "" Then
                MessageBox.Show("Voucher number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_VucherNo.Focus()
            ElseIf ErrProvdr.GetError(txt_bill) <> "" Then
                MessageBox.Show("Handwork Inward challan number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_bill.Focus()
            ElseIf ErrProvdr.GetError(txtmsk_Date) <> "" Then
                MessageBox.Show("Transaction date not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtmsk_Date.Focus()
            Else
                mBln = True
            End If
        Catch ex As Exception
            mBln = False
            Exceptions(ex.Message, "ValidateChallan")
        End Try
        Return mBln
    End Function

    'FUNCTION THAT RETURN THE NET HANDNOTE AMOUNT FOR A VOCUHER TRANSACTION
    Private Function GetNETAMOUNT() As Double
        Dim mRetVal As Double = 0
        Dim mFlxGrid As C1.Win.C1FlexGrid.C1FlexGrid
        Try
            mFlxGrid = flx_Entry
            If FindColumn("AMOUNT") >= 0 Then
                For rowIndx As Integer = 1 To mFlxGrid.Rows.Count - 1
                    'CHECk if item code is filled or not. . .Only then add the item's amount
                    'As user is let to add as no. of rows he was for the transction
                    If Val(mFlxGrid.GetDataDisplay(rowIndx, "itemcode")) > 0 Then
                        mRetVal += Val(mFlxGrid.GetDataDisplay(rowIndx, "amount"))
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any error makes the net amount 0, not a partial sum.
            mRetVal = 0
            Exceptions(ex.Message, "GetNETAMOUNT")
        Finally
            mFlxGrid = Nothing
        End Try
        Return mRetVal
    End Function

    'FUNCTION THAT RETURNS TOTAL PCS 
    Private Function GetTotalPCS() As Integer
        Dim mRetVal As Integer = 0
        Dim mFlxGrid As C1.Win.C1FlexGrid.C1FlexGrid
        Try
            mFlxGrid = flx_Entry
            If FindColumn("PCS") >= 0 Then
                For rowIndx As Integer = 1 To mFlxGrid.Rows.Count - 1
                    'CHECk if item code is filled or not. . .Only then add the item's amount
                    'As user is let to add as no. of rows he was for the transction
                    If Val(mFlxGrid.GetDataDisplay(rowIndx, "itemcode")) > 0 Then
                        ' mRetVal is Integer, so each addition is rounded back to a whole number
                        ' of pieces.
                        mRetVal += Val(mFlxGrid.GetDataDisplay(rowIndx, "PCS"))
                    End If
                Next
            End If
        Catch ex As Exception
            mRetVal = 0
            Exceptions(ex.Message, "GetTotalPCS")
        Finally
            mFlxGrid = Nothing
        End Try
        Return mRetVal
    End Function

    'FUNCTION THAT RETURNS TOTAL QTY
    Private Function GetTotalQTY() As Double
        Dim mRetVal As Double = 0
        Dim mFlxGrid As C1.Win.C1FlexGrid.C1FlexGrid
        Try
            mFlxGrid = flx_Entry
            If FindColumn("QTY") >= 0 Then
                For rowIndx As Integer = 1 To mFlxGrid.Rows.Count - 1
                    'CHECk if item code is filled or not. . .Only then add the item's amount
                    'As user is let to add as no. of rows he was for the transction
                    If Val(mFlxGrid.GetDataDisplay(rowIndx, "itemcode")) > 0 Then
                        mRetVal += Val(mFlxGrid.GetDataDisplay(rowIndx, "QTY"))
                    End If
                Next
            End If
        Catch ex As Exception
            mRetVal = 0
            Exceptions(ex.Message, "GetTotalQTY")
        Finally
            mFlxGrid = Nothing
        End Try
        Return mRetVal
    End Function

End Class
