' Keeps bill records in the database in step with the receipt form's bills grid when a receipt is
' saved or deleted, and offers lookups over that grid and the hidden payment grid.
' SetNetAmountUpdateBill walks FLX_BILLS and handles each row by its type. For BILL rows it
' recomputes the net with GetBillCurrentNetAmount, writes billmaster through UpdateBill (which
' draws totals from GetSavedTotalRG and GetSavedTotalPayment), then stamps the slip number and
' tallied flag on the matching garretra rows. All SQL runs through _Services.ExecuteQuery on the
' shared _CONN, and each helper reports its own errors in a message box and returns False or 0.
Option Explicit On
Imports GARRETRA.Transactions.General_Receipt_Controls
Imports GARRETRA.Transactions.CommonFunctions
Imports GARRETRA.Transactions.Constants
Imports GARRETRA.Transactions.Message
Imports DevExpress.XtraEditors
Imports GARRETRA.Transactions.Common_Functions

Imports MySql.Data.MySqlClient
Imports GARRETRA.Transactions.Process
Imports GARRETRA.Transactions.RenewWork
Imports System.Windows.Forms

Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Deleting selects delete mode: tallied is forced to "0", and the add/less rows tied to
    ''' paymentid are removed before the bill is recomputed. Tallied is pasted as-is into quoted
    ''' SQL. The function returns True whenever the loop ends without an exception, even if
    ''' UpdateBill or an individual query reported failure.
    ''' </summary>
    Private Function SetNetAmountUpdateBill(ByVal Deleting As Boolean, ByVal Tallied As String, Optional ByVal paymentid As Integer = 0) As Boolean
        SetNetAmountUpdateBill = False

        Dim billid As Integer = 0
        Dim bpending As Integer = 0
        ' Each range is placed straight after BETWEEN, so BillRange, PartRange and ReturnRange
        ' must each read as "low AND high" for the SQL to parse.
        Dim condition1 As String = " (MenuType BETWEEN " & BillRange & ") "
        Dim condition2 As String = " (MenuType BETWEEN " & PartRange & ") "
        Dim condition3 As String = " (MenuType BETWEEN " & ReturnRange & ") "
        Dim ncmd As String = ""
        Dim Rs As New DataTable
        Dim bAmt As Double = 0
        Dim actualNet As Double = 0
        ' Carries the tallied value written to garretra. The BILL branch resets it to Tallied for
        ' every row, while the RG and PART branches overwrite it with "0" or "1".
        Dim updateTallied As String = Tallied
        Dim trnid As Integer = 0

        Try
            With FLX_BILLS
                ' Row 0 is scanned here, unlike SelectedBillIds and IsBillSelected, which start at
                ' 1. Rows whose type is not BILL, RG or PART are ignored.
                For iRow As Integer = 0 To .Rows.Count - 1
                    If .GetDataDisplay(iRow, _fcBills.types).Trim.ToUpper = "BILL" Then

                        billid = Val(.GetDataDisplay(iRow, _fcBills.billid))

                        ' Val turns blank or non-numeric cells into 0, so BILL rows with no id, or
                        ' with no positive current payment, are skipped entirely, including
                        ' SetRemoveFlg.
                        If billid <> 0 And Val(.GetDataDisplay(iRow, _fcBills.currentpay)) > 0 Then
                            updateTallied = Tallied
                            If Deleting Then
                                ' A deleted receipt leaves the bill not tallied.
                                updateTallied = "0"

                                ' This has to run before GetBillCurrentNetAmount, which sums
                                ' bill_add_less_trans. Otherwise the deleted receipt's adjustments
                                ' would still count in the recomputed net.
                                ncmd = "delete from bill_add_less_trans where (recpay_id=" & paymentid & ") and (ttype='bill') and (billtransid=" & billid & "); commit;"
                                _Services.ExecuteQuery(ncmd, True, _CONN)
                            End If

                            ' Returns the whole-rupee total and fills actualNet by reference with
                            ' the rounded calculate-with-bill amount. Both are 0 if the bill has
                            ' no positive GAmt.
                            bAmt = GetBillCurrentNetAmount(billid, actualNet)

                            ' The garretra rows are only restamped when the billmaster update
                            ' reports success.
                            If UpdateBill(billid, updateTallied, bAmt, actualNet, Deleting, paymentid) Then

                                ' For rectype 1 and then 2, takes the first garretra row in the
                                ' bill menu range with alcode 0. If none exists, trnid stays 0 and
                                ' the update targets trnasid 0.
                                For jRow As Integer = 1 To 2 'mean both debit and credit
                                    trnid = 0
                                    Rs.Reset()
                                    Rs.Clear()
                                    ncmd = "select trnasid from garretra where " & condition1 & " and (billid=" & billid & ") and (rectype=" & jRow & ") and (alcode=0);" 'jRow = 1 mean debit
                                    Rs = _Services.ExecuteQuery(ncmd, _CONN).Tables(0)
                                    If Rs.Rows.Count > 0 Then
                                        ' The query returns "trnasid" but is read as "TrnasID".
                                        ' This works because DataTable column lookup ignores case
                                        ' when the name is unambiguous.
                                        trnid = Val(Rs.Rows(0).Item("TrnasID"))
                                    End If

                                    If jRow = 1 Then
                                        _Services.ExecuteQuery("update garretra set slips='" & MySqlHelper.EscapeString(TXT_SLIPNO.Text.ToUpper.Trim) & "',tallied='" & updateTallied & "' where (trnasid=" & trnid & "); commit;", True, _CONN)
                                    Else
                                        _Services.ExecuteQuery("update garretra set slips='" & MySqlHelper.EscapeString(TXT_SLIPNO.Text.ToUpper.Trim) & "',tallied='" & updateTallied & "' where (trnasid=" & trnid & "); commit;", True, _CONN)
                                    End If
                                Next
                            End If


                            ' Runs for every qualifying BILL row whether or not UpdateBill
                            ' succeeded.
                            SetRemoveFlg(billid, _CONN)
                        End If
                    ' RG rows ignore the Tallied argument. Both billmaster.upd and the garretra
                    ' tallied flag become "1" on save and "0" on delete, and no current-payment
                    ' check applies.
                    ElseIf .GetDataDisplay(iRow, _fcBills.types).Trim.ToUpper = "RG" Then
                        billid = Val(.GetDataDisplay(iRow, _fcBills.billid))
                        If billid <> 0 Then

                            If Deleting Then
                                updateTallied = "0"
                                ncmd = "update billmaster set upd='0' where (TrnasID=" & billid & ");commit;"
                            Else
                                updateTallied = "1"
                                ncmd = "update billmaster set upd='1' where (TrnasID=" & billid & ");commit;"
                            End If
                            If _Services.ExecuteQuery(ncmd, True, _CONN) Then
                                For jRow As Integer = 1 To 2
                                    trnid = 0
                                    Rs.Reset()
                                    Rs.Clear()
                                    ' Same per-rectype lookup as the BILL branch, but restricted
                                    ' to the ReturnRange menu types.
                                    ncmd = "select trnasid from garretra where " & condition3 & " and (billid=" & billid & ") and (rectype=" & jRow & ") and (alcode=0);" 'jRow = 1 mean debit
                                    Rs = _Services.ExecuteQuery(ncmd, _CONN).Tables(0)
                                    If Rs.Rows.Count > 0 Then
                                        trnid = Val(Rs.Rows(0).Item("TrnasID"))
                                    End If

                                    If jRow = 1 Then
                                        _Services.ExecuteQuery("update garretra set slips='" & MySqlHelper.EscapeString(TXT_SLIPNO.Text.ToUpper.Trim) & "',tallied='" & updateTallied & "' where (trnasid=" & trnid & ");commit;", True, _CONN)
                                    Else
                                        _Services.ExecuteQuery("update garretra set slips='" & MySqlHelper.EscapeString(TXT_SLIPNO.Text.ToUpper.Trim) & "',tallied='" & updateTallied & "' where (trnasid=" & trnid & ");commit;", True, _CONN)
                                    End If
                                Next
                            End If
                            SetRemoveFlg(billid, _CONN)
                        End If
                    ' PART rows toggle recdtrn.ROW_ID instead of billmaster, and SetRemoveFlg is
                    ' not called for them.
                    ElseIf .GetDataDisplay(iRow, _fcBills.types).Trim.ToUpper = "PART" Then
                        billid = Val(.GetDataDisplay(iRow, _fcBills.billid))
                        If billid <> 0 Then
                            If Deleting Then
                                updateTallied = "0"
                                ncmd = "update recdtrn set ROW_ID=0 where (recdtrn.TrnasID=" & billid & "); commit;"
                            Else
                                updateTallied = "1"
                                ncmd = "update recdtrn set ROW_ID=1 where (recdtrn.TrnasID=" & billid & "); commit;"
                            End If
                            If _Services.ExecuteQuery(ncmd, True, _CONN) Then
                                ' Unlike the other branches, this updates every garretra row in
                                ' PartRange for the bill, with no rectype or alcode filter.
                                _Services.ExecuteQuery("update garretra set  slips='" & MySqlHelper.EscapeString(TXT_SLIPNO.Text.ToUpper.Trim) & "',tallied='" & updateTallied & "' where " & condition2 & " and (billid=" & billid & ");commit;", True, _CONN)
                            End If
                        End If
                    End If
                Next
            End With

            SetNetAmountUpdateBill = True
        Catch ex As Exception
            SetNetAmountUpdateBill = False
            XtraMessageBox.Show("[SetNetAmountUpdateBill]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Rs.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Rewrites a bill's receipt summary in billmaster from receipts saved under other slips. Every
    ''' query excludes SlipID = paymentid, so with the default paymentid of 0 only rows with SlipID
    ''' 0 are left out.
    ''' </summary>
    Private Function UpdateBill(ByVal billid As Integer, ByVal upd As String, ByVal NetAmt As Double, ByVal ActNetAmt As Double, ByVal Deleting As Boolean,
                                Optional ByVal paymentid As Integer = 0) As Boolean
        UpdateBill = False

        Dim cmd As String = ""

        Dim RsetV As New DataTable
        Dim RECD_RECPAYAMOUNT As Double = 0
        ' Default written to RECD_DT when no other slip has paid this bill. It is formatted
        ' yyyy/MM/dd, the same as a date read from the query.
        Dim RECD_DT As String = Date.Parse("26/05/1979").ToString("yyyy/MM/dd")
        Dim RECD_VH As Integer = 0
        Dim RECD_CHQ As String = ""
        Dim bremark As String = ""

        ' Both totals are fetched before the Try. Each helper catches its own errors and returns
        ' 0, so a failure there still lets the update run with 0.
        Dim RG_AMT As Double = GetSavedTotalRG(billid, paymentid)
        Dim savedPayment As Double = GetSavedTotalPayment(billid, paymentid)

        Try
            ' Picks the most recent (by BillOrChqDate) TypeID -1 transaction of another slip for
            ' this bill. It supplies the voucher number, cheque number, date and remark copied to
            ' billmaster.
            cmd = "SELECT `recdtrn`.VoucherNo as RECD_VH,`recdtrn`.CHQ_NO AS RECD_CHQ,recdtrn_trans.BillOrChqDate AS RECD_DT, recdtrn_trans.bremark as BREMARK FROM recdtrn_trans INNER JOIN `recdtrn` ON (recdtrn_trans.SlipID = `recdtrn`.TrnasID) WHERE (recdtrn_trans.SlipID<>" & paymentid &
                ") and (recdtrn_trans.BillID =" & billid & ") AND (recdtrn_trans.TypeID=-1) ORDER BY recdtrn_trans.BillOrChqDate DESC LIMIT 1;"
            RsetV = _Services.ExecuteQuery(cmd, _CONN).Tables(0)
            If RsetV.Rows.Count > 0 Then
                ' The payment total is only carried over when such a row exists. With no other
                ' slip, RECPAYAMOUNT becomes 0 and the voucher, cheque and remark are cleared.
                ' Example: two other slips paying 3000 and 2000 give 5000, along with the later
                ' slip's voucher details.
                RECD_RECPAYAMOUNT = savedPayment
                ' Date.Parse uses the current culture, so the stored date text must be parseable
                ' in it before being reformatted as yyyy/MM/dd.
                RECD_DT = Date.Parse(RsetV.Rows(0).Item("RECD_DT")).ToString("yyyy/MM/dd")
                RECD_VH = RsetV.Rows(0).Item("RECD_VH")
                RECD_CHQ = RsetV.Rows(0).Item("RECD_CHQ")
                bremark = RsetV.Rows(0).Item("BREMARK")
            End If

            cmd = "update billmaster set RECPAYAMOUNT=" & RECD_RECPAYAMOUNT & ",RECD_DT='" & RECD_DT & "',RECD_VH=" & RECD_VH & ",RECD_CHQ='" & MySqlHelper.EscapeString(RECD_CHQ) & "',BREMARK='" & MySqlHelper.EscapeString(bremark) & "',RG_AMT=" & RG_AMT & ",UPD='" & upd &
                "' where (trnasid=" & billid & "); commit;"

            ' The result is whatever the non-query overload of ExecuteQuery returns for this
            ' update.
            UpdateBill = _Services.ExecuteQuery(cmd, True, _CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateBillData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Starts from billmaster.GAmt, adds rows whose behaviour is in the tax/addition list, skips
    ''' TDS, and subtracts every other behaviour, blanks included. CalWithBill follows the same
    ''' rules but leaves out rows flagged both PostInAccount and CalWithBill "1". If GAmt is missing
    ''' or not positive, it returns 0 and leaves actualNet untouched.
    ''' </summary>
    Private Function GetBillCurrentNetAmount(ByVal billid As Integer, ByRef actualNet As Double) As Double
        GetBillCurrentNetAmount = 0

        Dim nCes As String = ""
        Dim Rs As New DataTable
        Dim billAmount As Double = 0
        Dim tAmount As Double = 0
        Dim CalWithBill As Double = 0
        Dim CalWithBillChk As Boolean = True
        Dim ActCalWithBill As Double = 0
        Try
            nCes = "SELECT GAmt FROM billmaster WHERE (TrnasID=" & billid & ");"
            Rs = _Services.ExecuteQuery(nCes, _CONN).Tables(0)
            If Rs.Rows.Count > 0 Then
                billAmount = Val(Rs.Rows(0).Item("GAmt"))
            End If
            If billAmount > 0 Then
                tAmount = billAmount
                CalWithBill = billAmount
                Rs.Reset()
                Rs.Clear()
                ' Only BILL and ITEM add/less rows of this bill are read. Their SrNo order does
                ' not change the sums.
                Rs = _Services.ExecuteQuery("SELECT * FROM bill_add_less_trans WHERE (BillTransID=" & billid & ") AND (TTYPE='BILL' OR TTYPE='ITEM') ORDER BY SrNo;", _CONN).Tables(0)
                For Each row As DataRow In Rs.Rows
                    Select Case row("Behavior").ToString.Trim.ToUpper
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                            tAmount = tAmount + Val(row("amount"))
                            ' The empty Then branch means a row changes tAmount but not
                            ' CalWithBill only when both flags equal "1".
                            If row("PostInAccount") = "1" And row("CalWithBill") = "1" Then
                            Else
                                CalWithBill = CalWithBill + Val(row("amount"))
                            End If
                        Case "TDS"

                        Case Else
                            tAmount = tAmount - Val(row("amount"))
                            If row("PostInAccount") = "1" And row("CalWithBill") = "1" Then
                            Else
                                CalWithBill = CalWithBill - Val(row("amount"))
                            End If
                    End Select
                Next
                If CalWithBillChk Then
                    ' Worked example: GAmt 1000 plus an ADD of 234.56 with both flags "1" gives
                    ' tAmount 1234.56 and CalWithBill 1000. ToString("0") yields 1235, so rdiff is
                    ' 0.44 and CalWithBill becomes 1000.44. The function returns 1235, and
                    ' actualNet is Math.Round(1000.44) = 1000.
                    Dim tmpAmt As Double = Val(tAmount.ToString("0"))
                    Dim rdiff As Double = tmpAmt - tAmount
                    CalWithBill = Val((CalWithBill + rdiff).ToString("0.00"))
                    tAmount = Math.Round(tmpAmt)
                    ActCalWithBill = Math.Round(CalWithBill)
                Else
                    CalWithBill = Val(CalWithBill.ToString("0.00"))
                    tAmount = Val(tAmount.ToString("0.00"))
                    ActCalWithBill = CalWithBill
                End If
                GetBillCurrentNetAmount = tAmount
                actualNet = ActCalWithBill
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetBillCurrentNetAmount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Rs.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Sums the Amount cells of hidden-grid rows for this bill whose behaviour is "RGB". The
    ''' behaviour is uppercased but not trimmed, so padded text will not match.
    ''' </summary>
    Private Function GetRGAmount(ByVal billid As Integer) As Double
        GetRGAmount = 0

        Try
            With _FLX_HIDDEN
                For jRow As Integer = 0 To .Rows.Count - 1
                    If Val(.GetDataDisplay(jRow, _fcPay.billid)) = billid Then
                        If .GetDataDisplay(jRow, _fcPay.albehavior).ToUpper() = "RGB" Then
                            GetRGAmount = GetRGAmount + Val(.GetDataDisplay(jRow, _fcPay.Amount))
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetRGAmount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Totals the Amount of hidden-grid rows for one add/less id, counting only rows marked
    ''' JournalVoucher "YES" with a positive account id. accountid and behaviour are filled from the
    ''' first qualifying row only if the caller passes 0 and blank text. Passing Nothing for
    ''' behaviour makes Trim throw, which is caught and shown.
    ''' </summary>
    Private Function GetAddLessSummary(ByVal alid As Integer, ByRef OnAmount As Double, ByRef accountid As Integer, ByRef behaviour As String) As Double
        GetAddLessSummary = 0
        Dim totalOnAmount As Double = 0
        Try
            With _FLX_HIDDEN
                For iRow As Integer = 0 To .Rows.Count - 1
                    If Val(.GetDataDisplay(iRow, _fcPay.alid)) = alid Then
                        If .GetDataDisplay(iRow, _fcPay.JournalVoucher).Trim.ToUpper = "YES" Then
                            If Val(.GetDataDisplay(iRow, _fcPay.alacid)) > 0 Then
                                GetAddLessSummary = GetAddLessSummary + Val(.GetDataDisplay(iRow, _fcPay.Amount))
                                totalOnAmount = totalOnAmount + Val(.GetDataDisplay(iRow, _fcPay.onamt))
                                If accountid = 0 Then
                                    accountid = Val(.GetDataDisplay(iRow, _fcPay.alacid))
                                End If
                                If behaviour.Trim.Length = 0 Then
                                    behaviour = .GetDataDisplay(iRow, _fcPay.albehavior).Trim.ToUpper
                                End If
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetAddLessSummary]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Builds a comma-separated list of the positive bill ids of type pType in every grid row
    ''' except pRow, starting at row 1. Example: rows 1 to 3 of type BILL with ids 12, 0 and 15, and
    ''' pRow 3, give "12," and then "12". Duplicates are kept. The type is compared uppercased but
    ''' not trimmed.
    ''' </summary>
    Private Function SelectedBillIds(ByVal pType As String, ByVal pRow As Integer) As String
        SelectedBillIds = ""

        Try
            With FLX_BILLS
                For iRow As Integer = 1 To .Rows.Count - 1
                    If iRow <> pRow Then
                        If .GetDataDisplay(iRow, _fcBills.types).ToUpper = pType.ToUpper Then
                            If Val(.GetDataDisplay(iRow, _fcBills.billid)) > 0 Then
                                SelectedBillIds = SelectedBillIds & Val(.GetDataDisplay(iRow, _fcBills.billid)).ToString("0") & ","
                            End If
                        End If
                    End If
                Next
            End With

            ' Every appended id ends with a comma, so this holds exactly when at least one id was
            ' added. Dropping the last character removes the trailing comma. Otherwise the empty
            ' string is returned.
            If SelectedBillIds.Contains(",") Then
                SelectedBillIds = Mid(SelectedBillIds, 1, SelectedBillIds.Length - 1)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SelectedBillIds]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' True when some other row (not iRow) from row 1 onward has the same type, ignoring case, and
    ''' the same bill id. This lets a caller reject adding a bill twice.
    ''' </summary>
    Private Function IsBillSelected(ByVal pType As String, ByVal pbillid As Integer, ByVal iRow As Integer) As Boolean
        IsBillSelected = False

        Try
            With FLX_BILLS
                For jRow As Integer = 1 To .Rows.Count - 1
                    If iRow <> jRow Then
                        If .GetDataDisplay(jRow, _fcBills.types).ToUpper = pType.ToUpper And Val(.GetDataDisplay(jRow, _fcBills.billid)) = pbillid Then
                            IsBillSelected = True
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetReservedBills]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Sums IntPerOrOnAmt over TypeID 0 transactions of the bill from slips other than paymentid.
    ''' Because of GROUP BY, no matching rows means an empty result rather than an ifnull 0, and the
    ''' Rows.Count check then leaves 0.
    ''' </summary>
    Private Function GetSavedTotalRG(ByVal billid As Integer, ByVal paymentid As Integer) As Double
        GetSavedTotalRG = 0
        Dim cmd As String = ""
        Dim Rset As New DataTable

        Try
            cmd = "SELECT ifnull(sum(recdtrn_trans.IntPerOrOnAmt),0) as RGAMT FROM recdtrn_trans WHERE (recdtrn_trans.SlipID<>" & paymentid &
                    ") and (recdtrn_trans.BillID =" & billid & ") AND (recdtrn_trans.TypeID=0) group by recdtrn_trans.BillID;"
            Rset = _Services.ExecuteQuery(cmd, _CONN).Tables(0)
            If Rset.Rows.Count > 0 Then
                GetSavedTotalRG = Val(Rset.Rows(0).Item("RGAMT"))
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetSavedTotalRG]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Rset.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns the absolute difference of debit and credit over TypeID -1 transactions of the bill
    ''' from other slips. Example: debits 5000 and credits 200 give 4800, while credits 300 alone
    ''' give 300, with the sign dropped. Empty results yield 0 as in GetSavedTotalRG.
    ''' </summary>
    Private Function GetSavedTotalPayment(ByVal billid As Integer, ByVal paymentid As Integer) As Double
        GetSavedTotalPayment = 0
        Dim cmd As String = ""
        Dim Rset As New DataTable

        Try
            cmd = "SELECT ifnull(abs(sum(recdtrn_trans.dramount)-sum(recdtrn_trans.cramount)),0) as RECDAMT FROM recdtrn_trans WHERE (recdtrn_trans.SlipID<>" & paymentid &
                ") and (recdtrn_trans.BillID =" & billid & ") AND (recdtrn_trans.TypeID=-1) group by recdtrn_trans.BillID;"
            Rset = _Services.ExecuteQuery(cmd, _CONN).Tables(0)
            If Rset.Rows.Count > 0 Then
                GetSavedTotalPayment = Val(Rset.Rows(0).Item("RECDAMT"))
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetSavedTotalPayment]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Rset.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Scans voucher numbers upward from vhno to the bound from GetMaxNo for the current menu type
    ''' and company, and returns the TrnasID of the first voucher that exists. Example: if 5 and 6
    ''' are gone and 7 exists, vhno 5 returns voucher 7's id. It returns 0 for vhno 0, for vhno
    ''' above the bound, or when nothing is found. GetMaxNo runs outside the Try.
    ''' </summary>
    Private Function GetVoucherID(ByVal vhno As Integer) As Integer
        GetVoucherID = 0

        Dim cmd As String = ""
        Dim Rs As New DataTable
        Dim maxNo As Integer = _Services.GetMaxNo("recdtrn", "VoucherNo", "(mnuType=" & _MENUTYPE & ") and (CompanyID=" & _COMPANYID & ")", _CONN)
        Try
            If vhno <> 0 Then
                For iRow As Integer = vhno To maxNo
                    Rs.Reset()
                    Rs.Clear()
                    cmd = "select TrnasID from recdtrn where (VoucherNo=" & iRow & ") and (mnuType=" & _MENUTYPE & ") and (CompanyID=" & _COMPANYID & ");"
                    Rs = _Services.ExecuteQuery(cmd, _CONN).Tables(0)
                    If Rs.Rows.Count > 0 Then
                        GetVoucherID = Val(Rs.Rows(0).Item("TrnasID"))
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetVoucherID]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Rs.Dispose()
        End Try
    End Function

End Class
