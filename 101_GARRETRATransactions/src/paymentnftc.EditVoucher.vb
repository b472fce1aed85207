' Loads an existing payment voucher into the editing form and writes edits to bills back to MySQL.
' LoadVoucherFromLedger resets the menu state, prepares the grids and tables, and then calls
' LoadVoucher. LoadVoucher fills flx_main from the voucher's entries, then splits the linked
' payment rows between the bill table and the payment table. ManageBill_AL and UpdateNETAMOUNT
' work per row of flx_main, keyed by that row's rowid column. They either post an add/less line or
' recompute a bill's net amount and its two ledger rows. txt_vno uses the "For Edit" text as a
' grey prompt whenever it holds no number.
Imports MySql.Data.MySqlClient

Partial Public Class paymentnftc
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region


    ''' <summary>
    ''' The voucher number is read from txt_vno rather than from the argument. Grid row 1's rowid
    ''' and the slip tag then select the linked payment rows.
    ''' </summary>
    Private Sub LoadVoucher(vhno As Integer)

        ' Both tables are created up front, so the Dispose calls in Finally always have an object,
        ' even when the fetch throws.
        Dim dtbleAL As New DataTable
        Dim dtblePT As New DataTable
        Dim RowIndex As Integer = 0
        DTABLE_BILLS.Clear()
        DTBLE_PAYMENTS.Clear()
        ALIST_BILLS.Clear()
        Try

            Cursor = Cursors.WaitCursor

            ' A row count of 1 keeps only the fixed header row of each grid, so a reload never
            ' appends to earlier data.
            flx_main.Rows.Count = 1
            flx_bills_entries.Rows.Count = 1
            flx_old_recipts.Rows.Count = 1
            flx_pay_entry.Rows.Count = 1

            Me.Text = "Edit Payment Voucher of " & _mnuName
            dtbleAL = Services.GetVhEntries(CInt(Me.txt_vno.Text.Trim), _coid, _mnuType, conn)
            With flx_main
                ' Redraw is turned off while rows are added and turned back on after the loop,
                ' which avoids repainting the grid once per row.
                .Redraw = False

                For Each drow As DataRow In dtbleAL.Rows
                    RowIndex = .Rows.Add.Index
                    ' Every entry of a voucher shares the main account, slip and date, so the
                    ' header controls are filled from the first entry only.
                    If RowIndex = 1 Then
                        Me.txt_mainac.Text = drow("MENU_ACC")
                        Me._mnuAcName = drow("MENU_ACC")
                        Me.txt_mainac.Tag = drow("MENU_ACC_ID")
                        Me._mnuAcTransID = drow("MENU_ACC_ID")
                        txt_Slip.Text = drow("SlipNo")
                        txt_Slip.Tag = drow("TrnasID")
                        Me.DateMaskedTextBox2.Text = Format(Date.Parse(CStr(drow("TransDate"))), "dd/MM/yyyy")
                    End If

                    ' The serial number is zero-padded to three digits, for example row 7 becomes
                    ' "007".
                    .Item(RowIndex, Me.fcolMain.SrNo) = Format(RowIndex, "000")
                    .Item(RowIndex, Me.fcolMain.adjbill) = drow("PartEntry")
                    .Item(RowIndex, Me.fcolMain.amt) = drow("Amount")
                    .Item(RowIndex, Me.fcolMain.bank) = drow("BANK")
                    .Item(RowIndex, Me.fcolMain.BillNo) = drow("BNO")
                    .Item(RowIndex, Me.fcolMain.chqno) = drow("CHQ_NO")
                    .Item(RowIndex, Me.fcolMain.dates) = Format(Date.Parse(CStr(drow("CHQ_DT"))), "dd/MM/yyyy")
                    .Item(RowIndex, Me.fcolMain.Party) = drow("PARTY_ACC")
                    .Item(RowIndex, Me.fcolMain.partyid) = drow("PARTY_ACC_ID")
                    .Item(RowIndex, Me.fcolMain.remarks) = drow("Remarks")
                    .Item(RowIndex, Me.fcolMain.user_remk) = drow("Remarks")
                    .Item(RowIndex, Me.fcolMain.rowid) = drow("ROW_ID")
                    .Item(RowIndex, Me.fcolMain.trid) = drow("TrnasID")
                    .Item(RowIndex, Me.fcolMain.voucher) = drow("VoucherNo")
                    .Item(RowIndex, Me.fcolMain.slipno) = drow("SlipNo")
                    ' VoucherNo is stored twice. The oldVoucher column keeps the number as loaded,
                    ' while the voucher column can be edited later.
                    .Item(RowIndex, Me.fcolMain.oldVoucher) = drow("VoucherNo")
                    .Item(RowIndex, Me.fcolMain.acalias) = CStr(drow("ACALIAS").ToString.ToUpper)
                    .Item(RowIndex, Me.fcolMain.autopost) = drow("AUTO_POST")
                    .Item(RowIndex, Me.fcolMain.chqRetrn) = Val(drow("CHQ_RET"))
                    .Item(RowIndex, Me.fcolMain.chqret_vhid) = Val(drow("CHQRET_VHID"))
                    .Item(RowIndex, Me.fcolMain.txntype) = drow("txntype")
                    ' When instdate equals the fixed date in this comparison, the grid shows the
                    ' cheque date instead.
                    If Date.Parse(CStr(drow("instdate"))) = Date.Parse("26/05/1979") Then
                        .Item(RowIndex, Me.fcolMain.instdate) = Date.Parse(CStr(drow("chq_dt"))).ToString("dd/MM/yyyy")
                    Else
                        .Item(RowIndex, Me.fcolMain.instdate) = Date.Parse(CStr(drow("instdate"))).ToString("dd/MM/yyyy")
                    End If

                Next

                .Redraw = True
            End With
            ' The lookup uses row 1's rowid, so if the voucher had no entries, CInt of an empty
            ' cell throws and the Catch handles it.
            dtblePT = GetVhPayTransEntries(CInt(flx_main.GetDataDisplay(1, fcolMain.rowid)), CInt(txt_Slip.Tag), conn)
            For Each drow As DataRow In dtblePT.Rows
                ' TypeID 0 rows go to the bill table, and every other TypeID goes to the payment
                ' table. The flag passed to SaveDTblePayment is True only for -2.
                Select Case Val(drow("TypeID"))
                    Case 0
                        Me.SaveDTbleBills(drow)
                    Case -2
                        Me.SaveDTblePayment(drow, True)
                    Case Else
                        Me.SaveDTblePayment(drow, False)
                End Select
            Next

            ' The first voucher row is selected so the bill grid and the receipt grid can then
            ' select their own first rows.
            flx_main.Row = 1

            SetFirstBillSelected(flx_main.Row)
            SetFirstRecSelected(flx_bills_entries.Row)
            EditMode = True
        Catch ex As Exception
            Exceptions(ex.Message, "LoadVoucher")
        Finally
            dtblePT.Dispose()
            dtbleAL.Dispose()
            Cursor = Cursors.Default


        End Try

    End Sub


    ''' <summary>
    ''' Runs when txt_vno gets focus. It clears the grey "For Edit" prompt, which is compared
    ''' without regard to case, or selects a number that is already there so typing replaces it.
    ''' </summary>
    Private Sub vnoEnter()
        Try
            txt_vno.ForeColor = Color.Black

            If txt_vno.Text.Trim.ToUpper = "For Edit".ToUpper Then
                txt_vno.Text = ""
            Else
                If IsNumeric(txt_vno.Text) Then
                    txt_vno.SelectAll()
                End If

            End If


        Catch ex As Exception
            Exceptions(ex.Message, "vnoEnter")
        End Try
    End Sub


    ''' <summary>
    ''' Runs when txt_vno loses focus. Any text that is not numeric, including an empty box, is
    ''' replaced by the grey "For Edit" prompt.
    ''' </summary>
    Private Sub vnoLeave()
        Try
            If Not IsNumeric(txt_vno.Text) Then
                txt_vno.ForeColor = Color.Gray
                txt_vno.Text = "For Edit"
            Else

                txt_vno.ForeColor = Color.Black

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "vnoLeave")
        End Try
    End Sub

    Private Sub txt_vno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_vno.KeyPress
        ' Character code 13 is Enter, and sending Tab moves focus on, which triggers the field's
        ' leave handling.
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")

        End If
    End Sub

    ''' <summary>
    ''' Hands the date check to validator with this form's company, connection and menu type. If the
    ''' check throws, the result is False.
    ''' </summary>
    Private Function ValidateDate(pValue As String) As Boolean
        Dim vld As Boolean = False
        Try
            vld = validator.ValidateTrasactionDate(pValue, _coid, conn, Me._mnuType, True, False, True)
        Catch ex As Exception
            Exceptions(ex.Message, "ValidateDate")
        End Try
        Return vld

    End Function

    ''' <summary>
    ''' Only MENU_NAME is used from the result. When several rows match, the last one read sets
    ''' _mnuName. The LEFT OUTER JOIN keeps menus that have no account and reports them as 'ACCOUNT
    ''' NOT FOUND'.
    ''' </summary>
    Private Sub SetMenuDetails(pmenutype As Integer)

        Dim dta As DataTable = New DataTable
        ' pmenutype is an Integer, so putting it straight into the SQL can only add digits and a
        ' sign.
        Dim sSql As String = "SELECT IFNULL(`accountmaster`.AcName,'ACCOUNT NOT FOUND') AS ACCOUNT, `menumaster`.MenuDesc AS MENU_NAME,`menumaster`.AcTrnasID AS AC_ID FROM `menumaster` " &
                          " LEFT OUTER JOIN `accountmaster` ON (`menumaster`.AcTrnasID = `accountmaster`.TrnasID)" &
                          " WHERE `menumaster`.MenuType =" & pmenutype & ";"
        Try
            Using da As MySqlDataAdapter = New MySqlDataAdapter(sSql, conn)

                da.Fill(dta)

                For Each drow As DataRow In dta.Rows
                    Me._mnuName = drow("MENU_NAME").ToString

                Next

            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SetMenuDetails")
        Finally
            dta.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Public entry point for opening a voucher from the ledger. The order of calls matters: the
    ''' grids and data tables are prepared before LoadVoucher fills them. The slip number and
    ''' today's date set here are defaults that LoadVoucher overwrites from the first entry.
    ''' </summary>
    Public Sub LoadVoucherFromLedger(mnuType As Integer, pvoucherno As Integer)
        EditMode = True
        LOADED_FROM_LEDGER = True
        Me._mnuType = mnuType
        Me._mnuAcTransID = 0
        Me._mnuName = ""
        Me._mnuAcName = ""

        SetMenuDetails(Me._mnuType)
        ' The Integer is converted to text, and vnoLeave then sees a number, so the box stays
        ' black instead of showing the prompt.
        Me.txt_vno.Text = pvoucherno

        SetAcBalance()
        vnoLeave()
        Me.txt_Slip.Text = GenerateSlipNo()
        Me.DateMaskedTextBox2.Text = Format(Date.Now.Date, "dd/MM/yyyy")
        ShowPartyChangeWind(False)
        AlignCtrls()
        RefreshAddLess()
        InitializeGrd()
        SetDataTable()
        LoadAddLessDesc(False)
        LoadVoucher(CInt(txt_vno.Text.Trim))
        ManagePreNextButns()
        Me.Show()
        Me.txt_Slip.Focus()
        Me.txt_Slip.SelectAll()

    End Sub

    ''' <summary>
    ''' Handles one add/less line for the bill in recdrow, on a separate connection that is closed
    ''' by Using. When the bill entry's billchanged is "0", a row is inserted into
    ''' bill_add_less_trans. Otherwise the line is saved as a payment add/less transaction for the
    ''' party, cheque number and cheque date on grid row mrow.
    ''' </summary>
    Private Sub ManageBill_AL(ByVal mrow As Integer, _
                              ByVal recdrow As DataRow, _
                              ByVal newrecid As Integer, ByVal pVoucher As Integer, ByVal pbillno As String, pfullpaid As String)


        Dim chngd As Boolean = False
        Dim cmdtxt As String = ""
        Dim drowBillEntries() As DataRow = Nothing
        Dim drowBillAddLess() As DataRow = Nothing
        Dim alAmount As Double = 0

        Dim billAmount As Double = 0
        Dim prid As Integer = Val(Me.flx_main.GetDataDisplay(mrow, fcolMain.rowid))
        Try
            Cursor = Cursors.WaitCursor
            Using cnEdit As New MySqlConnection(Services.GetConnectionString)
                cnEdit.Open()
                drowBillEntries = GetbillEntries(prid, CInt(recdrow("billid")))
                drowBillAddLess = GetAddLessDetails(Convert.ToInt32(recdrow("alid")))
                ' Only the first matching bill entry is checked. An empty result throws here, and
                ' the Catch reports it.
                chngd = IIf(drowBillEntries(0)("billchanged") = "0", True, False)
                If chngd = True Then

                    alAmount = GetCurrentBillNetAmt(CInt(drowBillEntries(0)("billid")), CInt(drowBillEntries(0)("eptid")), cnEdit, billAmount)
                    ' TrnasID is the next number for the whole table, and SrNo is the next number
                    ' within this bill. PostInAccount is -1 when alacid is 0 or below, and 0
                    ' otherwise. Remark is cut to 30 characters. OutPutAmount adds or subtracts
                    ' amt depending on alBehavior: with a returned value of 1000 and amt 50, ADD
                    ' gives 1050 and any other behavior gives 950.
                    cmdtxt = "INSERT INTO `bill_add_less_trans` (`TrnasID`, `BillTransID`, `SrNo`, `Description`, `PostInAccount`, `RateAmount`, `OnAmount`, `Amount`, `Remark`, `OutPutAmount`, `ALTransID`, `ACTransID`, `Expression`, `Behavior`, `CalWithBill`, `SourceValue`, `ALOutPut`, `CompanyID`, `TTYPE`, `recpay_id`) VALUES " &
                              "(" & Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", cnEdit).ToString & "," & recdrow("billid").ToString & "," & Services.GetMaxNo("bill_add_less_trans", "SrNo", "BillTransID=" & recdrow("billid").ToString, conn).ToString & "," & "'" & MySqlHelper.EscapeString(recdrow("types").ToString) & "'" & "," & "'" & IIf(Val(recdrow("alacid")) <= 0, -1, 0).ToString & "'" & "," & recdrow("rateamount").ToString & "," & recdrow("onamount").ToString & "," & recdrow("amt").ToString & "," & "'" & MySqlHelper.EscapeString(Mid(recdrow("remarks").ToString, 1, 30)) & "'" & "," & IIf(recdrow("alBehavior").ToString.ToUpper = "ADD", alAmount + Val(recdrow("amt")), alAmount - Val(recdrow("amt"))).ToString & "," & recdrow("alid").ToString & "," & Me.GetALACID(CInt(recdrow("alid"))) & "," &
                              "'" & MySqlHelper.EscapeString(recdrow("alformula").ToString) & "'" & "," & "'" & MySqlHelper.EscapeString(recdrow("alBehavior").ToString) & "'" & "," & "'" & MySqlHelper.EscapeString(recdrow("alcalwithbill").ToString) & "'" & "," & "'" & MySqlHelper.EscapeString(drowBillAddLess(0)("ALSourceVal").ToString) & "'" & "," & "'" & MySqlHelper.EscapeString(drowBillAddLess(0)("ALOutPut").ToString) & "'" & "," & _coid.ToString & "," & "'" & "BILL" & "'" & "," & newrecid.ToString & ")" & "; commit;"
                    Services.ExecuteQuery(cmdtxt, True, cnEdit)

                Else
                    Dim ptyid As Integer = CInt(Me.flx_main.GetDataDisplay(mrow, Me.fcolMain.partyid))
                    SavePaymentALSASTransaction(recdrow, pVoucher, pbillno, ptyid, Me.flx_main.GetDataDisplay(mrow, Me.fcolMain.chqno), Date.Parse(Me.flx_main.GetDataDisplay(mrow, Me.fcolMain.dates)), pfullpaid, cnEdit)
                End If
            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "ManageBill_AL")
        Finally
            drowBillAddLess = Nothing
            drowBillEntries = Nothing
            Cursor = Cursors.Default

        End Try


    End Sub

    Private Function IsthisOldBill(pbillid As Integer) As Boolean
        Dim blret As Boolean = False
        Dim drds As MySqlDataReader = Nothing
        Try

        Catch ex As Exception
            blret = False
            Exceptions(ex.Message, "IsthisOldBill")
        Finally
            If Not IsNothing(drds) Then drds.Close()
        End Try
        Return blret

    End Function

    ''' <summary>
    ''' Recalculates the net amounts of the bills linked to grid row mrow. It skips a bill when
    ''' IsthisOldBill returns True or when billchanged is not 0.
    ''' </summary>
    Private Sub UpdateNETAMOUNT(mrow As Integer)
        Dim billamount As Double = 0
        Dim AlAmount As Double = 0

        Dim prid As Integer = Val(Me.flx_main.GetDataDisplay(mrow, fcolMain.rowid))

        Dim drowsbillEntries() As DataRow
        Dim cmdtxt As String = ""
        Dim trid As Integer = 0
        Dim updtxts As String = ""

        Dim cmd As MySqlCommand = Nothing
        Dim drds As MySqlDataReader = Nothing

        Try
            drowsbillEntries = GetbillEntries(prid)
            If drowsbillEntries.Length > 0 Then
                For mcount = 0 To drowsbillEntries.Length - 1
                    If Not IsthisOldBill(CInt(drowsbillEntries(mcount)("Billid"))) Then
                        If Val(drowsbillEntries(mcount)("billchanged")) = 0 Then
                            billamount = GetCurrentBillNetAmt(CInt(drowsbillEntries(mcount)("Billid")), CInt(drowsbillEntries(mcount)("eptid")), conn, AlAmount)

                            ' A net amount of zero is not written. The user is told, and
                            ' processing moves on to the next bill.
                            If billamount = 0 Then
                                MessageBox.Show("Invalid Net Amount. Bill can not be updated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                cmd = Nothing
                                cmdtxt = "UPDATE billmaster SET NetAmount=" & billamount & ",ActualNetAmount=" & AlAmount & " WHERE TrnasID=" & drowsbillEntries(mcount)("Billid") & "; commit;"
                                If Services.ExecuteQuery(cmdtxt, True, conn) = True Then

                                    ' Pass 1 looks up the RecType 1 ledger row of the bill and
                                    ' pass 2 the RecType 2 row, both with ALCODE 0. If several
                                    ' rows match, the last one read wins. If none match, trid
                                    ' stays 0.
                                    For mcnt As Integer = 1 To 2
                                        trid = 0
                                        cmdtxt = "SELECT TrnasID FROM GARRETRA WHERE MenuType=" & drowsbillEntries(mcount)("menutype") & " AND BillID=" & drowsbillEntries(mcount)("Billid") &
                                                " AND RecType=" & mcnt & " AND ALCODE=0;"

                                        cmd = New MySqlCommand(cmdtxt, conn)
                                        drds = cmd.ExecuteReader
                                        While drds.Read
                                            trid = CInt(drds.GetInt32(0))
                                        End While
                                        ' The reader is closed before the next command runs on the
                                        ' same connection, because MySQL allows only one open
                                        ' reader per connection.
                                        If Not IsNothing(drds) Then drds.Close()

                                        ' Pass 1 starts updtxts again with the debit update, and
                                        ' pass 2 appends the credit update. Both statements then
                                        ' run together in one call after the loop, and both use
                                        ' AlAmount.
                                        If mcnt = 1 Then
                                            updtxts = "update garretra set dramount=" & AlAmount & " where (trnasid=" & trid & "); commit;"
                                        Else
                                            updtxts = updtxts & "update garretra set cramount=" & AlAmount & " where (trnasid=" & trid & "); commit;"
                                        End If


                                        If Not IsNothing(cmd) Then cmd.Dispose()
                                    Next
                                    If updtxts.Trim.Length > 0 Then
                                        Services.ExecuteQuery(updtxts, True, conn)
                                    End If

                                End If
                            End If

                        End If

                    End If

                Next

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateNETAMOUNT")

        Finally
            drowsbillEntries = Nothing

            If Not IsNothing(drds) Then drds.Close()

        End Try


    End Sub


End Class
