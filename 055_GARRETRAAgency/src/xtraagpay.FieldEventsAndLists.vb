' Event handlers and helpers for a voucher entry form that keeps its voucher rows in the flx_entry
' grid and its vouchers in the recdtrn_ag table. The code handles Enter-key moves between inputs
' and Leave checks that recalculate totals, bill days or brokerage. It looks up vouchers by number
' within the current menu type and company, and it shows or hides fields based on configuration
' tags. It also fills per-row bank or transporter drop-down lists and resolves bank names to ids.
' Configuration tags are read through _CNFGREADER on each call, not cached. Errors appear in a
' message box prefixed with the method name, and the method then falls back to its default result.
Imports GARRETRA.Common.SVConstants
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common.MySQLhelper
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common.Helper
Imports GARRETRA.Common
Imports System.Text
Imports MySql.Data.MySqlClient

Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when the BillAdjustempNov22 tag is 1 and some data row already has a type
    ''' id of 0 with a bill id above 0, and it warns the user in that case. With the tag off, the
    ''' result is always False. Val of a blank cell gives 0, so rows with an empty type id count as
    ''' type 0.
    ''' </summary>
    Private Function IsBillAlreadySelected() As Boolean
        Dim IsvoucherExisted As Boolean = False
        Try
            If Val(_CNFGREADER.GetTagValue(ConfigTags.BillAdjustempNov22, _CONN, 0)) = 1 Then
                With flx_entry
                    ' The loop starts at row 1, so row 0, the header row, is never checked. It
                    ' stops at the first match.
                    For K As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(K, fcolent.typeid)) = 0 Then
                            If Val(.GetDataDisplay(K, fcolent.billid)) > 0 Then
                                IsvoucherExisted = True
                                Exit For
                            End If
                        End If
                    Next
                    If IsvoucherExisted = True Then
                        DevExpress.XtraEditors.XtraMessageBox.Show("Only one bill you can select in a voucher.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End With
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsBillAlreadySelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return IsvoucherExisted
    End Function

    ''' <summary>
    ''' Grid column layout is recomputed on every resize so the columns follow the form width.
    ''' </summary>
    Private Sub xtraagpay_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Call SetGrdCols()
    End Sub

    ''' <summary>
    ''' Picks the bill number that a row belongs under. Row 1 takes its bchq cell. A type-0 row
    ''' takes the previous row's bill number if that row is also type 0, and otherwise its own. Any
    ''' other type takes the previous row's bill number. Example: if row 3 has type id 2, it returns
    ''' row 2's billno. A row index of 0 or out of range raises an error, and the result is then "".
    ''' </summary>
    Private Function GetParantbillno(mRow As Integer) As String
        Dim mbillno As String = ""
        Try
            With flx_entry
                If mRow = 1 Then
                    mbillno = .GetDataDisplay(1, fcolent.bchq)
                Else
                    Dim crow As Double = Val(.GetDataDisplay(mRow, fcolent.typeid))
                    If crow = 0 Then
                        Dim prvVal As Double = Val(.GetDataDisplay((mRow - 1), fcolent.typeid))
                        If prvVal = 0 Then
                            mbillno = .GetDataDisplay((mRow - 1), fcolent.billno)
                        Else
                            mbillno = .GetDataDisplay((mRow), fcolent.billno)
                        End If
                    Else
                        mbillno = .GetDataDisplay((mRow - 1), fcolent.billno)
                    End If
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetParantbillno]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return mbillno
    End Function

    Private Sub TXT_DD_AMT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DD_AMT.KeyPress
        ' Character 13 is Enter, which moves focus to the DD date field.
        If Asc(e.KeyChar) = 13 Then
            TXT_DD_DATE.Focus()
        End If
    End Sub

    Private Sub TXT_DD_AMT_Leave(sender As Object, e As EventArgs) Handles TXT_DD_AMT.Leave
        ' A blank, non-numeric or zero amount only raises a warning, and the totals are left as
        ' they were. Focus is not pulled back to the field.
        If Val(TXT_DD_AMT.Text) = 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show("DD Amount should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Else
            Call SetEntryTotals()
        End If
    End Sub

    Private Sub btn_Close_Click_1(sender As Object, e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies configuration to the form. COMMISSIONPOST enables or disables every brokerage, GST
    ''' and commission input together. VOUCHERENABLE shows the voucher layout item.
    ''' BillAdjustempNov22 switches between the DD fields and the commission group, so exactly one
    ''' of the two is visible.
    ''' </summary>
    Private Sub ReadConfig()
        Try
            _COMMISSIONPOST = Val(_CNFGREADER.GetTagValue(ConfigTags.COMMISSIONPOST, _CONN, 0)) = 1
            TXT_BROK.Enabled = _COMMISSIONPOST
            TXT_BROK_RECD_DT.Enabled = _COMMISSIONPOST
            TXT_BROK_PERC.Enabled = _COMMISSIONPOST
            TXT_BROK_ON_AMT.Enabled = _COMMISSIONPOST
            TXT_BROK_RECD_AMT.Enabled = _COMMISSIONPOST
            TXT_BROK_DEDUCT.Enabled = _COMMISSIONPOST
            TXT_BROK_DISC.Enabled = _COMMISSIONPOST
            TXT_BROK_BAL.Enabled = _COMMISSIONPOST
            CHK_BROK_FULLPAID.Enabled = _COMMISSIONPOST
            CHK_COMM_CUST.Enabled = _COMMISSIONPOST
            CMB_BROK_COMPANY.Enabled = _COMMISSIONPOST
            TXT_PAYMENT.Enabled = _COMMISSIONPOST
            TXT_GST.Enabled = _COMMISSIONPOST
            TXT_GST_PERC.Enabled = _COMMISSIONPOST
            CMB_COM_MODE.Enabled = _COMMISSIONPOST

            If _CNFGREADER.GetTagValue(ConfigTags.VOUCHERENABLE, _CONN, 0) = 1 Then
                LAYOTITM_VOUCHER.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                LAYOTITM_VOUCHER.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If
            If Val(_CNFGREADER.GetTagValue(ConfigTags.BillAdjustempNov22, _CONN, 0)) = 1 Then
                LOUTIEM_DDNO.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LOUTIEM_DDAMT.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LOUTIEM_DDBAL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LOUTIEM_DD_ADJ_AMT.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                LOUTIEM_DDDT.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

                LOUTIEM_COMM.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            Else
                LOUTIEM_DDNO.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LOUTIEM_DDAMT.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LOUTIEM_DDBAL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LOUTIEM_DD_ADJ_AMT.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LOUTIEM_DDDT.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                LOUTIEM_COMM.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ReadConfig]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub TXT_BROK_RECD_DT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_BROK_RECD_DT.KeyPress
        If Asc(e.KeyChar) = 13 Then
            TXT_GST_PERC.Select()
        End If

    End Sub

    Private Sub TXT_BROK_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_BROK.KeyPress
    End Sub

    ''' <summary>
    ''' Each brokerage input runs the same recalculation on Leave. TXT_GST_PERC.Leave is also
    ''' handled by the next handler, so leaving that field runs both handlers.
    ''' </summary>
    Private Sub TXT_BROK_RECD_AMT_Leave(sender As Object, e As EventArgs) Handles TXT_BROK_RECD_AMT.Leave, TXT_BROK_ON_AMT.Leave, TXT_BROK_PERC.Leave, TXT_BROK.Leave, TXT_BROK_DISC.Leave, TXT_BROK_DEDUCT.Leave, TXT_GST_PERC.Leave
        Call CalculateBrokerage()
    End Sub

    Private Sub TXT_GST_PERC_Leave(sender As Object, e As EventArgs) Handles TXT_GST_PERC.Leave
        ' A rate of zero or below is only reported. The calculation still runs with it.
        If Val(TXT_GST_PERC.Text) <= 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show("GST Rate is not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Call CalculateBrokerage()
    End Sub

    ''' <summary>
    ''' On Enter with a non-zero number, it loads that voucher if it exists for this menu type and
    ''' company. Otherwise it moves to the next higher existing voucher. If there is none, the box
    ''' is reset to the next free number from GetMaxNo. A blank or zero entry also resets to that
    ''' number. Example: typing 5 when 5 is missing and 8 exists loads voucher 8.
    ''' </summary>
    Private Sub txtVhNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles VoucherNumberEdit.KeyPress
        Dim myfoundrow As Integer = 0
        If Asc(e.KeyChar) = 13 Then

            If Val(VoucherNumberEdit.Text) <> 0 Then
                myfoundrow = _SERVICES.EntryExist("recdtrn_ag", "(VoucherNo=" & Val(VoucherNumberEdit.Text) & ") and (mnuType=" & MENU_TYPE & ") and (CompanyID=" & COMPANY_ID & ")", _CONN, False)
                ' EntryExist returns a row id, and any non-zero value converts to True here.
                If myfoundrow Then
                    ' The flag is cleared before loading, so LoadVoucher treats the load as coming
                    ' from the number box rather than from the ledger.
                    _LOAD_FRM_LEDGER = False
                    Call LoadVoucher(myfoundrow, True)
                Else
                    myfoundrow = GetNextExistedVoucher(False)
                    If myfoundrow Then
                        _LOAD_FRM_LEDGER = False
                        Call LoadVoucher(myfoundrow, True)
                    Else
                        VoucherNumberEdit.Text = _SERVICES.GetMaxNo("recdtrn_ag", "VoucherNo", "VoucherNo>0 and mnuType=" & MENU_TYPE & " AND CompanyID=" & COMPANY_ID, Nothing)
                    End If
                End If
                Exit Sub
            Else
                VoucherNumberEdit.Text = _SERVICES.GetMaxNo("recdtrn_ag", "VoucherNo", "VoucherNo>0 and mnuType=" & MENU_TYPE & " AND CompanyID=" & COMPANY_ID, Nothing)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Finds the smallest voucher number above the one in the box for this menu type and company,
    ''' writes that number into the box and returns its TrnasID. When there is none, it adds 1 to
    ''' the box and returns 0. After a save, it also calls GenerateSlip. Example: box 5 with no
    ''' higher voucher gives box 6 and a result of 0. Errors also return 0.
    ''' </summary>
    Private Function GetNextExistedVoucher(callaftersave As Boolean) As Integer
        Dim plTrnsID As Integer = 0

        ' The number is passed through Val before it is concatenated, so only a numeric value
        ' reaches the SQL text.
        Dim strQuery As String = "select VoucherNo,TrnasID from recdtrn_ag where (VoucherNo>" & Val(VoucherNumberEdit.Text) & ") and (mnuType=" & MENU_TYPE & ") and (CompanyID=" & COMPANY_ID & ") order by VoucherNo asc limit 1;"

        Dim dt As New DataTable
        Try
            dt = _SERVICES.ExecuteQuery(strQuery, _CONN).Tables(0)
            If dt.Rows.Count > 0 Then
                VoucherNumberEdit.Text = Val(dt.Rows(0)("VoucherNo"))
                plTrnsID = CInt(Val(dt.Rows(0)("TrnasID")))
            Else

                If callaftersave Then
                    VoucherNumberEdit.Text = Val(VoucherNumberEdit.Text) + 1
                    Call GenerateSlip()
                Else
                    VoucherNumberEdit.Text = Val(VoucherNumberEdit.Text) + 1
                End If
            End If
        Catch ex As Exception
            plTrnsID = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetNextExistedVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The table is disposed in Finally, so it is released on both the success path and the
            ' error path.
            dt.Dispose()
        End Try
        Return plTrnsID
    End Function

    Private Sub TXT_BROK_ON_AMT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_BROK_ON_AMT.KeyPress
        If Asc(e.KeyChar) = 13 Then
            ' When DEFAULT_PAY_MODE is 1, Enter jumps straight to Save and skips the percentage
            ' field.
            If _CNFGREADER.GetTagValue(ConfigTags.DEFAULT_PAY_MODE, _CONN, 0) = 1 Then
                btn_save.Focus()
            Else
                TXT_BROK_PERC.Select()
                TXT_BROK_PERC.Focus()
            End If
        End If
    End Sub

    Private Sub TXT_DD_DATE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_DD_DATE.KeyPress
        If Asc(e.KeyChar) = 13 Then
            flx_entry.Focus()

            ' Rows.Count above 1 means at least one row exists beyond the header. The cursor is
            ' placed on the last row's type column.
            If flx_entry.Rows.Count > 1 Then
                flx_entry.Row = flx_entry.Rows.Count - 1
                flx_entry.Col = fcolent.type
            End If
        End If
    End Sub

    Private Sub TXT_DD_DATE_Leave(sender As Object, e As EventArgs) Handles TXT_DD_DATE.Leave
        Try
            ' An invalid DD date is reset to the voucher date and keeps focus, and bill days are
            ' not recalculated. Any exception in this handler is silently ignored.
            If validator.ValidateTrasactionDate(TXT_DD_DATE.Text, COMPANY_ID, _CONN, MENU_TYPE, True, False, True) = False Then
                TXT_DD_DATE.Value = TXT_DATE.Text
                TXT_DD_DATE.Focus()
                Exit Sub
            End If
            Call SetBillDays()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TXT_DATE_Leave(sender As Object, e As EventArgs) Handles TXT_DATE.Leave
        Try
            If validator.ValidateTrasactionDate(TXT_DATE.Text, COMPANY_ID, _CONN, MENU_TYPE, True, False, True) = False Then
                Exit Sub
            End If
            ' The DD date follows the voucher date only when the voucher date is today.
            If CDate(TXT_DATE.Text) = Now.Date Then
                TXT_DD_DATE.Value = TXT_DATE.Text
            End If
            Call SetBillDays()
            ' Only new entries copy the voucher date into the brokerage received date. In edit
            ' mode, the loaded value is kept.
            If _EDITMODE = False Then
                TXT_BROK_RECD_DT.Text = TXT_DATE.Text
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btn_preview_Click(sender As Object, e As EventArgs) Handles btn_preview.Click
        ' A non-blank layout choice is saved as the default print format for this menu type and
        ' company before printing.
        If CMB_LAYOUT.Text.Trim.Length > 0 Then
            _COMNFUNC.SetDefaultPrintFormat(MENU_TYPE, COMPANY_ID, CMB_LAYOUT.Text, _CONN, "WIN", -1)
        End If
        ' Preview runs only under the BillAdjustempNov22 tag. TXT_DATE.Tag holds the voucher's
        ' transaction id, and 0 blocks printing.
        If Val(_CNFGREADER.GetTagValue(ConfigTags.BillAdjustempNov22, _CONN, 0)) = 1 Then
            If Val(TXT_DATE.Tag) <> 0 Then
                Dim Pr As New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.VoucherPrint, CInt(Val(TXT_DATE.Tag)), MENU_TYPE, COMPANY_ID)
                Pr.ReportLayoutRepxFileName = CMB_LAYOUT.Text
                Pr.ReportLayoutComboboxEdit = Me.CMB_LAYOUT
                ' The printer is given two ID lists from GetSlipIDs: all slip transaction ids and
                ' the older ones, both for this transaction.
                Pr.ReportAllTrasactionIDs = GetSlipIDs(True, CInt(Val(TXT_DATE.Tag)))
                Pr.ReportOldTrasactionIDs = GetSlipIDs(False, CInt(Val(TXT_DATE.Tag)))
                Pr.ReportEmailBody = "We are attaching report file to your kind attention."
                Pr.ReportEmailSubject = "My Test Email Subject"
                Dim isshowpreview = Pr.ReportPrint(MdiParent, PrintMethod.PrintPreview, GARRETRA_PREVIEW, True, 1)
                ' After a successful preview, tab page 1 shows the report. BTN_BACK returns to
                ' page 0.
                If isshowpreview = True Then
                    TAB_CTRL.SelectedTabPageIndex = 1
                End If
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Can't start Print dialog - Could not found the Transaction ID", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

        End If

    End Sub

    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        TAB_CTRL.SelectedTabPageIndex = 0
        btn_preview.Focus()
    End Sub

    Private Sub CMB_BROK_COMPANY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_BROK_COMPANY.SelectedIndexChanged
        ' The selected item's ItemDataID is stored in Tag, where other code can read the chosen
        ' company id.
        Dim g As ItemData1 = CType(CMB_BROK_COMPANY.Properties.Items(CMB_BROK_COMPANY.SelectedIndex), ItemData1)
        CMB_BROK_COMPANY.Tag = g.ItemDataID
    End Sub

    Private Sub CMB_CUST_COMPANY_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CMB_CUST_COMPANY.KeyPress
        If Asc(e.KeyChar) = 13 Then
            TXT_SUPPLIER.Select()
            TXT_SUPPLIER.Focus()
        End If
    End Sub

    ''' <summary>
    ''' With COMPANY_WISE_TRANSACTION on, the selected company becomes COMPANY_ID, and the voucher
    ''' number and slip are regenerated for that company. Otherwise the current company is used.
    ''' </summary>
    Private Sub CMB_CUST_COMPANY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_CUST_COMPANY.SelectedIndexChanged
        If Val(_CNFGREADER.GetTagValue(ConfigTags.COMPANY_WISE_TRANSACTION, _CONN, 0)) = 1 Then
            Dim g As ItemData2 = CType(CMB_CUST_COMPANY.Properties.Items(CMB_CUST_COMPANY.SelectedIndex), ItemData2)
            COMPANY_ID = g.b
            VoucherNumberEdit.Text = _SERVICES.GetMaxNo("recdtrn_ag", "VoucherNo", "VoucherNo>0 and mnuType=" & MENU_TYPE & " AND CompanyID=" & COMPANY_ID, Nothing)
            Call GenerateSlip()
        Else
            COMPANY_ID = _CURRENT_COMPANY
        End If
        ' Changing the index raises the brokerage combo's own handler, which sets its Tag. The
        ' next line then overwrites that Tag with COMPANY_ID.
        CMB_BROK_COMPANY.SelectedIndex = CMB_CUST_COMPANY.SelectedIndex
        CMB_BROK_COMPANY.Tag = COMPANY_ID
    End Sub


    ''' <summary>
    ''' Builds a pipe-separated list of all bank names and attaches it to the bank cell of the given
    ''' row only. In C1FlexGrid, a list that starts with a pipe gives an editable combo, so names
    ''' not in the list can be typed and later handled by SelectBank.
    ''' </summary>
    Private Sub PopulateBankList(mrow As Integer)

        Dim strQuery As String = ""

        Dim dt As New DataTable

        Dim comboList As New System.Text.StringBuilder("|")
        Dim cr As CellRange = flx_entry.GetCellRange(mrow, fcolent.bank)

        Try
            strQuery = "select * from bankmst order by bank;"

            cr.StyleNew.ComboList = ""
            ' Redraw is suspended while the list is built and is restored in Finally, even when
            ' the query fails.
            flx_entry.Redraw = False

            dt = _SERVICES.ExecuteQuery(strQuery, _CONN).Tables(0)

            For Each dr As DataRow In dt.Rows
                comboList.Append(dr("bank").ToString & "|")
            Next

            cr.StyleNew.ComboList = comboList.ToString
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadBank]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
            flx_entry.Redraw = True
        End Try
    End Sub
    ''' <summary>
    ''' Works the same way as PopulateBankList, but with transporter names. The list still goes into
    ''' the bank column cell, so that column holds either list depending on the row.
    ''' </summary>
    Private Sub PopulateTransportList(mrow As Integer)

        Dim strQuery As String = ""

        Dim dt As New DataTable

        Dim comboList As New System.Text.StringBuilder("|")
        Dim cr As CellRange = flx_entry.GetCellRange(mrow, fcolent.bank)

        Try
            strQuery = "select TrnsName from transportermaster order by TrnsName;"

            cr.StyleNew.ComboList = ""
            flx_entry.Redraw = False

            dt = _SERVICES.ExecuteQuery(strQuery, _CONN).Tables(0)

            For Each dr As DataRow In dt.Rows
                comboList.Append(dr("TrnsName").ToString & "|")
            Next

            cr.StyleNew.ComboList = comboList.ToString
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PopulateTransportList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
            flx_entry.Redraw = True
        End Try
    End Sub
    ''' <summary>
    ''' Removing the combo list turns the row's bank cell back into a plain text cell.
    ''' </summary>
    Private Sub ClearList(mRow As Integer)

        Dim cr As CellRange = flx_entry.GetCellRange(mRow, fcolent.bank, mRow, fcolent.bank)

        Try
            cr.StyleNew.ComboList = ""
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ClearList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            cr = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the typed bank name to an id in the row's bankid cell and returns True once an id
    ''' is stored. An unknown name prompts the user, with No as the default. Declining returns False
    ''' and leaves bankid unchanged.
    ''' </summary>
    Private Function SelectBank(iRow As Integer) As Boolean
        Dim myReturn As Boolean = False
        Dim mBankName As String = flx_entry.GetDataDisplay(iRow, fcolent.bank).Trim()
        Dim MyBankrow As Long = 0
        Dim strQuery As String = ""
        Try
            ' Backslashes and single quotes are escaped so the name can sit inside a MySQL string
            ' literal.
            MyBankrow = _SERVICES.EntryExist("bankmst", "bank='" & mBankName.Replace("\", "\\").Replace("'", "''") & "'", _CONN, False)
            If MyBankrow = 0 Then
                If DevExpress.XtraEditors.XtraMessageBox.Show("Bank doesn't exist. Do you want to add as new?", My.Application.Info.Title & " - New Bank Master Item", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then
                    Exit Function
                Else
                    ' The new bank's id comes from GetMaxNo on bankmst. The name is stored in
                    ' upper case and committed in the same statement.
                    MyBankrow = _SERVICES.GetMaxNo("bankmst", "TrnasID", "", Nothing)
                    strQuery = "insert into bankmst (TrnasID,bank) values (" & MyBankrow & ",'" & mBankName.Replace("\", "\\").Replace("'", "''").ToUpper & "'); commit;"
                    If _SERVICES.ExecuteQuery(strQuery, True, _CONN) Then
                        myReturn = True
                        flx_entry(iRow, fcolent.bankid) = MyBankrow
                    Else
                        ' A failed insert clears bankid to 0, so the row does not keep an id for a
                        ' bank that was not created.
                        flx_entry(iRow, fcolent.bankid) = 0
                    End If
                End If
            Else
                flx_entry(iRow, fcolent.bankid) = MyBankrow
                myReturn = True
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SelectBank]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return myReturn
    End Function
End Class
