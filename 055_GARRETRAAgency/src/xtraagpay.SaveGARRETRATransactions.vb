' Writes the rows of the flx_entry grid into the garretra_agency ledger table. Each row either
' becomes a new entry through _SERVICES.SaveGARRETRATransaction_Agency, or the existing records it
' matches get the tally status and slip number. Direct updates go through ExecuteSlipUpdate, which
' binds @tallied and @slipno on the shared _CONN and opens it only when it is closed.
' Save_GARRETRA_Missing_VHRS posts entries from recdtrn_ag when a slip has no ledger rows. The
' bill helpers read pieces, quantity and days from flx_bills by bill id, or count days from the
' entry grid, and every method reports errors in a message box instead of raising them.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Globals
Imports GARRETRA.Common.CoreUtils
Partial Public Class xtraagpay
    Inherits DevExpress.XtraEditors.XtraForm

    'SAVE/EDIT GARRETRA Records
    Private Function SaveGARRETRATransactions(ByVal newtransid As Integer, ByVal pslipno As String, ByVal pvoucherno As Integer) As Boolean
        ' The result stays False unless the loop over every grid row finishes. Each statement runs
        ' on its own, so rows handled before an exception stay written when the catch reports it.
        SaveGARRETRATransactions = False
        Dim tmpstr As String = "", fstr As String = ""
        Try
            With flx_entry
                ' Row 0 of the grid is the header, so data rows start at 1.
                For iRow As Integer = 1 To .Rows.Count - 1
                    ' Rows with a positive amount are inserted or updated with their amount. Blank
                    ' text gives Val 0, so blank, zero and negative amounts go to the Else branch,
                    ' which only tags or zeroes records.
                    If Val(.GetDataDisplay(iRow, fcolent.amt)) > 0 Then
                        ' typeid picks the handling. 0 updates records matched by billid, -1
                        ' inserts with fixed trailing values, and any other value carries
                        ' ALBehavior, ALTransID, rate and onamt from the row.
                        Select Case Val(.GetDataDisplay(iRow, fcolent.typeid))
                            Case 0
                                ' Records are matched by billid within menutype 10000 to 10001 and
                                ' only get the tally status and slip number; their amounts are
                                ' left as stored.
                                tmpstr = "update garretra_agency set tallied=@tallied,slips=@slipno where (billid=" & Val(.GetDataDisplay(iRow, fcolent.billid)) & ") and (menutype between 10000 and 10001); commit;"
                                ExecuteSlipUpdate(tmpstr, LEDGER_TALLIED, pslipno)
                            Case -1
                                ' A trid of 0 means the row has no stored entry yet, so it is
                                ' inserted; otherwise the matching stored records are updated.
                                If Val(.GetDataDisplay(iRow, fcolent.trid)) = 0 Then
                                    ' Unlike the default branch below, the first date argument is
                                    ' the row's bchqdt rather than TXT_DATE, and ALTransID, rate
                                    ' and onamt are passed as -1, 0 and 0 with the advance flag
                                    ' True. A blank bchqdt makes Date.Parse throw, which ends the
                                    ' whole save in the catch.
                                    _SERVICES.SaveGARRETRATransaction_Agency(pvoucherno, Val(flx_entry.Tag), "", Val(TXT_SUPPLIER.Tag), Val(TXT_CUSTOMER.Tag), COMPANY_ID, MENU_TYPE, Date.Parse(.GetDataDisplay(iRow, fcolent.bchqdt)), Val(.GetDataDisplay(iRow, fcolent.amt)), 0, .GetDataDisplay(iRow, fcolent.bchq), Date.Parse(.GetDataDisplay(iRow, fcolent.bchqdt)), 0, 0, 0, .GetDataDisplay(iRow, fcolent.remTerms).ToUpper(), LEDGER_TALLIED, USER_ID, pslipno.ToString, Date.Parse(.GetDataDisplay(iRow, fcolent.bchqdt)), "", -1, 0, 0, Val(.GetDataDisplay(iRow, fcolent.temp_id)), 0, AC_YEAR, True, _CONN, Date.Parse(TXT_DATE.Text).ToString("yyyy/MM/dd"), newtransid, 0, False, 0, False, 0, "")
                                Else
                                    ' Stored entries are matched by slipid alone, across menu
                                    ' types 3001 up to the current MENU_TYPE. For example,
                                    ' MENU_TYPE 3005 covers 3001 to 3005, while a MENU_TYPE below
                                    ' 3001 makes the range empty and nothing is updated.
                                    fstr = "(MenuType BETWEEN 3001 AND " & MENU_TYPE.ToString() & ") AND (slipid=" & Val(.GetDataDisplay(iRow, fcolent.slipid)).ToString & ")"
                                    tmpstr = "update garretra_agency set tallied=@tallied,slips=@slipno where " & fstr & "; commit;"
                                    ExecuteSlipUpdate(tmpstr, LEDGER_TALLIED, pslipno)
                                End If

                            Case Else
                                If Val(.GetDataDisplay(iRow, fcolent.trid)) = 0 Then
                                    Dim tmpadvance As Boolean = False
                                    ' ALBehavior values ADD, EXCESS, INTEREST and ADVANCE pass
                                    ' False as the advance flag; any other text, including empty
                                    ' text, passes True.
                                    Select Case .Item(iRow, fcolent.ALBehavior).ToString.ToUpper
                                        Case "ADD", "EXCESS", "INTEREST", "ADVANCE"
                                            tmpadvance = False
                                        Case Else
                                            tmpadvance = True
                                    End Select
                                    ' The entry date comes from TXT_DATE, while the cheque dates
                                    ' come from the row. ALTransID, rate, onamt and temp_id are
                                    ' taken from the row, and newtransid links the entry to the
                                    ' transaction being saved.
                                    _SERVICES.SaveGARRETRATransaction_Agency(pvoucherno, Val(flx_entry.Tag), "", Val(TXT_SUPPLIER.Tag), Val(TXT_CUSTOMER.Tag), COMPANY_ID, MENU_TYPE, Date.Parse(TXT_DATE.Text), Val(.GetDataDisplay(iRow, fcolent.amt)), 0, .GetDataDisplay(iRow, fcolent.bchq), Date.Parse(.GetDataDisplay(iRow, fcolent.bchqdt)), 0, 0, 0, .GetDataDisplay(iRow, fcolent.remTerms).ToUpper(), LEDGER_TALLIED, USER_ID, pslipno.ToString, Date.Parse(.GetDataDisplay(iRow, fcolent.bchqdt)), "", Val(.GetDataDisplay(iRow, fcolent.ALTransID)), Val(.GetDataDisplay(iRow, fcolent.rate)), Val(.GetDataDisplay(iRow, fcolent.onamt)), Val(.GetDataDisplay(iRow, fcolent.temp_id)), 0, AC_YEAR, tmpadvance, _CONN, Date.Parse(TXT_DATE.Text).ToString("yyyy/MM/dd"), newtransid, 0, False, 0, False, 0, "")
                                Else
                                    ' RGB rows have two stored records under the same bcd and
                                    ' slipid, told apart by RecType 1 and 2. Both records are
                                    ' rewritten with the grid amount so the two sides stay equal.
                                    If .GetDataDisplay(iRow, fcolent.ALBehavior).ToUpper.Trim = "RGB" Then
                                        'recdtrn_bills has two-sides
                                        'first side- CP against Bill
                                        fstr = "(MenuType BETWEEN 3001 AND " & MENU_TYPE.ToString() & ") AND (bcd=" & Val(.GetDataDisplay(iRow, fcolent.temp_id)).ToString & ") AND (slipid=" & Val(.GetDataDisplay(iRow, fcolent.slipid)).ToString & ") AND (RecType=1) "
                                        ' EntryExist returns the trnasid of the RecType 1 record
                                        ' matching fstr. That record gets the amount as cramount
                                        ' with dramount cleared; for example, an amount of 1250.5
                                        ' is written as cramount=1250.5,dramount=0.
                                        tmpstr = "update garretra_agency set tallied=@tallied,slips=@slipno,cramount=" & Val(.GetDataDisplay(iRow, fcolent.amt)).ToString & ",dramount=0 where trnasid=" & _SERVICES.EntryExist("garretra_agency", fstr, _CONN, False).ToString & "; commit;"
                                        ExecuteSlipUpdate(tmpstr, LEDGER_TALLIED, pslipno.ToString)
                                        'second side - DR Party
                                        fstr = "(MenuType BETWEEN 3001 AND " & MENU_TYPE.ToString() & ") AND (bcd=" & Val(.GetDataDisplay(iRow, fcolent.temp_id)).ToString & ") AND (slipid=" & Val(.GetDataDisplay(iRow, fcolent.slipid)).ToString & ") AND (RecType=2) "
                                        ' This mirrors the first side: the RecType 2 record gets
                                        ' the same amount as dramount, with cramount set to 0.
                                        tmpstr = "update garretra_agency set tallied=@tallied,slips=@slipno,dramount=" & Val(.GetDataDisplay(iRow, fcolent.amt)).ToString & ",cramount=0 where trnasid=" & _SERVICES.EntryExist("garretra_agency", fstr, _CONN, False).ToString & "; commit;"
                                        ExecuteSlipUpdate(tmpstr, LEDGER_TALLIED, pslipno.ToString)
                                    Else
                                        ' Other stored entries are matched by bcd, which holds the
                                        ' row's temp_id, together with slipid. Only their tally
                                        ' status and slip number change.
                                        fstr = "(MenuType BETWEEN 3001 AND " & MENU_TYPE.ToString() & ") AND (bcd=" & Val(.GetDataDisplay(iRow, fcolent.temp_id)).ToString & ") AND (slipid=" & Val(.GetDataDisplay(iRow, fcolent.slipid)).ToString & ")"
                                        tmpstr = "update garretra_agency set tallied=@tallied,slips=@slipno where " & fstr & "; commit;"
                                        ExecuteSlipUpdate(tmpstr, LEDGER_TALLIED, pslipno.ToString)
                                    End If
                                End If
                        End Select
                    Else
                        ' Rows without an amount are never inserted, but their stored records are
                        ' still tagged with this slip.
                        Select Case Val(.GetDataDisplay(iRow, fcolent.typeid))
                            Case 0
                                tmpstr = "UPDATE garretra_agency SET Tallied=@tallied,Slips=@slipno WHERE (BillID=" & Val(.GetDataDisplay(iRow, fcolent.billid)) & ") AND (MenuType BETWEEN 10000 AND 10001);"
                                ExecuteSlipUpdate(tmpstr, LEDGER_TALLIED, pslipno)
                            Case Else
                                fstr = "(MenuType BETWEEN 3001 AND " & MENU_TYPE.ToString() & ") AND (bcd=" & Val(.GetDataDisplay(iRow, fcolent.temp_id)).ToString & ") AND (slipid=" & Val(.GetDataDisplay(iRow, fcolent.slipid)).ToString & ")"
                                ' Bill-independent records of a row with no amount get both
                                ' cramount and dramount set to 0, so clearing an amount in the
                                ' grid clears it in the ledger.
                                tmpstr = "UPDATE garretra_agency SET Tallied=@tallied,Slips=@slipno,cramount=0,dramount=0 WHERE " & fstr & ";"
                                ExecuteSlipUpdate(tmpstr, LEDGER_TALLIED, pslipno.ToString)
                        End Select
                    End If

                Next
            End With

            Return True
        Catch ex As Exception
            SaveGARRETRATransactions = False
            XtraMessageBox.Show("[SaveGARRETRATransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally

        End Try
    End Function
    Private Sub ExecuteSlipUpdate(ByVal sql As String, ByVal tallied As String, ByVal slipno As String)
        Dim opened As Boolean = False
        Using cmd As New MySqlCommand(sql, _CONN)
            cmd.Parameters.AddWithValue("@tallied", tallied)
            cmd.Parameters.AddWithValue("@slipno", slipno)
            Try
                ' opened records whether this call opened the connection, so the Finally block
                ' closes only a connection it opened itself.
                If _CONN.State = ConnectionState.Closed Then
                    _CONN.Open()
                    opened = True
                End If
                cmd.ExecuteNonQuery()
            Finally
                If opened Then _CONN.Close()
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' A non-blank oldSerial is returned unchanged. For typeid -1, the newest esrno starting with p
    ''' and today's day is looked up, and when none exists the series starts at P, the day and .001;
    ''' for example, the 7th gives P07.001. On an error the result is 0000000.
    ''' </summary>
    Private Function GenerateEntrySerial(ByVal EntryType As String, ByVal typeid As Integer, ByVal oldSerial As String) As String
        GenerateEntrySerial = ""
        Dim tmpSql As String = "", tmpstr As String = ""
        Dim tmpDt As New DataTable
        ' The day of the month is padded to two digits, so the 7th gives "07" and the search
        ' pattern becomes p07%.
        Dim strDAY As String = Now.Day.ToString("00")
        Try
            If oldSerial.Trim.Length > 0 Then
                GenerateEntrySerial = oldSerial
            Else
                Select Case typeid
                    Case -1
                        tmpSql = "select esrno from recdtrn_trans_ag where esrno like 'p" & strDAY & "%' order by esrno desc limit 1;"
                        tmpDt = _SERVICES.ExecuteQuery(tmpSql, _CONN).Tables(0)
                        If tmpDt.Rows.Count > 0 Then

                        Else

                            GenerateEntrySerial = "P" & strDAY & ".001"
                        End If
                    Case Else

                End Select
            End If
        Catch ex As Exception
            GenerateEntrySerial = "0000000"
            XtraMessageBox.Show("[GenerateEntrySerial]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The table is disposed on every path, including after an error.
            tmpDt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Posts ledger entries for a slip only when garretra_agency has no row with that slipid. In
    ''' that case it posts one entry per recdtrn_ag row, built from grid row mrow and taking the
    ''' voucher number, company, menu type and creation date from the recdtrn_ag row. If rows
    ''' already exist, it only shows a message.
    ''' </summary>
    Private Sub Save_GARRETRA_Missing_VHRS(ByVal pslipid As Integer, ByVal pslipno As String, ByVal newslipid As Integer, ByVal mrow As Integer)
        Dim tmpSql As String = ""
        Dim tmpGarretraReg As New DataTable
        Dim tmpGarretraTrn As New DataTable
        Dim tmpBoolTran As Boolean = False
        Try
            ' Ledger rows already stored under pslipid decide whether anything is posted, and
            ' recdtrn_ag rows are read where TrnasID equals pslipid.
            tmpSql = "SELECT * FROM garretra_agency WHERE slipid=" & pslipid & ";"
            Using _da As New MySqlDataAdapter(tmpSql, _CONN)
                _da.Fill(tmpGarretraReg)
            End Using
            tmpSql = "SELECT * FROM recdtrn_ag WHERE TrnasID=" & pslipid & ";"
            Using _da As New MySqlDataAdapter(tmpSql, _CONN)
                _da.Fill(tmpGarretraTrn)
            End Using
            If tmpGarretraReg.Rows.Count <= 0 Then
                ''save to garretra actually by processing
                With flx_entry
                    For Each tmpdr As DataRow In tmpGarretraTrn.Rows
                        ' typeid is read from the same grid row mrow for every recdtrn_ag row, so
                        ' each of them takes the same branch and posts the same grid amount. With
                        ' typeid 0, nothing is posted.
                        Select Case Val(.GetDataDisplay(mrow, fcolent.typeid))
                            Case 0
                            Case -1
                                ' The voucher number, company, menu type and creation date come
                                ' from the recdtrn_ag row. The entry date and cheque dates come
                                ' from grid row mrow, and pslipid is passed in the position where
                                ' SaveGARRETRATransactions passes newtransid.
                                _SERVICES.SaveGARRETRATransaction_Agency(tmpdr("VoucherNo"), Val(flx_entry.Tag), "", Val(TXT_SUPPLIER.Tag), Val(TXT_CUSTOMER.Tag), tmpdr("CompanyID"), tmpdr("mnuType"), Date.Parse(.GetDataDisplay(mrow, fcolent.bchqdt)), Val(.GetDataDisplay(mrow, fcolent.amt)), 0, .GetDataDisplay(mrow, fcolent.bchq), Date.Parse(.GetDataDisplay(mrow, fcolent.bchqdt)), 0, 0, 0, .GetDataDisplay(mrow, fcolent.remTerms).ToUpper(), LEDGER_TALLIED, USER_ID, pslipno.ToString, Date.Parse(.GetDataDisplay(mrow, fcolent.bchqdt)), "", 0, 0, 0, 0, 0, AC_YEAR, True, _CONN, Format(Date.Parse(tmpdr("CreatedOn")), "yyyy/MM/dd"), pslipid, 0, False, 0, False, 0, "")
                                tmpBoolTran = True

                            Case Else
                                Dim tmpadvance As Boolean = False
                                ' Here only ADD passes False as the advance flag, which is a
                                ' narrower set than the four values SaveGARRETRATransactions
                                ' accepts; anything else passes True.
                                Select Case .Item(mrow, fcolent.ALBehavior).ToString.ToUpper
                                    Case "add".ToUpper
                                        tmpadvance = False
                                    Case Else
                                        tmpadvance = True
                                End Select
                                _SERVICES.SaveGARRETRATransaction_Agency(tmpdr("VoucherNo"), Val(flx_entry.Tag), "", Val(TXT_SUPPLIER.Tag), Val(TXT_CUSTOMER.Tag), tmpdr("CompanyID"), tmpdr("mnuType"), Date.Parse(.GetDataDisplay(mrow, fcolent.bchqdt)), Val(.GetDataDisplay(mrow, fcolent.amt)), 0, .GetDataDisplay(mrow, fcolent.bchq), Date.Parse(.GetDataDisplay(mrow, fcolent.bchqdt)), 0, 0, 0, .GetDataDisplay(mrow, fcolent.remTerms).ToUpper(), LEDGER_TALLIED, USER_ID, pslipno.ToString, Date.Parse(.GetDataDisplay(mrow, fcolent.bchqdt)), "", Val(.GetDataDisplay(mrow, fcolent.ALTransID)), Val(.GetDataDisplay(mrow, fcolent.rate)), Val(.GetDataDisplay(mrow, fcolent.onamt)), 0, 0, AC_YEAR, tmpadvance, _CONN, Format(Date.Parse(tmpdr("CreatedOn")), "yyyy/MM/dd"), pslipid, 0, False, 0, False, 0, "")
                                tmpBoolTran = True
                        End Select
                    Next
                    If tmpBoolTran Then

                    End If
                End With
            Else
                XtraMessageBox.Show("Slip ID existed in GARRETRA but this entry does not exist in this Slip ID.", "Information to Anand", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[Save_GARRETRA_Missing_VHRS]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            tmpGarretraTrn.Dispose()
            tmpGarretraReg.Dispose()
        End Try
    End Sub
    'BILLS
    Private Function GetBillPCS(ByVal billid As Integer) As Integer
        ' Searches column fcolbills.billid of flx_bills from row 1 for the bill id and returns
        ' that row's pcs. It returns 0 when the grid holds only the header row or the bill is not
        ' found.
        GetBillPCS = 0
        Dim tmpR As Integer = 0
        Try
            With flx_bills
                If .Rows.Count <= 1 Then Exit Function
                tmpR = .FindRow(billid.ToString, 1, fcolbills.billid, False, True, False)
                If tmpR > 0 Then GetBillPCS = Val(.GetDataDisplay(tmpR, fcolbills.pcs))
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetBillPCS]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetBillPCS but returns the qty column as a Double, so fractional quantities are
    ''' kept.
    ''' </summary>
    Private Function GetBillQTY(ByVal billid As Integer) As Double
        GetBillQTY = 0
        Dim tmpR As Integer = 0
        Try
            With flx_bills
                If .Rows.Count <= 1 Then Exit Function
                tmpR = .FindRow(billid.ToString, 1, fcolbills.billid, False, True, False)
                If tmpR > 0 Then GetBillQTY = Val(.GetDataDisplay(tmpR, fcolbills.qty))
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetBillQTY]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetBillPCS for the days column, but the value is read as a Double and then
    ''' returned as an Integer.
    ''' </summary>
    Private Function GetBillDAYS(ByVal billid As Integer) As Integer
        GetBillDAYS = 0
        Dim b_DAYS As Double = 0, tmpR As Integer = 0
        Try
            With flx_bills
                If .Rows.Count <= 1 Then Exit Function
                tmpR = .FindRow(billid.ToString, 1, fcolbills.billid, False, True, False)
                If tmpR > 0 Then b_DAYS = Val(.GetDataDisplay(tmpR, fcolbills.days))
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetBillDAYS]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' The Double is converted to the Integer result with rounding to even, so 12.5 days
        ' becomes 12 and 13.5 becomes 14.
        GetBillDAYS = b_DAYS
    End Function
    ''' <summary>
    ''' Takes the bchqdt of the first typeid 0 row in flx_entry and returns the whole days from it
    ''' to TXT_DD_DATE. For example, a date ten days before the due date gives 10, and a due date
    ''' earlier than the bill date gives a negative count.
    ''' </summary>
    Private Function GetBillDAYS() As Integer
        GetBillDAYS = 0
        Dim b_DT As Date = Nothing
        Try
            With flx_entry
                For iRow As Integer = 1 To .Rows.Count - 1
                    ' This reads the raw cell value with GetData rather than the displayed text.
                    If Val(.GetData(iRow, fcolent.typeid)) = 0 Then
                        b_DT = Date.Parse(.GetData(iRow, fcolent.bchqdt))
                        Exit For
                    End If
                Next
            End With
            ' b_DT keeps its default value when no typeid 0 row exists, so the count is skipped
            ' and the result stays 0.
            If b_DT <> Nothing Then GetBillDAYS = DateDiff(DateInterval.Day, b_DT, Date.Parse(TXT_DD_DATE.Text))
        Catch ex As Exception
            ' A bad date in either place returns 0 after the message is shown.
            GetBillDAYS = 0
            XtraMessageBox.Show("[GetBillDate]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

End Class
