' Loads a saved payment voucher back into the form for editing. It also keeps the voucher-number
' box's "For Edit" placeholder and recomputes bill net amounts, along with their add/less lines
' and ledger rows. LoadVoucherFromLedger is the entry point when opening from a ledger: it resets
' the menu state, prepares the grids and data tables, then calls LoadVoucher. LoadVoucher fills
' flx_main from the voucher rows and sorts the linked entries into the bill and payment tables.
' ManageBill_AL and UpdateNETAMOUNT work on one flx_main row, finding the bill through that row's
' rowid column.
Imports GARRETRA.Common.GeneralFuctions
Imports GARRETRA.Common
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports GARRETRA.Core.User
Imports GARRETRA.UserRights
Imports System.Collections
Imports GARRETRA.Validators
Imports C1.Win.C1FlexGrid

Partial Public Class PaymentVoucherForm
    Inherits System.Windows.Forms.Form

#Region "edit Function"
    ''' <summary>
    ''' Rebuilds the whole edit view for the voucher number currently typed in txt_vno. The shared
    ''' tables, the list and every grid are emptied first, so nothing from a previous voucher
    ''' survives. EditMode is set only if every step succeeds; any exception is reported through
    ''' Exceptions and leaves EditMode as it was.
    ''' </summary>
    Private Sub LoadVoucher(ByVal vhno As Integer)
        Dim ReaderTBILL As DataTable = New DataTable
        Dim ReaderEntry As DataTable = New DataTable
        Dim indx As Integer = 0
        DTABLE_BILLS.Clear()
        DTBLE_PAYMENTS.Clear()
        ALIST_BILLS.Clear()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' A row count of 1 keeps only the fixed header row, removing all data rows.
            flx_main.Rows.Count = 1
            flx_bills_entries.Rows.Count = 1
            flx_old_recipts.Rows.Count = 1
            flx_pay_entry.Rows.Count = 1
            Me.Text = "Edit Payment Voucher of " + Me._mnuName
            'Getting Data in Reader from Table
            ReaderTBILL = Me.Services.GetVhEntries(CInt(txt_vno.Text.Trim), Me._coid, Me._mnuType, Me.conn)
            With flx_main
                ' Painting is suspended while rows are added and turned back on after the loop.
                .Redraw = False
                For Each rwTbill As DataRow In ReaderTBILL.Rows

                    indx = .Rows.Add().Index
                    ' The header fields (main account, slip, transaction date) come only from the
                    ' first returned row; later rows fill grid cells only.
                    If indx = 1 Then Me.txt_mainac.Text = rwTbill("MENU_ACC") : Me._mnuAcName = CType(rwTbill("MENU_ACC"), Global.System.String) : Me.txt_mainac.Tag = rwTbill("MENU_ACC_ID") : Me._mnuAcTransID = CInt(rwTbill("MENU_ACC_ID")) : txt_Slip.Text = CType(rwTbill("SlipNo"), String) : txt_Slip.Tag = rwTbill("TrnasID") : DateMaskedTextBox2.Text = Format(DateTime.Parse(rwTbill("TransDate")), "dd/MM/yyyy")
                    .Item(indx, Me.fcolMain.SrNo) = Format(indx, "000")
                    .Item(indx, Me.fcolMain.adjbill) = rwTbill("PartEntry")
                    .Item(indx, Me.fcolMain.amt) = rwTbill("Amount")
                    .Item(indx, Me.fcolMain.bank) = rwTbill("BANK")
                    .Item(indx, Me.fcolMain.BillNo) = rwTbill("BNO")
                    .Item(indx, Me.fcolMain.chqno) = rwTbill("CHQ_NO")
                    ' Cheque dates are reformatted to dd/MM/yyyy, the same format used for the
                    ' date boxes.
                    .Item(indx, Me.fcolMain.dates) = Format(DateTime.Parse(rwTbill("CHQ_DT")), "dd/MM/yyyy")
                    .Item(indx, Me.fcolMain.Party) = rwTbill("PARTY_ACC")
                    .Item(indx, Me.fcolMain.partyid) = rwTbill("PARTY_ACC_ID")
                    .Item(indx, Me.fcolMain.remarks) = rwTbill("Remarks")
                    ' Remarks is copied into both the remarks and user_remk columns, so the two
                    ' start out equal.
                    .Item(indx, Me.fcolMain.user_remk) = rwTbill("Remarks")
                    .Item(indx, Me.fcolMain.rowid) = rwTbill("ROW_ID")
                    .Item(indx, Me.fcolMain.trid) = rwTbill("TrnasID")
                    .Item(indx, Me.fcolMain.voucher) = rwTbill("VoucherNo")
                    .Item(indx, Me.fcolMain.slipno) = rwTbill("SlipNo")
                    ' The voucher number is stored twice, with oldVoucher keeping the loaded value
                    ' for comparison if the voucher column is later edited.
                    .Item(indx, Me.fcolMain.oldVoucher) = rwTbill("VoucherNo")
                    .Item(indx, Me.fcolMain.acalias) = rwTbill("ACALIAS").ToString.ToUpper
                    .Item(indx, Me.fcolMain.autopost) = rwTbill("AUTO_POST")
                    .Item(indx, Me.fcolMain.chqRetrn) = Val(rwTbill("CHQ_RET"))
                    .Item(indx, Me.fcolMain.chqret_vhid) = Val(rwTbill("CHQRET_VHID"))
                Next
                .Redraw = True
            End With
            'starts SAVING entries to Temp Table and Fill flx_bill_entries
            ReaderEntry = GetVhPayTransEntries(CInt(Me.flx_main.GetDataDisplay(1, Me.fcolMain.rowid)), CInt(txt_Slip.Tag), Me.conn)
            For Each RD As DataRow In ReaderEntry.Rows
                ' TypeID 0 rows are bill entries, -2 rows are payments saved with the flag True,
                ' and every other TypeID is saved as a payment with False.
                Select Case Val(RD("TypeID"))
                    Case 0

                        SaveDTbleBills(RD)
                    Case -2
                        SaveDTblePayment(RD, True)
                    Case Else

                        SaveDTblePayment(RD, False)
                End Select
            Next

            'ENDS   Fill flx_bill_entries

            flx_main.Row = 1

            ' Selecting the first main row first lets the bill-entry grid's current row be set
            ' before the receipt selection uses it.
            SetFirstBillSelected(flx_main.Row)
            SetFirstRecSelected(flx_bills_entries.Row)
            EditMode = True
        Catch ex As Exception
            Me.Exceptions(ex.Message, "LoadVoucher")
        Finally
            ' Both tables start as empty instances, so disposing them here is valid even when the
            ' fetch failed before assignment.
            ReaderEntry.Dispose()
            ReaderTBILL.Dispose()

            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Clears the grey "For Edit" placeholder on entry (compared case-insensitively), or selects an
    ''' existing number so typing replaces it.
    ''' </summary>
    Private Sub vnoEnter()
        Try

            Me.txt_vno.ForeColor = Color.Black
            If Me.txt_vno.Text.Trim.ToUpper = "For Edit".ToUpper Then
                Me.txt_vno.Text = ""
            ElseIf IsNumeric(Me.txt_vno.Text) = True Then
                Me.txt_vno.SelectAll()
            End If

        Catch ex As Exception
            Me.Exceptions(ex.Message, "vnoEnter")
        End Try
    End Sub
    ''' <summary>
    ''' Restores the grey "For Edit" placeholder whenever the box does not hold a number, and shows
    ''' black text otherwise.
    ''' </summary>
    Private Sub vnoLeave()
        Try


            If IsNumeric(Me.txt_vno.Text) = False Then
                Me.txt_vno.ForeColor = Color.Gray
                Me.txt_vno.Text = "For Edit"
            Else
                Me.txt_vno.ForeColor = Color.Black 'color only if contains value

            End If

        Catch ex As Exception
            Me.Exceptions(ex.Message, "vnoLeave")
        End Try
    End Sub

    Private Sub txt_vno_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_vno.KeyPress
        ' Enter moves focus on as Tab would, which also fires the box's leave handling.
        If Asc(e.KeyChar) = Global.System.Windows.Forms.Keys.Return Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Returns False both when the validator rejects the date and when it throws.
    ''' </summary>
    Private Function ValidateDate(ByVal pValue As String) As Boolean
        Dim isValid As Boolean = False
        Try
            isValid = validator.ValidateTrasactionDate(pValue, Me._coid, Me.conn, Me._mnuType, True, False, True)

        Catch ex As Exception
            Me.Exceptions(ex.Message, "ValidateDate")

        End Try
        Return isValid
    End Function
    ''' <summary>
    ''' Only MENU_NAME is used here; ACCOUNT and AC_ID are selected but not read. If several rows
    ''' match, the last one's name remains, and with no rows _mnuName keeps its previous value.
    ''' </summary>
    Private Sub SetMenuDetails(ByVal pmenutype As Integer)
        Dim sqlSTR As String
        Dim dtable As New DataTable
        sqlSTR = "SELECT IFNULL(`accountmaster`.AcName,'ACCOUNT NOT FOUND') AS ACCOUNT, `menumaster`.MenuDesc AS MENU_NAME,`menumaster`.AcTrnasID AS AC_ID FROM `menumaster`  LEFT OUTER JOIN `accountmaster` ON (`menumaster`.AcTrnasID = `accountmaster`.TrnasID)" & " " & _
        "WHERE `menumaster`.MenuType =" & pmenutype & ";"
        Try

            Using adp As MySqlDataAdapter = New MySqlDataAdapter(sqlSTR, Me.conn)
                adp.Fill(dtable)
                For Each dr As DataRow In dtable.Rows
                    Me._mnuName = dr("MENU_NAME").ToString
                Next
            End Using
        Catch ex As Exception
            Me.Exceptions(ex.Message, "SetMenuDetails")
        Finally
            dtable.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' The order matters: menu state is reset, grids and data tables are initialised, and only then
    ''' does LoadVoucher clear and refill them. The slip number and today's date set here are
    ''' defaults that LoadVoucher overwrites from the saved voucher.
    ''' </summary>
    Public Sub LoadVoucherFromLedger(ByVal mnuType As Integer, ByVal pvoucherno As Integer)
        Me.EditMode = True
        Me.LOADED_FROM_LEDGER = True
        Me._mnuType = mnuType
        Me._mnuAcTransID = 0
        Me._mnuName = ""
        Me._mnuAcName = ""
        Me.SetMenuDetails(Me._mnuType)
        ' vnoLeave right after this only sets the text colour, because the box now holds a number.
        Me.txt_vno.Text = pvoucherno
        Me.SetAcBalance()
        Me.vnoLeave()
        Me.txt_Slip.Text = Me.GenerateSlipNo
        Me.DateMaskedTextBox2.Text = Format(Now.Date, "dd/MM/yyyy")
        Me.ShowPartyChangeWind(False)
        Me.AlignCtrls()
        Me.RefreshAddLess()
        Me.InitializeGrd()
        Me.SetDataTable()
        Me.LoadAddLessDesc(False)

        Me.LoadVoucher(CInt(txt_vno.Text.Trim))

        Me.ManagePreNextButns()
        ' The form is shown before focusing the slip box, since focus cannot move to a control on
        ' a hidden form.
        MyBase.Show()

        Me.txt_Slip.Focus()
        Me.txt_Slip.SelectAll()


    End Sub

    ''' <summary>
    ''' Records one add/less line for the bill on flx_main row mrow. When the bill entry's
    ''' billchanged flag is "0", the line is inserted straight into bill_add_less_trans, computed
    ''' from the bill's current net amount. Otherwise it is handed to SavePaymentALSASTransaction
    ''' with the row's party, cheque number and cheque date. The new rows are tied to the receipt or
    ''' payment id newrecid.
    ''' </summary>
    Private Sub ManageBill_AL(ByVal mrow As Integer, ByVal recdrow As DataRow, ByVal newrecid As Integer, ByVal pVoucher As Integer, ByVal pbillno As String, ByVal pfullpaid As String)
        Dim billChangedStatus As Boolean = False
        Dim Alsqlstr As String = ""
        Dim drBillNet As DataRow() = Nothing
        Dim alAbleDrows As DataRow() = Nothing
        Dim BillnetAmt As Double = 0.0
        Dim BillActualNetAmt As Double = 0.0
        Dim billid As Integer = CInt(Val(Me.flx_main.GetDataDisplay(mrow, Me.fcolMain.rowid)))
        Try
            Me.Cursor = Cursors.WaitCursor
            ' A separate connection is opened for these writes and closed when the Using block
            ' ends.
            Using conn As New MySqlConnection(Me.Services.GetConnectionString)
                conn.Open()

                drBillNet = Me.GetbillEntries(billid, CInt(recdrow("billid")))

                alAbleDrows = Me.GetAddLessDetails(Convert.ToInt32(recdrow("alid")))

                ' Only the first matching bill entry and the first add/less detail row are used.
                billChangedStatus = CBool(IIf(drBillNet(0).Item("billchanged") = "0", True, False))
                If billChangedStatus = True Then
                    BillnetAmt = Me.GetCurrentBillNetAmt(CInt(drBillNet(0).Item("billid")), CInt(drBillNet(0).Item("eptid")), conn, BillActualNetAmt)
                    '<Add Less>
                    Alsqlstr = "INSERT INTO `bill_add_less_trans` (`TrnasID`, `BillTransID`, `SrNo`, `Description`, `PostInAccount`, `RateAmount`, `OnAmount`, `Amount`, `Remark`, `OutPutAmount`, `ALTransID`, `ACTransID`, `Expression`, `Behavior`, `CalWithBill`, `SourceValue`, `ALOutPut`, `CompanyID`, `TTYPE`, `recpay_id`) VALUES " & _
                     "(" & Me.Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn).ToString & _
                     "," & recdrow("billid").ToString & _
                     "," & Me.Services.GetMaxNo("bill_add_less_trans", "SrNo", "BillTransID=" & recdrow("billid").ToString, Me.conn).ToString & _
                     "," & "'" & MySqlHelper.EscapeString(recdrow("types").ToString) & "'" & _
                     "," & "'" & IIf(Val(recdrow("alacid")) <= 0, -1, 0).ToString & "'" & _
                     "," & recdrow("rateamount").ToString & _
                     "," & recdrow("onamount").ToString & _
                     "," & recdrow("amt").ToString & _
                     "," & "'" & MySqlHelper.EscapeString(Mid(recdrow("remarks").ToString, 1, 30)) & "'" & _
                     "," & IIf(recdrow("alBehavior").ToString.ToUpper = "ADD", BillnetAmt + Val(recdrow("amt")), (BillnetAmt - Val(recdrow("amt")))).ToString & _
                     "," & recdrow("alid").ToString & _
                     "," & Me.GetALACID(CInt(recdrow("alid"))) & _
                     "," & "'" & MySqlHelper.EscapeString(recdrow("alformula").ToString) & "'" & _
                     "," & "'" & MySqlHelper.EscapeString(recdrow("alBehavior").ToString) & "'" & _
                     "," & "'" & MySqlHelper.EscapeString(recdrow("alcalwithbill").ToString) & "'" & _
                     "," & "'" & MySqlHelper.EscapeString(alAbleDrows(0).Item("ALSourceVal").ToString) & "'" & _
                     "," & "'" & MySqlHelper.EscapeString(alAbleDrows(0).Item("ALOutPut").ToString) & "'" & _
                     "," & Me._coid.ToString & _
                     "," & "'BILL'" & _
                     "," & newrecid.ToString & _
                     ")" & "; commit;"
                    Me.Services.ExecuteQuery(Alsqlstr, True, conn)
                Else
                    Dim supplierid As Integer = CInt(Me.flx_main.GetDataDisplay(mrow, Me.fcolMain.partyid))
                    SavePaymentALSASTransaction(recdrow, pVoucher, pbillno, supplierid, Me.flx_main.GetDataDisplay(mrow, Me.fcolMain.chqno), DateTime.Parse(Me.flx_main.GetDataDisplay(mrow, Me.fcolMain.dates)), pfullpaid, conn)
                    '</Add Less>
                End If
            End Using

        Catch ex As Exception
            Me.Exceptions(ex.Message, "ManageBill_AL")

        Finally
            alAbleDrows = Nothing
            drBillNet = Nothing
            Me.Cursor = Cursors.Default

        End Try
    End Sub
    Private Function IsthisOldBill(ByVal pbillid As Integer) As Boolean
        Dim isOld As Boolean = False
        Dim Reader As MySqlDataReader = Nothing
        Try

        Catch ex As Exception
            isOld = False
            Me.Exceptions(ex.Message, "IsthisOldBill")
        Finally


            If IsNothing(Reader) = False Then Reader.Close()
        End Try
        Return isOld
    End Function
    ''' <summary>
    ''' Recomputes and stores the net amount for each bill entry under flx_main row mrow whose
    ''' billchanged flag is 0. It then copies the actual net into the matching ledger rows.
    ''' </summary>
    Private Sub UpdateNETAMOUNT(ByVal mrow As Integer)
        Dim BillnetAmt As Double = 0.0
        Dim BillActualNetAmt As Double = 0.0
        Dim billid As Integer = CInt(Val(Me.flx_main.GetDataDisplay(mrow, Me.fcolMain.rowid)))
        Dim drBillNet As DataRow()

        Dim sqlSTR As String = ""
        Dim trnasid As Integer = 0
        Dim Reader As MySqlDataReader = Nothing
        Dim sqlSTR2 As String = ""
        Try
            drBillNet = Me.GetbillEntries(billid)
            If drBillNet.Length > 0 Then
                For ix As Integer = 0 To drBillNet.Length - 1
                    If Me.IsthisOldBill(CInt(drBillNet(ix).Item("Billid"))) = False Then
                        If Val(drBillNet(ix).Item("billchanged")) = 0 Then
                            BillnetAmt = Me.GetCurrentBillNetAmt(CInt(drBillNet(ix).Item("Billid")), CInt(drBillNet(ix).Item("eptid")), Me.conn, BillActualNetAmt)
                            ' A zero net is treated as invalid: the user is told, and that bill is
                            ' left unchanged.
                            If BillnetAmt <> 0 Then
                                Dim cmd As MySqlCommand = Nothing
                                sqlSTR = "UPDATE billmaster SET NetAmount=" & BillnetAmt & ",ActualNetAmount=" & BillActualNetAmt & " WHERE TrnasID=" & drBillNet(ix).Item("Billid") & "; commit;"
                                If Me.Services.ExecuteQuery(sqlSTR, True, Me.conn) = True Then
                                    ' Pass 1 looks up the RecType 1 ledger row, to get its debit
                                    ' amount, and pass 2 the RecType 2 row, to get its credit
                                    ' amount; both must have ALCODE 0. With an actual net of 1200,
                                    ' the first row gets dramount=1200 and the second
                                    ' cramount=1200.
                                    For tst As Integer = 1 To 2
                                        ' If no row matches, trnasid stays 0; when several match,
                                        ' the last one read is used.
                                        trnasid = 0
                                        sqlSTR = "SELECT TrnasID FROM GARRETRA WHERE MenuType=" & drBillNet(ix).Item("menutype") & " AND BillID=" & drBillNet(ix).Item("Billid") & " AND RecType=" & tst & " AND ALCODE=0;"
                                        cmd = New MySqlCommand(sqlSTR, Me.conn)
                                        Reader = cmd.ExecuteReader
                                        While Reader.Read
                                            trnasid = Reader.GetInt32(0)

                                        End While
                                        If IsNothing(Reader) = False Then Reader.Close()
                                        If tst = 1 Then
                                            ' Pass 1 starts the batch afresh, so statements from a
                                            ' previous bill are not carried over; pass 2 appends
                                            ' to it.
                                            sqlSTR2 = "update garretra set dramount=" & BillActualNetAmt & " where (trnasid=" & trnasid & "); commit;"
                                        Else
                                            sqlSTR2 = sqlSTR2 & "update garretra set cramount=" & BillActualNetAmt & " where (trnasid=" & trnasid & "); commit;"

                                        End If
                                        If IsNothing(cmd) = False Then cmd.Dispose()
                                    Next
                                    ' Both ledger updates run together in one call after the two
                                    ' lookups.
                                    If sqlSTR2.Trim.Length > 0 Then Me.Services.ExecuteQuery(sqlSTR2, True, Me.conn)
                                End If
                            Else
                                MessageBox.Show("Invalid Net Amount. Bill can not be updated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

                            End If


                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            Me.Exceptions(ex.Message, "UpdateNETAMOUNT")

        Finally

            drBillNet = Nothing

            If IsNothing(Reader) = False Then Reader.Close()
        End Try
    End Sub


#End Region


End Class
