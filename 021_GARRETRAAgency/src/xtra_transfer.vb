' Copies records that are still open in the previous accounting year's database into the current
' year's database, and can also remove earlier imports or rebuild missing ledger rows. Two
' connections start on the same database; SetAccountYear moves the old one to the prior year, and
' every read of source rows goes through it. Cross-database insert-selects use its Database name
' but run on the new connection. Each copy follows the same order: SetUniqID moves aside any
' target row whose trnasid clashes, the source rows are inserted under their old ids and then
' renumbered, and ResetUniqID puts the moved rows back. XShowMe must run after the constructor,
' and every step reports errors in a message box and returns a flag that the next step checks.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Public Class xtra_transfer

    ''' <summary>
    ''' Built from the database name given to the constructor; only its connection string is used
    ''' here.
    ''' </summary>
    Private service As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Runs all SQL text for this form: GetData returns a DataTable, ExecuteQry returns the Boolean
    ''' that most steps chain on, and GetMaxNo supplies ids.
    ''' </summary>
    Private comn_func As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Used only to read the company's period start and end dates for the challan date range.
    ''' </summary>
    Private validator As GARRETRA.Validators.verify

    ''' <summary>
    ''' Source connection. After SetAccountYear it points at the previous year's database, and its
    ''' Database name is spliced into every "insert … select from &lt;old&gt;.table" run on the new
    ''' connection.
    ''' </summary>
    Private mysql_conn_old As MySqlConnection
    ''' <summary>
    ''' Target connection; every insert, update and delete goes through it, as do lookups of rows
    ''' already copied.
    ''' </summary>
    Private mysql_conn_new As MySqlConnection

    ''' <summary>
    ''' Current year as "start-end" text, for example "2021-2022", split on "-" by SetAccountYear.
    ''' </summary>
    Private years As String
    ''' <summary>
    ''' Company whose period dates fill the date pickers.
    ''' </summary>
    Private company_id As Integer

    ''' <summary>
    ''' Both connections are opened here. If either fails to open, the error is shown and CloseMe
    ''' disposes the form from inside the constructor.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()

        years = ""
        company_id = 0
        service = New RaldaDor.Services.Fetch(databasename)

        comn_func = New GARRETRA.Common.comfunc
        validator = New GARRETRA.Validators.verify

        ' Both connections use the same connection string, so both start on the same database;
        ' only the old one is later moved with ChangeDatabase.
        mysql_conn_old = New MySqlConnection(service.GetConnectionString)
        mysql_conn_new = New MySqlConnection(service.GetConnectionString)

        Try
            mysql_conn_old.Open()
            mysql_conn_new.Open()

        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Entry point after construction. The year and company must be stored before SetAccountYear,
    ''' which reads years. ImportBankMaster must run after it, because it reads the old database by
    ''' name. The dialog is shown modally only when the year switch succeeded; otherwise the form is
    ''' disposed.
    ''' </summary>
    Public Sub XShowMe(ByVal parant As Form, ByVal year As String, ByVal companyid As Integer)
        Me.Text = "Import Pending Vouchers from Previous Year"
        years = year
        company_id = companyid

        ' Clears progress text left from an earlier run before the dialog appears.
        Lbl_ProcessMsgs.Text = ""
        Lbl_Counter.Text = ""
        PBar_Process.Position = 0

        If SetAccountYear() = True Then
            CheckImportOptionEnability()
            ' Runs the bank master copy on every open, before the user confirms any transfer.
            ImportBankMaster()
            Me.ShowDialog(parant)
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Derives the previous year by taking 1 from both halves. Example: "2021-2022" gives
    ''' "2020-2022"'s predecessor "2020-2021" and the database "garretra20202021". A value without a
    ''' "-" throws, the method returns False and the dialog is not shown.
    ''' </summary>
    Private Function SetAccountYear() As Boolean
        Dim flag As Boolean = False

        Dim arr() As String
        Dim prvious_year As String = ""

        Try
            'getting previous database year  
            arr = years.Split("-")
            ' Val reads the leading digits of each half, so any text after the number is ignored.
            prvious_year = CType(Val(arr(0)) - 1, String) + "-" + CType(Val(arr(1)) - 1, String)
            Lbl_Data.Text = prvious_year + " to " + years
            ' ChangeDatabase fails when no database of that name exists on the server. The catch
            ' then returns False, and XShowMe closes the form instead of showing it.
            mysql_conn_old.ChangeDatabase("garretra" + prvious_year.Replace("-", ""))

            flag = True

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[SetAccountYear]" + vbNewLine + ex.Message,
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Reached from a failed constructor, a failed XShowMe and every FormClosing. The empty Catch
    ''' lets the Finally always run. A connection is closed and disposed only when its state is not
    ''' already Closed, so a repeated call skips connections closed by an earlier call.
    ''' </summary>
    Private Sub CloseMe()
        Try
            service = Nothing
            comn_func = Nothing
            validator = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)

        Catch ex As Exception

        Finally
            If IsNothing(mysql_conn_old) = False Then
                If mysql_conn_old.State <> ConnectionState.Closed Then
                    mysql_conn_old.Close()
                    mysql_conn_old.Dispose()
                End If
            End If

            If IsNothing(mysql_conn_new) = False Then
                If mysql_conn_new.State <> ConnectionState.Closed Then
                    mysql_conn_new.Close()
                    mysql_conn_new.Dispose()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Every way of closing the dialog (Cancel, the close after a successful run, or the window's
    ''' close box) ends up releasing both connections here.
    ''' </summary>
    Private Sub xtra_transfer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub Btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Turns Enter into Tab so focus moves to the next control. Keys.Enter has the same code as the
    ''' carriage-return character that Asc returns.
    ''' </summary>
    Private Sub Txt_StartDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button. It disables the option controls while
    ''' the chosen job runs, then resets progress and re-enables them. That reset block runs after
    ''' every case, whether the job succeeded or not.
    ''' </summary>
    Private Sub Btn_Transfer_Click(sender As Object, e As EventArgs) Handles Btn_Transfer.Click
        Dim str_Msg As String = ""

        str_Msg = "Are you sure you want to continue?"

        Dim msg = XtraMessageBox.Show(str_Msg, My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If msg = DialogResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            PBar_Process.Position = 0
            Lbl_ProcessMsgs.Text = ""
            Lbl_Counter.Text = ""
            Btn_Transfer.Enabled = False
            Rgroup.Enabled = False
            chkFullPengOnly.Enabled = False

            ' Moving focus to the progress bar and pumping messages lets the cleared labels
            ' repaint before the long work starts.
            PBar_Process.Select()
            Application.DoEvents()

            ' Option 0 removes previously imported invoices that are still unadjusted, then
            ' imports full-pending and then part-pending invoices. Each step runs only if the one
            ' before returned True, so a failure leaves the dialog open with its controls
            ' re-enabled for a retry.
            Select Case Rgroup.SelectedIndex
                Case 0
                    If RemoveImportedPendingInvoices() = True Then
                        If ImportFullPendingInvoices() = True Then
                            If ImportPartPendingInvoices() = True Then
                                XtraMessageBox.Show("Data imported successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Me.Close()
                            End If
                        End If
                    End If
                ' No action; this option is always disabled in CheckImportOptionEnability.
                Case 1
                Case 2
                    ' Removes challans imported earlier within the chosen date range, then imports
                    ' the pending ones from the old year for the same range.
                    If RemoveImportedUnpaidChallans() = True Then
                        If ImportPendingChallans() = True Then
                            XtraMessageBox.Show("Pending challans imported successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Close()
                        End If
                    End If
                ' Posts ledger rows for invoices in the current database that have none.
                Case 3
                    If RepairLedgerPostingPurchaseInvoices() = True Then
                        XtraMessageBox.Show("Purchase invoice repairing process completed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Me.Close()
                    End If
            End Select

            PBar_Process.Position = 0
            Lbl_ProcessMsgs.Text = ""
            Lbl_Counter.Text = ""

            Me.Cursor = Cursors.Default
            Btn_Transfer.Enabled = True
            Rgroup.Enabled = True
            chkFullPengOnly.Enabled = True
            chkFullPengOnly.Checked = False

            Btn_Cancel.Select()
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Sets up which options can be chosen. The date pickers are filled from the company's period
    ''' and start disabled until option 2 is picked. Option 1 is always off. Option 2 needs the
    ''' configuration tag to read 1. Option 3 is enabled only when
    ''' RepairLedgerPostingPurchaseInvoices, in its count-only mode, finds qualifying invoices.
    ''' </summary>
    Private Sub CheckImportOptionEnability()
        Dim consetting As GARRETRA.Core.ConfigReader = Nothing

        Try
            DtFromDate.Enabled = False
            DtToDate.Enabled = False
            LabelControl2.Enabled = False

            ' Both dates are read through the new connection, so the range is the current year's
            ' period.
            DtFromDate.EditValue = validator.GetCompanyPediodStart(company_id, mysql_conn_new, 0, "")
            DtToDate.EditValue = validator.GetCompanyPediodEnd(company_id, mysql_conn_new, 0, "")

            consetting = New GARRETRA.Core.ConfigReader
            Rgroup.Properties.Items(1).Enabled = False  'not supported order vouchers
            If consetting.GetTagValue(GARRETRA.Common.Enumerations.ConfigTags.AD_AgenecyAdj, mysql_conn_new, 0) = 1 Then
                Rgroup.Properties.Items(2).Enabled = True  'For commission invoice challans
            Else
                Rgroup.Properties.Items(2).Enabled = False 'For commission invoice challans
            End If

            'for repair posting
            Rgroup.Properties.Items(3).Enabled = RepairLedgerPostingPurchaseInvoices(True)

        Catch ex As Exception
            XtraMessageBox.Show("[GenerateChkSum]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            consetting = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the controls consistent with the chosen option. The full-pending-only box applies only
    ''' to option 0 and is unchecked on every change, so a stale tick never carries into another
    ''' job. The date range is editable only for option 2, and option 3 relabels the button to
    ''' Repair.
    ''' </summary>
    Private Sub Rgroup_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Rgroup.SelectedIndexChanged
        chkFullPengOnly.Enabled = (Rgroup.SelectedIndex = 0)
        chkFullPengOnly.Checked = False

        LabelControl2.Enabled = (Rgroup.SelectedIndex = 2)
        LabelControl3.Enabled = (Rgroup.SelectedIndex = 2)
        DtFromDate.Enabled = (Rgroup.SelectedIndex = 2)
        DtToDate.Enabled = (Rgroup.SelectedIndex = 2)

        Select Case Rgroup.SelectedIndex
            Case 3
                Btn_Transfer.Text = "&Repair"
            Case Else
                Btn_Transfer.Text = "&Import"
        End Select
    End Sub

    ''' <summary>
    ''' Seeds the bank list. When the new database's bankmst has fewer than 3 rows, all of them are
    ''' deleted and every row of the previous year's bankmst is copied in. With 3 or more rows the
    ''' table is left as is.
    ''' </summary>
    Private Sub ImportBankMaster()
        Dim str_Sql As String = ""
        Dim dt As New DataTable

        Try
            str_Sql = "select * from bankmst;"
            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            If dt.Rows.Count < 3 Then
                str_Sql = "delete from bankmst; commit;insert into bankmst select * from " + mysql_conn_old.Database + ".bankmst b; commit;"
                comn_func.ExecuteQry(str_Sql, mysql_conn_new)
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[ImportBankMaster]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Callers treat the returned value as the first trnasid to assign, and add 1 for each further
    ''' row they renumber.
    ''' </summary>
    Private Function GetNewID(ByVal tablename As String) As Long
        Return comn_func.GetMaxNo(tablename, "trnasid", mysql_conn_new, "")
    End Function

    ''' <summary>
    ''' Builds the duplicate-detection key that SaveBillMaster and SaveChallanMaster store in chksum
    ''' and IsInvoiceExisted searches by. Example: company 3, supplier 45, menu 10001, date
    ''' "2021-04-05", bill "a12" gives "3-45-10001-05042021-A12". The date is reparsed, so only the
    ''' day, month and year reach the key.
    ''' </summary>
    Private Function GenerateChkSum(ByVal CompanyID As Integer, ByVal SupplierID As Integer, ByVal MenuType As Integer, ByVal InvoiceDate As String, ByVal InvoiceNumber As String) As String
        Dim chk_sum As String = ""

        Try
            InvoiceDate = Date.Parse(InvoiceDate).ToString("ddMMyyyy")
            chk_sum = CompanyID.ToString + "-" + SupplierID.ToString + "-" + MenuType.ToString + "-" + InvoiceDate + "-" + InvoiceNumber
        Catch ex As Exception
            chk_sum = ""
            XtraMessageBox.Show("[GenerateChkSum]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return chk_sum.Trim.ToUpper
    End Function

    ''' <summary>
    ''' Clears the way for copying rows that keep their old trnasid. In single mode (d is Nothing),
    ''' a target row that already has running_id is renumbered to running_id * -100, and that id is
    ''' returned for ResetUniqID; 0 means nothing moved. In table mode each id listed in d is
    ''' checked the same way, and d records the moved ids. Item mode renames clashing text ids
    ''' instead.
    ''' </summary>
    Private Function SetUniqID(ByVal table_name As String, ByVal running_id As Long,
                                Optional ByRef d As DataTable = Nothing,
                                Optional ByVal item_transactions As Boolean = False) As Long
        Dim uniq_id As Long = 0
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim is_reset As Boolean

        Dim old_uniq_id As String
        Dim id_index As Integer
        Dim billtransid As Integer

        Try
            If IsNothing(d) Then
                str_Sql = "select trnasid from " + table_name + " where (trnasid=" + running_id.ToString + ");"
                dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
                If dt.Rows.Count > 0 Then
                    ' Example: a target row with trnasid 57 becomes -5700, which leaves 57 free
                    ' for the incoming source row.
                    uniq_id = Val(dt.Rows(0).Item("trnasid")) * -100
                    str_Sql = "update " + table_name + " set trnasid=" + uniq_id.ToString + " where (trnasid=" + running_id.ToString + "); commit;"
                    comn_func.ExecuteQry(str_Sql, mysql_conn_new)
                End If
            Else
                is_reset = False
                If item_transactions = False Then
                    For Each dr As DataRow In d.Rows
                        ' The table is reset before each lookup so columns from the previous query
                        ' do not linger.
                        dt.Reset()
                        running_id = dr("trnasid")
                        str_Sql = "select trnasid from " + table_name + " where (trnasid=" + running_id.ToString + ");"
                        dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
                        If dt.Rows.Count > 0 Then
                            uniq_id = running_id * -100
                            str_Sql = "update " + table_name + " set trnasid=" + uniq_id.ToString + " where (trnasid=" + running_id.ToString + "); commit;"
                            comn_func.ExecuteQry(str_Sql, mysql_conn_new)

                            ' The moved id is written back into d so that ResetUniqID, given the
                            ' same table, knows which rows to restore.
                            dr("trnasid") = uniq_id
                            d.AcceptChanges()
                            is_reset = True
                        End If
                    Next
                    'fail to set uniq_id
                    If is_reset = False Then
                        ' No row clashed, so d is cleared through ByRef. The caller's Finally then
                        ' sees Nothing and skips the restore.
                        d = Nothing
                    End If
                Else
                    old_uniq_id = ""
                    id_index = 0
                    billtransid = 0
                    For Each dr As DataRow In d.Rows
                        dt.Reset()
                        old_uniq_id = dr("trnasid")
                        ' The parked billtransid is computed for every row but written only when
                        ' the row clashes. For example, billtransid 812 is parked as -81200.
                        billtransid = dr("billtransid") * -100
                        str_Sql = "select trnasid from " + table_name + " where (trnasid='" + MySqlHelper.EscapeString(old_uniq_id) + "');"
                        dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
                        If dt.Rows.Count > 0 Then
                            ' Clashing text ids are renamed to the running counter "1", "2", …,
                            ' and that counter is stored in d's id_index column so ResetUniqID can
                            ' find each row again.
                            id_index = id_index + 1
                            str_Sql = "update " + table_name + " set trnasid='" + id_index.ToString + "',billtransid=" + billtransid.ToString + " where (trnasid='" + MySqlHelper.EscapeString(old_uniq_id) + "'); commit;"
                            comn_func.ExecuteQry(str_Sql, mysql_conn_new)

                            dr("id_index") = id_index
                            dr("billtransid") = billtransid
                            d.AcceptChanges()
                            is_reset = True
                        End If
                    Next
                    'fail to set uniq_id
                    If is_reset = False Then
                        d = Nothing
                    End If
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[SetUniqID]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return uniq_id
    End Function

    ''' <summary>
    ''' Reverses SetUniqID after the copy. In single mode the parked id is divided by -100 (for
    ''' example -5700 becomes 57). A uniq_id of 0 does nothing, so callers can call it in Finally
    ''' unconditionally. Table mode divides each id held in d. Item mode finds each row by its
    ''' counter name and restores the saved text id and billtransid / -100.
    ''' </summary>
    Private Sub ResetUniqID(ByVal table_name As String, ByVal uniq_id As Long,
                                Optional ByRef d As DataTable = Nothing,
                                Optional ByVal item_transactions As Boolean = False)
        Dim str_Sql As String = ""
        Dim org_id As Long = 0

        Dim old_uniq_id As String
        Dim id_index As Integer
        Dim billtransid As Integer

        Try
            If IsNothing(d) Then
                If uniq_id <> 0 Then
                    ' The division yields a Double that is stored in a Long; a parked id is an
                    ' exact multiple of 100, so no rounding occurs.
                    org_id = uniq_id / -100
                    str_Sql = "update " + table_name + " set trnasid=" + org_id.ToString + " where (trnasid=" + uniq_id.ToString + "); commit;"
                    comn_func.ExecuteQry(str_Sql, mysql_conn_new)
                End If
            Else
                If item_transactions = False Then
                    For Each dr As DataRow In d.Rows
                        uniq_id = dr("trnasid")
                        org_id = uniq_id / -100
                        str_Sql = "update " + table_name + " set trnasid=" + org_id.ToString + " where (trnasid=" + uniq_id.ToString + "); commit;"
                        comn_func.ExecuteQry(str_Sql, mysql_conn_new)
                    Next
                Else
                    old_uniq_id = ""
                    id_index = 0
                    billtransid = 0
                    For Each dr As DataRow In d.Rows
                        old_uniq_id = dr("trnasid")
                        billtransid = dr("billtransid") / -100
                        id_index = dr("id_index")
                        str_Sql = "update " + table_name + " set trnasid='" + MySqlHelper.EscapeString(old_uniq_id) + "',billtransid=" + billtransid.ToString + " where (trnasid='" + id_index.ToString + "'); commit;"
                        comn_func.ExecuteQry(str_Sql, mysql_conn_new)
                    Next
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[uniq_id]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'Full Pending Bills which has not been adjusted in any new payment vouchers
    Private Function ImportFullPendingInvoices() As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim old_billid As Long = 0
        Dim new_billid As Long = 0
        Dim row_no As Integer = 0
        Dim menu_type As Integer = 0
        Dim bill_no As String = ""

        Try
            Lbl_ProcessMsgs.Text = "Getting full pending invoices..."
            Application.DoEvents()

            ' The left join plus having (recd_id=-1) keeps only bills with no matching
            ' recdtrn_trans_ag row; group by collapses them to one row per bill.
            str_Sql = "select billmaster.trnasid as id,billmaster.menutype,billmaster.bill,ifnull(recdtrn_trans_ag.billid,-1) as recd_id from billmaster left join recdtrn_trans_ag on (billmaster.trnasid = recdtrn_trans_ag.billid) where (billmaster.upd='0') and (billmaster.menutype=10001) group by billmaster.trnasid having (recd_id=-1) order by billmaster.trnasid;"

            dt = comn_func.GetData(str_Sql, mysql_conn_old, False)
            ' The progress bar's maximum is set to the row count, and PerformStep advances it once
            ' per bill.
            PBar_Process.Properties.Maximum = dt.Rows.Count
            For Each dr As DataRow In dt.Rows
                row_no = row_no + 1
                Lbl_ProcessMsgs.Text = "Importing full pending invoices..."
                Lbl_Counter.Text = row_no.ToString + " / " + dt.Rows.Count.ToString
                Application.DoEvents()

                old_billid = dr("id")
                bill_no = dr("bill")
                menu_type = dr("menutype")

                ' 0 means the bill matched neither by checksum nor by old_billid in the new
                ' database.
                If IsInvoiceExisted(old_billid, bill_no, "") = 0 Then
                    ' Zero and empty placeholders are passed for the ByRef new id and number; this
                    ' caller does not use them.
                    If SaveBillMaster(old_billid, bill_no, 0, "") = False Then
                        flag = False
                        Exit Try
                    End If
                End If

                PBar_Process.PerformStep()
                Application.DoEvents()
            Next

            flag = True

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[ImportFullPendingInvoices]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            PBar_Process.Position = 0
            Lbl_ProcessMsgs.Text = ""
            Lbl_Counter.Text = ""

            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    'Part Pending Bills - items purchased but yet to be adjusted in payment voucher
    Private Function ImportPartPendingInvoices() As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim new_slipid As Long = 0
        Dim row_no As Integer = 0
        Dim new_slipno As String = ""

        Try
            If chkFullPengOnly.Checked = False Then
                Lbl_ProcessMsgs.Text = "Getting part pending invoices..."
                Application.DoEvents()

                ' The id column is the broker value, which is the bill id the payment lines were
                ' settled against; rows with no broker are filtered out by having (id<>0).
                str_Sql = "select billmaster.coid,billmaster.mnuactransid,billmaster.menutype,billmaster.billdate,billmaster.bill,ifnull(recdtrn_trans_ag.broker,0) as id from billmaster left join recdtrn_trans_ag on (billmaster.trnasid=recdtrn_trans_ag.broker) where (billmaster.upd='0') and (billmaster.menutype=10001) group by recdtrn_trans_ag.broker having (id<>0) order by recdtrn_trans_ag.broker;"
                dt = comn_func.GetData(str_Sql, mysql_conn_old, False)
                If dt.Rows.Count > 0 Then
                    PBar_Process.Properties.Maximum = dt.Rows.Count
                    For Each dr As DataRow In dt.Rows
                        row_no = row_no + 1
                        Lbl_ProcessMsgs.Text = "Importing part pending invoices..."
                        Lbl_Counter.Text = row_no.ToString + " / " + dt.Rows.Count.ToString
                        Application.DoEvents()

                        If IsInvoiceExisted(dr("id"), dr("bill"), "") = 0 Then
                            ' OrElse makes the voucher copy run only after SaveBillMaster
                            ' succeeds. SaveBillMaster fills new_slipid and new_slipno through
                            ' ByRef with the new bill's id and "O"-prefixed number.
                            If SaveBillMaster(dr("id"), dr("bill"), new_slipid, new_slipno) = False OrElse ManagePartPaymentVouchers(dr("id"), new_slipid, new_slipno) = False Then
                                flag = False
                                Exit Try
                            End If
                        End If

                        PBar_Process.PerformStep()
                        Application.DoEvents()
                    Next

                    flag = True
                Else
                    flag = True
                End If
            Else
                flag = True
            End If

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[ImportPartPendingInvoices]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            PBar_Process.Position = 0
            Lbl_ProcessMsgs.Text = ""
            Lbl_Counter.Text = ""

            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Finds the new-database copy of an old bill. It loads the old row by id or negated id plus
    ''' bill number and builds its checksum. It then searches the new database by chksum, and
    ''' failing that by old_billid with the fixed py_menu value. The new trnasid is returned, with
    ''' its bill number in existed_billno, or 0 when nothing matches.
    ''' </summary>
    Private Function IsInvoiceExisted(ByVal running_billid As Long, ByVal running_billno As String, ByRef existed_billno As String) As Long
        Dim existed_billid As Long = 0
        Dim str_Sql As String = ""
        Dim chk_sum As String = ""
        Dim dt As New DataTable
        Dim dr As DataRow = Nothing

        Try
            'Return billid if match
            str_Sql = "select * from billmaster where (trnasid=" + running_billid.ToString + " or trnasid=" + (running_billid * -1).ToString + ") and (bill='" + MySqlHelper.EscapeString(running_billno) + "');"

            dt = comn_func.GetData(str_Sql, mysql_conn_old, False)
            If dt.Rows.Count > 0 Then
                dr = dt.Rows(0)

                chk_sum = GenerateChkSum(dr("coid"), dr("mnuactransid"), dr("menutype"), dr("billdate"), dr("bill"))

                str_Sql = "select trnasid,bill from billmaster where (chksum='" + MySqlHelper.EscapeString(chk_sum) + "');"
                dt.Reset()

                dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
                If dt.Rows.Count > 0 Then
                    'Companyid, Supplierid, menutype, billno and billdate matched with existed invoice 
                    'don't entry with different trnasid
                    existed_billid = dt.Rows(0)("trnasid")
                    existed_billno = dt.Rows(0)("bill")
                Else
                    str_Sql = "select trnasid,bill from billmaster where (old_billid=" + running_billid.ToString + ") and (py_menu=-26051979);"

                    dt.Reset()
                    dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
                    If dt.Rows.Count > 0 Then
                        existed_billid = dt.Rows(0)("trnasid")
                        existed_billno = dt.Rows(0)("bill")

                        ' A bill found this way has its ledger rows checked, and added when
                        ' missing, before it is reused.
                        IsInvoiceLedgerEntryExisted(existed_billid)
                    Else
                        existed_billid = 0
                    End If
                End If
            End If

        Catch ex As Exception
            existed_billid = 0
            XtraMessageBox.Show("[IsInvoiceExisted]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dr = Nothing
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return existed_billid
    End Function

    ''' <summary>
    ''' Returns the new trnasid of a challan already imported from the given old id with the given
    ''' menu type, or 0. The parameter is reused to hold the result.
    ''' </summary>
    Private Function IsChallanExisted(ByVal running_billid As Long, ByVal menu_type As Integer) As Long
        Dim str_Sql As String = ""
        Dim dt As New DataTable

        Try
            str_Sql = "select trnasid from billmaster where (old_billid=" + running_billid.ToString + ") and (py_menu=" + menu_type.ToString + ");"
            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            If dt.Rows.Count > 0 Then
                running_billid = dt.Rows(0)("trnasid")
            Else
                running_billid = 0
            End If

        Catch ex As Exception
            running_billid = 0
            XtraMessageBox.Show("[IsChallanExisted]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return running_billid
    End Function

    ''' <summary>
    ''' Makes sure an imported bill has menutype 10001 ledger rows. When there are none, the two
    ''' balancing rows are posted with the bill's payment slip number. When they exist, only their
    ''' slips column is refreshed, and only when a slip number was found.
    ''' </summary>
    Private Sub IsInvoiceLedgerEntryExisted(ByVal bill_id As Long)
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim slip_no As String = ""

        Try
            slip_no = GetPaymentSlipNo(bill_id)

            str_Sql = "select * from garretra_agency where (billid=" + bill_id.ToString + ") and (menutype=10001);"
            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            If dt.Rows.Count <= 0 Then
                AddMissingInvoiceDataInAccount(bill_id, slip_no)
            Else
                ' GetPaymentSlipNo gives a single space when the header's slip number is null;
                ' trimming turns that into zero length, so no update is made.
                If slip_no.Trim.Length > 0 Then
                    str_Sql = "update garretra_agency set slips='" + MySqlHelper.EscapeString(slip_no) + "' where (billid=" + bill_id.ToString + ") and (menutype=10001); commit;"
                    comn_func.ExecuteQry(str_Sql, mysql_conn_new)
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[IsInvoiceLedgerEntryExisted]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads, from the new database, the slip number of the payment header whose invoice line
    ''' (typeid 0) names this bill. Only the first matching row is used, and an empty string comes
    ''' back when no line matches.
    ''' </summary>
    Private Function GetPaymentSlipNo(ByVal bill_id As Long) As String
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim slip As String = ""

        Try
            str_Sql = "select ifnull(recdtrn_ag.slipno,space(1)) as slip " +
                        "from recdtrn_ag left join recdtrn_trans_ag on (recdtrn_ag.trnasid=recdtrn_trans_ag.slipid) " +
                        "where (recdtrn_trans_ag.billid=" + bill_id.ToString + ") and (recdtrn_trans_ag.typeid=0);"
            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            If dt.Rows.Count > 0 Then
                slip = dt.Rows(0)("slip")
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetPaymentSlipNo]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return slip
    End Function

    ''' <summary>
    ''' Copies one old bill. It takes a new id, parks any clashing target row, and inserts the old
    ''' row under its old id. It then reads the row back, builds its checksum, and updates it to the
    ''' new id with old_billid and py_menu recorded. Finally the bill's ledger rows are copied.
    ''' Example: old trnasid 57, bill "A12", voucherno 8 becomes new id N, bill "OA12", voucherno
    ''' -8, old_billid 57.
    ''' </summary>
    Private Function SaveBillMaster(ByVal running_billid As Long, ByVal running_billno As String, ByRef new_billid As Long, ByRef new_billno As String) As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim new_voucherno As Integer = 0
        Dim new_challanno As String = ""
        Dim menu_type As Integer = 0
        Dim chk_sum As String = ""
        Dim uniq_id As Long = 0

        Try
            new_billid = GetNewID("billmaster")

            ' Must run before the insert, or a target row already holding this trnasid would clash
            ' with the copied row.
            uniq_id = SetUniqID("billmaster", running_billid)
            str_Sql = "insert into billmaster " + _
                        "select * from " + mysql_conn_old.Database + ".billmaster b " + _
                        "where (b.trnasid=" + running_billid.ToString + " Or b.trnasid=" + (running_billid * -1).ToString + ") " +
                        "And (b.bill='" + MySqlHelper.EscapeString(running_billno) + "'); commit;"

            If comn_func.ExecuteQry(str_Sql, mysql_conn_new) = True Then
                str_Sql = "select * from billmaster where (trnasid=" + running_billid.ToString + " or trnasid=" + (running_billid * -1).ToString + ") and (bill='" + MySqlHelper.EscapeString(running_billno) + "');"
                dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
                If dt.Rows.Count > 0 Then
                    chk_sum = GenerateChkSum(dt.Rows(0).Item("coid"), dt.Rows(0).Item("mnuactransid"), dt.Rows(0).Item("menutype"), dt.Rows(0).Item("billdate"), dt.Rows(0).Item("bill"))

                    ' Switches to the id actually stored, which may be the negated one, so the
                    ' update's WHERE and the ledger copy find the row.
                    running_billid = dt.Rows(0).Item("trnasid")
                    new_voucherno = dt.Rows(0).Item("voucherno")
                    new_billno = dt.Rows(0).Item("bill")
                    new_challanno = dt.Rows(0).Item("challn")
                    menu_type = dt.Rows(0).Item("MenuType")

                    ' A negative voucher number keeps imported bills apart from vouchers numbered
                    ' in the current year; the "O" prefix does the same for bill and challan
                    ' numbers.
                    If new_voucherno > 0 Then new_voucherno = new_voucherno * -1

                    new_billno = "O" + new_billno.Trim
                    new_challanno = "O" + new_challanno.Trim

                    'update newid, invoiceno against old_id and invoiceno, and call SaveInvoiceAccountTransaction
                    str_Sql = "update billmaster set trnasid=@trnasid,voucherno=@voucherno,bill=@bill,challn=@challn,old_billid=@old_billid,py_menu=@py_menu,remv_flg=@remv_flg,chksum=@chksum,esrno=@esrno where (trnasid=@param_trnasid) and (bill=@param_bill); commit;"
                    Using mysql_cmd As New MySqlCommand(str_Sql, mysql_conn_new)
                        mysql_cmd.CommandTimeout = mysql_conn_new.ConnectionTimeout
                        mysql_cmd.Parameters.AddWithValue("@trnasid", new_billid)
                        mysql_cmd.Parameters.AddWithValue("@voucherno", new_voucherno)
                        mysql_cmd.Parameters.AddWithValue("@bill", new_billno)
                        mysql_cmd.Parameters.AddWithValue("@challn", new_challanno)
                        mysql_cmd.Parameters.AddWithValue("@old_billid", running_billid)
                        mysql_cmd.Parameters.AddWithValue("@py_menu", menu_type)
                        mysql_cmd.Parameters.AddWithValue("@remv_flg", "0")
                        mysql_cmd.Parameters.AddWithValue("@chksum", chk_sum)
                        mysql_cmd.Parameters.AddWithValue("@esrno", 0)

                        mysql_cmd.Parameters.AddWithValue("@param_trnasid", running_billid)
                        mysql_cmd.Parameters.AddWithValue("@param_bill", running_billno)
                        If mysql_cmd.ExecuteNonQuery <= 0 Then
                            flag = False
                        Else
                            flag = True
                        End If
                    End Using

                    ' The value returned is the ledger copy's result, which replaces the update's
                    ' flag.
                    flag = SaveInvoiceAccountTransaction(new_billid, running_billid, menu_type, running_billno)
                Else
                    ' When the inserted row cannot be read back, nothing more is done and True is
                    ' returned.
                    flag = True
                End If
            Else
                flag = False
            End If

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[SaveBillMaster]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Puts the parked row back whether or not the copy succeeded; a uniq_id of 0 leaves
            ' the table untouched.
            ResetUniqID("billmaster", uniq_id)

            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Copies an old bill's ledger rows. Ids of the source rows are gathered first so that clashing
    ''' target rows can be parked. The rows are inserted and read back in rectype, trnasid order,
    ''' then renumbered from new_id upward and pointed at the new bill. When the copy yields no
    ''' rows, the two balancing rows are generated instead.
    ''' </summary>
    Private Function SaveInvoiceAccountTransaction(ByVal new_billid As Long, ByVal running_billid As Long, ByVal menu_type As Integer, ByVal running_billno As String) As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim new_id As Long = 0
        Dim new_voucherno As Integer = 0
        Dim new_billno As String = ""
        Dim dt_y As New DataTable


        Try
            new_id = GetNewID("garretra_agency")

            'get dataset
            str_Sql = "select trnasid from garretra_agency b where (b.billid=" + running_billid.ToString + ") and (b.menutype=" + menu_type.ToString + ") and (b.bill='" + MySqlHelper.EscapeString(running_billno) + "') order by rectype,trnasid;"
            dt_y = comn_func.GetData(str_Sql, mysql_conn_old, False)
            ' dt_y is passed ByRef. If nothing clashed, SetUniqID sets it to Nothing and the
            ' Finally skips the restore.
            SetUniqID("garretra_agency", 0, dt_y)

            str_Sql = "insert into garretra_agency " + _
                        "select * from " + mysql_conn_old.Database + ".garretra_agency b " + _
                        "where (b.billid=" + running_billid.ToString + ") and (b.menutype=" + menu_type.ToString + ") " +
                        "and (b.bill='" + MySqlHelper.EscapeString(running_billno) + "'); commit;"

            If comn_func.ExecuteQry(str_Sql, mysql_conn_new) = True Then
                str_Sql = "select * from garretra_agency where (billid=" + running_billid.ToString + ") and (menutype=" + menu_type.ToString + ") and (bill='" + MySqlHelper.EscapeString(running_billno) + "') order by rectype,trnasid;"
                dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
                If dt.Rows.Count > 0 Then
                    ' Example: new_id 500 and three rows give trnasid 500, 501 and 502. Every row
                    ' takes its voucherno and bill from the first row read back.
                    For Each dr As DataRow In dt.Rows
                        new_voucherno = dt.Rows(0).Item("voucherno")
                        new_billno = dt.Rows(0).Item("bill")

                        If new_voucherno > 0 Then new_voucherno = new_voucherno * -1

                        new_billno = "O" + new_billno.Trim
                        str_Sql = "update garretra_agency set trnasid=@trnasid,billid=@billid,voucherno=@voucherno,bill=@bill,old_billid=@old_billid,py_menu=@py_menu where (trnasid=@param_trnasid) and (menutype=@param_menutype) and (billid=@param_billid) and (bill=@param_bill); commit;"
                        Using mysql_cmd As New MySqlCommand(str_Sql, mysql_conn_new)
                            mysql_cmd.CommandTimeout = mysql_conn_new.ConnectionTimeout
                            mysql_cmd.Parameters.AddWithValue("@trnasid", new_id)
                            mysql_cmd.Parameters.AddWithValue("@billid", new_billid)
                            mysql_cmd.Parameters.AddWithValue("@voucherno", new_voucherno)
                            mysql_cmd.Parameters.AddWithValue("@bill", new_billno)
                            mysql_cmd.Parameters.AddWithValue("@old_billid", running_billid)
                            mysql_cmd.Parameters.AddWithValue("@py_menu", menu_type)

                            ' Each row is matched by the trnasid it still carries from the old
                            ' year, together with its bill.
                            mysql_cmd.Parameters.AddWithValue("@param_trnasid", dr("trnasid"))
                            mysql_cmd.Parameters.AddWithValue("@param_menutype", dr("menutype"))

                            mysql_cmd.Parameters.AddWithValue("@param_billid", running_billid)
                            mysql_cmd.Parameters.AddWithValue("@param_bill", running_billno)
                            If mysql_cmd.ExecuteNonQuery <= 0 Then
                                flag = False
                                ' The first update that touches no row stops the loop, and False
                                ' is returned.
                                Exit For
                            Else
                                flag = True
                            End If
                        End Using

                        new_id = new_id + 1
                    Next
                Else
                    'Added in new transfer process 2023-02-16
                    flag = AddMissingInvoiceDataInAccount(new_billid)
                End If
            Else
                flag = False
            End If

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[SaveInvoiceAccountTransaction]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
            If IsNothing(dt_y) = False Then
                ' Restores parked target rows once the copied rows have been renumbered away from
                ' the old ids.
                ResetUniqID("garretra_agency", 0, dt_y)
                dt_y.Dispose()
            End If
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Posts an invoice to the ledger as two balanced rows. Rectype 1 credits netamount to
    ''' mnuactransid against actrnasid. Rectype 2 debits the same amount to actrnasid against
    ''' mnuactransid. Example: netamount 5000 gives one 5000 credit row and one 5000 debit row. With
    ''' menu_type 0 the bill is read by id alone. When the bill is missing, dt.Rows(0) throws and the
    ''' function returns False.
    ''' </summary>
    Private Function AddMissingInvoiceDataInAccount(ByVal new_billid As Long, Optional ByVal slip_no As String = "", Optional ByVal menu_type As Integer = 0) As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim new_id As Long = 0

        Try
            'in bulk purchase invoice and challan adjustment this will happen if all pending amount is adjusted in payment in real time.
            If menu_type = 0 Then
                str_Sql = "select * from billmaster where (trnasid=" + new_billid.ToString + ");"
            Else
                str_Sql = "select * from billmaster where (trnasid=" + new_billid.ToString + ") and (menutype=" + menu_type.ToString + ");"
            End If

            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            str_Sql = "insert into garretra_agency (trnasid,menutype,voucherno,billid,bill,rectype,actrnasid,refactrnasid,dramount,cramount,companyid,acdate,totalpcs,totalqty,remarks,slips,userid,eptid,createdon,old_billid,py_menu) values (@trnasid,@menutype,@voucherno,@billid,@bill,@rectype,@actrnasid,@refactrnasid,@dramount,@cramount,@companyid,@acdate,@totalpcs,@totalqty,@remarks,@slips,@userid,@eptid,@createdon,@old_billid,@py_menu); commit;"
            ' One command object serves both ledger rows; the parameters are rebuilt for each
            ' pass.
            Using mysql_cmd As New MySqlCommand(str_Sql, mysql_conn_new)
                mysql_cmd.CommandTimeout = mysql_conn_new.ConnectionTimeout
                For i = 1 To 2
                    'Added in new transfer process 2023-02-16 

                    new_id = GetNewID("garretra_agency")
                    mysql_cmd.Parameters.AddWithValue("@trnasid", new_id)
                    mysql_cmd.Parameters.AddWithValue("@menutype", dt.Rows(0).Item("menutype"))
                    mysql_cmd.Parameters.AddWithValue("@voucherno", dt.Rows(0).Item("voucherno"))
                    mysql_cmd.Parameters.AddWithValue("@billid", new_billid)
                    mysql_cmd.Parameters.AddWithValue("@bill", dt.Rows(0).Item("bill"))
                    mysql_cmd.Parameters.AddWithValue("@rectype", i)
                    If i = 1 Then
                        mysql_cmd.Parameters.AddWithValue("@actrnasid", dt.Rows(0).Item("mnuactransid"))
                        mysql_cmd.Parameters.AddWithValue("@refactrnasid", dt.Rows(0).Item("actrnasid"))
                        mysql_cmd.Parameters.AddWithValue("@dramount", 0)
                        mysql_cmd.Parameters.AddWithValue("@cramount", dt.Rows(0).Item("netamount"))
                    Else

                        mysql_cmd.Parameters.AddWithValue("@actrnasid", dt.Rows(0).Item("actrnasid"))
                        mysql_cmd.Parameters.AddWithValue("@refactrnasid", dt.Rows(0).Item("mnuactransid"))
                        mysql_cmd.Parameters.AddWithValue("@dramount", dt.Rows(0).Item("netamount"))
                        mysql_cmd.Parameters.AddWithValue("@cramount", 0)
                    End If

                    mysql_cmd.Parameters.AddWithValue("@companyid", dt.Rows(0).Item("coid"))
                    mysql_cmd.Parameters.AddWithValue("@acdate", dt.Rows(0).Item("billdate"))
                    mysql_cmd.Parameters.AddWithValue("@totalpcs", dt.Rows(0).Item("tot_pcs"))
                    mysql_cmd.Parameters.AddWithValue("@totalqty", dt.Rows(0).Item("tot_qty"))
                    mysql_cmd.Parameters.AddWithValue("@remarks", dt.Rows(0).Item("remarks"))
                    mysql_cmd.Parameters.AddWithValue("@slips", slip_no)
                    mysql_cmd.Parameters.AddWithValue("@userid", dt.Rows(0).Item("userid"))
                    mysql_cmd.Parameters.AddWithValue("@eptid", dt.Rows(0).Item("eptid"))
                    mysql_cmd.Parameters.AddWithValue("@createdon", dt.Rows(0).Item("createdon"))

                    mysql_cmd.Parameters.AddWithValue("@old_billid", dt.Rows(0).Item("old_billid"))
                    mysql_cmd.Parameters.AddWithValue("@py_menu", dt.Rows(0).Item("py_menu"))
                    ' The affected-row count is not checked; only an exception turns the result
                    ' into False.
                    mysql_cmd.ExecuteNonQuery()
                    ' Without clearing, the second pass would add a second set of parameters with
                    ' the same names.
                    mysql_cmd.Parameters.Clear()
                Next
            End Using

            flag = True

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[AddMissingInvoiceDataInAccount]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Copies the old payment slips that settled the given old bill. Slips come from the old
    ''' database's lines whose broker is the bill, one per slip id. Only slips with at least one
    ''' non-invoice line are copied, as header, lines and ledger, against the new bill id and
    ''' number. A slip whose header could not be copied is skipped. The first failed line or ledger
    ''' copy returns False.
    ''' </summary>
    Private Function ManagePartPaymentVouchers(ByVal running_billid As Long, ByVal main_billid As Long, ByVal main_billno As String) As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim running_slipid As Long = 0
        Dim new_slipid As Long = 0
        Dim actual_slip_id As Long = 0

        Try
            str_Sql = "select slipid from recdtrn_trans_ag where (broker=" + running_billid.ToString + ") group by slipid order by slipid;"
            dt = comn_func.GetData(str_Sql, mysql_conn_old, False)
            For Each dr As DataRow In dt.Rows
                running_slipid = dr("slipid")

                If IsPaymentEntryExist(running_slipid) = True Then
                    new_slipid = SavePaymentMaster(running_slipid, actual_slip_id)
                    If new_slipid > 0 Then
                        ' The slip id as actually stored, which may be negated, is what the line
                        ' and ledger copies search by.
                        running_slipid = actual_slip_id

                        ' OrElse skips the ledger copy when the line copy fails.
                        If SavePaymentTransactions(new_slipid, running_slipid, main_billid, main_billno) = False OrElse SavePaymentAccountTransactions(new_slipid, running_slipid, main_billid, main_billno) = False Then
                            flag = False
                            Exit Try
                        End If
                    Else
                        flag = True
                    End If
                End If
            Next

            flag = True

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[ManagePartPaymentVouchers]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Copies one old payment header in the SaveBillMaster pattern. It parks any clashing row and
    ''' inserts at most one source row found by id or negated id. It then renumbers the row to the
    ''' new slip id with a negated voucher number, old_trnsid and py_menu. The stored id is returned
    ''' through actual_slip_id. The result is the new id, or 0 on any failure.
    ''' </summary>
    Private Function SavePaymentMaster(ByVal running_slipid As Long, ByRef actual_slip_id As Long) As Long
        Dim new_slipid As Long = 0
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim new_voucherno As Integer = 0
        Dim menu_type As Integer
        Dim uniq_id As Long = 0

        Try
            new_slipid = GetNewID("recdtrn_ag")
            uniq_id = SetUniqID("recdtrn_ag", running_slipid)
            str_Sql = "insert into recdtrn_ag " +
                        "select * from " + mysql_conn_old.Database + ".recdtrn_ag b " +
                        "where (b.trnasid=" + running_slipid.ToString + " or b.trnasid=" + (running_slipid * -1).ToString + ") limit 1; commit;"
            If comn_func.ExecuteQry(str_Sql, mysql_conn_new) = True Then
                str_Sql = "select * from recdtrn_ag where (trnasid=" + running_slipid.ToString + " or trnasid=" + (running_slipid * -1).ToString + ");"
                dt = comn_func.GetData(str_Sql, mysql_conn_new, False)

                If dt.Rows.Count > 0 Then
                    actual_slip_id = dt.Rows(0).Item("trnasid")
                    new_voucherno = dt.Rows(0).Item("voucherno")
                    menu_type = dt.Rows(0).Item("mnutype")

                    If new_voucherno > 0 Then new_voucherno = new_voucherno * -1

                    ' old_trnsid keeps the previous year's slip id, so removal logic can later
                    ' tell imported slips from new ones.
                    str_Sql = "update recdtrn_ag set trnasid=@trnasid,voucherno=@voucherno,old_trnsid=@old_trnsid,py_menu=@py_menu where (trnasid=@param_trnasid); commit;"
                    Using mysql_cmd As New MySqlCommand(str_Sql, mysql_conn_new)
                        mysql_cmd.CommandTimeout = mysql_conn_new.ConnectionTimeout
                        mysql_cmd.Parameters.AddWithValue("@trnasid", new_slipid)
                        mysql_cmd.Parameters.AddWithValue("@voucherno", new_voucherno)
                        mysql_cmd.Parameters.AddWithValue("@old_trnsid", actual_slip_id)
                        mysql_cmd.Parameters.AddWithValue("@py_menu", menu_type)
                        mysql_cmd.Parameters.AddWithValue("@param_trnasid", actual_slip_id)
                        If mysql_cmd.ExecuteNonQuery <= 0 Then
                            new_slipid = 0
                        End If
                    End Using
                Else
                    new_slipid = 0
                End If
            Else
                new_slipid = 0
            End If

        Catch ex As Exception
            new_slipid = 0
            XtraMessageBox.Show("[SavePaymentMaster]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ResetUniqID("recdtrn_ag", uniq_id)

            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return new_slipid
    End Function

    ''' <summary>
    ''' Copies the old lines of one slip (one row per srno) and points each at the new slip. Invoice
    ''' lines (typeid 0) get the new id of the bill they name; that bill is imported on the spot
    ''' when it has not been found yet. Settlement lines (typeid -1) keep their number but point at
    ''' the main bill. Other lines point at the main bill with no number. Every line records the
    ''' main bill as broker and the old slip in old_trnsid.
    ''' </summary>
    Private Function SavePaymentTransactions(ByVal new_slipid As Long, ByVal running_slipid As Long, ByVal main_billid As Long, ByVal main_billno As String) As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim running_trnsid As Long = 0
        Dim new_trnsid As Long = 0
        Dim new_billid As Long = 0
        Dim new_billno As String = ""
        Dim bill_no As String = ""
        Dim bill_id As Long = 0
        Dim running_billno As String = ""
        Dim existed_billid As Long = 0
        Dim existed_billno As String = ""

        Try
            new_trnsid = GetNewID("recdtrn_trans_ag")
            str_Sql = "insert into recdtrn_trans_ag " +
                        "select * from " + mysql_conn_old.Database + ".recdtrn_trans_ag b " +
                        "where (b.slipid=" + running_slipid.ToString + ") group by b.srno order by b.srno; commit;"

            If comn_func.ExecuteQry(str_Sql, mysql_conn_new) = True Then
                str_Sql = "select * from recdtrn_trans_ag " +
                            "where (slipid=" + running_slipid.ToString + ") " +
                            "order by srno;"
                dt = comn_func.GetData(str_Sql, mysql_conn_new, False)

                If dt.Rows.Count > 0 Then
                    str_Sql = "update recdtrn_trans_ag set trnasid=@trnasid,slipid=@slipid,billid=@billid,billorcheqno=@billorcheqno,billno=@billno,old_trnsid=@old_trnsid,broker=@broker " +
                                "where (trnasid=@param_trnasid) and (slipid=@param_slipid); commit;"
                    Using mysql_cmd As New MySqlCommand(str_Sql, mysql_conn_new)
                        mysql_cmd.CommandTimeout = mysql_conn_new.ConnectionTimeout
                        For Each dr As DataRow In dt.Rows
                            running_trnsid = dr("trnasid")
                            If dr("typeid") = 0 Then    ' invoice entry
                                bill_id = dr("billid")
                                running_billno = dr("billorcheqno")
                                ' existed_billno is filled through ByRef only when the bill is
                                ' found.
                                existed_billid = IsInvoiceExisted(bill_id, running_billno, existed_billno)    'if 0 then not found
                                If existed_billid = 0 Then  'This should not happen because in full bill we save invoice in part bill
                                    If SaveBillMaster(bill_id, running_billno, new_billid, new_billno) = True Then
                                        bill_no = new_billno
                                    End If
                                Else
                                    new_billid = existed_billid
                                    bill_no = existed_billno
                                End If
                            ElseIf dr("typeid") = -1 Then   'full settlement entry
                                new_billid = main_billid
                                bill_no = dr("billorcheqno")
                            Else
                                new_billid = main_billid
                                bill_no = ""
                            End If
                            mysql_cmd.Parameters.AddWithValue("@trnasid", new_trnsid)
                            mysql_cmd.Parameters.AddWithValue("@slipid", new_slipid)
                            mysql_cmd.Parameters.AddWithValue("@billid", new_billid)
                            mysql_cmd.Parameters.AddWithValue("@billorcheqno", bill_no)
                            mysql_cmd.Parameters.AddWithValue("@billno", main_billno)
                            mysql_cmd.Parameters.AddWithValue("@old_trnsid", running_slipid)
                            mysql_cmd.Parameters.AddWithValue("@broker", main_billid)
                            mysql_cmd.Parameters.AddWithValue("@param_trnasid", running_trnsid)
                            mysql_cmd.Parameters.AddWithValue("@param_slipid", running_slipid)
                            ' Each line is matched by its old trnasid and old slip id; an update
                            ' that touches nothing stops the loop with False.
                            If mysql_cmd.ExecuteNonQuery <= 0 Then
                                flag = False
                                Exit For
                            Else
                                flag = True
                                mysql_cmd.Parameters.Clear()
                            End If

                            new_trnsid = new_trnsid + 1
                        Next
                    End Using
                Else
                    ' Returns False when the slip has no lines after the insert.
                    flag = False
                End If
            Else
                flag = False
            End If

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[SavePaymentTransactions]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Copies an old slip's menutype 3002 ledger rows in the same park, insert, renumber and
    ''' restore order used for invoices. Each row gets a new id from new_trnsid upward, with the
    ''' main bill's id and number and the new slip id. If the copy yields no rows, the ledger is
    ''' rebuilt from the slip's copied lines. A failed insert leaves the result False.
    ''' </summary>
    Private Function SavePaymentAccountTransactions(ByVal new_slipid As Long, ByVal running_slipid As Long, ByVal main_billid As Long, ByVal main_billno As String) As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim new_trnsid As Long = 0
        Dim running_trnsid As Long = 0
        Dim dt_y As New DataTable

        Try
            new_trnsid = GetNewID("garretra_agency")

            'set old updated data to original
            str_Sql = "select trnasid from garretra_agency b where (b.slipid=" + running_slipid.ToString + ") and (b.menutype=3002) order by rectype,trnasid;"
            dt_y = comn_func.GetData(str_Sql, mysql_conn_old, False)
            SetUniqID("garretra_agency", 0, dt_y)

            'transfer data with modified updated data
            str_Sql = "insert into garretra_agency " +
                        "select * from " + mysql_conn_old.Database + ".garretra_agency b " +
                        "where (b.slipid=" + running_slipid.ToString + ") " +
                        "and (menutype=3002); commit;"
            If comn_func.ExecuteQry(str_Sql, mysql_conn_new) = True Then
                str_Sql = "select * from garretra_agency where (slipid=" + running_slipid.ToString + ") and (menutype=3002) order by rectype,trnasid;"
                dt = comn_func.GetData(str_Sql, mysql_conn_new, False)


                If dt.Rows.Count > 0 Then
                    'update new id with save agency status and id by old id
                    str_Sql = "update garretra_agency set trnasid=@trnasid,billid=@billid,bill=@bill,slipid=@slipid " +
                                "where (trnasid=@param_trnasid) and (slipid=@param_slipid) and (menutype=@param_menutype); commit;"
                    Using mysql_cmd As New MySqlCommand(str_Sql, mysql_conn_new)
                        mysql_cmd.CommandTimeout = mysql_conn_new.ConnectionTimeout
                        For Each dr As DataRow In dt.Rows
                            running_trnsid = dr("trnasid")
                            mysql_cmd.Parameters.AddWithValue("@trnasid", new_trnsid)
                            mysql_cmd.Parameters.AddWithValue("@billid", main_billid)
                            mysql_cmd.Parameters.AddWithValue("@bill", main_billno)
                            mysql_cmd.Parameters.AddWithValue("@slipid", new_slipid)
                            mysql_cmd.Parameters.AddWithValue("@param_trnasid", running_trnsid)
                            mysql_cmd.Parameters.AddWithValue("@param_slipid", running_slipid)
                            mysql_cmd.Parameters.AddWithValue("@param_menutype", 3002)
                            If mysql_cmd.ExecuteNonQuery <= 0 Then
                                flag = False
                                Exit For
                            Else
                                flag = True
                                mysql_cmd.Parameters.Clear()
                            End If

                            new_trnsid = new_trnsid + 1
                        Next
                    End Using
                Else
                    ' No ledger rows were copied, so they are generated from the new slip's lines
                    ' instead.
                    flag = SavePaymentAccountTrancastionsFromPaymentTransactions(new_slipid, main_billid, main_billno)
                End If
            End If

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[SavePaymentAccountTransactions]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt_y) = False Then
                ResetUniqID("garretra_agency", 0, dt_y)
                dt_y.Dispose()
            End If

            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Rebuilds a slip's ledger from its copied non-invoice lines, in srno order, through
    ''' SaveInAgencyLedger. The first line is passed is_consider_dr_cr True and the rest False.
    ''' Settlement lines (typeid -1) always pass True for the second argument. Other lines pass
    ''' False when albehavior is ADD, EXCESS, INTEREST or ADVANCE in any letter case, and True
    ''' otherwise. The result is True unless something throws.
    ''' </summary>
    Private Function SavePaymentAccountTrancastionsFromPaymentTransactions(ByVal new_slipid As Long, ByVal main_billid As Long, ByVal main_billno As String) As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim da As New GARRETRA.Common.DataSaver
        Dim counter As Integer = 0
        Dim is_consider_dr_cr As Boolean = False
        Dim old_slipid As Long = 0
        Dim supp_id As Long = 0
        Dim cust_id As Long = 0
        Dim menu_type As Integer = 0
        Dim acdate As String = ""
        Dim amount As Double = 0
        Dim cheque_no As String = ""
        Dim cheque_date As String = ""
        Dim remarks As String = ""
        Dim al_transid As Long = 0
        Dim sd_rate_amount As Double = 0
        Dim al_amount As Double = 0
        Dim al_behavior As String = ""
        Dim trans_id As Long = 0
        Dim manual_dr_cr As Boolean = False
        ' This local company_id is filled from each line and hides the form's field of the same
        ' name inside this method.
        Dim company_id As Integer = 0
        Dim user_id As Integer = 0
        Dim oldslipno As String = ""

        Try
            str_Sql = "select recdtrn_ag.actransid as supp_id,recdtrn_ag.mnuactransid as cust_id,recdtrn_ag.companyid,recdtrn_ag.userid,recdtrn_ag.voucherno as vhno,recdtrn_ag.transdate as acdate,recdtrn_ag.mnutype,recdtrn_trans_ag.* " +
                        "from recdtrn_trans_ag left join recdtrn_ag on (recdtrn_ag.trnasid=recdtrn_trans_ag.slipid) " +
                        "where(recdtrn_trans_ag.slipid = " + new_slipid.ToString + ") " +
                        "and (recdtrn_trans_ag.typeid<>0) order by srno;"
            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            For Each dr As DataRow In dt.Rows
                counter = counter + 1
                If counter = 1 Then
                    is_consider_dr_cr = True  'first row only
                Else
                    is_consider_dr_cr = False
                End If

                ' The header's voucher number, read as vhno, is what is passed in the old_slipid
                ' position.
                old_slipid = dr("vhno")
                supp_id = dr("supp_id")
                cust_id = dr("cust_id")
                menu_type = dr("mnutype")
                acdate = dr("acdate")
                ' Only one side of a line is expected to be non-zero; for example dramount 0 and
                ' cramount 1500 give 1500.
                amount = Val(dr("dramount")) + Val(dr("cramount"))
                cheque_no = dr("billorcheqno")
                cheque_date = dr("billorchqdate")
                remarks = dr("remarks")
                al_transid = dr("altransid")
                sd_rate_amount = dr("sdorrateamt")
                al_amount = dr("alamount")
                al_behavior = dr("albehavior").ToString.ToUpper
                trans_id = dr("trnasid")
                company_id = dr("companyid")
                user_id = dr("userid")
                oldslipno = dr("oldslipno")

                Select Case dr("typeid")
                    Case -1    'full settlement entry
                        da.SaveInAgencyLedger(False, True, is_consider_dr_cr, old_slipid, main_billid, main_billno, supp_id, cust_id, company_id, menu_type, acdate, amount, 0, cheque_no, cheque_date, 0,
                                              0, 0, remarks, user_id, oldslipno, "", al_transid, sd_rate_amount, al_amount, trans_id, 0, "", new_slipid, mysql_conn_new)

                    Case Else
                        If al_behavior = "ADD" OrElse al_behavior = "EXCESS" OrElse al_behavior = "INTEREST" OrElse al_behavior = "ADVANCE" Then  'manual entry
                            manual_dr_cr = False 'reverse acc flow i.e. no effect on sellers account
                        Else
                            manual_dr_cr = True 'acc flow
                        End If

                        da.SaveInAgencyLedger(False, manual_dr_cr, is_consider_dr_cr, old_slipid, main_billid, main_billno, supp_id, cust_id, company_id, menu_type, acdate, amount, 0, cheque_no,
                                       cheque_date, 0, 0, 0, remarks, user_id, oldslipno, "", al_transid, sd_rate_amount, al_amount, trans_id, 0, "", new_slipid, mysql_conn_new)
                End Select
            Next

            flag = True

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[SavePaymentAccountTrancastionsFromPaymentTransactions]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
            da = Nothing
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Returns the slips value of the first menutype 10001 ledger row for the bill in the new
    ''' database, or an empty string when there is none.
    ''' </summary>
    Private Function GetSlipNo(ByVal main_billid As Long) As String
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim slips As String = ""

        Try
            str_Sql = "select slips from garretra_agency where (billid=" + main_billid.ToString + ") and (menutype=10001) limit 1;"
            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            If dt.Rows.Count > 0 Then
                slips = dt.Rows(0)("slips")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetSlipNo]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return slips
    End Function

    ''' <summary>
    ''' True when any line of the slip in the old database has a TypeID other than 0. A slip holding
    ''' only invoice lines returns False and is not copied by ManagePartPaymentVouchers.
    ''' </summary>
    Private Function IsPaymentEntryExist(ByVal running_slipid As Long) As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable

        Try
            str_Sql = "select * from recdtrn_trans_ag where (slipid=" + running_slipid.ToString + ");"
            dt = comn_func.GetData(str_Sql, mysql_conn_old, False)
            For Each dr As DataRow In dt.Rows
                If dr("TypeID") <> 0 Then   'other than invoice entry
                    flag = True
                End If
            Next

        Catch ex As Exception
            XtraMessageBox.Show("[IsPaymentEntryExist]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Prepares option 0 for a rerun. It drops orphan ledger rows, then every row with a zero or
    ''' negative id in the four tables, which includes rows parked at id * -100. Next it deletes
    ''' imported menutype 10001 bills, with their ledger rows, when no payment line references them.
    ''' RemoveImportedPartPendingInvoices runs only if all that succeeded.
    ''' </summary>
    Private Function RemoveImportedPendingInvoices() As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim row_no As Integer = 0
        Dim old_billid As Long = 0

        Try
            Lbl_ProcessMsgs.Text = "Getting unadjusted full pending imported invoices..."
            Application.DoEvents()

            'remove orphen data
            RemoveOrphenAccountData()

            'remove orphen data
            str_Sql = "delete from billmaster where (billmaster.trnasid<=0); commit;" +
                    "delete from recdtrn_ag where (recdtrn_ag.trnasid<=0); commit;" +
                    "delete from recdtrn_trans_ag where (recdtrn_trans_ag.slipid<=0); commit;" +
                    "delete from garretra_agency where (garretra_agency.trnasid<=0); commit;"
            comn_func.ExecuteQry(str_Sql, mysql_conn_new)

            ' old_billid<>0 limits the list to imported bills. The left join plus having (slipid =
            ' 0) keeps those no payment line references.
            str_Sql = "select ifnull(recdtrn_trans_ag.slipid, 0) as slipid,billmaster.trnasid as billid,billmaster.bill as bno " +
                        "from billmaster left join recdtrn_trans_ag on (recdtrn_trans_ag.billid=billmaster.trnasid) " +
                        "where (billmaster.menutype = 10001) and (billmaster.old_billid<>0) " +
                        "having (slipid = 0) order by billid;"
            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            If dt.Rows.Count > 0 Then
                PBar_Process.Properties.Maximum = dt.Rows.Count
                For Each dr As DataRow In dt.Rows
                    row_no = row_no + 1
                    Lbl_ProcessMsgs.Text = "Removing unadjusted full pending imported invoices..."
                    Lbl_Counter.Text = row_no.ToString + " / " + dt.Rows.Count.ToString
                    Application.DoEvents()

                    old_billid = dr("billid")
                    str_Sql = "delete from billmaster where (trnasid=" + old_billid.ToString + ") and (menutype=10001); commit;"
                    If comn_func.ExecuteQry(str_Sql, mysql_conn_new) = True Then
                        str_Sql = "delete from garretra_agency where (billid=" + old_billid.ToString + ") and (menutype=10001); commit;"
                        ' The flag is set only when the bill delete succeeded. If every bill
                        ' delete fails, it stays False and the part-pending removal is skipped.
                        flag = comn_func.ExecuteQry(str_Sql, mysql_conn_new)
                        If flag = False Then
                            Exit For
                        End If
                    End If

                    PBar_Process.PerformStep()
                    Application.DoEvents()
                Next
            Else
                flag = True
            End If

            If flag = True Then
                flag = RemoveImportedPartPendingInvoices()
            End If

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[RemoveImportedPendingInvoices]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            PBar_Process.Position = 0
            Lbl_ProcessMsgs.Text = ""
            Lbl_Counter.Text = ""

            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Deletes menutype 10001 ledger rows in the new database whose billid has no billmaster row.
    ''' Failures are only shown, and the caller carries on.
    ''' </summary>
    Private Sub RemoveOrphenAccountData()
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim row_no As Integer = 0
        Dim garretra_agency_id As Long = 0

        Try
            PBar_Process.Position = 0
            Lbl_ProcessMsgs.Text = "Getting data..."
            Application.DoEvents()

            str_Sql = "select garretra_agency.trnasid as id,ifnull(billmaster.trnasid, -1) as d from garretra_agency left join billmaster on (billmaster.trnasid=garretra_agency.billid) where (garretra_agency.menutype = 10001) having (d=-1);"
            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            PBar_Process.Properties.Maximum = dt.Rows.Count
            For Each dr As DataRow In dt.Rows
                row_no = row_no + 1
                Lbl_ProcessMsgs.Text = "Checking imported invoices..."
                Lbl_Counter.Text = row_no.ToString
                Application.DoEvents()

                garretra_agency_id = dr("id")
                str_Sql = "delete from garretra_agency where (trnasid=" + garretra_agency_id.ToString + ") and (menutype=10001); commit;"
                comn_func.ExecuteQry(str_Sql, mysql_conn_new)

                PBar_Process.PerformStep()
                Application.DoEvents()
            Next

        Catch ex As Exception
            XtraMessageBox.Show("[RemoveOrphenAccountData]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Goes through bills that imported payment lines (old_trnsid &lt;&gt; 0) name as broker.
    ''' Imported vouchers are removed for each bill that no current-year line also settles. The
    ''' first failed removal returns False; otherwise the result is True, including when there is
    ''' nothing to remove.
    ''' </summary>
    Private Function RemoveImportedPartPendingInvoices() As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim row_no As Integer = 0
        Dim old_billid As Long = 0

        Try
            PBar_Process.Position = 0
            Lbl_ProcessMsgs.Text = "Getting unadjusted part pending imported invoices..."
            Application.DoEvents()

            str_Sql = "select recdtrn_trans_ag.broker as billid " +
                      "from recdtrn_trans_ag where (recdtrn_trans_ag.old_trnsid <> 0) group by recdtrn_trans_ag.broker order by recdtrn_trans_ag.broker;"

            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            If dt.Rows.Count > 0 Then
                PBar_Process.Properties.Maximum = dt.Rows.Count
                For Each dr As DataRow In dt.Rows
                    row_no = row_no + 1
                    Lbl_ProcessMsgs.Text = "Removing unadjusted part pending imported invoices..."
                    Lbl_Counter.Text = row_no.ToString + " / " + dt.Rows.Count.ToString
                    Application.DoEvents()

                    old_billid = dr("billid")
                    If IsAdjustedInNewPayVoucher(old_billid) = False Then
                        flag = RemoveImportedPartPaymentVouchers(old_billid)
                        If flag = False Then
                            Exit Try
                        End If
                    End If

                    PBar_Process.PerformStep()
                    Application.DoEvents()
                Next
            End If

            'no data so flag is true
            flag = True
        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[RemoveImportedPartPendingInvoices]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' True when any line with old_trnsid 0 (one not copied by SavePaymentTransactions, which
    ''' always fills it) names the bill as broker. Such a bill has been used in the current year, so
    ''' its imported vouchers are kept.
    ''' </summary>
    Private Function IsAdjustedInNewPayVoucher(ByVal main_billid As Long) As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable

        Try
            str_Sql = "select recdtrn_trans_ag.slipid from recdtrn_trans_ag " +
                      "where (recdtrn_trans_ag.broker=" + main_billid.ToString + ") " +
                      "and (recdtrn_trans_ag.old_trnsid=0) group by recdtrn_trans_ag.slipid order by recdtrn_trans_ag.slipid;"
            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            If dt.Rows.Count > 0 Then
                flag = True
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[IsAdjustedInNewPayVoucher]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' For each imported slip settled against the bill, removes the invoice that slip's line names
    ''' (its 10001 ledger rows, then its billmaster row). It then removes the slip's 3002 ledger
    ''' rows, its lines and its header, each delete running only when the one before succeeded.
    ''' group by slipid yields one billid per slip. The result reflects the last delete attempted.
    ''' </summary>
    Private Function RemoveImportedPartPaymentVouchers(ByVal main_billid As Long) As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim slip_id As Long = 0
        Dim running_billid As Long = 0

        Try
            str_Sql = "select recdtrn_trans_ag.slipid,recdtrn_trans_ag.billid " +
                      "from recdtrn_trans_ag " +
                      "where (recdtrn_trans_ag.broker=" + main_billid.ToString + ") " +
                      "and (recdtrn_trans_ag.old_trnsid<>0) group by recdtrn_trans_ag.slipid order by recdtrn_trans_ag.slipid;"
            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            If dt.Rows.Count > 0 Then
                For Each dr As DataRow In dt.Rows
                    slip_id = dr("slipid")
                    running_billid = dr("billid")

                    str_Sql = "delete from garretra_agency where (billid=" + running_billid.ToString + ") and (menutype=10001); commit;"
                    If comn_func.ExecuteQry(str_Sql, mysql_conn_new) = True Then
                        str_Sql = "delete from billmaster where (trnasid=" + running_billid.ToString + ") and (menutype=10001); commit;"
                        flag = comn_func.ExecuteQry(str_Sql, mysql_conn_new)
                    End If

                    str_Sql = "delete from garretra_agency where (slipid=" + slip_id.ToString + ") and (menutype=3002); commit;"
                    If comn_func.ExecuteQry(str_Sql, mysql_conn_new) = True Then
                        str_Sql = "delete from recdtrn_trans_ag where (slipid=" + slip_id.ToString + "); commit;"
                        If comn_func.ExecuteQry(str_Sql, mysql_conn_new) = True Then
                            str_Sql = "delete from recdtrn_ag where (trnasid=" + slip_id.ToString + ") and (mnutype=3002); commit;"
                            flag = comn_func.ExecuteQry(str_Sql, mysql_conn_new)
                        End If
                    End If
                Next
            Else
                flag = True
            End If

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[RemoveImportedPartPaymentVouchers]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Deletes imported challans (old_billid&lt;&gt;0, menutype 2201–2299, takacleared '0') dated
    ''' within the picker range, together with their ctrans lines linked by billtransid. The first
    ''' failed delete stops the loop with False. Unparsable picker text throws, and False is
    ''' returned.
    ''' </summary>
    Private Function RemoveImportedUnpaidChallans() As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim row_no As Integer = 0
        Dim bill_id As Long = 0
        Dim menu_type As Integer = 0

        Try
            PBar_Process.Position = 0
            Lbl_ProcessMsgs.Text = "Getting imported unpaid challans..."
            Application.DoEvents()

            ' The dates are rewritten as yyyy/MM/dd so MySQL compares them as dates regardless of
            ' the display format.
            str_Sql = "select trnasid as id,menutype from billmaster where (billmaster.menutype between 2201 and 2299) and (billmaster.old_billid<>0) and (billmaster.takacleared='0') and (billmaster.billdate between '" & Date.Parse(DtFromDate.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(DtToDate.Text).ToString("yyyy/MM/dd") & "') order by billmaster.trnasid;"
            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            PBar_Process.Properties.Maximum = dt.Rows.Count
            If dt.Rows.Count > 0 Then
                For Each dr As DataRow In dt.Rows
                    row_no = row_no + 1
                    Lbl_ProcessMsgs.Text = "Removing imported unpaid challans..."
                    Lbl_Counter.Text = row_no.ToString + " / " + dt.Rows.Count.ToString
                    Application.DoEvents()

                    bill_id = dr("id")
                    menu_type = dr("menutype")
                    str_Sql = "delete from billmaster where (trnasid=" + bill_id.ToString + ") and (menutype=" + menu_type.ToString + "); commit;" +
                                "delete from ctrans where (billtransid=" + bill_id.ToString + "); commit;"
                    If comn_func.ExecuteQry(str_Sql, mysql_conn_new) = False Then
                        flag = False
                        Exit For
                    Else
                        flag = True
                    End If

                    PBar_Process.PerformStep()
                    Application.DoEvents()
                Next
            Else
                flag = True
            End If

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[RemoveImportedUnpaidChallans]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    'If invoice and challan generate same time, Challan (or some mistake) save after invoice (Same time) save means pending challan
    Private Function ImportPendingChallans() As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim row_no As Integer = 0
        Dim bill_id As Long = 0
        Dim menu_type As Integer = 0

        Try
            PBar_Process.Position = 0
            Lbl_ProcessMsgs.Text = "Getting pending challans..."
            Application.DoEvents()

            ' The left join plus having sbillid=-1 keeps challans never referenced by a btrans
            ' line; group by gives one row per challan.
            str_Sql = "select billmaster.trnasid as id,billmaster.menutype,ifnull(btrans.pur_bill_id,-1) sbillid from billmaster left join btrans on (billmaster.trnasid=btrans.pur_bill_id) where (billmaster.menutype between 2201 And 2299) and (billmaster.billdate between '" & Date.Parse(DtFromDate.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(DtToDate.Text).ToString("yyyy/MM/dd") & "') group by billmaster.trnasid having sbillid=-1 order by billmaster.trnasid;"
            dt = comn_func.GetData(str_Sql, mysql_conn_old, False)
            PBar_Process.Properties.Maximum = dt.Rows.Count
            flag = True
            For Each dr As DataRow In dt.Rows
                row_no = row_no + 1
                Lbl_ProcessMsgs.Text = "Importing pending challans..."
                Lbl_Counter.Text = row_no.ToString + " / " + dt.Rows.Count.ToString
                Application.DoEvents()

                bill_id = dr("id")
                menu_type = dr("menutype")

                'This should not happen here becasue all full settled challan will be pick in full pending challan query
                'So no need to update ledger account
                If IsChallanExisted(bill_id, menu_type) = 0 Then
                    If SaveChallanMaster(bill_id, menu_type) = False Then
                        flag = False
                        Exit For
                    Else
                        flag = True
                    End If
                Else
                    flag = True
                End If

                PBar_Process.PerformStep()
                Application.DoEvents()
            Next

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[ImportPendingChallans]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Copies one old challan in the SaveBillMaster pattern: new id, parked clash, insert, read
    ''' back, checksum, negated voucher number, "O"-prefixed numbers, old_billid and py_menu.
    ''' brkchlnid is negated when positive. Its ctrans lines are copied only when the header update
    ''' touched a row. Unlike SaveBillMaster, a row that cannot be read back gives False.
    ''' </summary>
    Private Function SaveChallanMaster(ByVal running_billid As Long, ByVal menu_type As Integer) As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim new_voucherno As Integer = 0
        Dim new_billno As String = ""
        Dim chk_sum As String = ""
        Dim new_id As Long = 0
        Dim new_challanno As String = ""
        Dim uniq_id As Long = 0
        Dim actual_brkchlnid As Long = 0

        Try
            new_id = GetNewID("billmaster")

            uniq_id = SetUniqID("billmaster", running_billid)

            str_Sql = "insert into billmaster " +
                        "select * from " + mysql_conn_old.Database + ".billmaster b " +
                        "where (b.trnasid=" + running_billid.ToString + ") and (b.menutype=" + menu_type.ToString + "); commit;"
            If comn_func.ExecuteQry(str_Sql, mysql_conn_new) = True Then
                str_Sql = "select * from billmaster where (trnasid=" + running_billid.ToString + ") and (menutype=" + menu_type.ToString + ");"
                dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
                If dt.Rows.Count > 0 Then
                    chk_sum = GenerateChkSum(dt.Rows(0).Item("coid"), dt.Rows(0).Item("mnuactransid"), dt.Rows(0).Item("menutype"), dt.Rows(0).Item("billdate"), dt.Rows(0).Item("bill"))

                    running_billid = dt.Rows(0).Item("trnasid")
                    new_voucherno = dt.Rows(0).Item("voucherno")
                    new_billno = dt.Rows(0).Item("bill")
                    new_challanno = dt.Rows(0).Item("challn")
                    actual_brkchlnid = dt.Rows(0).Item("brkchlnid")

                    If new_voucherno > 0 Then new_voucherno = new_voucherno * -1
                    If actual_brkchlnid > 0 Then actual_brkchlnid = actual_brkchlnid * -1

                    new_billno = "O" + new_billno.Trim
                    new_challanno = "O" + new_challanno.Trim

                    str_Sql = "update billmaster set trnasid=@trnasid,voucherno=@voucherno,bill=@bill,challn=@challn,old_billid=@old_billid,py_menu=@py_menu,remv_flg=@remv_flg,chksum=@chksum,esrno=@esrno,brkchlnid=@brkchlnid where (trnasid=@param_trnasid) and (menutype=@param_menutype); commit;"
                    Using mysql_cmd As New MySqlCommand(str_Sql, mysql_conn_new)
                        mysql_cmd.CommandTimeout = mysql_conn_new.ConnectionTimeout
                        mysql_cmd.Parameters.AddWithValue("@trnasid", new_id)
                        mysql_cmd.Parameters.AddWithValue("@voucherno", new_voucherno)
                        mysql_cmd.Parameters.AddWithValue("@bill", new_billno)
                        mysql_cmd.Parameters.AddWithValue("@challn", new_challanno)
                        mysql_cmd.Parameters.AddWithValue("@old_billid", running_billid)
                        mysql_cmd.Parameters.AddWithValue("@py_menu", menu_type)
                        mysql_cmd.Parameters.AddWithValue("@remv_flg", "0")
                        mysql_cmd.Parameters.AddWithValue("@chksum", chk_sum)
                        mysql_cmd.Parameters.AddWithValue("@esrno", 0)
                        mysql_cmd.Parameters.AddWithValue("@brkchlnid", actual_brkchlnid)

                        mysql_cmd.Parameters.AddWithValue("@param_trnasid", running_billid)
                        mysql_cmd.Parameters.AddWithValue("@param_menutype", menu_type)
                        If mysql_cmd.ExecuteNonQuery <= 0 Then
                            flag = False
                        Else
                            flag = True
                        End If
                    End Using

                    If flag = True Then
                        flag = SaveChallanTransactions(new_id, running_billid)
                    End If
                End If
            Else
                flag = False
            End If

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[SaveChallanMaster]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ResetUniqID("billmaster", uniq_id)

            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Copies a challan's ctrans lines, whose trnasid is text. Old line ids are listed with an
    ''' id_index column of 0 so that item-mode SetUniqID can rename clashes. The lines are inserted,
    ''' then each copied line, in srno order, is renamed to the new bill id padded to 12 digits, a
    ''' dot and a 3-digit sequence. The line is also pointed at the new bill.
    ''' </summary>
    Private Function SaveChallanTransactions(ByVal new_billid As Long, ByVal running_billid As Long) As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim new_id As String = ""
        Dim running_trnsid As String = ""
        Dim dt_old As New DataTable
        Dim i As Integer = 0

        Try
            str_Sql = "select trnasid,billtransid,0 as id_index from ctrans where (billtransid=" + running_billid.ToString + ") order by srno;"
            dt_old = comn_func.GetData(str_Sql, mysql_conn_old, False)
            ' dt_old is ByRef. When nothing clashed it becomes Nothing, and the Finally skips the
            ' restore.
            SetUniqID("ctrans", 0, dt_old, True)
            'use dt_old because by using dt_old we can track record at time of update
            'if in id_index not avail then not matched in new table so leave that update transaction

            str_Sql = "insert into ctrans " + _
                        "select * from " + mysql_conn_old.Database + ".ctrans b " + _
                        "where (b.billtransid=" + running_billid.ToString + ") " +
                        "order by b.srno; commit;"
            If comn_func.ExecuteQry(str_Sql, mysql_conn_new) = True Then
                str_Sql = "select * from ctrans where (billtransid=" + running_billid.ToString + ") order by srno;"
                dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
                str_Sql = "update ctrans set trnasid=@trnasid,billtransid=@billtransid where (trnasid=@param_trnasid) and (billtransid=@param_billtransid); commit;"
                Using mysql_cmd As New MySqlCommand(str_Sql, mysql_conn_new)
                    mysql_cmd.CommandTimeout = mysql_conn_new.ConnectionTimeout
                    For Each dr As DataRow In dt.Rows
                        i = i + 1

                        running_trnsid = dr("trnasid")

                        ' Example: new_billid 4521, third line gives "000000004521.003". A
                        ' sequence above 999 just gets more digits, for example ".1000".
                        new_id = Format(new_billid, Replace(Space(12), " ", "0")) + "." + Format(i, Replace(Space(3), " ", "0"))


                        mysql_cmd.Parameters.AddWithValue("@trnasid", new_id)
                        mysql_cmd.Parameters.AddWithValue("@billtransid", new_billid)


                        mysql_cmd.Parameters.AddWithValue("@param_trnasid", running_trnsid)
                        mysql_cmd.Parameters.AddWithValue("@param_billtransid", running_billid)
                        ' The affected-row count is not used; True is returned once the loop ends
                        ' unless something throws.
                        mysql_cmd.ExecuteNonQuery()
                        mysql_cmd.Parameters.Clear()
                    Next
                End Using

                flag = True
            End If

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[SaveChallanTransactions]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()

            If IsNothing(dt_old) = False Then
                ResetUniqID("ctrans", 0, dt_old, True)
                dt_old.Dispose()
            End If

        End Try

        Return flag
    End Function

    'Product ledger transcations to agency ledger transcation garretra_agency (after column open)
    Private Function RepairLedgerPostingPurchaseInvoices(Optional ByVal CheckInvoiceFound As Boolean = False) As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable
        Dim row_no As Integer = 0
        Dim slip_no As String = ""
        Dim bill_id As Integer = 0
        Dim menu_type As Integer = 0

        Try
            PBar_Process.Position = 0
            str_Sql = "select trnasid,menutype from billmaster where (menutype between 10000 and 10001) order by coid,voucherno;"
            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            If CheckInvoiceFound = True Then
                flag = (dt.Rows.Count > 0)
            Else
                PBar_Process.Properties.Maximum = dt.Rows.Count
                Lbl_ProcessMsgs.Text = "Getting purchase invoices..."
                Application.DoEvents()

                For Each dr As DataRow In dt.Rows
                    bill_id = dr("trnasid")
                    menu_type = dr("menutype")

                    row_no = row_no + 1
                    Lbl_ProcessMsgs.Text = "Repairing purchase invoices..."
                    Lbl_Counter.Text = row_no.ToString + " / " + dt.Rows.Count.ToString

                    ' Bills that already have any ledger row for their menutype are left as they
                    ' are, so repeated runs add nothing twice.
                    If CheckEntryExistInLedger(bill_id, menu_type) = False Then
                        slip_no = GetPaymentSlipNo(bill_id)
                        AddMissingInvoiceDataInAccount(bill_id, slip_no, menu_type)
                    End If

                    PBar_Process.PerformStep()
                    Application.DoEvents()
                Next

                flag = True
            End If

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[RepairLedgerPostingPurchaseInvoices]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' True when the new database holds any ledger row with this bill id and menutype; false on an
    ''' error after the message.
    ''' </summary>
    Private Function CheckEntryExistInLedger(ByVal bill_id As Integer, ByVal menu_type As Integer) As Boolean
        Dim flag As Boolean = False
        Dim str_Sql As String = ""
        Dim dt As New DataTable

        Try
            str_Sql = "select * from garretra_agency where (menutype=" + menu_type.ToString + " and billid=" + bill_id.ToString + ");"
            dt = comn_func.GetData(str_Sql, mysql_conn_new, False)
            flag = (dt.Rows.Count > 0)
        Catch ex As Exception
            XtraMessageBox.Show("[CheckEntryExistInLedger]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then dt.Dispose()
        End Try

        Return flag
    End Function
End Class
