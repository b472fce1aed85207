' Posts automatic journal vouchers for a party and keeps the entry form's amount fields and totals
' current. SaveJournalTransaction writes a journaltrn header row, then one linked journaltrn_trans
' line, then hands off to SaveGARRETRATransactions and, when reversing, SaveReceiptPayment. The
' leave and edit handlers keep quantity, rate and amount consistent. imgListMenus.SelectedIndex
' decides which rules apply: indexes 0 and 1 use the quantity and rate path, and the other indexes
' use grid totals. GetPreYrTotal and GetPeriodTotal give the net balances of the selected
' accounts, and they are refreshed whenever the date range or the account selection changes.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports GARRETRA.Common

Partial Public Class xtraAutoEntries
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Holds column indexes for an add/less grid, one Int32 per column.
    ''' </summary>
    Private Structure AddLessCols
        Dim SrNo As Int32
        Dim sel As Int32
        Dim Description As Int32
        Dim PostInAC As Int32
        Dim RateAmount As Int32
        Dim OnAmount As Int32
        Dim ALAmount As Int32
        Dim Remarks As Int32
        Dim OutPut As Int32
        Dim TransID As Int32
        Dim ACTransID As Int32
        Dim Expression As Int32
        Dim Behavior As Int32
        Dim CalWithBill As Int32
        Dim Kind As Integer
        Dim SourceVal As Integer
        Dim recpay_id As Integer
        Dim rndMode As Integer
        Dim rndDeml As Integer
    End Structure

    ''' <summary>
    ''' Builds both INSERT statements by walking the schema tables. Column names become the column
    ''' list, and each value comes from the Select Case or from GetDefaultColumnValue. The header
    ''' insert runs whether or not execute is True. Only the detail insert and the later postings
    ''' depend on execute. When execute is False the result is True once the header has been saved.
    ''' A _CANCEL jump returns FLAG as it stands, which is True if the detail insert already
    ''' succeeded.
    ''' </summary>
    Private Function SaveJournalTransaction(ByVal partyid As Integer, ByVal billdate As String, ByVal amt As Double, ByVal remarks As String, ByVal execute As Boolean) As Boolean
        Dim FLAG As Boolean
        Dim sql_journal, sql_journaltrn, temp2 As String
        Dim masterTransID, SerialNo As Integer
        Dim VoucherNo, menutype, mainacid As Integer

        FLAG = False
        sql_journal = ""
        sql_journaltrn = ""
        temp2 = ""
        masterTransID = 0
        SerialNo = 0
        VoucherNo = 0
        menutype = 0
        mainacid = 0
        Dim slipno As String = ""
        Try
            mainacid = Val(Me.cmbMenuAc.Tag)
            menutype = Val(Me.cmbMenu.Tag)

            sql_journal = "INSERT INTO `journaltrn` ("
            For Each drow As DataRow In DTBLE_JOURNAL_SCHEMA.Rows
                sql_journal += "`" & drow("colname").ToString.ToUpper() & "`,"
            Next
            sql_journal = Mid(sql_journal, 1, sql_journal.Length - 1) & ") VALUES "
            ' SerialNo is the next TRNASID across the whole table. VoucherNo is numbered
            ' separately for each menu type and company.
            SerialNo = Me.Services.GetMaxNo("journaltrn", "TRNASID", "", CONN)
            VoucherNo = Me.Services.GetMaxNo("journaltrn", "VoucherNo", "mnuType=" & menutype & " and CompanyID=" & COMPANY_ID, CONN)
            temp2 = "("
            For Each drow As DataRow In DTBLE_JOURNAL_SCHEMA.Rows
                Select Case drow("colname").ToString.ToUpper()
                    Case "TRNASID" : temp2 += SerialNo & ","
                    Case "VOUCHERNO" : temp2 += VoucherNo & ","
                    ' SLIPNO is written as a quoted string and SLIP as a bare number, but both
                    ' carry VoucherNo.
                    Case "SLIPNO" : temp2 += "'" & VoucherNo & "',"
                    Case "MNUTYPE" : temp2 += menutype & ","
                    Case "COMPANYID" : temp2 += COMPANY_ID & ","
                    ' billdate is read with Date.Parse and written as yyyy/MM/dd. Text that cannot
                    ' be parsed throws, and the Catch below turns that into False and a warning
                    ' box.
                    Case "TRANSDATE" : temp2 += "'" & Date.Parse(billdate).ToString("yyyy/MM/dd") & "',"
                    Case "USERID" : temp2 += USER_ID & ","
                    Case "SLIP" : temp2 += VoucherNo & ","
                    Case "AUTO_POST" : temp2 += "'1',"
                    Case Else
                        temp2 += _comondatasaver.GetDefaultColumnValue(drow("colname").ToString(), DTBLE_JOURNAL_SCHEMA) & ","
                End Select
                If _CANCEL Then GoTo RETURNBACK
            Next
            ' Closes the value tuple. For example, "(5,7," becomes "(5,7", then "(5,7),\r", and
            ' the last two characters are then replaced with ";", leaving "(5,7);".
            temp2 = Mid(temp2, 1, temp2.Length - 1)
            temp2 += ")," & vbCr
            temp2 = Mid(temp2, 1, temp2.Length - 2) & ";"
            sql_journal += vbCr & temp2

            If Services.ExecuteQuery(sql_journal, True, CONN) Then

                sql_journaltrn = "INSERT INTO `journaltrn_trans` ("
                For Each drow As DataRow In DTBLE_JOURNAL_TRANS_SCHEMA.Rows
                    sql_journaltrn += "`" & drow("colname").ToString.ToUpper() & "`,"
                Next
                sql_journaltrn = Mid(sql_journaltrn, 1, sql_journaltrn.Length - 1) & ") VALUES "

                temp2 = "("
                ' The detail line takes its own TrnasID and points back to the header through
                ' MASTERTRANSID = SerialNo. SRNO is fixed at 1 because only one line is written.
                masterTransID = Services.GetMaxNo("journaltrn_trans", "TrnasID", "", CONN)
                For Each drow As DataRow In DTBLE_JOURNAL_TRANS_SCHEMA.Rows
                    Select Case drow("colname").ToString.ToUpper()
                        Case "TRNASID" : temp2 = temp2 & (masterTransID) & ","
                        Case "SRNO" : temp2 = temp2 & (1) & ","
                        Case "MASTERTRANSID" : temp2 = temp2 & (SerialNo) & ","
                        Case "REMARKS" : temp2 = temp2 & ("'" & MySqlHelper.EscapeString(If(remarks, "")) & "'") & ","
                        Case "CRREMARK" : temp2 = temp2 & ("'" & MySqlHelper.EscapeString(If(remarks, "")) & "'") & ","
                        Case "MAINACID" : temp2 = temp2 & (mainacid) & ","
                        Case "PARTYACID" : temp2 = temp2 & (partyid) & ","
                        Case "DEBIT"
                            ' Index 0 of rbDrCr marks the line as a debit. The same test is passed
                            ' on to SaveGARRETRATransactions.
                            If rbDrCr.SelectedIndex = 0 Then
                                temp2 += "'1',"
                            Else
                                temp2 += "'0',"
                            End If

                        Case "AMOUNT" : temp2 = temp2 & (amt) & ","
                        Case "AUTO_POST" : temp2 = temp2 & ("'1'") & ","
                        Case Else
                            temp2 += _comondatasaver.GetDefaultColumnValue(drow("colname").ToString(), DTBLE_JOURNAL_TRANS_SCHEMA) & ","
                    End Select
                    If _CANCEL Then GoTo RETURNBACK
                Next
                temp2 = Mid(temp2, 1, temp2.Length - 1)
                temp2 += ")," & vbCr
                temp2 = Mid(temp2, 1, temp2.Length - 2) & ";"
                sql_journaltrn += vbCr & temp2
                If execute Then
                    FLAG = Services.ExecuteQuery(sql_journaltrn, True, CONN)
                    Application.DoEvents()
                    If _CANCEL = True Then
                        GoTo RETURNBACK
                    End If
                    If FLAG Then
                        ' The posting receives amt twice and the voucher number both as a number
                        ' and as text.
                        FLAG = SaveGARRETRATransactions(menutype, VoucherNo, CStr(VoucherNo), SerialNo, mainacid, partyid, rbDrCr.SelectedIndex = 0, amt, amt, billdate, remarks, 0, 0, 0, execute)
                        If FLAG Then
                            ' A receipt/payment record is added only when rbReverse is past its
                            ' first option.
                            If rbReverse.SelectedIndex > 0 Then
                                FLAG = SaveReceiptPayment(0, CStr(VoucherNo), partyid, billdate, amt, remarks, execute)
                            End If
                        End If
                    End If
                Else
                    FLAG = True
                End If

            End If
            Application.DoEvents()
            If _CANCEL = True Then
                GoTo RETURNBACK
            End If
        Catch ex As Exception
            FLAG = False
            XtraMessageBox.Show("[SaveJournalTransaction]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
RETURNBACK:
        Return FLAG

    End Function
    Private Sub chkAmtAcs_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
    Private Structure acCols
        Dim srno As Int32
        Dim sel As Int32
        Dim accont As Int32
        Dim id As Int32
        Dim city As Int32
        Dim party As Int32
        Dim amt As Int32
        Dim pyamt As Int32 'previous year amount
        Dim pyperc As Int32
        Dim cyamt As Int32
        Dim cyperc As Int32
    End Structure

    ''' <summary>
    ''' Selects the whole value on entry, so typing replaces it.
    ''' </summary>
    Private Sub txtAmount_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtAmount.Enter, txtQty.Enter, txtRate.Enter
        CType(sender, TextEdit).SelectAll()
    End Sub

    ''' <summary>
    ''' Applies only to menu indexes 0 and 1. A zero quantity becomes 1. For example, quantity 0 and
    ''' rate 12.5 give quantity 1 and amount "12.50".
    ''' </summary>
    Private Sub txtQty_Leave(sender As Object, e As EventArgs) Handles txtQty.Leave
        If imgListMenus.SelectedIndex = 0 Or imgListMenus.SelectedIndex = 1 Then
            If Val(txtQty.Text) = 0 Then txtQty.Text = 1
            txtAmount.Text = (Val(txtQty.Text) * Val(txtRate.Text)).ToString("0.00")
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the amount for every menu index, unlike txtQty_Leave.
    ''' </summary>
    Private Sub txtRate_Leave(sender As Object, e As EventArgs) Handles txtRate.Leave

        txtAmount.Text = (Val(txtQty.Text) * Val(txtRate.Text)).ToString("0.00")
    End Sub

    ''' <summary>
    ''' Fills in missing factors so that the typed amount survives. For example, amount 250 with
    ''' blank quantity and rate gives quantity 1.00, rate 250.00 and amount 250.00. If the rate is
    ''' already set, the typed amount is replaced: quantity 2, rate 10 and a typed 50 give 20.00. An
    ''' amount of zero or less sends focus back to the field.
    ''' </summary>
    Private Sub txtAmount_Leave(sender As Object, e As EventArgs) Handles txtAmount.Leave
        If Val(txtQty.Text) <= 0 Then txtQty.Text = "1.00"
        If Val(txtRate.Text) <= 0 Then txtRate.Text = Val(txtAmount.Text).ToString("0.00")
        If Val(txtAmount.Text) <= 0 Then
            txtAmount.Focus()
        Else
            txtAmount.Text = (Val(txtQty.Text) * Val(txtRate.Text)).ToString("0.00")
        End If
    End Sub

    ''' <summary>
    ''' An invalid date in the dat column is reset to today's date, written as dd/MM/yyyy. For menu
    ''' indexes other than 0 and 1, an edit to gamt is copied into amt and the totals are
    ''' recalculated.
    ''' </summary>
    Private Sub flxEntry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxEntry.AfterEdit
        If e.Col = flxEntry.Cols("dat").Index Then

            If Validator.ValidateTrasactionDate(flxEntry.GetDataDisplay(e.Row, e.Col), COMPANY_ID, CONN, 0, False, False, True) = False Then
                flxEntry(e.Row, e.Col) = Now.Date.ToString("dd/MM/yyyy")
            End If
        End If

        If imgListMenus.SelectedIndex = 0 Or imgListMenus.SelectedIndex = 1 Then
        Else
            If e.Col = flxEntry.Cols("gamt").Index Then
                flxEntry(e.Row, "amt") = Val(flxEntry.GetDataDisplay(e.Row, e.Col))
            End If

            CalculateTotal()

        End If


    End Sub

    ''' <summary>
    ''' For menu indexes 0 and 1 the grid is left fully editable. For other indexes the amt column
    ''' is locked, because AfterEdit fills it from gamt.
    ''' </summary>
    Private Sub flxEntry_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxEntry.BeforeEdit
        Select Case imgListMenus.SelectedIndex
            Case 0, 1
                Exit Sub
            Case Else

        End Select


        If e.Col = flxEntry.Cols("dat").Index Then
            e.Cancel = False
        End If
        If e.Col = flxEntry.Cols("amt").Index Then
            e.Cancel = True
        End If
    End Sub


    ''' <summary>
    ''' Returns the absolute net of Dr minus Cr over the same From–To span a year earlier. acid is a
    ''' comma-separated id list placed straight into the IN clause. Rows with MenuType 500 are left
    ''' out. For example, Dr 1000 and Cr 1500 give -500, which is reported as 500. Any exception,
    ''' including a missing Tag, gives 0.
    ''' </summary>
    Private Function GetPreYrTotal(ByVal acid As String) As Double
        Dim AMT As Double = 0
        Dim SQL As String = ""
        Dim dt As New DataTable
        ' These dates are parsed inside the Try, so an unparsable From or To text gives 0.
        ' Both ends are moved back one year.
        Dim pre_year_dt1 As Date
        Dim pre_year_dt2 As Date
        Try
            pre_year_dt1 = DateAdd(DateInterval.Year, -1, Date.Parse(txtFrom.Text))
            pre_year_dt2 = DateAdd(DateInterval.Year, -1, Date.Parse(txtTo.Text))

            ' Tag is used as the schema qualifier for garretra. When it is blank the total stays
            ' 0.
            If Me.TXT_PRE_YEAR.Tag.ToString.Trim.Length > 0 Then

                SQL = "select sum(DrAmount)-sum(CrAmount) as AMT from " & Me.TXT_PRE_YEAR.Tag & ".garretra where (CompanyID=" & Me.COMPANY_ID & ") AND " _
                    & "(AcDate between '" & pre_year_dt1.ToString("yyyy/MM/dd") & "' AND '" & pre_year_dt2.ToString("yyyy/MM/dd") & "')  AND  " _
                    & "(AcTrnasID IN (" & acid & ")) AND (MenuType<>500) group by CompanyID;"

                ' The query groups by CompanyID, so it returns no row when nothing matches and AMT
                ' stays 0.
                dt = Me.Services.ExecuteQuery(SQL, Me.CONN).Tables(0)
                If dt.Rows.Count > 0 Then
                    AMT = Math.Abs(Val(dt.Rows(0)("AMT")))
                End If
            End If

        Catch ex As Exception
            AMT = 0
        Finally
            dt.Dispose()
        End Try

        Return AMT
    End Function
    ''' <summary>
    ''' Works like GetPreYrTotal, but reads garretra in the current schema over the From–To range as
    ''' entered. It does not exclude MenuType 500 and it needs no Tag. The result is also absolute,
    ''' and any failure gives 0.
    ''' </summary>
    Private Function GetPeriodTotal(ByVal acid As String) As Double
        Dim AMT As Double = 0
        Dim SQL As String = ""
        Dim dt As New DataTable
        Dim pre_year_dt1 As Date
        Dim pre_year_dt2 As Date
        Try
            pre_year_dt1 = Date.Parse(txtFrom.Text)
            pre_year_dt2 = Date.Parse(txtTo.Text)

            SQL = "select sum(DrAmount)-sum(CrAmount) as AMT from garretra where (CompanyID=" & Me.COMPANY_ID & ") AND " _
                & "(AcTrnasID IN (" & acid & ")) AND (AcDate between '" & pre_year_dt1.ToString("yyyy/MM/dd") & "' AND '" & pre_year_dt2.ToString("yyyy/MM/dd") & "') group by CompanyID;"

            dt = Me.Services.ExecuteQuery(SQL, Me.CONN).Tables(0)
            If dt.Rows.Count > 0 Then
                AMT = Math.Abs(Val(dt.Rows(0)("AMT")))
            End If
        Catch ex As Exception
            AMT = 0
        Finally
            dt.Dispose()
        End Try

        Return AMT
    End Function

    ''' <summary>
    ''' An invalid date keeps focus in the box with its text selected. A valid date refreshes both
    ''' totals and the balances only for menu indexes 2 to 4, and only when accounts are chosen.
    ''' </summary>
    Private Sub txtFrom_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtTo.Leave, txtFrom.Leave
        If Validator.ValidateTrasactionDate(CType(sender, MaskedTextBox).Text, COMPANY_ID, CONN, 0, True, False, True) = False Then
            CType(sender, MaskedTextBox).Focus()
            CType(sender, MaskedTextBox).SelectAll()
        Else
            If CHK_CMB_COMP_AC.Text.Trim.Length > 0 Then
                Select Case imgListMenus.SelectedIndex
                    Case 2, 3, 4
                        TXT_PREYR_TOTAL.Text = GetPreYrTotal(Me.CHK_CMB_COMP_AC.EditValue).ToString("0.00")
                        TXT_PROD_TOTAL.Text = GetPeriodTotal(Me.CHK_CMB_COMP_AC.EditValue).ToString("0.00")
                        SetAccountBalances()
                End Select
            End If

        End If
    End Sub

    ''' <summary>
    ''' EditValue serves as the acid list for both totals. Clearing the selection resets both totals
    ''' to 0.00. Balances are refreshed in every case, and the menu index is not checked here,
    ''' unlike the date handler.
    ''' </summary>
    Private Sub CHK_CMB_COMP_AC_EditValueChanged(sender As Object, e As EventArgs) Handles CHK_CMB_COMP_AC.EditValueChanged
        If CHK_CMB_COMP_AC.Text.Trim.Length > 0 Then
            TXT_PREYR_TOTAL.Text = GetPreYrTotal(Me.CHK_CMB_COMP_AC.EditValue).ToString("0.00")
            TXT_PROD_TOTAL.Text = GetPeriodTotal(Me.CHK_CMB_COMP_AC.EditValue).ToString("0.00")
        Else
            TXT_PREYR_TOTAL.Text = "0.00"
            TXT_PROD_TOTAL.Text = "0.00"
        End If

        SetAccountBalances()

    End Sub

    ''' <summary>
    ''' Option 0 keeps amount and rate typed by hand and hides the per-account amount column. Option
    ''' 1 shows that column, locks amount and rate, and cuts flxEntry down to its first row. Option
    ''' 2 does the same but keeps the entry rows. Column widths are then recalculated.
    ''' </summary>
    Private Sub rbSetAmount_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rbSetAmount.SelectedIndexChanged
        Select Case Me.rbSetAmount.SelectedIndex
            Case 0
                flxAccount.Cols(acCol.amt).Visible = False
                txtAmount.Enabled = True
                txtRate.Enabled = True
            Case 1
                txtAmount.Enabled = False
                flxEntry.Rows.Count = 1
                txtRate.Enabled = False
                flxAccount.Cols(acCol.amt).Visible = True
            Case 2
                txtAmount.Enabled = False
                txtRate.Enabled = False
                flxAccount.Cols(acCol.amt).Visible = True
        End Select
        SetWidthGrd()
    End Sub

    Private Sub flxAccount_Click(sender As Object, e As EventArgs) Handles flxAccount.Click

    End Sub
End Class
