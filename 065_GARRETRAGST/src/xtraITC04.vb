' Builds the ITC-04 return for one company and the chosen months, either as a report preview
' through the printer component or as an Excel file filled from a template. The constructor opens
' one MySQL connection that every query shares, and xShow then stores the company, year and user
' and fills the selection controls. On export, UpdateHandWorkData runs first and GenerateExcel
' then loads the template and calls GenerateExcelSheets for each sheet. Each sheet's rows come
' from GetData, which joins the GetWhere, GetHaving and GetGroupBy fragments into a stored
' procedure call, and each row is reworked by UpdateMfgJWTransaction or UpdateJWMfgTransaction
' before its cells are written. CloseMe releases the helpers and closes the connection.
Imports MySql.Data.MySqlClient
Imports C1.C1Excel
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports GARRETRA.Validators.verify
Imports GARRETRA.Printer.Enumerations

Public Class xtraITC04
    ''' <summary>
    ''' Single connection opened in the constructor and passed to every helper, adapter and printer
    ''' call; only CloseMe closes it.
    ''' </summary>
    Dim _CONN As MySqlConnection
    Dim _COMON As GARRETRA.Common.comfunc
    Dim _CTRLBIND As GARRETRA.Common.ControlBindings
    Dim _Services As RaldaDor.Services.Fetch
    Dim _CompanyID As Integer
    Dim _VALIDATOR As GARRETRA.Validators.verify
    Dim _Printer As GARRETRA.Printer.Printer
    ''' <summary>
    ''' Full template path, set in the constructor from the application folder; the export button
    ''' checks that it exists before doing any work.
    ''' </summary>
    Dim ITC04Template As String = ""
    Dim _acyear As String = ""
    ''' <summary>
    ''' These styles are created again for each export by GenerateExcel, because each one is built
    ''' against the workbook it formats; GenerateExcelSheets reads them when it writes cells.
    ''' </summary>
    Dim xlStyleNormal As C1.C1Excel.XLStyle
    Dim xlStyleDouble As C1.C1Excel.XLStyle
    Dim xlStyleInteger As C1.C1Excel.XLStyle
    Dim xlStyleDate As C1.C1Excel.XLStyle
    Dim xlStyleDateDiff As C1.C1Excel.XLStyle
    Dim _USERID As Integer

    Public Sub New(database As String)
        'This call is required by the designer.

        Me.InitializeComponent()
        ITC04Template = My.Application.Info.DirectoryPath & "\Reports\gstr1_tmplte\itc4_tmplte.xls"
        _Services = New RaldaDor.Services.Fetch(database)
        _COMON = New GARRETRA.Common.comfunc
        _CTRLBIND = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify
        ' The connection string comes from the fetch service built for the database name passed
        ' in.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' Must be called after construction. It stores the company, year and user that SetCtrls, the
    ''' HOME sheet and GenerateFileName read later. If SetCtrls reports a failure, the form is
    ''' closed and never shown.
    ''' </summary>
    Public Sub xShow(parent As Form, CompanyID As Integer, acyear As String, userid As Integer)
        Me.MdiParent = parent
        Me.Text = "GST Return - ITC-04"
        _CompanyID = CompanyID
        _acyear = acyear
        _USERID = userid
        If Me.SetCtrls Then
            Me.Show()
        Else
            Me.CloseMe()
        End If

    End Sub
    ''' <summary>
    ''' Reached from a failed constructor and from every form close. The inner Try swallows any
    ''' error while releasing fields, so the Finally block always gets to the connection. The
    ''' connection is closed and disposed only when it is not already in the Closed state.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Try
                _Services = Nothing
                _COMON = Nothing
                _CTRLBIND = Nothing
                _Printer = Nothing
                _VALIDATOR = Nothing
                xlStyleNormal = Nothing
                xlStyleDouble = Nothing
                xlStyleDate = Nothing
                xlStyleDateDiff = Nothing
                Me.Dispose(True)
                GC.SuppressFinalize(Me)
            Catch ex As Exception
            End Try
        Finally
            If Not IsNothing(_CONN) Then
                If ((_CONN.State <> ConnectionState.Closed)) Then
                    _CONN.Close()
                    _CONN.Dispose()
                End If
            End If
        End Try
    End Sub
    Private Sub xtraGSTR1_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Me.CloseMe()
    End Sub
    ''' <summary>
    ''' Returns True only when every binding call completes; the first exception shows its message
    ''' and leaves the result False, and xShow then closes the form.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim _Return As Boolean = False
        Try
            PBAR_CTRL.EditValue = 0
            ' Tab headers are hidden, so pages change only through code: the preview moves to page
            ' 1, and the back button or Escape returns to page 0.
            TAB_CTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            TAB_CTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            _CTRLBIND.SetMonthNameCheckedCombo(CMB_MONTHS, False, False)
            _CTRLBIND.SetCompanyCmbList(CMB_COMPANY, _CONN, _CompanyID, "")
            ' The outward and inward lists are filled for this user; their EditValue later goes as
            ' is into the MenuType IN lists in GetWhere (outward for HOME and TABLE 4, inward for
            ' TABLE 5A).
            _CTRLBIND.SetMenuCheckedCmbList(CMB_OUTWARD, _CONN, 14, _USERID, False, False)
            _CTRLBIND.SetMenuCheckedCmbList(CMB_INWARD, _CONN, 15, _USERID, False, False)

            _Return = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _Return
    End Function
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shortcuts act only when no Shift, Ctrl or Alt key is held. On page 0, F5 previews, F6
    ''' exports and F9 closes; on page 1, Escape goes back.
    ''' </summary>
    Private Sub xtraGSTR1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If TAB_CTRL.SelectedTabPageIndex = 0 Then
            If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F5 Then
                BTN_PREVIEW.PerformClick()
            End If
            If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F9 Then
                BTN_CLOSE.PerformClick()
            End If
            If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F6 Then
                BTN_EXP_GSTR1.PerformClick()
            End If
        End If
        If TAB_CTRL.SelectedTabPageIndex = 1 Then
            If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.Escape Then
                BTN_BACK.PerformClick()
            End If
        End If
    End Sub
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
    End Sub
    ''' <summary>
    ''' A new printer is configured only when pbuttoncall is True and page 0 is showing. Otherwise
    ''' the printer from an earlier call is reused, and if none exists yet nothing is printed. A
    ''' blank month selection stops the method with a prompt.
    ''' </summary>
    Private Sub GeneratePreview(ByVal pbuttoncall As Boolean)
        Try
            If CMB_MONTHS.Text.Trim.Length > 0 Then
                If pbuttoncall Then
                    If TAB_CTRL.SelectedTabPageIndex = 0 Then
                        _Printer = New GARRETRA.Printer.Printer(_CONN, CType(80, GARRETRA.Common.Enumerations.PRINTMODEL), 0, 0, _CompanyID)
                        _Printer.ReportEmailBody = "We are sending ITC-04 for your verification"
                        _Printer.ReportEmailSubject = "ITC-04"
                        ' The selected companies parameter is the single ID resolved from the
                        ' company combo text, converted to a string.
                        _Printer.ReportParamSelectedCompanies = CStr(_COMON.GetCompanyID(CMB_COMPANY.Text, _CONN, ""))
                        _Printer.ReportParamTitle = " "
                        _Printer.ReportParamPeriod = GetPeriod()
                        _Printer.ReportParamWhere = ""
                        _Printer.ReportParamHaving = " "
                        _Printer.ReportProgressBar = PBAR_CTRL
                        _Printer.ReportParamEntryDateWise = False
                    End If
                End If
                If Not IsNothing(_Printer) Then
                    ' The preview is drawn into SASPREVIEW; only a successful print switches to
                    ' page 1 and focuses the viewer.
                    If _Printer.ReportPrint(Me.MdiParent, CType(1, GARRETRA.Common.Enumerations.PrintMethod), SASPREVIEW, True, 1) Then
                        TAB_CTRL.SelectedTabPageIndex = 1
                        SASPREVIEW.Focus()
                    End If
                End If
            Else
                XtraMessageBox.Show("Select Month.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                CMB_MONTHS.Select()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GeneratePreview]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Prefixes the month combo text as shown, for example "April" gives "FOR MONTH OF April"; an
    ''' exception returns an empty string.
    ''' </summary>
    Private Function GetPeriod() As String
        Dim _Return As String = ""

        Try

            _Return = "FOR MONTH OF " & CMB_MONTHS.Text
        Catch ex As Exception
            _Return = ""
            XtraMessageBox.Show("[GetPeriod]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
        Return _Return
    End Function
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        TAB_CTRL.SelectedTabPageIndex = 0
        CMB_MONTHS.Select()
    End Sub
    ''' <summary>
    ''' Needs a month and the template file. UpdateHandWorkData runs before GenerateExcel so the
    ''' stored procedures read the updated btrans rows. That update is kept even if the export later
    ''' fails or the save dialog is cancelled.
    ''' </summary>
    Private Sub BTN_EXP_GSTR1_Click(sender As Object, e As EventArgs) Handles BTN_EXP_GSTR1.Click
        If CMB_MONTHS.Text.Trim.Length > 0 Then
            If System.IO.File.Exists(ITC04Template) Then
                Me.UpdateHandWorkData()
                If GenerateExcel() Then
                End If
            Else
                XtraMessageBox.Show("ITC-04 Excel Template file (ITC4_TMPLTE.XLS) not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            XtraMessageBox.Show("Select Month.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            CMB_MONTHS.Select()
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when every template sheet was filled and processing reached the save step.
    ''' A cancelled dialog still returns True. Any exception returns False.
    ''' </summary>
    Private Function GenerateExcel() As Boolean
        Dim _Return As Boolean = False
        Dim _XLBook As New C1.C1Excel.C1XLBook
        Try
            Me.Cursor = Cursors.WaitCursor
            BTN_EXP_GSTR1.Enabled = False
            ' The wait cursor, the disabled button and the refresh keep the user from starting a
            ' second export while this one runs. The Finally block undoes all three.
            Me.Refresh()


            xlStyleNormal = New XLStyle(_XLBook)
            xlStyleDouble = New XLStyle(_XLBook)
            xlStyleDate = New XLStyle(_XLBook)
            xlStyleInteger = New XLStyle(_XLBook)
            xlStyleDateDiff = New XLStyle(_XLBook)

            xlStyleNormal.Font = New Font("Times New Roman", 10, FontStyle.Regular)
            xlStyleDouble.Font = New Font("Times New Roman", 10, FontStyle.Regular)
            xlStyleDate.Font = New Font("Times New Roman", 10, FontStyle.Regular)
            xlStyleInteger.Font = New Font("Times New Roman", 10, FontStyle.Regular)
            ' The DateDiff style is bold 11 point white on red, unlike the 10 point regular font
            ' of the other styles.
            xlStyleDateDiff.Font = New Font("Times New Roman", 11, FontStyle.Bold)

            xlStyleDateDiff.BackColor = Color.Red
            xlStyleDateDiff.ForeColor = Color.White
            xlStyleDouble.Format = "0.00"
            xlStyleDate.Format = "dd/MM/yyyy"
            xlStyleInteger.Format = "0"

            ' The template's sheet names decide what is written. A sheet other than HOME, TABLE 4
            ' or TABLE 5A gets an empty table from GetData and is saved as the template has it.
            _XLBook.Load(ITC04Template)

            ' _Return is set True after each successful sheet. The first failure sets it False and
            ' jumps to GoExit, and the Finally block still disposes the book and restores the
            ' button. A template with no sheets leaves it False, so no save dialog appears.
            For Each xlsheet As XLSheet In _XLBook.Sheets
                If Not Me.GenerateExcelSheets(_XLBook, xlsheet.Name) Then
                    _Return = False
                    GoTo GoExit
                End If
                _Return = True
            Next
            If _Return Then
                Using SFDlg As New SaveFileDialog
                    SFDlg.Filter = "Excel 97-2003 |*.xls"
                    SFDlg.Title = "Save ITC-04 Excel File"
                    ' Suggested name from GenerateFileName; the user can change it in the dialog.
                    SFDlg.FileName = GenerateFileName()
                    If SFDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                        If SFDlg.FileName.Trim.Length > 0 Then
                            _XLBook.Save(SFDlg.FileName)
                            If XtraMessageBox.Show("ITC-04 has been generated successfully." & vbCrLf & "Do you want to open this ITC-04 excel file?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                _COMON.StartExcelApplicationProcess(SFDlg.FileName)
                            End If
                        Else
                            XtraMessageBox.Show("Invalid file name.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End Using
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateExcel]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _Return = False
        Finally
            ' The book is disposed after every attempt, so the style fields built against it are
            ' not reused by the next export.
            _XLBook.Dispose()
            BTN_EXP_GSTR1.Enabled = True
            Me.Refresh()
            Me.Cursor = Cursors.Default
        End Try
GoExit:
        Return _Return
    End Function
    ''' <summary>
    ''' Copies pur_bill_id into out_bill_id on every btrans row whose menu_type is in the 6101 to
    ''' 6199 range, for all companies and dates, not only the selected ones. Errors are shown but
    ''' not rethrown, so the export still goes on.
    ''' </summary>
    Private Sub UpdateHandWorkData()
        Dim _SqlCmd As String = ""
        Try
            _SqlCmd = "update btrans set out_bill_id=pur_bill_id where (menu_type between 6101 and 6199); commit;"
            _COMON.ExecuteQry(_SqlCmd, _CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateHandWorkData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Fills one sheet by name and returns True when no exception occurred, including when the
    ''' query returns no rows. The progress bar maximum is the row count and is advanced once per
    ''' written row.
    ''' </summary>
    Private Function GenerateExcelSheets(ByVal xlbook As C1XLBook, ByVal xlsheetname As String) As Boolean
        Dim _Return As Boolean = False
        Dim dt As New DataTable
        Dim xlSheet As C1.C1Excel.XLSheet
        ' Row indexes are incremented before each write. HOME therefore writes at index 4, and the
        ' two tables reset to 5 so their first data row lands at index 6.
        Dim indexrow As Int32 = 3
        Dim comid As Integer = _COMON.GetCompanyID(CMB_COMPANY.Text, _CONN, "")
        Dim cyear As Integer = _VALIDATOR.GetCompanyPediodStart(comid, _CONN, 0, "").Year
        Dim bill_id As Integer = 0
        Try
            PBAR_CTRL.EditValue = 0
            xlSheet = xlbook.Sheets.Item(xlsheetname)
            dt = GetData(xlsheetname)
            If dt.Rows.Count > 0 Then
                PBAR_CTRL.Properties.Maximum = dt.Rows.Count
                Select Case xlsheetname.ToUpper
                    Case "HOME"
                        ' Only the first row is used (Exit For): the company GSTIN, the literal
                        ' "No" and the year passed to xShow.
                        For Each dr As DataRow In dt.Rows
                            indexrow += 1
                            xlSheet(indexrow, 1).SetValue(dr("COMP_GSTIN"), xlStyleNormal)
                            xlSheet(indexrow, 3).SetValue("No", xlStyleNormal)
                            xlSheet(indexrow, 5).SetValue(_acyear, xlStyleNormal)
                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                            Exit For
                        Next
                    Case "TABLE 4"
                        indexrow = 5
                        For Each dr As DataRow In dt.Rows
                            indexrow += 1
                            ' UpdateMfgJWTransaction overwrites DESC_GOODS, UQC, QTY, TABLE_VLUE
                            ' and the three tax rates on dr. It must run before the cells below
                            ' read those columns.
                            bill_id = dr("BILLID")
                            Call UpdateMfgJWTransaction(bill_id, dr)
                            xlSheet(indexrow, 1).SetValue(dr("PARTY_GSTIN"), xlStyleNormal)
                            xlSheet(indexrow, 2).SetValue(dr("PARTY_STATE"), xlStyleNormal)
                            ' Every row gets the constant "Non SEZ" here and the action "ADD" in
                            ' column 15.
                            xlSheet(indexrow, 3).SetValue("Non SEZ", xlStyleNormal)
                            xlSheet(indexrow, 4).SetValue(dr("CHALN_NO"), xlStyleNormal)
                            xlSheet(indexrow, 5).SetValue(dr("CHALN_DT"), xlStyleDate)
                            xlSheet(indexrow, 6).SetValue(dr("TYPE_GOODS"), xlStyleNormal)
                            xlSheet(indexrow, 7).SetValue(dr("DESC_GOODS"), xlStyleNormal)
                            xlSheet(indexrow, 8).SetValue(dr("UQC"), xlStyleNormal)
                            xlSheet(indexrow, 9).SetValue(dr("QTY"), xlStyleDouble)
                            xlSheet(indexrow, 10).SetValue(dr("TABLE_VLUE"), xlStyleDouble)
                            xlSheet(indexrow, 11).SetValue(dr("IGST_RATE"), xlStyleDouble)
                            xlSheet(indexrow, 12).SetValue(dr("CGST_RATE"), xlStyleDouble)
                            xlSheet(indexrow, 13).SetValue(dr("SGST_RATE"), xlStyleDouble)
                            xlSheet(indexrow, 14).SetValue(dr("CESS"), xlStyleDouble)
                            xlSheet(indexrow, 15).SetValue("ADD", xlStyleNormal)
                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                        Next
                    Case "TABLE 5A"
                        indexrow = 5
                        Dim tmpno As Integer = 0
                        For Each dr As DataRow In dt.Rows
                            indexrow += 1
                            bill_id = dr("BILLID")
                            ' UpdateJWMfgTransaction sets UQC and QTY according to the quantity
                            ' checkboxes before the cells are written.
                            Call UpdateJWMfgTransaction(bill_id, dr)
                            xlSheet(indexrow, 1).SetValue(dr("PARTY_GSTIN"), xlStyleNormal)
                            xlSheet(indexrow, 2).SetValue(dr("PARTY_STATE"), xlStyleNormal)
                            ' When CHK_SHOW_ORIGINAL is unchecked, the original challan number and
                            ' date are written as empty strings instead of the stored values.
                            If CHK_SHOW_ORIGINAL.Checked = True Then
                                xlSheet(indexrow, 3).SetValue(dr("ORG_CHALN_NO"), xlStyleNormal)
                                xlSheet(indexrow, 4).SetValue(dr("ORG_CHALN_DT"), xlStyleDate)
                            Else
                                xlSheet(indexrow, 3).SetValue("", xlStyleNormal)
                                xlSheet(indexrow, 4).SetValue("", xlStyleNormal)
                            End If
                            xlSheet(indexrow, 5).SetValue(dr("PREMI_JOB_NO"), xlStyleNormal)
                            xlSheet(indexrow, 6).SetValue(dr("PREMI_JOB_DT"), xlStyleDate)
                            xlSheet(indexrow, 7).SetValue(dr("NTUR_TRANS"), xlStyleNormal)
                            xlSheet(indexrow, 8).SetValue(dr("DESC_GOODS"), xlStyleNormal)
                            xlSheet(indexrow, 9).SetValue(dr("UQC"), xlStyleNormal)
                            xlSheet(indexrow, 10).SetValue(dr("QTY"), xlStyleDouble)
                            ' Column 11 repeats the UQC value as the unit for the short quantity
                            ' in column 12.
                            xlSheet(indexrow, 11).SetValue(dr("UQC"), xlStyleNormal)
                            xlSheet(indexrow, 12).SetValue(dr("SHORT_QTY"), xlStyleDouble)
                            xlSheet(indexrow, 13).SetValue("ADD", xlStyleNormal)
                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                        Next
                End Select
            End If
            _Return = True
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateExcelSheets]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _Return = False
        Finally
            xlSheet = Nothing
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
            PBAR_CTRL.EditValue = 0
        End Try
        Return _Return
    End Function
    ''' <summary>
    ''' Sums pcs, qty and amount from btrans for this billtransid; grouping by that one ID yields at
    ''' most one row. With no matching rows, d keeps the stored procedure values. Failures are
    ''' signalled by rethrowing; the Boolean result is not used by the caller.
    ''' </summary>
    Private Function UpdateMfgJWTransaction(ByVal billid As Integer, ByVal d As DataRow) As Boolean
        Dim _Return As Boolean = False
        Dim _SqlCmd As String = ""
        Dim _dt As New DataTable
        Dim _Amount As Double = 0
        Dim _IGSTRATE As Double = 0
        Dim _SGSTRATE As Double = 0
        Dim _CGSTRATE As Double = 0
        ' These conversions run before the Try, so a value that cannot become a String propagates
        ' to GenerateExcelSheets without this method's message.
        Dim _FROM_STATE As String = d("COMP_STATE")
        Dim _TO_STATE As String = d("PARTY_STATE")
        Try
            _SqlCmd = "select desc1,per,sum(pcs) as pcs,sum(qty) as qty,sum(amount) as amount " _
                        & "from btrans where (billtransid=" & billid & ") group by billtransid;"

            _dt = _COMON.GetData(_SqlCmd, _CONN, False)
            For Each dr As DataRow In _dt.Rows
                d("DESC_GOODS") = dr.Item("desc1").ToString.ToUpper.Trim
                ' A per of "P", after trimming and upper-casing, reports summed pieces; any other
                ' value, including blank, reports the summed qty as METERS.
                Select Case dr.Item("per").ToString.Trim.ToUpper
                    Case "P"
                        d("UQC") = "PIECES"
                        d("QTY") = dr.Item("pcs")
                    Case Else
                        d("UQC") = "METERS"
                        d("QTY") = dr.Item("qty")
                End Select
                _Amount = dr.Item("amount")
                d("TABLE_VLUE") = _Amount
                ' The state names are compared as exact strings. For example, COMP_STATE "X" and
                ' PARTY_STATE "Y" give IGST 5 with CGST and SGST 0, while equal states give IGST 0
                ' with CGST 2.5 and SGST 2.5.
                If _FROM_STATE <> _TO_STATE Then
                    _IGSTRATE = 5
                    _CGSTRATE = 0
                    _SGSTRATE = 0
                Else
                    _IGSTRATE = 0
                    _CGSTRATE = 2.5
                    _SGSTRATE = 2.5
                End If
                d("IGST_RATE") = _IGSTRATE
                d("CGST_RATE") = _CGSTRATE
                d("SGST_RATE") = _SGSTRATE
                ' Marks the edited row unchanged; the new values stay readable for the cell writes
                ' that follow.
                d.AcceptChanges()
            Next
        Catch ex As Exception
            _Return = False
            XtraMessageBox.Show("[UpdateMfgJWTransaction]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        Finally
            If Not IsNothing(_dt) Then
                _dt.Dispose()
            End If
        End Try
        Return _Return
    End Function
    ''' <summary>
    ''' Chooses the unit and quantity from two checkboxes. CHK_QTY_ONLY forces METERS with ACTUL_QTY
    ''' whatever per says. Otherwise, with CHK_QTY_CON off, per "P" uses PCS and any other per keeps
    ''' the stored QTY labelled METERS. With CHK_QTY_CON on, per "P" uses ACTUL_PCS and any other
    ''' per uses ACTUL_QTY.
    ''' </summary>
    Private Function UpdateJWMfgTransaction(ByVal billid As Integer, ByVal d As DataRow) As Boolean
        Dim _Return As Boolean = False
        Dim _SqlCmd As String = ""
        Dim _dt As New DataTable
        ' These reads run before the Try, so a missing or non-numeric MENU_TYPE or OUT_BILL_ID
        ' propagates to the caller directly.
        Dim menu_type As Integer = d("MENU_TYPE")
        Dim outbill_id As Integer = d("OUT_BILL_ID")
        Try
            If CHK_QTY_ONLY.Checked = False Then
                If CHK_QTY_CON.Checked = False Then
                    Select Case d.Item("per").ToString.Trim.ToUpper
                        Case "P"
                            d("UQC") = "PIECES"
                            d("QTY") = d.Item("PCS")
                        Case Else
                            d("UQC") = "METERS"
                    End Select
                Else
                    Select Case d.Item("per").ToString.Trim.ToUpper
                        Case "P"
                            d("UQC") = "PIECES"
                            d("QTY") = d.Item("ACTUL_PCS")
                        Case Else
                            d("UQC") = "METERS"
                            d("QTY") = d.Item("ACTUL_QTY")
                    End Select
                End If
            Else
                d("UQC") = "METERS"
                d("QTY") = d.Item("ACTUL_QTY")
            End If
            d.AcceptChanges()
        Catch ex As Exception
            _Return = False
            XtraMessageBox.Show("[UpdateJWMfgTransaction]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        Finally
            If Not IsNothing(_dt) Then
                _dt.Dispose()
            End If
        End Try
        Return _Return
    End Function
    ''' <summary>
    ''' Builds the WHERE text sent as ST_WHERE. For comid 3 and months "4,5", it starts "
    ''' (billmaster.coid in (3))  and month(billmaster.billdate) in (4,5) ". The period range keeps
    ''' a month number from matching bills outside the company's period. An unknown sheet name
    ''' returns an empty string.
    ''' </summary>
    Private Function GetWhere(ByVal sheetname As String) As String
        Dim _Return As String = ""
        ' The company ID and period bounds are looked up before the Try, so their failures reach
        ' GetData unhandled here.
        Dim comid As Integer = _COMON.GetCompanyID(CMB_COMPANY.Text, _CONN, "")
        Dim dstart As DateTime = _VALIDATOR.GetCompanyPediodStart(comid, _CONN, 0, "")
        Dim dend As DateTime = _VALIDATOR.GetCompanyPediodEnd(comid, _CONN, 0, "")
        Try
            Select Case sheetname.ToUpper
                Case "HOME"
                    _Return = " (billmaster.coid in (" & comid & ")) "
                    ' EditValue of the month combo goes straight into the IN list; callers check
                    ' first that the month text is not blank.
                    _Return &= " and month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ") "
                    _Return &= " and (billmaster.billdate between '" & dstart.ToString("yyyy/MM/dd") & "' and '" & dend.ToString("yyyy/MM/dd") & "') "
                    ' HOME and TABLE 4 use the same filter, so HOME's single row comes from the
                    ' same result set as TABLE 4.
                    _Return &= " and (billmaster.MenuType in (" & CMB_OUTWARD.EditValue & ")) "
                Case "TABLE 4"
                    _Return = " (billmaster.coid in (" & comid & ")) "
                    _Return &= " and month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ") "
                    _Return &= " and (billmaster.billdate between '" & dstart.ToString("yyyy/MM/dd") & "' and '" & dend.ToString("yyyy/MM/dd") & "') "
                    _Return &= " and (billmaster.MenuType in (" & CMB_OUTWARD.EditValue & ")) "
                Case "TABLE 5A"
                    _Return = " (billmaster.coid in (" & comid & ")) "
                    _Return &= " and month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ") "
                    _Return &= " and (billmaster.billdate between '" & dstart.ToString("yyyy/MM/dd") & "' and '" & dend.ToString("yyyy/MM/dd") & "') "
                    _Return &= " and (billmaster.MenuType in (" & CMB_INWARD.EditValue & ")) "
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateExcelSheets]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _Return
    End Function
    ''' <summary>
    ''' Only TABLE 5A gets a HAVING clause, a lower bound on out_date; every other sheet gets an
    ''' empty string.
    ''' </summary>
    Private Function GetHaving(ByVal sheetname As String) As String
        Dim _Return As String = ""

        Try
            Select Case sheetname.ToUpper

                Case "TABLE 5A"

                    _Return = " having (out_date>='2017/07/01') "
            End Select

        Catch ex As Exception
            XtraMessageBox.Show("[GetHaving]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _Return = ""
        End Try
        Return _Return
    End Function
    ''' <summary>
    ''' Only TABLE 5A is grouped, by inw_tr_id; the other sheets pass an empty string.
    ''' </summary>
    Private Function GetGroupBy(ByVal sheetname As String) As String
        Dim _Return As String = ""

        Try
            Select Case sheetname.ToUpper

                Case "TABLE 5A"

                    _Return = " group by inw_tr_id "
            End Select

        Catch ex As Exception
            XtraMessageBox.Show("[GetGroupBy]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _Return = ""
        End Try
        Return _Return
    End Function
    ''' <summary>
    ''' Maps the sheet name to a stored procedure: HOME and TABLE 4 share ITC04_MFG_TO_JW, and TABLE
    ''' 5A uses ITC04_JW_TO_MFG. Any other name returns an empty table without a query. The SQL
    ''' fragments are passed as string parameters, and period and title are given a single space.
    ''' </summary>
    Private Function GetData(ByVal sheetname As String) As DataTable
        Dim dt As New DataTable
        Dim spName As String = ""
        Dim sqlWhere As String = GetWhere(sheetname)
        Dim _Having As String = GetHaving(sheetname)
        Dim _GroupBy As String = GetGroupBy(sheetname)
        Try
            Select Case sheetname.ToUpper
                Case "HOME", "TABLE 4"
                    spName = "ITC04_MFG_TO_JW"
                Case "TABLE 5A"
                    spName = "ITC04_JW_TO_MFG"
            End Select

            If spName.Trim.Length > 0 Then
                Using MDA As New MySqlDataAdapter(spName, _CONN)
                    ' The command timeout is set to the connection's timeout value.
                    MDA.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                    MDA.SelectCommand.CommandType = CommandType.StoredProcedure
                    MDA.SelectCommand.Parameters.AddWithValue("ST_WHERE", sqlWhere)
                    MDA.SelectCommand.Parameters.AddWithValue("ST_PERIOD", " ")
                    MDA.SelectCommand.Parameters.AddWithValue("ST_REPTITLE", " ")
                    MDA.SelectCommand.Parameters.AddWithValue("ST_HAVING", _Having)
                    MDA.SelectCommand.Parameters.AddWithValue("ST_GROUPBY", _GroupBy)
                    MDA.Fill(dt)
                End Using
            End If
        Catch ex As Exception
            ' After the message, the exception is rethrown so GenerateExcelSheets reports the
            ' sheet as failed.
            XtraMessageBox.Show("[GenerateExcel]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' For year "Y1", month "April" and company "AB &amp; CD.", the dot, spaces and ampersand
    ''' become underscores, giving "ITC04_Y1_April_AB___CD_.xls". Slashes are removed, and the
    ''' extension is appended after the dot replacement so it is kept.
    ''' </summary>
    Private Function GenerateFileName() As String
        Dim _Return As String = ""
        Try
            _Return = "ITC04_" & _acyear & "_" & CMB_MONTHS.Text & "_" & CMB_COMPANY.Text
            _Return = _Return.Replace(",", "_").Replace("/", "").Replace(".", "_").Replace(" ", "_").Replace("-", "_").Replace("\", "_").Replace("&", "_")
            _Return = _Return & ".xls"
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateFileName]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _Return.Trim
    End Function
End Class
