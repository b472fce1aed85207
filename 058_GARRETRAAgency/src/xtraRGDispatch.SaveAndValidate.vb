' Partial form code for an agency RG dispatch entry that validates the form, saves it through the
' shared data saver, and picks the customer together with its company and next voucher number. A
' save runs in a fixed order. It first blocks the save if a payment voucher already references the
' dispatch, then validates the fields, saves, and stores the returned id in TXT_VOUCHER.Tag. After
' that it offers printing, then either opens the payment form or resets the form. Control Tag
' values carry database ids for the customer, supplier, parcel and voucher, and a Tag of 0 means
' nothing is selected, which both validation and the payment check rely on. Keyboard shortcuts
' only click the form's buttons, so each one follows the same path as a mouse click.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Partial Public Class xtraRGDispatch
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Variables"

#End Region

    ''' <summary>
    ''' Each shortcut test requires Shift and Alt to be up, so for example Ctrl+Shift+S does
    ''' nothing. A form-level KeyDown sees keys typed inside child controls only when the form's
    ''' KeyPreview is on.
    ''' </summary>
    Private Sub xtraRGDispatch_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                BTN_CLOSE.PerformClick()
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.S Then
                BTN_SAVE.PerformClick()
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.P Then
                BTN_PRINT.PerformClick()
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Delete Then
                BTN_DEL.PerformClick()
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            ' The text is selected before focusing so that typing a number replaces the current
            ' voucher number instead of appending to it.
            If e.KeyCode = Keys.E Then
                TXT_VOUCHER.SelectAll()
                TXT_VOUCHER.Focus()
            End If
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Escape Then
                BTN_BACK.PerformClick()
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.W Then
                BTN_PREVIEW.PerformClick()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True when any payment row in recdtrn_ag points at this dispatch id. As a side effect
    ''' it leaves the linked payment voucher number in BTN_DEL.Tag, or 0 when there is none or id is
    ''' 0, and the save warning reads that Tag right after this call. On a query error it shows the
    ''' message and returns False, so the caller treats the entry as not linked.
    ''' </summary>
    Private Function IsAdjustedInPayment(ByVal id As Integer) As Boolean
        Dim retval As Boolean = False
        Dim strSQL As String = ""
        Dim dt As New DataTable
        Try
            ' An id of 0 means no saved dispatch is loaded, so there is nothing to look up.
            If id <> 0 Then
                ' One linked payment is enough to block a change, so a single row is fetched and
                ' only its voucher number is kept.
                strSQL = "select VoucherNo from recdtrn_ag where (RGDISP_ID=" & id & ") limit 1;"
                dt = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)
                If dt.Rows.Count > 0 Then
                    BTN_DEL.Tag = Val(dt.Rows(0)("VoucherNo"))
                    retval = True
                Else
                    BTN_DEL.Tag = 0
                End If
            Else
                BTN_DEL.Tag = 0
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[IsAdjustedInPayment]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Saving is allowed only from the first tab page, and Ctrl+S on any other tab reaches this
    ''' handler and returns at once.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SAVE.Click
        If TABCTRL.SelectedTabPageIndex <> 0 Then Return

        ' A dispatch already used in a payment voucher can't be edited, and the number in the
        ' warning comes from BTN_DEL.Tag as set by IsAdjustedInPayment. For a new entry the Tag is
        ' 0, so this check never blocks it.
        If IsAdjustedInPayment(Val(TXT_VOUCHER.Tag)) = True Then
            XtraMessageBox.Show("This dispatch entry can't be changed." & vbCrLf & "This dispatch connected with Payment Voucher No." & BTN_DEL.Tag.ToString() & vbCrLf & "Delete the payment voucher first.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        ' The button stays disabled while validation and saving run and is re-enabled once they
        ' finish normally. Refresh repaints the form so the disabled state is visible before the
        ' database work starts.
        BTN_SAVE.Enabled = False
        Me.Refresh()
        If ValidateEntries() = True Then
            ' ledgerentry is the string flag "1" when CHK_PAID_RG is ticked and "0" otherwise, and
            ' ref_ID is always passed as 0 from here.
            Dim ledgerentry As String = "0"
            Dim ref_ID As Integer = 0

            Dim vhid As Integer = Val(TXT_VOUCHER.Tag)
            If CHK_PAID_RG.Checked = True Then
                ledgerentry = "1"
            End If
            ' Passes the current dispatch id (0 for a new entry), ids read from the Tags, amounts
            ' as raw text, and check boxes as "1"/"0" strings. The returned value is the dispatch
            ' id, and 0 means nothing was saved.
            vhid = _DATASAVER.SaveRGDispatch(Val(TXT_VOUCHER.Tag), Val(TXT_CUSTOMER.Tag), _
                                  Val(TXT_SUPPLIER.Tag), _
                                  _COMPANY_ID, _
                                 TXT_VOUCHER.Text, DateTime.Parse(TXT_DATE.Text),
                                  ref_ID, Val(TXT_RG_VHER.Tag), TXT_BAL_PCS.Text, TXT_BAL_RGP.Text,
                                  TXT_PCS.Text, TXT_RG_AMT.Text, TXT_EXP_AMT.Text, TXT_EXTA_AMT.Text,
                                  IIf(CHK_RG_RECD_PARTY.Checked = True, "1", "0"),
                                  IIf(CHK_WOFF_EXP.Checked = True, "1", "0"),
                                    TXT_REMARK.Text, _USERID, Val(TXT_PRL_BNO.Tag), Val(TXT_DLR_BNO.Tag), TXT_DLR_LRNO.Text, DateTime.Parse(TXT_DLR_LRDT.Text), CMB_DLR_TRANPORT.Text, TXT_TITLE.Text, ledgerentry, _CONN)
            ' A nonzero id means the save succeeded, and storing it in TXT_VOUCHER.Tag makes the
            ' form refer to the saved record from here on.
            If vhid <> 0 Then
                TXT_VOUCHER.Tag = vhid
                If AdjustRGPaid() = True Then
                    ClearRGVoucher()
                    If XtraMessageBox.Show("Do you want to print the RG Dispatch Voucher?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        Me.PrintVoucher(True)
                    End If
                    ' When RG was received by the party, a payment form is opened and prefilled
                    ' from this dispatch. It reads the customer, supplier, company and delivery
                    ' fields before ClearCtrls resets them, so that order must stay.
                    If CHK_RG_RECD_PARTY.Checked = True Then
                        Dim pymns As New xtraagpay(_Services.GetConnectedDatabaseName)
                        pymns.LoadFromRGDispatch(vhid, Me.MdiParent, _ACYEAR, TXT_CUSTOMER.Text, TXT_SUPPLIER.Text, CMB_COMPANY.Text, TXT_DLR_LRDT.Text, CMB_DLR_TRANPORT.Text, TXT_DLR_BNO.Text)
                        Call ClearCtrls()
                    Else
                        ' Otherwise the user chooses between a blank form for another dispatch and
                        ' closing this one.
                        If XtraMessageBox.Show("RG dispatch has been saved successfully. Do you have more RG dispatch?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            Call ClearCtrls()
                        Else
                            Me.Close()
                        End If
                    End If

                End If
            End If
        End If
        ' This also runs after Me.Close, so the button is restored on a form that may already be
        ' closing.
        BTN_SAVE.Enabled = True
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' BTN_SAVE_Click continues to the print and payment steps only when this returns True. An
    ''' exception shows a message and returns False.
    ''' </summary>
    Private Function AdjustRGPaid() As Boolean
        Dim retval As Boolean = False
        Dim RG_ID As Integer = Val(TXT_PRL_BNO.Tag)
        Try
            If CHK_RG_RECD_PARTY.Checked = True Then
                If RG_ID > 0 Then
                    retval = True
                Else
                    retval = True
                End If
            Else
                retval = True
            End If
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[AdjustRGPaid]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Puts the form back into new-entry state: zeroed amounts, cleared parcel and delivery fields,
    ''' unticked options and a fresh voucher number.
    ''' </summary>
    Private Sub ClearCtrls()
        Try
            Me.Text = "RG Dispatch [Agency]"
            BTN_CLOSE.Text = "Close [F9]"

            TXT_DATE.Value = Now.Date
            TXT_RG_VHER.Text = ""
            TXT_RG_VHER.Tag = 0

            TXT_PRL_BNO.Text = ""
            TXT_DATE.Value = Now.Date
            TXT_PRL_BNO.Tag = 0

            TXT_PRL_LRNO.Text = ""
            TXT_PRL_TRANSPRT.Text = ""
            TXT_PRL_ITEMS.Text = ""
            TXT_PRL_PCS.Text = "0"
            TXT_PRL_LRDT.Text = "" 'DATE
            TXT_PRL_REMARK.Text = ""

            TXT_PRL_AMT.Text = "0.00"
            TXT_BAL_PCS.Text = "0"
            TXT_BAL_RGP.Text = "0.00"
            TXT_PCS.Text = "0"
            TXT_RG_AMT.Text = "0.00"
            TXT_EXP_AMT.Text = "0.00"
            TXT_EXTA_AMT.Text = "0.00"
            CHK_WOFF_EXP.Checked = False
            ' The received-by-party option starts disabled, so it can't be ticked on a blank form.
            CHK_RG_RECD_PARTY.Enabled = False
            CHK_RG_RECD_PARTY.Checked = False
            CHK_PAID_RG.Checked = False
            ' Delete stays off until an existing dispatch is loaded.
            BTN_DEL.Enabled = False
            TXT_REMARK.Text = ""
            TXT_DLR_BNO.Text = ""
            TXT_DLR_BNO.Tag = 0
            TXT_DLR_LRNO.Text = ""
            ' The next voucher number is counted per company through the COID filter, so it
            ' depends on _COMPANY_ID, which customer selection may have changed.
            TXT_VOUCHER.Text = _Services.GetMaxNo("rg_dispatch", "VHNO", "COID=" & "" & _COMPANY_ID & "", Nothing)
            ' A Tag of 0 marks the form as holding no saved dispatch, so IsAdjustedInPayment skips
            ' its query and the next save passes 0 as the id.
            TXT_VOUCHER.Tag = 0
            ' Leaves only the first row of FLX, dropping any rows listed for the previous entry.
            FLX.Rows.Count = 1
            ' Focus goes to the RG parcel voucher, which is the first field ValidateEntries
            ' checks.
            TXT_RG_VHER.Select()
            TXT_RG_VHER.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[ClearCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, where a message is shown, focus
    ''' moves to the offending field and Exit Try leaves retval False. Only reaching the end returns
    ''' True. Val reads leading digits, so empty or non-numeric text counts as 0.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        Dim retval As Boolean = False
        Try
            If Val(TXT_RG_VHER.Tag) = 0 Then
                XtraMessageBox.Show("RG parcel voucher numnber should be specified. ", My.Application.Info.Title + " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_RG_VHER.Focus()
                Exit Try
            End If
            If Val(TXT_CUSTOMER.Tag) = 0 Then
                XtraMessageBox.Show("Customer not valid. ", My.Application.Info.Title + " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_CUSTOMER.Focus()
                Exit Try
            End If
            If Val(TXT_SUPPLIER.Tag) = 0 Then
                XtraMessageBox.Show("Supplier not valid. ", My.Application.Info.Title + " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_SUPPLIER.Focus()
                Exit Try
            End If
            If Val(TXT_VOUCHER.Text) = 0 Then
                XtraMessageBox.Show("Voucher not valid. ", My.Application.Info.Title + " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_VOUCHER.Focus()
                Exit Try
            End If
            ' This method shows no message of its own for a rejected date and only moves focus to
            ' the date field.
            If _VALIDATOR.ValidateTrasactionDate(TXT_DATE.Text, Val(CMB_COMPANY.Tag), _CONN, 0, True, False, True) = False Then
                TXT_DATE.Focus()
                Exit Try
            End If
            ' This fails only when both amounts are zero or less. RG 0 with extra 50 passes, and
            ' RG 120 with extra 0 passes.
            If Val(TXT_RG_AMT.Text) <= 0 And Val(TXT_EXTA_AMT.Text) <= 0 Then
                XtraMessageBox.Show("RG or Extra RG Amount not valid. ", My.Application.Info.Title + " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_RG_AMT.Focus()
                Exit Try
            End If
            If Val(TXT_RG_VHER.Tag) <> 0 Then
                ' The piece count must be nonzero once a parcel voucher is chosen, and Val("0") or
                ' empty text fails here.
                If Val(TXT_PCS.Text) = 0 Then
                    XtraMessageBox.Show("Dispatch Pieces not valid. ", My.Application.Info.Title + " - Validate", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    TXT_PCS.Focus()
                    Exit Try
                End If
            End If

            retval = True
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[ValidateEntries]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' ToUpper makes lowercase letters fall into the 65–90 range, so both cases open the lister.
    ''' </summary>
    Private Sub TXT_CUSTOMER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_CUSTOMER.KeyPress
        Dim keyascii As Integer
        keyascii = Asc(e.KeyChar.ToString.ToUpper)
        ' A period (46) clears the customer and sets the voucher text to "0". ValidateEntries then
        ' rejects that until a customer is picked again, which recomputes the number.
        If keyascii = 46 Then

            TXT_CUSTOMER.Text = ""
            TXT_CUSTOMER.Tag = 0
            TXT_VOUCHER.Text = 0
        ElseIf ((keyascii) >= 65 And (keyascii) <= 90) Then
            e.Handled = True
            Dim xtraLister As New xtraLister(_CONN, False)
            Dim dt = xtraLister.xShow(Me.MdiParent, e.KeyChar, Common.Enumerations.ACCOUNTTYPES.LEDGER, 0, _COMPANY_ID, False, 0)
            ' A Nothing result leaves the customer, company and voucher number as they were.
            If Not IsNothing(dt) Then
                TXT_CUSTOMER.Text = dt.Rows(0)("PARTY")
                TXT_CUSTOMER.Tag = dt.Rows(0)("P_ID")

                ' With this config tag set to 1, the party's own company (P_CO_ID) is used when it
                ' has one, else the current company; otherwise the current company is always used.
                ' For example, P_CO_ID 3 gives company 3, and P_CO_ID 0 gives _CURRENT_COMPANY.
                If Val(_CNFGREADER.GetTagValue(Common.Enumerations.ConfigTags.DIFFERENTIATE_PHARMA_ELECT_BOOK, _CONN, 0)) = 1 Then
                    If Val(dt.Rows(0)("P_CO_ID")) > 0 Then
                        _COMPANY_ID = Val(dt.Rows(0)("P_CO_ID"))
                    Else

                        _COMPANY_ID = _CURRENT_COMPANY

                    End If
                    CMB_COMPANY.Text = _Services.GetCompanyName(_COMPANY_ID, _CONN, "")
                    CMB_COMPANY.Tag = _COMPANY_ID

                Else
                    _COMPANY_ID = _CURRENT_COMPANY
                    CMB_COMPANY.Text = _Services.GetCompanyName(_COMPANY_ID, _CONN, "")
                    CMB_COMPANY.Tag = _COMPANY_ID
                End If
                ' The voucher number is recomputed for whichever company was just chosen.
                TXT_VOUCHER.Text = _Services.GetMaxNo("rg_dispatch", "VHNO", "COID=" & "" & _COMPANY_ID & "", Nothing)
            End If
            xtraLister.Dispose()
            ' TAB moves on only once a customer id is set, so a cancelled lookup keeps focus here.
            If Val(TXT_CUSTOMER.Tag) > 0 Then

                SendKeys.Send("{TAB}")
            End If
        ElseIf keyascii = 32 Then
            e.Handled = True
            Dim xtraLister As New xtraLister(_CONN, False)
            Dim dt = xtraLister.xShow(Me.MdiParent, TXT_CUSTOMER.Text, Common.Enumerations.ACCOUNTTYPES.LEDGER, 0, _COMPANY_ID, False, 0)
            If Not IsNothing(dt) Then
                TXT_CUSTOMER.Text = dt.Rows(0)("PARTY")
                TXT_CUSTOMER.Tag = dt.Rows(0)("P_ID")

                If Val(dt.Rows(0)("P_CO_ID")) > 0 Then
                    _COMPANY_ID = Val(dt.Rows(0)("P_CO_ID"))
                End If

                If Val(_CNFGREADER.GetTagValue(Common.Enumerations.ConfigTags.DIFFERENTIATE_PHARMA_ELECT_BOOK, _CONN, 0)) = 1 Then
                    If Val(dt.Rows(0)("P_CO_ID")) > 0 Then
                        _COMPANY_ID = Val(dt.Rows(0)("P_CO_ID"))
                    Else

                        _COMPANY_ID = _CURRENT_COMPANY

                    End If
                    CMB_COMPANY.Text = _Services.GetCompanyName(_COMPANY_ID, _CONN, "")
                    CMB_COMPANY.Tag = _COMPANY_ID

                Else
                    _COMPANY_ID = _CURRENT_COMPANY
                    CMB_COMPANY.Text = _Services.GetCompanyName(_COMPANY_ID, _CONN, "")
                    CMB_COMPANY.Tag = _COMPANY_ID
                End If
                TXT_VOUCHER.Text = _Services.GetMaxNo("rg_dispatch", "VHNO", "COID=" & "" & _COMPANY_ID & "", Nothing)

            End If
            xtraLister.Dispose()
            If Val(TXT_CUSTOMER.Tag) > 0 Then
                SendKeys.Send("{TAB}")
            End If
        ElseIf keyascii = 13 Then
            If Val(TXT_CUSTOMER.Tag) = 0 Then
                e.Handled = True
                Dim xtraLister As New xtraLister(_CONN, False)
                Dim dt = xtraLister.xShow(Me.MdiParent, TXT_CUSTOMER.Text, Common.Enumerations.ACCOUNTTYPES.LEDGER, 0, _COMPANY_ID, False, 0)
                If Not IsNothing(dt) Then
                    TXT_CUSTOMER.Text = dt.Rows(0)("PARTY")
                    TXT_CUSTOMER.Tag = dt.Rows(0)("P_ID")
                    If Val(dt.Rows(0)("P_CO_ID")) > 0 Then
                        _COMPANY_ID = Val(dt.Rows(0)("P_CO_ID"))
                    End If
                    If Val(_CNFGREADER.GetTagValue(Common.Enumerations.ConfigTags.DIFFERENTIATE_PHARMA_ELECT_BOOK, _CONN, 0)) = 1 Then
                        If Val(dt.Rows(0)("P_CO_ID")) > 0 Then
                            _COMPANY_ID = Val(dt.Rows(0)("P_CO_ID"))
                        Else

                            _COMPANY_ID = _CURRENT_COMPANY

                        End If
                        CMB_COMPANY.Text = _Services.GetCompanyName(_COMPANY_ID, _CONN, "")
                        CMB_COMPANY.Tag = _COMPANY_ID

                    Else
                        _COMPANY_ID = _CURRENT_COMPANY
                        CMB_COMPANY.Text = _Services.GetCompanyName(_COMPANY_ID, _CONN, "")
                        CMB_COMPANY.Tag = _COMPANY_ID
                    End If
                    TXT_VOUCHER.Text = _Services.GetMaxNo("rg_dispatch", "VHNO", "COID=" & "" & _COMPANY_ID & "", Nothing)
                End If
                xtraLister.Dispose()
            End If
            If Val(TXT_CUSTOMER.Tag) > 0 Then
                SendKeys.Send("{TAB}")
            End If
        End If

    End Sub
End Class
