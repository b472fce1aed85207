' Imports an opening-balance sheet from an Excel 97-2003 workbook into a grid, matches each row to
' an account in accountmaster, and inserts the matched rows into garretra as opening-balance
' records. The constructor opens one MySQL connection that every later query shares. XShow builds
' the grid and shows the form. Choosing a file with the path editor's button checks the workbook
' and enables Load. Load fills the grid and resolves each row's account id through GetAccountUniq.
' Save writes every row with a positive id, and CloseMe releases the helpers and the connection.
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Imports DevExpress.XtraEditors
Public Class XtraImpOpBalanceXL

#Region "Varibale_Declaration"
    Private services As RaldaDor.Services.Fetch
    Private comn_func As GARRETRA.Common.comfunc
    Private data_saver As GARRETRA.Common.DataSaver
    Private company_id As Integer
    Private menu_type As Integer
    Private user_id As Integer
    ''' <summary>
    ''' The single connection used by every query on this form, opened in the constructor and
    ''' disposed in CloseMe.
    ''' </summary>
    Private mysql_conn As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Columns given this back color are treated as read-only by FLX_BeforeEdit.
    ''' </summary>
    Private bck_color As System.Drawing.Color
    Private verification As GARRETRA.Validators.verify
    ''' <summary>
    ''' Holds the grid column index for each field; the indexes are assigned in CommonSettings
    ''' before the grid is built.
    ''' </summary>
    Private Reccol As XtraImpOpBalanceXL.Reccols
    ''' <summary>
    ''' Set only while BTN_LOAD_Click runs, so that re-entry and closing are blocked while the load
    ''' loop calls Application.DoEvents.
    ''' </summary>
    Private is_loading As Boolean = False
#End Region
#Region "Intialization_Part"
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        services = New RaldaDor.Services.Fetch(databasename)
        comn_func = New GARRETRA.Common.comfunc
        data_saver = New GARRETRA.Common.DataSaver
        verification = New GARRETRA.Validators.verify
        ' If the connection cannot open, CloseMe disposes the form, and XShow then returns at once
        ' through its IsDisposed check.
        Try
            mysql_conn = New MySql.Data.MySqlClient.MySqlConnection(services.GetConnectionString)
            mysql_conn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Call CloseMe()
        End Try
    End Sub
    Public Sub XShow(parent As Form, companyid As Integer, userid As Integer)
        ' Guards against a form already disposed by a failed constructor.
        If Me.IsDisposed Then Exit Sub
        Me.MdiParent = parent
        Me.Text = "Import Opening Balance from Excel"
        company_id = companyid
        user_id = userid
        ' The form is shown only if grid setup succeeded; SetColumnWidth runs afterwards because
        ' it relies on the column widths that CommonSettings sets.
        If CommonSettings() Then
            Me.Show()
            SetColumnWidth()
        Else
            Call CloseMe()
        End If
    End Sub
    'Set the initial Property of Controls
    Private Function CommonSettings() As Boolean
        Dim retval As Boolean = False

        Dim ctrbind As New GARRETRA.Common.ControlBindings
        Try
            PBAR_CTRL.Position = 0

            ' Load stays disabled until OpenXL accepts a file, and Save stays disabled until
            ' LoadOpeningBalance returns True.
            BTN_LOAD.Enabled = False
            BTN_SAVE.Enabled = False
            ctrbind.SetCompanyCmbList(Me.CmbCompany, mysql_conn, company_id, "")
            ' Index 0 selects matching by account name plus id in GetAccountUniq; 1 matches name
            ' plus code; 2 matches name only.
            Me.CmbLinkWith.SelectedIndex = 0

            ' Indexes follow the grid's column order; acid (6) is a hidden column that holds the
            ' account id resolved from the database.
            With Reccol
                .srno = 0
                .id = 1
                .accode = 2
                .account = 3
                .debit = 4
                .credit = 5
                .acid = 6
            End With
            Call services.SetFlexGridAppearance(Me, bck_color, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            With FLX
                .SelectionMode = SelectionModeEnum.Row
                ' Seven columns with the serial-number column fixed, and one header row; data rows
                ' are added later by LoadOpeningBalance.
                .Cols.Count = 7
                .Cols.Fixed = 1
                .Rows.Count = 1
                .Rows.Fixed = 1

                .Cols(Reccol.srno).Caption = "SRNO"
                .Cols(Reccol.srno).Width = 50

                .Cols(Reccol.id).Caption = "ID"
                .Cols(Reccol.id).Width = 100
                .Cols(Reccol.id).StyleNew.BackColor = bck_color
                .Cols(Reccol.id).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .Cols(Reccol.accode).Caption = "CODE"
                .Cols(Reccol.accode).Width = 150
                .Cols(Reccol.accode).StyleNew.BackColor = bck_color
                .Cols(Reccol.accode).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .Cols(Reccol.account).Caption = "ACCOUNT"
                .Cols(Reccol.account).Width = 150
                .Cols(Reccol.account).StyleNew.BackColor = bck_color
                .Cols(Reccol.account).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .Cols(Reccol.debit).Caption = "DEBIT"
                .Cols(Reccol.debit).Width = 120
                .Cols(Reccol.debit).StyleNew.BackColor = bck_color
                .Cols(Reccol.debit).StyleNew.TextAlign = TextAlignEnum.RightCenter
                .Cols(Reccol.debit).DataType = System.Type.GetType("System.Double")
                .Cols(Reccol.debit).Format = "f2"

                .Cols(Reccol.credit).Caption = "CREDIT"
                .Cols(Reccol.credit).Width = 120
                .Cols(Reccol.credit).StyleNew.BackColor = bck_color
                .Cols(Reccol.credit).StyleNew.TextAlign = TextAlignEnum.RightCenter
                .Cols(Reccol.credit).DataType = System.Type.GetType("System.Double")
                .Cols(Reccol.credit).Format = "f2"

                ' acid is hidden, but SaveData still reads it to decide which rows to insert and
                ' which account each row links to.
                .Cols(Reccol.acid).Visible = False
            End With
            retval = True
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[CommonSettings]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ctrbind = Nothing
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Gives the account column whatever width the other visible columns leave. For example, with a
    ''' grid 800 wide and the widths set in CommonSettings (50+100+150+120+120 = 540; acid is hidden
    ''' and skipped), the account column gets 800-540-20 = 240.
    ''' </summary>
    Private Sub SetColumnWidth()
        Dim fullwidth As Integer = 0
        With FLX
            For i As Integer = 0 To .Cols.Count - 1
                If .Cols(i).Visible Then
                    If i <> Reccol.account Then
                        fullwidth += .Cols(i).Width
                    End If
                End If
            Next
            .Cols(Reccol.account).Width = .Width - fullwidth - 20
        End With
    End Sub

#End Region
    ''' <summary>
    ''' Releases the helper objects and disposes the form; the connection is disposed in Finally, so
    ''' it is released even if Dispose throws, and the empty Catch discards that error.
    ''' </summary>
    Private Sub CloseMe()
        Try
            services = Nothing
            comn_func = Nothing
            data_saver = Nothing
            verification = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(mysql_conn) Then
                mysql_conn.Dispose()
            End If
        End Try
    End Sub
    Private Sub XtraImpSalesXL_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The form stays open until a running load has finished.
        If is_loading Then
            e.Cancel = True
            Exit Sub
        End If
        ' Every normal close goes through CloseMe, which also disposes the shared connection.
        Call CloseMe()
    End Sub
    Private Sub TXT_XL_PATH_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles TXT_XL_PATH.ButtonClick
        BTN_LOAD.Enabled = OpenXL()
    End Sub
    ''' <summary>
    ''' Opens the workbook only to check that it has an "OPBAL" sheet, then disposes it;
    ''' LoadOpeningBalance loads it again from the path left in TXT_XL_PATH. If the dialog is
    ''' cancelled the file name stays empty, the result is False, and Load is disabled.
    ''' </summary>
    Private Function OpenXL() As Boolean
        Dim retval As Boolean = False
        Dim xlfilename As String = ""
        Dim xlbook As New C1XLBook
        Try
            Using dialog As New OpenFileDialog
                dialog.Filter = "Excel 97-2003 Workbook (*.xls)|*.xls"
                dialog.RestoreDirectory = True
                dialog.Multiselect = False
                If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    xlfilename = dialog.FileName
                End If
            End Using
            If xlfilename.Trim.Length > 0 Then

                xlbook.Load(xlfilename)
                If Not xlbook.Sheets.Contains("OPBAL") Then
                    ' Clearing the path stops a rejected file from being loaded later.
                    TXT_XL_PATH.Text = ""
                    XtraMessageBox.Show("This is not a valid excel file template to import opening balance.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Else
                    TXT_XL_PATH.Text = xlfilename
                    retval = True
                End If
            End If
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[OpenXL]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(xlbook) Then
                xlbook.Dispose()
            End If
        End Try
        Return retval
    End Function
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Copies sheet "OPBAL" into the grid row for row. Sheet row 0 lines up with the grid header,
    ''' and sheet columns 0 to 4 give id, code, account name, debit and credit. For example, a sheet
    ''' of 11 rows sizes the grid to 11 and processes rows 1 to 10. The result is True only if at
    ''' least one data row exists, so a header-only sheet keeps Save disabled.
    ''' </summary>
    Private Function LoadOpeningBalance() As Boolean
        Dim xlfilename As String = TXT_XL_PATH.Text
        Dim retval As Boolean = False
        Dim xlbook As New C1XLBook
        Dim mySheet As XLSheet
        Dim tmpacid As Integer = 0
        Try
            PBAR_CTRL.Position = 0
            If IO.File.Exists(xlfilename) Then
                xlbook.Load(xlfilename)
                mySheet = xlbook.Sheets("OPBAL")
                With FLX
                    ' Cutting the grid back to the header row first clears any earlier load before
                    ' the grid is resized.
                    .Rows.Count = 1
                    .BeginUpdate()
                    .Rows.Count = mySheet.Rows.Count
                    PBAR_CTRL.Properties.Maximum = mySheet.Rows.Count
                    For i As Integer = 1 To (mySheet.Rows.Count - 1)
                        ' Rows with an empty account-name cell stay blank, with no serial number
                        ' and no account id, so SaveData skips them.
                        If Not IsNothing(mySheet(i, 2).Value) Then
                            .Item(i, Reccol.srno) = i
                            .Item(i, Reccol.id) = mySheet(i, 0).Value
                            .Item(i, Reccol.accode) = mySheet(i, 1).Value
                            .Item(i, Reccol.account) = mySheet(i, 2).Value
                            .Item(i, Reccol.debit) = mySheet(i, 3).Value
                            .Item(i, Reccol.credit) = mySheet(i, 4).Value
                            tmpacid = GetAccountUniq(i)
                            .Item(i, Reccol.acid) = tmpacid
                            ' A row with no matching account gets red text across all its columns
                            ' and is later skipped by SaveData.
                            If tmpacid <= 0 Then
                                .GetCellRange(i, 1, i, (.Cols.Count - 1)).StyleNew.ForeColor = Color.Red
                            End If
                        End If
                        PBAR_CTRL.PerformStep()
                        ' Keeps the form and progress bar responsive during long loads; this is
                        ' why is_loading blocks closing and a second load.
                        Application.DoEvents()
                        retval = True
                    Next
                    If retval Then
                        .Row = 1
                        .Select()
                    End If
                End With
            Else
                XtraMessageBox.Show("Excel file not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[LoadOpeningBalance]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            FLX.EndUpdate()
            PBAR_CTRL.Position = 0
            If Not IsNothing(mySheet) Then
                mySheet = Nothing
            End If

            If Not IsNothing(xlbook) Then
                xlbook.Dispose()
            End If
        End Try
        Return retval
    End Function
    'Get AC id
    Private Function GetAccountUniq(rowindex As Integer) As Integer
        Dim acid As Integer = 0
        Dim qrystr As String = ""
        Dim dt As New DataTable
        Dim acstr As String = CStr(FLX(rowindex, Reccol.account))

        Try
            Select Case CmbLinkWith.SelectedIndex
                Case 0
                    ' Each cell value is passed through MySqlHelper.EscapeString before it is
                    ' placed inside quotes in the SQL text.
                    qrystr = "select trnasid from accountmaster where (acname='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(acstr) & "') and (trnasid='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Convert.ToString(FLX(rowindex, Reccol.id))) & "');"
                Case 1
                    qrystr = "select trnasid from accountmaster where (acname='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(acstr) & "') and (accode='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Convert.ToString(FLX(rowindex, Reccol.accode))) & "');"
                Case 2
                    qrystr = "select trnasid from accountmaster where (acname='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Convert.ToString(FLX(rowindex, Reccol.account))) & "');"
            End Select


            dt = comn_func.GetData(qrystr, mysql_conn, False)
            If dt.Rows.Count > 0 Then
                ' With duplicate matches, only the first returned row's id is used.
                acid = dt.Rows(0).Item("trnasid")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetAccountUniq]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
        End Try
        Return acid
    End Function
    Private Sub FLX_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        ' Blocks editing in columns that carry bck_color, and in rows whose serial number is not
        ' positive.
        If FLX.Cols(e.Col).StyleDisplay.BackColor = bck_color Or FLX(FLX.Row, Reccol.srno) <= 0 Then
            e.Cancel = True
        End If
    End Sub
#Region "Save Data to Database"
    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        If is_loading Then Exit Sub
        ' The flag is cleared in Finally, so an exception during the load cannot leave the form
        ' unable to close or load again.
        is_loading = True
        Try
            BTN_SAVE.Enabled = LoadOpeningBalance()
        Finally
            is_loading = False
        End Try
    End Sub
    Private Sub XtraImpSalesXL_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F9 closes the form, F5 loads, and Ctrl+S saves; each key works through the matching
        ' button's PerformClick, with Alt, Ctrl and Shift checked exactly.
        If e.Alt = False And e.Control = False And e.Shift = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
        If e.Alt = False And e.Control = False And e.Shift = False And e.KeyCode = Keys.F5 Then
            BTN_LOAD.PerformClick()
        End If
        If e.Alt = False And e.Control = True And e.Shift = False And e.KeyCode = Keys.S Then
            BTN_SAVE.PerformClick()
        End If
    End Sub
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        ' The default button is No, so pressing Enter does not start the import.
        If XtraMessageBox.Show("Are you sure you want to import?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If SaveData() Then
                XtraMessageBox.Show("Opening balance successfully imported.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                ' After a successful import the form disposes itself.
                CloseMe()
            End If
        End If
    End Sub

    Private Sub CmbCompany_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbCompany.SelectedIndexChanged
        ' Keeps company_id in step with the combo; SaveData uses it both for the optional delete
        ' and for the inserted rows.
        company_id = comn_func.GetCompanyID(CmbCompany.Text, mysql_conn, "")
    End Sub
    ''' <summary>
    ''' Writes one garretra row for each grid row whose hidden account id is positive. Every row is
    ''' dated at the company's period start and marked with billid -100, menutype -1 and bill
    ''' "OPBAL". The loop stops at the first failing statement; the error is shown and False is
    ''' returned.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim success As Boolean = False
        Dim query_one As String = ""
        Dim fixdate As String = ""
        Dim masterid As Integer = 0
        Dim listid As Integer = 0
        Dim dr As Double = 0
        Dim cr As Double = 0
        Try

            'Before Insert delete all old record
            If CheckDelete.Checked = True Then
                ' Deletes by the same billid and menutype markers that the inserts below write, so
                ' a re-import with this box checked replaces the company's earlier opening
                ' balances.
                query_one = "delete from garretra where (garretra.billid=-100) and (garretra.companyid=" & company_id & ") and (garretra.menutype=-1);"
                comn_func.ExecuteQry(query_one, mysql_conn)
            End If

            ' The company's period start, formatted as a yyyy/MM/dd string, is the date written on
            ' every inserted row.
            fixdate = verification.GetCompanyPediodStart(company_id, mysql_conn, 0, "").ToString("yyyy/MM/dd")


            query_one = "insert into garretra (trnasid,menutype,rectype,actrnasid,refactrnasid,companyid,billid,bill,dramount,cramount,acdate,rpbills) values (@trnasid,@menutype,@rectype,@actrnasid,@refactrnasid,@companyid,@billid,@bill,@dramount,@cramount,@acdate,@rpbills);"
            Using dbcmd As New MySql.Data.MySqlClient.MySqlCommand(query_one, mysql_conn)
                ' One command is reused for all rows, with its timeout taken from the connection's
                ' timeout.
                dbcmd.CommandTimeout = mysql_conn.ConnectionTimeout
                For i As Integer = 1 To FLX.Rows.Count - 1
                    If FLX(i, Reccol.acid) > 0 Then
                        ' A new trnasid is taken from GetMaxNo before each insert, not once for
                        ' the whole batch.
                        masterid = comn_func.GetMaxNo("garretra", "trnasid", mysql_conn, "")
                        listid = FLX(i, Reccol.acid)
                        ' Val turns a blank or non-numeric debit or credit cell into 0.
                        dr = Val(FLX(i, Reccol.debit))
                        cr = Val(FLX(i, Reccol.credit))

                        dbcmd.Parameters.AddWithValue("@trnasid", masterid)
                        dbcmd.Parameters.AddWithValue("@menutype", -1)
                        dbcmd.Parameters.AddWithValue("@rectype", 1)
                        dbcmd.Parameters.AddWithValue("@actrnasid", listid)
                        dbcmd.Parameters.AddWithValue("@refactrnasid", -1)
                        dbcmd.Parameters.AddWithValue("@companyid", company_id)
                        dbcmd.Parameters.AddWithValue("@billid", -100)
                        dbcmd.Parameters.AddWithValue("@bill", "OPBAL")
                        dbcmd.Parameters.AddWithValue("@dramount", dr)
                        dbcmd.Parameters.AddWithValue("@cramount", cr)
                        dbcmd.Parameters.AddWithValue("@acdate", fixdate)
                        dbcmd.Parameters.AddWithValue("@rpbills", "")
                        dbcmd.ExecuteNonQuery()
                        ' Clearing the parameters is required because the command is reused;
                        ' otherwise the next row's AddWithValue calls would add duplicate
                        ' parameter names.
                        dbcmd.Parameters.Clear()
                    End If
                Next
            End Using

            success = True
        Catch ex As Exception
            XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return success
    End Function
#End Region

    ''' <summary>
    ''' Grid column indexes for each imported field, filled in by CommonSettings.
    ''' </summary>
    Public Structure Reccols
        Public srno As Integer
        Public id As Integer
        Public accode As Integer
        Public account As Integer
        Public debit As Integer
        Public credit As Integer
        Public acid As Integer
    End Structure
End Class
