' Moves account balances from the previous accounting year's database into the current one, as
' opening entries in the garretra table for a chosen pair of companies. The constructor opens one
' MySQL connection that every query on the form shares, and XShow then prepares the company lists
' and the grid. btnLoad fills the grid with each previous-year account of actype 3 that has a
' nonzero balance, next to the current account whose obal_acid holds the previous id. Rows whose
' names differ are marked as mismatches and can be relinked through the lister, or copied across
' with the cell button. btnImport reads the loaded grid, so load must run before import.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Public Class XtraOpeningBal
    ''' <summary>
    ''' Source of the connection string, the grid appearance and the helpers GetMaxNo, EntryExist
    ''' and ExecuteQuery that the import steps use.
    ''' </summary>
    Private services As RaldaDor.Services.Fetch
    Private comnFunc As GARRETRA.Common.comfunc
    Private ctrlBind As GARRETRA.Common.ControlBindings
    ''' <summary>
    ''' Opened once in the constructor and kept open for the form's lifetime; CloseMe disposes it.
    ''' </summary>
    Private mysqlConn As MySqlConnection
    Private validator As GARRETRA.Validators.verify
    ''' <summary>
    ''' Name of the previous year's database, set by SetCtrls. It is concatenated into every
    ''' cross-database query as a schema prefix.
    ''' </summary>
    Private preYearDatabase As String = ""
    ''' <summary>
    ''' curComapnyId is the target company for all writes and preComapnyId the source company for
    ''' all reads from preYearDatabase; the two company combos keep them up to date.
    ''' </summary>
    Private curComapnyId, preComapnyId As Integer
    Public Sub New(ByVal databasename As Object)
        InitializeComponent()
        services = New RaldaDor.Services.Fetch(databasename)
        comnFunc = New GARRETRA.Common.comfunc
        ctrlBind = New GARRETRA.Common.ControlBindings
        validator = New GARRETRA.Validators.verify
        ' If the connection cannot be opened, the form is torn down at once, so XShow must not be
        ' called on an instance whose constructor reported an error.
        Try
            mysqlConn = New MySqlConnection(services.GetConnectionString)
            mysqlConn.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Entry point after construction: the form is shown only when SetCtrls finds a previous-year
    ''' database.
    ''' </summary>
    Public Sub XShow(ByVal parent As Form, ByVal companyid As Integer)
        Me.Text = "Import Account Balance"
        ' preComapnyId starts at 0 and stays there until a selection change in cmbCompanyFrm sets
        ' it, so a load before that filters previous-year rows on companyid 0.
        curComapnyId = companyid : preComapnyId = 0
        If SetCtrls() = True Then
            Me.Show(parent)
        Else
            CloseMe()
        End If
    End Sub

    Private Function SetCtrls() As Boolean
        ' Returns False when no previous-year database exists or any setup step throws; XShow then
        ' closes the form instead of showing it.
        SetCtrls = False
        Try
            ' Import stays disabled until a successful load. SetCtrls also runs after each import,
            ' so this forces a fresh load before any second import.
            btnImport.Enabled = False
            pBarCtrl.Position = 0 : lnkLblMessage.Text = ""
            preYearDatabase = comnFunc.GetPreviousYearDatabase(mysqlConn.Database, mysqlConn)
            ' A blank name means no earlier year was found, and the form cannot work without one.
            If preYearDatabase.Trim.Length > 0 Then
                lblPeriod.Text = "Import account balance from " & comnFunc.GetAccountingYear(preYearDatabase) & " to " & comnFunc.GetAccountingYear(mysqlConn.Database)
                ' The source combo lists companies from the previous year's database; the empty
                ' database argument on the next line lists those of the connection's own database.
                ctrlBind.SetCompanyCmbList(cmbCompanyFrm, mysqlConn, curComapnyId, preYearDatabase)
                ctrlBind.SetCompanyCmbList(cmbCompanyTo, mysqlConn, curComapnyId, "")
                ctrlBind.SetAccountGroupCheckedCmbList(CmbAcGroup, mysqlConn)
                ' Column indexes 0 to 10 for the grid. They must be assigned before any grid
                ' access, because every read and write of FLX goes through fcols.
                With fcols
                    .pyacid = 0 : .pyac = 1
                    .pycity = 2 : .cyacid = 3
                    .cyac = 4 : .cycity = 5 : .bal = 6
                    .bankacno = 7 : .missmatch = 8 : .addnew = 9
                    .obal_acid = 10
                End With
                ' back_colour is passed here before the column styles below use it; FLX_BeforeEdit
                ' treats any cell drawn in that colour as read-only.
                services.SetFlexGridAppearance(Me, back_colour, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
                With FLX
                    .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                    .ShowCellLabels = True
                    .AllowFiltering = True
                    .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                    ' One fixed header row, so data rows run from 1 to Rows.Count - 1 in every
                    ' loop over the grid. This also clears any earlier load.
                    .Rows.Count = 1 : .Rows.Fixed = 1
                    .Cols.Count = 11 : .Cols.Fixed = 0
                    .Cols(fcols.pyacid).Caption = "PYID"
                    .Cols(fcols.pyac).Caption = "ACCOUNT [" & comnFunc.GetAccountingYear(preYearDatabase) & "]"
                    .Cols(fcols.pycity).Caption = "CITY"
                    .Cols(fcols.bankacno).Caption = "BANKACNO"
                    .Cols(fcols.cyacid).Caption = "CYID"
                    .Cols(fcols.cyac).Caption = "ACCOUNT [" & comnFunc.GetAccountingYear(mysqlConn.Database) & "]"
                    .Cols(fcols.cycity).Caption = "CITY"
                    .Cols(fcols.bal).Caption = "BALANCE"
                    .Cols(fcols.addnew).Caption = "ADDNEW"
                    .Cols(fcols.obal_acid).Caption = "OBAL_ACID"
                    'Previous Year Account
                    .Cols(fcols.pyacid).Visible = False
                    .Cols(fcols.pyac).Width = 270
                    .Cols(fcols.pyac).StyleNew.BackColor = back_colour
                    .Cols(fcols.pycity).Width = 150
                    .Cols(fcols.pycity).StyleNew.BackColor = back_colour
                    .Cols(fcols.cycity).StyleNew.BackColor = back_colour
                    ' Every visible column except the current-year account gets back_colour, which
                    ' leaves that column as the only visible one open to editing.
                    .Cols(fcols.bal).StyleNew.BackColor = back_colour
                    'Current Year Account
                    .Cols(fcols.cyacid).Visible = False
                    .Cols(fcols.cyac).Width = 270
                    .Cols(fcols.cycity).Width = 150
                    .Cols(fcols.bal).Width = 105 : .Cols(fcols.bal).DataType = GetType(Double) : .Cols(fcols.bal).Format = "0.00"
                    .Cols(fcols.bankacno).Visible = False
                    ' missmatch and addnew are typed Integer so the descending sort in
                    ' lnkLblMessage_Click orders flagged rows (1) before the others (0).
                    .Cols(fcols.missmatch).DataType = GetType(Integer) : .Cols(fcols.missmatch).Visible = False
                    .Cols(fcols.addnew).Visible = False : .Cols(fcols.addnew).DataType = GetType(Integer)
                    .Cols(fcols.obal_acid).Visible = False
                End With
                SetCtrls = True
            Else
                XtraMessageBox.Show("Previous year data not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Shared teardown for a failed open, a failed setup and the FormClosing event. The Finally
    ''' block disposes the connection even if Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            services = Nothing : comnFunc = Nothing
            ctrlBind = Nothing : validator = Nothing
            Me.Dispose(True) : GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(mysqlConn) Then mysqlConn.Dispose()
        End Try
    End Sub
