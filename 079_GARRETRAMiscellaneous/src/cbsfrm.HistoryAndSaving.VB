Imports Infragistics.Win
Imports GARRETRA.Utilities
Imports MySql.Data.MySqlClient
Imports GARRETRA.Accounts.Ledger
Imports GARRETRA.CommonValidator.validator
Imports System.Data.Common
Imports System.ComponentModel
Imports GARRETRA.BaseForm
Imports GARRETRA.Purchases
Imports GARRETRA.Listers.Lister

Imports GARRETRA.Printing.Pendinglist
Imports GARRETRA.Printer
Imports GARRETRA.Common
Imports sysmanage.Utility


Imports C1.Win.C1FlexGrid

Partial Public Class cbsfrm
    Inherits System.Windows.Forms.Form

#Region " Helper Functions "

    Private Sub CalculateALAmount(ByVal mrow As Integer, ByVal mcol As Integer, ByVal mFormula As String)
        With flxal
            .Item(mrow, fcolentry.onamt) = Math.Abs(Val(.Item(mrow, fcolentry.onamt)))
            If Val(.Item(mrow, fcolentry.amt)) = 0 Then
                .Item(mrow, fcolentry.amt) = Math.Round(EvaluatEv.EvaluateExpression(flxal, mrow, mFormula, _
                                                            .GetDataDisplay(mrow, fcolentry.aloutput), _
                                                            Val(.GetDataDisplay(mrow, fcolentry.onamt)), _
                                                            Val(.GetDataDisplay(mrow, fcolentry.rate)), True), 0)

            ElseIf mcol = fcolentry.rate Or mcol = fcolentry.onamt Then
                .Item(mrow, fcolentry.amt) = Math.Round(EvaluatEv.EvaluateExpression(flxal, mrow, mFormula, _
                                                            .GetDataDisplay(mrow, fcolentry.aloutput), _
                                                            Val(.GetDataDisplay(mrow, fcolentry.onamt)), _
                                                            Val(.GetDataDisplay(mrow, fcolentry.rate)), True), 0)
            End If
        End With
    End Sub
    Private Sub flxal_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxal.BeforeEdit
        Select Case e.Col
            Case fcolentry.types
            Case Else
                If Val(flxal.GetDataDisplay(e.Row, fcolentry.alid)) = 0 Then e.Cancel = True
        End Select
    End Sub
    Private Sub flxal_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flxal.KeyDown
        If e.KeyCode = Keys.F5 Then
            Call RefreshAddLess()
            If cmb_postjv.Text.Trim.ToUpper = "YES" Then
                LoadAddLessDesc(True)
            ElseIf Val(txt_bill.Tag) > 0 Then
                LoadAddLessDesc(CInt(txt_bill.Tag))
            Else
                LoadAddLessDesc(False)
            End If
        ElseIf e.KeyCode = Keys.Delete And e.Shift = True Then
            RemoveSelectedRows()
        ElseIf e.KeyCode = Keys.Insert Then
            InsertNewRowAtLast()
        End If
    End Sub
    Private Sub RemoveSelectedRows()
        Try
            If flxal.Rows.Count <= 1 Then Exit Sub
            If MessageBox.Show("Are you sure you want to remove the selected Row(s)?", My.Application.Info.Title & " - Confirm row delete", _
                                 MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                With flxal
                    .Redraw = False
                    For Each r As Row In .Rows.Selected
                        .Rows.Remove(r.Index)
                    Next
                    .Redraw = True
                End With

                For t As Integer = 1 To flxal.Rows.Count - 1
                    If Val(flxal.GetDataDisplay(t, fcolentry.alid)) > 0 Then
                        CalculateALAmount(t, fcolentry.rate, flxal.GetDataDisplay(t, fcolentry.alformula))
                    End If
                Next
                CalulateBal()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveSelectedRows")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

    Private Sub rb_sales_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_sales.CheckedChanged
        If rb_sales.Checked Then
            lbl_payd.Text = "Receipt Adjustment Details"
        Else
            lbl_payd.Text = "Payment Adjustment Details"
        End If

    End Sub

    Private Sub rb_sales_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_netamt.KeyPress, txt_remak.KeyPress, numedtamt.KeyPress, txtmsk_Date.KeyPress, chkstst.KeyPress, txt_bal.KeyPress, txt_trgp.KeyPress, txt_rg.KeyPress, txt_tal.KeyPress, cmb_postjv.KeyPress, txt_paid.KeyPress, TXT_OLD_PART.KeyPress, TXT_DCNOTE.KeyPress, rb_purc.KeyPress, rb_sales.KeyPress, txtBrokDate.KeyPress, txtBrokerage.KeyPress
        If Asc(e.KeyChar) = Keys.Return Then System.Windows.Forms.SendKeys.Send("{TAB}")
    End Sub

    Private Sub lnklbl_hist_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklbl_hist.LinkClicked
        LoadHistory()
    End Sub
    Private Sub LoadHistory()
        If Not lnklbl_hist.Enabled Then Exit Sub
        Dim oHistofrm As New bhistofrm(Services.GetConnectedDatabaseName)
        oHistofrm.SetBillID = Val(txt_bill.Tag)
        oHistofrm.LoadMe(Me.MdiParent, COMPANYID)
    End Sub
    Private Function GetCurrentBillNetAmt(ByVal billid As Integer, _
                ByRef ACTUAL_NET_AMOUNT As Double) As Double
        Dim ActualNetAmount As Double = 0
        Dim dr As MySqlDataReader = Nothing
        Dim cmd As MySqlCommand = conn.CreateCommand
        Dim sqlstr As String = ""
        Dim BILL_AMT As Double = 0
        Dim ROUND As Boolean = True

        Dim CURRENT_BILL_NET_AMT As Double = 0
        Dim ACTUAL_BILL_NET_AMT As Double = 0
        Try
            For Each dr1 As DataRow In Services.GetEPTMasterEntries(CInt(Val(lnklbl_hist.Tag)), conn).Rows
                ROUND = IIf(dr1("rndoff_net") = "1", True, False)
            Next

            sqlstr = "SELECT GAmt FROM billmaster WHERE TrnasID=" & billid & ";"
            cmd.CommandTimeout = conn.ConnectionTimeout
            cmd.CommandText = sqlstr
            dr = cmd.ExecuteReader
            While dr.Read
                BILL_AMT = dr.GetDouble(0)
            End While
            cmd.Dispose()
            If Not IsNothing(dr) Then dr.Close()
            If BILL_AMT > 0 Then
                Dim dt As New DataTable
                dt = Services.ExecuteQuery("SELECT * FROM bill_add_less_trans WHERE BillTransID=" & billid & " ORDER BY SrNo;", conn).Tables(0)
                CURRENT_BILL_NET_AMT = BILL_AMT
                ACTUAL_BILL_NET_AMT = CURRENT_BILL_NET_AMT
                If dt.Rows.Count > 0 Then
                    For Each dr1 As DataRow In dt.Rows
                        Select Case dr1("Behavior").ToString.Trim.ToUpper
                            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                                CURRENT_BILL_NET_AMT = CURRENT_BILL_NET_AMT + Val(dr1("amount"))
                                If (dr1("PostInAccount") = "1" And dr1("CalWithBill") = "1") Then

                                Else
                                    ACTUAL_BILL_NET_AMT = ACTUAL_BILL_NET_AMT + Val(dr1("amount"))
                                End If


                            Case "TDS", "ADVANCE"
                            Case Else
                                CURRENT_BILL_NET_AMT = CURRENT_BILL_NET_AMT - Val(dr1("amount"))
                                If (dr1("PostInAccount") = "1" And dr1("CalWithBill") = "1") Then

                                Else
                                    ACTUAL_BILL_NET_AMT = ACTUAL_BILL_NET_AMT - Val(dr1("amount"))
                                End If

                        End Select
                    Next
                End If
                If ROUND Then
                    Dim DUMMY_CURRENT_BILL_NET_AMT As Double = Val(CURRENT_BILL_NET_AMT.ToString("0"))
                    Dim DIFFERENCE As Double = DUMMY_CURRENT_BILL_NET_AMT - CURRENT_BILL_NET_AMT
                    ACTUAL_BILL_NET_AMT = Val((ACTUAL_BILL_NET_AMT + DIFFERENCE).ToString(COMPANY_DESIMALS_FORMAT))
                    CURRENT_BILL_NET_AMT = DUMMY_CURRENT_BILL_NET_AMT
                    ACTUAL_NET_AMOUNT = ACTUAL_BILL_NET_AMT
                Else
                    ACTUAL_BILL_NET_AMT = Val(ACTUAL_BILL_NET_AMT.ToString(COMPANY_DESIMALS_FORMAT))
                    CURRENT_BILL_NET_AMT = Val(CURRENT_BILL_NET_AMT.ToString(COMPANY_DESIMALS_FORMAT))
                    ACTUAL_NET_AMOUNT = ACTUAL_BILL_NET_AMT
                End If
            End If
            ActualNetAmount = CURRENT_BILL_NET_AMT

        Catch ex As Exception
            ActualNetAmount = 0
            Exceptions(ex.Message, "GetCurrentBillNetAmt")
        Finally
            If Not IsNothing(dr) Then dr.Close()
        End Try
        Return ActualNetAmount
    End Function

    Private Sub txt_paid_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_paid.Validating
        Call Balance()
        numedtamt.Value = txt_paid.Text

        If Val(txt_bal.Text) = 0 Then
            If Me.txtmsk_Date.Text = "00/00/0000" Then Me.txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
            Me.chkstst.Checked = True
        End If

    End Sub
    Private Sub chkstst_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkstst.CheckedChanged
    End Sub
    Private Function SaveMasterData(ByRef VoucherNo As Integer, ByRef slipno As Integer, _
                                            ByVal TransID As Integer) As Integer
        Dim ID As Integer = 0
        Dim cmd As MySqlCommand = Nothing
        Dim mytran As MySqlTransaction = Nothing
        Try
            If TransID = 0 Then
                ID = Services.GetMaxNo("journaltrn", "TrnasID", "", Nothing)
            Else
                ID = TransID
            End If
            AutoGenerations(VoucherNo, slipno)
            cmd = conn.CreateCommand
            mytran = conn.BeginTransaction
            cmd.CommandTimeout = conn.ConnectionTimeout
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "Insert_journaltrn"
            cmd.Transaction = mytran
            cmd.Parameters.AddWithValue("pTrnasID", ID)
            cmd.Parameters.AddWithValue("pVoucherNo", VoucherNo)
            cmd.Parameters.AddWithValue("pSlipNo", slipno)
            cmd.Parameters.AddWithValue("pmnuType", 501)
            cmd.Parameters.AddWithValue("pCompanyID", COMPANYID)
            cmd.Parameters.AddWithValue("pTransDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
            cmd.Parameters.AddWithValue("pUserID", _UserID)

            cmd.Parameters.AddWithValue("pslip", slipno.ToString)
            cmd.Parameters.AddWithValue("pbillcheq", String.Empty)
            cmd.Parameters.AddWithValue("pAUTO_POST", "0")

            cmd.ExecuteNonQuery()

        Catch ex As Exception
            ID = 0
            Exceptions(ex.Message, "SaveMasterData")
        Finally
            mytran.Commit()
            cmd.Dispose()
        End Try
        Return ID
    End Function
    Private Function AutoGenerations(ByRef Voucher As Integer, ByRef pSlip As Integer) As Boolean
        Dim flag As Boolean = False
        Try
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            Dim v() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Journal, _
                                                                _DSerial, 501, COMPANYID, conn, 0).Split(";")

            If v.Length > 0 Then
                Voucher = v(0)
                pSlip = v(0)
                Me.Tag = Integer.Parse(v(2))
                flag = True
            Else
                MessageBox.Show("Could not generate Voucher.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "AutoGenerations")
        End Try
        Return flag
    End Function

    Private Function SaveTransactionData(ByVal MasterTransID As Integer, _
                                                ByVal voucher As Integer, _
                                                ByVal remarks As String, _
                                                ByVal mainacid As Integer, _
                                                ByVal partyacid As Integer, _
                                                ByVal drcr As String, _
                                                ByVal amount As Double, _
                                                ByRef srno As Integer, _
                                                ByVal palid As Integer, _
                                                ByVal palrate As Double, _
                                                ByVal palonamt As Double, _
                                                ByVal pbbal As Double) As Boolean

        Dim flag As Boolean = False

        Try

            Using cmd As New MySqlCommand("Insert_journaltrn_trans", conn)
                cmd.CommandTimeout = conn.ConnectionTimeout
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("journaltrn_trans", "TrnasID", "", conn))
                cmd.Parameters.AddWithValue("pMasterTransID", MasterTransID)
                cmd.Parameters.AddWithValue("pRemarks", Mid(remarks, 1, 60).Trim.ToUpper)

                cmd.Parameters.AddWithValue("pMainAcID", mainacid)
                cmd.Parameters.AddWithValue("pPartyAcID", partyacid)
                cmd.Parameters.AddWithValue("pDebit", IIf(drcr.ToUpper = "Debit".ToUpper, "1", "0"))
                cmd.Parameters.AddWithValue("pAmount", amount)
                cmd.Parameters.AddWithValue("pSrNo", srno)
                cmd.Parameters.AddWithValue("pbillid", Val(txt_bill.Tag))
                cmd.Parameters.AddWithValue("palcode", palid)
                cmd.Parameters.AddWithValue("palrate", palrate)
                cmd.Parameters.AddWithValue("palonamount", palonamt)
                cmd.Parameters.AddWithValue("pbbalance", pbbal)

                cmd.Parameters.AddWithValue("pcrremark", Mid(remarks, 1, 60).Trim.ToUpper)


                cmd.ExecuteNonQuery()
            End Using
            flag = True

        Catch ex As Exception
            flag = False
            Exceptions(ex.Message, "SaveTransactionData")
        End Try
        Return flag
    End Function
#Region " Taking Voucher "

    Private Sub btn_cancel_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        txt_bill.Text = Val(txt_bill.Text) + 1
        Call ClearCtrl()
    End Sub
    Private Function GetLastRecPayDate() As String
        Dim LastRpDate As String = "00/00/0000"
        Dim sqlstr As String = ""
        Dim dt As New DataTable
        Try
            sqlstr = "select `recdtrn`.voucherno as recd_vh,`recdtrn`.chq_no as recd_chq," & _
            "`recdtrn`.transdate as recd_dt, recdtrn_trans.bremark from recdtrn_trans " & _
            "inner join `recdtrn` on (recdtrn_trans.slipid = `recdtrn`.trnasid) " & _
            "where (recdtrn_trans.billid =" & Val(txt_bill.Tag).ToString & ") and " & _
            "(recdtrn_trans.typeid =" & IIf(rb_sales.Checked, -1, -2) & ") " & _
            "order by recdtrn_trans.billorchqdate desc limit 1" & ";"
            Using da As New MySqlDataAdapter(sqlstr, conn)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                For Each dr As DataRow In dt.Rows
                    If IsDate(dr("RECD_DT")) Then LastRpDate = Date.Parse(dr("RECD_DT")).ToString("dd/MM/yyyy")
                Next
            End If

        Catch ex As Exception
            LastRpDate = "00/00/0000"
            Exceptions(ex.Message, "GetLastRecPayDate")
        Finally
            dt.Dispose()
        End Try
        Return LastRpDate
    End Function

#End Region

End Class
