' Imports Excel sheets of sales, sales returns and payments into MySQL through customdbmng, then
' shows the stored order rows in a grid. The user picks up to three .xlsx files through the
' ButtonEdits. Each file's header cells are checked before its path is accepted. Save loads each
' chosen workbook and writes its rows one call per row, stamped with the save date. Load reads
' customdb.orm back, either for all dates or for one date. One MySqlConnection, opened in the
' constructor, is shared by every save and query and is released in CloseMe; each ButtonEdit's Tag
' (0, 1 or 2) selects the file kind throughout.
Imports System.IO
Imports DevExpress.XtraEditors
Imports System.Windows
Imports RaldaDor
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports C1.C1Excel

Public Class ManageOrderXL
    'Common Vars for all methods
    Dim Service As Services.Fetch
    Dim Commn As comfunc = Nothing
    ''' <summary>
    ''' Opened once in New and passed to every customedb save and to Commn.GetData for the form's
    ''' whole lifetime.
    ''' </summary>
    Dim MySQLConn As MySqlConnection = Nothing
    Dim customedb As customdbmng = Nothing

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Service = New Services.Fetch("defaultsas")
        Commn = New comfunc
        customedb = New customdbmng

        Try
            MySQLConn = New MySqlConnection(Service.GetConnectionString)
            MySQLConn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Disposing here leaves IsDisposed True, which XShow checks, so a form whose
            ' connection failed to open is never shown.
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Entry point used instead of Show: the form is shown, owned by parant, only when construction
    ''' succeeded and SetCtrls returned True; otherwise it is torn down through CloseMe.
    ''' </summary>
    Public Sub XShow(ByVal parant As Form)
        Text = "Manage Orders from XL"
        If Not IsDisposed AndAlso SetCtrls() Then
            Me.Show(parant)
        Else
            CloseMe()
        End If

    End Sub

    ''' <summary>
    ''' Resets the three progress bars and sets both date pickers to today. It selects radio index 0
    ''' (all dates), which keeps the load date disabled. It returns False only if a control throws.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim b_ret As Boolean = False
        Try

            Me.PBar_Sales.Position = 0
            Me.PBar_SR.Position = 0
            Me.PBar_Pay.Position = 0

            Me.DEditSaveDate.EditValue = Now.Date
            Me.DEditLoadDate.EditValue = Now.Date
            Me.DEditLoadDate.Enabled = False
            Me.RadioGrp.SelectedIndex = 0


            b_ret = True

        Catch ex As Exception
            b_ret = False
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return b_ret
    End Function

    ' Clean up memory.
    Private Sub ManageOrderXL_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Close is disabled only while a save runs; the window's own close box waits for it too.
        If Not Me.Btn_Close.Enabled Then
            e.Cancel = True
            Exit Sub
        End If
        CloseMe()
    End Sub

    ''' <summary>
    ''' Shared teardown used by New on failure, by XShow and by FormClosing. The connection is
    ''' handled in Finally, so it is reached even if Dispose throws, and it is disposed only when
    ''' its state is not Closed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Service = Nothing
            Commn = Nothing
            customedb = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(MySQLConn) Then
                If MySQLConn.State <> ConnectionState.Closed Then
                    MySQLConn.Dispose()
                End If
            End If

        End Try
    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles Btn_Close.Click
        Me.Close()
    End Sub

    Private Sub RadioGrp_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RadioGrp.SelectedIndexChanged
        ' Index 0 loads every date and index 1 loads one date, so the load date picker is usable
        ' only for index 1, matching the branch in LoadData.
        Me.DEditLoadDate.Enabled = (Me.RadioGrp.SelectedIndex = 1)
    End Sub

    ''' <summary>
    ''' Returns the chosen path, or an empty string if the dialog is cancelled or throws. file_tag
    ''' only sets the title; a tag outside 0 to 2 leaves the title empty.
    ''' </summary>
    Private Function ShowOpenFileDialog(file_tag As Integer) As String
        Dim b_ret As String = ""
        Dim fd_title As String = ""
        Try
            Using fileDialog As New XtraOpenFileDialog()
                fileDialog.DefaultViewMode = DevExpress.Dialogs.Core.View.ViewMode.Content
                fileDialog.Filter = "Excel files (*.xlsx)|*.xlsx"
                fileDialog.Multiselect = False
                fileDialog.RestoreDirectory = True

                Select Case file_tag
                    Case 0
                        fd_title = "Select excel file of Sales"
                    Case 1
                        fd_title = "Select excel file of Sales Return"
                    Case 2
                        fd_title = "Select excel file of Payment"
                End Select

                fileDialog.Title = fd_title

                If fileDialog.ShowDialog() = DialogResult.OK Then
                    b_ret = fileDialog.FileName
                End If
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[ShowOpenFileDialog]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return b_ret

    End Function


    ''' <summary>
    ''' One handler for all three ButtonEdits; the sender's Tag is the file kind. The path goes into
    ''' the box only when a file was chosen and ValidateFile accepts it. A non-empty box is what
    ''' ManageSheetToSave later treats as a selected file.
    ''' </summary>
    Private Sub BtnEdit_Sales_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles BtnEdit_Sales.ButtonClick, BtnEdit_SR.ButtonClick, BtnEdit_Pay.ButtonClick
        Dim obj_sender As DevExpress.XtraEditors.ButtonEdit = DirectCast(sender, DevExpress.XtraEditors.ButtonEdit)
        Dim file_name As String = ShowOpenFileDialog(CType(obj_sender.Tag, Integer))
        If file_name.Trim.Length > 0 Then
            If ValidateFile(CType(obj_sender.Tag, Integer), file_name) Then
                obj_sender.Text = file_name
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks fixed header cells in row 0. Sales needs ORDER ID in column 0, COURIER in 2 and QTY
    ''' in 4; Sales Return needs ORDER ID in 0, AWB NO in 1 and an empty column 2; Payment needs
    ''' ORDER ID in 0, SKU in 2 and AMT REC in 3. The cell text is upper-cased and trimmed, so "
    ''' order id " passes.
    ''' </summary>
    Private Function ValidateFile(file_tag As Integer, file_name As String) As Boolean
        Dim b_ret As Boolean = True
        Dim wb As C1.C1Excel.C1XLBook = Nothing
        Dim img_nm = ""
        Try
            wb = New C1.C1Excel.C1XLBook()
            wb.Load(file_name)
            For Each sheet As XLSheet In wb.Sheets
                ' Headers are checked only when the sheet is named sheet1 in any letter case;
                ' b_ret starts True, so the checks are what turn it False.
                If sheet.Name.ToLower = "sheet1" Then
                    Select Case file_tag
                        Case 0
                            img_nm = "Sales"
                            If sheet(0, 0).Text.ToUpper.Trim <> "ORDER ID" Then
                                b_ret = False
                                Exit For
                            End If
                            If sheet(0, 2).Text.ToUpper.Trim <> "COURIER" Then
                                b_ret = False
                                Exit For
                            End If
                            If sheet(0, 4).Text.ToUpper.Trim <> "QTY" Then
                                b_ret = False
                                Exit For
                            End If
                        Case 1
                            img_nm = "Sales Return"
                            If sheet(0, 0).Text.ToUpper.Trim <> "ORDER ID" Then
                                b_ret = False
                                Exit For
                            End If
                            If sheet(0, 1).Text.ToUpper.Trim <> "AWB NO" Then
                                b_ret = False
                                Exit For
                            End If
                            If sheet(0, 2).Text.ToUpper.Trim <> "" Then
                                b_ret = False
                                Exit For
                            End If
                        Case 2
                            img_nm = "Payment"
                            If sheet(0, 0).Text.ToUpper.Trim <> "ORDER ID" Then
                                b_ret = False
                                Exit For
                            End If
                            If sheet(0, 2).Text.ToUpper.Trim <> "SKU" Then
                                b_ret = False
                                Exit For
                            End If
                            If sheet(0, 3).Text.ToUpper.Trim <> "AMT REC" Then
                                b_ret = False
                                Exit For
                            End If

                    End Select
                End If
                ' Reached on every pass, so only the first sheet of the workbook is examined.
                Exit For
            Next
            ' img_nm is set only inside a matching case, so the message names the file kind only
            ' when a sheet1 was checked.
            If Not b_ret Then
                XtraMessageBox.Show("Invalid excel file for " & img_nm & " or invalid file format.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            ' Any exception from loading the workbook or reading its cells rejects the file.
            b_ret = False
            XtraMessageBox.Show("[ValidateFile]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If Not IsNothing(wb) Then
                wb.Dispose()
            End If
        End Try
        Return b_ret

    End Function

    Private Sub Btn_SaveData_Click(sender As Object, e As EventArgs) Handles Btn_SaveData.Click
        ' No is the default button; after a successful save, the grid is reloaded for the save
        ' date through LoadData(True).
        If XtraMessageBox.Show("Are you ready to save data?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
            If Not ManageSheetToSave() Then
                XtraMessageBox.Show("Something went wrong. Invalid excel file selection or data saving error.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                LoadData(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves every file whose box holds a path, in the order Sales, Sales Return, Payment,
    ''' disposing each workbook before the next is loaded. Controls that could start another save,
    ''' load or close are disabled for the run and restored in Finally, which FormClosing relies on
    ''' through Btn_Close.Enabled.
    ''' </summary>
    Private Function ManageSheetToSave() As Boolean
        Dim b_res As Boolean = False
        Dim workbook As C1XLBook = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.DEditSaveDate.Enabled = False
            Me.BtnEdit_Sales.Enabled = False
            Me.BtnEdit_SR.Enabled = False
            Me.BtnEdit_Pay.Enabled = False
            Me.Btn_LoadData.Enabled = False
            Me.Btn_SaveData.Enabled = False
            Me.Btn_Close.Enabled = False
            Application.DoEvents()
            If Me.BtnEdit_Sales.Text.Trim.Length > 0 Then
                workbook = New C1XLBook()
                workbook.Load(Me.BtnEdit_Sales.Text)
                b_res = SaveData(CType(Me.BtnEdit_Sales.Tag, Integer), workbook)
            End If
            If Me.BtnEdit_SR.Text.Trim.Length > 0 Then
                If Not IsNothing(workbook) Then workbook.Dispose()
                workbook = New C1XLBook()
                workbook.Load(Me.BtnEdit_SR.Text)
                ' The result is True only if this file saved and every earlier selected file did.
                ' Example: Sales selected and failed leaves b_res False; a good Sales Return then
                ' gives True AndAlso (False OrElse False) = False. With no Sales file it gives
                ' True AndAlso (False OrElse True) = True. A failure does not stop later files
                ' from being saved.
                b_res = SaveData(CType(Me.BtnEdit_SR.Tag, Integer), workbook) AndAlso (b_res OrElse Me.BtnEdit_Sales.Text.Trim.Length = 0)
            End If
            If Me.BtnEdit_Pay.Text.Trim.Length > 0 Then
                If Not IsNothing(workbook) Then workbook.Dispose()
                workbook = New C1XLBook()
                workbook.Load(Me.BtnEdit_Pay.Text)
                ' Same rule extended to both earlier files. If no box holds a path, b_res stays
                ' False and the caller reports an error.
                b_res = SaveData(CType(Me.BtnEdit_Pay.Tag, Integer), workbook) AndAlso (b_res OrElse (Me.BtnEdit_Sales.Text.Trim.Length = 0 AndAlso Me.BtnEdit_SR.Text.Trim.Length = 0))
            End If
        Catch ex As Exception
            b_res = False
            XtraMessageBox.Show("[ManageSheetToSave]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The progress bars return to zero whether the save succeeded or not.
            Me.PBar_Sales.Position = 0
            Me.PBar_SR.Position = 0
            Me.PBar_Pay.Position = 0
            If Not IsNothing(workbook) Then
                workbook.Dispose()
            End If
            Me.DEditSaveDate.Enabled = True
            Me.BtnEdit_Sales.Enabled = True
            Me.BtnEdit_SR.Enabled = True
            Me.BtnEdit_Pay.Enabled = True
            Me.Btn_LoadData.Enabled = True
            Me.Btn_SaveData.Enabled = True
            Me.Btn_Close.Enabled = True
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
        Return b_res
    End Function

    ''' <summary>
    ''' Writes the rows of the workbook's first sheet (row 0 is the header) through the customedb
    ''' method for the file kind, passing the save date text and the shared connection. Returns True
    ''' when the loop ends, at the last row or at the first row with an empty column 0; rows after
    ''' that blank are not read. A False from customedb returns at once, after earlier rows were
    ''' already passed to it.
    ''' </summary>
    Private Function SaveData(ByVal file_tag As Integer, ByVal workbook As C1.C1Excel.C1XLBook) As Boolean
        Dim b_result As Boolean = False
        Dim sheet As XLSheet
        Try
            sheet = workbook.Sheets(0)
            Select Case file_tag
                Case 0
                    Me.PBar_Sales.Position = 0
                    ' The header row is excluded from the maximum, so a sheet of 11 rows gives a
                    ' bar maximum of 10.
                    Me.PBar_Sales.Properties.Maximum = sheet.Rows.Count - 1
                    For lp = 1 To sheet.Rows.Count - 1
                        If sheet(lp, 0).Text.Trim.Length = 0 Then Exit For
                        ' Sales columns 0 to 3 go as text and column 4 as a number. CDbl throws on
                        ' non-numeric text, which ends the save through the Catch with False.
                        If Not customedb.Save_Orm(Me.DEditSaveDate.Text, sheet(lp, 0).Text, sheet(lp, 1).Text, sheet(lp, 2).Text, sheet(lp, 3).Text, CDbl(sheet(lp, 4).Text), MySQLConn) Then
                            Return b_result
                        End If
                        Me.PBar_Sales.PerformStep()
                        ' The loop runs on the UI thread. DoEvents lets the progress bar repaint,
                        ' and the disabled buttons keep Save, Load and Close from being used
                        ' meanwhile.
                        Application.DoEvents()
                    Next
                    b_result = True
                Case 1
                    Me.PBar_SR.Position = 0
                    Me.PBar_SR.Properties.Maximum = sheet.Rows.Count - 1
                    For lp = 1 To sheet.Rows.Count - 1
                        If sheet(lp, 0).Text.Trim.Length = 0 Then Exit For
                        ' Sales Return passes only the order id in column 0 and the value in
                        ' column 1.
                        If Not customedb.Save_Orm_SalesReturn(Me.DEditSaveDate.Text, sheet(lp, 0).Text, sheet(lp, 1).Text, MySQLConn) Then
                            Return b_result
                        End If
                        Me.PBar_SR.PerformStep()
                        Application.DoEvents()
                    Next
                    b_result = True
                Case 2
                    Me.PBar_Pay.Position = 0
                    Me.PBar_Pay.Properties.Maximum = sheet.Rows.Count - 1
                    For lp = 1 To sheet.Rows.Count - 1
                        If sheet(lp, 0).Text.Trim.Length = 0 Then Exit For
                        ' Payment arguments are not in column order: column 0, then 2, then column
                        ' 3 as a number, then column 1, then column 4 as a number.
                        If Not customedb.Save_Orm_Payments(Me.DEditSaveDate.Text, sheet(lp, 0).Text, sheet(lp, 2).Text, CDbl(sheet(lp, 3).Text), sheet(lp, 1).Text, CDbl(sheet(lp, 4).Text), MySQLConn) Then
                            Return b_result
                        End If
                        Me.PBar_Pay.PerformStep()
                        Application.DoEvents()
                    Next
                    b_result = True
            End Select

        Catch ex As Exception
            b_result = False
            XtraMessageBox.Show("[SaveData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            sheet = Nothing
        End Try
        Return b_result
    End Function

    ''' <summary>
    ''' With save_load True, shows rows imported on the save date (used after a save). With False,
    ''' it follows the radio group: all rows ordered by date then id, or only the load date. Dates
    ''' are reformatted as yyyy/MM/dd for the query text; Date.Parse throws on unparsable picker
    ''' text, which the Catch reports.
    ''' </summary>
    Private Sub LoadData(save_load As Boolean)
        Dim dt As New DataTable
        Dim str_sql As String = ""
        Try
            If save_load Then
                str_sql = "select * from customdb.orm where (imp_dt='" & Date.Parse(Me.DEditSaveDate.Text).ToString("yyyy/MM/dd") & "') order by id;"
            Else
                If Me.RadioGrp.SelectedIndex = 0 Then
                    str_sql = "select * from customdb.orm order by imp_dt,id;"
                Else
                    str_sql = "select * from customdb.orm where (imp_dt='" & Date.Parse(Me.DEditLoadDate.Text).ToString("yyyy/MM/dd") & "') order by id;"
                End If
            End If
            dt = Commn.GetData(str_sql, MySQLConn, False)
            ' An empty result still rebinds the grid below, so the previously shown rows are
            ' cleared.
            If dt.Rows.Count = 0 Then
                XtraMessageBox.Show("There is no data to load.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            With Me.GridCtrl
                .DataSource = Nothing
                .BeginUpdate()
                .DataSource = dt
                .EndUpdate()
            End With
            Me.GridView.OptionsView.ColumnAutoWidth = False
            Me.GridView.OptionsView.ShowGroupPanel = False
            Me.GridView.OptionsView.ShowAutoFilterRow = True
            Me.GridView.OptionsBehavior.Editable = False
            Me.GridView.BestFitColumns()
            ' Captions and visibility are keyed on lower-cased column names; id and pay_sku are
            ' hidden, and names outside this list keep the grid's default caption.
            For Each dc As DataColumn In dt.Columns
                Select Case dc.ColumnName.ToLower
                    Case "id"
                        Me.GridView.Columns(dc.ColumnName).Visible = False
                    Case "imp_dt"
                        Me.GridView.Columns(dc.ColumnName).Caption = "DATE"
                    Case "order_no"
                        Me.GridView.Columns(dc.ColumnName).Caption = "ORDER NO"
                    Case "awb_no"
                        Me.GridView.Columns(dc.ColumnName).Caption = "SALE AWB NO"
                    Case "courier"
                        Me.GridView.Columns(dc.ColumnName).Caption = "COURIER"
                    Case "sku"
                        Me.GridView.Columns(dc.ColumnName).Caption = "SALE SKU"
                    Case "qty"
                        Me.GridView.Columns(dc.ColumnName).Caption = "SALE QTY"
                    Case "pay_sku"
                        Me.GridView.Columns(dc.ColumnName).Caption = "PAY SKU"
                        Me.GridView.Columns(dc.ColumnName).Visible = False
                    Case "sr_awb_no"
                        Me.GridView.Columns(dc.ColumnName).Caption = "GR AWB NO"
                    Case "sr_amt"
                        Me.GridView.Columns(dc.ColumnName).Caption = "GR AMT"
                    Case "sr_qty"
                        Me.GridView.Columns(dc.ColumnName).Caption = "GR QTY"
                    Case "amt_recd"
                        Me.GridView.Columns(dc.ColumnName).Caption = "AMT RECD"
                    Case "pay_status"
                        Me.GridView.Columns(dc.ColumnName).Caption = "PAY STATUS"
                End Select
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[LoadData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
        End Try
    End Sub

    Private Sub Btn_LoadData_Click(sender As Object, e As EventArgs) Handles Btn_LoadData.Click
        LoadData(False)
    End Sub

    Private Sub Btn_Print_Click(sender As Object, e As EventArgs) Handles Btn_Print.Click
        ' Opens a print preview of the grid's current contents.
        Me.GridCtrl.ShowPrintPreview()
    End Sub
End Class