#Region " Events "
    Private Sub XtraOpeningBal_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub XtraOpeningBal_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Shortcuts work only with no Shift, Ctrl or Alt held: F5 loads, F8 imports and F9 closes,
        ' each by clicking the matching button so that the button's own handler and enabled state
        ' apply.
        If e.Shift = False And e.Control = False And e.Alt = False Then
            If e.KeyCode = Keys.F5 Then btnLoad.PerformClick()
            If e.KeyCode = Keys.F8 Then btnImport.PerformClick()
            If e.KeyCode = Keys.F9 Then btnClose.PerformClick()
        End If
    End Sub
#End Region
#Region " Load Balance "
    ''' <summary>
    ''' Import is enabled only after a load that did not throw; the footer total is then recomputed
    ''' from the new grid rows.
    ''' </summary>
    Private Sub btnLoad_Click(sender As System.Object, e As System.EventArgs) Handles btnLoad.Click
        If LoadBalance() Then
            btnImport.Enabled = True : CalculateBalance()
        Else
            btnImport.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Holds one grid column index per field, so code reads FLX by name rather than by number.
    ''' </summary>
    Private Structure fcol
        Public pyacid, pyac, pycity As Integer
        Public cyacid, cyac, cycity As Integer
        Public bal As Integer, bankacno As Integer
        Public missmatch As Integer, addnew As Integer, obal_acid As Integer
    End Structure
    Private back_colour As Color
    Private fcols As fcol
    ''' <summary>
    ''' Returns True once the grid is filled, and False if the query or the fill throws. The error
    ''' is shown to the user rather than raised.
    ''' </summary>
    Private Function LoadBalance() As Boolean
        LoadBalance = False
        Dim selQry As String = ""
        Dim dbTable As New DataTable
        Dim rowscnt As Integer = 0
        Dim misscnt As Integer = 0
        Try
            Cursor = Cursors.WaitCursor
            ' Clears the previous message, progress and total before the new rows are read.
            lnkLblMessage.Text = "" : pBarCtrl.Position = 0 : txtBalance.Text = 0
            ' Runs before the query so that current accounts whose obal_acid is still 0 link to
            ' the previous-year account with the same id, and the join on obal_acid can find them.
            UpdateOpeningBalanceDefaultAccountID()
            ' Two nearly identical queries: with account groups ticked, the group filter is added
            ' by placing CmbAcGroup.EditValue, taken as a comma list of group ids, inside IN
            ' (...).
            If CmbAcGroup.Text.Trim.Length > 0 Then
                ' Per previous-year account, py_bal is debits minus credits, for example 5000
                ' debit and 3200 credit giving 1800.00. HAVING drops accounts that net to zero.
                ' The current-year account is the one whose obal_acid equals the previous id, and
                ' 0 or the MISSING text appears when none is found.
                selQry = "select garretra.actrnasid as py_id,ifnull(accountmaster.acname,'ACCOUNT NOT FOUND') as py_acname," & vbNewLine &
                "ifnull(accountmaster.cityname,'') as py_city," & vbNewLine &
                "ifnull(garretra.rpbills,'') as py_bank_acno,cast(ifnull(sum(garretra.dramount),0)-ifnull(sum(garretra.cramount),0) as decimal(15,2)) as py_bal," & vbNewLine &
                "ifnull(cyacmst.acname,'MISSING (Click button to add)') as cy_acname,ifnull(cyacmst.cityname,'') as cy_city, " & vbNewLine &
                "ifnull(cyacmst.trnasid,0) as cy_id, ifnull(cyacmst.obal_acid,0) as obal_acid" & vbNewLine &
                "from " & preYearDatabase & ".garretra  " & vbNewLine &
                "left join " & preYearDatabase & ".accountmaster on (accountmaster.trnasid = garretra.actrnasid)  " & vbNewLine &
                "left join " & preYearDatabase & ".acgroupmaster on (acgroupmaster.trnasid = accountmaster.actypegrpid)  " & vbNewLine &
                "left join accountmaster cyacmst on (cyacmst.obal_acid = garretra.actrnasid) " & vbNewLine &
                "where (accountmaster.actype=3) and (garretra.companyid =" & preComapnyId & ")  " & vbNewLine &
                "and (accountmaster.actypegrpid in (" & CmbAcGroup.EditValue & "))  " & vbNewLine &
                "group by accountmaster.trnasid having (py_bal<>0) order by acgroupmaster.`schedule`,accountmaster.acname;"
            Else
                selQry = "select garretra.actrnasid as py_id,ifnull(accountmaster.acname,'ACCOUNT NOT FOUND') as py_acname," & vbNewLine &
                "ifnull(accountmaster.cityname,'') as py_city," & vbNewLine &
                "ifnull(garretra.rpbills,'') as py_bank_acno,cast(ifnull(sum(garretra.dramount),0)-ifnull(sum(garretra.cramount),0) as decimal(15,2)) as py_bal," & vbNewLine &
                "ifnull(cyacmst.acname,'MISSING (Click button to add)') as cy_acname,ifnull(cyacmst.cityname,'') as cy_city, " & vbNewLine &
                "ifnull(cyacmst.trnasid,0) as cy_id, ifnull(cyacmst.obal_acid,0) as obal_acid" & vbNewLine &
                "from " & preYearDatabase & ".garretra  " & vbNewLine &
                "left join " & preYearDatabase & ".accountmaster on (accountmaster.trnasid = garretra.actrnasid)  " & vbNewLine &
                "left join " & preYearDatabase & ".acgroupmaster on (acgroupmaster.trnasid = accountmaster.actypegrpid)  " & vbNewLine &
                "left join " & mysqlConn.Database & ".accountmaster cyacmst on (cyacmst.obal_acid = garretra.actrnasid) " & vbNewLine &
                "where (accountmaster.actype=3) and (garretra.companyid =" & preComapnyId & ")  " & vbNewLine &
                "group by accountmaster.trnasid having (py_bal<>0) order by acgroupmaster.`schedule`,accountmaster.acname;"
            End If
            ' GetData's third argument is False here and in every other GetData call on this form.
            dbTable = comnFunc.GetData(selQry, mysqlConn, False)
            With FLX
                ' One grid row per result row plus the header. BeginUpdate holds repainting until
                ' EndUpdate, so the loop does not redraw for each cell.
                .BeginUpdate() : .Rows.Count = dbTable.Rows.Count + 1
                pBarCtrl.Properties.Maximum = dbTable.Rows.Count + 1
                For Each rw As DataRow In dbTable.Rows
                    rowscnt += 1
                    .Item(rowscnt, fcols.pyacid) = rw.Item("py_id")
                    .Item(rowscnt, fcols.pyac) = rw.Item("py_acname")
                    .Item(rowscnt, fcols.pycity) = rw.Item("py_city")
                    .Item(rowscnt, fcols.bankacno) = rw.Item("py_bank_acno")
                    .Item(rowscnt, fcols.bal) = rw.Item("py_bal")
                    .Item(rowscnt, fcols.cyacid) = rw.Item("cy_id")
                    .Item(rowscnt, fcols.cyac) = rw.Item("cy_acname")
                    .Item(rowscnt, fcols.cycity) = rw.Item("cy_city")
                    ' A row counts as a mismatch when the trimmed names differ, which includes
                    ' every row whose current account was not found and so shows the MISSING text.
                    ' Mismatch rows turn red and are the only rows FLX_BeforeEdit lets the user
                    ' edit.
                    If rw.Item("py_acname").ToString.Trim <> rw.Item("cy_acname").ToString.Trim Then
                        .GetCellRange(rowscnt, fcols.pyac, rowscnt, fcols.bal).StyleNew.ForeColor = Color.Red
                        misscnt += 1 : .Item(rowscnt, fcols.missmatch) = 1
                    Else
                        .GetCellRange(rowscnt, fcols.pyac, rowscnt, fcols.bal).StyleNew.ForeColor = Color.Black : .Item(rowscnt, fcols.missmatch) = 0
                    End If
                    ' With no linked current account, the cell gets a "..." button whose click
                    ' copies the previous-year account into the current year through
                    ' FLX_CellButtonClick.
                    If rw.Item("cy_id") = 0 Then
                        .Item(rowscnt, fcols.addnew) = 1 : .GetCellRange(rowscnt, fcols.cyac).StyleNew.ComboList = "..."
                    Else
                        .Item(rowscnt, fcols.addnew) = 0 : .GetCellRange(rowscnt, fcols.cyac).StyleNew.ComboList = ""
                    End If
                    .Item(rowscnt, fcols.obal_acid) = rw.Item("obal_acid")
                    ' DoEvents lets the progress bar repaint and keeps the window responsive
                    ' during long loads.
                    pBarCtrl.PerformStep() : Application.DoEvents()
                Next
                ' The message and link follow the count: 0 gives "No mismatches" with the link
                ' disabled, 1 gives "1 mismatch", and 3 gives "3 mismatches". Clicking the link
                ' sorts mismatches to the top.
                If misscnt = 0 Then
                    lnkLblMessage.Text = "No mismatches" : lnkLblMessage.Enabled = False
                ElseIf misscnt > 1 Then
                    lnkLblMessage.Enabled = True : lnkLblMessage.Text = misscnt.ToString & " mismatches. Click here to show"
                Else
                    lnkLblMessage.Enabled = True : lnkLblMessage.Text = misscnt.ToString & " mismatch. Click here to show"
                End If
                .EndUpdate()
            End With
            LoadBalance = True
        Catch ex As Exception
            XtraMessageBox.Show("[LoadBalance]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The progress bar and cursor are reset on both success and failure.
            If Not IsNothing(dbTable) Then dbTable.Dispose()
            pBarCtrl.Position = 0 : Cursor = Cursors.Default
        End Try
    End Function

    Private Sub UpdateOpeningBalanceDefaultAccountID()
        Dim selQry As String = ""
        Dim obalTable As New DataTable
        Try
            ' Gives every unlinked current account the default link to its own id. Rows already
            ' linked, including those set to -1 by UpdateOpeningBalanceAccountID, are left
            ' unchanged.
            selQry = "update accountmaster set obal_acid=trnasid where (obal_acid=0); commit;"
            comnFunc.ExecuteQry(selQry, mysqlConn)

            ' Creates the obal_acid index only when information_schema shows none with that name
            ' on accountmaster. This keeps the step repeatable on every load and speeds up the
            ' join LoadBalance makes on that column.
            selQry = "select count(1) as indxcount from information_schema.statistics where (table_schema='" & mysqlConn.Database & "') and " & _
            "(table_name='accountmaster') and (index_name='obal_acid');"
            obalTable = comnFunc.GetData(selQry, mysqlConn, False)
            If obalTable.Rows.Count > 0 Then
                If obalTable.Rows(0).Item("indxcount") = 0 Then
                    selQry = "create index obal_acid on accountmaster (obal_acid);"
                    comnFunc.ExecuteQry(selQry, mysqlConn)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateOpeningBalanceDefaultAccountID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(obalTable) Then obalTable.Dispose()
        End Try
    End Sub
#End Region
#Region " Company Click Event "
    ''' <summary>
    ''' Looks up the company by its display text in the previous year's database.
    ''' </summary>
    Private Sub cmbCompanyFrm_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbCompanyFrm.SelectedIndexChanged
        ' The id is found from the combo's display text, so two companies with the same name
        ' resolve to whatever GetCompanyID returns for that text.
        preComapnyId = comnFunc.GetCompanyID(cmbCompanyFrm.Text, mysqlConn, preYearDatabase)
    End Sub
    Private Sub cmbCompanyTo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbCompanyTo.SelectedIndexChanged
        ' Sets the target company for the lister, the deletes and all opening rows written on
        ' import.
        curComapnyId = comnFunc.GetCompanyID(cmbCompanyTo.Text, mysqlConn, "")
    End Sub
