' Builds the rows of a ledger grid by copying fetched account data into the form-level table
' DTBLE_LEDGER and keeping a running balance in the form-level BALANCE. Callers run it in one of
' two modes: opening-balance rows, dated from the from-date box, set BALANCE to the starting
' amount; body rows then add debit minus credit to it row by row. The opening-balance call
' therefore has to come before the body call for the balances to continue correctly. For a
' deficiency ledger, only rows whose running balance is below zero are kept.
Imports GARRETRA.DataBaseDB
Imports GARRETRA.Accounts.ACCOUNT_STRUCTURE
Imports GARRETRA.Services
Imports GARRETRA.COMMON_STRUCTURE
Imports GARRETRA.INI
Imports GARRETRA.UsersInformation
Imports GARRETRA.AppsSecurity.ACCESS_STRUCTURE
Imports GARRETRA.Transactions.Payments
Imports GARRETRA.Transactions.Receipts
Imports GARRETRA.Transactions.PurchaseReturn
Imports GARRETRA.Transactions.SaleRetrun
Partial Public Class ledgerform
    Inherits System.Windows.Forms.Form

    'DECLARATION OF VARIBALES AND STRUCTURE


#Region "WRITE LEDGER"
    ''' <summary>
    ''' Appends one ledger row per input row and returns True, including when the array is empty.
    ''' Any exception is reported through Exceptions and returns False, but rows already added stay
    ''' in the table.
    ''' </summary>
    Private Function WriteLedger(ByVal pdrow As DataRow(), ByVal pOpBalEntry As Boolean) As Boolean

        WriteLedger = False
        Dim _DTROW As DataRow

        Try
            Dim _DTBLE As DataTable
            If pdrow.Length > 0 Then


                ' Rows are added to the shared form table itself, so they add to whatever rows it
                ' already holds.
                _DTBLE = DTBLE_LEDGER

                If pOpBalEntry Then
                    ' Every opening row gets the from-date; a text that won't parse throws and
                    ' ends in the Catch.
                    Dim DTVALUE As Date = Date.Parse(mtxt_frmdt.Text)

                    For I As Integer = 0 To pdrow.Length - 1

                        _DTROW = _DTBLE.NewRow

                        ' Any numeric TICK other than zero counts as ticked, unlike body rows,
                        ' which need exactly "1".
                        _DTROW("TICK") = IIf(Val(pdrow(I)("TICK")) = 0, False, True)
                        _DTROW("DATE") = DTVALUE.ToString("dd/MM/yyyy")
                        _DTROW("CLEARING") = DTVALUE.ToString("dd/MM/yyyy")
                        _DTROW("CLDT") = DTVALUE.ToString("dd/MM/yyyy")
                        _DTROW("VOUCHER") = " "

                        _DTROW("BILLCHEQUE") = " "

                        _DTROW("SLIP") = pdrow(I)("SLIP")

                        _DTROW("DAYS") = " "


                        _DTROW("PCS") = 0
                        _DTROW("QTY") = 0
                        _DTROW("ONAMT") = 0
                        _DTROW("ALRATE") = 0

                        ' MENU_TYPE "-1" and E_TYPE "OPBAL" further down let later code tell these
                        ' rows apart from "BODY" rows.
                        _DTROW("REFERENCE_REMARKS") = "OPENING BALANCE"
                        ' The sign of the opening balance picks the column and the amount is shown
                        ' unsigned, e.g. OP_BAL -250 gives DEBIT 0 and CREDIT 250.
                        If Val(pdrow(I)("OP_BAL")) >= 0 Then
                            _DTROW("DEBIT") = Math.Abs(Val(pdrow(I)("OP_BAL"))).ToString(COMPANY_DESIMALS_FORMAT)
                            _DTROW("CREDIT") = Val(0).ToString(COMPANY_DESIMALS_FORMAT)
                        Else
                            _DTROW("DEBIT") = Val(0).ToString(COMPANY_DESIMALS_FORMAT)
                            _DTROW("CREDIT") = Math.Abs(Val(pdrow(I)("OP_BAL"))).ToString(COMPANY_DESIMALS_FORMAT)
                        End If

                        ' Each opening row replaces the running balance, so with several opening
                        ' rows the last one seeds the body rows.
                        BALANCE = pdrow(I)("OP_BAL")
                        _DTROW("BALANCE") = Val(pdrow(I)("OP_BAL")).ToString(COMPANY_DESIMALS_FORMAT)


                        _DTROW("MENU_TYPE") = "-1"
                        _DTROW("CONAME") = pdrow(I)("CONAME").ToString
                        _DTROW("AADHAAR") = pdrow(I)("AADHAAR").ToString
                        _DTROW("CO_ID") = pdrow(I)("CO_ID").ToString


                        _DTROW("MONTHS") = MonthName(Month(DTVALUE), False).ToUpper
                        _DTROW("ACCOUNT") = "OPENING BALANCE"
                        _DTROW("E_TYPE") = "OPBAL"

                        _DTROW("EPT_ID") = "0"

                        _DTROW("MENU_AC_NAME") = ""

                        _DTROW("PARTY_ID") = pdrow(I)("PARTY_ID").ToString

                        _DTROW("GARRETRA_TRAND_ID") = pdrow(I)("GARRETRA_TRAND_ID").ToString
                        _DTROW("BILL_ID") = pdrow(I)("BILL_ID").ToString


                        _DTROW("AL_CODE") = Val(pdrow(I)("ALCODE"))


                        _DTROW("REF_ID") = Val(pdrow(I)("REF_ID"))


                        _DTROW("ORDERNO") = " "

                        _DTROW("REF_ADDRESS") = " "


                        _DTROW("CODE") = ""
                        _DTROW("LRNO") = ""
                        _DTROW("TRANSPORT") = ""

                        _DTROW("PARTY_GROUP") = pdrow(I)("PARTY_GROUP")


                        _DTROW("BOOKACCOUNT") = ""
                        _DTROW("accheck") = 0
                        _DTROW("FIXED") = 0
                        _DTROW("BDAYS") = 0

                        ' BALANCE is still updated for rows that are skipped here, so later rows
                        ' keep the true running total.
                        If (LEDGER_TYPE = LedgerTypeEnum.Deficiency) Then

                            If (BALANCE < 0) Then
                                _DTBLE.Rows.Add(_DTROW)
                            End If

                        Else : _DTBLE.Rows.Add(_DTROW)
                        End If

                    Next


                Else

                    For I As Integer = 0 To pdrow.Length - 1

                        _DTROW = _DTBLE.NewRow


                        ' Only the exact text "1" marks a body row as ticked; "1.0" or "True"
                        ' would not.
                        _DTROW("TICK") = IIf(pdrow(I)("TICK").ToString = "1", True, False)

                        _DTROW("DATE") = DateTime.Parse(pdrow(I)("DATE")).ToString("dd/MM/yyyy")

                        ' When the clearing value isn't a date, CLEARING is left blank while CLDT
                        ' gets a fixed date string, so CLDT always holds a parseable date.
                        If IsDate(pdrow(I)("CLEARING")) Then

                            _DTROW("CLEARING") = DateTime.Parse(pdrow(I)("CLEARING")).ToString("dd/MM/yyyy")

                            _DTROW("CLDT") = DateTime.Parse(pdrow(I)("CLEARING")).ToString("dd/MM/yyyy")

                        Else

                            _DTROW("CLEARING") = ""

                            _DTROW("CLDT") = "26/05/1979"

                        End If


                        _DTROW("VOUCHER") = pdrow(I)("VOUCHER").ToString

                        ' The bill value is preferred, and the cheque value is used only when the
                        ' bill is empty or just spaces.
                        If pdrow(I)("BILL_CHEQUE_B").ToString.Trim.Length = 0 Then

                            _DTROW("BILLCHEQUE") = pdrow(I)("BILL_CHEQUE_CQ")

                        Else

                            _DTROW("BILLCHEQUE") = pdrow(I)("BILL_CHEQUE_B")

                        End If


                        ' Non-numeric slips are copied unchanged. A numeric slip of zero falls
                        ' back to the voucher's numeric value, e.g. SLIP "0" with VOUCHER "45"
                        ' gives 45, and other numbers are copied as their numeric value.
                        If Not IsNumeric(pdrow(I)("SLIP")) Then

                            _DTROW("SLIP") = pdrow(I)("SLIP")

                        ElseIf Val(pdrow(I)("SLIP")) = 0 Then

                            _DTROW("SLIP") = Val(pdrow(I)("VOUCHER"))

                        Else

                            _DTROW("SLIP") = Val(pdrow(I)("SLIP"))

                        End If


                        _DTROW("DAYS") = pdrow(I)("DAYS")


                        ' Rows with any credit read "By", all others "To". Non-empty extra remarks
                        ' go on a second line in proper case, e.g. "By CASH" then "Paid In Full".
                        If Not Val(pdrow(I)("CREDIT")) = 0 Then
                            _DTROW("REFERENCE_REMARKS") = "By " & pdrow(I)("REFERENCE_REMARKS_REF").ToString + IIf(pdrow(I)("REFERENCE_REMARKS_R").ToString.Length = 0, "", vbNewLine + StrConv(pdrow(I)("REFERENCE_REMARKS_R").ToString.Trim, VbStrConv.ProperCase))
                        Else
                            _DTROW("REFERENCE_REMARKS") = "To " & pdrow(I)("REFERENCE_REMARKS_REF").ToString + IIf(pdrow(I)("REFERENCE_REMARKS_R").ToString.Length = 0, "", vbNewLine + StrConv(pdrow(I)("REFERENCE_REMARKS_R").ToString.Trim, VbStrConv.ProperCase))
                        End If

                        _DTROW("PCS") = pdrow(I)("PCS").ToString

                        ' Quantity is always shown to three decimals, while amounts use the
                        ' company decimal format.
                        _DTROW("QTY") = Val(pdrow(I)("QTY")).ToString("0.000")

                        _DTROW("ONAMT") = Val(pdrow(I)("ONAMT")).ToString(COMPANY_DESIMALS_FORMAT)

                        _DTROW("ALRATE") = Val(pdrow(I)("ALRATE")).ToString(COMPANY_DESIMALS_FORMAT)

                        _DTROW("DEBIT") = Val(pdrow(I)("DEBIT")).ToString(COMPANY_DESIMALS_FORMAT)

                        _DTROW("CREDIT") = Val(pdrow(I)("CREDIT")).ToString(COMPANY_DESIMALS_FORMAT)


                        _DTROW("MENU_TYPE") = pdrow(I)("MENU_TYPE")

                        _DTROW("CONAME") = pdrow(I)("CONAME").ToString
                        _DTROW("AADHAAR") = pdrow(I)("AADHAAR").ToString
                        _DTROW("CO_ID") = pdrow(I)("CO_ID").ToString


                        _DTROW("MONTHS") = pdrow(I)("MONTHS").ToString.ToUpper

                        _DTROW("ACCOUNT") = pdrow(I)("REFERENCE_REMARKS_REF").ToString.ToUpper

                        _DTROW("E_TYPE") = "BODY"

                        _DTROW("EPT_ID") = pdrow(I)("EPT_ID").ToString

                        _DTROW("MENU_AC_NAME") = pdrow(I)("MENU_AC_NAME").ToString


                        _DTROW("PARTY_ID") = pdrow(I)("PARTY_ID").ToString

                        ' Running balance is debit minus credit, e.g. from -250, a row with debit
                        ' 100 and credit 0 gives -150, which a deficiency ledger still keeps.
                        BALANCE = BALANCE + (Val(pdrow(I)("DEBIT")) - Val(pdrow(I)("CREDIT")))
                        _DTROW("BALANCE") = BALANCE.ToString(COMPANY_DESIMALS_FORMAT)

                        _DTROW("GARRETRA_TRAND_ID") = pdrow(I)("GARRETRA_TRAND_ID").ToString

                        _DTROW("BILL_ID") = pdrow(I)("BILL_ID").ToString


                        _DTROW("AL_CODE") = Val(pdrow(I)("ALCODE"))


                        _DTROW("REF_ID") = Val(pdrow(I)("REF_ID"))


                        _DTROW("ORDERNO") = pdrow(I)("ORDERNO").ToString

                        _DTROW("REF_ADDRESS") = pdrow(I)("REF_ADDRESS").ToString


                        _DTROW("CODE") = pdrow(I)("CODE")
                        _DTROW("LRNO") = pdrow(I)("LRNO")
                        _DTROW("TRANSPORT") = pdrow(I)("TRANSPORT")

                        _DTROW("PARTY_GROUP") = pdrow(I)("PARTY_GROUP")

                        _DTROW("BOOKACCOUNT") = pdrow(I)("BOOKACCOUNT")

                        _DTROW("accheck") = pdrow(I)("accheck")
                        _DTROW("fixed") = pdrow(I)("fixed")

                        _DTROW("BDAYS") = pdrow(I)("BDAYS")


                        ' The same deficiency filter as for opening rows is applied, after the
                        ' running balance has been updated.
                        If (LEDGER_TYPE = LedgerTypeEnum.Deficiency) Then

                            If (BALANCE < 0) Then

                                _DTBLE.Rows.Add(_DTROW)

                            End If

                        Else

                            _DTBLE.Rows.Add(_DTROW)

                        End If

                    Next

                End If
                ' Only the local reference is cleared; the rows stay in DTBLE_LEDGER.
                _DTBLE = Nothing
            End If
            ' Reached on both the empty and the filled paths, so an empty input counts as success.
            WriteLedger = True


        Catch ex As Exception
            WriteLedger = False
            ' The message goes to the shared error handler under this function's name instead of
            ' being rethrown.
            Exceptions(ex.Message, "WriteLedger")
        Finally
            _DTROW = Nothing
        End Try
    End Function
#End Region
End Class
