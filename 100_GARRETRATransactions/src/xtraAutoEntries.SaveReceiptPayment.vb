' Writes one automatic receipt or payment entry. SaveReceiptPayment builds a header row for
' recdtrn and one or two detail rows for recdtrn_trans as literal INSERT statements, column by
' column from DTBLE_RECTRAN_SCHEMA and DTBLE_RECTRAN_TRANS_SCHEMA. It then posts the ledger side
' through SaveGARRETRATransactions. Menu, account and voucher text come from form state:
' imgListMenus, rbReverse and the Tag values of the menu and account controls. The steps run in
' the order header, details, ledger, and each later step runs only if the earlier one succeeded,
' while the shared _CANCEL flag can stop the chain between columns or steps.
Imports DevExpress.XtraEditors
Imports GARRETRA.Validator
Imports RaldaDor.Services.Validation
Imports MySql.Data.MySqlClient
Imports GARRETRA.Enumeration
Imports GARRETRA.Validator.Interface
Imports RaldaDor.Services
Imports GARRETRA.Common
Imports GARRETRA.Listers
Imports GARRETRA.Parameters
Imports GARRETRA.Constants

Partial Public Class xtraAutoEntries
    Inherits DevExpress.XtraEditors.XtraForm

#Region "VOUCHER ENTRY"
    ''' <summary>
    ''' Returns True when every row it wrote, and the ledger posting where one applies, succeeded.
    ''' billid 0 means a plain voucher entry and a positive billid means settling that bill. With
    ''' execute False the SQL is built but never run, SaveGARRETRATransactions is not reached, and
    ''' the result is False.
    ''' </summary>
    Private Function SaveReceiptPayment(billid As Integer, billno As String, partyid As Integer, billdate As String, amt As Double, remarks As String, execute As Boolean) As Boolean
        Dim strQuery As String = ""
        Dim strTrans As String = ""
        Dim strSql As String = ""
        ' Number of detail rows: 1 when billid is 0, 2 for any other billid. For example, billid
        ' 15 gives a bill row and a settlement row.
        Dim ElseAction_Reset As Integer = IIf(billid = 0, 1, 2)
        Dim maxID As Integer = 0
        Dim maxIDNo As Integer = 0
        Dim maxSlipNo As Integer = 0
        Dim acTransID As Integer = 0
        Dim VoucherNo As String = ""
        Dim Result As Boolean = False
        Try
            ' Tabs 2 and 3 take menu, account and voucher text from the petty cash controls, and
            ' every other tab takes them from the pay/receive controls.
            Select Case imgListMenus.SelectedIndex
                Case 2, 3 'Petty Cash Payment/Receipt
                    maxSlipNo = Val(cmbMenu.Tag)
                    acTransID = Val(cmbMenuAc.Tag)
                    VoucherNo = cmbMenu.Text
                Case Else
                    ' On those other tabs, rbReverse index 0 writes nothing at all and still
                    ' reports success.
                    If rbReverse.SelectedIndex = 0 Then
                        Result = True
                        GoTo Jumploc
                    Else
                        maxSlipNo = Val(cmbPayRecMenu.Tag)
                        acTransID = Val(txtPayRecAc.Tag)
                        VoucherNo = txtPayRecBal.Tag
                    End If
            End Select

            ' The column list and the value list both walk DTBLE_RECTRAN_SCHEMA.Rows in the same
            ' order, so each value lands at its column's position. Any new case below must keep
            ' that one-to-one order.
            strSql = "INSERT INTO `recdtrn` ("
            For Each drow As DataRow In DTBLE_RECTRAN_SCHEMA.Rows
                strSql = strSql & "`" & drow("colname").ToString.ToUpper & "`" & ","
            Next
            ' Mid keeps all but the last character, which drops the trailing comma after the final
            ' column name.
            strSql = Mid(strSql, 1, strSql.Length - 1) & ") VALUES "
            maxID = Services.GetMaxNo("recdtrn", "TRNASID", "", CONN)
            ' maxIDNo is read only from rows of this menu type and company, and the same number
            ' fills VOUCHERNO, SLIPNO and SLIP.
            maxIDNo = Services.GetMaxNo("recdtrn", "VoucherNo", "mnuType=" & maxSlipNo & " and CompanyID=" & COMPANY_ID, CONN)

            Dim strdesc As String = ""
            strTrans = "("

            For Each drow As DataRow In DTBLE_RECTRAN_SCHEMA.Rows
                Select Case drow("colname").ToString.ToUpper
                    Case "TRNASID"
                        strTrans = strTrans & maxID & ","
                    Case "VOUCHERNO"
                        strTrans = strTrans & maxIDNo & ","
                    Case "SLIPNO"
                        strTrans = strTrans & maxIDNo & ","
                    Case "MNUTYPE"
                        strTrans = strTrans & maxSlipNo & ","
                    Case "MNUACTRANSID"
                        strTrans = strTrans & acTransID & ","
                    Case "ACTRANSID"
                        strTrans = strTrans & partyid & ","
                    Case "GCODE"
                        ' The party's group is fetched through Services on CONN while the
                        ' statement is still being built.
                        strTrans = strTrans & Services.GetAccountPartyGroupID(partyid, CONN) & ","
                    Case "COMPANYID"
                        strTrans = strTrans & COMPANY_ID & ","
                    Case "TRANSDATE"
                        ' DateTime.Parse throws on an unreadable billdate, and the Catch then
                        ' returns False before the header insert has run.
                        strTrans = strTrans & "'" & DateTime.Parse(billdate).ToString("yyyy/MM/dd") & "',"
                    Case "USERID"
                        strTrans = strTrans & USER_ID & ","
                    Case "AMOUNT"
                        strTrans = strTrans & amt & ","
                    Case "REMARKS"
                        ' A bill settlement stores the bill number as header remarks, and a
                        ' voucher entry stores the remarks trimmed and cut to the first 100
                        ' characters.
                        If billid > 0 Then
                            strTrans = strTrans & "'" & SqlText(billno) & "',"
                        Else
                            strTrans = strTrans & "'" & SqlText(Mid(remarks.Trim, 1, 100)) & "',"
                        End If
                    Case "SLIP"
                        strTrans = strTrans & maxIDNo & ","
                    Case "CHQ_DT"
                        strTrans = strTrans & "'" & DateTime.Parse(billdate).ToString("yyyy/MM/dd") & "',"
                    Case "ROW_ID"
                        strTrans = strTrans & "1,"
                    Case "BANK"
                        strTrans = strTrans & "'" & SqlText(VoucherNo) & "',"
                    Case "AUTO_POST"
                        strTrans = strTrans & "'1',"
                    Case Else
                        ' Any column not named above takes the value GetDefaultColumnValue gives
                        ' for it from the same schema table.
                        strTrans = strTrans & _comondatasaver.GetDefaultColumnValue(drow("colname").ToString, DTBLE_RECTRAN_SCHEMA) & ","
                End Select

                ' Checked once per column. Leaving here returns False because nothing has been
                ' executed yet.
                If _CANCEL Then
                    GoTo Jumploc
                End If
            Next

            ' Closes the value tuple. With strTrans "(5,'x'," these three steps first give
            ' "(5,'x')," plus vbCr, then drop that comma and vbCr and append ";", ending as
            ' "(5,'x');".
            strTrans = Mid(strTrans, 1, strTrans.Length - 1)
            strTrans = strTrans & ")," & vbCr
            strTrans = Mid(strTrans, 1, strTrans.Length - 2) & ";"
            strQuery = strSql + vbCr + strTrans

            If execute Then

                ' Detail rows are written only after the header insert succeeds, and a failed
                ' header leaves Result False and skips everything below.
                If Services.ExecuteQuery(strQuery, True, CONN) Then
                    For i = 1 To ElseAction_Reset
                        ' The detail key is maxID padded to 12 digits, a dot, then the row number
                        ' padded to 3. For example, maxID 57 and i 2 give 000000000057.002.
                        strdesc = Format(maxID, Replace(Space(12), " ", "0")) + "." + Format(i, Replace(Space(3), " ", "0"))

                        ' The column list is rebuilt for each detail row from
                        ' DTBLE_RECTRAN_TRANS_SCHEMA, in the same order as the values that follow.
                        strSql = "INSERT INTO `recdtrn_trans` ("
                        For Each drow As DataRow In DTBLE_RECTRAN_TRANS_SCHEMA.Rows
                            strSql = strSql & "`" & drow("colname").ToString.ToUpper & "`" & ","
                        Next
                        strSql = Mid(strSql, 1, strSql.Length - 1) & ") VALUES "

                        strTrans = "("
                        For Each drow As DataRow In DTBLE_RECTRAN_TRANS_SCHEMA.Rows
                            Select Case drow("colname").ToString.ToUpper
                                ' The detail TRNASID is that text key in quotes, while SLIPID ties
                                ' the row back to the header through maxID.
                                Case "TRNASID"
                                    strTrans = strTrans & "'" & strdesc & "',"
                                Case "SLIPID"
                                    strTrans = strTrans & maxID & ","
                                Case "SRNO"
                                    strTrans = strTrans & i & ","
                                Case "BILLID"
                                    strTrans = strTrans & billid & ","
                                Case "BILLORCHQDATE"
                                    strTrans = strTrans & "'" & DateTime.Parse(billdate).ToString("yyyy/MM/dd") & "',"
                                Case "BILLORCHEQNO"
                                    strTrans = strTrans & "'" & SqlText(billno) & "',"
                                ' A voucher entry gets DP when the pay/receive menu code is 301 to
                                ' 399, otherwise DR. A bill settlement writes BILL on row 1 and
                                ' PAYMENT or RECEIPT on row 2 by the same range. The range is read
                                ' from cmbPayRecMenu.Tag even on the petty cash tabs.
                                Case "TYPEITEM"
                                    If billid = 0 Then
                                        If Val(cmbPayRecMenu.Tag) >= 301 AndAlso Val(cmbPayRecMenu.Tag) <= 399 Then
                                            strTrans = strTrans & "'" & "DP" & "',"
                                        Else
                                            strTrans = strTrans & "'" & "DR" & "',"
                                        End If
                                    Else
                                        If i = 1 Then
                                            strTrans = strTrans & "'" & "BILL" & "',"
                                        Else
                                            If Val(cmbPayRecMenu.Tag) >= 301 AndAlso Val(cmbPayRecMenu.Tag) <= 399 Then
                                                strTrans = strTrans & "'" & "PAYMENT" & "',"
                                            Else
                                                strTrans = strTrans & "'" & "RECEIPT" & "',"
                                            End If
                                        End If
                                    End If
                                ' TYPEID is 0 for voucher rows and for the bill row. The
                                ' settlement row gets -2 in the 301 to 399 range and -1 otherwise.
                                Case "TYPEID"
                                    If billid = 0 Then
                                        strTrans = strTrans & 0 & ","
                                    Else
                                        If i = 1 Then
                                            strTrans = strTrans & 0 & ","
                                        Else
                                            If Val(cmbPayRecMenu.Tag) >= 301 AndAlso Val(cmbPayRecMenu.Tag) <= 399 Then
                                                strTrans = strTrans & -2 & ","
                                            Else
                                                strTrans = strTrans & -1 & ","
                                            End If
                                        End If
                                    End If
                                Case "REMARKS"
                                    If billid > 0 Then
                                        If i = 1 Then
                                            strTrans = strTrans & "'" & SqlText(billno) & "',"
                                        Else
                                            strTrans = strTrans & "'" & "" & "',"
                                        End If
                                    Else
                                        ' Unlike the header remarks, the detail remarks are
                                        ' neither trimmed nor cut to 100 characters.
                                        strTrans = strTrans & "'" & SqlText(remarks) & "',"
                                    End If
                                ' In the 301 to 399 range a voucher row has debit amt and credit
                                ' 0, and outside it debit 0 and credit amt. The bill row carries
                                ' amt on both sides, and the settlement row follows the voucher
                                ' rule. For example, amt 500, code 305 and billid 15 give row 1 as
                                ' 500/500 and row 2 as 500/0.
                                Case "DRAMOUNT"
                                    If billid = 0 Then
                                        If Val(cmbPayRecMenu.Tag) >= 301 AndAlso Val(cmbPayRecMenu.Tag) <= 399 Then
                                            strTrans = strTrans & amt & ","
                                        Else
                                            strTrans = strTrans & 0 & ","
                                        End If
                                    Else
                                        If i = 1 Then
                                            strTrans = strTrans & amt & ","
                                        Else
                                            If Val(cmbPayRecMenu.Tag) >= 301 AndAlso Val(cmbPayRecMenu.Tag) <= 399 Then
                                                strTrans = strTrans & amt & ","
                                            Else
                                                strTrans = strTrans & 0 & ","
                                            End If
                                        End If
                                    End If
                                Case "CRAMOUNT"
                                    If billid = 0 Then
                                        If Val(cmbPayRecMenu.Tag) >= 301 AndAlso Val(cmbPayRecMenu.Tag) <= 399 Then
                                            strTrans = strTrans & 0 & ","
                                        Else
                                            strTrans = strTrans & amt & ","
                                        End If
                                    Else
                                        If i = 1 Then
                                            strTrans = strTrans & amt & ","
                                        Else
                                            If Val(cmbPayRecMenu.Tag) >= 301 AndAlso Val(cmbPayRecMenu.Tag) <= 399 Then
                                                strTrans = strTrans & 0 & ","
                                            Else
                                                strTrans = strTrans & amt & ","
                                            End If
                                        End If
                                    End If
                                Case "BILLNO"
                                    If billid = 0 Then
                                        strTrans = strTrans & "'" & "" & "',"
                                    Else
                                        strTrans = strTrans & "'" & SqlText(billno) & "',"
                                    End If
                                Case "BANKNAME"
                                    ' BANKNAME reads txtPayRecBal.Tag directly, even on the petty
                                    ' cash tabs where the header BANK value came from
                                    ' cmbMenu.Text.
                                    strTrans = strTrans & "'" & SqlText(txtPayRecBal.Tag) & "',"
                                Case "SLIP"
                                    ' SLIP is quoted here, whereas the header writes the same
                                    ' number unquoted.
                                    strTrans = strTrans & "'" & maxIDNo & "',"
                                Case "AUTO_POST"
                                    strTrans = strTrans & "'" & "1" & "',"
                                Case Else
                                    strTrans = strTrans & _comondatasaver.GetDefaultColumnValue(drow("colname").ToString, DTBLE_RECTRAN_TRANS_SCHEMA) & ","
                            End Select

                            ' Leaving here returns the current Result: False while row 1 is being
                            ' built, True if row 1 was already written.
                            If _CANCEL Then
                                GoTo Jumploc
                            End If
                        Next
                        strTrans = Mid(strTrans, 1, strTrans.Length - 1)
                        strTrans = strTrans & ")," & vbCr
                        strTrans = Mid(strTrans, 1, strTrans.Length - 2) & ";"
                        strQuery = strSql + vbCr + strTrans
                        ' The loop stops at the first failed detail insert, so the ledger step below
                        ' runs only when every detail insert succeeded.
                        Result = Services.ExecuteQuery(strQuery, True, CONN)
                        If Not Result Then Exit For
                    Next

                    ' DoEvents lets pending UI messages run, so a cancel raised meanwhile is seen
                    ' before the ledger posting.
                    Application.DoEvents()
                    If _CANCEL Then
                        GoTo Jumploc
                    End If

                    If Result Then
                        ' A bill settlement posts to the ledger only for tab 0 with a code from
                        ' 301 to 399 (flag False) or tab 1 with a code from 401 to 499 (flag
                        ' True). Any other combination keeps Result True from the detail inserts.
                        ' The IIf always yields the "Bill No." text here.
                        If billid > 0 Then  'when settling a bill
                            Select Case imgListMenus.SelectedIndex
                                Case 0
                                    If Val(cmbPayRecMenu.Tag) >= 301 AndAlso Val(cmbPayRecMenu.Tag) <= 399 Then
                                        Result = SaveGARRETRATransactions(maxSlipNo, maxIDNo, billno, maxID, acTransID, partyid, False, amt, amt,
                                                                 DateTime.Parse(billdate).ToString("yyyy/MM/dd"), IIf(billid = 0, remarks, "Bill No." & billno), 0, 0, 0, execute)
                                    End If
                                Case 1
                                    If Val(cmbPayRecMenu.Tag) >= 401 AndAlso Val(cmbPayRecMenu.Tag) <= 499 Then
                                        Result = SaveGARRETRATransactions(maxSlipNo, maxIDNo, billno, maxID, acTransID, partyid, True, amt, amt,
                                                                 DateTime.Parse(billdate).ToString("yyyy/MM/dd"), IIf(billid = 0, remarks, "Bill No." & billno), 0, 0, 0, execute)
                                    End If
                            End Select
                        Else    'When doing a voucher entry
                            ' Voucher entries post for tabs 2 and 3, and for tab 4 with the flag
                            ' following rbReverse, where 1 gives False and 2 gives True. Tab 4
                            ' with index 0 already returned early. Tabs 0 and 1 post nothing and
                            ' keep Result True.
                            Select Case imgListMenus.SelectedIndex
                                Case 2  'Petty Cash Payment
                                    Result = SaveGARRETRATransactions(maxSlipNo, maxIDNo, billno, maxID, acTransID, partyid, True, amt, amt,
                                                                 DateTime.Parse(billdate).ToString("yyyy/MM/dd"), IIf(billid = 0, remarks, "Bill No." & billno), 0, 0, 0, execute)
                                Case 3  'Petty Cash Receipt
                                    Result = SaveGARRETRATransactions(maxSlipNo, maxIDNo, billno, maxID, acTransID, partyid, False, amt, amt,
                                                                 DateTime.Parse(billdate).ToString("yyyy/MM/dd"), IIf(billid = 0, remarks, "Bill No." & billno), 0, 0, 0, execute)
                                Case 4  'Payrec Transactions
                                    Select Case rbReverse.SelectedIndex
                                        Case 1  'Reversing DEBIT account
                                            Result = SaveGARRETRATransactions(maxSlipNo, maxIDNo, billno, maxID, acTransID, partyid, False, amt, amt,
                                                                 DateTime.Parse(billdate).ToString("yyyy/MM/dd"), IIf(billid = 0, remarks, "Bill No." & billno), 0, 0, 0, execute)
                                        Case 2  'Reversing CREDIT account
                                            Result = SaveGARRETRATransactions(maxSlipNo, maxIDNo, billno, maxID, acTransID, partyid, True, amt, amt,
                                                                 DateTime.Parse(billdate).ToString("yyyy/MM/dd"), IIf(billid = 0, remarks, "Bill No." & billno), 0, 0, 0, execute)
                                    End Select
                            End Select
                        End If
                    End If
                    Application.DoEvents()
                    If _CANCEL Then
                        GoTo Jumploc
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception thrown in the steps above ends here with False and a warning that
            ' names this method.
            Result = False
            XtraMessageBox.Show("[SaveReceiptPayment]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
' Every early exit lands here and returns Result as it stood at that moment.
Jumploc:
        Return Result
    End Function

    ''' <summary>
    ''' Prepares a value for a single-quoted MySQL literal. Nothing and DBNull become an empty
    ''' string, and anything else goes through ToString and MySqlHelper.EscapeString.
    ''' </summary>
    Private Shared Function SqlText(value As Object) As String
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
        Return MySqlHelper.EscapeString(value.ToString)
    End Function
#End Region

End Class
