' Loads a bill's figures and its add/less adjustments from MySQL, shows the outstanding balance,
' and checks the form before saving. GetAddLessAdjustments picks its query from the post-JV combo.
' BillDetails returns one summary row per bill. Balance works from the form's text boxes.
' btn_Save_Click checks the book, party and bill references in order before calling ChangeStatus.
' Every query runs on the shared conn, and errors go to Exceptions instead of reaching the caller.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validators
Partial Public Class cbsfrm
    Inherits System.Windows.Forms.Form

    Private Function GetAddLessAdjustments(ByVal billid As Integer) As DataTable
        Dim dt As New DataTable
        Dim str As String = ""
        Try
            ' The combo text is compared in upper case. "YES" reads garretra journal rows
            ' (menutype 501, rectype 1) joined to addless_master. "NO" reads bill_add_less_trans
            ' rows whose recpay_id is the negated bill id; for example, billid 42 matches
            ' recpay_id -42.
            Select Case cmb_postjv.Text.ToUpper
                Case "YES"
                    str = "select addless_master.aldescptn,addless_master.albehavior,addless_master.actrnasid, addless_master.alacposting,addless_master.alcalwithbillamt,addless_master.alformula, addless_master.alsourceval,addless_master.aloutput," &
                        "garretra.alcode,garretra.alrate,garretra.alonamount,garretra.dramount, garretra.cramount," &
                        "garretra.remarks,garretra.totalqty, garretra.eptid as jv_id from garretra" &
                        " inner join addless_master on (garretra.alcode=addless_master.trnasid)" &
                        " where (garretra.billid =" & billid & ") and (garretra.menutype = 501) and (garretra.rectype = 1)" &
                        " order by garretra.trnasid;"
                Case "NO"
                    str = "select * from bill_add_less_trans" &
                          " where (bill_add_less_trans.billtransid =" & billid & ") and (bill_add_less_trans.recpay_id =" & (billid * -1) & ")" &
                          " order by bill_add_less_trans.srno;"
                ' Any other combo text jumps to err, so an empty table is returned without a query
                ' being run.
                Case Else
                    'do nothin
                    GoTo err
            End Select
            Using adp As New MySqlDataAdapter(str, conn)
                adp.Fill(dt)
            End Using
        Catch ex As Exception
            ' After the error is reported, execution falls through to Return, so callers still get
            ' the DataTable rather than an exception.
            Exceptions(ex.Message, "GetAddLessAdjustments")
        End Try
err:    Return dt
    End Function

    Private Function BillDetails(ByVal pbillid As Integer) As DataTable
        Dim dt As New DataTable
        Dim str As String
        ' IFNULL turns missing amounts into 0. The TDS column comes only from the add-less row
        ' whose Behavior is 'TDS'. PCS and QTY are summed per bill in the derived btrans table
        ' before the join, so MAX just picks that sum. GROUP BY TrnasID collapses the extra rows
        ' from the other joins into one row per bill.
        str = "SELECT IFNULL(billmaster.NETAMOUNT, 0) AS BAMT,IFNULL(bill_add_less_trans.Amount, 0) AS TDS" &
            ",billmaster.BillDate, ABS(IFNULL(billmaster.RecPayAmount, 0)) AS T_RECD_AMT" &
            ",billmaster.RECD_DT,IFNULL(billmaster.RG_AMT, 0) AS T_RG_AMT" &
            ", (IFNULL(billmaster.TOT_AL, 0)) AS T_TOT_AL" &
            ",IFNULL(billmaster.RG_PAID, 0) AS T_RG_PAID, IFNULL(MAX(btrans.PCS),0) AS PCS" &
            ",IFNULL(MAX(btrans.QTY),0) AS QTY" &
            ",billmaster.UPD,IFNULL(billmaster.bremark,SPACE(1)) AS bremark, billmaster.woff_jv_entry as JV" &
            ",billmaster.PY_RECD_AMT,billmaster.BillDate,billmaster.takacleared,billmaster.dcnote,billmaster.others as tds_amt, ifnull(brokerage.brok_dt,now()) as brokdate,ifnull(brokerage.brok_amt,0) as brokamt,billmaster.g2b_flg FROM billmaster left JOIN brokerage ON (billmaster.TrnasID = brokerage.BILLID) LEFT JOIN bill_add_less_trans ON (billmaster.TrnasID = bill_add_less_trans.BillTransID And bill_add_less_trans.`Behavior`='TDS') LEFT JOIN bill_add_less_trans bless ON (billmaster.TrnasID = bless.BillTransID AND bless.`Behavior`<>'TDS' and bless.ttype='BILL') LEFT JOIN (SELECT BILLTRANSID, SUM(PCS) AS PCS, SUM(QTY) AS QTY FROM btrans GROUP BY BILLTRANSID) btrans ON (billmaster.TrnasID = btrans.BILLTRANSID) WHERE billmaster.TrnasID = " & pbillid & " GROUP BY billmaster.TrnasID;"
        Try
            Using adp As New MySqlDataAdapter(str, conn)
                adp.Fill(dt)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "BillDetails")
        End Try
        Return dt
    End Function
    Private Sub Balance()
        Try
            ' Val turns blank or non-numeric text into 0. For example, net 1000 + add/less 50 + DC
            ' note 0 - paid 600 - txt_trgp 0 - TDS 20 gives 430, formatted with COMPANY_DECIMAL
            ' places.
            txt_bal.Text = Format((Val(txt_netamt.Text) + Val(txt_tal.Text) + Val(TXT_DCNOTE.Text) - Val(txt_paid.Text)) - Val(txt_trgp.Text) - Val(TxtTDS.Text), COMPANY_DECIMAL)
        Catch ex As Exception
            Exceptions(ex.Message, "Balance")
        End Try
    End Sub

    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Try
            ' Each tag must hold a non-zero id. The first one that fails shows a warning, takes
            ' focus and disables Save, and the later checks are skipped.
            If Val(TXT_BOOK.Tag) = 0 Then
                MessageBox.Show("Invalid book referrence.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_BOOK.Focus()
                btn_Save.Enabled = False
            ElseIf Val(txt_party.Tag) = 0 Then
                MessageBox.Show("Invalid party referrence.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_party.Focus()
                btn_Save.Enabled = False
            ElseIf Val(txt_bill.Tag) = 0 Then
                MessageBox.Show("Invalid bill referrence.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_bill.Focus()
                btn_Save.Enabled = False
            Else
                ' When index 1 is selected, the date must pass transaction-date validation for the
                ' cash/bank statement menu type. If it fails, the sub exits without changing
                ' status.
                If cmb_postjv.SelectedIndex = 1 Then
                    If validator.ValidateTrasactionDate(txtmsk_Date.Text, COMPANYID, conn, ENTRY_MENU_TYPE.CASH_BANK_STATEMENT, True, False, True) = False Then
                        Exit Sub
                    End If
                    ChangeStatus()
                Else
                    ' On the other branch, the date is checked only when chkstst is ticked, and
                    ' then only that it parses as a date.
                    If chkstst.Checked Then
                        If IsDate(txtmsk_Date.Text) = False Then
                            MessageBox.Show("Invalid Received Date.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            ChangeStatus()
                        End If
                    Else : ChangeStatus()
                    End If
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Save")
        End Try
    End Sub
End Class
