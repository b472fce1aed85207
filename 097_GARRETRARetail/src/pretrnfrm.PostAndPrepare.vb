' Posts a purchase-return bill's accounting entries and loads an existing bill into this form for
' editing. SaveGARRETRABillTransactions reads the bill's clearing data, clears its existing
' entries through RemoveFromGARRETRA, then posts one bill entry shaped by AC_POSTING.
' SaveGARRETRAAddLessTransactions posts one entry per qualifying add/less grid row, reusing the
' same clearing data. EditMeNow sets the mode and voucher number, then PrepareToLoadExistedBill
' checks the bill's reservation before PrepareToLoadBill loads the master, item rows and add/less
' rows in that order. BillNoEdit.Tag carries the bill ID between these steps, and NET_AMOUNT and
' ACTUAL_NET_AMOUNT carry the totals.
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid

Partial Public Class pretrnfrm
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' The "@" default for billclear means the caller gave no clearing value, so the third field of
    ''' the clearing data is used instead. Returns True without posting when AC_POSTING is "NO", and
    ''' False with a message on any exception.
    ''' </summary>
    Private Function SaveGARRETRABillTransactions(ByVal mBillMasterID As Integer, Optional ByVal billclear As String = "@") As Boolean
        Dim mRtn As Boolean = False
        Dim mNarration As String = txtRemarks.Text.Trim.ToUpper

        Try
            Me.Cursor = Cursors.WaitCursor

            ' The clearing data is split on ";": field 0 is parsed as a date, field 1 is passed
            ' through as-is, and field 2 is the default clearing value. Fewer than three fields
            ' makes the later indexing throw, which the Catch turns into False. This read happens
            ' before the removal call below.
            Dim mPDCValues() As String = _Services.GetGARRETRAClearingData(mBillMasterID, _COMPANYID, _CONN, _MENU_TYPE).Split(";")
            _Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PurchaseReturnEntry, mBillMasterID, _MENU_TYPE, _COMPANYID, 0, 0, _CONN)

            ' Any value other than "@" from the caller overrides the stored clearing value.
            If billclear = "@" Then
                billclear = mPDCValues(2)
            End If

            ' The removal above has already run, so "NO" leaves the bill with no entries and still
            ' reports success.
            If AC_POSTING = "NO" Then
                mRtn = True
            ElseIf AC_POSTING = "ONLY-ADDLESS" Then
                'update only the add/less amount
                mRtn = _Services.SaveGARRETRATransaction(CInt(VoucherNoEdit.Text), mBillMasterID, BillNoEdit.Text, lueAccount.EditValue, lueParty.EditValue, _COMPANYID, _MENU_TYPE,
                                                Date.Parse(BillDateBox.Text), (NET_AMOUNT - ACTUAL_NET_AMOUNT), 0, "", Date.Parse("26/05/1979"),
                                                GetTotalPcs(), GetTotalQty(), 0, mNarration, billclear, _USERID, mPDCValues(1), Date.Parse(mPDCValues(0)), "0", 0, 0, 0, 0, _EPTID,
                                                _ACYEAR, IIf((NET_AMOUNT - ACTUAL_NET_AMOUNT) > 0, False, True), _CONN, 0, SINGLE_ACCOUNT_POSTING, 0, False, IIf(SINGLE_ACCOUNT_POSTING, NET_AMOUNT - ACTUAL_NET_AMOUNT, 0), "", "BILL",
                                                "", "", "0", Date.MinValue, False, 0)
            Else
                'Update actual bill price
                mRtn = _Services.SaveGARRETRATransaction(CInt(VoucherNoEdit.Text), mBillMasterID, BillNoEdit.Text, lueParty.EditValue, lueAccount.EditValue, _COMPANYID, _MENU_TYPE,
                                                Date.Parse(BillDateBox.Text), ACTUAL_NET_AMOUNT, 0, "", Date.Parse("26/05/1979"),
                                                GetTotalPcs(), GetTotalQty(), 0, mNarration, billclear, _USERID, mPDCValues(1), Date.Parse(mPDCValues(0)), "0", 0, 0, 0, 0, _EPTID,
                                                _ACYEAR, True, _CONN, 0, False, 0, False, IIf(SINGLE_ACCOUNT_POSTING, NET_AMOUNT, 0), "", "BILL",
                                                "", "", "0", Date.MinValue, False, 0)
            End If


        Catch ex As Exception
            ' Parse failures also land here, such as a non-numeric VoucherNoEdit or an unparsable
            ' BillDateBox.
            mRtn = False
            XtraMessageBox.Show("[SaveGARRETRABillTransactions]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return mRtn
    End Function

    ''' <summary>
    ''' mRtn starts True, so a grid with no qualifying rows, or AC_POSTING "NO", returns True.
    ''' </summary>
    Private Function SaveGARRETRAAddLessTransactions(ByVal mBillMasterID As Integer) As Boolean
        Dim mRtn As Boolean = True

        Try
            If AC_POSTING = "NO" Then
                'nothing to do now
                mRtn = True
            Else
                Me.Cursor = Cursors.WaitCursor
                ' Unlike the bill entry, field 2 of the clearing data is always used here; no
                ' caller override exists.
                Dim mPDCValues() As String = _Services.GetGARRETRAClearingData(mBillMasterID, _COMPANYID, _CONN, _MENU_TYPE).Split(";")
                With flx_AddLess
                    ' Starts at 1 to skip the grid's header row.
                    For i As Integer = 1 To .Rows.Count - 1
                        ' Val yields 0 for blank or non-numeric IDs, so those rows are skipped
                        ' along with zero or negative IDs.
                        If Val(.Item(i, flxALCols.TransID)) > 0 Then
                            ' Only rows ticked for posting in accounts are sent; unchecked rows
                            ' are ignored even with a valid TransID.
                            If .GetCellCheck(i, flxALCols.PostInAC) = CheckEnum.Checked Then
                                ' A Nothing Behavior cell would throw on ToString, and the Catch
                                ' then aborts the remaining rows with False.
                                Select Case .Item(i, flxALCols.Behavior).ToString.ToUpper
                                    ' These behaviors post with the boolean flag after _ACYEAR set
                                    ' to True; every other behavior passes False there.
                                    Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                                        ' When CalWithBill displays "0", the single-account
                                        ' arguments are always False and 0. Otherwise they carry
                                        ' SINGLE_ACCOUNT_POSTING and 1 when it is set.
                                        If .GetDataDisplay(i, flxALCols.CalWithBill) = "0" Then
                                            ' mRtn stays False once any posted row fails, so the
                                            ' returned value reflects every row posted.
                                            mRtn = mRtn And _Services.SaveGARRETRATransaction(CInt(VoucherNoEdit.Text), mBillMasterID, BillNoEdit.Text, lueParty.EditValue, .Item(i, flxALCols.ACTransID), _COMPANYID, _MENU_TYPE,
                                                                            Date.Parse(BillDateBox.Text), .Item(i, flxALCols.ALAmount), 0, "", Date.Parse("26/05/1979"),
                                                                            0, 0, 0, "", mPDCValues(2), _USERID, mPDCValues(1), Date.Parse(mPDCValues(0)), "0", .Item(i, flxALCols.TransID),
                                                                            .Item(i, flxALCols.RateAmount), .Item(i, flxALCols.OnAmount), 0, _EPTID, _ACYEAR, True, _CONN, 0, False, 0, False, 0, "", "BILL",
                                                                            "", "", "0", Date.MinValue, False, 0)
                                        Else
                                            ' And, unlike AndAlso, evaluates both sides, so later
                                            ' rows are still posted after an earlier row fails.
                                            mRtn = mRtn And _Services.SaveGARRETRATransaction(CInt(VoucherNoEdit.Text), mBillMasterID, BillNoEdit.Text, lueParty.EditValue, .Item(i, flxALCols.ACTransID), _COMPANYID, _MENU_TYPE,
                                                                            Date.Parse(BillDateBox.Text), .Item(i, flxALCols.ALAmount), 0, "", Date.Parse("26/05/1979"),
                                                                            0, 0, 0, "", mPDCValues(2), _USERID, mPDCValues(1), Date.Parse(mPDCValues(0)), "0", .Item(i, flxALCols.TransID),
                                                                            .Item(i, flxALCols.RateAmount), .Item(i, flxALCols.OnAmount), 0, _EPTID, _ACYEAR, True, _CONN, 0, SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING, 1, 0), False, 0, "", "BILL",
                                                                            "", "", "0", Date.MinValue, False, 0)
                                        End If
                                    ' Same two CalWithBill cases as above, differing only in the
                                    ' False flag after _ACYEAR.
                                    Case Else
                                        If .GetDataDisplay(i, flxALCols.CalWithBill) = "0" Then
                                            mRtn = mRtn And _Services.SaveGARRETRATransaction(CInt(VoucherNoEdit.Text), mBillMasterID, BillNoEdit.Text, lueParty.EditValue, .Item(i, flxALCols.ACTransID), _COMPANYID, _MENU_TYPE,
                                                                            Date.Parse(BillDateBox.Text), .Item(i, flxALCols.ALAmount), 0, "", Date.Parse("26/05/1979"),
                                                                            0, 0, 0, "", mPDCValues(2), _USERID, mPDCValues(1), Date.Parse(mPDCValues(0)), "0", .Item(i, flxALCols.TransID),
                                                                            .Item(i, flxALCols.RateAmount), .Item(i, flxALCols.OnAmount), 0, _EPTID, _ACYEAR, False, _CONN, 0, False, 0, False, 0, "", "BILL",
                                                                            "", "", "0", Date.MinValue, False, 0)
                                        Else
                                            mRtn = mRtn And _Services.SaveGARRETRATransaction(CInt(VoucherNoEdit.Text), mBillMasterID, BillNoEdit.Text, lueParty.EditValue, .Item(i, flxALCols.ACTransID), _COMPANYID, _MENU_TYPE,
                                                                            Date.Parse(BillDateBox.Text), .Item(i, flxALCols.ALAmount), 0, "", Date.Parse("26/05/1979"),
                                                                            0, 0, 0, "", mPDCValues(2), _USERID, mPDCValues(1), Date.Parse(mPDCValues(0)), "0", .Item(i, flxALCols.TransID),
                                                                            .Item(i, flxALCols.RateAmount), .Item(i, flxALCols.OnAmount), 0, _EPTID, _ACYEAR, False, _CONN, 0, SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING, 1, 0), False, 0, "", "BILL",
                                                                            "", "", "0", Date.MinValue, False, 0)
                                        End If
                                End Select
                            End If
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            ' Rows posted before the exception are not undone here; the method only reports False.
            mRtn = False
            XtraMessageBox.Show("[SaveGARRETRAAddLessTransactions]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return mRtn
    End Function

    ''' <summary>
    ''' VoucherNoEdit.Text must be set before PrepareToLoadExistedBill runs, because that lookup
    ''' reads it. AddLessDSet is recreated before InitializeCtrl, so each edit starts with an empty
    ''' add/less dataset. The form is shown only when initialization and loading both succeed;
    ''' otherwise CloseMe is called.
    ''' </summary>
    Public Sub EditMeNow(ByVal MenuType As Integer, ByVal BillVoucherNo As Integer)

        EDIT_MODE = True
        _MENU_TYPE = MenuType
        VoucherNoEdit.Text = BillVoucherNo

        AddLessDSet = New DataSet
        InitializeCtrl()

        If InitializeObj() Then
            RefreshAddLess()
            RefreshItemList()

            If PrepareToLoadExistedBill() Then
                Me.Show()
                ' Columns are resized after Show, once the form is visible.
                ResizeColumns()
                Me.Cursor = Cursors.Default
            Else
                Me.Cursor = Cursors.Default
                CloseMe()
            End If
        Else
            CloseMe()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the voucher maps to an unreserved bill that PrepareToLoadBill then
    ''' loads fully.
    ''' </summary>
    Private Function PrepareToLoadExistedBill() As Boolean
        Dim mRtn As Boolean = False
        Dim dt As New DataTable
        Dim dr As DataRow
        Try
            dt = _Services.GetBillIDWithReservationStatus(CInt(VoucherNoEdit.Text),
                                                          _COMPANYID, _MENU_TYPE, _CONN).Tables(0)
            ' Each returned row overwrites BillNoEdit.Tag, so with several rows the last one
            ' decides. A reserved row sets Tag to 0, and a free row sets it to TrnasID.
            If dt.Rows.Count > 0 Then
                For Each dr In dt.Rows
                    ' A non-null drvSerial marks the bill as held by another workstation. The
                    ' message names that PC and user, or shows "<UNKNOWN>" when they are null.
                    If IsDBNull(dr("drvSerial")) = False Then
                        Dim msg As String = "The referred Bill is under editing on Computer " & IIf(IsDBNull(dr("PCName")) = True, "<UNKNOWN>", dr("PCName")) & vbNewLine &
                        "[Reference ID: " & dr("drvSerial") & "] by " &
                        IIf(IsDBNull(dr("UserName")) = True, "<UNKNOWN>", dr("UserName")) & "." & vbNewLine & vbNewLine & "You can not access this Bill at this time."
                        MessageBox.Show(msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        BillNoEdit.Tag = 0
                    Else
                        BillNoEdit.Tag = dr("TrnasID")
                    End If
                Next
            Else
                ' When no rows come back, BillNoEdit.Tag is left as it was before this call.
                XtraMessageBox.Show("Referred Bill does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Val treats a zero or non-numeric Tag as "do not load", so a reserved bill never
            ' reaches PrepareToLoadBill.
            If Val(BillNoEdit.Tag) > 0 Then
                mRtn = PrepareToLoadBill()

                If mRtn = True Then
                    btnSave.Text = "&Update [Ctrl+S]"
                    btnPrint.Enabled = True
                    EDIT_MODE = True
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[PrepareToLoadExistedBill]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' dt is disposed whether the lookup succeeded or threw.
            dt.Dispose()
            dr = Nothing
        End Try
        Return mRtn
    End Function

    ''' <summary>
    ''' Loading is staged: master, then item rows, then add/less rows, each only if the previous one
    ''' returned True. A failed stage shows a message naming it and skips the later stages, so the
    ''' result stays False.
    ''' </summary>
    Private Function PrepareToLoadBill() As Boolean
        Dim mRtn As Boolean = False

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Both totals are zeroed before loading, so values from a previously shown bill are
            ' not carried into this one.
            NET_AMOUNT = 0
            ACTUAL_NET_AMOUNT = 0
            If LoadBillMaster(BillNoEdit.Tag) = True Then
                If LoadBillTransactions(BillNoEdit.Tag) = True Then
                    If LoadBillAddLessTrasactions(BillNoEdit.Tag) = True Then
                        ' The net amount is recalculated only after all three stages have loaded.
                        CalculateNETAmount(False)
                        mRtn = True
                        EDIT_MODE = True
                        btnPrint.Enabled = True
                        ManagePreNextButns()
                        BillNoEdit.Focus()
                    Else
                        XtraMessageBox.Show("Could not load Add/Less transactions.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    XtraMessageBox.Show("Could not load Bill transactions.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                XtraMessageBox.Show("Could not load Bill Master.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            ' An exception in any stage also leaves the result False, and the Finally resets the
            ' cursor.
            mRtn = False
            XtraMessageBox.Show("[PrepareToLoadBill]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return mRtn
    End Function

End Class
