' Works out a bill's net amount, shows a popup for cheque numbers that are already used, and moves
' between payment vouchers on the payment form. GetCurrentBillNetAmt reads a bill's gross amount
' and adds or subtracts its add/less rows, with optional rounding to whole units. ShowChequeInfo
' disables the rest of the form, and GetChequeData fills the popup and stores the voucher's menu
' type in gp_cheque.Tag. The cancel, regenerate and open links close the popup and change the
' current cheque cell. The Prev and Next buttons call GetNextTransaction, which writes the voucher
' number into txt_vno for LoadVoucher. ManagePreNextButns then checks again whether there are
' vouchers before and after the current flx_main row.
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers
Imports GARRETRA.Messaging.Core
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Core
Imports System.Math

Partial Public Class paymentnftc
    Inherits Form

#Region "Manage Transactions"

    ''' <summary>
    ''' Returns the bill's net amount and also sets ACTUAL_NET_AMOUNT by reference. If the bill is
    ''' missing or its gross amount is 0 or less, it returns 0 and leaves ACTUAL_NET_AMOUNT
    ''' unchanged. It also returns 0 after any exception.
    ''' </summary>
    Private Function GetCurrentBillNetAmt(ByVal billid As Integer, ByVal eptid As Integer, ByVal mysqlcon As MySqlConnection, ByRef ACTUAL_NET_AMOUNT As Double) As Double
        Dim mreader As MySqlDataReader : mreader = Nothing
        Dim msql As String = "" : Dim mgamt As Double = 0.0
        ' Starts as True, so rounding still applies when the EPT master gives no rows.
        Dim mFound As Boolean = True
        Dim MAMT As Double = 0.0
        GetCurrentBillNetAmt = 0.0
        Dim ur_amt As Double = 0.0
        Dim DISPLAY_AMOUNT As Double = 0.0
        Try
            'ITEM_RNDOFF VALIDATIONS
            For Each drow As DataRow In Services.GetEPTMasterEntries(eptid, conn).Rows
                ' Each row overwrites the flag, so the last row's rndoff_net value decides it.
                mFound = IIf(drow("rndoff_net") = "1", True, False)
            Next

            msql = "SELECT GAmt FROM billmaster WHERE (TrnasID=" & billid & ");"
            Dim cmd As MySqlCommand = mysqlcon.CreateCommand()
            cmd.CommandTimeout = mysqlcon.ConnectionTimeout
            cmd.CommandText = msql
            mreader = cmd.ExecuteReader()

            ' A missing bill leaves mgamt at 0, which skips all the later calculation. If there
            ' are several rows, the last one wins.
            While mreader.Read
                mgamt = mreader.GetDouble(0)
            End While

            cmd.Dispose()
            ' The reader is closed here so the same connection can run the add/less query below. A
            ' MySQL connection allows only one open data reader at a time.
            If Not IsNothing(mreader) Then mreader.Close()

            If mgamt > 0 Then
                Dim ISTRANS As New DataTable
                ISTRANS = Services.ExecuteQuery("SELECT * FROM bill_add_less_trans WHERE (BillTransID=" & billid & ") AND (TTYPE='BILL' OR TTYPE='ITEM') ORDER BY SrNo;", mysqlcon).Tables(0)

                ' MAMT builds the full net amount. ur_amt builds a second total that leaves out
                ' rows marked both PostInAccount and CalWithBill.
                MAMT = mgamt : DISPLAY_AMOUNT = MAMT
                ur_amt = DISPLAY_AMOUNT

                If ISTRANS.Rows.Count > 0 Then
                    For Each drow As DataRow In ISTRANS.Rows
                        Select Case drow("Behavior").ToString.Trim.ToUpper
                            ' These tax and charge behaviours increase the amount.
                            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                                MAMT = MAMT + Val(drow("amount"))

                                'Ur AMOUNT CALC.
                                If drow("PostInAccount") = "1" And drow("CalWithBill") = "1" Then
                                Else
                                    ' Only rows that are not both posted to account and calculated
                                    ' with the bill change ur_amt. Flagged rows change MAMT only.
                                    ur_amt = ur_amt + Val(drow("amount"))
                                End If

                            ' TDS and ADVANCE rows change neither total.
                            Case "TDS", "ADVANCE"
                            Case Else
                                ' Any other behaviour is subtracted, including values not listed
                                ' above.
                                MAMT = MAMT - Val(drow("amount"))

                                'Ur AMOUNT CALC.
                                If drow("PostInAccount") = "1" And drow("CalWithBill") = "1" Then
                                Else
                                    ur_amt = ur_amt - Val(drow("amount"))
                                End If
                        End Select
                    Next
                End If

                If mFound Then
                    Dim IRTAMT As Double = 0.0
                    ' Example: if MAMT is 1234.70, the "0" format gives IRTAMT 1235, so IRTDIF_AMT
                    ' is 0.30. That same difference is then added to ur_amt.
                    IRTAMT = Val(MAMT.ToString("0"))
                    Dim IRTDIF_AMT As Double = IRTAMT - MAMT

                    ' If ur_amt was 1200.00, it becomes 1200.30 after the company decimal format.
                    ' The rounding away from zero below then gives ACTUAL_NET_AMOUNT 1200.
                    ur_amt = Val((ur_amt + IRTDIF_AMT).ToString(COMPANY_DESIMALS_FORMAT))

                    MAMT = Math.Round(IRTAMT)
                    ACTUAL_NET_AMOUNT = Math.Round(ur_amt, MidpointRounding.AwayFromZero)
                Else
                    ' Without rounding, both totals are only cut to the company decimal format.
                    ur_amt = Val(ur_amt.ToString(COMPANY_DESIMALS_FORMAT))
                    MAMT = Val(MAMT.ToString(COMPANY_DESIMALS_FORMAT))
                    ACTUAL_NET_AMOUNT = ur_amt
                End If
            End If
            GetCurrentBillNetAmt = MAMT
        Catch ex As Exception
            GetCurrentBillNetAmt = 0.0
            Exceptions(ex.Message, "GetCurrentBillNetAmt")
        Finally
            ' Closes the reader if an exception happened before the earlier close.
            If Not IsNothing(mreader) Then mreader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Loads the payment rows of one slip whose oldslipno matches rowid, together with each row's
    ''' bill and party. TOT_PAY_AMT is the amount already paid on the bill, not counting this row.
    ''' Example: CrAmount 1000, RG_AMT 50, RecPayAmount 600 and DrAmount 200 give TOT_PAY_AMT 400
    ''' and BALANCE 550. AL_AC_ID is 0 when the row has no add/less master.
    ''' </summary>
    Private Function GetVhPayTransEntries(ByVal rowid As Integer, ByVal slipid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable
        Dim DT_TEMP As New DataTable
        Dim msql As String
        msql = "SELECT billmaster.Bill AS BNO,accountmaster.AcName AS PARTY,recdtrn_trans.TDSAmount AS TDS, recdtrn_trans.CrAmount AS BAMT,billmaster.NetAmount AS BAMT_1," &
        " billmaster.RG_AMT,(billmaster.RecPayAmount - recdtrn_trans.DrAmount) AS TOT_PAY_AMT, recdtrn_trans.DrAmount AS PAY_AMT,(recdtrn_trans.CrAmount - RG_AMT - " &
        "(billmaster.RecPayAmount - recdtrn_trans.DrAmount)) AS BALANCE, recdtrn_trans.*,IFNULL(addless_master.`AcTrnasID`,0) as AL_AC_ID,billmaster.MenuType AS MENUTYPE," &
        "billmaster.EPTID AS EPTID from recdtrn_trans INNER JOIN billmaster ON (recdtrn_trans.BillID = billmaster.TrnasID) INNER JOIN accountmaster ON (billmaster.AcTrnasID" &
        " = accountmaster.TrnasID) LEFT JOIN addless_master ON (recdtrn_trans.ALTransID = addless_master.TrnasID) WHERE (recdtrn_trans.SlipID =" & slipid & ") AND " &
        "(oldslipno=" & rowid & ") ORDER BY recdtrn_trans.SrNo;"
        Try
            Using adp As New MySqlDataAdapter(msql, mysqlconn)
                adp.Fill(DT_TEMP)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetVhPayTransEntries")
        End Try
        ' If the query fails, the table comes back empty or partly filled after the error is
        ' reported.
        Return DT_TEMP
    End Function


#End Region


    ''' <summary>
    ''' e.Cancel is never set, so an invalid date keeps the user in the box only by moving focus
    ''' back to it.
    ''' </summary>
    Private Sub msk_sdt_Validating(sender As Object, e As CancelEventArgs) Handles DateMaskedTextBox2.Validating
        If validator.ValidateTrasactionDate(DateMaskedTextBox2.Text, _coid, conn, _mnuType, True, False, True) = False Then
            DateMaskedTextBox2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Opens the voucher on the selected old-receipts row in a new PaymentVoucherForm, using the
    ''' row's menu type and voucher number. It needs a data row below the header row.
    ''' </summary>
    Private Sub LoadOldVoucher()
        Try
            With flx_old_recipts
                If .Rows.Count <= 1 Then Exit Sub
                If .Row < 1 Then Exit Sub

                ' A red row marks the voucher that is already open, so it is not opened a second
                ' time.
                If (CType(.Rows(.Row), Row)).StyleDisplay.ForeColor = Color.Red Then
                    MessageBox.Show("You are currently watching this Voucher.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Cursor = Cursors.WaitCursor

                    Dim mfrm As New PaymentVoucherForm(MdiParent, Services.GetConnectedDatabaseName, _coid, _AcYear, _UserID)
                    mfrm.LoadVoucherFromLedger(CInt(.GetDataDisplay(.Row, fcolold.menutype)), CInt(.GetDataDisplay(.Row, fcolold.Vno)))
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadOldVoucher")
        Finally
            ' Resets the cursor on every path, including the early exits and the red-row message.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Acts like a modal popup by disabling the grids, buttons and panels while the cheque group is
    ''' shown. The labels and Tag are cleared on every call, so data from an earlier cheque never
    ''' stays.
    ''' </summary>
    Private Sub ShowChequeInfo(ByVal mshow As Boolean, Optional ByVal ChequeNo As String = "", Optional ByVal transid As Integer = 0)
        Try
            GroupBox1.Enabled = Not mshow
            flx_main.Enabled = Not mshow
            flx_bills_entries.Enabled = Not mshow
            flx_pay_entry.Enabled = Not mshow
            flx_old_recipts.Enabled = Not mshow
            btn_Print.Enabled = Not mshow
            btn_Save.Enabled = Not mshow
            pnl_chbill.Enabled = Not mshow
            CommentLabel.Text = ""
            AmountLabel.Text = "0.00"
            lbl_vher.Text = ""
            lbl_party.Text = ""
            gp_cheque.Tag = 0

            If mshow Then
                ' Centres the group inside the form.
                gp_cheque.Left = (Me.Width - gp_cheque.Width) / 2
                gp_cheque.Top = (Me.Height - gp_cheque.Height) / 2
                gp_cheque.Text = "Duplicate Cheque Reference"
                lbl_chq_msg.Text = "The cheque, " & ChequeNo.Trim & " already been issued." & vbCrLf & "Beneficiary details as below:"

                ' If no recdtrn row matches, Tag stays 0. OpenCheqInfo treats 0 as a voucher it
                ' cannot load.
                GetChequeData(transid)
                gp_cheque.Visible = True
                gp_cheque.BringToFront()
                ' Focus starts on the cancel link.
                ll_cancel.Select()
            Else
                gp_cheque.Visible = False
                gp_cheque.SendToBack()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowChequeInfo")
        End Try
    End Sub

    ''' <summary>
    ''' Reads one recdtrn row by TrnasID and shows its company, amount, voucher number and party.
    ''' The party is shown as "Name [code] [flat city]". Tag gets the menu type for OpenCheqInfo.
    ''' </summary>
    Private Sub GetChequeData(ByVal transid As Integer)
        Dim msql As String = ""
        Dim DT_TEMP As New DataTable
        Try
            msql = "SELECT CONCAT(accountmaster.AcName, ' [', accountmaster.accode, '] ','[', accountmaster.AcFlatNo, ' ', accountmaster.CityName,']') AS PARTY, companymaster.CoName AS COMPANY," &
                "companymaster.TrnasID as COID,recdtrn.`mnuType` as MENU_TYPE,recdtrn.Amount AS AMT,recdtrn.VoucherNo AS VH_NO FROM recdtrn INNER JOIN accountmaster ON (recdtrn.AcTransID = accountmaster.TrnasID) " &
                "INNER JOIN companymaster ON (recdtrn.CompanyID = companymaster.TrnasID) WHERE(recdtrn.TrnasID = " & transid.ToString & ");"
            Using adp As New MySqlDataAdapter(msql, conn)
                adp.Fill(DT_TEMP)
            End Using

            For Each drow As DataRow In DT_TEMP.Rows
                CommentLabel.Text = drow("COMPANY")
                AmountLabel.Text = Val(drow("AMT")).ToString("0.00")
                lbl_vher.Text = drow("VH_NO")
                lbl_party.Text = drow("PARTY")
                ' The open link is shown only when the cheque belongs to the current company.
                ll_open.Visible = (Val(drow("COID")) = _coid)
                gp_cheque.Tag = drow("MENU_TYPE")
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetChequeData")
        Finally
            DT_TEMP.Dispose()
        End Try
    End Sub

    Private Sub flx_old_recipts_DoubleClick(sender As Object, e As EventArgs) Handles flx_old_recipts.DoubleClick
        LoadOldVoucher()
    End Sub

    Private Sub flx_old_recipts_KeyDown(sender As Object, e As KeyEventArgs) Handles flx_old_recipts.KeyDown
        ' Ctrl+Enter opens the selected voucher in the same way as a double-click.
        If e.Control And e.KeyCode = Keys.Enter Then
            LoadOldVoucher()
        End If
    End Sub

    Private Sub ll_cancel_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ll_cancel.LinkClicked
        CancelCheqInfo()
    End Sub

    ''' <summary>
    ''' Closes the popup and blanks the current cell, which holds the duplicate cheque number. Focus
    ''' stays on the cheque column so another number can be typed.
    ''' </summary>
    Private Sub CancelCheqInfo()
        Try
            ShowChequeInfo(False)
            flx_main.Select()
            flx_main(flx_main.Row, flx_main.Col) = ""
            flx_main.Col = fcolMain.chqno
        Catch ex As Exception
            Exceptions(ex.Message, "CancelCheqInfo")
        End Try
    End Sub

    Private Sub ll_regent_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ll_regent.LinkClicked
        GenerateCheqInfo()
    End Sub

    ''' <summary>
    ''' Closes the popup and replaces the cheque number with the one from GetLastChequeNo. It then
    ''' moves to the next column.
    ''' </summary>
    Private Sub GenerateCheqInfo()
        Try
            ShowChequeInfo(False)
            flx_main.Select()
            flx_main(flx_main.Row, fcolMain.chqno) = GetLastChequeNo()
            flx_main.Col = fcolMain.chqno + 1
        Catch ex As Exception
            Exceptions(ex.Message, "GenerateCheqInfo")
        End Try
    End Sub

    Private Sub ll_open_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles ll_open.LinkClicked
        OpenCheqInfo()
    End Sub

    ''' <summary>
    ''' The current cell is cleared first, so the duplicate number is dropped even if loading the
    ''' voucher fails.
    ''' </summary>
    Private Sub OpenCheqInfo()
        Try
            flx_main(flx_main.Row, flx_main.Col) = ""

            If Val(gp_cheque.Tag) = 0 Then
                MessageBox.Show("Could not load Payment Voucher.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Cursor = Cursors.WaitCursor

            Dim mfrm As New PaymentVoucherForm(MdiParent, Services.GetConnectedDatabaseName, _coid, _AcYear, _UserID)
            ' The menu type comes from Tag and the voucher number from the label. A label that is
            ' not a number makes CInt throw, which the Catch below reports.
            mfrm.LoadVoucherFromLedger(CInt(gp_cheque.Tag), CInt(lbl_vher.Text))

            Cursor = Cursors.Default

            ShowChequeInfo(False)
        Catch ex As Exception
            Cursor = Cursors.Default
            Exceptions(ex.Message, "OpenCheqInfo")
        End Try
    End Sub

    ''' <summary>
    ''' Finds the nearest voucher after or before the current one for the same company and menu. It
    ''' can also be limited to the current row's party. Example: from voucher 15 going forward, it
    ''' picks the smallest VoucherNo above 15. It writes the slip and voucher numbers into the text
    ''' boxes, and callers read txt_vno from there. It returns the TrnasID, or 0 when nothing is
    ''' found, no row is selected, or an error occurs.
    ''' </summary>
    Private Function GetNextTransaction(Optional MoveForward As Boolean = True) As Integer
        GetNextTransaction = 0
        Dim TransID As Integer = 0
        Dim msql As String = "" : Dim mreader As MySqlDataReader = Nothing
        Dim mpid As Integer = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid)) : Dim mvoucherno As Integer = 0
        Try
            If Not flx_main.Row > 0 Then
                MessageBox.Show("Select a Voucher Data Row.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If
            mvoucherno = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher))

            If MoveForward Then
                If chk_movparty.Checked Then
                    msql = "SELECT TrnasID,VoucherNo,SlipNo FROM recdtrn WHERE AcTransID=" & mpid & " AND VoucherNo>" & mvoucherno.ToString & " AND CompanyID=" &
                        _coid.ToString & " AND mnuType=" & _mnuType.ToString & " ORDER BY VoucherNo LIMIT 1;"
                Else
                    msql = "SELECT TrnasID,VoucherNo,SlipNo FROM recdtrn WHERE VoucherNo>" & mvoucherno.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" &
                        _mnuType.ToString & " ORDER BY VoucherNo LIMIT 1;"
                End If
            Else
                If chk_movparty.Checked Then
                    msql = "SELECT TrnasID,VoucherNo,SlipNo FROM recdtrn WHERE AcTransID=" & mpid & " AND VoucherNo<" & mvoucherno.ToString & " AND CompanyID=" &
                        _coid.ToString & " AND mnuType=" & _mnuType.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                Else
                    msql = "SELECT TrnasID,VoucherNo,SlipNo FROM recdtrn WHERE VoucherNo<" & mvoucherno.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" &
                        _mnuType.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"

                End If
            End If

            Using cmd As New MySqlCommand(msql, conn)
                mreader = cmd.ExecuteReader
                While mreader.Read
                    If mreader.HasRows Then
                        ' A NULL TrnasID leaves the text boxes unchanged and TransID at 0.
                        If Not mreader.IsDBNull(0) Then
                            txt_Slip.Text = mreader.GetString("SlipNo")
                            txt_vno.Text = mreader.GetString("VoucherNo")
                            TransID = mreader.GetInt32("TrnasID")
                        End If
                    End If
                End While
            End Using
            GetNextTransaction = TransID
        Catch ex As Exception
            GetNextTransaction = 0
            Exceptions(ex.Message, "GetNextTransaction")
        Finally
            If Not IsNothing(mreader) Then mreader.Close()
        End Try
    End Function

    ''' <summary>
    ''' The button is disabled while loading to stop repeat clicks. ManagePreNextButns then sets its
    ''' final state.
    ''' </summary>
    Private Sub btn_prev_Click(sender As Object, e As EventArgs) Handles btn_prev.Click
        btn_prev.Enabled = False
        Dim mntid As Integer = GetNextTransaction(False)
        If mntid > 0 Then
            LoadVoucher(CInt(txt_vno.Text))
        End If
        btn_prev.Enabled = True
        ManagePreNextButns()
    End Sub

    Private Sub chk_movparty_CheckedChanged(sender As Object, e As EventArgs) Handles chk_movparty.CheckedChanged
        ManagePreNextButns()
    End Sub

    Private Sub btn_next_Click(sender As Object, e As EventArgs) Handles btn_next.Click
        ' The button text also works as a mode flag, set by ManagePreNextButns. Changing that
        ' string in one place without the other would break the New path.
        If btn_next.Text = "&New [Ctrl+PgUp]" Then
            EditMode = False
            DTABLE_BILLS.Clear()
            DTBLE_PAYMENTS.Clear()
            ALIST_BILLS.Clear()

            ' Setting Rows.Count to 1 keeps only the header row of each grid.
            flx_main.Rows.Count = 1
            flx_bills_entries.Rows.Count = 1
            flx_old_recipts.Rows.Count = 1
            flx_pay_entry.Rows.Count = 1

            ' Starts a fresh slip with a new slip number and one empty entry row.
            txt_Slip.Text = GenerateSlipNo()
            Me.Text = "New Payment Vouchers of " & _mnuName

            InsertNewRowAtLast(flx_main, 1)

            ' Next stays disabled until a voucher exists. The party filter is also cleared.
            btn_next.Enabled = False
            chk_movparty.Checked = False
        Else
            btn_next.Enabled = False
            Dim mntid As Integer = GetNextTransaction(True)
            If mntid > 0 Then
                LoadVoucher(CInt(txt_vno.Text))
            End If
            btn_next.Enabled = True
            ManagePreNextButns()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same filters as GetNextTransaction to set the buttons. If a later voucher exists,
    ''' the button shows "Next". If none exists while editing, it shows "New". If none exists on a
    ''' new entry, it is disabled. Prev is enabled only when an earlier voucher exists. Nothing
    ''' changes when no company is set.
    ''' </summary>
    Private Sub ManagePreNextButns()
        If _coid = 0 Then Exit Sub
        Dim mprevno As Integer = 0 : Dim mCurrVoch As Integer = 0
        Dim msql As String = "" : Dim mpid As Integer = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid))
        Try
            mprevno = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher)) : mCurrVoch = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher))
            If chk_movparty.Checked Then
                msql = "AcTransID=" & mpid & " AND VoucherNo>" & mprevno.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString
            Else
                msql = "VoucherNo>" & mprevno.ToString & " And CompanyID = " & _coid.ToString & " And mnuType = " & _mnuType.ToString
            End If
            If Services.EntryExist("recdtrn", msql, conn, False) > 0 Then
                btn_next.Enabled = True
                btn_next.Text = "&Next [Ctrl+PgUp]"
            Else
                If EditMode Then
                    btn_next.Enabled = True
                    btn_next.Text = "&New [Ctrl+PgUp]"
                Else
                    btn_next.Enabled = False
                    btn_next.Text = "&Next [Ctrl+PgUp]"
                End If
            End If

            mprevno = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher)) : mCurrVoch = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher))
            If chk_movparty.Checked Then
                msql = "AcTransID=" & mpid & " AND VoucherNo<" & mprevno.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString
            Else
                msql = "VoucherNo<" & mprevno.ToString & " And CompanyID = " & _coid.ToString & " And mnuType = " & _mnuType.ToString
            End If
            If Services.EntryExist("recdtrn", msql, conn, False) > 0 Then
                btn_prev.Enabled = True
            Else
                btn_prev.Enabled = False
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ManagePreNextButns")
        End Try
    End Sub

End Class
