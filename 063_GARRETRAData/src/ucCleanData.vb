' Wipes transaction data from the running company database and from defaultsas, and removes whole
' accounting-year databases picked in a grid. Clean Data lists every base table of each database
' in InitializeProcess and hands each name to RemoveData, which either empties the table, empties
' and reseeds it, keeps only referenced accounts, or leaves it alone. Remove Year reads the
' checked rows of flxAcYears, deletes each year's existedcompanyinfo row, drops its database, then
' reloads the grid. Both flows move the shared connection with ChangeDatabase and switch back to
' the starting database afterwards.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraSplashScreen
Imports RaldaDor.Services

Public Class ucCleanData
    ''' <summary>
    ''' Shared helper that runs every query here; it is created only inside the instance getter.
    ''' </summary>
    Private Shared Comn As comfunc
    Private Shared _instance As ucCleanData
    Private _MysqlConn As MySqlConnection
    ''' <summary>
    ''' Database that was active when Clean Data started; the click handler switches back to it
    ''' after both cleanup passes.
    ''' </summary>
    Private _running_db As String
    ''' <summary>
    ''' Used only to style flxAcYears; it is built with "defaultsas" in the instance getter.
    ''' </summary>
    Private Shared services As Fetch
    ''' <summary>
    ''' Must be assigned before the control loads, since Load reaches LoadAccountingYear, which
    ''' queries through this connection.
    ''' </summary>
    Public WriteOnly Property MySqlConnection() As MySqlConnection
        Set(ByVal value As MySqlConnection)
            _MysqlConn = value
        End Set
    End Property
    ''' <summary>
    ''' Lazily builds one docked control together with the shared Comn and services. A control
    ''' created any other way finds those helpers Nothing. Setting this to Nothing makes the next
    ''' Get build a new control and new helpers.
    ''' </summary>
    Public Shared Property instance() As ucCleanData
        Get
            If _instance Is Nothing Then
                _instance = New ucCleanData()
                _instance.Dock = DockStyle.Fill
                services = New Fetch("defaultsas")
                Comn = New comfunc
            End If
            Return _instance
        End Get
        Set(ByVal value As ucCleanData)
            _instance = value
        End Set
    End Property
    ''' <summary>
    ''' Column indexes for flxAcYears, filled in by SetCtrls.
    ''' </summary>
    Private Structure fcols
        Dim srno As Integer
        Dim check As Integer
        Dim acyear As Integer
        Dim dbname As Integer
    End Structure
    Private Shared fcol As fcols
    Private Sub ucCleanData_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetCtrls()
        BtnCleanData.Focus()
    End Sub
    Private Sub SetCtrls()
        Dim rw As Integer = 0
        Try
            BtnRemoveYear.Enabled = False
            With fcol
                ' With rw = 0 this gives srno 0, check 1, acyear 2 and dbname 3, so srno is the
                ' single fixed column.
                .srno = rw : .check = rw + 1 : .acyear = rw + 2 : .dbname = rw + 3 : End With
            With flxAcYears
                .AllowResizing = AllowResizingEnum.None
                .AllowSorting = AllowSortingEnum.None
                .SelectionMode = SelectionModeEnum.Row
                .FocusRect = FocusRectEnum.Solid
                .Rows.Fixed = 1 : .Cols.Fixed = 1 : .Cols.Count = 4
                .Cols(fcol.srno).Caption = "SRNO"
                .Cols(fcol.check).Caption = "SELECT"
                .Cols(fcol.acyear).Caption = "ACCOUNTING YEAR"
                .Cols(fcol.dbname).Caption = "DB"
                .Cols(fcol.srno).Width = 60
                .Cols(fcol.check).Width = 60
                .Cols(fcol.acyear).Width = 200
                .Cols(fcol.dbname).Width = 100
                ' A Boolean column shows checkboxes, which SetCellCheck and GetCellCheck read and
                ' write elsewhere.
                .Cols(fcol.check).DataType = GetType(System.Boolean)
                ' The database name stays in the grid, hidden, so RemoveAccountingYear can read it
                ' per row.
                .Cols(fcol.dbname).Visible = False
            End With

            ' Passes _instance rather than Me, and the two are the same control only when it came
            ' from the instance property.
            services.SetFlexGridAppearance(_instance, Nothing, 0, TextAlignEnum.CenterCenter, False)
            LoadAccountingYear()

        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub LoadAccountingYear()
        Dim qry As String = ""
        Dim dt As New DataTable
        Dim y As Integer = 0
        Try
            ' Grouping by databasenme gives one grid row per database, and the rows are ordered by
            ' coayear.
            qry = "select coayear,databasenme from defaultsas.existedcompanyinfo group by databasenme order by coayear;"
            dt = Comn.GetData(qry, _MysqlConn, False)
            With flxAcYears
                ' One header row plus one row per result, so an empty result leaves only the
                ' header. Each loaded row starts unchecked.
                .Rows.Count = dt.Rows.Count + 1
                For Each row As DataRow In dt.Rows
                    y += 1
                    .Item(y, fcol.srno) = y
                    .SetCellCheck(y, fcol.check, CheckEnum.Unchecked)
                    .Item(y, fcol.acyear) = row("coayear")
                    .Item(y, fcol.dbname) = row("databasenme")
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadAccountingYear]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Scans the data rows from 1, past the header, and stops at the first checked one. Returns
    ''' False when there are no rows or when an error is shown.
    ''' </summary>
    Private Function IsAnyYearSelected() As Boolean
        IsAnyYearSelected = False
        Try
            With flxAcYears
                For rw As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(rw, fcol.check) = CheckEnum.Checked Then IsAnyYearSelected = True : Exit For
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsAnyYearSelected]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns True only if at least one row was checked and every delete and drop for the checked
    ''' rows succeeded. With nothing checked it stays False, so no success message appears.
    ''' </summary>
    Private Function RemoveAccountingYear() As Boolean
        RemoveAccountingYear = False
        Dim qry As String = ""
        Dim database As String = ""
        Dim splash As IOverlaySplashScreenHandle = Nothing
        Dim pCurrentDb As String = _MysqlConn.Database
        Dim anyFailed As Boolean = False
        Dim currentDropped As Boolean = False
        Try
            splash = Comn.ShowProgressPanel(Me)
            ' Leave the current database before dropping any, so the connection never points at a
            ' database being removed. The Finally block switches back to pCurrentDb unless it was dropped.
            _MysqlConn.ChangeDatabase("mysql")
            With flxAcYears
                For rw As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(rw, fcol.check) = CheckEnum.Checked Then
                        ' Reads the name from the hidden DB column. DoEvents below lets
                        ' Txt_Process repaint between years.
                        database = .GetDataDisplay(rw, fcol.dbname)
                        Txt_Process.Text = .GetDataDisplay(rw, fcol.acyear)
                        Application.DoEvents()
                        ' The registry row goes first, and the database is dropped only if this
                        ' delete succeeds, so a failed delete leaves that database untouched.
                        qry = "delete from defaultsas.existedcompanyinfo where (databasenme='" & MySqlHelper.EscapeString(database) & "'); commit;"
                        If Comn.ExecuteQry(qry, _MysqlConn) Then
                            ' Doubling backticks keeps the name a single quoted identifier.
                            qry = "drop database `" & database.Replace("`", "``") & "`;"
                            ' Each success overwrites the return value; any failed delete or
                            ' drop makes the method return False after the loop.
                            RemoveAccountingYear = Comn.ExecuteQry(qry, _MysqlConn)
                            If Not RemoveAccountingYear Then anyFailed = True
                            ' The case-insensitive match on the starting database marks it as
                            ' gone, so the Finally block leaves the connection on mysql instead of
                            ' switching to a dropped database.
                            If RemoveAccountingYear AndAlso String.Equals(database, pCurrentDb, StringComparison.OrdinalIgnoreCase) Then currentDropped = True
                        Else
                            anyFailed = True
                        End If
                    End If
                Next
            End With
            If anyFailed Then RemoveAccountingYear = False
        Catch ex As Exception
            RemoveAccountingYear = False
            XtraMessageBox.Show("[RemoveAccountingYear]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Txt_Process.Text = ""
            If Not currentDropped Then _MysqlConn.ChangeDatabase(pCurrentDb)
            Comn.CloseProgressPanel(splash)
        End Try
    End Function

    ''' <summary>
    ''' No is the default button. The running database is cleaned first, and defaultsas only if that
    ''' pass returned True. The connection goes back to _running_db either way.
    ''' </summary>
    Private Sub BtnCleanData_Click(sender As Object, e As EventArgs) Handles BtnCleanData.Click
        Dim splash As IOverlaySplashScreenHandle = Nothing
        If XtraMessageBox.Show("All transactions data will be removed." & vbNewLine & "Are you sure you want to clean data?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            splash = Comn.ShowProgressPanel(Me)
            _running_db = _MysqlConn.Database
            If InitializeProcess(_MysqlConn.Database) Then
                If InitializeProcess("defaultsas") Then
                    XtraMessageBox.Show("Data have been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            _MysqlConn.ChangeDatabase(_running_db)
            Comn.CloseProgressPanel(splash)
        End If
    End Sub

    ''' <summary>
    ''' Switches the connection to databasename and lists base tables only, since views are filtered
    ''' out. Each lowercased name goes to RemoveData in turn, and the loop stops at the first
    ''' failure. Returns True only if the list was non-empty and every table succeeded: with three
    ''' tables where the second fails, the result is False and the third is never touched. The
    ''' connection is left on databasename.
    ''' </summary>
    Private Function InitializeProcess(ByVal databasename As String) As Boolean
        InitializeProcess = False
        Dim qry As String = ""
        Dim dt As New DataTable
        Try
            _MysqlConn.ChangeDatabase(databasename)
            qry = "show full tables where table_type not like 'view';"
            dt = Comn.GetData(qry, _MysqlConn, False)
            If dt.Rows.Count > 0 Then
                For Each col As DataRow In dt.Rows
                    Txt_Process.Text = col(0).ToString.ToLower
                    Application.DoEvents()
                    ' On failure "Error" is shown and the loop exits, so earlier tables stay
                    ' cleaned.
                    If RemoveData(col(0).ToString.ToLower) Then InitializeProcess = True : Application.DoEvents() Else Txt_Process.Text = "Error" : Application.DoEvents() : InitializeProcess = False : Exit For
                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[InitializeProcess]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' The branch is chosen on the uppercased name. An empty query means the table is kept and
    ''' counts as success.
    ''' </summary>
    Private Function RemoveData(ByVal pTableName As String) As Boolean
        RemoveData = False
        Dim qry As String = ""
        Dim dt As New DataTable
        Try
            Select Case pTableName.ToUpper
                Case "ACCOUNTMASTER"
                    ' Collects every account id that menumaster references through either
                    ' actrnasid or ref_account.
                    qry = "select menumaster.`actrnasid` as acid,menumaster.`ref_account` as refid from `menumaster` where (`menumaster`.`actrnasid` <>0 or menumaster.`ref_account`<>0) group by acid,refid;"
                    dt = Comn.GetData(qry, _MysqlConn, False)
                    qry = ""
                    If dt.Rows.Count > 0 Then
                        For Each col As DataRow In dt.Rows
                            ' Rows (5,0) and (7,9) build "5,0,7,9,", and the Mid below trims the
                            ' trailing comma to give "5,0,7,9". Column lookup by name ignores
                            ' case, so ACID matches the acid alias.
                            qry &= col("ACID") & "," & col("REFID") & ","
                        Next
                        qry = Mid(qry, 1, qry.Length - 1)
                        qry = "delete from ACCOUNTMASTER where (`accountmaster`.`TrnasID` not in (" & qry & ")); commit;"
                    Else
                        ' With no referenced ids, accountmaster is left untouched.
                        qry = ""
                    End If
                Case "CITYMASTER"
                    qry = "delete from citymaster; commit;"
                    ' Reseeds one city row stamped with today's date in yyyy/MM/dd form.
                    qry &= "insert into citymaster (TrnasID,CityName,UserID,CreatedOn) values (1,'SURAT',0,'" & Now.Date.ToString("yyyy/MM/dd") & "');commit;"
                Case "UNITMST"
                    qry = "delete from unitmst; commit;"
                    ' Three unit rows are reinserted with fixed ids 1 to 3.
                    qry &= "insert into unitmst (TrnasID,UNIT) values (1,'PCS');commit;"
                    qry &= "insert into unitmst (TrnasID,UNIT) values (2,'MTS');commit;"
                    qry &= "insert into unitmst (TrnasID,UNIT) values (3,'KGS');commit;"
                Case "USERMSTER"
                    qry = "delete from usermster; commit;"
                    ' Two fixed user rows, ids 1 and 2, replace all existing users.
                    qry &= "insert into usermster (uid,uname,ulogname,ulogpass,uimage,utype,sysuser) values (1,'GARRETRA','garretra','<ENCRYPTED_PASSWORD_1>','garretra.png','GARRETRA','1');commit;"
                    qry &= "insert into usermster (uid,uname,ulogname,ulogpass,uimage,utype,sysuser) values (2,'ADMIN','admin','<ENCRYPTED_PASSWORD_2>','admin.png','ADMINISTRATORS','0');commit;"
                Case "CONATURE"
                    qry = "delete from conature; commit;"
                    qry &= "insert into conature (TrnasID,nature,descr,SALES_TAX) values (1,'AGENCY','Modules for agencies','false'); commit;"
                    qry &= "insert into conature (TrnasID,nature,descr,SALES_TAX) values (2,'COMMON ACCOUNTS','Modules for simple accounts','false'); commit;"
                    qry &= "insert into conature (TrnasID,nature,descr,SALES_TAX) values (3,'TRADERS','Modules for cloth traders','false'); commit;"
                    qry &= "insert into conature (TrnasID,nature,descr,SALES_TAX) values (4,'EMBROIDERY','Modules for embroidery business','false'); commit;"
                    qry &= "insert into conature (TrnasID,nature,descr,SALES_TAX) values (5,'ENGINEERING','Modules for engineering','false'); commit;"
                    qry &= "insert into conature (TrnasID,nature,descr,SALES_TAX) values (6,'RETAILERS','Modules for retail business','false'); commit;"
                    qry &= "insert into conature (TrnasID,nature,descr,SALES_TAX) values (7,'ASSOCIATION','Modules for associations or trusts','false'); commit;"
                Case "COMAPNYTYPEMASTER"
                    ' Rows are kept. Only mstpass is blanked, and the statement names defaultsas
                    ' explicitly whichever database is current.
                    qry = "update defaultsas.comapnytypemaster set mstpass=''; commit;"
                ' These tables keep their contents.
                Case "ACGROUPMASTER", "HOLIDAYS", "INPUTDESIGN_CHILD", "INPUTDESIGN_MASTER", "MENU_RUN", "MENUMASTER", "PRINTMASTER", "SETTINGS", "STATEMASTER", "MNCS", "REPDSG_CHILD", "REPDSG_MASTER", "SQLQ", "SYSPARAM", "COMPANYMASTER", "EXISTEDCOMPANYINFO", "ADDLESS_MASTER"
                    qry = ""
                Case Else
                    ' Any other table is emptied outright. The name is lowercased and its
                    ' backticks are doubled.
                    qry = "delete from `" & pTableName.ToLower.Replace("`", "``") & "`; commit;"
            End Select
            ' A blank query returns True without touching the database.
            If Not qry.Trim.Length = 0 Then RemoveData = Comn.ExecuteQry(qry, _MysqlConn) Else RemoveData = True
        Catch ex As Exception
            XtraMessageBox.Show("[RemoveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            RemoveData = False
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function

    Private Sub flxAcYears_BeforeEdit(sender As Object, e As RowColEventArgs) Handles flxAcYears.BeforeEdit
        ' Only the SELECT checkbox column can be edited.
        If e.Col <> fcol.check Then e.Cancel = True
    End Sub

    Private Sub flxAcYears_AfterEdit(sender As Object, e As RowColEventArgs) Handles flxAcYears.AfterEdit
        ' After a checkbox changes, Remove Year is enabled only while some row is checked.
        If e.Col = fcol.check Then BtnRemoveYear.Enabled = IsAnyYearSelected()
    End Sub

    ''' <summary>
    ''' The grid is reloaded whatever the outcome, so dropped years disappear and all checks clear,
    ''' which disables the button again.
    ''' </summary>
    Private Sub BtnRemoveYear_Click(sender As Object, e As EventArgs) Handles BtnRemoveYear.Click
        If XtraMessageBox.Show("Are you sure you want to remove?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If RemoveAccountingYear() Then XtraMessageBox.Show("Accounting year(s) removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            LoadAccountingYear()
            BtnRemoveYear.Enabled = IsAnyYearSelected()
        End If
    End Sub
End Class
