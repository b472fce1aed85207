' Fills a Statement 1A or Annexure-B Excel template with bill data from a single stored procedure,
' then lets the user save and open the result. The constructor opens one MySQL connection that
' serves every query for the life of the form. XShow then loads the period dates and the job work
' menu list and shows the form modally. On Generate, the report type picks a template,
' GenerateExcel loads it and passes each sheet to GenerateExcelSheets, which reads rows through
' GetData. GetData sends a WHERE clause that GetWhere and GetPurchaseMenusTypes build from the
' company, the date range and ranges of menu types.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports System.IO
Imports System.Collections.Generic
Imports System.Windows.Forms.Form
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports RaldaDor.Services
Imports GARRETRA.Common.comfunc
Imports GARRETRA.Common.windows_services
Imports GARRETRA.Validators.verify
Imports GARRETRA.Common
Imports GARRETRA.Common.ControlBindings
Imports GARRETRA.Common.Enumerations
Imports System.ComponentModel
Public Class XtraStatement1A

    ''' <summary>
    ''' Both templates sit under the application folder, and the Generate button checks that the
    ''' chosen one exists before GenerateExcel loads it.
    ''' </summary>
    Dim GST_1A_Template As String = My.Application.Info.DirectoryPath & "\Reports\gstr1_tmplte\stment_1a.xlsx"
    Dim GST_AnnexB_Template As String = My.Application.Info.DirectoryPath & "\Reports\gstr1_tmplte\annexure_b.xlsx"
    ''' <summary>
    ''' Set by XShow; it feeds the SQL company filter, the company period dates and the company name
    ''' used in the suggested file name.
    ''' </summary>
    Dim company_id As Integer
    Dim services As RaldaDor.Services.Fetch
    Dim comon_func As GARRETRA.Common.comfunc
    Dim ctrl_bind As GARRETRA.Common.ControlBindings
    Dim verify As GARRETRA.Validators.verify
    ''' <summary>
    ''' Opened once in the constructor and used by every query and lookup in this form, then
    ''' disposed in CloseMe.
    ''' </summary>
    Dim mysql_conn As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Used only to build the suggested file name.
    ''' </summary>
    Dim ac_year As String
    ''' <summary>
    ''' Recreated for each workbook in GenerateExcel, because each XLStyle is built against a book,
    ''' and set to Nothing in its Finally, so they are valid only while GenerateExcel runs.
    ''' </summary>
    Dim xlStyleNormal, xlStyleDouble, xlStyleInteger, xlStyleDate As XLStyle
    ''' <summary>
    ''' Passed to the menu list loader, so the job work combo lists only the menus this user gets.
    ''' </summary>
    Dim _USERID As Integer

    Public Sub New(database As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        services = New RaldaDor.Services.Fetch(database)
        comon_func = New GARRETRA.Common.comfunc
        ctrl_bind = New GARRETRA.Common.ControlBindings
        verify = New GARRETRA.Validators.verify
        ' If the connection cannot open, the error is shown and CloseMe disposes the form before
        ' the constructor returns.
        Try
            mysql_conn = New MySql.Data.MySqlClient.MySqlConnection(services.GetConnectionString)
            mysql_conn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
            Exit Sub
        End Try
    End Sub

    Sub XShow(ByVal parent As Form, CompanyID As Integer, acyear As String, userid As Integer)
        Me.Text = "GST Statement - 1A"
        Me.company_id = CompanyID
        _USERID = userid
        Me.ac_year = acyear
        PBAR_CTRL.Position = 0
        LBL_MSG.Text = ""
        ' These date texts are later read back with DateTime.Parse by GetWhere and by the
        ' Statement 1A header cells, so they must hold parseable dates.
        TXT_DT_FROM.EditValue = verify.GetCompanyPediodStart(company_id, mysql_conn, 0, "")
        TXT_DT_TO.EditValue = verify.GetCompanyPediodEnd(company_id, mysql_conn, 0, "")
        ' The combo holds inward job work menus, and all of them start checked, so job work bills
        ' are included unless the user unticks them.
        ctrl_bind.SetMenuCheckedCmbList(Me.CHK_CMB_JOBMENU, mysql_conn, MENUTYPES.INWARD_JOB, _USERID, False, False)
        Me.CHK_CMB_JOBMENU.CheckAll()
        MyBase.ShowDialog(parent)
    End Sub

    ''' <summary>
    ''' Runs both when the connection fails in the constructor and on FormClosing; the Finally
    ''' disposes the connection even if disposing the form throws, but only when its state is not
    ''' Closed, so a connection that never opened is left as it is.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Me.services = Nothing
            Me.comon_func = Nothing
            Me.ctrl_bind = Nothing
            Me.verify = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
            Exit Sub
        Finally
            If Not IsNothing(mysql_conn) Then
                If Not mysql_conn.State = ConnectionState.Closed Then
                    mysql_conn.Dispose()
                End If
            End If
        End Try
    End Sub

    Private Sub XtraStatement1A_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub XtraStatement1A_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F6 and F9 act only when no Ctrl, Shift or Alt key is held, and they click the buttons so
        ' the same checks run as for a mouse click.
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F6 Then BTN_GENERATE.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
    End Sub

    Private Sub BTN_GENERATE_Click(sender As Object, e As EventArgs) Handles BTN_GENERATE.Click
        ' An empty job menu selection needs a confirmation that defaults to No; answering Yes goes
        ' on with no job menu condition in the purchase filter.
        If Me.CHK_CMB_JOBMENU.Text.Trim.Length = 0 Then
            If XtraMessageBox.Show("Job work inward menu not selected. Do you want to continue?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Me.CHK_CMB_JOBMENU.Select()
                Exit Sub
            End If
        End If
        ' Index 0 means Statement 1A; any other index means Annexure-B.
        If Me.RB_REPO_TYPE.SelectedIndex = 0 Then
            If File.Exists(GST_1A_Template) Then
                If GenerateExcel(False) Then
                End If
            Else
                XtraMessageBox.Show("Statement 1A excel template file (STATEMENT-1A.xlsx) not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            If File.Exists(GST_AnnexB_Template) Then
                If GenerateExcel(True) Then
                End If
            Else
                XtraMessageBox.Show("Annexure-B excel template file (ANNEXURE_B.xlsx) not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the template has at least one sheet and every sheet filled without
    ''' error. The save dialog appears only in that case, so a workbook that failed part way is
    ''' never written to disk.
    ''' </summary>
    Private Function GenerateExcel(AnnexureB As Boolean) As Boolean
        Dim ret_val As Boolean = False
        Dim xlbook As New C1XLBook
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.BTN_GENERATE.Enabled = False
            Me.Refresh()
            ' All four styles use Times New Roman 10; they differ only in number format, so
            ' decimal, whole number and date cells look alike apart from how values display.
            xlStyleNormal = New XLStyle(xlbook)
            xlStyleDouble = New XLStyle(xlbook)
            xlStyleDate = New XLStyle(xlbook)
            xlStyleInteger = New XLStyle(xlbook)
            xlStyleNormal.Font = New Drawing.Font("Times New Roman", 10, FontStyle.Regular)
            xlStyleDouble.Font = New Drawing.Font("Times New Roman", 10, FontStyle.Regular)
            xlStyleDate.Font = New Drawing.Font("Times New Roman", 10, FontStyle.Regular)
            xlStyleInteger.Font = New Drawing.Font("Times New Roman", 10, FontStyle.Regular)
            xlStyleDouble.Format = "0.00"
            xlStyleDate.Format = "dd-mmm-yyyy"
            xlStyleInteger.Format = "0"
            If Not AnnexureB Then
                xlbook.Load(Me.GST_1A_Template)
            Else
                xlbook.Load(Me.GST_AnnexB_Template)
            End If
            ' Stops at the first sheet that fails; for example, with two sheets where the second
            ' fails, ret_val ends False even though the first sheet was filled.
            For Each xlsheet As XLSheet In xlbook.Sheets
                If Not GenerateExcelSheets(xlbook, xlsheet.Name) Then
                    ret_val = False
                    Exit For
                End If
                ret_val = True
            Next
            If ret_val Then
                If Not AnnexureB Then
                    ' Cancelling the dialog leaves the file unsaved and adds no message, while the
                    ' function still returns True.
                    Using SaveFileDialog1 = New SaveFileDialog()
                        SaveFileDialog1.Filter = "Microsoft Excel 2007+|*.xlsx"
                        SaveFileDialog1.Title = "Save Statement 1A Excel File"
                        SaveFileDialog1.FileName = GenerateFileName(AnnexureB)
                        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                            If SaveFileDialog1.FileName.Trim().Length > 0 Then
                                xlbook.Save(SaveFileDialog1.FileName)
                                Me.PBAR_CTRL.Position = 0
                                If XtraMessageBox.Show("Statement 1A has been generated successfully." & vbNewLine & "Do you want to open this Statement 1A excel file?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                    comon_func.StartProcess(SaveFileDialog1.FileName, "", System.Diagnostics.ProcessWindowStyle.Maximized)
                                End If
                            Else
                                XtraMessageBox.Show("Invalid file name.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If
                    End Using
                Else
                    Using SaveFileDialog1 = New SaveFileDialog()
                        SaveFileDialog1.Filter = "Microsoft Excel 2007+|*.xlsx"
                        SaveFileDialog1.Title = "Save Annexture-B Excel File"
                        SaveFileDialog1.FileName = GenerateFileName(AnnexureB)
                        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                            If SaveFileDialog1.FileName.Trim().Length > 0 Then
                                xlbook.Save(SaveFileDialog1.FileName)
                                Me.PBAR_CTRL.Position = 0
                                If XtraMessageBox.Show("Annexture-B has been generated successfully." & vbNewLine & "Do you want to open this Annexture-B excel file?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                    comon_func.StartProcess(SaveFileDialog1.FileName, "", System.Diagnostics.ProcessWindowStyle.Maximized)
                                End If
                            Else
                                XtraMessageBox.Show("Invalid file name.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        End If
                    End Using
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateExcel]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ret_val = False
        Finally
            ' Styles and book are released and the button re-enabled on every path, including
            ' errors and a cancelled save.
            Me.xlStyleNormal = Nothing
            Me.xlStyleDouble = Nothing
            Me.xlStyleInteger = Nothing
            Me.xlStyleDate = Nothing
            xlbook.Dispose()
            Me.BTN_GENERATE.Enabled = True
            Me.Refresh()
            Me.Cursor = Cursors.Default
        End Try
        Return ret_val
    End Function

    ''' <summary>
    ''' Fills one sheet picked by its lower-cased name; any other sheet name is left as it is and
    ''' still counts as success. For the Statement 1A sheet, inward rows fill the left columns and
    ''' outward rows fill the right columns of the same rows, so the two lists sit side by side.
    ''' </summary>
    Private Function GenerateExcelSheets(xlbook As C1XLBook, xlsheetname As String) As Boolean
        '''''' GET VALUES
        Dim ret_val As Boolean = False
        Dim dt As New DataTable
        Dim xls As XLSheet
        ' Incremented before each write, so with C1Excel's zero-based indexes the first data row
        ' is index 10.
        Dim sr_no As Integer = 9 '' INITIAL ROW START
        Dim inc As Integer = 0 'SRNO
        Dim taxable_value As Double = 0 ''TAXABLE VALUE
        Dim igst_amt As Double = 0 '''IGST AMT
        Dim cgst_amt As Double = 0 '''CGST AMT
        Dim sgst_amt As Double = 0 '''SGST AMT
        Try
            PBAR_CTRL.Position = 0
            LBL_MSG.Text = "Getting inward supplies received..."
            Application.DoEvents()
            xls = xlbook.Sheets(xlsheetname)
            Select Case xlsheetname.ToLower()
                Case "rfd_stmt01a"
                    dt = GetData(True)
                    If dt.Rows.Count > 0 Then
                        For Each dr As DataRow In dt.Rows
                            inc += 1
                            sr_no += 1
                            ' The header cells (GSTIN and the from and to periods) are written
                            ' only with the first inward row, so they stay blank when no inward
                            ' bills match.
                            If inc = 1 Then
                                xls.Item(3, 2).SetValue(dr.Item("co_gstin"), Me.xlStyleNormal)
                                ' MMyyyy gives the month as two digits followed by the four-digit
                                ' year, for example 04 and then the year for a date in April.
                                xls.Item(4, 2).SetValue(DateTime.Parse(Me.TXT_DT_FROM.Text).ToString("MMyyyy"), Me.xlStyleNormal)
                                xls.Item(5, 2).SetValue(DateTime.Parse(Me.TXT_DT_TO.Text).ToString("MMyyyy"), Me.xlStyleNormal)
                            End If
                            xls.Item(sr_no, 0).SetValue(inc, Me.xlStyleNormal)
                            xls.Item(sr_no, 1).SetValue(dr.Item("type_of_inw_supply"), Me.xlStyleNormal)
                            xls.Item(sr_no, 2).SetValue(dr.Item("gstin"), Me.xlStyleNormal)
                            xls.Item(sr_no, 3).SetValue(dr.Item("type_of_doc"), Me.xlStyleNormal)
                            xls.Item(sr_no, 4).SetValue(dr.Item("bill_no"), Me.xlStyleNormal)
                            xls.Item(sr_no, 5).SetValue(dr.Item("bill_dt"), Me.xlStyleDate)
                            ' This column is always written as an empty string.
                            xls.Item(sr_no, 6).SetValue("", Me.xlStyleNormal) 'Till Date Refundable..

                            ' Val turns each amount into a Double, so the cells get numbers in the
                            ' 0.00 format instead of text.
                            taxable_value = Val(dr.Item("taxable_value"))
                            igst_amt = Val(dr.Item("igst_amt"))
                            cgst_amt = Val(dr.Item("cgst_amt"))
                            sgst_amt = Val(dr.Item("sgst_amt"))

                            xls.Item(sr_no, 7).SetValue(taxable_value, Me.xlStyleDouble)
                            xls.Item(sr_no, 8).SetValue(igst_amt, Me.xlStyleDouble)
                            xls.Item(sr_no, 9).SetValue(cgst_amt, Me.xlStyleDouble)
                            xls.Item(sr_no, 10).SetValue(sgst_amt, Me.xlStyleDouble)
                            Me.PBAR_CTRL.PerformStep()
                            Application.DoEvents()
                        Next
                    End If
                    LBL_MSG.Text = "Getting outward supplies issued..."
                    Application.DoEvents()
                    ' Restarting at 9 puts outward row n on the same sheet row as inward row n.
                    sr_no = 9
                    Me.PBAR_CTRL.Position = 0
                    dt.Reset()
                    dt = GetData(False)
                    If dt.Rows.Count > 0 Then
                        For Each dr As DataRow In dt.Rows
                            sr_no += 1
                            ' A serial number is added only where the inward pass left column 0
                            ' empty, and it carries on from the inward count: with 3 inward and 5
                            ' outward rows, rows 10 to 12 keep 1 to 3 and rows 13 and 14 get 4 and
                            ' 5.
                            If Val(xls.Item(sr_no, 0).Value) = 0 Then
                                inc += 1
                                xls.Item(sr_no, 0).SetValue(inc, Me.xlStyleNormal)
                            End If
                            xls.Item(sr_no, 11).SetValue(dr.Item("type_of_out_supply"), Me.xlStyleNormal)
                            xls.Item(sr_no, 12).SetValue(dr.Item("type_of_doc"), Me.xlStyleNormal)
                            xls.Item(sr_no, 13).SetValue(dr.Item("bill_no"), Me.xlStyleNormal)
                            xls.Item(sr_no, 14).SetValue(dr.Item("bill_dt"), Me.xlStyleDate)

                            taxable_value = Val(dr.Item("taxable_value"))
                            igst_amt = Val(dr.Item("igst_amt"))
                            cgst_amt = Val(dr.Item("cgst_amt"))
                            sgst_amt = Val(dr.Item("sgst_amt"))

                            xls.Item(sr_no, 15).SetValue(taxable_value, Me.xlStyleDouble)
                            xls.Item(sr_no, 16).SetValue(igst_amt, Me.xlStyleDouble)
                            xls.Item(sr_no, 17).SetValue(cgst_amt, Me.xlStyleDouble)
                            xls.Item(sr_no, 18).SetValue(sgst_amt, Me.xlStyleDouble)
                            Me.PBAR_CTRL.PerformStep()
                            Application.DoEvents()
                        Next
                    End If
                ' Annexure-B rows are written straight from the data row without Val, and this
                ' branch does not step the progress bar.
                Case "annexure - b"
                    dt = GetData(True, True)
                    If dt.Rows.Count > 0 Then
                        For Each dr As DataRow In dt.Rows
                            inc += 1
                            sr_no += 1
                            xls.Item(sr_no, 0).SetValue(inc, Me.xlStyleNormal)
                            xls.Item(sr_no, 1).SetValue(dr.Item("gstin"), Me.xlStyleNormal)
                            xls.Item(sr_no, 2).SetValue(dr.Item("supplier_name"), Me.xlStyleNormal)
                            xls.Item(sr_no, 3).SetValue(dr.Item("bill_no"), Me.xlStyleNormal)
                            xls.Item(sr_no, 4).SetValue(dr.Item("bill_dt"), Me.xlStyleDate)
                            xls.Item(sr_no, 5).SetValue(dr.Item("taxable_value"), Me.xlStyleDouble)
                            xls.Item(sr_no, 6).SetValue(dr.Item("category_of_supplies"), Me.xlStyleNormal)
                            xls.Item(sr_no, 7).SetValue(dr.Item("hsncode"), Me.xlStyleNormal)
                            xls.Item(sr_no, 8).SetValue(dr.Item("cgst_amt"), Me.xlStyleDouble)
                            xls.Item(sr_no, 9).SetValue(dr.Item("sgst_amt"), Me.xlStyleDouble)
                            xls.Item(sr_no, 10).SetValue(dr.Item("igst_amt"), Me.xlStyleDouble)
                            xls.Item(sr_no, 11).SetValue(dr.Item("cess"), Me.xlStyleDouble)
                            xls.Item(sr_no, 12).SetValue(dr.Item("eligible_for_itc"), Me.xlStyleNormal)
                            xls.Item(sr_no, 13).SetValue(dr.Item("amount_of_itc"), Me.xlStyleDouble)
                        Next
                    End If
            End Select
            ret_val = True
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateExcelSheets]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ret_val = False
        Finally
            ' Clears the status text and progress bar whatever the outcome, so the next sheet
            ' starts from zero.
            Me.LBL_MSG.Text = ""
            Me.PBAR_CTRL.Position = 0
            xls = Nothing
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
        End Try
        Return ret_val
    End Function 'GENERATE SPREADSHEET PERIOD WISE

    ''' <summary>
    ''' get_purchase True selects inward bills and False selects outward bills; the where text goes
    ''' to the stored procedure as its only parameter, pWHERE.
    ''' </summary>
    Private Function GetData(ByVal get_purchase As Boolean, Optional for_annexture_b As Boolean = False) As DataTable
        Dim sql_dt As New DataTable
        Dim sqlstr As String = ""
        Dim sqlWhere As String = ""
        Try
            sqlWhere = GetWhere(get_purchase, for_annexture_b)
            Using MySqlDataAdapter1 As MySqlDataAdapter = New MySqlDataAdapter("GSTR_STMENT_1A", mysql_conn)
                ' The command waits as long as the connection timeout allows.
                MySqlDataAdapter1.SelectCommand.CommandTimeout = mysql_conn.ConnectionTimeout
                MySqlDataAdapter1.SelectCommand.CommandType = CommandType.StoredProcedure
                MySqlDataAdapter1.SelectCommand.Parameters.AddWithValue("pWHERE", sqlWhere)
                MySqlDataAdapter1.Fill(sql_dt)
            End Using
        Catch ex As Exception
            ' On error the message is shown and the error is passed on. The caller then treats
            ' that sheet as failed.
            XtraMessageBox.Show("[GetData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        End Try
        Return sql_dt
    End Function

    ''' <summary>
    ''' The whole name, prefix included, goes through the character replacements: with ac_year "AY"
    ''' and company name "x &amp; y.z", "STATEMENT-1A_AY_x &amp; y.z" becomes
    ''' "STATEMENT_1A_AY_x___y_z.xlsx".
    ''' </summary>
    Private Function GenerateFileName(AnnexureB As Boolean) As String
        Dim filename As String = ""
        Dim company_name As String = services.GetCompanyName(company_id, mysql_conn, "")
        Try
            If Not AnnexureB Then
                filename = "STATEMENT-1A_" & ac_year & "_" & company_name
                ' Slashes are dropped; commas, dots, spaces, hyphens, backslashes and ampersands
                ' become underscores. The extension is added after this step, so its dot survives.
                filename = filename.Replace(",", "_").Replace("/", "").Replace(".", "_").Replace(" ", "_").Replace("-", "_").Replace("\", "_").Replace("&", "_")
                filename += ".xlsx"
            Else
                filename = "ANNEXURE-B_" & ac_year & "_" & company_name
                filename = filename.Replace(",", "_").Replace("/", "").Replace(".", "_").Replace(" ", "_").Replace("-", "_").Replace("\", "_").Replace("&", "_")
                filename += ".xlsx"
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateFileName]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' If an error occurs, the message is shown and whatever was built so far, possibly an
        ' empty string, is returned.
        Return filename.Trim()
    End Function

    ''' <summary>
    ''' A failure here shows this message, then the message in GetData and then the one in
    ''' GenerateExcelSheets as the exception is passed up.
    ''' </summary>
    Private Function GetWhere(get_purchase As Boolean, for_annexture_b As Boolean) As String
        Dim ret_val As String = ""
        Try
            ret_val = " (billmaster.coid=" & company_id & ") "
            ' Dates are written as quoted yyyy/MM/dd text taken from the date boxes, and between
            ' includes both end dates.
            ret_val += "and (billmaster.billdate between '" & DateTime.Parse(Me.TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & DateTime.Parse(Me.TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') "
            If get_purchase Then

            End If
            ' The menu condition joins its parts with OR, so the outer parentheses keep the
            ' company and date filter applied to every part.
            ret_val += "and (" & GetPurchaseMenusTypes(get_purchase, for_annexture_b) & ")"
        Catch ex As Exception
            XtraMessageBox.Show("[GetWhere]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        End Try
        Return ret_val
    End Function

    ''' <summary>
    ''' Builds the menu type part of the filter. Menus in the 801 to 899 and 901 to 999 ranges are
    ''' split by menumaster.sw_gstr1: '0' sends them to the inward side and '1' to the outward side.
    ''' </summary>
    Private Function GetPurchaseMenusTypes(get_purchase As Boolean, for_annexture_b As Boolean) As String
        Dim ret_val As String = ""
        Try
            If get_purchase Then
                If Not for_annexture_b Then
                    ' Inward Statement 1A covers types 101 to 199, 1101 to 1199 and 601 to 699,
                    ' plus 801 to 899 and 901 to 999 when sw_gstr1 is '0'.
                    ret_val += "(billmaster.menutype between 101 and 199) or "
                    ret_val += "(billmaster.menutype between 1101 and 1199) or "
                    ret_val += "((billmaster.menutype between 601 and 699) or ((billmaster.menutype between 801 and 899) and (menumaster.sw_gstr1='0')) or ((billmaster.menutype between 901 and 999) and (menumaster.sw_gstr1='0')))"
                Else
                    ' SQL AND binds tighter than OR, so this groups as (not 601 to 699 and not 801
                    ' to 899 and 101 to 199), or 1101 to 1199, or (901 to 999 with sw_gstr1 '0').
                    ret_val += "(billmaster.menutype not between 601 and 699) and (billmaster.menutype not between 801 and 899) "
                    ret_val += "and (billmaster.menutype between 101 and 199) or (billmaster.menutype between 1101 and 1199) or ((billmaster.menutype between 901 and 999) and (menumaster.sw_gstr1='0')) "
                End If
                ' When this switch is on, menu types 6101 to 6199 are added as one more
                ' alternative.
                If Me.TS_HNSWINW.IsOn Then
                    ret_val += " or (billmaster.menutype between 6101 and 6199) "
                End If
                If Me.CHK_CMB_JOBMENU.Text.Trim.Length > 0 Then
                    Dim job_menus As New List(Of String)
                    ' Only parts that parse as whole numbers go into the IN list: an EditValue of
                    ' "12, 15,abc" gives "in (12,15)", and if no part parses, no job menu
                    ' condition is added.
                    For Each menu_part As String In CStr(Me.CHK_CMB_JOBMENU.EditValue).Split(","c)
                        Dim menu_no As Integer
                        If Integer.TryParse(menu_part.Trim(), menu_no) Then job_menus.Add(menu_no.ToString())
                    Next
                    If job_menus.Count > 0 Then
                        ret_val += " or (billmaster.menutype in (" & String.Join(",", job_menus) & ")) "
                    End If
                End If
            Else
                ' Outward bills cover types 201 to 299 and 701 to 799, plus 801 to 899 and 901 to
                ' 999 when sw_gstr1 is '1'.
                ret_val += "(billmaster.menutype between 201 and 299) or "            ''Sales
                ret_val += "((billmaster.menutype between 701 and 799) or ((billmaster.menutype between 901 and 999) and (menumaster.sw_gstr1='1')) or ((billmaster.menutype between 801 and 899) and (menumaster.sw_gstr1='1')))"
            End If
        Catch ex As Exception
            ' Unlike GetWhere, this does not rethrow, so the caller gets whatever text was built
            ' before the error.
            XtraMessageBox.Show("[GetPurchaseMenusTypes]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret_val
    End Function


    ''' <summary>
    ''' The switch and its label are enabled only while Statement 1A is the selected report type.
    ''' </summary>
    Private Sub RB_REPO_TYPE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RB_REPO_TYPE.SelectedIndexChanged
        Me.TS_INC_SERVCE1A.Enabled = Me.RB_REPO_TYPE.SelectedIndex = 0
        Me.LabelControl5.Enabled = Me.RB_REPO_TYPE.SelectedIndex = 0

    End Sub
End Class
