' Handles deleting payment rows, printing a receipt and several small input handlers on the
' receipt detail form. Shift+Delete in the payment grid finds the matching entries in the hidden
' grid _FLX_HIDDEN by type id and bill id and removes them, then removes the visible row and
' refreshes the cheque balance. Printing opens a print dialog whose model depends on
' CHK_BAL_PAYMT, then passes the voucher id held in TXT_VOUCHER.Tag to a preview form.
' SetRemoveFlg writes billmaster.remv_flg from whether the bill has rows in recdtrn_trans or
' billrg. The structures at the end hold integer column positions used to read grid cells.
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub FLX_PAY_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FLX_PAY.KeyDown
        ' Only Shift+Delete with neither Ctrl nor Alt deletes, so a plain Delete keystroke never
        ' removes a payment row.
        If e.Control = False And e.Shift = True And e.Alt = False And e.KeyCode = Keys.Delete Then
            If FLX_PAY.Row < 0 Then Exit Sub
            Dim typeid, billid As Integer
            ' Val turns blank or non-numeric cell text into 0, so a row with empty id cells
            ' searches the hidden grid for type id 0 and bill id 0.
            typeid = Val(FLX_PAY.GetDataDisplay(FLX_PAY.Row, _fcPay.typeid))
            billid = Val(FLX_PAY.GetDataDisplay(FLX_PAY.Row, _fcPay.billid))

            ' The visible row is removed only after the hidden-grid removal succeeds, which keeps
            ' both grids in step.
            If DeletePaymentEntries(typeid, billid) Then FLX_PAY.Rows.Remove(FLX_PAY.Row)

            ' The balance is refreshed whether or not the deletion succeeded and is shown with two
            ' decimals, for example 1250.5 displays as 1250.50.
            TXT_CHQ_BALANCE.Text = GetChequeBalance(0).ToString("0.00")
        ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            ' A current row with an empty types cell sends focus back through MoveBackToBillGrd;
            ' any other case, including no current row, simply selects and focuses the bills grid.
            If FLX_PAY.Row >= 0 AndAlso FLX_PAY.GetDataDisplay(FLX_PAY.Row, _fcPay.types).Trim.Length = 0 Then
                MoveBackToBillGrd()
            Else
                FLX_BILLS.Select()
                FLX_BILLS.Focus()
            End If
        ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Insert Then
            ' A new row is inserted only when Rows.Count is exactly 1.
            If FLX_PAY.Rows.Count = 1 Then
                InsertNewRow(FLX_PAY, -1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Marks every hidden-grid row whose bill id matches, then removes the marked rows; returns
    ''' True even when nothing matched.
    ''' </summary>
    Private Function DeleteBillData(ByVal billid As Integer) As Boolean
        DeleteBillData = False
        Try
            With _FLX_HIDDEN
                For i As Integer = 0 To .Rows.Count - 1 Step 1
                    If Val(.GetDataDisplay(i, _fcPay.billid)) = billid Then
                        .Rows(i).Selected = True
                    End If
                Next
                ' Removal happens in a second pass after all rows are marked, so the index-based
                ' scan above is not disturbed by rows shifting.
                For Each ROW As Row In .Rows.Selected
                    .Rows.Remove(ROW.Index)
                Next
            End With
            DeleteBillData = True
        Catch ex As Exception
            DeleteBillData = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[DeleteBillData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Saves the choice to user settings at once, so it persists across sessions; PrintCall reads
    ''' the same checkbox to choose the print model.
    ''' </summary>
    Private Sub CHK_BAL_PAYMT_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_BAL_PAYMT.CheckedChanged
        My.Settings.CON_BBAL_PAY = CHK_BAL_PAYMT.Checked
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Removes the hidden-grid rows that match both type id and bill id, using the same
    ''' mark-then-remove approach as DeleteBillData.
    ''' </summary>
    Private Function DeletePaymentEntries(ByVal typeid As Integer, ByVal billid As Integer) As Boolean
        DeletePaymentEntries = False
        Try
            With _FLX_HIDDEN
                For i As Integer = 0 To .Rows.Count - 1 Step 1
                    If Val(.GetDataDisplay(i, _fcPay.typeid)) = typeid And Val(.GetDataDisplay(i, _fcPay.billid)) = billid Then
                        .Rows(i).Selected = True
                    Else
                        ' Non-matching rows are explicitly deselected, so only rows of this type
                        ' and bill reach the removal loop.
                        .Rows(i).Selected = False
                    End If
                Next
                For Each ROW As Row In .Rows.Selected
                    .Rows.Remove(ROW.Index)
                Next
            End With
            DeletePaymentEntries = True
        Catch ex As Exception
            DeletePaymentEntries = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[DeletePaymentEntries]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub TXT_CHQ_AMT_Validating(sender As Object, e As CancelEventArgs) Handles TXT_CHQ_AMT.Validating
        ' Val gives 0 for blank or non-numeric text, so an empty, zero, negative or non-numeric
        ' amount is rejected.
        If Not Val(TXT_CHQ_AMT.Text) > 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Invalid amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Cancelling validation keeps focus in the amount box until a positive value is
            ' entered.
            e.Cancel = True
            TXT_CHQ_AMT.SelectAll()
            TXT_CHQ_AMT.Focus()
        End If
    End Sub

    Private Sub TXT_VOUCHER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_VOUCHER.KeyPress
        ' Enter arrives as character 13, which matches the numeric value of Keys.Enter.
        If Asc(e.KeyChar) = Keys.Enter Then
            ' Without an open connection Enter is ignored and no voucher is loaded.
            If IsNothing(_CONN) Then
                Exit Sub
            End If
            LoadVoucher()
        End If
    End Sub

    Private Sub BTN_PRINT_Click(sender As Object, e As EventArgs) Handles BTN_PRINT.Click
        ' The voucher's transaction id is read from the text box's Tag, and PrintCall prints
        ' nothing unless it is greater than 0.
        PrintCall(Val(TXT_VOUCHER.Tag))
    End Sub

    Private Sub PrintCall(ByVal pbillid As Integer)
        Dim dtTable As New DataTable
        Dim pYesno As Boolean = False
        Dim puiIndex As Integer = 0
        Dim pCaption As String = ""
        Dim vrepValue As Boolean = True
        Dim VrepLayout As String = ""
        Dim _Options As New GARRETRA.Options.GetOption(_COMPANYID, _ACYEAR, _CONN, "defaultsas")
        Dim pGoToOption As Integer = 0
        Try
            Cursor = Cursors.WaitCursor
            ' A zero or negative id skips the dialog entirely, and the Finally block still
            ' restores the cursor.
            If pbillid > 0 Then
                ' The checkbox chooses the print model. Unchecked prints RECEIPTPRNT and
                ' checked prints RECEIPTPRNT_WITHPART. The two branches differ only in that model.
                If CHK_BAL_PAYMT.Checked = False Then
                    Using _New_PrintDilog As New GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.RECEIPTPRNT, "")
                        _New_PrintDilog.ShowMeNow(Me.MdiParent, _MENUTYPE, _COMPANYID, _ACYEAR, Nothing)
                        ' The preview form is built only when the user confirms the print dialog;
                        ' copies, printer, layout and preview mode all come from that dialog.
                        If Not _New_PrintDilog.Cancelled Then
                            Dim _VP As New Printing.frmPreview(_Services.GetDBPrefix)
                            Const gDataBaseName = "btrans"
                            _VP.CompanyID = _COMPANYID
                            _VP.PrintPreview = _New_PrintDilog.PrintPreview
                            _VP.TransactionID = pbillid
                            _VP.ReportLayout = _New_PrintDilog.ReportLayOut
                            _VP.Copies = _New_PrintDilog.Copies
                            _VP.PrinterName = _New_PrintDilog.PrinterName
                            ' NetAmount is taken from the cheque amount box, and blank text gives
                            ' 0.
                            _VP.NetAmount = Val(TXT_CHQ_AMT.Text)
                            If _VP.Print(Me.MdiParent, GARRETRA.Common.Enumerations.PRINTMODEL.RECEIPTPRNT, _New_PrintDilog.PrintOptionIndex, _CONN, Nothing, "", 0, 0, 0, False, gDataBaseName, False) Then

                            End If
                        End If
                    End Using
                Else
                    Using _New_PrintDilog As New GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.RECEIPTPRNT_WITHPART, "")
                        _New_PrintDilog.ShowMeNow(Me.MdiParent, _MENUTYPE, _COMPANYID, _ACYEAR, Nothing)
                        If Not _New_PrintDilog.Cancelled Then
                            Dim _VP As New Printing.frmPreview(_Services.GetDBPrefix)
                            Const gDataBaseName = "btrans"
                            _VP.CompanyID = _COMPANYID
                            _VP.PrintPreview = _New_PrintDilog.PrintPreview
                            _VP.TransactionID = pbillid
                            _VP.ReportLayout = _New_PrintDilog.ReportLayOut
                            _VP.Copies = _New_PrintDilog.Copies
                            _VP.PrinterName = _New_PrintDilog.PrinterName
                            _VP.NetAmount = Val(TXT_CHQ_AMT.Text)
                            If _VP.Print(Me.MdiParent, GARRETRA.Common.Enumerations.PRINTMODEL.RECEIPTPRNT_WITHPART, _New_PrintDilog.PrintOptionIndex, _CONN, Nothing, "", 0, 0, 0, False, gDataBaseName, False) Then

                            End If
                        End If


                    End Using
                End If

            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PrintCall]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _Options = Nothing
            dtTable.Dispose()
            ' Running in Finally guarantees the wait cursor is cleared even if the dialog or print
            ' throws.
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sets remv_flg to 1 when the bill has rows in recdtrn_trans or, failing that, in billrg, and
    ''' to 0 when it has rows in neither.
    ''' </summary>
    Private Sub SetRemoveFlg(billid As Integer, pmysqlconn As MySqlConnection)
        Dim _Querystr As String = "SELECT * FROM recdtrn_trans WHERE BillID=" & billid & ";"
        Dim _DataTableDown As New DataTable
        Try
            Using _MySqlDataAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter(_Querystr, pmysqlconn)
                _MySqlDataAdapter.Fill(_DataTableDown)
            End Using
            ' recdtrn_trans is checked first; billrg is queried only when that lookup returns no
            ' rows.
            If _DataTableDown.Rows.Count > 0 Then
                _Querystr = "UPDATE billmaster SET remv_flg='1' WHERE TrnasID=" & billid & ";commit;"
            Else
                ' Reset clears both rows and schema, so the billrg result does not merge into the
                ' columns of the earlier query.
                _DataTableDown.Reset()
                _Querystr = "SELECT * FROM billrg WHERE BILLID=" & billid & ";"
                Using _MySqlDataAdapter As New MySql.Data.MySqlClient.MySqlDataAdapter(_Querystr, pmysqlconn)
                    _MySqlDataAdapter.Fill(_DataTableDown)
                End Using
                If _DataTableDown.Rows.Count > 0 Then
                    _Querystr = "UPDATE billmaster SET remv_flg='1' WHERE TrnasID=" & billid & ";commit;"
                Else
                    _Querystr = "UPDATE billmaster SET remv_flg='0' WHERE TrnasID=" & billid & ";commit;"
                End If
            End If

            ' Every branch above assigns an UPDATE statement, so the query always runs here.
            If _Querystr.Trim.Length > 0 Then
                Call _Services.ExecuteQuery(_Querystr, True, pmysqlconn)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetRemoveFlg]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _DataTableDown.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Switches the cheque-related inputs on or off together; a blank ChequeNo leaves the current
    ''' cheque number text unchanged.
    ''' </summary>
    Private Sub EnableOptionalCtrls(ByVal Enable As Boolean, Optional ByVal ChequeNo As String = "")
        Try
            TXT_CLG_DATE.Enabled = Enable
            TXT_CHQ_DT.Enabled = Enable
            CMB_BANK.Enabled = Enable

            ' Only a non-blank value overwrites the cheque number, so disabling the controls
            ' without a number keeps what was typed.
            If ChequeNo.Trim.Length > 0 Then
                TXT_CHQNO.Text = ChequeNo
            End If

            TXT_CHQNO.Enabled = Enable
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[EnableOptionalCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' With iRow 0, adjustment alerts are fetched for the party in TXT_PARTY.Tag across all bills;
    ''' with any other row, the lookup is limited to the bill ids that SelectedBillIds returns for
    ''' that row's types cell.
    ''' </summary>
    Private Sub SetAlearts(Optional iRow As Integer = 0)
        Dim dtTable As New DataTable
        Dim _AlertInfo As DevExpress.XtraBars.Alerter.AlertInfo = Nothing
        Dim _message As Integer = 0
        Try


            If iRow = 0 Then
                dtTable = _ComnFnc.GetAdjustmentAlearts(True, Val(TXT_PARTY.Tag), _COMPANYID, _CONN, "")
            Else
                Dim _LstbillID As String = SelectedBillIds(FLX_BILLS.GetDataDisplay(iRow, _fcBills.types), iRow)
                dtTable = _ComnFnc.GetAdjustmentAlearts(True, Val(TXT_PARTY.Tag), _COMPANYID, _CONN, _LstbillID)
            End If

            ' Shows one alert popup for each returned row, which must provide caption and text
            ' columns.
            For Each rowAlert As DataRow In dtTable.Rows
                _AlertInfo = New DevExpress.XtraBars.Alerter.AlertInfo(CStr(rowAlert.Item("caption")), CStr(rowAlert.Item("text")))
                ALRT_CTRL.Show(Me, _AlertInfo)
            Next
        Catch ex As Exception

        Finally
            dtTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Each field holds a column index in the bills grid and is read through _fcBills when cells
    ''' are fetched by position.
    ''' </summary>
    Private Structure fcBills
        Public types As Integer
        Public typeid As Integer
        Public bill As Integer
        Public billid As Integer
        Public days As Integer
        Public Pieces As Integer
        Public qty As Integer
        Public amt As Integer
        Public paidamt As Integer
        Public Tds As Integer
        Public totlal As Integer
        Public Remark As Integer
        Public currentpay As Integer
        Public bilbal As Integer
        Public chqbal As Integer
        Public paid As Integer
        Public billdt As Integer
    End Structure
    ''' <summary>
    ''' Each field holds a column index for a payment listing with date, cheque number, cheque date
    ''' and amount.
    ''' </summary>
    Private Structure fcOPay
        Public pdate As Integer
        Public PaymentChequeNo As Integer
        Public ChequeDate As Integer
        Public Amount As Integer
    End Structure

    ''' <summary>
    ''' Each field holds a column index shared by the payment grid and the hidden grid, used through
    ''' _fcPay in GetDataDisplay calls such as the type id and bill id lookups above.
    ''' </summary>
    Private Structure fcPay
        Public types As Integer
        Public typeid As Integer
        Public JournalVoucher As Integer
        Public Remark As Integer
        Public rate As Integer
        Public onamt As Integer
        Public Amount As Integer
        Public Balance As Integer
        Public billid As Integer
        Public alid As Integer
        Public alacid As Integer
        Public alacpost As Integer
        Public alformula As Integer
        Public alcalwithbill As Integer
        Public albehavior As Integer
        Public alout_kind As Integer
    End Structure

End Class
