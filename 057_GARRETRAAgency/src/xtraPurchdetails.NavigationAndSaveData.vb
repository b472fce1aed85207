Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

''' <summary>
''' The private methods and event handlers of the agency purchase detail entry that its pieces
''' call or that its controls raise: the add/less grid, numbering, moving between bills, the
''' party keys and the save of a bill (billmaster, btrans, bill_add_less_trans and the agency
''' ledger rows of garretra_agency).
''' </summary>
Partial Public Class xtraPurchdetails

    ''' <summary>
    ''' Lays out the add/less grid (columns named as bill_add_less_trans names them, so a stored
    ''' bill loads back by name) and the totals grid.
    ''' </summary>
    Private Function InitializeObjects() As Boolean
        Try
            With flxALCols
                .SrNo = 0 : .Description = 1 : .PostInAC = 2 : .RateAmount = 3 : .OnAmount = 4
                .ALAmount = 5 : .OutPut = 6 : .Remarks = 7 : .TransID = 8 : .ACTransID = 9
                .Expression = 10 : .Behavior = 11 : .CalWithBill = 12 : .Kind = 13
                .SourceVal = 14 : .recpay_id = 15
            End With
            AgPurchaseGrids.InitAddLessGrid(FLXADDLESS, _BCKCOLOR)
            With flxTotal
                .AllowEditing = False
                .Enabled = False
                .Rows.Count = 1
                .Rows.Fixed = 1
            End With
            Return True
        Catch ex As Exception
            XtraMessageBox.Show("[InitializeObjects]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the transporter combo from the transporter master.
    ''' </summary>
    Private Sub SetTransport()
        Try
            cmbTransp.Properties.Items.Clear()
            For Each row As DataRow In _Services.GetTransporterMaster(_CONN).Tables(0).Rows
                cmbTransp.Properties.Items.Add(row("TrnsName").ToString)
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[SetTransport]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the company's add/less descriptions and offers them as the Description column's list.
    ''' </summary>
    Private Sub LoadAddLess()
        Dim list As String = "|"
        Try
            DTBLE_ADDLESS = _Services.GetAddLessDescriptionInfo(_COMPANYID, False, _CONN).Tables(0)
            For Each row As DataRow In DTBLE_ADDLESS.Rows
                list &= row("ALDescptn").ToString.ToUpper & "|"
            Next
            FLXADDLESS.Cols(flxALCols.Description).ComboList = list
            InsertNewRowAtLast(FLXADDLESS)
        Catch ex As Exception
            XtraMessageBox.Show("[LoadAddLess]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Fills an add/less row from the master entry its Description names. Returns True when the
    ''' row is left with nothing to work out: the description names no master entry or is already
    ''' on another row, and the row is cleared. False means the row is filled and the net amount is
    ''' to be worked out again.
    ''' </summary>
    Private Function GetAddLessMstEntries(ByVal mRow As Integer) As Boolean
        Return AgPurchaseGrids.FillAddLessRow(FLXADDLESS, DTBLE_ADDLESS, mRow, _BCKCOLOR)
    End Function

    ''' <summary>
    ''' Column widths of the totals grid follow the entry grid, and the description column takes
    ''' the width the other visible columns leave.
    ''' </summary>
    Private Sub AlignGrdCols()
        Try
            If flxEntry.Cols.Count <= 1 OrElse flxEntry.Cols.Count <> flxTotal.Cols.Count Then Exit Sub
            Dim used As Integer = 0
            Dim descCol As Integer = flxEntry.Cols.IndexOf("desc1")
            For i As Integer = 0 To flxEntry.Cols.Count - 1
                If flxEntry.Cols(i).Visible AndAlso i <> descCol Then used += flxEntry.Cols(i).Width
            Next
            If descCol >= 0 Then flxEntry.Cols(descCol).Width = Math.Max(150, flxEntry.Width - used - 25)
            For i As Integer = 0 To flxEntry.Cols.Count - 1
                flxTotal.Cols(i).Width = flxEntry.Cols(i).Width
                flxTotal.Cols(i).Visible = flxEntry.Cols(i).Visible
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Proposes the next voucher number of this menu type and company for a new bill.
    ''' </summary>
    Private Sub AutoGenerations()
        Dim parts() As String = _Services.GetVoucherInfo(_MENUTYPE, _COMPANYID, _CONN).Split(";"c)
        If parts.Length > 0 AndAlso parts(0).Length > 0 Then
            TXT_VHNO.Text = parts(0)
            TXT_BILNO.Text = ""
            TXT_BILNO.Tag = 0
            Text = "Agency Purchase - Detail [ Voucher " & parts(0) & " ]"
            ManagePreNextButns()
        Else
            XtraMessageBox.Show("[AutoGenerations]" & vbNewLine & "Could not generate voucher Number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' The condition that picks the bills to move through: this company and menu type, and the
    ''' supplier of the screen when "move within party" is checked.
    ''' </summary>
    Private Function MoveCondition() As String
        Dim cond As String = "CoID=" & _COMPANYID & " AND MenuType=" & _MENUTYPE
        If CHK_MOVE.Checked Then cond &= " AND mnuAcTransID=" & Val(TXT_SUPPLIER.Tag)
        Return cond
    End Function

    Private Sub ManagePreNextButns()
        Try
            Dim vh As Integer = CInt(Val(TXT_VHNO.Text))
            If _Services.EntryExist("billmaster", MoveCondition() & " AND VoucherNo>" & vh, _CONN, False) > 0 Then
                btnNext.Enabled = True : btnNext.Text = "&Next [Ctrl+PgUp]"
            ElseIf _EDITMODE Then
                ' The last bill offers a new one in place of the next.
                btnNext.Enabled = True : btnNext.Text = "&New [Ctrl+PgUp]"
            Else
                btnNext.Enabled = False : btnNext.Text = "&Next [Ctrl+PgUp]"
            End If
            btnPrevious.Enabled = _Services.EntryExist("billmaster", MoveCondition() & " AND VoucherNo<" & vh, _CONN, False) > 0
        Catch ex As Exception
            XtraMessageBox.Show("[ManagePreNextButns]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' The id of the next (or previous) bill by voucher number; 0 when there is none.
    ''' </summary>
    Private Function GetNextVoucherID(Optional ByVal nextvh As Boolean = True) As Integer
        Dim sql As String = "SELECT TrnasID FROM billmaster WHERE " & MoveCondition() & " AND VoucherNo" & IIf(nextvh, ">", "<") & "@vh ORDER BY VoucherNo " & IIf(nextvh, "", "DESC") & " LIMIT 1;"
        Try
            Using cmd As New MySqlCommand(sql, _CONN)
                cmd.Parameters.AddWithValue("@vh", CInt(Val(TXT_VHNO.Text)))
                Dim id As Object = cmd.ExecuteScalar()
                If IsNothing(id) OrElse IsDBNull(id) Then Return 0
                Return CInt(id)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetNextVoucherID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Puts the supplier of the last bill (highest voucher) of this menu type and company on the
    ''' screen; with no bill the supplier is left as it is.
    ''' </summary>
    Private Sub SetLastBillParty()
        Try
            Using cmd As New MySqlCommand("SELECT billmaster.mnuAcTransID AS ID, CONCAT(accountmaster.AcName,' [',accountmaster.AcCode,']') AS PARTY " & _
                                          "FROM billmaster INNER JOIN accountmaster ON (accountmaster.TrnasID = billmaster.mnuAcTransID) " & _
                                          "WHERE billmaster.CoID=@co AND billmaster.MenuType=@mt ORDER BY billmaster.VoucherNo DESC LIMIT 1;", _CONN)
                cmd.Parameters.AddWithValue("@co", _COMPANYID)
                cmd.Parameters.AddWithValue("@mt", _MENUTYPE)
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    If rd.Read() Then
                        TXT_SUPPLIER.Tag = rd.GetInt32("ID")
                        TXT_SUPPLIER.Text = rd("PARTY").ToString
                    End If
                End Using
            End Using
            LAYOUT_ITM_SUPP.Tag = _Services.GetAccountPartyGroupID(CInt(Val(TXT_SUPPLIER.Tag)), _CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[SetLastBillParty]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#Region "Party keys"
    ''' <summary>
    ''' Space, Enter or a letter opens the account lister of kind pKind seeded with the box's text
    ''' (or the letter); a dot clears the account. Returns True when an account was chosen.
    ''' </summary>
    Private Function PickAccount(ByVal box As TextEdit, ByVal e As KeyPressEventArgs, ByVal pKind As Enumerations.ACCOUNTTYPES) As Boolean
        Dim key As Integer = Asc(e.KeyChar.ToString.ToUpper)
        If key = 46 Then
            e.Handled = True
            box.Text = "" : box.Tag = 0
            Return False
        End If
        If Not (key = 13 OrElse key = 32 OrElse (key >= 65 AndAlso key <= 90)) Then Return False
        If key = 13 AndAlso Val(box.Tag) <> 0 Then SendKeys.Send("{TAB}") : Return False
        e.Handled = True
        Using lister As New xtraLister(_CONN, True)
            Dim dt As DataTable = lister.xShow(MdiParent, IIf(key >= 65, e.KeyChar.ToString, box.Text), pKind, 0, _COMPANYID, True, 0)
            If IsNothing(dt) OrElse dt.Rows.Count = 0 Then Return False
            box.Text = dt.Rows(0)("PARTY").ToString
            box.Tag = dt.Rows(0)("P_ID")
        End Using
        SendKeys.Send("{TAB}")
        Return True
    End Function

    Private Sub TXT_SUPPLIER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_SUPPLIER.KeyPress
        If PickAccount(TXT_SUPPLIER, e, Enumerations.ACCOUNTTYPES.Suppliers) Then
            LAYOUT_ITM_SUPP.Tag = _Services.GetAccountPartyGroupID(CInt(Val(TXT_SUPPLIER.Tag)), _CONN)
            CHK_MOVE.Enabled = True
        ElseIf Val(TXT_SUPPLIER.Tag) = 0 Then
            LAYOUT_ITM_SUPP.Tag = 0
        End If
    End Sub

    Private Sub TXT_CUSTOMER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_CUSTOMER.KeyPress
        PickAccount(TXT_CUSTOMER, e, Enumerations.ACCOUNTTYPES.Customers)
    End Sub

    Private Sub TXT_BIL_DT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_BIL_DT.KeyPress, txtLRDt.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
#End Region

#Region "Form keys"
    Private Sub xtraPurchdetails_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub xtraPurchdetails_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control AndAlso Not e.Shift AndAlso Not e.Alt Then
            Select Case e.KeyCode
                Case Keys.S : btnSave.PerformClick()
                Case Keys.PageUp : If btnNext.Enabled Then btnNext.PerformClick()
                Case Keys.PageDown : If btnPrevious.Enabled Then btnPrevious.PerformClick()
                Case Keys.P : BTN_PRINT.PerformClick()
            End Select
        ElseIf Not e.Control AndAlso Not e.Shift AndAlso Not e.Alt AndAlso e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If SaveData() Then
            BILL_MOVE_SELECTED_ACTION = ""
            PrepareToNewBill()
        End If
    End Sub
#End Region

#Region "Save"
    ''' <summary>
    ''' Checks the header and the item rows before a save; the first fault is shown and focused.
    ''' </summary>
    Private Function ValidateBill() As Boolean
        If Val(TXT_SUPPLIER.Tag) = 0 Then
            XtraMessageBox.Show("Supplier not valid. Select a valid supplier.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TXT_SUPPLIER.Focus() : Return False
        End If
        If Val(TXT_CUSTOMER.Tag) = 0 Then
            XtraMessageBox.Show("Customer not valid. Select a valid customer.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TXT_CUSTOMER.Focus() : Return False
        End If
        If TXT_BILNO.Text.Trim.Length = 0 Then
            XtraMessageBox.Show("Bill number should be provided.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TXT_BILNO.Focus() : Return False
        End If
        If Not IsDate(TXT_BIL_DT.Value) Then
            XtraMessageBox.Show("Bill date not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TXT_BIL_DT.Focus() : Return False
        End If
        If Not _Validator.ValidateTrasactionDate(CDate(TXT_BIL_DT.Value).ToString("dd/MM/yyyy"), _COMPANYID, _CONN, 0, False, False, True) Then
            TXT_BIL_DT.Focus() : Return False
        End If
        If GetGrossAmt() <= 0 OrElse ValBillEntryRow() = False Then
            If GetGrossAmt() <= 0 Then XtraMessageBox.Show("Enter the items of the bill.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

    Private Function GetColumnTotal(ByVal colName As String) As Double
        Dim total As Double = 0
        If FindColumn(colName) < 0 Then Return 0
        For r As Integer = 1 To flxEntry.Rows.Count - 1
            If flxEntry.GetDataDisplay(r, "DESC1").Trim.Length > 0 Then total += Val(flxEntry.GetDataDisplay(r, colName))
        Next
        Return total
    End Function

    ''' <summary>
    ''' Saves the bill on the screen: an edited bill is written again under its own id and voucher
    ''' number, keeping its payment and tally marks. The supplier is credited and the customer
    ''' debited in the agency ledger.
    ''' Returns True when every table was written.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim ok As Boolean = False
        Try
            If Not ValidateBill() Then Return False
            CalculateNETAmount(True)
            Dim billid As Integer = CInt(Val(TXT_BILNO.Tag))
            If ClearStock(billid) = False Then Return False
            Cursor = Cursors.WaitCursor
            Dim vhno As Integer = CInt(Val(TXT_VHNO.Text))
            Dim billDate As Date = CDate(TXT_BIL_DT.Value)
            Dim lrDate As Date = IIf(IsDate(txtLRDt.Value), txtLRDt.Value, billDate)
            Dim payDays As Integer = CInt(Val(TXT_SDAYS.Text)) + CInt(Val(TXT_DHARA.Text)) * _TOTDAYS
            Dim status() As String = {"0", "0", "", "0"}
            If billid > 0 Then
                status = AgPurchaseGrids.TakeOutBillMaster(billid, _CONN)
            Else
                vhno = 0
            End If
            billid = _COMN_SAVER.SaveShortBillMaster(billid, vhno, _COMPANYID, _MENUTYPE, CInt(Val(TXT_SUPPLIER.Tag)), CInt(Val(TXT_CUSTOMER.Tag)), TXT_BILNO.Text.Trim, billDate, _
                                                   cmbTransp.Text, txtLRNo.Text, lrDate, txtCases.Text, txtRemarks.Text, NET_AMOUNT, _USERID, Now.Date, txtDest.Text, CMBTerms.Text, _
                                                   CInt(GetTotalPcs()), GetColumnTotal("qty"), cmbItems.Text, GetGrossAmt(), ACTUAL_NET_AMOUNT, TXT_DHARA.Text, CInt(Val(TXT_SDAYS.Text)), _
                                                   billDate.AddDays(payDays), 0, "", billDate, CInt(Val(TXT_BROKER.Tag)), status(3), status(0), 0, billDate, _EPTID, _CONN, ORDERNO:=TXT_ORDER.Text, ORTIME:=Now.ToString("HH:mm:ss"))
            If billid <= 0 Then Return False
            TXT_BILNO.Tag = billid
            TXT_VHNO.Text = vhno
            AgPurchaseGrids.PutBackBillStatus(billid, status, _CONN)
            If Not _COMN_SAVER.SaveBillTransactions(billid, flxEntry, _COMPANYID, _MENUTYPE, billDate, CInt(Val(TXT_SUPPLIER.Tag)), Val(TXT_DHARA.Text), True, _PARTYWISE_ITEMS, CInt(Val(LAYOUT_ITM_SUPP.Tag)), _CONN, "btrans") Then Return False
            If Not _COMN_SAVER.SaveBillAddLessTransactions(billid, FLXADDLESS, _COMPANYID, _CONN) Then Return False
            ok = _COMN_SAVER.SaveGARRETRAAgency(True, _MENUTYPE, vhno, billid, TXT_BILNO.Text.Trim, CInt(Val(TXT_SUPPLIER.Tag)), CInt(Val(TXT_CUSTOMER.Tag)), NET_AMOUNT, _COMPANYID, billDate, _
                                                CInt(GetTotalPcs()), GetColumnTotal("qty"), txtRemarks.Text, _USERID, Now.Date, _ACYEAR, _CONN, True)
        Catch ex As Exception
            ok = False
            XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
        Return ok
    End Function
#End Region

End Class
