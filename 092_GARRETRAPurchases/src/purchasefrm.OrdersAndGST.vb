' Supports the purchase form's challan loading, tax-rate and reverse-charge handling, and batch
' re-saving of vouchers. LoadPurchaseOrderData fills flx_Entry from an uncleared challan and keeps
' its bill id in txt_Challan.Tag, and OrderClearance later reads that id to mark the challan
' cleared. CalculateNetRate grosses a row rate up by its tax percentages, and RCMGSTAdjusment and
' SaveGSTItemwiseAccounts change how GST lines are totalled and posted when CHK_RCM is ticked.
' AutoUpdateVouchers re-saves a run of vouchers by driving the form's own load, check and save
' steps in order. Errors are passed to Exceptions instead of being raised to the caller.
Imports GARRETRA.Common
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Options

Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form

#Region "   Variable "
#End Region

    ''' <summary>
    ''' Toggles each item row between its saved values (the x-prefixed columns) and a
    ''' halved-quantity, doubled-rate form, so the amount stays about the same. For example, with
    ''' qty 10 and rate 50 matching xqty and xrate, the row becomes qty 5 and rate 100 (still 500).
    ''' A second call sees qty 5, which no longer equals xqty, and restores 10 and 50. Pieces are
    ''' rounded to whole numbers and qty and rate to three decimals. Nothing happens unless the form
    ''' is in edit mode.
    ''' </summary>
    Private Sub DecreaseRateQtyPcs()
        Dim bankpcs As Integer, bankqty As Double
        Dim bankrate As Double
        bankpcs = 0
        bankqty = 0
        bankrate = 0
        Try
            If Me.EditMode = True Then
                With Me.flx_Entry
                    For xRowIndex = 1 To .Rows.Count - 1
                        ' Only rows whose itemcode reads as a number above zero are changed, so
                        ' blank or placeholder rows keep their values.
                        If Val(.GetDataDisplay(xRowIndex, "itemcode")) > 0 Then
                            If Val(.GetDataDisplay(xRowIndex, "pcs")) = Val(.GetDataDisplay(xRowIndex, "xpcs")) Then
                                bankpcs = (Val(.GetDataDisplay(xRowIndex, "pcs")) / 2).ToString("0")
                            Else
                                bankpcs = Val(.GetDataDisplay(xRowIndex, "xpcs"))
                            End If
                            If Val(.GetDataDisplay(xRowIndex, "qty")) = Val(.GetDataDisplay(xRowIndex, "xqty")) Then
                                bankqty = (Val(.GetDataDisplay(xRowIndex, "qty")) / 2).ToString("0.000")
                            Else
                                bankqty = Val(.GetDataDisplay(xRowIndex, "xqty"))
                            End If
                            If Val(.GetDataDisplay(xRowIndex, "rate")) = Val(.GetDataDisplay(xRowIndex, "xrate")) Then
                                bankrate = (Val(.GetDataDisplay(xRowIndex, "rate")) * 2).ToString("0.000")
                            Else
                                bankrate = Val(.GetDataDisplay(xRowIndex, "xrate"))
                            End If
                            .SetData(xRowIndex, "pcs", bankpcs)
                            .SetData(xRowIndex, "qty", bankqty)
                            ' ACITEMRATE is given the same value as rate, so both columns stay in
                            ' step for the formula evaluation that follows.
                            .SetData(xRowIndex, "ACITEMRATE", bankrate)
                            .SetData(xRowIndex, "rate", bankrate)
                            Me.EvaluatateFormulaAndTotals(xRowIndex)
                        End If
                    Next
                    ' Net amount is recalculated once, after every row has been changed, not once
                    ' per row.
                    Call CalculateNETAmount(False)
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "DecreaseRateQtyPcs")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Loads the lines of the challan typed in txt_Challan for the selected party and reference
    ''' account, if it is not yet cleared. Nothing runs when the challan text is blank.
    ''' </summary>
    Private Sub LoadPurchaseOrderData()
        Dim JobNo, sqlstr As String
        Dim dtAvail As DataTable
        JobNo = txt_Challan.Text
        sqlstr = ""
        dtAvail = New DataTable
        Dim xRowIndex As Integer = 0
        Try
            If JobNo.Trim.Length > 0 Then
                ' The left join still returns one row for a matching bill that has no ctrans
                ' lines. Only bills with takacleared '0' match, so a challan that OrderClearance
                ' has handled cannot be loaded again.
                sqlstr = "select billmaster.trnasid as trid, ctrans.rate as acitemrate,ctrans.* from billmaster " & _
                                "left join ctrans on (ctrans.billtransid=billmaster.trnasid) " & _
                                "where (billmaster.mnuactransid=" & REFERENCE_AC_ID & ") and (billmaster.actrnasid=" & Val(Me.txt_Account.Tag) & ") " & _
                                "and (billmaster.challn='" & MySqlHelper.EscapeString(Me.txt_Challan.Text) & "') " & _
                                "and (billmaster.takacleared='0') order by ctrans.srno;"

                dtAvail = Services.ExecuteQuery(sqlstr, conn).Tables(0)
                If dtAvail.Rows.Count > 0 Then
                    With flx_Entry
                        ' Row 0 is the grid header, so the grid is sized to one more row than the
                        ' number of result rows. Any rows already in the grid are replaced.
                        .Rows.Count = dtAvail.Rows.Count + 1
                        .BeginUpdate()
                        For Each xrow As DataRow In dtAvail.Rows
                            xRowIndex += 1
                            For Each xcol As DataColumn In dtAvail.Columns
                                ' Only result columns that SearchColumns accepts are copied,
                                ' because SetData by column name needs the grid to have that
                                ' column.
                                If SearchColumns(xcol.ColumnName) Then
                                    .SetData(xRowIndex, xcol.ColumnName, xrow(xcol.ColumnName))
                                End If
                            Next
                            Me.EvaluatateFormulaAndTotals(xRowIndex)
                        Next
                        .EndUpdate()
                    End With
                    ' The bill id is kept in the Tag so that OrderClearance can later mark this
                    ' exact challan cleared.
                    Me.txt_Challan.Tag = Val(dtAvail.Rows(0)("TRID"))
                Else
                    MessageBox.Show("Challan not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                ' Serial numbers and net amount are recalculated even when the challan is not
                ' found.
                SetGrdSrNos(Me.flx_Entry)
                'calculate netamt
                Me.CalculateNETAmount(True)
                Me.txtmsk_Date.Focus()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadPurchaseOrderData")
        Finally
            dtAvail.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Marks the challan loaded by LoadPurchaseOrderData as cleared, using the bill id kept in
    ''' txt_Challan.Tag (0 when the Tag is empty). The update runs only when the option
    ''' CO_ITMGRP_LISTER is "1".
    ''' </summary>
    Private Sub OrderClearance()
        Dim Ref_trnasid As Integer = Val(Me.txt_Challan.Tag)
        Dim sqlstr As String = ""
        Try
            If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then
                sqlstr = "update billmaster set takacleared='1' where (TrnasID=" & Ref_trnasid & "); commit;"
                Me.Services.ExecuteQuery(sqlstr, True, Me.conn)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "OrderClearance")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the row's rate with its tax added: rate × (percent + 100) / 100. For example, a rate
    ''' of 200 at 18% gives 200 × 118 / 100 = 236. The date in txtmsk_Date decides the rule: before
    ''' a fixed cut-over the VATPERCENTAGE column is used, and from then on the GST rate columns are
    ''' used. The plain rate is returned when the needed column is missing, when the rate or percent
    ''' is zero, or when an error (such as an unparsable date) stops the calculation.
    ''' </summary>
    Private Function CalculateNetRate(ByVal iRow As Integer) As Double
        Dim netrateamt, rate, vatamt, vatrate As Double
        netrateamt = 0
        rate = 0
        vatamt = 0
        vatrate = 0
        Try
            With Me.flx_Entry
                'fetching rate from the grid
                netrateamt = Val(.GetDataDisplay(iRow, "rate")) 'rate
                If Date.Parse(txtmsk_Date.Text) < Date.Parse("01/07/2017") Then
                    If SearchColumns("VATPERCENTAGE") Then
                        'coverting rate to vat inclusive rate
                        vatamt = Val(.GetDataDisplay(iRow, "rate"))
                        vatrate = Val(.GetDataDisplay(iRow, "VATPERCENTAGE"))
                        If vatamt > 0 And vatrate > 0 Then
                            netrateamt = vatamt * (vatrate + 100) / 100
                        End If
                    End If
                Else
                    If SearchColumns("ACC_VALUE") Then
                        'coverting rate to gst inclusive rate
                        vatamt = Val(.GetDataDisplay(iRow, "rate"))
                        ' The KFC_RATE percentage is added only for state_code 32, within a fixed
                        ' date window, and only when the grid has that column. Every other case
                        ' sums just the IGST, CGST, SGST and cess rates.
                        If state_code = 32 Then
                            If Date.Parse(txtmsk_Date.Text) >= Date.Parse("01/08/2019") And Date.Parse(txtmsk_Date.Text) <= Date.Parse("01/08/2021") Then
                                If SearchColumns("KFC_RATE") Then
                                    vatrate = Val(.GetDataDisplay(iRow, "IGST_RATE")) + Val(.GetDataDisplay(iRow, "CGST_RATE")) + Val(.GetDataDisplay(iRow, "SGST_RATE")) + Val(.GetDataDisplay(iRow, "GST_CESS_RATE")) + Val(.GetDataDisplay(iRow, "KFC_RATE"))
                                Else
                                    vatrate = Val(.GetDataDisplay(iRow, "IGST_RATE")) + Val(.GetDataDisplay(iRow, "CGST_RATE")) + Val(.GetDataDisplay(iRow, "SGST_RATE")) + Val(.GetDataDisplay(iRow, "GST_CESS_RATE"))
                                End If
                            Else
                                vatrate = Val(.GetDataDisplay(iRow, "IGST_RATE")) + Val(.GetDataDisplay(iRow, "CGST_RATE")) + Val(.GetDataDisplay(iRow, "SGST_RATE")) + Val(.GetDataDisplay(iRow, "GST_CESS_RATE"))
                            End If
                        Else
                            vatrate = Val(.GetDataDisplay(iRow, "IGST_RATE")) + Val(.GetDataDisplay(iRow, "CGST_RATE")) + Val(.GetDataDisplay(iRow, "SGST_RATE")) + Val(.GetDataDisplay(iRow, "GST_CESS_RATE"))
                        End If
                        If vatamt > 0 And vatrate > 0 Then
                            netrateamt = vatamt * (vatrate + 100) / 100
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateNetRate")
        End Try
        Return netrateamt
    End Function

    ''' <summary>
    ''' Posts each row of d (which needs the columns rateamount, actransid, amount, altransid and
    ''' onamount) as an item transaction against the bill billid.
    ''' </summary>
    Private Function SaveGSTItemwiseAccounts(ByVal d As DataTable, ByVal billid As Integer) As Boolean
        Dim ACTRANSID As Integer
        SaveGSTItemwiseAccounts = True
        Try
            ' Only rows with a positive rateamount are posted. A posting that fails, or an error,
            ' which ends the loop, makes the result False; rows already posted stay posted.
            For Each xrow As DataRow In d.Rows
                If Val(xrow("rateamount")) > 0 Then
                    ' Under reverse charge the posting goes against the reverse-charge account and
                    ' passes True in place of False; otherwise it goes against the party account
                    ' held in txt_Account.Tag. A voucher number that CInt cannot convert throws,
                    ' which ends the loop.
                    If Me.CHK_RCM.Checked Then
                        ACTRANSID = _ComnFunc.GetReverseChargeAccountID(conn)
                        If Not Me.Services.SaveGARRETRATransaction(CInt(Me.txt_VucherNo.Text), billid, Me.txt_Bill.Text, ACTRANSID, xrow("actransid"), _CompanyID, _mnuType, Date.Parse(Me.txtmsk_Date.Text), xrow("amount"), Me.flx_Misc_Defalt.Item(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "", "0", _UserID, "", Date.Parse("26/05/1979"), "0", xrow("altransid"), xrow("rateamount"), xrow("onamount"), _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, Me.SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING, 1, 0), False, 0, "", "ITEM") Then SaveGSTItemwiseAccounts = False
                    Else
                        If Not Me.Services.SaveGARRETRATransaction(CInt(Me.txt_VucherNo.Text), billid, Me.txt_Bill.Text, Me.txt_Account.Tag, xrow("actransid"), _CompanyID, _mnuType, Date.Parse(Me.txtmsk_Date.Text), xrow("amount"), Me.flx_Misc_Defalt.Item(3, 1), "", Date.Parse("26/05/1979"), 0, 0, 0, "", "0", _UserID, "", Date.Parse("26/05/1979"), "0", xrow("altransid"), xrow("rateamount"), xrow("onamount"), _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, Me.SINGLE_ACCOUNT_POSTING, IIf(SINGLE_ACCOUNT_POSTING, 1, 0), False, 0, "", "ITEM") Then SaveGSTItemwiseAccounts = False
                    End If
                End If
            Next
        Catch ex As Exception
            SaveGSTItemwiseAccounts = False
            Exceptions(ex.Message, "SaveGSTItemwiseAccounts")
        End Try
    End Function

    ''' <summary>
    ''' Returns False as soon as it finds a row that has a description but an empty HSN code. It
    ''' returns True when every described row has a code, or when the grid has no HSNCODE column at
    ''' all.
    ''' </summary>
    Private Function CheckHSN() As Boolean
        Dim flag As Boolean
        flag = True
        Try
            If SearchColumns("HSNCODE") Then
                With Me.flx_Entry
                    For xRowIndex = 1 To Me.flx_Entry.Rows.Count - 1
                        If .GetDataDisplay(xRowIndex, "desc1").Trim.Length > 0 Then
                            If .GetDataDisplay(xRowIndex, "HSNCODE").Trim.Length = 0 Then
                                flag = False
                                Exit For
                            End If
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "CheckHSN")
        End Try
        Return flag
    End Function

    Private Sub CHK_RCM_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_RCM.CheckedChanged
        Call RCMGSTAdjusment()
    End Sub

    ''' <summary>
    ''' Applies the reverse-charge setting to the add/less grid and the totals. The print button
    ''' follows the checkbox even when the method exits early because the totals grid has no amount
    ''' yet.
    ''' </summary>
    Private Sub RCMGSTAdjusment()
        Try
            Me.btn_Print.Enabled = Me.CHK_RCM.Checked
            If IsNothing(Me.flx_ETotals.Item(0, "Amount")) Then Exit Sub
            'calculate for total taxes
            With Me.flx_AddLess
                For xIndex = 1 To .Rows.Count - 1
                    ' Only rows whose Behavior contains "GST", in any case, have their CalWithBill
                    ' flag switched: "0" when reverse charge is on and "1" when it is off. Every
                    ' row is still recalculated by CalculateAddLessValue.
                    If .GetDataDisplay(xIndex, "Behavior").ToUpper.Contains("GST") Then
                        If Me.CHK_RCM.Checked Then
                            .SetData(xIndex, flxALCols.CalWithBill, "0")
                        Else
                            .SetData(xIndex, flxALCols.CalWithBill, "1")
                        End If
                    End If
                    Me.CalculateAddLessValue(xIndex)
                Next
            End With
            'calculate net amt
            Me.CalculateNETAmount(True)
        Catch ex As Exception
            Exceptions(ex.Message, "LessGST")
        End Try
    End Sub

    ''' <summary>
    ''' After confirmation (the default answer is No), reloads and re-saves every voucher of this
    ''' menu type and company whose number is at least the current one, in voucher order.
    ''' </summary>
    Private Function AutoUpdateVouchers() As Boolean
        Dim result As Boolean = False
        Dim xSql As String
        Dim ddn As DataTable
        xSql = "" : ddn = New DataTable
        Try
            If MessageBox.Show("Are you sure you want to start auto update?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                xSql = "select trnasid,voucherno from billmaster where (VoucherNo>=" & Val(Me.txt_VucherNo.Text) & ") " & _
                            "and (menutype=" & Me._mnuType & ") and (coid=" & Me._CompanyID & ") order by voucherno;"

                ddn = Me._ComnFunc.GetData(xSql, Me.conn)
                If ddn.Rows.Count > 0 Then
                    _AUTO_UPDATE = True
                    For Each xrow As DataRow In ddn.Rows
                        ' For each voucher the form is put into update mode and loaded through
                        ' txt_Bill.Tag and PrepareToLoadBill. Add/less posting flags are then
                        ' checked and Save is clicked. DoEvents lets pending UI work finish
                        ' between these steps, and the form is reset with PrepareToNewBill before
                        ' the next voucher.
                        EditMode = True
                        btn_Save.Text = "&Update [Ctrl+S]"
                        txt_Bill.Tag = xrow("trnasid")
                        PrepareToLoadBill()
                        Application.DoEvents()

                        CheckAddLessEntry()
                        btn_Save.PerformClick()
                        Application.DoEvents()
                        PrepareToNewBill(REPEAT_PARTY_ACCOUNT, True)
                        ' _AUTO_UPD_BREAK stops the run after the current voucher is saved.
                        If _AUTO_UPD_BREAK Then Exit For
                    Next
                Else
                    MessageBox.Show("There is no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "AutoUpdateVouchers")
        Finally
            If Not IsNothing(ddn) Then ddn.Dispose()
            ' The auto-update flag, button text and edit mode are restored however the loop ends,
            ' including after an error.
            _AUTO_UPDATE = False
            btn_Save.Text = "&Save [Ctrl+S]"
            EditMode = False
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Clears the post-in-account tick on any add/less row that has no account id (0), so only rows
    ''' with an account stay marked for posting.
    ''' </summary>
    Private Sub CheckAddLessEntry()
        Try
            With flx_AddLess
                For xRowIndex = 1 To .Rows.Count - 1
                    If .GetCellCheck(xRowIndex, flxALCols.PostInAC) = CheckEnum.Checked Then
                        If Val(.GetDataDisplay(xRowIndex, flxALCols.ACTransID)) = 0 Then
                            .SetCellCheck(xRowIndex, flxALCols.PostInAC, CheckEnum.Unchecked)
                        End If
                    End If
                Next
            End With
            Application.DoEvents()
        Catch ex As Exception
            Exceptions(ex.Message, "CheckAddLessEntry")
        End Try
    End Sub

    ''' <summary>
    ''' Validates a job challan number and lists other bills that already use it. jobinvdatatable is
    ''' rebuilt with six typed columns each call. A return of True means either that the challan is
    ''' invalid (invalidchallan is set) or that it is already used on other bills, so callers must
    ''' check invalidchallan. False means there are no such bills or that an error occurred.
    ''' </summary>
    Private Function ManageJobChallanForInvoice(ByVal jobchallannumber As String, ByRef invalidchallan As Boolean, ByRef jobinvdatatable As System.Data.DataTable) As Boolean
        Dim result As Boolean = False
        Dim bsumjobdocs As New System.Data.DataTable
        Dim xsql, xsql1 As String
        Dim nrow As System.Data.DataRow
        xsql = "" : xsql1 = ""
        Try
            jobinvdatatable.Reset()
            invalidchallan = False
            jobinvdatatable.Columns.Add("billdate", GetType(Date))
            jobinvdatatable.Columns.Add("voucherno", GetType(Int32)).DefaultValue = 0
            jobinvdatatable.Columns.Add("bill", GetType(String)).DefaultValue = ""
            jobinvdatatable.Columns.Add("pcs", GetType(Int32)).DefaultValue = 0
            jobinvdatatable.Columns.Add("qty", GetType(Double)).DefaultValue = 0.0
            jobinvdatatable.Columns.Add("rate", GetType(Double)).DefaultValue = 0.0
            ' The challan must exist as a bill for this party, the reference account and this
            ' company, with menutype from 5200 to 5299.
            xsql = "select trnasid from billmaster where (bill='" & MySqlHelper.EscapeString(If(jobchallannumber, "")) & "') and (mnuactransid=" & Me.REFERENCE_AC_ID & ") and (actrnasid=" & Me.txt_Account.Tag & ") and " _
                & "(coid=" & Me._CompanyID & ") and (menutype between 5200 and 5299);"
            bsumjobdocs = Me._ComnFunc.GetData(xsql, Me.conn)
            If bsumjobdocs.Rows.Count = 0 Then
                Call DevExpress.XtraEditors.XtraMessageBox.Show("Invalid Challan Number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                invalidchallan = True
                result = True
            Else
                ' Finds bills of this form's menu type for the party whose btrans lines carry the
                ' challan number, leaving out the bill being edited (txt_Bill.Tag). Grouping by
                ' bill gives one row per bill, and pcs and qty are that bill's totals.
                xsql = "select billmaster.voucherno,billmaster.bill,billmaster.billdate,billmaster.tot_pcs as pcs,billmaster.tot_qty as qty,btrans.rate " _
                        & "from billmaster left join btrans on (btrans.billtransid=billmaster.trnasid) " _
                        & "where (billmaster.actrnasid=" & Me.txt_Account.Tag & ") and " _
                        & "(billmaster.menutype=" & Me._mnuType & ") and (billmaster.coid=" & Me._CompanyID & ") and " _
                        & "(btrans.jobchno='" & MySqlHelper.EscapeString(If(jobchallannumber, "")) & "') and (billmaster.trnasid<>" & Me.txt_Bill.Tag & ") " _
                        & "group by billmaster.trnasid order by billmaster.billdate,billmaster.voucherno;"
                bsumjobdocs = Me._ComnFunc.GetData(xsql, Me.conn)
                For Each xrow As System.Data.DataRow In bsumjobdocs.Rows
                    nrow = jobinvdatatable.NewRow
                    nrow("billdate") = xrow("billdate")
                    nrow("voucherno") = xrow("voucherno")
                    nrow("bill") = xrow("bill")
                    nrow("pcs") = xrow("pcs")
                    nrow("qty") = xrow("qty")
                    nrow("rate") = xrow("rate")
                    jobinvdatatable.Rows.Add(nrow)
                Next
                result = jobinvdatatable.Rows.Count > 0
            End If
        Catch ex As Exception
            result = False
            Exceptions(ex.Message, "ManageJobChallanForInvoice")
        Finally
            nrow = Nothing
            If Not IsNothing(bsumjobdocs) Then
                bsumjobdocs.Dispose()
            End If
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Integer fields named after add/less grid columns. Members of the same names on flxALCols
    ''' (PostInAC, ACTransID, CalWithBill) are passed above as column indexes into flx_AddLess.
    ''' </summary>
    Public Structure AddLessCols
        Dim SrNo As Integer
        Dim Description As Integer
        Dim PostInAC As Integer
        Dim RateAmount As Integer
        Dim OnAmount As Integer
        Dim ALAmount As Integer
        Dim Remarks As Integer
        Dim OutPut As Integer
        Dim TransID As Integer
        Dim ACTransID As Integer
        Dim Expression As Integer
        Dim Behavior As Integer
        Dim CalWithBill As Integer
        Dim Kind As Integer
        Dim SourceVal As Integer
        Dim recpay_id As Integer
    End Structure

    ''' <summary>
    ''' Values from 0 to 5, with All as 0, naming which lookup groups to refresh.
    ''' </summary>
    Private Enum EumRefresh As Integer
        All = 0
        EntryType = 1
        ItemList = 2
        Broker = 3
        Transporter = 4
        Haste = 5
    End Enum

    ''' <summary>
    ''' Integer fields named after the columns of a dhara grid.
    ''' </summary>
    Public Structure grddhara
        Dim srno As Integer
        Dim dhara As Integer
        Dim packper As Integer
        Dim packrs As Integer
    End Structure

    ''' <summary>
    ''' Integer fields named after the columns of a bill-list grid, one field for each column.
    ''' </summary>
    Public Structure pbillgrd
        Dim SrNo As Integer
        Dim sel As Integer
        Dim voucher As Integer
        Dim billno As Integer
        Dim billdt As Integer
        Dim party As Integer
        Dim Gross As Integer
        Dim menu As Integer
        Dim billid As Integer
        Dim color As Integer
        Dim accode As Integer
        Dim trsporter As Integer
        Dim desti As Integer
        Dim broker As Integer
        Dim brokerid As Integer
        Dim haste As Integer
        Dim remarks As Integer
        Dim dhara As Integer
        Dim packrate As Integer
        Dim godown As Integer
        Dim caseno As Integer
        Dim noofcases As Integer
        Dim order As Integer
        Dim lrno As Integer
        Dim delvacname As Integer
        Dim delvacid As Integer
        Dim party_ch As Integer
    End Structure
End Class
