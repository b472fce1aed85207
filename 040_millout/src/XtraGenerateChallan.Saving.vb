' Saves automatically generated mill outward challans from the taka grid of a grey purchase.
' PrepareToSaveData runs one pass per challan: GetNextVisibleColumn picks a grid column,
' GetTotalPiecesMeters totals it, SaveMaster reserves a voucher number and inserts the billmaster
' row, SaveTransaction adds one btrans line, and SaveTakaTransaction inserts one takas row per
' grid row. All steps share the form's mysqlConn connection and the purchase values in the gpurch_
' fields. The line and taka inserts need the master id returned by SaveMaster. In single-challan
' mode every visible column goes into one challan; otherwise each pass uses only the next visible
' column.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Printing
Imports RaldaDor

Partial Public Class XtraGenerateChallan
    Inherits DevExpress.XtraEditors.XtraForm

    '--Services

    '--Settings

    '--Printing
    ''' <summary>
    ''' This method is used to save both the master and transaction details.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' Version    : 1.0
    ''' Created on : 06/Jun/2023
    ''' </remarks>
    Private Function PrepareToSaveData() As Boolean
        ' Each pass sets this to True only when all three inserts succeed, so the result reflects
        ' the last pass. When the challan count parses to zero or less, the loop never runs and
        ' False is returned.
        Dim gbSaved As Boolean = False
        Dim gbSingleChallan As Boolean = False
        Dim giStartVisibleColumn As Integer = 0
        Dim giMasterBillID As Integer = 0
        Dim gsChallanNumber As String = ""
        ' The menu type kept in the outward combo's Tag is written to both billmaster and btrans,
        ' and is also used for voucher numbering and the action log.
        Dim giMenuType As Integer = CInt(CmbOutwardMenu.Tag)
        Dim giPieces As Integer = 0
        Dim gdMeters As Double = 0
        Dim gdNetAmount As Double = 0
        Dim CWait As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle = Nothing

        Try
            ' The overlay stays up for the whole loop, and the Finally block closes it whether the
            ' save succeeds, fails or throws.
            CWait = garretraComon.ShowProgressPanel(Me)
            ' The first combo entry selects single-challan mode, in which a pass gathers every
            ' visible column rather than only the current one.
            gbSingleChallan = (CmbNoOfChallans.SelectedIndex = 0)
            ' The number of passes comes from the combo text through Val, so the text "3" gives
            ' three challans. A failure in any step stops the loop, and nothing here undoes rows
            ' inserted by earlier passes or by earlier steps of the failing pass.
            For ii As Integer = 1 To CInt(Val(CmbNoOfChallans.Text)) Step 1
                ' Starting from 0, the search begins at column 1, and each later pass starts after
                ' the previous column. With visible columns 1, 3 and 5, three passes use 1, 3 and
                ' 5.
                giStartVisibleColumn = GetNextVisibleColumn(giStartVisibleColumn)
                GetTotalPiecesMeters(gbSingleChallan, giStartVisibleColumn, giPieces, gdMeters)
                ' The amount is rounded to two places with midpoints away from zero. For example,
                ' 20.5 meters at rate 0.25 gives 5.125, which is stored as 5.13 rather than the
                ' banker's 5.12.
                gdNetAmount = Math.Round(gdMeters * gpurch_rate, 2, MidpointRounding.AwayFromZero)
                ' SaveMaster fills gsChallanNumber ByRef, and it is then reused for the taka rows
                ' and the voucher grid. A returned id of 0 means the master insert failed.
                giMasterBillID = SaveMaster(giMenuType, giPieces, gdMeters, gdNetAmount, gsChallanNumber)
                If giMasterBillID > 0 Then
                    ' The action is logged as soon as the master row exists, before the line and
                    ' taka rows are written.
                    garretraComon.WriteActionLog(MdiParent, company_id, user_id, giMasterBillID, giMenuType, Enumerations.LogActions.Add, mysqlConn, "Auto mill outward challan from grey purchase")
                    If SaveTransaction(giMasterBillID, giMenuType, giPieces, gdMeters, gdNetAmount) Then
                        If SaveTakaTransaction(giMasterBillID, gsChallanNumber, gbSingleChallan, giStartVisibleColumn) Then
                            ' Shows the generated challan number in the first row of the voucher
                            ' grid, under the same column index this pass used in the taka grid.
                            FlxVouchers.Item(0, giStartVisibleColumn) = gsChallanNumber
                            gbSaved = True
                            ' Printing happens per challan inside the loop, and only after that
                            ' challan's taka rows are saved.
                            If CheckPrint.Checked Then PrintChallan(giMasterBillID)
                        Else
                            gbSaved = False
                            Exit For
                        End If
                    Else
                        gbSaved = False
                        Exit For
                    End If
                Else
                    gbSaved = False
                    Exit For
                End If
            Next
        Catch ex As Exception
            gbSaved = False
            ' Exceptions rethrown by GetTotalPiecesMeters arrive here after that method has
            ' already shown its own message, so the user sees two messages.
            XtraMessageBox.Show("[PrepareToSaveData]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            garretraComon.CloseProgressPanel(CWait)
        End Try

        Return gbSaved
    End Function
    ''' <summary>
    ''' This method is used to save the master transaction.
    ''' </summary>
    ''' <param name="menuType">This parameter specifies the menu type of the challan.</param>
    ''' <param name="totalpices">This parameter specifies the total pieces.</param>
    ''' <param name="totalmeters">This parameter specifies the total meters.</param>
    ''' <param name="netamount">This parameter specifies the net amount.</param>
    ''' <param name="challanno">This parameter contains the generated voucher number and used to return the selected challan number from generated vouchers to the user.</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Version    : 1.0
    ''' Created on : 07/Jun/2023
    ''' </remarks>
    Private Function SaveMaster(menuType As Integer, totalpices As Integer, totalmeters As Double, netamount As Double, ByRef challanno As String) As Integer
        Dim giMasterBillID As Integer = 0
        Dim gsQuery As String = ""
        Dim giParams() As String
        Dim giVoucherNo As Integer = 0

        Try
            '--Generate new Voucher No.
            driveSerial = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
            ' The service result is split on semicolons into three parts: the numeric voucher
            ' number, the challan number text, and a reservation id that is kept in the form's Tag
            ' for the Finally block.
            giParams = garretraServices.GenerateVoucherNumber(Services.VoucherFor.Bill, driveSerial, menuType, company_id, mysqlConn, 0).Split(";"c)
            giVoucherNo = CInt(giParams(0))
            challanno = giParams(1)
            Tag = Int32.Parse(giParams(2))

            ' The master key is read from billmaster's trnasid column before the insert, and it is
            ' the value returned to the caller as the bill id.
            giMasterBillID = CInt(garretraComon.GetMaxNo("billmaster", "trnasid", mysqlConn, ""))
            gsQuery = "insert into billmaster " +
                       "(trnasid,voucherno,coid,menutype,mnuactransid,actrnasid,bill,challn,billdate," +
                       "netamount,userid,createdon,eptid,gamt,tot_pcs,tot_qty,chdt,gcode,billno,ce1form,remarks) " +
                       "values (@trnasid,@voucherno,@coid,@menutype,@mnuactransid,@actrnasid,@bill,@challn,@billdate," +
                       "@netamount,@userid,@createdon,@eptid,@gamt,@tot_pcs,@tot_qty,@chdt,@gcode,@billno,@ce1form,@remarks);"

            Using gcmdBillMaster As New MySqlCommand(gsQuery, mysqlConn)
                gcmdBillMaster.CommandTimeout = mysqlConn.ConnectionTimeout
                gcmdBillMaster.Parameters.AddWithValue("@trnasid", giMasterBillID)
                gcmdBillMaster.Parameters.AddWithValue("@voucherno", giVoucherNo)
                gcmdBillMaster.Parameters.AddWithValue("@coid", company_id)
                gcmdBillMaster.Parameters.AddWithValue("@menutype", menuType)
                ' The book account comes from TxtBookAccount.Tag. The receiving party comes from
                ' LookupSendTo.EditValue, which fills both actrnasid and gcode.
                gcmdBillMaster.Parameters.AddWithValue("@mnuactransid", TxtBookAccount.Tag)
                gcmdBillMaster.Parameters.AddWithValue("@actrnasid", LookupSendTo.EditValue)
                ' The challan number fills both bill and challn, while billno gets only its digits
                ' as an integer through GetNumeralBillNo.
                gcmdBillMaster.Parameters.AddWithValue("@bill", challanno)
                gcmdBillMaster.Parameters.AddWithValue("@challn", challanno)
                ' Dates are sent as "yyyy/MM/dd" strings. If TxtDate.EditValue does not parse as a
                ' date, the exception skips the insert and 0 is returned.
                gcmdBillMaster.Parameters.AddWithValue("@billdate", DateTime.Parse(CStr(TxtDate.EditValue)).ToString("yyyy/MM/dd"))
                gcmdBillMaster.Parameters.AddWithValue("@netamount", netamount)
                gcmdBillMaster.Parameters.AddWithValue("@userid", user_id)
                ' createdon holds only the current date, with no time of day.
                gcmdBillMaster.Parameters.AddWithValue("@createdon", Now.ToString("yyyy/MM/dd"))
                gcmdBillMaster.Parameters.AddWithValue("@eptid", challanEptId)
                ' gamt and netamount both receive the same rounded amount from PrepareToSaveData.
                gcmdBillMaster.Parameters.AddWithValue("@gamt", netamount)
                gcmdBillMaster.Parameters.AddWithValue("@tot_pcs", totalpices)
                gcmdBillMaster.Parameters.AddWithValue("@tot_qty", totalmeters)
                gcmdBillMaster.Parameters.AddWithValue("@chdt", DateTime.Parse(CStr(TxtDate.EditValue)).ToString("yyyy/MM/dd"))
                gcmdBillMaster.Parameters.AddWithValue("@gcode", LookupSendTo.EditValue)
                gcmdBillMaster.Parameters.AddWithValue("@billno", GetNumeralBillNo(challanno))
                gcmdBillMaster.Parameters.AddWithValue("@ce1form", "DIRECT_OUT")
                gcmdBillMaster.Parameters.AddWithValue("@remarks", TxtRemark.Text.Trim)
                gcmdBillMaster.ExecuteNonQuery()
                gcmdBillMaster.Parameters.Clear()
            End Using
        Catch ex As Exception
            ' Returning 0 makes PrepareToSaveData stop, and the Finally block still releases the
            ' reservations.
            giMasterBillID = 0
            XtraMessageBox.Show("[SaveMaster]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            giParams = Nothing
            'release voucher reservation
            garretraServices.ReleaseVoucherReservation(CInt(Tag), driveSerial, mysqlConn)
            ' Edit-mode reservations are released with the same Tag id and drive serial as the
            ' voucher reservation, on success and on failure alike.
            garretraServices.ReleaseEditModeReserveations(CInt(Tag), driveSerial, menuType, mysqlConn)
        End Try

        Return giMasterBillID
    End Function
    ''' <summary>
    ''' This method is used to save the transaction.
    ''' </summary>
    ''' <param name="masterbillid">This parameter specify the key master field value.</param>
    ''' <param name="menutype">This parameter specifies the menu type of the challan.</param>
    ''' <param name="pieces">This parameter specifies the total pieces.</param>
    ''' <param name="meters">This parameter specifies the total meters.</param>
    ''' <param name="amount">This parameter specifies the total amount.</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Version    : 1.0
    ''' Created on : 06/Jun/2023
    ''' </remarks>
    Private Function SaveTransaction(masterbillid As Integer, menutype As Integer, pieces As Integer, meters As Double, amount As Double) As Boolean
        Dim gbSaved As Boolean = False
        Dim gsTransID As String = ""
        Dim gsQuery As String = ""

        Try
            gsQuery = "insert into btrans " +
                        "(trnasid,billtransid,pur_bill_id,srno,desc1,dpcs,dqty," +
                        "pcs,qty,spcs,sqty,rate,acitemrate,amount,itemcode," +
                        "companyid,billdt,vatpercentage,hsncode,party,menu_type,per,party_id,taka,pur_voucher) " +
                        "values (@trnasid,@billtransid,@pur_bill_id,@srno,@desc1,@dpcs,@dqty," +
                        "@pcs,@qty,@spcs,@sqty,@rate,@acitemrate,@amount,@itemcode," +
                        "@companyid,@billdt,@vatpercentage,@hsncode,@party,@menu_type,@per,@party_id,@taka,@pur_voucher);"
            ' The line key is the master id zero-padded to 12 digits plus a 3-digit serial, so
            ' master id 57 gives "000000000057.001". The serial is always 001 because each challan
            ' gets exactly one btrans line.
            gsTransID = Format(masterbillid, Replace(Space(12), " ", "0")) + "." + Format(1, Replace(Space(3), " ", "0"))
            Using gcmdBillTrans As New MySqlCommand(gsQuery, mysqlConn)
                gcmdBillTrans.CommandTimeout = mysqlConn.ConnectionTimeout
                gcmdBillTrans.Parameters.AddWithValue("@trnasid", gsTransID)
                gcmdBillTrans.Parameters.AddWithValue("@billtransid", masterbillid)
                ' Purchase-side values (bill id, rate, GST rate, HSN code and voucher) come from
                ' the form's gpurch_ fields and tie this outward line to the grey purchase.
                gcmdBillTrans.Parameters.AddWithValue("@pur_bill_id", gpurch_billid)
                gcmdBillTrans.Parameters.AddWithValue("@srno", 1)
                gcmdBillTrans.Parameters.AddWithValue("@desc1", TxtItemName.Text)
                ' The d, s and plain piece and quantity columns all get the same totals from
                ' GetTotalPiecesMeters.
                gcmdBillTrans.Parameters.AddWithValue("@dpcs", pieces)
                gcmdBillTrans.Parameters.AddWithValue("@dqty", meters)
                gcmdBillTrans.Parameters.AddWithValue("@pcs", pieces)
                gcmdBillTrans.Parameters.AddWithValue("@qty", meters)
                gcmdBillTrans.Parameters.AddWithValue("@spcs", pieces)
                gcmdBillTrans.Parameters.AddWithValue("@sqty", meters)
                gcmdBillTrans.Parameters.AddWithValue("@rate", gpurch_rate)
                gcmdBillTrans.Parameters.AddWithValue("@acitemrate", gpurch_rate)
                gcmdBillTrans.Parameters.AddWithValue("@amount", amount)
                gcmdBillTrans.Parameters.AddWithValue("@itemcode", TxtItemName.Tag)
                gcmdBillTrans.Parameters.AddWithValue("@companyid", company_id)
                gcmdBillTrans.Parameters.AddWithValue("@billdt", DateTime.Parse(CStr(TxtDate.EditValue)).ToString("yyyy/MM/dd"))
                gcmdBillTrans.Parameters.AddWithValue("@vatpercentage", gpurch_gstrate)
                gcmdBillTrans.Parameters.AddWithValue("@hsncode", gpurch_hsncode)
                gcmdBillTrans.Parameters.AddWithValue("@party", TxtWeaver.Text)
                gcmdBillTrans.Parameters.AddWithValue("@menu_type", menutype)
                ' The per column is fixed to "M", and the amount was computed as meters times
                ' gpurch_rate.
                gcmdBillTrans.Parameters.AddWithValue("@per", "M")
                gcmdBillTrans.Parameters.AddWithValue("@party_id", TxtWeaver.Tag)
                gcmdBillTrans.Parameters.AddWithValue("@taka", 1)
                gcmdBillTrans.Parameters.AddWithValue("@pur_voucher", gpurch_voucher)
                gcmdBillTrans.ExecuteNonQuery()
                gcmdBillTrans.Parameters.Clear()
            End Using
            ' True is set only after ExecuteNonQuery completes. Any exception shows a message and
            ' returns False, which ends the caller's loop.
            gbSaved = True
        Catch ex As Exception
            gbSaved = False
            XtraMessageBox.Show("[SaveTransaction]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return gbSaved
    End Function
    ''' <summary>
    ''' This method is used to save the taka details of the transaction.
    ''' </summary>
    ''' <param name="masterbillid">This parameter specify the key master field value.</param>
    ''' <param name="challannumber">This parameter specifies the challan number to be fetched.</param>
    ''' <param name="singlechallan">This parameter specifies that its going be a single challan or not.</param>
    ''' <param name="gridcolumnindex">This parameter specifies the index of the meters column from where the takas will fetch.</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Version    : 1.0
    ''' Created on : 06/Jun/2023
    ''' </remarks>
    Private Function SaveTakaTransaction(masterbillid As Integer, challannumber As String, singlechallan As Boolean, gridcolumnindex As Integer) As Boolean
        Dim gbSaved As Boolean = False
        Dim gsQuery As String = ""
        Dim gsTakaID As String = ""
        Dim giDPcs As Integer = 0
        Dim gdDQty As Double = 0
        Dim gsContakaRow As String = ""
        Dim giCount As Integer = 0
        Dim giTakaRecordID As Integer = 0
        Dim gdAmount As Double = 0

        Try
            gsQuery = "insert into takas " +
                      "(trnasid,trtype,takarow,ubillid,uid,contakarow,taka,itemcode,billid," +
                      "dpcs,dqty,spcs,sqty,pcs,qty,rate,amount,pchaln) " +
                      "values (@trnasid,@trtype,@takarow,@ubillid,@uid,@contakarow,@taka,@itemcode,@billid," +
                      "@dpcs,@dqty,@spcs,@sqty,@pcs,@qty,@rate,@amount,@pchaln);"
            ' Both branches insert one takas row per grid row for the columns they read. They
            ' reuse one command and clear its parameters after each execute so the same names can
            ' be added again.
            With FlxTakas
                Using gcmdTaka As New MySqlCommand(gsQuery, mysqlConn)
                    gcmdTaka.CommandTimeout = mysqlConn.ConnectionTimeout
                    If singlechallan Then
                        ' Single-challan mode walks every visible column from 1 upward, so all
                        ' takas land under one master id. giCount keeps counting across columns,
                        ' which keeps the suffixes unique within the challan.
                        For ColumnsIndex As Integer = 1 To .Cols.Count - 1
                            If .Cols(ColumnsIndex).Visible Then
                                For RowsIndex As Integer = 0 To .Rows.Count - 1
                                    ' The record id is looked up again for each row, after the
                                    ' previous row's insert has run.
                                    giTakaRecordID = CInt(garretraComon.GetMaxNo("takas", "trnasid", mysqlConn, ""))
                                    giCount += 1
                                    ' The taka key pads the master id to 15 digits and adds a
                                    ' 3-digit running count, so master 57 with its third taka
                                    ' gives "000000000000057.003". The same string goes to takarow
                                    ' and uid, and a count above 999 prints with four digits.
                                    gsTakaID = Format(masterbillid, Replace(Space(15), " ", "0")) + "." + Format(giCount, Replace(Space(3), " ", "0"))
                                    giDPcs = 1
                                    ' The meter value sits in the chosen column and the linked row
                                    ' reference in the column just to its right, so each meter
                                    ' column needs a companion column at index+1. A blank or
                                    ' non-numeric meter cell makes CDbl throw, and the method
                                    ' returns False.
                                    gdDQty = CDbl(.Item(RowsIndex, ColumnsIndex))
                                    gsContakaRow = CStr(.Item(RowsIndex, ColumnsIndex + 1))
                                    ' Each taka amount is rounded on its own, so the takas' sum
                                    ' can differ from the master total. Two takas of 20.5 meters
                                    ' at 0.25 give 5.13 each, or 10.26 together, while the master
                                    ' computes 41 × 0.25 = 10.25.
                                    gdAmount = Math.Round(gdDQty * gpurch_rate, 2, MidpointRounding.AwayFromZero)
                                    gcmdTaka.Parameters.AddWithValue("@trnasid", giTakaRecordID)
                                    ' Every row records a piece count of 1 with trtype "GOUT", and
                                    ' ubillid points back to the purchase bill through
                                    ' gpurch_billid.
                                    gcmdTaka.Parameters.AddWithValue("@trtype", "GOUT")
                                    gcmdTaka.Parameters.AddWithValue("@takarow", gsTakaID)
                                    gcmdTaka.Parameters.AddWithValue("@ubillid", gpurch_billid)
                                    gcmdTaka.Parameters.AddWithValue("@uid", gsTakaID)
                                    gcmdTaka.Parameters.AddWithValue("@contakarow", gsContakaRow)
                                    gcmdTaka.Parameters.AddWithValue("@taka", 1)
                                    gcmdTaka.Parameters.AddWithValue("@itemcode", TxtItemName.Tag)
                                    gcmdTaka.Parameters.AddWithValue("@billid", masterbillid)
                                    gcmdTaka.Parameters.AddWithValue("@dpcs", giDPcs)
                                    gcmdTaka.Parameters.AddWithValue("@dqty", gdDQty)
                                    gcmdTaka.Parameters.AddWithValue("@spcs", giDPcs)
                                    gcmdTaka.Parameters.AddWithValue("@sqty", gdDQty)
                                    gcmdTaka.Parameters.AddWithValue("@pcs", giDPcs)
                                    gcmdTaka.Parameters.AddWithValue("@qty", gdDQty)
                                    gcmdTaka.Parameters.AddWithValue("@rate", gpurch_rate)
                                    gcmdTaka.Parameters.AddWithValue("@amount", gdAmount)
                                    gcmdTaka.Parameters.AddWithValue("@pchaln", challannumber)
                                    gcmdTaka.ExecuteNonQuery()
                                    gcmdTaka.Parameters.Clear()
                                Next
                            End If
                        Next
                    Else
                        ' Multi-challan mode reads only the column passed in by the caller, which
                        ' is the same column GetTotalPiecesMeters totalled for this pass.
                        For RowsIndex As Integer = 0 To .Rows.Count - 1
                            giTakaRecordID = CInt(garretraComon.GetMaxNo("takas", "trnasid", mysqlConn, ""))
                            giCount += 1
                            gsTakaID = Format(masterbillid, Replace(Space(15), " ", "0")) + "." + Format(giCount, Replace(Space(3), " ", "0"))
                            giDPcs = 1
                            gdDQty = CDbl(.Item(RowsIndex, gridcolumnindex))
                            gsContakaRow = CStr(.Item(RowsIndex, gridcolumnindex + 1))
                            gdAmount = Math.Round(gdDQty * gpurch_rate, 2, MidpointRounding.AwayFromZero)
                            gcmdTaka.Parameters.AddWithValue("@trnasid", giTakaRecordID)
                            gcmdTaka.Parameters.AddWithValue("@trtype", "GOUT")
                            gcmdTaka.Parameters.AddWithValue("@takarow", gsTakaID)
                            gcmdTaka.Parameters.AddWithValue("@ubillid", gpurch_billid)
                            gcmdTaka.Parameters.AddWithValue("@uid", gsTakaID)
                            gcmdTaka.Parameters.AddWithValue("@contakarow", gsContakaRow)
                            gcmdTaka.Parameters.AddWithValue("@taka", 1)
                            gcmdTaka.Parameters.AddWithValue("@itemcode", TxtItemName.Tag)
                            gcmdTaka.Parameters.AddWithValue("@billid", masterbillid)
                            gcmdTaka.Parameters.AddWithValue("@dpcs", giDPcs)
                            gcmdTaka.Parameters.AddWithValue("@dqty", gdDQty)
                            gcmdTaka.Parameters.AddWithValue("@spcs", giDPcs)
                            gcmdTaka.Parameters.AddWithValue("@sqty", gdDQty)
                            gcmdTaka.Parameters.AddWithValue("@pcs", giDPcs)
                            gcmdTaka.Parameters.AddWithValue("@qty", gdDQty)
                            gcmdTaka.Parameters.AddWithValue("@rate", gpurch_rate)
                            gcmdTaka.Parameters.AddWithValue("@amount", gdAmount)
                            gcmdTaka.Parameters.AddWithValue("@pchaln", challannumber)
                            gcmdTaka.ExecuteNonQuery()
                            gcmdTaka.Parameters.Clear()
                        Next
                    End If
                End Using
            End With
            gbSaved = True
        Catch ex As Exception
            gbSaved = False
            XtraMessageBox.Show("[SaveTakaTransaction]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return gbSaved
    End Function
    ''' <summary>
    ''' This method is used to get the total pieces and meters.
    ''' </summary>
    ''' <param name="singlechallan">This parameter specifies that its going be a single challan or not.</param>
    ''' <param name="gridcolumnindex">This parameter specifies the index of the meters column.</param>
    ''' <param name="pieces">This parameter returns the total pieces.</param>
    ''' <param name="meters">This parameter returns the total meters.</param>
    ''' <remarks>
    ''' Version    : 1.0
    ''' Created on : 07/Jun/2023
    ''' </remarks>
    Private Sub GetTotalPiecesMeters(singlechallan As Boolean, gridcolumnindex As Integer, ByRef pieces As Integer, ByRef meters As Double)
        Try
            ' Totals are reset first because the caller reuses the same variables on every pass.
            ' If a cell fails to convert, the message is shown and the exception is passed on to
            ' the caller.
            pieces = 0 : meters = 0
            With FlxTakas
                If singlechallan Then
                    ' These loops match those in SaveTakaTransaction, so the master and line
                    ' totals agree with the count and meters of the inserted takas.
                    For ColumnsIndex As Integer = 1 To .Cols.Count - 1
                        If .Cols(ColumnsIndex).Visible Then
                            For RowsIndex As Integer = 0 To .Rows.Count - 1
                                ' Every grid row counts as one piece, matching the one-piece taka
                                ' rows written later. The cell is added through implicit
                                ' conversion, so a non-numeric cell throws.
                                pieces += 1 : meters += .Item(RowsIndex, ColumnsIndex)
                            Next
                        End If
                    Next
                Else
                    For RowsIndex As Integer = 0 To .Rows.Count - 1
                        pieces += 1 : meters += .Item(RowsIndex, gridcolumnindex)
                    Next
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalPiecesMeters]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' This method is used to fetch the next visible column according to the current column.
    ''' </summary>
    ''' <param name="currentcolumn">This parameter specifies the current index of the column.</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Version    : 1.0
    ''' Created on : 07/Jun/2023
    ''' </remarks>
    Private Function GetNextVisibleColumn(currentcolumn As Integer) As Integer
        Dim gint As Integer
        Dim gintNextColumn As Integer
        gintNextColumn = 0
        Try
            With FlxTakas
                ' The search starts after currentcolumn and never returns that column, any earlier
                ' one, or column 0 as a match.
                For gint = currentcolumn + 1 To .Cols.Count - 1
                    If .Cols(gint).Visible Then
                        gintNextColumn = gint
                        Exit For
                    End If
                Next gint
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetNextVisibleColumn]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' 0 is returned when no later visible column exists or the grid access throws.
        Return gintNextColumn
    End Function
    ''' <summary>
    ''' This method is used to get the numeral part of the challan number.
    ''' </summary>
    ''' <param name="challannumber">This parameter specifies the challan number with text and numeral parts to be extracted.</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' Version    : 1.0
    ''' Created on : 26/Jun/2023
    ''' </remarks>
    Private Function GetNumeralBillNo(challannumber As String) As Integer
        ' Because of the leading "0", text with no digits, or empty text, yields 0.
        Dim gstrDummy As String = "0"
        Dim gstrNum
        Try
            ' Every digit anywhere in the trimmed text is appended, not just one run, so "CH12A3"
            ' builds "0123" and returns 123. A Nothing argument makes Trim throw, the message is
            ' shown, and 0 is returned.
            For i As Integer = 1 To challannumber.Trim().Length
                gstrNum = Mid(challannumber.Trim, i, 1)
                If IsNumeric(gstrNum) Then
                    gstrDummy = gstrDummy & gstrNum.ToString
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetNumeralBillNo]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            gstrNum = Nothing
        End Try

        ' CInt sits outside the Try, so more digits than Int32 can hold throw an OverflowException
        ' up to SaveMaster, whose handler returns 0.
        Return CInt(gstrDummy)
    End Function
    ''' <summary>
    ''' This method is used to print the generated challan.
    ''' </summary>
    ''' <param name="challanid">This parameter specifies the ID for the generated challan.</param>
    ''' <remarks>
    ''' Version    : 1.0
    ''' Created on : 07/Jun/2023
    ''' </remarks>
    Private Sub PrintChallan(challanid As Integer)
        Try
            ' A new printer object is created for each challan and released in Finally, so no
            ' settings carry over from one challan to the next.
            garretraPrinter = New frmPreview(garretraServices.GetDBPrefix) With {
                .PrintPreview = False
            }
            ' Copies come from SpinCopies and the layout from CmbLayout's text, and the challan is
            ' identified only by TransactionID.
            garretraPrinter.Copies = CInt(SpinCopies.EditValue)
            garretraPrinter.CompanyID = company_id
            garretraPrinter.PrinterName = ""
            garretraPrinter.ReportLayout = CmbLayout.Text
            garretraPrinter.NetAmount = 0
            garretraPrinter.TransactionID = challanid
            garretraPrinter.ChallanNumbers = " "

            ' The MILLCHALLAN model with table "btrans" prints from the rows just inserted under
            ' challanid. A failed print is not reported back to PrepareToSaveData, so the save
            ' still counts as done.
            If Not garretraPrinter.Print(MdiParent, Enumerations.PRINTMODEL.MILLCHALLAN, -1, mysqlConn, Nothing, "", 0, 0, 0, False, "btrans", False) Then Exit Sub
        Catch ex As Exception
            XtraMessageBox.Show("[PrintChallan]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            garretraPrinter = Nothing
        End Try
    End Sub
End Class
