' Keeps a grid of account-only cash or bank vouchers, for receipts or payments, over one MySQL
' connection that the constructor opens and CloseMe closes. ShowMeNow must run after construction:
' it sets the menu type and account that NextVoucher, SaveData and LoadVoucher query by, adds the
' first row, and can fill it from a stored voucher. Finishing the remark edit or pressing Save
' calls SaveData, which rewrites the slip head and its line and then replaces the ledger rows held
' under the voucher number in the hidden OLD_VH column. IS_PAYMENT is fixed at construction and
' picks the slip line's type and side and the codes passed to the ledger save.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

''' <summary>
''' The account-only mill receipt window (Transactions > Receipts, entry type 2); mpayform is the
''' same window for payments. One grid row is one voucher of the menu's cash or bank account:
''' date, party, cheque, amount and remark. A row is kept as the receipt slip head (recdtrn), its
''' single cheque line (recdtrn_trans, as the short receipt and payment windows write a slip that
''' settles no bills) and its two ledger rows in GARRETRA under the menu type. A receipt debits
''' the menu's account and credits the party; a payment the other way round.
''' </summary>
Public Class mrecform
    Inherits System.Windows.Forms.Form

    Friend WithEvents gp_account As System.Windows.Forms.GroupBox
    Friend WithEvents txt_account As System.Windows.Forms.TextBox
    Friend WithEvents flx_entry As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button

    Private COMPANY_ID As Integer
    Private USER_ID As Integer
    Private AC_YEAR As String
    ''' <summary>
    ''' Zero until ShowMeNow sets it, and every voucher query and the ledger save filter on it.
    ''' </summary>
    Private MENU_TYPE As Integer
    ' True for the payment window: the party is debited and the slip line is a payment ("DP").
    Private ReadOnly IS_PAYMENT As Boolean
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' One connection for the window's whole life, shared by every query, stored procedure,
    ''' validator and Services call.
    ''' </summary>
    Private CONN As MySqlConnection
    ''' <summary>
    ''' Used only for the transaction date check in SaveData.
    ''' </summary>
    Private validator As GARRETRA.Validators.verify

    ''' <summary>
    ''' Shows the error text with the name of the failing routine in brackets; SaveData's Catch is
    ''' its caller.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." + vbCrLf + "Please contact the Software Vendor to inform about this exception." + vbCrLf + "Sorry for the inconvenience." +
       vbCrLf + vbCrLf + "Exception Description: [ " + ErrGeneratedIN + " ]" + vbCrLf + ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' The public constructor gives the receipt window; mpayform uses the protected one with
    ''' payment True.
    ''' </summary>
    Public Sub New(ByVal databaseName As String, ByVal coid As Integer, ByVal acyear As String, ByVal userid As Integer)
        Me.New(databaseName, coid, acyear, userid, False)
    End Sub

    Protected Sub New(ByVal databaseName As String, ByVal coid As Integer, ByVal acyear As String, ByVal userid As Integer, ByVal payment As Boolean)
        ' Set before InitializeComponent because the group box caption there is chosen from it; a
        ' ReadOnly field can only be assigned in a constructor.
        IS_PAYMENT = payment
        InitializeComponent()
        COMPANY_ID = coid
        AC_YEAR = acyear
        USER_ID = userid
        validator = New GARRETRA.Validators.verify
        Services = New RaldaDor.Services.Fetch(databaseName)
        CONN = New MySqlConnection(Services.GetConnectionString)
        ' The connection stays open until CloseMe; if opening throws, the constructor fails and no
        ' window exists.
        CONN.Open()
    End Sub

    Private Sub InitializeComponent()
        gp_account = New GroupBox With {.Left = 5, .Top = 5, .Width = 320, .Height = 48, .Text = If(IS_PAYMENT, "Payment Account", "Receipt Account")}
        txt_account = New TextBox With {.Left = 8, .Top = 18, .Width = 300, .ReadOnly = True, .TabStop = False}
        gp_account.Controls.Add(txt_account)
        flx_entry = New C1.Win.C1FlexGrid.C1FlexGrid With {.Left = 5, .Top = 58, .Width = 770, .Height = 360,
            .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom}
        btn_save = New Button With {.Text = "&Save [Ctrl+S]", .Width = 110, .Left = 550, .Top = 425, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        btn_close = New Button With {.Text = "&Close [F9]", .Width = 110, .Left = 665, .Top = 425, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
        Me.Name = "mrecform"
        Me.ClientSize = New Size(780, 455)
        Me.KeyPreview = True
        Me.Controls.AddRange(New Control() {gp_account, flx_entry, btn_save, btn_close})

        ' Sr.No is the fixed column; AL_AC_ID (the party), TRNASID (the slip) and OLD_VH (the voucher
        ' the ledger rows were last saved under) stay hidden.
        Dim cols(,) As String = {{"SRNO", "Sr.No", "45"}, {"VOUCHER", "Voucher", "60"}, {"TRDATE", "Date", "80"}, {"PARTY", "Party", "220"},
                                 {"AL_AC_ID", "", "0"}, {"CHQ_NO", "Cheque No", "90"}, {"AMOUNT", "Amount", "100"}, {"REMARK", "Remark", "150"},
                                 {"TRNASID", "", "0"}, {"OLD_VH", "", "0"}}
        flx_entry.Rows.Count = 1
        flx_entry.Rows.Fixed = 1
        flx_entry.Cols.Count = cols.GetLength(0)
        flx_entry.Cols.Fixed = 1
        For i As Integer = 0 To cols.GetLength(0) - 1
            flx_entry.Cols(i).Name = cols(i, 0)
            flx_entry(0, i) = cols(i, 1)
            flx_entry.Cols(i).Width = CInt(cols(i, 2))
            flx_entry.Cols(i).Visible = cols(i, 1).Length > 0
        Next
        flx_entry.Cols("AMOUNT").DataType = GetType(Double)
        flx_entry.Cols("AMOUNT").Format = "0.00"
        flx_entry.Cols("AMOUNT").StyleNew.TextAlign = TextAlignEnum.RightCenter
    End Sub

    ''' <summary>
    ''' menuacid is kept in txt_account.Tag and read back with Val wherever the menu account is
    ''' needed. A pvhno of 0 opens a blank new row; any other value loads that voucher into the row
    ''' just added.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parent As System.Windows.Forms.Form, ByVal menutype As Integer, ByVal menuname As String, ByVal menuacname As String, ByVal menuacid As Integer, Optional ByVal pvhno As Integer = 0)
        Me.MdiParent = parent
        MENU_TYPE = menutype
        txt_account.Text = menuacname
        txt_account.Tag = menuacid
        ' For example, pvhno 0 on the payment window gives "New Payment [Accounts Only] of "
        ' followed by menuname.
        Me.Text = If(pvhno = 0, "New ", "Edit ") & If(IS_PAYMENT, "Payment", "Receipt") & " [Accounts Only] of " & menuname
        InsertNewRow()
        ' The new row is added first so LoadVoucher has a last row to overwrite; the voucher
        ' number drawn for it is replaced by the stored one.
        If pvhno <> 0 AndAlso Not LoadVoucher(pvhno) Then
            MessageBox.Show("Voucher does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' The window is disposed without being shown, so the connection is closed here
            ' directly; callers can tell from IsDisposed.
            CloseMe()
            Me.Dispose()
            Exit Sub
        End If
        Me.Show()
        flx_entry.Select()
        ' Focus lands on the party cell of the last row, the one just added or loaded.
        flx_entry.Row = flx_entry.Rows.Count - 1
        flx_entry.Col = flx_entry.Cols("PARTY").Index
    End Sub

    ''' <summary>
    ''' Adds an unsaved row dated today with the next voucher number of the menu; the number is
    ''' drawn again when the row is saved.
    ''' </summary>
    Private Sub InsertNewRow()
        With flx_entry
            Dim r As Integer = .Rows.Add().Index
            ' The serial is the row index padded to three digits, for example row 7 shows "007".
            .Item(r, "SRNO") = r.ToString("000")
            ' Only a preview for an unsaved row: SaveData draws the number again for a row that
            ' has no slip yet.
            .Item(r, "VOUCHER") = NextVoucher()
            .Item(r, "TRDATE") = Now.Date.ToString("dd/MM/yyyy")
            ' Zeros in the hidden columns mark a row with no party, no slip and no earlier ledger
            ' voucher; SaveData tests each of them against zero.
            .Item(r, "AL_AC_ID") = 0
            .Item(r, "TRNASID") = 0
            .Item(r, "OLD_VH") = 0
        End With
    End Sub

    Private Function NextVoucher() As Integer
        ' Voucher numbers are counted within this menu type and company through the filter passed
        ' to GetMaxNo, for example "mnuType=5 AND CompanyID=2".
        Return CInt(Services.GetMaxNo("recdtrn", "VoucherNo", "mnuType=" & MENU_TYPE & " AND CompanyID=" & COMPANY_ID, CONN))
    End Function

    ''' <summary>
    ''' Saves one row as a voucher. A saved row (TRNASID set) is rewritten under its own slip and
    ''' voucher; a new one draws both. False, with a message, when the party, amount or date is
    ''' not valid or a step fails.
    ''' </summary>
    Private Function SaveData(ByVal mrow As Integer) As Boolean
        Dim Res As Boolean = False
        ' Row 0 is the header, so Save pressed while the header is current writes nothing.
        If mrow < 1 Then Return False
        With flx_entry
            ' Val of an empty cell gives 0, so a row with no party picked or a blank amount fails
            ' the checks below.
            Dim party As Integer = CInt(Val(.GetDataDisplay(mrow, "AL_AC_ID")))
            Dim amount As Double = Val(.GetDataDisplay(mrow, "AMOUNT"))
            If party = 0 Then
                MessageBox.Show("Invalid Party Name.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                .Col = .Cols("PARTY").Index
                Return False
            End If
            ' Zero and negative amounts are refused; which side takes the amount comes from
            ' IS_PAYMENT, never from its sign.
            If amount <= 0 Then
                MessageBox.Show("Invalid Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                .Col = .Cols("AMOUNT").Index
                Return False
            End If
            ' On a refused date, focus moves to the date cell and nothing has been written.
            If validator.ValidateTrasactionDate(.GetDataDisplay(mrow, "TRDATE"), COMPANY_ID, CONN, MENU_TYPE, True, False, True) = False Then
                .Col = .Cols("TRDATE").Index
                Return False
            End If
            Dim trdate As Date = Date.Parse(.GetDataDisplay(mrow, "TRDATE"))
            ' Cheque number and remark are trimmed, upper-cased and cut with Mid to 15 and 100
            ' characters; a 20-character cheque text keeps its first 15.
            Dim chqno As String = Mid(.GetDataDisplay(mrow, "CHQ_NO").Trim.ToUpper, 1, 15)
            Dim remark As String = Mid(.GetDataDisplay(mrow, "REMARK").Trim.ToUpper, 1, 100)
            Dim trid As Integer = CInt(Val(.GetDataDisplay(mrow, "TRNASID")))
            Dim voucher As Integer = CInt(Val(.GetDataDisplay(mrow, "VOUCHER")))
            Dim oldvh As Integer = CInt(Val(.GetDataDisplay(mrow, "OLD_VH")))
            Try
                Me.Cursor = Cursors.WaitCursor
                ' A saved row keeps its slip id and voucher: its slip head and line are deleted
                ' and inserted again under the same id, so an edit draws no new numbers.
                If trid > 0 Then
                    Using cmd As New MySqlCommand("DELETE FROM recdtrn WHERE TrnasID=@id; DELETE FROM recdtrn_trans WHERE SlipID=@id;", CONN)
                        cmd.Parameters.AddWithValue("@id", trid)
                        cmd.ExecuteNonQuery()
                    End Using
                Else
                    ' A new row draws its slip id across all of recdtrn with no filter, and its
                    ' voucher within the menu and company, replacing the number shown since
                    ' InsertNewRow.
                    trid = CInt(Services.GetMaxNo("recdtrn", "TrnasID", "", CONN))
                    voucher = NextVoucher()
                End If
                Using cmd As New MySqlCommand("Insert_recdtrn", CONN)
                    cmd.CommandType = CommandType.StoredProcedure
                    With cmd.Parameters
                        .AddWithValue("pTrnasID", trid)
                        .AddWithValue("pVoucherNo", voucher)
                        .AddWithValue("pmnuType", MENU_TYPE)
                        ' The menu's cash or bank account comes from txt_account.Tag; pAcTransID
                        ' below is the party.
                        .AddWithValue("pmnuAcTransID", Val(txt_account.Tag))
                        .AddWithValue("pAcTransID", party)
                        .AddWithValue("pGCODE", Services.GetAccountPartyGroupID(party, CONN))
                        .AddWithValue("pCompanyID", COMPANY_ID)
                        .AddWithValue("pSlipNo", "")
                        .AddWithValue("pTransDate", trdate.ToString("yyyy-MM-dd"))
                        .AddWithValue("pPartEntry", 0)
                        .AddWithValue("pUserID", USER_ID)
                        .AddWithValue("pCreatedOn", Now.Date.ToString("yyyy-MM-dd"))
                        .AddWithValue("pAmount", amount)
                        .AddWithValue("pRemarks", remark)
                        .AddWithValue("pslip", 0)
                        .AddWithValue("pBANK", "")
                        .AddWithValue("pBNO", "")
                        .AddWithValue("pCHQ_NO", chqno)
                        ' Cheque date and clearing date are both taken from the transaction date.
                        .AddWithValue("pCHQ_DT", trdate.ToString("yyyy-MM-dd"))
                        .AddWithValue("pCLG_DT", trdate.ToString("yyyy-MM-dd"))
                        ' The grid row number is stored as the row id.
                        .AddWithValue("pROW_ID", mrow)
                        .AddWithValue("pACALIAS", "")
                        .AddWithValue("pAUTO_POST", 0)
                        .AddWithValue("pCHQ_RET", 0)
                        .AddWithValue("pCHQRET_VHID", 0)
                    End With
                    cmd.ExecuteNonQuery()
                End Using
                ' The slip's one line: the cheque alone, a receipt ("DR") on the credit side, a
                ' payment ("DP") on the debit side.
                Using cmd As New MySqlCommand("INSERT INTO recdtrn_trans (TrnasID, SlipID, SrNo, BillID, BillOrChqDate, BillOrCheqNo, TypeItem, Remarks, DrAmount, CrAmount) " &
                                              "VALUES (@trnasid, @slipid, 1, 0, @dt, @chq, @type, @rmk, @dr, @cr);", CONN)
                    ' The line id is the slip id padded to twelve digits plus ".001" for the only
                    ' line, so slip 37 gives "000000000037.001".
                    cmd.Parameters.AddWithValue("@trnasid", Format(trid, "000000000000") & ".001")
                    cmd.Parameters.AddWithValue("@slipid", trid)
                    cmd.Parameters.AddWithValue("@dt", trdate.ToString("yyyy-MM-dd"))
                    cmd.Parameters.AddWithValue("@chq", chqno)
                    cmd.Parameters.AddWithValue("@type", If(IS_PAYMENT, "DP", "DR"))
                    cmd.Parameters.AddWithValue("@rmk", remark)
                    cmd.Parameters.AddWithValue("@dr", If(IS_PAYMENT, amount, 0))
                    cmd.Parameters.AddWithValue("@cr", If(IS_PAYMENT, 0, amount))
                    cmd.ExecuteNonQuery()
                End Using
                ' The ids are written back before the ledger step, so even if that step fails a
                ' later save of this row rewrites the same slip instead of drawing a new one.
                .Item(mrow, "TRNASID") = trid
                .Item(mrow, "VOUCHER") = voucher
                ' The ledger rows saved under the old voucher are replaced.
                If oldvh > 0 Then
                    ' oldvh is the voucher the ledger rows were last saved under; the entry kind
                    ' follows the window, and a new row with 0 skips the removal.
                    Services.RemoveFromGARRETRA(If(IS_PAYMENT, RaldaDor.Services.Fetch.RemoveWhat.PaymentEntry, RaldaDor.Services.Fetch.RemoveWhat.ReceiptEntry), oldvh, MENU_TYPE, COMPANY_ID, 0, 0, CONN)
                End If
                ' Voucher, slip id, party, menu account, date and amount are passed with the -2 or
                ' -1 and "PAY" or "REC" values chosen by the window and IS_PAYMENT itself; the
                ' result decides whether the row counts as saved.
                Res = Services.SaveGARRETRATransaction(voucher, trid, "", party, CInt(Val(txt_account.Tag)), COMPANY_ID, MENU_TYPE, trdate, amount, 0, chqno, trdate,
                                                       0, 0, 0, remark, "0", USER_ID, "", Date.Parse("26/05/1979"), "0", If(IS_PAYMENT, -2, -1), 0, 0, 0, 0, AC_YEAR, IS_PAYMENT,
                                                       CONN, 0, False, 0, False, 0, "", If(IS_PAYMENT, "PAY", "REC"), "", "", "0", Date.MinValue, False, 0)
                If Res Then
                    ' OLD_VH advances only when the ledger save succeeds, so the next save removes
                    ' rows under the voucher the ledger was last saved with.
                    .Item(mrow, "OLD_VH") = voucher
                    ' Saved rows show in blue, as the bill windows of this part leave them.
                    .GetCellRange(mrow, 1, mrow, .Cols.Count - 1).StyleNew.ForeColor = Color.Blue
                End If
            Catch ex As Exception
                ' Any exception leaves the result False and is reported; Finally resets the cursor
                ' in every case.
                Res = False
                Exceptions(ex.Message, "SaveData")
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End With
        Return Res
    End Function

    ''' <summary>
    ''' Loads voucher pvhno of this menu and company into the last row. False when it does not
    ''' exist.
    ''' </summary>
    Private Function LoadVoucher(ByVal pvhno As Integer) As Boolean
        Dim dt As New DataTable
        ' The left join lets a voucher whose party is missing from accountmaster still load, with
        ' an empty party name.
        Using cmd As New MySqlCommand("SELECT r.TrnasID, r.VoucherNo, r.TransDate, r.AcTransID, IFNULL(a.AcName,'') AS AcName, r.CHQ_NO, r.Amount, r.Remarks " &
                                      "FROM recdtrn r LEFT JOIN accountmaster a ON (a.TrnasID = r.AcTransID) " &
                                      "WHERE r.VoucherNo=@vhno AND r.mnuType=@mnutype AND r.CompanyID=@coid;", CONN)
            cmd.Parameters.AddWithValue("@vhno", pvhno)
            cmd.Parameters.AddWithValue("@mnutype", MENU_TYPE)
            cmd.Parameters.AddWithValue("@coid", COMPANY_ID)
            Using da As New MySqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
        End Using
        ' Only the first matching row is used.
        If dt.Rows.Count = 0 Then Return False
        Dim d As DataRow = dt.Rows(0)
        With flx_entry
            ' The row filled is the last one, which ShowMeNow has just added.
            Dim r As Integer = .Rows.Count - 1
            .Item(r, "TRNASID") = d("TrnasID")
            .Item(r, "VOUCHER") = Val(d("VoucherNo"))
            ' OLD_VH gets the stored voucher, so the first save of the loaded row removes its
            ' existing ledger rows before writing new ones.
            .Item(r, "OLD_VH") = Val(d("VoucherNo"))
            .Item(r, "TRDATE") = CDate(d("TransDate")).ToString("dd/MM/yyyy")
            ' The party id is filled directly, so SaveData accepts the row without the lister
            ' being opened.
            .Item(r, "AL_AC_ID") = d("AcTransID")
            .Item(r, "PARTY") = d("AcName")
            .Item(r, "CHQ_NO") = d("CHQ_NO")
            .Item(r, "AMOUNT") = CDbl(d("Amount"))
            .Item(r, "REMARK") = d("Remarks")
            .GetCellRange(r, 1, r, .Cols.Count - 1).StyleNew.ForeColor = Color.Blue
        End With
        Return True
    End Function

    ''' <summary>The voucher number is drawn, not typed.</summary>
    Private Sub flx_entry_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_entry.BeforeEdit
        ' Row 0 is the header; editing the voucher cell of any data row is cancelled.
        If e.Row > 0 AndAlso flx_entry.Cols(e.Col).Name = "VOUCHER" Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' The typed party text opens the account lister; the remark, the last column, saves the row
    ''' and a saved last row is followed by a new one.
    ''' </summary>
    Private Sub flx_entry_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_entry.AfterEdit
        With flx_entry
            Select Case .Cols(e.Col).Name
                Case "PARTY"
                    Using frm As New accountLister.listerfrm
                        ' The lister gets the typed text, company, connection and the menu
                        ' account; only the first returned row is used.
                        Dim dtselect As DataTable = frm.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.MasterBase, .GetDataDisplay(e.Row, "PARTY"), "0", COMPANY_ID, CONN, 0, Val(txt_account.Tag), accountLister.listerfrm.BillEnum.All, "", accountLister.listerfrm.BillStatEnum.All, False, False, "", False, True, False)
                        If dtselect.Rows.Count > 0 Then
                            .SetData(e.Row, "PARTY", dtselect.Rows(0).Item("Account"))
                            .SetData(e.Row, "AL_AC_ID", Val(dtselect.Rows(0).Item("TrnasID")))
                        Else
                            ' With no selection both party cells are cleared, so SaveData refuses
                            ' the row until a party is picked.
                            .SetData(e.Row, "PARTY", "")
                            .SetData(e.Row, "AL_AC_ID", 0)
                        End If
                    End Using
                Case "REMARK"
                    ' Finishing the remark edit saves the row; a new row follows only when the
                    ' saved row is the last, so editing an earlier row's remark saves it again
                    ' without adding one.
                    If SaveData(e.Row) AndAlso e.Row = .Rows.Count - 1 Then
                        InsertNewRow()
                        .Row = .Rows.Count - 1
                        .Col = .Cols("PARTY").Index
                    End If
            End Select
        End With
    End Sub

    Private Sub mrecform_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview lets the form see these keys before the grid: F9 without Ctrl closes, Ctrl+S
        ' saves the current row, and Insert adds a row whatever the modifiers.
        If Not e.Control And e.KeyCode = Keys.F9 Then
            btn_close.PerformClick()
        ElseIf e.Control And e.KeyCode = Keys.S Then
            btn_save.PerformClick()
        ElseIf e.KeyCode = Keys.Insert Then
            InsertNewRow()
        End If
    End Sub

    Private Sub btn_save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_save.Click
        ' Saves only the current grid row; the result is not used here.
        SaveData(flx_entry.Row)
    End Sub

    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub mrecform_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        CloseMe()
    End Sub

    Private Sub CloseMe()
        ' CloseMe runs from FormClosed and from ShowMeNow's failure path, so the connection is
        ' closed only when it is not already closed.
        If CONN.State <> ConnectionState.Closed Then CONN.Close()
        Services.Dispose()
    End Sub

End Class
