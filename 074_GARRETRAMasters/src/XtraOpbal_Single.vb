' A single-entry opening-balance form: it looks up or creates an account in accountmaster and
' stores one opening-balance row for it in garretra, scoped to a company and accounting year. One
' MySQL connection opened in the constructor is shared by every query and helper call, and CloseMe
' closes it. Show_GUI must run after construction to set company_id and ac_year before any load or
' save. Leaving the account box loads any existing balance through IsAccountExist and
' LoadOpeningBalance. Save runs SaveAccount, then SaveOpeningBalance, and delete removes the
' loaded garretra row by the id kept in CMB_ACCOUNT.Tag.
Imports MySql.Data.MySqlClient
Imports System.ComponentModel
Imports GARRETRA.Common
Imports GARRETRA.Validators
Imports RaldaDor.Services
Imports DevExpress.XtraEditors
Public Class XtraOpbal_Single
    Dim service As Fetch
    Dim ctrl_binding As ControlBindings
    Dim comon_fun As comfunc

    Dim validator As verify
    Dim mysql_conn As MySqlConnection
    Dim company_id As Integer
    Dim ac_year As String = ""
    ''' <summary>
    ''' If the connection cannot be opened, the error is shown and CloseMe disposes the form at
    ''' once, so callers get an instance whose later queries have no open connection.
    ''' </summary>
    Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()
        service = New Fetch(databasename)
        ctrl_binding = New ControlBindings
        comon_fun = New comfunc

        validator = New verify
        mysql_conn = New MySqlConnection(service.GetConnectionString)
        Try
            mysql_conn.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' company_id and ac_year set here are read later by SaveOpeningBalance and LoadOpeningBalance;
    ''' ClearCtrls runs before Show so the combo lists are filled from the live connection.
    ''' </summary>
    Sub Show_GUI(ByVal parent As Form, ByVal companyid As Integer, ByVal acyear As String)
        Me.Text = "Opening Balance"
        company_id = companyid
        ac_year = acyear
        ClearCtrls()
        Me.Show(parent)
    End Sub
    ''' <summary>
    ''' Runs both from the constructor's failure path and from FormClosing; the Finally block closes
    ''' and disposes the shared connection only when it is still open.
    ''' </summary>
    Private Sub CloseMe()
        Try
            service = Nothing
            ctrl_binding = Nothing
            comon_fun = Nothing
            validator = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(mysql_conn) Then
                If mysql_conn.State = ConnectionState.Open Then mysql_conn.Close() : mysql_conn.Dispose()
            End If
        End Try
    End Sub

    Private Sub XtraOpbal_Single_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Ctrl+Delete, Ctrl+S and a bare Escape route through PerformClick, so the shortcuts run the
    ''' same handlers as the buttons.
    ''' </summary>
    Private Sub XtraOpbal_Single_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Delete Then
            BTN_DELE.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then
            BTN_SAVE.PerformClick()
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            BTN_CLOSE.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Returns the accountmaster trnasid whose "acname [accode]" display form equals the trimmed
    ''' combo text, e.g. name CASH and code C001 match the text "CASH [C001]". It returns 0 when
    ''' nothing matches or the query fails.
    ''' </summary>
    Private Function IsAccountExist() As Integer
        Dim exixt As Integer = 0
        Dim mySQL As String = ""
        Dim ac_name As String = CMB_ACCOUNT.Text.Trim
        Dim dt As New DataTable
        Try
            mySQL = "select trnasid as id  from accountmaster where (concat(accountmaster.acname, ' [',accountmaster.accode, ']')='" & MySqlHelper.EscapeString(ac_name) & "');"
            dt = comon_fun.GetData(mySQL, mysql_conn, False)
            If dt.Rows.Count > 0 Then
                exixt = dt.Rows(0).Item("id")
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsAccountExist]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
        Return exixt
    End Function

    ''' <summary>
    ''' Returns the id of the account named in CMB_ACCOUNT, creating it first when IsAccountExist
    ''' finds none; 0 means failure and stops the save in BTN_SAVE_Click.
    ''' </summary>
    Private Function SaveAccount() As Integer
        Dim last_id As Integer = 0
        Dim ac_name As String = CMB_ACCOUNT.Text.Trim
        Dim acgpname As String = CMB_AC_GROUP.Text.Trim
        Dim acgrpcode As String = ""
        Dim sqls As String = ""
        Dim ac_code As String = ""
        Dim ac_number As Integer = 0
        Dim ac_trans_type As String = "SALE"
        Dim acgptypeid As Integer = 0
        Try
            last_id = IsAccountExist()
            If last_id <= 0 Then
                acgptypeid = comon_fun.GetAccountGroupID(acgpname, 3, acgrpcode, mysql_conn)
                ' The next free trnasid from GetMaxNo is used both as the new row's key and as its
                ' acgrpid.
                last_id = CInt(comon_fun.GetMaxNo("accountmaster", "trnasid", mysql_conn, ""))
                ac_code = comon_fun.GenerateAccountCode(False, "", acgrpcode, ac_name, 7, ac_number, mysql_conn)
                ' Contains is case-sensitive and CREDIT is tested first, so a group named "SUNDRY
                ' CREDITORS" gives PURC, "SUNDRY DEBTORS" gives SALE and any other name gives
                ' OTHR.
                If acgpname.Contains("CREDIT") Then
                    ac_trans_type = "PURC"
                ElseIf acgpname.Contains("DEBIT") Then
                    ac_trans_type = "SALE"
                Else
                    ac_trans_type = "OTHR"
                End If
                ' New accounts are always stored with actype 3 and acgptype BALANCE SHEET, and
                ' acname is the whole trimmed combo text.
                sqls = "insert into accountmaster (trnasid,acgrpid,actypegrpid,actype,acname,acgpname,acgptype,accode,ac_tr_type,acd_num) values (@trnasid,@acgrpid,@actypegrpid,@actype,@acname,@acgpname,@acgptype,@accode,@ac_tr_type,@acd_num); commit;"
                Using cmd As New MySqlCommand(sqls, mysql_conn)
                    cmd.Parameters.AddWithValue("@trnasid", last_id)
                    cmd.Parameters.AddWithValue("@acgrpid", last_id)
                    cmd.Parameters.AddWithValue("@actypegrpid", acgptypeid)
                    cmd.Parameters.AddWithValue("@actype", 3)
                    cmd.Parameters.AddWithValue("@acname", ac_name)
                    cmd.Parameters.AddWithValue("@acgpname", acgpname)
                    cmd.Parameters.AddWithValue("@acgptype", "BALANCE SHEET")
                    cmd.Parameters.AddWithValue("@accode", ac_code)
                    cmd.Parameters.AddWithValue("@ac_tr_type", ac_trans_type)
                    cmd.Parameters.AddWithValue("@acd_num", ac_number)
                    cmd.ExecuteNonQuery()
                End Using
            End If
        Catch ex As Exception
            last_id = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveAccount]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return last_id
    End Function
    ''' <summary>
    ''' Both combos must be non-empty. On any failure the inputs are left as they are so the user
    ''' can retry, and only a full success clears the form.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        Dim account_id As Integer = 0
        If CMB_ACCOUNT.Text.Trim.Length = 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Invalid account reference", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CMB_ACCOUNT.SelectAll()
            CMB_ACCOUNT.Focus()
            Exit Sub
        End If
        If CMB_AC_GROUP.Text.Trim.Length = 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Invalid account group reference", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CMB_AC_GROUP.SelectAll()
            CMB_AC_GROUP.Focus()
            Exit Sub
        End If
        account_id = SaveAccount()
        If account_id > 0 Then
            If SaveOpeningBalance(account_id) = True Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Opening balance saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ClearCtrls()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the one opening-balance row for account_id and company_id and returns True only when
    ''' the insert completes.
    ''' </summary>
    Private Function SaveOpeningBalance(ByVal account_id As Integer) As Boolean
        Dim state As Boolean = False
        ' The amount is always positive in the form; RB_DRCR decides whether it lands on the debit
        ' or the credit side.
        Dim dramount As Double = TXT_AMOUNT.EditValue
        Dim cramount As Double = 0.00
        Dim dbid As Integer = 0
        Dim sqls As String = ""
        ' The entry is dated at the company period start, not today, so every opening balance sits
        ' at the start of the period.
        Dim ac_date As String = validator.GetCompanyPediodStart(company_id, mysql_conn, 0, "").ToString("yyyy/MM/dd")
        ' A new entry is not cleared: 1979/05/26 is the program's no-clearing date (GetGARRETRAClearingData).
        Dim clear_date As String = "1979/05/26"
        Dim tallied As String = ""
        Dim slips As String = ""
        Dim clearing_data() As String
        Dim trans As MySqlTransaction = Nothing
        Try
            ' An opening balance entry is the garretra row with menutype -1 and billid -100 for
            ' this account and company. LoadOpeningBalance filters on the same markers, so the two
            ' must stay in step.
            dbid = comon_fun.IsEntryExist("garretra", "trnasid", "menutype=-1 and actrnasid=" & account_id & " and billid=-100 and companyid=" & company_id, mysql_conn)
            If dbid > 0 Then
                ' GetGARRETRAClearingData yields "date;slips;tallied"; these three parts are
                ' carried into the replacement row so an edit keeps its clearing state. Fewer than
                ' three parts raise an error that is caught below.
                clearing_data = service.GetGARRETRAClearingData(dbid, mysql_conn).Split(";")
                clear_date = Date.Parse(clearing_data(0)).ToString("yyyy/MM/dd")
                slips = clearing_data(1)
                tallied = clearing_data(2)
                sqls = "delete from garretra where (trnasid=" & dbid & ");"
                ' The delete of the old row and the insert of its replacement share this
                ' transaction and the same trnasid, so a failed insert rolls the delete back.
                trans = mysql_conn.BeginTransaction()
                Using dcmd As New MySqlCommand(sqls, mysql_conn, trans)
                    dcmd.ExecuteNonQuery()
                End Using
            Else
                ' With no existing entry, the new trnasid comes from GetMaxNo on garretra.
                dbid = CInt(comon_fun.GetMaxNo("garretra", "trnasid", mysql_conn, ""))
            End If

            sqls = "insert into garretra (trnasid,menutype,billid,rectype,actrnasid,refactrnasid,dramount,cramount,companyid,acdate,acyear,clearingdate,slips,tallied,rpbills) values (@trnasid,@menutype,@billid,@rectype,@actrnasid,@refactrnasid,@dramount,@cramount,@companyid,@acdate,@acyear,@clearingdate,@slips,@tallied,@rpbills); commit; "
            ' For a new entry trans is Nothing, so the insert runs without a transaction.
            Using cmd As New MySqlCommand(sqls, mysql_conn, trans)
                cmd.Parameters.AddWithValue("@trnasid", dbid)
                cmd.Parameters.AddWithValue("@menutype", -1)
                cmd.Parameters.AddWithValue("@billid", -100)
                cmd.Parameters.AddWithValue("@rectype", 1)
                cmd.Parameters.AddWithValue("@actrnasid", account_id)
                cmd.Parameters.AddWithValue("@refactrnasid", -1)
                ' Index 0 is debit; any other index is credit. For example, 500 with index 1
                ' stores dramount 0 and cramount 500.
                Select Case RB_DRCR.SelectedIndex
                    Case 0
                        cmd.Parameters.AddWithValue("@dramount", dramount)
                        cmd.Parameters.AddWithValue("@cramount", 0)
                    Case Else
                        cmd.Parameters.AddWithValue("@dramount", 0)
                        cmd.Parameters.AddWithValue("@cramount", dramount)
                End Select
                cmd.Parameters.AddWithValue("@companyid", company_id)
                cmd.Parameters.AddWithValue("@acdate", ac_date)
                cmd.Parameters.AddWithValue("@acyear", ac_year)
                cmd.Parameters.AddWithValue("@clearingdate", clear_date) : cmd.Parameters.AddWithValue("@slips", slips)
                cmd.Parameters.AddWithValue("@tallied", tallied)
                ' The bank account number text is kept in the rpbills column, and
                ' LoadOpeningBalance reads it back from there.
                cmd.Parameters.AddWithValue("@rpbills", TXT_BNK_ACNO.Text.Trim)
                cmd.ExecuteNonQuery()
            End Using
            If Not IsNothing(trans) Then trans.Commit()
            state = True
        Catch ex As Exception
            ' A failing rollback is swallowed so the original error is the one shown.
            If Not IsNothing(trans) Then
                Try
                    trans.Rollback()
                Catch
                End Try
            End If
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveOpeningBalance]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(trans) Then trans.Dispose()
            clearing_data = Nothing
        End Try
        Return state
    End Function

    ''' <summary>
    ''' Rebinding both combos on every reset makes accounts created by the last save show in the
    ''' list. Tag 0, a disabled delete button and the "Close" caption mark the form as holding no
    ''' loaded entry.
    ''' </summary>
    Private Sub ClearCtrls()
        ctrl_binding.SetAccountComboBox(CMB_ACCOUNT, Enumerations.ACCOUNTTYPES.ALL, DevExpress.XtraEditors.Controls.TextEditStyles.Standard, mysql_conn)
        ctrl_binding.SetACGroupCmbList(CMB_AC_GROUP, mysql_conn, False, DevExpress.XtraEditors.Controls.TextEditStyles.Standard)
        BTN_DELE.Enabled = False
        BTN_CLOSE.Text = "Close [Esc]"
        CMB_ACCOUNT.Tag = 0
        CMB_ACCOUNT.Text = ""
        CMB_AC_GROUP.Text = ""
        TXT_BNK_ACNO.Text = ""
        TXT_AMOUNT.EditValue = 0.00
        TXT_AMOUNT.Text = 0.00
        CMB_ACCOUNT.Focus()
    End Sub
    ''' <summary>
    ''' The button caption works as a mode flag: LoadOpeningBalance sets "Cancel [Esc]", and in that
    ''' mode the click resets the form instead of closing it.
    ''' </summary>
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        If BTN_CLOSE.Text = "Cancel [Esc]" Then
            ClearCtrls()
            Exit Sub
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the first matching row is used. Its filter markers (menutype -1, billid -100, account
    ''' and company) must match those used by SaveOpeningBalance.
    ''' </summary>
    Private Sub LoadOpeningBalance(ByVal account_id As Integer)
        Dim sqls As String = ""
        Dim dt As New DataTable
        Dim opening_balance As Double = 0.0
        Try
            sqls = "select garretra.trnasid as id,garretra.*,ifnull(acgroupmaster.acgpname,space(1)) as acgpname from garretra left join accountmaster on (garretra.actrnasid=accountmaster.trnasid) left join acgroupmaster on (accountmaster.actypegrpid=acgroupmaster.trnasid) where (garretra.menutype=-1) and (garretra.billid=-100) and (garretra.actrnasid=" & account_id & ") And (garretra.companyid=" & company_id & ");"
            dt = comon_fun.GetData(sqls, mysql_conn, False)
            If dt.Rows.Count > 0 Then
                ' Tag holds the garretra entry id, not the account id. BTN_DELE_Click deletes by
                ' it, and ClearCtrls resets it to 0.
                CMB_ACCOUNT.Tag = dt.Rows(0).Item("id")
                CMB_AC_GROUP.Text = dt.Rows(0).Item("acgpname")
                TXT_BNK_ACNO.Text = dt.Rows(0).Item("rpbills")

                ' A positive debit selects the debit side; otherwise the credit amount and side
                ' are used, so a row with dramount 0 and cramount 250 shows 250 as credit, and a
                ' row with both zero shows 0 as credit.
                If Val(dt.Rows(0).Item("dramount")) > 0 Then
                    opening_balance = Val(dt.Rows(0).Item("dramount"))
                    RB_DRCR.SelectedIndex = 0
                Else
                    opening_balance = Val(dt.Rows(0).Item("cramount"))
                    RB_DRCR.SelectedIndex = 1
                End If
                TXT_AMOUNT.Text = opening_balance
                BTN_DELE.Enabled = True
                BTN_CLOSE.Text = "Cancel [Esc]"
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadOpeningBalance]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Tag and the delete button are reset before the lookup so a changed name never keeps the
    ''' previous entry's id. The event is never cancelled, so an unknown name is accepted and
    ''' created later by SaveAccount.
    ''' </summary>
    Private Sub CMB_ACCOUNT_Validating(sender As Object, e As CancelEventArgs) Handles CMB_ACCOUNT.Validating
        Dim account_id As Integer = 0
        CMB_ACCOUNT.Tag = 0
        BTN_DELE.Enabled = False
        account_id = IsAccountExist()
        If account_id > 0 Then
            LoadOpeningBalance(account_id)
            CMB_AC_GROUP.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Works only when a loaded entry left a garretra id in Tag. The confirmation defaults to No,
    ''' and the form is cleared only when ExecuteQry reports success.
    ''' </summary>
    Private Sub BTN_DELE_Click(sender As Object, e As EventArgs) Handles BTN_DELE.Click
        Dim sqls As String = ""
        If Val(CMB_ACCOUNT.Tag) > 0 Then
            If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to delete this opening balance?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                sqls = "delete from garretra where (trnasid=" & CMB_ACCOUNT.Tag & "); commit;"
                If comon_fun.ExecuteQry(sqls, mysql_conn) = True Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Opening balance removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ClearCtrls()
                End If
            Else
                CMB_ACCOUNT.Focus()
            End If
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("Invalid selection of opening balance entry data", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub
End Class
