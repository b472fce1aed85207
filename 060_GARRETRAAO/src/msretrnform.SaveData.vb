' Saves one row of the entry grid as an account-only bill in three stages, each committed in its
' own database transaction: the bill header through a stored procedure, the row's template columns
' into BTRANS, and the accounting posting through Services. SaveData drives the chain and stops at
' the first stage that reports failure. Each stage commits before the next one starts. The header
' stage writes the bill id and voucher number back into the row's hidden BILLTRANSID, VOUCHER and
' DESIGN_ID cells, and SaveTransactions reads the bill id from there, so the stages must keep this
' order. Cells are read as displayed text, and the optional PCS, QTY and REMARK columns fall back
' to zero or empty when the template lacks them.
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Data
Imports System.Data.OleDb
Imports System.Security.Cryptography.CspKeyContainerInfo
Imports GARRETRA.AO.CLS
Imports ExpressionEv
Imports System.Math
Imports MySql.Data.MySqlClient
Imports RaldaDor
Partial Public Class msretrnform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the header, BTRANS and posting stages all succeed. The save button
    ''' and the grid stay disabled while it runs, so the row cannot be edited mid-save. The Finally
    ''' block enables them again even after an exception.
    ''' </summary>
    Private Function SaveData(ByVal mrow As Integer) As Boolean
        Dim ctr As Integer = 0
        Dim VOUCHER As Integer = 0
        Dim Success As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            btn_save.Enabled = False
            flx_entry.Enabled = False
            ' CASH_SALE is set once, before any stage runs, because both the header parameters and
            ' the posting branch on it.
            CASH_SALE = Me.Check_Bill_Can_Clear
            probar.Value = 0
            ' The four increments on the full success path match this maximum: after the header,
            ' after the ids are written back, after BTRANS and after the posting.
            probar.Maximum = 4 '<page header save>,<each row save>,<notes,accounting,bank recocile save>
            ' Runs before ValidateRow, so validation and every later stage read the recomputed row
            ' rather than stale cell values.
            Call EvaluatateFormulaAndTotals(mrow)
            If ValidateRow(mrow) = True Then
                probar.Visible = True
                lbl_pro_msg.Text = "Saving..."
                ' Lets the bar and label repaint before the blocking database calls start.
                System.Windows.Forms.Application.DoEvents()
                ctr = SaveInBillMaster(mrow, VOUCHER)
                ' ctr holds the bill's TrnasID. SaveInBillMaster returns 0 when it fails, and that
                ' skips every later stage.
                If ctr > 0 Then
                    'page header saved successfully
                    probar.Value += 1
                    System.Windows.Forms.Application.DoEvents()
                    ' Writing the id back means a later save of the same row takes the update
                    ' branch in SaveInBillMaster, and SaveTransactions builds TRNASID from this
                    ' id.
                    flx_entry(mrow, "BILLTRANSID") = ctr
                    flx_entry(mrow, "VOUCHER") = VOUCHER
                    ' DESIGN_ID holds the voucher number too, not a design id.
                    flx_entry(mrow, "DESIGN_ID") = VOUCHER
                    probar.Value += 1
                    System.Windows.Forms.Application.DoEvents()
                    If SaveTransactions(mrow) Then
                        probar.Value += 1
                        System.Windows.Forms.Application.DoEvents()
                        ' The bill id and voucher go in as arguments here; SaveTransactions reads
                        ' them from the grid instead.
                        If SaveGARRETRATranssaction(mrow, ctr, VOUCHER) = True Then
                            Success = True
                            ' Blue text from column 1 onward marks the row as saved; column 0
                            ' (Sr.No) keeps its style.
                            flx_entry.GetCellRange(mrow, 1, mrow, flx_entry.Cols.Count - 1).StyleNew.ForeColor = Color.Blue
                            probar.Value += 1
                            System.Windows.Forms.Application.DoEvents()
                            MessageBox.Show("Purchase Voucher has been saved successfully." + vbCrLf + "Note the Voucher Number [ " + VOUCHER.ToString + " ] for further reference.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Stages that already committed before the exception are not undone here.
            Success = False
            Call Exceptions(ex.Message, "SaveData")
        Finally
            probar.Visible = False
            lbl_pro_msg.Text = ""
            btn_save.Enabled = True
            flx_entry.Enabled = True
            flx_entry.Focus()
            Me.Cursor = Cursors.Default
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Keeps only characters that IsNumeric accepts one at a time, such as digits, behind a leading
    ''' "0". For example, "INV-12A" gives "012" and then 12. With no digits the result is 0. A digit
    ''' string too long for Integer also gives 0, because TryParse fails and leaves BillNo at 0.
    ''' </summary>
    Private Function GetNumeralBillNo(ByVal BNO As String) As Integer
        Dim RetBNO As String = "0"
        Dim temp
        Try
            For ctr As Integer = 1 To BNO.Trim.Length
                temp = Mid(BNO.Trim, ctr, 1)
                If IsNumeric(temp) = True Then
                    ' RetBNO is a String, so += concatenates the digit rather than adding it.
                    RetBNO += CType(temp, String)
                End If
            Next
        Catch ex As Exception
            Call Exceptions(ex.Message, "GetNumeralBillNo")
        Finally
            temp = Nothing
        End Try
        Dim BillNo As Integer = 0
        Integer.TryParse(RetBNO, BillNo)
        Return BillNo
    End Function
    ''' <summary>
    ''' Returns the bill's TrnasID, or 0 on failure after a rollback. A positive BILLTRANSID in the
    ''' row selects the update branch; otherwise new ids are fetched and inserted. voucher is passed
    ''' ByRef. It keeps the row's own number on update and receives the new number on insert.
    ''' </summary>
    Private Function SaveInBillMaster(ByVal mrow As Integer, ByRef voucher As Integer) As Integer
        Dim TrID As Integer
        Dim mCmd As MySqlCommand = Nothing
        Dim TRN As MySqlTransaction = Nothing
        TrID = Val(flx_entry.GetDataDisplay(mrow, "BILLTRANSID"))
        ' This conversion runs outside the Try, so an error here goes to SaveData's handler
        ' instead of this function's.
        voucher = flx_entry.GetDataDisplay(mrow, "VOUCHER")
        Try
            If TrID > 0 Then
                'update
                mCmd = CONN.CreateCommand
                ' The transaction is started on the shared CONN and committed once, after
                ' whichever branch ran.
                TRN = CONN.BeginTransaction
                mCmd.CommandTimeout = CONN.ConnectionTimeout
                mCmd.CommandType = CommandType.StoredProcedure
                mCmd.CommandText = "Update_Bill_Master"
                mCmd.Transaction = TRN
                With mCmd
                    .Parameters.AddWithValue("pTrnasID", TrID)
                    .Parameters.AddWithValue("pVoucherNo", Val(flx_entry.GetDataDisplay(mrow, "VOUCHER")))
                    .Parameters.AddWithValue("pAcTrnasID", Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")))
                    ' The bill and the challan both store the first 20 characters of DESIGN_IMG.
                    .Parameters.AddWithValue("pBill", Mid(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG"), 1, 20))
                    .Parameters.AddWithValue("pChalln", Mid(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG"), 1, 20))
                    ' BILLDT is parsed with Date.Parse under the current culture and sent as
                    ' yyyy/MM/dd. The LR, due, chdt and checkdt dates all reuse this same value.
                    .Parameters.AddWithValue("pBillDate", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pBrokerCode", 0)
                    .Parameters.AddWithValue("pTranportrCode", 0)
                    .Parameters.AddWithValue("pHasteCode", 0)
                    .Parameters.AddWithValue("pLRNumber", "")
                    .Parameters.AddWithValue("pLRDate", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pCaseNo", "")
                    .Parameters.AddWithValue("pNoOfCases", 0)
                    .Parameters.AddWithValue("pWeight", 0)
                    .Parameters.AddWithValue("pFreight", 0)
                    .Parameters.AddWithValue("pDhara", 0)
                    .Parameters.AddWithValue("pPayDays", 0)
                    ' REMARK is optional in the template and is cut to 30 characters, with its
                    ' case and spaces kept.
                    If FindColumn("REMARK") >= 0 Then
                        .Parameters.AddWithValue("pRemarks", Mid(flx_entry.GetDataDisplay(mrow, "REMARK"), 1, 30))
                    Else
                        .Parameters.AddWithValue("pRemarks", "")
                    End If
                    ' AMOUNT feeds the net, actual net, gross and act_recamt parameters alike.
                    .Parameters.AddWithValue("pNetAmount", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                    .Parameters.AddWithValue("pActualNetAmount", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                    .Parameters.AddWithValue("pOrderNo", 0)
                    .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pUserID", USER_ID)
                    .Parameters.AddWithValue("pUpdatedUser", USER_ID)
                    .Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pmnuAcTransID", Val(txt_account.Tag))
                    ' The party's group id comes from a separate lookup on CONN, made while this
                    ' transaction is open.
                    .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")), CONN))
                    'New added code
                    .Parameters.AddWithValue("pEPTID", EPT_ID)
                    .Parameters.AddWithValue("pGAmt", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                    .Parameters.AddWithValue("pDelivery", 0)
                    .Parameters.AddWithValue("pDestination", "")
                    .Parameters.AddWithValue("pduedate", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pbillno", GetNumeralBillNo(Mid(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG"), 1, 20)))
                    ' On update only pchecker reflects a cash bill; pUpd and pRecPayAmount are
                    ' sent only by the insert branch.
                    If CASH_SALE Then
                        .Parameters.AddWithValue("pchecker", "CASH")
                    Else
                        .Parameters.AddWithValue("pchecker", "")
                    End If
                    .Parameters.AddWithValue("pchdt", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pgodown", "")
                    .Parameters.AddWithValue("plotno", "")
                    .Parameters.AddWithValue("pterms", "")
                    ' When present, PCS and QTY are passed as the cell's display text, not
                    ' converted numbers.
                    If SearchColumns("PCS") = True Then
                        .Parameters.AddWithValue("ptot_pcs", flx_entry.GetDataDisplay(mrow, "PCS"))
                    Else
                        .Parameters.AddWithValue("ptot_pcs", 0)
                    End If
                    If SearchColumns("QTY") = True Then
                        .Parameters.AddWithValue("ptot_qty", flx_entry.GetDataDisplay(mrow, "QTY"))
                    Else
                        .Parameters.AddWithValue("ptot_qty", 0)
                    End If
                    .Parameters.AddWithValue("pEXCNG_AMT", 0)
                    .Parameters.AddWithValue("pEXCNG_RATE", 0)
                    .Parameters.AddWithValue("pTAX_TYPE", "")
                    .Parameters.AddWithValue("pINV_TYPE", "")
                    .Parameters.AddWithValue("pact_recamt", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                    .ExecuteNonQuery()
                End With
            Else
                'insert
                TrID = Services.GetMaxNo("billmaster", "TrnasID", "", CONN)
                voucher = Services.GetMaxNo("billmaster", "VoucherNo", "CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString, CONN)
                'SAVE DATA in BILLMASTER
                mCmd = CONN.CreateCommand
                TRN = CONN.BeginTransaction
                mCmd.CommandTimeout = CONN.ConnectionTimeout
                mCmd.CommandType = CommandType.StoredProcedure
                mCmd.CommandText = "Insert_Bill_Master"
                mCmd.Transaction = TRN
                With mCmd
                    .Parameters.AddWithValue("pTrnasID", TrID)
                    .Parameters.AddWithValue("pVoucherNo", voucher)
                    .Parameters.AddWithValue("pCoID", COMPANY_ID)
                    .Parameters.AddWithValue("pMenuType", MENU_TYPE)
                    .Parameters.AddWithValue("pAcTrnasID", Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")))
                    .Parameters.AddWithValue("pGCODE", Services.GetAccountPartyGroupID(Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")), CONN))
                    .Parameters.AddWithValue("pmnuAcTransID", Val(txt_account.Tag))
                    .Parameters.AddWithValue("pBill", Mid(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG"), 1, 20))
                    .Parameters.AddWithValue("pChalln", Mid(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG"), 1, 20))
                    .Parameters.AddWithValue("pBillDate", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pBrokerCode", 0)
                    .Parameters.AddWithValue("pTranportrCode", 0)
                    .Parameters.AddWithValue("pHasteCode", 0)
                    .Parameters.AddWithValue("pLRNumber", "")
                    .Parameters.AddWithValue("pLRDate", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pCaseNo", "")
                    .Parameters.AddWithValue("pNoOfCases", 0)
                    .Parameters.AddWithValue("pWeight", 0)
                    .Parameters.AddWithValue("pFreight", 0)
                    .Parameters.AddWithValue("pDhara", 0)
                    .Parameters.AddWithValue("pPayDays", 0)
                    If FindColumn("REMARK") >= 0 Then
                        .Parameters.AddWithValue("pRemarks", Mid(flx_entry.GetDataDisplay(mrow, "REMARK"), 1, 30))
                    Else
                        .Parameters.AddWithValue("pRemarks", "")
                    End If
                    .Parameters.AddWithValue("pNetAmount", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                    .Parameters.AddWithValue("pActualNetAmount", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                    .Parameters.AddWithValue("pOrderNo", 0)
                    .Parameters.AddWithValue("pOrderDate", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pUserID", USER_ID)
                    .Parameters.AddWithValue("pUpdatedUser", USER_ID)
                    .Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pSlipVoucher", 0)
                    ' A cash bill is inserted with pUpd "1" and the full AMOUNT as the received or
                    ' paid amount. Any other bill gets "0" and 0.
                    If CASH_SALE Then
                        .Parameters.AddWithValue("pUpd", "1")
                        .Parameters.AddWithValue("pRecPayAmount", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                        .Parameters.AddWithValue("pchecker", "CASH")
                    Else
                        .Parameters.AddWithValue("pUpd", "0")
                        .Parameters.AddWithValue("pRecPayAmount", 0)
                        .Parameters.AddWithValue("pchecker", "")
                    End If
                    'New added code
                    .Parameters.AddWithValue("pEPTID", EPT_ID)
                    .Parameters.AddWithValue("pGAmt", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                    .Parameters.AddWithValue("pDelivery", 0)
                    .Parameters.AddWithValue("pDestination", "")
                    .Parameters.AddWithValue("pduedate", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pbillno", GetNumeralBillNo(Mid(flx_entry.GetDataDisplay(mrow, "DESIGN_IMG"), 1, 20)))
                    .Parameters.AddWithValue("pchdt", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pcheckdt", Format(Date.Parse(flx_entry.GetDataDisplay(mrow, "BILLDT")), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pgodown", "")
                    .Parameters.AddWithValue("plotno", "")
                    .Parameters.AddWithValue("pterms", "")
                    If SearchColumns("PCS") = True Then
                        .Parameters.AddWithValue("ptot_pcs", flx_entry.GetDataDisplay(mrow, "PCS"))
                    Else
                        .Parameters.AddWithValue("ptot_pcs", 0)
                    End If
                    If SearchColumns("QTY") = True Then
                        .Parameters.AddWithValue("ptot_qty", flx_entry.GetDataDisplay(mrow, "QTY"))
                    Else
                        .Parameters.AddWithValue("ptot_qty", 0)
                    End If
                    .Parameters.AddWithValue("pEXCNG_AMT", 0)
                    .Parameters.AddWithValue("pEXCNG_RATE", 0)
                    .Parameters.AddWithValue("pTAX_TYPE", "")
                    .Parameters.AddWithValue("pINV_TYPE", "")
                    .Parameters.AddWithValue("pact_recamt", Val(flx_entry.GetDataDisplay(mrow, "AMOUNT")))
                    .ExecuteNonQuery()
                End With
            End If
            ' A single commit covers whichever branch ran, update or insert.
            TRN.Commit()
        Catch ex As Exception
            ' A return of 0 tells SaveData the header failed. On insert, voucher may already hold
            ' a new number, but SaveData only uses it when the id is positive.
            TrID = 0
            If TRN IsNot Nothing Then TRN.Rollback()
            Call Exceptions(ex.Message, "SaveInBillMaster")
        Finally
            mCmd.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return TrID
    End Function
    ''' <summary>
    ''' Builds one INSERT into BTRANS from every column that CheckField accepts, with each value
    ''' taken from GetValue, then appends PPCS, PQTY and MENU_TYPE. A row saved before, marked by a
    ''' non-empty TRNASID, first has all BTRANS rows of its bill deleted in the same transaction, so
    ''' a re-save replaces them.
    ''' </summary>
    Private Function SaveTransactions(ByVal mrow As Integer) As Boolean
        Dim ctr As Integer = 0
        Dim Success As Boolean = False
        Dim EXTRN As String = flx_entry.GetDataDisplay(mrow, "TRNASID")
        Dim BILLID As Integer = Val(flx_entry.GetDataDisplay(mrow, "BILLTRANSID"))
        Dim SRNO As Integer = Val(flx_entry.GetDataDisplay(mrow, "SRNO"))
        Dim STRNASID As String = ""
        Dim ColStr As String = ""
        Dim vStr As String = ""
        Dim vSql As String = ""
        Dim Pcs As Integer = 0
        Dim QTY As Double = 0
        Dim TRN As MySqlTransaction = Nothing
        Dim mCmd As MySqlCommand = Nothing
        Try
            If EXTRN.Trim.Length = 0 Then
                ' The id is the bill id padded to 12 digits, a dot, then SrNo padded to 3. Bill
                ' 57, row 3 gives "000000000057.003". It is written to the grid before the column
                ' loop, so GetValue reads it if CheckField accepts TRNASID.
                STRNASID = Format(BILLID, Replace(Space(12), " ", "0")) & "." & Format(SRNO, Replace(Space(3), " ", "0"))
                flx_entry(mrow, "TRNASID") = STRNASID
            Else
                'existing rows are deleted below in the same transaction as the insert
            End If
            With flx_entry
                For ctr = 0 To .Cols.Count - 1
                    If CheckField(.Cols(ctr).Name) = True Then
                        ColStr += .Cols(ctr).Name & ","
                        vStr += GetValue(mrow, .Cols(ctr).Name) & ","
                    End If
                Next
            End With
            ' Mid drops the trailing comma. If CheckField accepts no column, the length passed is
            ' -1 and Mid throws, which the Catch below handles.
            ColStr = Mid(ColStr, 1, ColStr.Length - 1) & ",PPCS,PQTY,MENU_TYPE"
            ' SearchColumns ignores case and surrounding spaces, so "pcs" matches a PCS column.
            If SearchColumns("pcs") = True Then
                Pcs = GetValue(mrow, "pcs")
            Else
                Pcs = 0
            End If
            If SearchColumns("qty") = True Then
                QTY = GetValue(mrow, "qty")
            Else
                QTY = 0
            End If
            ' The three extra values are appended in the same order as PPCS, PQTY and MENU_TYPE in
            ' ColStr.
            vStr = Mid(vStr, 1, vStr.Length - 1) & "," & Pcs & "," & QTY & "," & MENU_TYPE
            vSql = "INSERT INTO BTRANS (" & ColStr & ") VALUES (" & vStr & ")"
            mCmd = CONN.CreateCommand
            TRN = CONN.BeginTransaction
            mCmd.CommandTimeout = CONN.ConnectionTimeout
            mCmd.Transaction = TRN
            ' The delete runs only when TRNASID was non-empty on entry, and it goes through the
            ' same transaction as the insert.
            If EXTRN.Trim.Length > 0 Then
                mCmd.CommandText = "DELETE FROM BTRANS WHERE BILLTRANSID=" & BILLID
                mCmd.ExecuteNonQuery()
            End If
            mCmd.CommandText = vSql
            mCmd.ExecuteNonQuery()
            TRN.Commit()
            Success = True
        Catch ex As Exception
            Success = False
            If TRN IsNot Nothing Then TRN.Rollback()
            ' Errors here are reported under the name SaveData.
            Call Exceptions(ex.Message, "SaveData")
        Finally
            If mCmd IsNot Nothing Then mCmd.Dispose()
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Reads the bill's clearing data from Services, removes the bill's existing sale-return
    ''' posting for this menu type, then saves a new posting. The posting links the party to the
    ''' menu account held in txt_account.Tag, using the bill date, amount, pieces, quantity and
    ''' remarks from the row.
    ''' </summary>
    Private Function SaveGARRETRATranssaction(ByVal mrow As Integer, ByVal billid As Integer, ByVal billvhno As Integer) As Boolean
        Dim Success As Boolean = False
        Dim Data As String()
        Try
            ' The data is read before RemoveFromGARRETRA runs and is split on ";".
            Data = Services.GetGARRETRAClearingData(billid, COMPANY_ID, CONN, MENU_TYPE).Split(";")
            Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.SaleReturnEntry, billid, MENU_TYPE, COMPANY_ID, 0, 0, CONN)
            With flx_entry
                ' IIf evaluates both arguments, so Data(2) must exist even for a cash bill;
                ' otherwise the index error is caught below and the save returns False.
                Success = Services.SaveGARRETRATransaction(billvhno, billid, _
                                                      .GetDataDisplay(mrow, "DESIGN_IMG"), _
                                                      Val(flx_entry.GetDataDisplay(mrow, "AL_AC_ID")), _
                                                      Val(txt_account.Tag), _
                                                      COMPANY_ID, _
                                                      MENU_TYPE, _
                                                      Date.Parse(.GetDataDisplay(mrow, "BILLDT")), _
                                                      Val(.GetDataDisplay(mrow, "AMOUNT")), _
                                                      0, _
                                                      "", _
                                                      Date.Parse("26/05/1979"), _
                                                      GetTotalPCS(mrow), GetTotalQTY(mrow), _
                                                      0, _
                                                      GetRemarks(mrow), _
                                                      IIf(CASH_SALE = True, "1", Data(2)), _
                                                      USER_ID, _
                                                      "", _
                                                      Date.Parse("26/05/1979"), _
                                                      "0", _
                                                      0, 0, 0, 0, EPT_ID, AC_YEAR, _
                                                      False, CONN, 0, False, 0, False, 0, "", "BILL", "", "", "0", Date.MinValue, False, 0)
            End With
        Catch ex As Exception
            Success = False
            Call Exceptions(ex.Message, "SaveGARRETRATranssaction")
        Finally
            Data = Nothing
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' Returns 0 when the template has no PCS column; Val turns empty or non-numeric text into 0.
    ''' </summary>
    Private Function GetTotalPCS(ByVal mrow As Integer) As Integer
        Dim Totpcs As Integer = 0
        Try
            If FindColumn("PCS") >= 0 Then
                Totpcs = Val(flx_entry.GetDataDisplay(mrow, "PCS"))
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "GetTotalPCS")
        End Try
        Return Totpcs
    End Function
    ''' <summary>
    ''' Like GetTotalPCS, but it keeps the fraction, since the result is a Double.
    ''' </summary>
    Private Function GetTotalQTY(ByVal mrow As Integer) As Double
        Dim TotQty As Double = 0
        Try
            If FindColumn("QTY") >= 0 Then
                TotQty = Val(flx_entry.GetDataDisplay(mrow, "QTY"))
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "GetTotalQTY")
        End Try
        Return TotQty
    End Function
    ''' <summary>
    ''' Unlike the header's pRemarks, this remark is trimmed and upper-cased after the cut to 30
    ''' characters.
    ''' </summary>
    Private Function GetRemarks(ByVal mrow As Integer) As String
        Dim strRemarks As String = ""
        Try
            If FindColumn("REMARK") >= 0 Then
                strRemarks = Mid(flx_entry.GetDataDisplay(mrow, "REMARK"), 1, 30).Trim.ToUpper
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "GetRemarks")
        End Try
        Return strRemarks
    End Function
End Class