#End Region
#Region " FLX_BeforeEdit "
    Private Sub FLX_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        ' Cells styled with back_colour are always locked. Other cells open for editing only on
        ' rows flagged as mismatches, so a matched row cannot be relinked here.
        If FLX.GetCellRange(e.Row, e.Col, e.Row, e.Col).StyleDisplay.BackColor = back_colour Then e.Cancel = True : Exit Sub
        If Val(FLX.GetDataDisplay(e.Row, fcols.missmatch)) = 1 Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub
#End Region
#Region " lnkLblMessage_Click "
    ''' <summary>
    ''' The grid normally disallows sorting. It is switched on just long enough to sort missmatch in
    ''' descending order, which brings flagged rows to the top, and then switched off again.
    ''' </summary>
    Private Sub lnkLblMessage_Click(sender As System.Object, e As System.EventArgs) Handles lnkLblMessage.Click
        FLX.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.SingleColumn
        FLX.Sort(C1.Win.C1FlexGrid.SortFlags.Descending, fcols.missmatch)
        FLX.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
    End Sub
#End Region
#Region " Calculate Balance "
    ''' <summary>
    ''' Sums the balance column into txtBalance. The running total is rounded to 2 decimals before
    ''' each addition, so 0.1 + 0.2 is held as 0.3 before the next row is added.
    ''' </summary>
    Private Sub CalculateBalance()
        Dim mTotal As Double = 0
        Try
            With FLX
                For rw As Integer = 1 To .Rows.Count - 1
                    mTotal = Math.Round(mTotal, 2) + .Item(rw, fcols.bal)
                Next
            End With
            txtBalance.Text = mTotal
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateBalance]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#Region " Add New Account "
    ''' <summary>
    ''' Copies the previous-year account into the current year under the same trnasid when that id is
    ''' free, else under the next free id, and also uses it as acgrpid. obal_acid is set to the
    ''' previous-year id so the account matches on the next load. acexiseno is filled from the
    ''' column returned as gstin.
    ''' </summary>
    Private Function AddNewAccount(ByVal rowindex As Integer) As Boolean
        AddNewAccount = False
        Dim insQry As String = ""
        Dim pyTable As New DataTable
        ' Reads the previous-year id from the hidden column. cy_id starts with the same id, and
        ' the next line replaces it only when that id is already taken in the current
        ' accountmaster.
        Dim py_id As Integer = FLX.Item(rowindex, fcols.pyacid)
        Dim cy_id As Integer = py_id
        Try
            ' Every parameter below reads Rows(0) of this table, so a failed lookup that returns
            ' an empty table ends in the Catch block and nothing is inserted.
            pyTable = GetPreviousYearAccountData(py_id)
            If services.EntryExist("accountmaster", "TrnasID=" & py_id, mysqlConn, False) <> 0 Then cy_id = services.GetMaxNo("accountmaster", "TrnasID", "", mysqlConn)
            insQry = "insert into accountmaster (trnasid,acgrpid,actypegrpid,actype,acname,acflatno,acstreetrd,acothers," & vbNewLine &
            "citycode,acstate,acphone,acbrokercode,actds,acpan,acexiseno,trnsprtrcode,percentage,mobile,accode," & vbNewLine &
            "cityname,ac_tr_type,acd_num,int_perc,pdisc,dlmit,aadhaar,gcode,obal_acid)" & vbNewLine &
            "values (@trnasid,@acgrpid,@actypegrpid,@actype,@acname,@acflatno,@acstreetrd,@acothers,@citycode," & vbNewLine &
            "@acstate,@acphone,@acbrokercode,@actds,@acpan,@acexiseno,@trnsprtrcode,@percentage,@mobile,@accode," & vbNewLine &
            "@cityname,@ac_tr_type,@acd_num,@int_perc,@pdisc,@dlmit,@aadhaar,@gcode,@obal_acid); commit;"
            Using cmd As New MySqlCommand(insQry, mysqlConn)
                ' The command timeout reuses the connection's connect timeout. SaveOpeningBalance
                ' does the same.
                cmd.CommandTimeout = mysqlConn.ConnectionTimeout
                cmd.Parameters.AddWithValue("@trnasid", cy_id)
                cmd.Parameters.AddWithValue("@acgrpid", cy_id)
                cmd.Parameters.AddWithValue("@actypegrpid", pyTable.Rows(0).Item("actypegrpid"))
                cmd.Parameters.AddWithValue("@actype", pyTable.Rows(0).Item("actype"))
                cmd.Parameters.AddWithValue("@acname", pyTable.Rows(0).Item("acname"))
                cmd.Parameters.AddWithValue("@acflatno", pyTable.Rows(0).Item("acflatno"))
                cmd.Parameters.AddWithValue("@acstreetrd", pyTable.Rows(0).Item("acstreetrd"))
                cmd.Parameters.AddWithValue("@acothers", pyTable.Rows(0).Item("acothers"))
                cmd.Parameters.AddWithValue("@citycode", pyTable.Rows(0).Item("citycode"))
                cmd.Parameters.AddWithValue("@acstate", pyTable.Rows(0).Item("acstate"))
                cmd.Parameters.AddWithValue("@acphone", pyTable.Rows(0).Item("acphone"))
                cmd.Parameters.AddWithValue("@acbrokercode", pyTable.Rows(0).Item("acbrokercode"))
                cmd.Parameters.AddWithValue("@actds", pyTable.Rows(0).Item("actds"))
                cmd.Parameters.AddWithValue("@acpan", pyTable.Rows(0).Item("acpan"))
                cmd.Parameters.AddWithValue("@acexiseno", pyTable.Rows(0).Item("gstin"))
                cmd.Parameters.AddWithValue("@trnsprtrcode", pyTable.Rows(0).Item("trnsprtrcode"))
                cmd.Parameters.AddWithValue("@percentage", pyTable.Rows(0).Item("percentage"))
                cmd.Parameters.AddWithValue("@mobile", pyTable.Rows(0).Item("mobile"))
                cmd.Parameters.AddWithValue("@accode", pyTable.Rows(0).Item("accode"))
                cmd.Parameters.AddWithValue("@cityname", pyTable.Rows(0).Item("cityname"))
                cmd.Parameters.AddWithValue("@ac_tr_type", pyTable.Rows(0).Item("ac_tr_type"))
                cmd.Parameters.AddWithValue("@acd_num", pyTable.Rows(0).Item("acd_num"))
                cmd.Parameters.AddWithValue("@int_perc", pyTable.Rows(0).Item("int_perc"))
                cmd.Parameters.AddWithValue("@pdisc", pyTable.Rows(0).Item("pdisc"))
                cmd.Parameters.AddWithValue("@dlmit", pyTable.Rows(0).Item("dlmit"))
                cmd.Parameters.AddWithValue("@aadhaar", pyTable.Rows(0).Item("aadhaar"))
                ' gcode is always written as 0, whatever the previous-year value was.
                cmd.Parameters.AddWithValue("@gcode", 0)
                cmd.Parameters.AddWithValue("@obal_acid", py_id)
                cmd.ExecuteNonQuery()
            End Using
            AddNewAccount = True
        Catch ex As Exception
            AddNewAccount = False
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Account Balance [AddNewAccount]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(pyTable) Then pyTable.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Fetches the previous-year account fields that AddNewAccount copies. An error shows a message
    ''' and returns the empty table created on the first line.
    ''' </summary>
    Private Function GetPreviousYearAccountData(ByVal acid As Integer) As DataTable
        GetPreviousYearAccountData = New DataTable
        Dim selQry As String = ""
        Try
            selQry = "select accountmaster.acname,accountmaster.citycode,accountmaster.cityname,accountmaster.acstate," & _
            "accountmaster.acpan,accountmaster.acexiseno as gstin,accountmaster.pdisc,accountmaster.trnsprtrcode,accountmaster.acbrokercode," & _
            "accountmaster.acflatno,accountmaster.acstreetrd,accountmaster.acothers,accountmaster.acphone," & _
            "accountmaster.ac_tr_type,accountmaster.acd_num,accountmaster.int_perc," & _
            "accountmaster.dlmit,accountmaster.aadhaar,accountmaster.percentage,accountmaster.actypegrpid," & _
            "accountmaster.actype,accountmaster.actds,accountmaster.trnasid as id,accountmaster.mobile,accountmaster.accode," & vbNewLine &
            "ifnull(garretra.rpbills,'') as bank_acno,ifnull(sum(garretra.dramount),0)-ifnull(sum(garretra.cramount),0) as bal,garretra.companyid as coid" & vbNewLine &
            "from " & preYearDatabase & ".accountmaster inner join " & preYearDatabase & ".garretra on (accountmaster.trnasid = garretra.actrnasid) " & vbNewLine &
            "where (accountmaster.trnasid=" & acid & ");"
            GetPreviousYearAccountData = comnFunc.GetData(selQry, mysqlConn, False)
        Catch ex As Exception
            XtraMessageBox.Show("[GetPreviousYearAccountData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' After a successful copy, the grid reloads so the new account appears linked through its
    ''' obal_acid and the row is no longer a mismatch.
    ''' </summary>
    Private Sub FLX_CellButtonClick(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.CellButtonClick
        If AddNewAccount(e.Row) Then
            btnLoad.PerformClick()
        End If
    End Sub
#End Region
#Region " Import Balance "
    ''' <summary>
    ''' Earlier opening entries are removed first, so importing again replaces them rather than
    ''' adding a second set. The delete matches billid -100 and menutype -1, the marks that
    ''' SaveOpeningBalance and AddDifference write. With no group chosen, every such row for
    ''' curComapnyId goes; otherwise only rows whose accounts are in the chosen groups, and the
    ''' difference entry.
    ''' </summary>
    Private Sub btnImport_Click(sender As System.Object, e As System.EventArgs) Handles btnImport.Click
        Dim delQry As String = ""
        ' Old opening rows are removed before anything is written; see the summary above for which
        ' rows each branch removes.
        If CmbAcGroup.Text.Trim.Length = 0 Then
            delQry = "delete from garretra where (billid=-100) and (menutype=-1) and (companyid=" & curComapnyId & "); commit;"
            comnFunc.ExecuteQry(delQry, mysqlConn)
        Else
            DeleteAccountGroupOpening()
            delQry = "delete from garretra where (billid=-100) and (menutype=-1) and (bill='OP.BAL') and (companyid=" & curComapnyId & "); commit;"
            comnFunc.ExecuteQry(delQry, mysqlConn)
        End If
        ' When the switch is on, the current account groups are replaced with those of the
        ' previous year before any balances are posted.
        If TSImpAcGrps.IsOn Then ImportAccountGroup()
        ' The steps run in a fixed order, and each needs the one before it to succeed: the
        ' difference entry comes first, then one opening row per linked account, then the sales
        ' figure. A False from AddDifference stops the import before any account balance is
        ' written.
        If AddDifference(GetDifference(preComapnyId), curComapnyId) Then
            If SaveOpeningBalance() Then
                UpdatePreviousTotalSales()
                XtraMessageBox.Show("Imported successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Resets the form for another import. SetCtrls empties the grid and disables
                ' Import until the next load.
                SetCtrls() : cmbCompanyFrm.Select() : cmbCompanyFrm.Focus()
            End If
        End If
    End Sub
    Private Sub DeleteAccountGroupOpening()
        Dim selQry As String = "", delQry As String = ""
        Dim dbTable As New DataTable
        Dim py_id As Integer = 0
        Try
            pBarCtrl.Position = 0
            ' Finds the accounts in the chosen groups that have opening rows for the target
            ' company. Rows are then deleted one account id at a time, and a repeated id simply
            ' deletes nothing the second time.
            selQry = "select garretra.actrnasid as id from garretra left join accountmaster on (accountmaster.trnasid = garretra.actrnasid)" & vbNewLine &
            "where (garretra.billid = -100) and (garretra.menutype = -1) and (garretra.companyid = " & curComapnyId & ")" & vbNewLine &
            "and (accountmaster.actypegrpid in (" & CmbAcGroup.EditValue & "));"
            dbTable = comnFunc.GetData(selQry, mysqlConn, False)
            pBarCtrl.Properties.Maximum = dbTable.Rows.Count + 1
            For Each rw As DataRow In dbTable.Rows
                py_id = rw.Item("id")
                delQry = "delete from garretra where (garretra.billid = -100) and (garretra.menutype = -1) and (garretra.companyid = " & curComapnyId & ")" & vbNewLine &
                "and (garretra.actrnasid = " & py_id & "); commit;"
                comnFunc.ExecuteQry(delQry, mysqlConn)
                pBarCtrl.PerformStep() : Application.DoEvents()
            Next
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Account Balance [DeleteAccountGroupOpening]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(dbTable) Then dbTable.Dispose()
        End Try
    End Sub
    Private Sub ImportAccountGroup()
        Dim impQry As String = ""
        Try
            ' Empties the current acgroupmaster and copies every row from the previous year's
            ' table. SELECT * needs both tables to have the same column layout.
            impQry = "delete from acgroupmaster; commit;" & _
            "insert into acgroupmaster Select * from " & preYearDatabase & ".acgroupmaster; commit;"
            comnFunc.ExecuteQry(impQry, mysqlConn)
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Account Balance [ImportAccountGroup]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region
    Private Sub FLX_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        ' Only edits to the current-year account column open the lister, with the typed text
        ' passed as the search value.
        If e.Col = fcols.cyac Then
            Dim party As New GARRETRA.Listers.acLister(mysqlConn)
            Dim selTable As DataTable = party.xShow(Me.MdiParent, FLX.Item(e.Row, e.Col), 13, 0, curComapnyId, True, 0, "")
            If Not IsNothing(selTable) Then
                If selTable.Rows.Count > 0 Then
                    ' The chosen account's name, id and current obal_acid are stored in the row.
                    ' SaveOpeningBalance later compares that obal_acid with the previous-year id
                    ' to decide whether to move the link.
                    FLX.Item(e.Row, fcols.cyac) = selTable.Rows(0).Item("party")
                    FLX.Item(e.Row, fcols.cyacid) = selTable.Rows(0).Item("p_id")
                    FLX.Item(e.Row, fcols.obal_acid) = selTable.Rows(0).Item("obal_acid")
                End If
            End If
            If Not IsNothing(selTable) Then selTable.Dispose()
        End If
    End Sub
#Region " Save Opening Balance "
    ''' <summary>
    ''' Writes one opening row per grid row that has a current account; rows with cyacid 0 are
    ''' skipped. The return value is the result of the last row saved, and it stays False if no row
    ''' was saved.
    ''' </summary>
    Private Function SaveOpeningBalance() As Boolean
        SaveOpeningBalance = False
        Dim py_acid, cy_acid, obal_acid As Integer : Dim balamt As Double = 0 : Dim bank_acno As String = ""
        Dim acdate As String = ""
        Try
            With FLX
                btnLoad.Enabled = False : btnImport.Enabled = False
                ' The Finally block turns Load and Import back on even when a row throws part way
                ' through.
                pBarCtrl.Position = 0 : pBarCtrl.Properties.Maximum = .Rows.Count - 1
                Application.DoEvents()
                For cntr As Integer = 1 To .Rows.Count - 1
                    py_acid = .Item(cntr, fcols.pyacid) : cy_acid = .Item(cntr, fcols.cyacid)
                    obal_acid = .Item(cntr, fcols.obal_acid) : balamt = .Item(cntr, fcols.bal)
                    ' The bank account number read from the previous-year entries is carried into
                    ' rpbills on the new row.
                    bank_acno = .Item(cntr, fcols.bankacno)
                    If cy_acid <> 0 Then SaveOpeningBalance = SaveOpeningBalance(py_acid, cy_acid, obal_acid, balamt, bank_acno)
                    pBarCtrl.PerformStep() : Application.DoEvents()
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Account Balance [SaveOpeningBalance]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            btnLoad.Enabled = True : btnImport.Enabled = True
        End Try
    End Function
    ''' <summary>
    ''' Inserts a single opening entry for cyacid, dated at the start of the company's period, and
    ''' then moves the obal_acid link when the user picked a different current account.
    ''' </summary>
    Private Function SaveOpeningBalance(ByVal pyacid As Integer, ByVal cyacid As Integer, ByVal obalacid As Integer, ByVal balance As Double, ByVal bank_acno As String) As Boolean
        SaveOpeningBalance = False
        Dim insQry As String = "", trnasid As Integer = 0
        Dim acdate As String = ""
        Try
            acdate = validator.GetCompanyPediodStart(curComapnyId, mysqlConn, 0, "").ToString("yyyy/MM/dd")
            insQry = "insert into garretra (trnasid,menutype,rectype,actrnasid,refactrnasid,companyid,billid,bill,dramount,cramount," &
            "acdate,rpbills) values (@trnasid,@menutype,@rectype,@actrnasid,@refactrnasid,@companyid,@billid,@bill,@dramount,@cramount," &
            "@acdate,@rpbills); commit;"
            ' A fresh trnasid from GetMaxNo is taken for each inserted row.
            trnasid = services.GetMaxNo("garretra", "trnasid", "", mysqlConn)
            Using cmd As New MySqlCommand(insQry, mysqlConn)
                cmd.CommandTimeout = mysqlConn.ConnectionTimeout
                cmd.Parameters.AddWithValue("@trnasid", trnasid)
                ' menutype -1 and billid -100 are the marks that btnImport_Click and
                ' DeleteAccountGroupOpening use to find and delete opening rows.
                cmd.Parameters.AddWithValue("@menutype", -1)
                cmd.Parameters.AddWithValue("@rectype", 1)
                cmd.Parameters.AddWithValue("@actrnasid", cyacid)
                cmd.Parameters.AddWithValue("@refactrnasid", -1)
                cmd.Parameters.AddWithValue("@companyid", curComapnyId)
                cmd.Parameters.AddWithValue("@billid", -100)
                cmd.Parameters.AddWithValue("@bill", "OPBAL")
                ' The sign of the balance picks the side. A balance of -1250.5 gives debit 0 and
                ' credit "1250.50", and 800 gives debit "800.00" and credit 0.
                If balance < 0 Then
                    cmd.Parameters.AddWithValue("@dramount", 0)
                    cmd.Parameters.AddWithValue("@cramount", (Math.Abs(balance)).ToString("0.00"))
                Else
                    cmd.Parameters.AddWithValue("@dramount", (Math.Abs(balance)).ToString("0.00"))
                    cmd.Parameters.AddWithValue("@cramount", 0)
                End If
                cmd.Parameters.AddWithValue("@acdate", acdate)
                cmd.Parameters.AddWithValue("@rpbills", bank_acno)
                cmd.ExecuteNonQuery()
            End Using
            ' Runs only after the insert succeeds, so a failed row leaves its link unchanged.
            UpdateOpeningBalanceAccountID(pyacid, cyacid, obalacid)
            SaveOpeningBalance = True
        Catch ex As Exception
            SaveOpeningBalance = False
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Account Balance [SaveOpeningBalance]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Stores the previous company's total sales, as GetCompanyTotalSales reports it from the
    ''' previous year's database, in py_sale of the current company's companymaster row.
    ''' </summary>
    Private Sub UpdatePreviousTotalSales()
        Dim py_sale As Double = 0
        Dim selQry As String = ""
        Try
            py_sale = comnFunc.GetCompanyTotalSales(preComapnyId, mysqlConn, preYearDatabase)
            selQry = "update companymaster set py_sale=" & py_sale & " where (companymaster.trnasid=" & curComapnyId & "); commit;"
            comnFunc.ExecuteQry(selQry, mysqlConn)
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Account Balance [GetPreviousTotalSales]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#Region " Get Difference "
    ''' <summary>
    ''' Returns debits minus credits over the previous company's accounts with actype 2 or lower.
    ''' Because the WHERE clause tests an accountmaster column, entries with no matching account
    ''' drop out. No rows, or an error, gives 0.
    ''' </summary>
    Private Function GetDifference(ByVal pycoid As Integer) As Double
        GetDifference = 0
        Dim dbTable As New DataTable
        Dim selQry As String = ""
        Try
            selQry = "select ifnull(sum(garretra.dramount)-sum(garretra.cramount),0) as bal" & vbNewLine &
            "from " & preYearDatabase & ".garretra left join " & preYearDatabase & ".accountmaster on (accountmaster.trnasid=garretra.actrnasid) where (accountmaster.actype<=2) and (garretra.companyid=" & pycoid & ");"
            dbTable = comnFunc.GetData(selQry, mysqlConn, False)
            If dbTable.Rows.Count > 0 Then
                GetDifference = Val(dbTable.Rows(0).Item("bal"))
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Account Balance [GetDifference]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(dbTable) Then dbTable.Dispose()
        End Try
    End Function
#End Region
#Region " Add Difference "
    ''' <summary>
    ''' A zero amount needs no entry and counts as success. Otherwise the amount is posted against
    ''' the account named TRIAL BALANCE DIFFERENCE for coid. That account is looked up by name and
    ''' created with actype 3 and actypegrpid 0 if absent, and a False return stops the import.
    ''' </summary>
    Private Function AddDifference(ByVal pAmount As Double, ByVal coid As Integer) As Boolean
        AddDifference = False
        Dim selQry As String = "", acname As String = "TRIAL BALANCE DIFFERENCE", trnasid As Long = 0
        Dim acdate As String = ""
        Try
            If pAmount <> 0 Then
                acdate = validator.GetCompanyPediodStart(curComapnyId, mysqlConn, 0, "").ToString("yyyy/MM/dd")
                ' EntryExist's result is used directly as the account id, with 0 taken to mean no
                ' account has that name.
                trnasid = services.EntryExist("accountmaster", "AcName='" & acname & "'", mysqlConn, False)
                If trnasid = 0 Then
                    trnasid = services.GetMaxNo("accountmaster", "TrnasID", "", mysqlConn)
                    selQry = "insert into accountmaster (trnasid,acgrpid,actypegrpid,actype,acname,remark,accode) values ("
                    selQry = selQry & trnasid & "," & trnasid & "," & 0 & "," & 3 & ",'" & acname & "','Auto added account','XXXXXXX'); commit;"
                    comnFunc.ExecuteQry(selQry, mysqlConn)
                End If
                If trnasid > 0 Then
                    selQry = "insert into garretra (trnasid,menutype,rectype,actrnasid,refactrnasid," & _
                    "companyid,billid,bill,dramount,cramount,acdate) values (" & _
                    services.GetMaxNo("garretra", "TrnasID", "", mysqlConn) & "," & _
                    -1 & "," & 1 & "," & _
                    trnasid & "," & _
                    -1 & "," & _
                    coid & "," & -100 & ",'OP.BAL'," & _
                    Math.Abs(IIf(pAmount > 0, pAmount, 0)) & "," & _
                    Math.Abs(IIf(pAmount > 0, 0, pAmount)) & ",'" & _
                    Format(Date.Parse(acdate), "yyyy/MM/dd") & "');"
                    ' The result of ExecuteQuery becomes the return value. If trnasid is not
                    ' positive, no entry is made and the function returns False.
                    AddDifference = services.ExecuteQuery(selQry, True, mysqlConn)
                End If
            Else
                AddDifference = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Account Balance [GetDifference]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function
#End Region
#Region " Update Opening Balance AccountID "
    ''' <summary>
    ''' Moves the link when the current account chosen for a row is not the one already tied to the
    ''' previous-year id. For example, previous id 45 and chosen account 80 with obal_acid 80: the
    ''' account whose obal_acid is 45 gets -1, and account 80 gets 45.
    ''' </summary>
    Private Sub UpdateOpeningBalanceAccountID(ByVal pyacid As Integer, ByVal cyacid As Integer, ByVal obalacid As Integer)
        Dim selQry As String = ""
        Dim obalTable As New DataTable : Dim exsid As Integer = 0
        Try
            If pyacid <> obalacid Then
                selQry = "select trnasid from accountmaster where (obal_acid=" & pyacid & ");"
                obalTable = comnFunc.GetData(selQry, mysqlConn, False)
                If obalTable.Rows.Count > 0 Then
                    ' Only the first account found with that link is cleared. Setting it to -1
                    ' rather than 0 stops UpdateOpeningBalanceDefaultAccountID from linking it
                    ' back to its own id on the next load.
                    exsid = obalTable.Rows(0).Item("trnasid")
                    selQry = "update accountmaster set obal_acid=-1 where (trnasid=" & exsid & "); commit;"
                    comnFunc.ExecuteQry(selQry, mysqlConn)
                End If
                selQry = "update accountmaster set obal_acid=" & pyacid & " where (trnasid=" & cyacid & "); commit;"
                comnFunc.ExecuteQry(selQry, mysqlConn)
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Account Balance [UpdateOpeningBalanceAccountID]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(obalTable) Then obalTable.Dispose()
        End Try
    End Sub
#End Region

End Class
