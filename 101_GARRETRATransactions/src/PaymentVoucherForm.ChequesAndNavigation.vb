' Builds a bill's net amount from its gross amount and add/less rows, loads a slip's payment rows,
' and drives the duplicate-cheque panel and voucher browsing for the payment voucher form. Most
' steps read the current row of flx_main: its party and voucher number feed the navigation
' queries, and its cheque cell is cleared or refilled when the cheque panel closes. GetChequeData
' leaves the found voucher's menu type in gp_cheque.Tag for OpenCheqInfo to read.
' GetNextTransaction writes txt_vno, which the button handlers pass to LoadVoucher before
' ManagePreNextButns recomputes the Prev/Next captions and states, using EditMode to decide when
' Next becomes New.
Imports GARRETRA.Common.CommonModule
Imports GARRETRA.Common.CommonConstants
Imports GARRETRA.Common.vouchers

Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Imports GARRETRA.Messaging.Core
Imports System.Text

Imports GARRETRA.Validator.Interface

Imports GARRETRA.Options.Interface.VoucherOptions

Imports RaldaDor

Partial Public Class PaymentVoucherForm
    Inherits Form

    ''' <summary>
    ''' Returns the running net (gross plus or minus every add/less row) and writes
    ''' ACTUAL_NET_AMOUNT, which leaves out rows flagged both PostInAccount and CalWithBill.
    ''' ACTUAL_NET_AMOUNT is only assigned when the gross is above zero, so otherwise the caller's
    ''' value is kept. Any exception makes the return value 0.
    ''' </summary>
    Private Function GetCurrentBillNetAmt(ByVal billid As Integer, ByVal eptid As Integer, _
            ByVal mysqlcon As MySqlConnection, ByRef ACTUAL_NET_AMOUNT As Double) As Double
        Dim CurrentBillNetAmt As Double = 0
        Dim myReader As MySqlDataReader = Nothing
        Dim strSQL As String = ""
        Dim ActualNetAmount As Double = 0

        Dim RoundOff As Boolean = True

        Dim RunningNetAmt As Double = 0
        Dim ActualRunningNetAmt As Double = 0

        Try

            ' Reads the form-level conn, not mysqlcon, and the last row's rndoff_net wins. With no
            ' rows, RoundOff stays True.
            For Each dr As DataRow In GetEPTMasterEntries(eptid, conn).Rows

                RoundOff = IIf(dr.Item("rndoff_net") = "1", True, False)

            Next
            strSQL = "SELECT GAmt FROM billmaster WHERE (TrnasID=" & billid & ");"

            Dim cmd As MySqlCommand = mysqlcon.CreateCommand
            cmd.CommandTimeout = mysqlcon.ConnectionTimeout
            cmd.CommandText = strSQL
            myReader = cmd.ExecuteReader()

            ' If several rows match, the last GAmt is kept. No row leaves 0, which skips all
            ' add/less work and makes the function return 0.
            Do While myReader.Read()
                ActualNetAmount = myReader.GetDouble(0)
            Loop

            cmd.Dispose()

            If Not IsNothing(myReader) Then
                myReader.Close()
            End If

            If ActualNetAmount > 0 Then
                Dim DT_AddLess As New DataTable
                DT_AddLess = ExecuteQuery("SELECT * FROM bill_add_less_trans WHERE (BillTransID=" & billid & ") AND (TTYPE='BILL' OR TTYPE='ITEM') ORDER BY SrNo;", mysqlcon).Tables(0)

                RunningNetAmt = ActualNetAmount
                ActualRunningNetAmt = RunningNetAmt

                If DT_AddLess.Rows.Count > 0 Then

                    For Each dr As DataRow In DT_AddLess.Rows

                        Select Case dr("Behavior").ToString.Trim.ToUpper

                            ' Example: gross 1000, VAT 50 flagged 1/1, discount 20 flagged 0/0.
                            ' The running total becomes 1000+50-20=1030, while the actual total
                            ' becomes 1000-20=980, because the VAT row is excluded from it.
                            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"

                                RunningNetAmt = RunningNetAmt + Val(dr("amount"))

                                ' Only rows with both flags "1" are kept out of the actual total;
                                ' they still count toward the running total.
                                If dr("PostInAccount") = "1" And dr("CalWithBill") = "1" Then
                                Else
                                    ActualRunningNetAmt = ActualRunningNetAmt + Val(dr("amount"))
                                End If

                            ' TDS and ADVANCE rows change neither total.
                            Case "TDS", "ADVANCE"
                            ' Every other behaviour, including blank or unknown text, is treated
                            ' as a deduction.
                            Case Else

                                RunningNetAmt = RunningNetAmt - Val(dr("amount"))

                                If dr("PostInAccount") = "1" And dr("CalWithBill") = "1" Then
                                Else
                                    ActualRunningNetAmt = ActualRunningNetAmt - Val(dr("amount"))
                                End If

                        End Select
                    Next
                End If

                ' Round-off example: running 1234.56 formats to 1235, so ROFF_AMT is 0.44. An
                ' actual amount of 1200.10 becomes 1200.54, and the final Math.Round gives 1201.
                ' The final Math.Round rounds halves away from zero, as ToString("0") does.
                If RoundOff Then

                    ' ToString("0") turns the running total into a whole number, and Val parses it
                    ' back. The difference becomes the round-off applied to the actual total.
                    Dim RFRNT_AMT As Double = Val(RunningNetAmt.ToString("0"))

                    Dim ROFF_AMT As Double = RFRNT_AMT - RunningNetAmt

                    ActualRunningNetAmt = Val((ActualRunningNetAmt + ROFF_AMT).ToString(COMPANY_DESIMALS_FORMAT))

                    RunningNetAmt = Math.Round(RFRNT_AMT)
                    ACTUAL_NET_AMOUNT = Math.Round(ActualRunningNetAmt, MidpointRounding.AwayFromZero)
                Else

                    ' Without rounding, both totals are only cut to the company decimal format,
                    ' and the actual total is returned as it is.
                    ActualRunningNetAmt = Val(ActualRunningNetAmt.ToString(COMPANY_DESIMALS_FORMAT))

                    RunningNetAmt = Val(RunningNetAmt.ToString(COMPANY_DESIMALS_FORMAT))
                    ACTUAL_NET_AMOUNT = ActualRunningNetAmt

                End If
            End If
            ' When the gross is 0, RunningNetAmt is still 0 here, so 0 is returned.
            CurrentBillNetAmt = RunningNetAmt

        Catch ex As Exception
            CurrentBillNetAmt = 0
            Exceptions(ex.Message, "GetCurrentBillNetAmt")
        Finally
            If Not IsNothing(myReader) Then
                myReader.Close()
            End If
        End Try

        Return CurrentBillNetAmt
    End Function

    ''' <summary>
    ''' Loads the recdtrn_trans rows of one slip whose oldslipno equals rowid, in SrNo order, joined
    ''' to their bill and party. TOT_PAY_AMT is what the bill has received minus this row's payment.
    ''' BALANCE is the bill amount minus RG_AMT minus that figure. Example: CrAmount 1000, RG_AMT 0,
    ''' RecPayAmount 600, DrAmount 200 gives TOT_PAY_AMT 400 and BALANCE 600. AL_AC_ID is 0 when the
    ''' row has no add/less link. On error, the table comes back as far as it was filled.
    ''' </summary>
    Private Function GetVhPayTransEntries(ByVal rowid As Integer, ByVal slipid As Integer, ByVal mysqlconn As MySqlConnection) As DataTable

        Dim dtTable As New DataTable

        Dim strSQL As String = "SELECT billmaster.Bill AS BNO,accountmaster.AcName AS PARTY," & _
            "recdtrn_trans.TDSAmount AS TDS, recdtrn_trans.CrAmount AS BAMT,billmaster.NetAmount AS BAMT_1, billmaster.RG_AMT," & _
            "(billmaster.RecPayAmount - recdtrn_trans.DrAmount) AS TOT_PAY_AMT, recdtrn_trans.DrAmount AS PAY_AMT,(recdtrn_trans.CrAmount - RG_AMT - " & _
            "(billmaster.RecPayAmount - recdtrn_trans.DrAmount)) AS BALANCE, recdtrn_trans.*," & _
            "IFNULL(addless_master.`AcTrnasID`,0) as AL_AC_ID,billmaster.MenuType AS MENUTYPE,billmaster.EPTID AS EPTID from recdtrn_trans " & _
            "INNER JOIN billmaster ON (recdtrn_trans.BillID = billmaster.TrnasID) " & _
            "INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " & _
            "LEFT JOIN addless_master ON (recdtrn_trans.ALTransID = addless_master.TrnasID) " & _
            "WHERE (recdtrn_trans.SlipID =" & slipid & ") " & _
            "AND (oldslipno=" & rowid & ") " & _
            "ORDER BY recdtrn_trans.SrNo;"

        Try

            Using dap As MySqlDataAdapter = New MySqlDataAdapter(strSQL, mysqlconn)

                dap.Fill(dtTable)

            End Using

        Catch ex As Exception

            Exceptions(ex.Message, "GetVhPayTransEntries")

        End Try

        Return dtTable
    End Function

    ''' <summary>
    ''' A date that fails validation sends focus back to the box instead of cancelling the
    ''' Validating event.
    ''' </summary>
    Private Sub msk_sdt_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DateMaskedTextBox2.Validating

        If Not validator.ValidateTrasactionDate(DateMaskedTextBox2.Text, _coid, conn, _mnuType, True, False, True) Then

            DateMaskedTextBox2.Focus()

        End If
    End Sub

#Region " Old Voucher Loading " '/////////////////////////////////////////////#Region OLD VOUUCHERS

    ''' <summary>
    ''' Opens the selected old voucher in a new PaymentVoucherForm with the same MDI parent,
    ''' company, year and user. The new form looks the voucher up by the row's menu type and voucher
    ''' number. Row 0 is the header and is ignored.
    ''' </summary>
    Private Sub LoadOldVoucher()

        Try

            With flx_old_recipts

                If .Rows.Count > 1 Then

                    If .Row < 1 Then Exit Sub

                    ' A red row marks the voucher this form is already showing, so it is not
                    ' opened again.
                    If .Rows(.Row).StyleDisplay.ForeColor = Color.Red Then
                        MessageBox.Show("You are currently watching this Voucher.", My.Application.Info.Title, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    Me.Cursor = Cursors.WaitCursor

                    Dim ldgr As New PaymentVoucherForm(Me.MdiParent, GetConnectedDatabaseName, _coid, _AcYear, _UserID)

                    ldgr.LoadVoucherFromLedger(flx_old_recipts.GetDataDisplay(flx_old_recipts.Row, fcolold.menutype), flx_old_recipts.GetDataDisplay(flx_old_recipts.Row, fcolold.Vno))

                End If

            End With

        Catch ex As Exception
            Exceptions(ex.Message, "LoadOldVoucher")
        Finally
            ' The cursor is restored here, so an error or an early exit does not leave the wait
            ' cursor on.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub flx_old_recipts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_old_recipts.DoubleClick
        LoadOldVoucher()
    End Sub

    Private Sub flx_old_recipts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_old_recipts.KeyDown
        ' Enter alone does nothing here; Ctrl must be held.
        If e.Control And e.KeyCode = Keys.Enter Then LoadOldVoucher()
    End Sub

#End Region  '/////////////////////////////////////////////#End Region OLD VOUUCHERS

#Region " Cheque Informations "

    ''' <summary>
    ''' With mshow True, the duplicate-cheque panel is centred and filled for voucher transid, and
    ''' the rest of the form is disabled. With False, the panel is hidden and the form is
    ''' re-enabled. Labels and the Tag are cleared on every call, so no data from an earlier cheque
    ''' survives.
    ''' </summary>
    Private Sub ShowChequeInfo(ByVal mshow As Boolean, Optional ByVal ChequeNo As String = "", Optional ByVal transid As Integer = Nothing)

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
            ' A Tag of 0 is what OpenCheqInfo treats as "no voucher loaded".
            gp_cheque.Tag = 0

            If mshow Then
                ' Example: a form width of 800 and a panel width of 300 give Left 250.
                gp_cheque.Left = (Me.Width - gp_cheque.Width) / 2
                gp_cheque.Top = (Me.Height - gp_cheque.Height) / 2

                gp_cheque.Text = "Duplicate Cheque Reference"
                lbl_chq_msg.Text = "The cheque, " & ChequeNo.Trim & " already been issued." & vbNewLine & "Beneficiary details as below:"

                GetChequeData(transid)

                gp_cheque.Visible = True
                gp_cheque.BringToFront()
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
    ''' Fills the panel from the recdtrn row with this TrnasID, plus its company and party. If no
    ''' row is found, the labels stay cleared and the Tag stays 0.
    ''' </summary>
    Private Sub GetChequeData(ByVal transid As Integer)

        Dim strSQL As String = ""
        Dim dt As New DataTable

        Try

            strSQL = "SELECT CONCAT(accountmaster.AcName, ' [', accountmaster.accode, '] ','[', accountmaster.AcFlatNo, ' ', accountmaster.CityName,']') AS PARTY, " & _
                "companymaster.CoName AS COMPANY,companymaster.TrnasID as COID," & _
                "recdtrn.`mnuType` as MENU_TYPE,recdtrn.Amount AS AMT,recdtrn.VoucherNo AS VH_NO " & _
                "FROM recdtrn " & _
                "INNER JOIN accountmaster ON (recdtrn.AcTransID = accountmaster.TrnasID)" & _
                " INNER JOIN companymaster ON (recdtrn.CompanyID = companymaster.TrnasID)" & _
                " WHERE(recdtrn.TrnasID = " & transid.ToString & ");"

            Using dap = New MySqlDataAdapter(strSQL, conn)
                dap.Fill(dt)
            End Using

            For Each dr As DataRow In dt.Rows

                CommentLabel.Text = dr("COMPANY")
                AmountLabel.Text = Val(dr("AMT")).ToString("0.00")
                lbl_vher.Text = dr("VH_NO")
                lbl_party.Text = dr("PARTY")

                ' The Open link is shown only when the earlier voucher belongs to the company this
                ' form is working in.
                ll_open.Visible = Val(dr("COID")) = _coid

                ' Keeps the voucher's menu type for OpenCheqInfo, which passes it with lbl_vher to
                ' LoadVoucherFromLedger.
                gp_cheque.Tag = dr("MENU_TYPE")

            Next

        Catch ex As Exception
            Exceptions(ex.Message, "GetChequeData")
        Finally
            dt.Dispose()
        End Try
    End Sub

    Private Sub ll_cancel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ll_cancel.LinkClicked

        CancelCheqInfo()
    End Sub
    ''' <summary>
    ''' Discards the duplicate number by blanking flx_main's current cell, which is taken to be the
    ''' cheque cell just entered, then puts the cursor back on the cheque column.
    ''' </summary>
    Private Sub CancelCheqInfo()

        Try

            ShowChequeInfo(False)

            flx_main.Select()
            flx_main.Item(flx_main.Row, flx_main.Col) = ""
            flx_main.Col = fcolMain.chqno

        Catch ex As Exception
            Exceptions(ex.Message, "CancelCheqInfo")
        End Try
    End Sub
    Private Sub ll_regent_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ll_regent.LinkClicked

        GenerateCheqInfo()
    End Sub

    ''' <summary>
    ''' Replaces the duplicate with the number from GetLastChequeNo and moves on to the column after
    ''' the cheque number.
    ''' </summary>
    Private Sub GenerateCheqInfo()

        Try

            ShowChequeInfo(False)

            flx_main.Select()
            flx_main.Item(flx_main.Row, fcolMain.chqno) = GetLastChequeNo()
            flx_main.Col = fcolMain.chqno + 1

        Catch ex As Exception
            Exceptions(ex.Message, "GenerateCheqInfo")
        End Try
    End Sub

    Private Sub ll_open_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ll_open.LinkClicked

        OpenCheqInfo()
    End Sub

    ''' <summary>
    ''' The current cell is blanked before the Tag check, so the entered cheque number is lost even
    ''' when the voucher cannot be opened. The panel is closed only after a successful open.
    ''' </summary>
    Private Sub OpenCheqInfo()

        Try

            flx_main.Item(flx_main.Row, flx_main.Col) = ""

            If Val(gp_cheque.Tag) = 0 Then
                MessageBox.Show("Could not load Payment Voucher.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            Dim ldgr As New PaymentVoucherForm(Me.MdiParent, GetConnectedDatabaseName, _coid, _AcYear, _UserID)

            ldgr.LoadVoucherFromLedger(gp_cheque.Tag, lbl_vher.Text)

            Me.Cursor = Cursors.Default

            ShowChequeInfo(False)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Exceptions(ex.Message, "OpenCheqInfo")
        End Try
    End Sub

#End Region

#Region "Navigate Voucher"

    ''' <summary>
    ''' Finds the nearest voucher number above (MoveForward) or below the current row's voucher for
    ''' the same company and menu type, and also for the same party when chk_movparty is checked.
    ''' Example: with vouchers 12, 14 and 18 and a current voucher of 15, forward gives 18 and
    ''' backward gives 14. On a hit, txt_Slip and txt_vno are set and the TrnasID is returned.
    ''' Otherwise the result is 0.
    ''' </summary>
    Private Function GetNextTransaction(Optional ByVal MoveForward As Boolean = True) As Integer

        GetNextTransaction = 0

        Dim strCmd As String = ""
        Dim drResults As MySqlDataReader = Nothing

        ' The party is read before the row check below, so it may come from the header row when no
        ' data row is selected.
        Dim _party As Integer = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid))
        Dim _vno As Integer = 0

        Try

            If flx_main.Row <= 0 Then
                MessageBox.Show("Select a Voucher Data Row.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If

            _vno = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher))

            If MoveForward Then
                If chk_movparty.Checked Then
                    strCmd = "SELECT TrnasID,VoucherNo,SlipNo FROM recdtrn WHERE AcTransID=" & _party & " AND VoucherNo>" & _vno.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString & " ORDER BY VoucherNo LIMIT 1;"
                Else
                    strCmd = "SELECT TrnasID,VoucherNo,SlipNo FROM recdtrn WHERE VoucherNo>" & _vno.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString & " ORDER BY VoucherNo LIMIT 1;"
                End If
            Else
                If chk_movparty.Checked Then
                    strCmd = "SELECT TrnasID,VoucherNo,SlipNo FROM recdtrn WHERE AcTransID=" & _party & " AND VoucherNo<" & _vno.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                Else
                    strCmd = "SELECT TrnasID,VoucherNo,SlipNo FROM recdtrn WHERE VoucherNo<" & _vno.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                End If
            End If

            ' LIMIT 1 means the loop runs at most once.
            Using SQLCmd As New MySqlCommand(strCmd, conn)

                drResults = SQLCmd.ExecuteReader()

                Do While drResults.Read

                    If drResults.HasRows Then

                        If Not drResults.IsDBNull(0) Then

                            txt_Slip.Text = drResults.GetString("SlipNo")
                            txt_vno.Text = drResults.GetString("VoucherNo")

                            ' Callers only test for a value above 0. They then load the voucher
                            ' through txt_vno, which was set just above.
                            GetNextTransaction = drResults.GetInt32("TrnasID")
                        End If
                    End If

                Loop

            End Using

        Catch ex As Exception
            GetNextTransaction = 0
            Exceptions(ex.Message, "GetNextTransaction")
        Finally
            If Not IsNothing(drResults) Then
                drResults.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' The button is disabled while the lookup runs, so repeated clicks cannot start overlapping
    ''' loads.
    ''' </summary>
    Private Sub btn_prev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_prev.Click

        btn_prev.Enabled = False

        Dim TrnasID As Integer = GetNextTransaction(False)

        If TrnasID > 0 Then LoadVoucher(txt_vno.Text)

        btn_prev.Enabled = True

        ManagePreNextButns()
    End Sub

    Private Sub chk_movparty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_movparty.CheckedChanged
        ManagePreNextButns()
    End Sub

    ''' <summary>
    ''' The caption set by ManagePreNextButns decides the mode: the New caption clears the bills,
    ''' payments and all grids, issues a fresh slip number and adds an empty entry row. Any other
    ''' caption steps forward like btn_prev steps back.
    ''' </summary>
    Private Sub btn_next_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_next.Click

        ' This must match the caption text set in ManagePreNextButns exactly, or the New branch is
        ' never taken.
        If btn_next.Text = "&New [Ctrl+PgUp]" Then

            EditMode = False

            DTABLE_BILLS.Clear()
            DTBLE_PAYMENTS.Clear()
            ALIST_BILLS.Clear()

            flx_main.Rows.Count = 1
            flx_bills_entries.Rows.Count = 1
            flx_old_recipts.Rows.Count = 1
            flx_pay_entry.Rows.Count = 1

            txt_Slip.Text = GenerateSlipNo()

            Me.Text = "New Payment Vouchers of " & _mnuName
            Call InsertNewRowAtLast(flx_main, 1)

            btn_next.Enabled = False

            ' Unchecking here raises CheckedChanged only if the box was checked, and that reruns
            ' ManagePreNextButns.
            chk_movparty.Checked = False

        Else

            btn_next.Enabled = False

            Dim TrnasID As Integer = GetNextTransaction(True)

            If TrnasID > 0 Then LoadVoucher(txt_vno.Text)

            btn_next.Enabled = True

            ManagePreNextButns()

        End If

    End Sub

    ''' <summary>
    ''' Uses the same filters as GetNextTransaction to check whether a later or an earlier voucher
    ''' exists. With no later voucher, Next becomes New in EditMode and is disabled otherwise. Prev
    ''' is enabled only when an earlier voucher exists. Nothing changes while _coid is 0.
    ''' </summary>
    Private Sub ManagePreNextButns()

        If _coid = 0 Then
            Exit Sub
        End If

        Dim VH_NO As Integer = 0
        Dim SL_NO As Integer = 0

        Dim WhrCls As String = ""

        Dim PARTY As Integer = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.partyid))

        Try

            VH_NO = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher))
            SL_NO = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher))

            If chk_movparty.Checked Then
                WhrCls = "AcTransID=" & PARTY & " AND VoucherNo>" & VH_NO.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString
            Else
                WhrCls = "VoucherNo>" & VH_NO.ToString & " And CompanyID = " & _coid.ToString & " And mnuType = " & _mnuType.ToString
            End If

            ' A result of zero or less is taken to mean that no later voucher exists.
            If Services.EntryExist("recdtrn", WhrCls, conn, False) <= 0 Then
                If EditMode Then
                    btn_next.Enabled = True
                    btn_next.Text = "&New [Ctrl+PgUp]"
                Else
                    btn_next.Enabled = False
                    btn_next.Text = "&Next [Ctrl+PgUp]"
                End If
            Else
                btn_next.Enabled = True
                btn_next.Text = "&Next [Ctrl+PgUp]"
            End If

            VH_NO = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher))
            SL_NO = Val(flx_main.GetDataDisplay(flx_main.Row, fcolMain.voucher))

            If chk_movparty.Checked Then
                WhrCls = "AcTransID=" & PARTY & " AND VoucherNo<" & VH_NO.ToString & " AND CompanyID=" & _coid.ToString & " AND mnuType=" & _mnuType.ToString
            Else
                WhrCls = "VoucherNo<" & VH_NO.ToString & " And CompanyID = " & _coid.ToString & " And mnuType = " & _mnuType.ToString
            End If

            ' The same test with VoucherNo below the current number decides whether Prev is
            ' available.
            If Services.EntryExist("recdtrn", WhrCls, conn, False) <= 0 Then
                btn_prev.Enabled = False
            Else
                btn_prev.Enabled = True
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "ManagePreNextButns")
        End Try
    End Sub

#End Region

End Class
