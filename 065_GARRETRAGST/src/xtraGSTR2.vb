' Produces a GSTR-2 return for one company and the months checked in CMB_MONTHS, either as a print
' preview through Printer.Printer or as an Excel workbook filled from a template. The constructor
' opens one MySQL connection that every query in the form shares until CloseMe closes it; xShow
' stores the company and year and fills the controls before the form appears. Export runs
' GenerateExcel, which loads the template and hands each sheet to GenerateExcelSheets; that asks
' GetData for rows, and GetData picks a stored procedure by sheet name and passes it filter,
' grouping and having text from GetWhere, GetGroupBy and GetHaving. For the HSNSUM sheet,
' ArrangeHSNTaxData then overwrites each written row: it runs three per-HSN queries and writes the
' first total minus the other two.
Imports DevExpress.XtraEditors
Imports GARRETRA.Common

Public Class xtraGSTR2
    ''' <summary>
    ''' The single connection opened in the constructor; every query, adapter and helper call in the
    ''' form runs on it, and only CloseMe closes it.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _COMON As GARRETRA.Common.comfunc
    Private _CTRLBIND As ControlBindings
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Company passed to xShow; it preselects the company combo, goes to the Printer constructor
    ''' and supplies the period for the preview filter.
    ''' </summary>
    Private _CompanyID As Integer
    Private _VALIDATOR As GARRETRA.Validators.verify
    ''' <summary>
    ''' Built afresh by each preview request made on page 0; GeneratePreview prints whatever
    ''' instance is held here, so a call that does not build one reuses the previous report
    ''' settings.
    ''' </summary>
    Private _Printer As Printer.Printer
    ''' <summary>
    ''' Full path under the executable's folder; export stops with a message when this file does not
    ''' exist, and every export loads its workbook from here.
    ''' </summary>
    Private GSTR2Template As String = ""
    ''' <summary>
    ''' Year text passed to xShow; it is used only to build the default export file name.
    ''' </summary>
    Private _acyear As String = ""
    ''' <summary>
    ''' Cell styles are recreated for each export in GenerateExcel, bound to that export's workbook,
    ''' and shared by GenerateExcelSheets and ArrangeHSNTaxData while they write cells.
    ''' </summary>
    Private xlStyleNormal As C1.C1Excel.XLStyle
    Private xlStyleDouble As C1.C1Excel.XLStyle
    Private xlStyleInteger As C1.C1Excel.XLStyle
    Private xlStyleDate As C1.C1Excel.XLStyle

    ''' <summary>
    ''' Controls must exist before anything else, so InitializeComponent runs first; the connection
    ''' string comes from the Fetch service for the given database. If the connection cannot open,
    ''' the error is shown and CloseMe disposes the form inside the constructor, so the caller gets
    ''' back a form that is already disposed.
    ''' </summary>
    Public Sub New(ByVal database As String)
        InitializeComponent()
        GSTR2Template = My.Application.Info.DirectoryPath & "\Reports\gstr1_tmplte\gstr2_tmplte.xlsx"
        _Services = New RaldaDor.Services.Fetch(database)
        _COMON = New GARRETRA.Common.comfunc
        _CTRLBIND = New GARRETRA.Common.ControlBindings
        _VALIDATOR = New GARRETRA.Validators.verify
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub


    ''' <summary>
    ''' Entry point after construction. The company and year are stored before SetCtrls because
    ''' SetCtrls uses _CompanyID to preselect the company. The form is shown as an MDI child only
    ''' when every control was set up; otherwise it is closed.
    ''' </summary>
    Public Sub xShow(ByVal parent As Form, ByVal CompanyID As Integer, ByVal acyear As String)
        Me.MdiParent = parent
        Me.Text = "GST Return - GSTR-2"
        _CompanyID = CompanyID
        _acyear = acyear
        If SetCtrls() Then
            Me.Show()
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Releases the helpers, styles and form, then closes the connection in the Finally block, so
    ''' the connection is closed even when disposing the form throws. Reached from FormClosing and
    ''' from the constructor and xShow failure paths. Any exception from the inner block is
    ''' swallowed without a message.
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
                ' SuppressFinalize follows the explicit Dispose so the finalizer does not run for
                ' this form afterwards.
                Me.Dispose(True)
                GC.SuppressFinalize(Me)
            Catch ex As Exception

            End Try
        Finally
            If Not IsNothing(_CONN) Then
                ' The connection is closed and disposed only when its state is not Closed; a
                ' connection that never opened is left as it is.
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close()
                    _CONN.Dispose()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every close of the form, whether it comes from BTN_CLOSE, the F9 shortcut or the
    ''' window's own close box, and routes all of them through CloseMe.
    ''' </summary>
    Private Sub xtraGSTR1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Returns True only when all setup steps finish without an exception. Tab headers are hidden,
    ''' so the user moves between page 0 (selection) and page 1 (preview) only through code:
    ''' GeneratePreview moves forward, and BTN_BACK or Escape moves back.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim bSetCtrls As Boolean = False
        Try
            Me.PBAR_CTRL.EditValue = 0
            Me.TAB_CTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.[False]
            Me.TAB_CTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[False]
            ' Index 1 is the default. It makes GetData send ST_HSN_QTY "1" and makes
            ' GenerateHSNSummary use the qty column with a MTR-METER fallback unit; index 0
            ' switches both to pieces.
            Me.CMB_HSNSUM.SelectedIndex = 1
            _CTRLBIND.SetMonthNameCheckedCombo(Me.CMB_MONTHS, False, False)
            ' Later code turns the combo text back into an id with GetCompanyID, so the export
            ' filters on whichever company is selected here rather than on _CompanyID.
            _CTRLBIND.SetCompanyCmbList(Me.CMB_COMPANY, _CONN, _CompanyID, "")
            bSetCtrls = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bSetCtrls
    End Function

    Private Sub BTN_CLOSE_Click(sender As System.Object, e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shortcuts fire only when no Shift, Ctrl or Alt key is held, and the set that applies depends
    ''' on the visible page. On page 0, F5 previews, F6 exports to Excel and F9 closes; on page 1,
    ''' Escape returns to page 0. They work by clicking the buttons, so the click handlers' checks
    ''' apply unchanged.
    ''' </summary>
    Private Sub xtraGSTR1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If Me.TAB_CTRL.SelectedTabPageIndex = 0 Then
            If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F5 Then
                BTN_PREVIEW.PerformClick()
            End If

            If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F9 Then
                BTN_CLOSE.PerformClick()
            End If

            If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F6 Then
                Me.BTN_EXP_GSTR1.PerformClick()
            End If
        End If
        If Me.TAB_CTRL.SelectedTabPageIndex = 1 Then
            If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.Escape Then
                BTN_BACK.PerformClick()
            End If
        End If

    End Sub

    ''' <summary>
    ''' The button path always passes True, so a fresh Printer is configured from the current
    ''' selections.
    ''' </summary>
    Private Sub BTN_PREVIEW_Click(sender As System.Object, e As System.EventArgs) Handles BTN_PREVIEW.Click
        Call GeneratePreview(True)
    End Sub

    ''' <summary>
    ''' Needs non-blank month text; otherwise the user is warned and sent back to the month list.
    ''' With pbuttoncall True on page 0, a new Printer is configured from the current company,
    ''' months and filter; with False nothing is rebuilt and the _Printer already held is printed
    ''' again. A successful preview switches to page 1 and focuses the preview control.
    ''' </summary>
    Private Sub GeneratePreview(ByVal pbuttoncall As Boolean)
        Try
            If Me.CMB_MONTHS.Text.Trim.Length > 0 Then
                If pbuttoncall = True Then
                    If TAB_CTRL.SelectedTabPageIndex = 0 Then
                        _Printer = New Printer.Printer(_CONN, Common.Enumerations.PRINTMODEL.GSTREG, 0, 0, _CompanyID)
                        _Printer.ReportEmailBody = "We are sending GSTR-2 for your verification"
                        _Printer.ReportEmailSubject = "GSTR-2"
                        ' The company passed to the report is the id resolved from the combo text,
                        ' not the _CompanyID given to xShow.
                        _Printer.ReportParamSelectedCompanies = _COMON.GetCompanyID(CMB_COMPANY.Text, _CONN, "")
                        _Printer.ReportParamTitle = " "
                        _Printer.ReportParamPeriod = GetPeriod()
                        ' The parameterless GetWhere supplies the report's row filter; its text
                        ' starts with " and ", so it reads as SQL only when appended after an
                        ' existing condition.
                        _Printer.ReportParamWhere = GetWhere()
                        _Printer.ReportParamHaving = " "
                        _Printer.ReportProgressBar = PBAR_CTRL
                        _Printer.ReportParamEntryDateWise = False
                    End If
                Else

                End If
                ' _Printer stays Nothing until a button call on page 0 builds it, so a False call
                ' made before that does nothing.
                If Not IsNothing(_Printer) Then
                    ' Only a True result from ReportPrint moves to the preview page; on False the
                    ' selection page stays visible.
                    If _Printer.ReportPrint(Me.MdiParent, Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) = True Then
                        TAB_CTRL.SelectedTabPageIndex = 1
                        SASPREVIEW.Focus()
                    End If
                End If
            Else
                XtraMessageBox.Show("Select Month.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                CMB_MONTHS.Select()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GeneratePreview]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The report subtitle is the combo's display text, exactly as the user sees it, prefixed with
    ''' "FOR MONTH OF "; an exception yields an empty string after the message.
    ''' </summary>
    Private Function GetPeriod() As String
        Dim sResult As String = ""
        Try
            sResult = "FOR MONTH OF " & Me.CMB_MONTHS.Text
        Catch ex As Exception
            sResult = ""
            XtraMessageBox.Show("[GetPeriod]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sResult
    End Function

    ''' <summary>
    ''' Filter text for the print preview. It excludes the single menu types 100, 600, 700, 4100 and
    ''' 6100 and the ranges 200–299, 2200–2299, 3200–3299 and 5200–5299; everything else in the
    ''' chosen months, period and company stays in. The period lookups sit outside the Try, so a
    ''' failure there reaches GeneratePreview's handler instead of this one.
    ''' </summary>
    Private Function GetWhere() As String
        Dim sResult As String = ""


        ' The period comes from _CompanyID, while the coid clause below uses the company picked in
        ' CMB_COMPANY; the two are the same unless the user changed the combo.
        Dim __CompanyStart As Date = _VALIDATOR.GetCompanyPediodStart(_CompanyID, _CONN, 0, "")
        Dim __CompanyEnd As Date = _VALIDATOR.GetCompanyPediodEnd(_CompanyID, _CONN, 0, "")
        Dim __Company As Integer = _COMON.GetCompanyID(CMB_COMPANY.Text.Trim, _CONN, "")
        Try
            sResult = sResult & " and (billmaster.MenuType not in (100,600,700,4100,6100)) "
            sResult = sResult & " and (billmaster.MenuType not between 200 and 299) "
            sResult = sResult & " and (billmaster.MenuType not between 3200 and 3299) "
            sResult = sResult & " and (billmaster.MenuType not between 5200 and 5299) "
            sResult = sResult & " and (billmaster.MenuType not between 2200 and 2299) "

            ' The checked combo's EditValue goes straight into the IN list, so it must be a
            ' comma-separated list of month numbers; for example "4, 5" gives
            ' month(billmaster.billdate) in (4, 5).
            sResult = sResult & " and month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ") "
            ' The month test alone ignores the year, so the period range limits it. With a
            ' twelve-month company period and month 1 checked, only the January inside that period
            ' matches. Dates are written as yyyy/MM/dd, a form MySQL accepts for date literals.
            sResult = sResult & " and (billmaster.billdate between '" & __CompanyStart.ToString("yyyy/MM/dd") & "' and '" & __CompanyEnd.ToString("yyyy/MM/dd") & "') "
            sResult = sResult & " and (billmaster.coid in (" & __Company & ")) "
        Catch ex As Exception
            sResult = ""
            XtraMessageBox.Show("[GetWhere]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sResult
    End Function

    ''' <summary>
    ''' Returns to the selection page and puts focus on the month list, the same state the Escape
    ''' shortcut produces.
    ''' </summary>
    Private Sub BTN_BACK_Click(sender As System.Object, e As System.EventArgs) Handles BTN_BACK.Click
        Me.TAB_CTRL.SelectedTabPageIndex = 0
        CMB_MONTHS.Select()
    End Sub

    ''' <summary>
    ''' Checks run in order, month first and then template, so a missing template is reported only
    ''' after a month is chosen. The result of GenerateExcel is not used because that function shows
    ''' its own messages.
    ''' </summary>
    Private Sub BTN_EXP_GSTR1_Click(sender As System.Object, e As System.EventArgs) Handles BTN_EXP_GSTR1.Click
        If CMB_MONTHS.Text.Trim.Length > 0 Then
            If IO.File.Exists(GSTR2Template) Then
                If GenerateExcel() Then

                End If
            Else
                XtraMessageBox.Show("GSTR-2 Excel Template file (GSTR2_TMPLTE.xlsx) not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            XtraMessageBox.Show("Select Month.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            CMB_MONTHS.Select()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every template sheet was filled; the file is then saved where the
    ''' user chooses. The button is disabled and the wait cursor shown for the whole run. The
    ''' Finally block restores both and disposes the workbook on every path, including a cancelled
    ''' dialog and errors. The four styles are created on this workbook before the template is
    ''' loaded and are used for every cell written afterwards.
    ''' </summary>
    Private Function GenerateExcel() As Boolean
        Dim xlbResult As Boolean = False
        Dim xlBook As New C1.C1Excel.C1XLBook
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.BTN_EXP_GSTR1.Enabled = False
            Me.Refresh()

            xlStyleNormal = New C1.C1Excel.XLStyle(xlBook)
            xlStyleDouble = New C1.C1Excel.XLStyle(xlBook)
            xlStyleDate = New C1.C1Excel.XLStyle(xlBook)
            xlStyleInteger = New C1.C1Excel.XLStyle(xlBook)

            xlStyleNormal.Font = New Font("Times New Roman", 10, FontStyle.Regular)
            xlStyleDouble.Font = New Font("Times New Roman", 10, FontStyle.Regular)
            xlStyleDate.Font = New Font("Times New Roman", 10, FontStyle.Regular)
            xlStyleInteger.Font = New Font("Times New Roman", 10, FontStyle.Regular)

            ' "0.00" keeps two decimals for amounts, "dd-mmm-yyyy" is an Excel date format, and
            ' "0" shows whole numbers.
            xlStyleDouble.Format = "0.00"
            xlStyleDate.Format = "dd-mmm-yyyy"
            xlStyleInteger.Format = "0"

            xlBook.Load(GSTR2Template)
            ' Sheets are processed in template order, and the loop stops at the first sheet that
            ' fails. A template with no sheets leaves the result False, so nothing is offered for
            ' saving.
            For Each xlsh As C1.C1Excel.XLSheet In xlBook.Sheets
                If GenerateExcelSheets(xlBook, xlsh.Name) = False Then
                    xlbResult = False
                    Exit For
                End If
                xlbResult = True
            Next

            If xlbResult = True Then
                Using x As New SaveFileDialog
                    x.Filter = "Excel 2007+|*.xlsx"
                    x.Title = "Save GSTR-2 Excel File"
                    ' The default name comes from GenerateFileName, and the filter limits the
                    ' dialog to .xlsx.
                    x.FileName = GenerateFileName()
                    If x.ShowDialog = DialogResult.OK Then
                        ' A name that is blank after trimming is refused with a warning. A
                        ' cancelled dialog ends without a message while the result stays True.
                        If x.FileName.Trim.Length > 0 Then
                            xlBook.Save(x.FileName)
                            If XtraMessageBox.Show("GSTR-2 has been generated successfully." & vbCrLf & "Do you want to open this GSTR-2 excel file?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                ' Opening is optional and happens only after the save, through the
                                ' common helper.
                                _COMON.StartExcelApplicationProcess(x.FileName)
                            End If
                        Else
                            XtraMessageBox.Show("Invalid file name.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If

                End Using

            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateExcel]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            xlbResult = False
        Finally
            xlBook.Dispose()
            Me.BTN_EXP_GSTR1.Enabled = True
            Me.Refresh()
            Me.Cursor = Cursors.Default
        End Try
        Return xlbResult
    End Function

    ''' <summary>
    ''' Fills one template sheet and returns False only when an exception is raised here. A sheet
    ''' with no rows, an unlisted name, or a name whose case is empty (IMPS, IMPG, AT, ATADJ, EXEMP,
    ''' ITCR) keeps the template content and still counts as success. Data starts at row index 4,
    ''' because iStartRow begins at 3 and is raised before each write, leaving rows 0–3 to the
    ''' template's headings. The progress bar's maximum is the row count, and it moves one step per
    ''' row while DoEvents lets the form repaint.
    ''' </summary>
    Private Function GenerateExcelSheets(ByVal xlbook As C1.C1Excel.C1XLBook, ByVal xlsheetname As String) As Boolean
        Dim bGenerateExcelSheets As Boolean = False
        Dim DT As New DataTable
        Dim xlSheet As C1.C1Excel.XLSheet
        Dim iStartRow As Integer = 3
        Try
            PBAR_CTRL.EditValue = 0
            xlSheet = xlbook.Sheets.Item(xlsheetname)
            ' GetData shows its own error and returns whatever it has, so a failed query normally
            ' arrives here as an empty table, and the sheet is left blank instead of failing the
            ' export.
            DT = GetData(xlsheetname)

            If DT.Rows.Count > 0 Then
                PBAR_CTRL.Properties.Maximum = DT.Rows.Count
                Select Case xlsheetname.ToUpper
                    ' Writes one sheet row per data row, in columns 0–17 in the fixed order below;
                    ' amounts use the two-decimal style and BDT the date style. Because GetGroupBy
                    ' groups by bill and rate, a bill with items at two rates gives two rows that
                    ' share BNO, BDT and NETAMT.
                    Case "B2B"
                        For Each r As DataRow In DT.Rows
                            iStartRow = iStartRow + 1
                            xlSheet(iStartRow, 0).SetValue(r("PARTY_GSTIN"), xlStyleNormal)
                            xlSheet(iStartRow, 1).SetValue(r("BNO"), xlStyleNormal)
                            xlSheet(iStartRow, 2).SetValue(r("BDT"), xlStyleDate)
                            xlSheet(iStartRow, 3).SetValue(r("NETAMT"), xlStyleDouble)
                            xlSheet(iStartRow, 4).SetValue(r("POS"), xlStyleNormal)
                            xlSheet(iStartRow, 5).SetValue(r("RCM"), xlStyleNormal)
                            xlSheet(iStartRow, 6).SetValue(r("INV_TYPE"), xlStyleNormal)
                            xlSheet(iStartRow, 7).SetValue(r("ALRATE"), xlStyleDouble)
                            xlSheet(iStartRow, 8).SetValue(r("TAMT"), xlStyleDouble)
                            xlSheet(iStartRow, 9).SetValue(r("IGST"), xlStyleDouble)
                            xlSheet(iStartRow, 10).SetValue(r("CGST"), xlStyleDouble)
                            xlSheet(iStartRow, 11).SetValue(r("SGST"), xlStyleDouble)
                            xlSheet(iStartRow, 12).SetValue(r("CESS"), xlStyleDouble)
                            xlSheet(iStartRow, 13).SetValue(r("ELIG_ITC"), xlStyleNormal)
                            xlSheet(iStartRow, 14).SetValue(r("IGST_ITC"), xlStyleDouble)
                            xlSheet(iStartRow, 15).SetValue(r("CGST_ITC"), xlStyleDouble)
                            xlSheet(iStartRow, 16).SetValue(r("SGST_ITC"), xlStyleDouble)
                            xlSheet(iStartRow, 17).SetValue(r("CESS_ITC"), xlStyleDouble)

                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                        Next
                    ' Same layout as B2B, except column 0 holds PARTY_NAME and column 5 holds
                    ' SUPLY_TYPE. There is no INV_TYPE column, so the remaining fields sit one
                    ' column further left.
                    Case "B2BUR"
                        For Each r As DataRow In DT.Rows
                            iStartRow = iStartRow + 1
                            xlSheet(iStartRow, 0).SetValue(r("PARTY_NAME"), xlStyleNormal)
                            xlSheet(iStartRow, 1).SetValue(r("BNO"), xlStyleNormal)
                            xlSheet(iStartRow, 2).SetValue(r("BDT"), xlStyleDate)
                            xlSheet(iStartRow, 3).SetValue(r("NETAMT"), xlStyleDouble)
                            xlSheet(iStartRow, 4).SetValue(r("POS"), xlStyleNormal)
                            xlSheet(iStartRow, 5).SetValue(r("SUPLY_TYPE"), xlStyleNormal)
                            xlSheet(iStartRow, 6).SetValue(r("ALRATE"), xlStyleDouble)
                            xlSheet(iStartRow, 7).SetValue(r("TAMT"), xlStyleDouble)
                            xlSheet(iStartRow, 8).SetValue(r("IGST"), xlStyleDouble)
                            xlSheet(iStartRow, 9).SetValue(r("CGST"), xlStyleDouble)
                            xlSheet(iStartRow, 10).SetValue(r("SGST"), xlStyleDouble)
                            xlSheet(iStartRow, 11).SetValue(r("CESS"), xlStyleDouble)
                            xlSheet(iStartRow, 12).SetValue(r("ELIG_ITC"), xlStyleNormal)
                            xlSheet(iStartRow, 13).SetValue(r("IGST_ITC"), xlStyleDouble)
                            xlSheet(iStartRow, 14).SetValue(r("CGST_ITC"), xlStyleDouble)
                            xlSheet(iStartRow, 15).SetValue(r("SGST_ITC"), xlStyleDouble)
                            xlSheet(iStartRow, 16).SetValue(r("CESS_ITC"), xlStyleDouble)

                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                        Next
                    Case "IMPS"
                    Case "IMPG"
                    ' Columns 3 and 4 are written blank, and columns 5–7 receive the same three
                    ' constants on every row; the data fields follow from column 8.
                    Case "CDNR"
                        For Each r As DataRow In DT.Rows
                            iStartRow = iStartRow + 1
                            xlSheet(iStartRow, 0).SetValue(r("PARTY_GSTIN"), xlStyleNormal)
                            xlSheet(iStartRow, 1).SetValue(r("BNO"), xlStyleNormal)
                            xlSheet(iStartRow, 2).SetValue(r("BDT"), xlStyleDate)
                            xlSheet(iStartRow, 3).SetValue("", xlStyleNormal)
                            xlSheet(iStartRow, 4).SetValue("", xlStyleNormal)
                            xlSheet(iStartRow, 5).SetValue("N", xlStyleNormal)
                            xlSheet(iStartRow, 6).SetValue("D", xlStyleNormal)
                            xlSheet(iStartRow, 7).SetValue("01-Sales Return", xlStyleNormal)
                            xlSheet(iStartRow, 8).SetValue(r("SUPLY_TYPE"), xlStyleNormal)
                            xlSheet(iStartRow, 9).SetValue(r("NETAMT"), xlStyleDouble)
                            xlSheet(iStartRow, 10).SetValue(r("ALRATE"), xlStyleDouble)
                            xlSheet(iStartRow, 11).SetValue(r("TAMT"), xlStyleDouble)
                            xlSheet(iStartRow, 12).SetValue(r("IGST"), xlStyleDouble)
                            xlSheet(iStartRow, 13).SetValue(r("CGST"), xlStyleDouble)
                            xlSheet(iStartRow, 14).SetValue(r("SGST"), xlStyleDouble)
                            xlSheet(iStartRow, 15).SetValue(r("CESS"), xlStyleDouble)
                            xlSheet(iStartRow, 16).SetValue(r("ELIG_ITC"), xlStyleNormal)
                            xlSheet(iStartRow, 17).SetValue(r("IGST_ITC"), xlStyleDouble)
                            xlSheet(iStartRow, 18).SetValue(r("CGST_ITC"), xlStyleDouble)
                            xlSheet(iStartRow, 19).SetValue(r("SGST_ITC"), xlStyleDouble)
                            xlSheet(iStartRow, 20).SetValue(r("CESS_ITC"), xlStyleDouble)

                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                        Next
                    ' Same as CDNR without the party column, so every field sits one column
                    ' further left: BNO is in column 0 and CESS_ITC in column 19.
                    Case "CDNUR"
                        For Each r As DataRow In DT.Rows
                            iStartRow = iStartRow + 1
                            xlSheet(iStartRow, 0).SetValue(r("BNO"), xlStyleNormal)
                            xlSheet(iStartRow, 1).SetValue(r("BDT"), xlStyleDate)
                            xlSheet(iStartRow, 2).SetValue("", xlStyleNormal)
                            xlSheet(iStartRow, 3).SetValue("", xlStyleNormal)
                            xlSheet(iStartRow, 4).SetValue("N", xlStyleNormal)
                            xlSheet(iStartRow, 5).SetValue("D", xlStyleNormal)
                            xlSheet(iStartRow, 6).SetValue("01-Sales Return", xlStyleNormal)
                            xlSheet(iStartRow, 7).SetValue(r("SUPLY_TYPE"), xlStyleNormal)
                            xlSheet(iStartRow, 8).SetValue(r("NETAMT"), xlStyleDouble)
                            xlSheet(iStartRow, 9).SetValue(r("ALRATE"), xlStyleDouble)
                            xlSheet(iStartRow, 10).SetValue(r("TAMT"), xlStyleDouble)
                            xlSheet(iStartRow, 11).SetValue(r("IGST"), xlStyleDouble)
                            xlSheet(iStartRow, 12).SetValue(r("CGST"), xlStyleDouble)
                            xlSheet(iStartRow, 13).SetValue(r("SGST"), xlStyleDouble)
                            xlSheet(iStartRow, 14).SetValue(r("CESS"), xlStyleDouble)
                            xlSheet(iStartRow, 15).SetValue(r("ELIG_ITC"), xlStyleNormal)
                            xlSheet(iStartRow, 16).SetValue(r("IGST_ITC"), xlStyleDouble)
                            xlSheet(iStartRow, 17).SetValue(r("CGST_ITC"), xlStyleDouble)
                            xlSheet(iStartRow, 18).SetValue(r("SGST_ITC"), xlStyleDouble)
                            xlSheet(iStartRow, 19).SetValue(r("CESS_ITC"), xlStyleDouble)

                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                        Next
                    Case "AT"
                    Case "ATADJ"
                    Case "EXEMP"
                    Case "ITCR"
                    ' Columns 0–9 are first written from the HSN query; ArrangeHSNTaxData then
                    ' rewrites columns 4–9 of the same row, so only HSN, description, unit and
                    ' quantity remain from this data.
                    Case "HSNSUM"
                        Dim totinvval As Double = 0
                        Dim tottaxval As Double = 0
                        Dim totIGST As Double = 0
                        Dim totCGST As Double = 0
                        Dim totSGST As Double = 0
                        Dim totCESS As Double = 0
                        Dim totRows As Integer = DT.Rows.Count
                        For Each r As DataRow In DT.Rows
                            iStartRow = iStartRow + 1
                            xlSheet(iStartRow, 0).SetValue(r("HSN"), xlStyleNormal)
                            xlSheet(iStartRow, 1).SetValue(r("HSNDESC"), xlStyleNormal)
                            xlSheet(iStartRow, 2).SetValue(r("UQC"), xlStyleNormal)
                            xlSheet(iStartRow, 3).SetValue(r("TOTQTY"), xlStyleDouble)
                            xlSheet(iStartRow, 4).SetValue(r("TOTVAL"), xlStyleDouble)
                            xlSheet(iStartRow, 5).SetValue(r("TAXBLEVAL"), xlStyleDouble)
                            xlSheet(iStartRow, 6).SetValue(r("IGST"), xlStyleDouble)
                            xlSheet(iStartRow, 7).SetValue(r("CGST"), xlStyleDouble)
                            xlSheet(iStartRow, 8).SetValue(r("SGST"), xlStyleDouble)
                            xlSheet(iStartRow, 9).SetValue(r("CESS"), xlStyleDouble)
                            PBAR_CTRL.EditValue += 1
                            Application.DoEvents()
                            totinvval = totinvval + Val(r("TOTVAL"))
                            tottaxval = tottaxval + Val(r("TAXBLEVAL"))
                            totIGST = totIGST + Val(r("IGST"))
                            totCGST = totCGST + Val(r("CGST"))
                            totSGST = totSGST + Val(r("SGST"))
                            totCESS = totCESS + Val(r("CESS"))
                            ' Must run after this row's cells are set, since it overwrites them.
                            ' Its errors are shown inside it and do not stop the loop. r("HSN") is
                            ' the code that filters its three queries.
                            ArrangeHSNTaxData(xlSheet, iStartRow, xlsheetname, r("HSN"))
                        Next
                End Select
            End If
            ' Also reached when DT has no rows, so an empty result still counts as a filled sheet.
            bGenerateExcelSheets = True
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateExcelSheets]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bGenerateExcelSheets = False
        Finally
            xlSheet = Nothing
            ' DT is disposed on every path; the workbook keeps only the values already copied into
            ' its cells.
            If Not IsNothing(DT) Then
                DT.Dispose()
            End If
        End Try
        Return bGenerateExcelSheets
    End Function

    ''' <summary>
    ''' Builds per-sheet filter text; each clause begins with " and " so it can follow "(1=1)" in a
    ''' query or a stored procedure's own condition. Company, period and months come from the
    ''' CMB_COMPANY and CMB_MONTHS selections. Sheets without a case get an empty string, and an
    ''' exception leaves whatever text was built up to that point.
    ''' </summary>
    Private Function GetWhere(ByVal sheetname As String, Optional ByVal HSNArrangeCall As Boolean = False) As String
        Dim sResult As String = ""
        Dim __CompanyID As Integer = _COMON.GetCompanyID(CMB_COMPANY.Text, _CONN, "")
        Dim __CompanyStart As Date = _VALIDATOR.GetCompanyPediodStart(__CompanyID, _CONN, 0, "")
        Dim __CompanyEnd As Date = _VALIDATOR.GetCompanyPediodEnd(__CompanyID, _CONN, 0, "")
        Dim stateCode As String = _COMON.GetStateCode(__CompanyID, Common.comfunc.STATECODEENUM.COMPANY, _CONN)
        Try
            Select Case sheetname.ToUpper
                ' B2B and B2BUR share the same filter and differ only in the length of the trimmed
                ' party.acexiseno. Exactly 15 characters goes to B2B, and any other length,
                ' including empty, goes to B2BUR; a NULL value matches neither, since its length
                ' is NULL. The query receiving this text must join party.
                Case "B2B"
                    sResult = " and (billmaster.coid in (" & __CompanyID & ")) "
                    sResult = sResult & " and month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ") "
                    sResult = sResult & " and (billmaster.billdate between '" & __CompanyStart.ToString("yyyy/MM/dd") & "' and '" & __CompanyEnd.ToString("yyyy/MM/dd") & "') "
                    sResult = sResult & " and (" & GetPurchaseMenusTypes() & ") "
                    sResult = sResult & " and (length(trim(party.acexiseno))=15) "
                Case "B2BUR"
                    sResult = " and (billmaster.coid in (" & __CompanyID & ")) "
                    sResult = sResult & " and month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ") "
                    sResult = sResult & " and (billmaster.billdate between '" & __CompanyStart.ToString("yyyy/MM/dd") & "' and '" & __CompanyEnd.ToString("yyyy/MM/dd") & "') "
                    sResult = sResult & " and (" & GetPurchaseMenusTypes() & ") "
                    sResult = sResult & " and (length(trim(party.acexiseno))<>15) "
                Case "IMPS"
                Case "IMPG"
                ' Menu types 601–699 always qualify, while 801–899 and 901–999 qualify only where
                ' menumaster.sw_gstr1 is '0'. The query receiving this text must therefore join
                ' menumaster as well as party. The 15-character split is the same as for B2B.
                Case "CDNR"
                    sResult = " and (billmaster.coid in (" & __CompanyID & ")) "
                    sResult = sResult & " and month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ") "
                    sResult = sResult & " and (billmaster.billdate between '" & __CompanyStart.ToString("yyyy/MM/dd") & "' and '" & __CompanyEnd.ToString("yyyy/MM/dd") & "') "
                    sResult = sResult & " and ((billmaster.MenuType between 601 and 699) or ((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='0')) or ((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='0')))"
                    sResult = sResult & " and (length(trim(party.acexiseno))=15) "
                Case "CDNUR"
                    sResult = " and (billmaster.coid in (" & __CompanyID & ")) "
                    sResult = sResult & " and month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ") "
                    sResult = sResult & " and (billmaster.billdate between '" & __CompanyStart.ToString("yyyy/MM/dd") & "' and '" & __CompanyEnd.ToString("yyyy/MM/dd") & "') "
                    sResult = sResult & " and ((billmaster.MenuType between 601 and 699) or ((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='0')) or ((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='0')))"
                    sResult = sResult & " and (length(trim(party.acexiseno))<>15) "
                Case "AT"
                Case "ATADJ"
                Case "EXEMP"
                Case "ITCR"
                ' Keeps only bill lines with non-zero acc_value on bills with non-zero taxble_amt,
                ' so the query receiving this text must join btrans.
                Case "HSNSUM"
                    sResult = " and (billmaster.coid in (" & __CompanyID & ")) "
                    sResult = sResult & "and (month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ")) "
                    sResult = sResult & "and (billmaster.billdate between '" & __CompanyStart.ToString("yyyy/MM/dd") & "' and '" & __CompanyEnd.ToString("yyyy/MM/dd") & "') "
                    ' When ArrangeHSNTaxData asks for the filter, the menu-type clause is left out
                    ' because each of its three queries adds its own subset. Otherwise the clause
                    ' is the GetPurchaseMenusTypes ranges plus 601–699 and the two sw_gstr1='0'
                    ' ranges.
                    If HSNArrangeCall = False Then
                        sResult = sResult & "and ((" & GetPurchaseMenusTypes() & ") or (billmaster.MenuType between 601 and 699) or ((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='0')) or ((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='0'))) "
                    End If
                    sResult = sResult & "and (btrans.acc_value<>0) and (billmaster.taxble_amt<>0) "
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateExcelSheets]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sResult
    End Function

    ''' <summary>
    ''' Every case is empty, so the result is always an empty string. It is still sent as ST_HAVING,
    ''' so the procedures always receive that parameter.
    ''' </summary>
    Private Function GetHaving(ByVal sheetname As String) As String
        Dim sResult As String = ""
        Try
            Select Case sheetname.ToUpper
                Case "B2B"
                Case "B2BUR"
                Case "IMPS"
                Case "IMPG"
                Case "CDNR"
                Case "CDNUR"
                Case "AT"
                Case "ATADJ"
                Case "EXEMP"
                Case "ITCR"
                Case "HSNSUM"
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[GetHaving]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            sResult = ""
        End Try
        Return sResult
    End Function

    ''' <summary>
    ''' Grouping text for the stored procedures. The four bill sheets group by bill id and alrate,
    ''' giving one row per bill and tax rate; HSNSUM groups by btrans.hsncode, giving one row per
    ''' code. Other sheets get an empty string.
    ''' </summary>
    Private Function GetGroupBy(ByVal sheetname As String) As String
        Dim sResult As String = ""
        Try
            Select Case sheetname.ToUpper
                Case "B2B"
                    sResult = "group by billmaster.trnasid,alrate "
                Case "B2BUR"
                    sResult = "group by billmaster.trnasid,alrate "
                Case "IMPS"
                Case "IMPG"
                Case "CDNR"
                    sResult = "group by billmaster.trnasid,alrate "
                Case "CDNUR"
                    sResult = "group by billmaster.trnasid,alrate "
                Case "AT"
                Case "ATADJ"
                Case "EXEMP"
                Case "ITCR"
                Case "HSNSUM"
                    sResult = "group by btrans.hsncode "
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[GetGroupBy]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            sResult = ""
        End Try
        Return sResult
    End Function

    ''' <summary>
    ''' For one HSN code, runs the same select list three times with the HSNSUM filter minus its
    ''' menu-type clause, each time on a different menu-type subset. The subsets are the
    ''' GetPurchaseMenusTypes ranges plus 901–999 with sw_gstr1='0', then 601–699, then 801–899 with
    ''' sw_gstr1='0'. A subset with no row keeps its totals at 0. Columns 4–9 of the given row
    ''' receive the first total minus the sum of the other two.
    ''' </summary>
    Private Sub ArrangeHSNTaxData(ByVal xlSheet As C1.C1Excel.XLSheet, ByVal iStartRow As Integer, ByVal xlsheetname As String, ByVal HSNCode As String)
        Dim wherecondition As String = GetWhere(xlsheetname, True)
        Dim sql As String = ""
        Dim DT As New DataTable
        Dim totinvval As Double = 0
        Dim tottaxval As Double = 0
        Dim totIGST As Double = 0
        Dim totCGST As Double = 0
        Dim totSGST As Double = 0
        Dim totCESS As Double = 0

        Dim totExpInvVal As Double = 0
        Dim totExpTaxVal As Double = 0
        Dim totExpIGST As Double = 0
        Dim totExpCGST As Double = 0
        Dim totExpSGST As Double = 0
        Dim totExpCESS As Double = 0

        Dim totNilInvVal As Double = 0
        Dim totNilTaxval As Double = 0
        Dim totNilIGST As Double = 0
        Dim totNilCGST As Double = 0
        Dim totNilSGST As Double = 0
        Dim totNilCESS As Double = 0

        ' The three queries share one select list and differ only in the menu-type filter; the taxes
        ' are the lines' HSN split (*_HSN), as gstr2_hsn_item reads them. TOTVAL
        ' is rounded to whole units; for example, 1000.40 taxable plus 180.07 tax gives 1180.
        Try
            '*******Purchase and Job Inward*********
            sql = "select btrans.hsncode," _
                & "round(sum(btrans.ACC_VALUE)+ifnull(sum(btrans.IGST_AMT_HSN),0)+ifnull(sum(btrans.CGST_AMT_HSN),0)+ifnull(sum(btrans.SGST_AMT_HSN),0)+ifnull(sum(btrans.GST_CESS_HSN),0),0) AS TOTVAL," _
                & "ifnull(sum(btrans.ACC_VALUE),0) AS TAXBLEVAL," _
                & "ifnull(sum(btrans.IGST_AMT_HSN),0) as IGST," _
                & "ifnull(sum(btrans.CGST_AMT_HSN),0) as CGST," _
                & "ifnull(sum(btrans.SGST_AMT_HSN),0) as SGST," _
                & "ifnull(sum(btrans.GST_CESS_HSN),0) AS CESS" _
                & " from billmaster" _
                & " left join btrans on (billmaster.TrnasID=btrans.BILLTRANSID)" _
                & " left join menumaster on (billmaster.menutype=menumaster.menutype)" _
                & " where (1=1) " & wherecondition & " and ((" & GetPurchaseMenusTypes() & ") or ((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='0'))) and (btrans.hsncode=@HSNCODE) group by btrans.HSNCODE;"
            DT = GetHSNData(sql, HSNCode)
            If DT.Rows.Count > 0 Then
                totinvval = Val(DT.Rows(0).Item("TOTVAL"))
                tottaxval = Val(DT.Rows(0).Item("TAXBLEVAL"))
                totIGST = Val(DT.Rows(0).Item("IGST"))
                totCGST = Val(DT.Rows(0).Item("CGST"))
                totSGST = Val(DT.Rows(0).Item("SGST"))
                totCESS = Val(DT.Rows(0).Item("CESS"))
            End If
            ' Reset empties the previous result before the variable takes the next query's table;
            ' only the last table is disposed in Finally.
            DT.Reset()

            '*******Export*********
            sql = "select btrans.hsncode," _
                    & "round(sum(btrans.ACC_VALUE)+ifnull(sum(btrans.IGST_AMT_HSN),0)+ifnull(sum(btrans.CGST_AMT_HSN),0)+ifnull(sum(btrans.SGST_AMT_HSN),0)+ifnull(sum(btrans.GST_CESS_HSN),0),0) AS TOTVAL," _
                    & "ifnull(sum(btrans.ACC_VALUE),0) AS TAXBLEVAL," _
                    & "ifnull(sum(btrans.IGST_AMT_HSN),0) as IGST," _
                    & "ifnull(sum(btrans.CGST_AMT_HSN),0) as CGST," _
                    & "ifnull(sum(btrans.SGST_AMT_HSN),0) as SGST," _
                    & "ifnull(sum(btrans.GST_CESS_HSN),0) AS CESS" _
                    & " from billmaster" _
                    & " left join btrans on (billmaster.TrnasID=btrans.BILLTRANSID)" _
                    & " left join menumaster on (billmaster.menutype=menumaster.menutype)" _
                    & " where (1=1) " & wherecondition & " and (billmaster.MenuType between 601 and 699) and (btrans.hsncode=@HSNCODE) group by btrans.HSNCODE;"
            DT = GetHSNData(sql, HSNCode)
            If DT.Rows.Count > 0 Then
                totExpInvVal = Val(DT.Rows(0).Item("TOTVAL"))
                totExpTaxVal = Val(DT.Rows(0).Item("TAXBLEVAL"))
                totExpIGST = Val(DT.Rows(0).Item("IGST"))
                totExpCGST = Val(DT.Rows(0).Item("CGST"))
                totExpSGST = Val(DT.Rows(0).Item("SGST"))
                totExpCESS = Val(DT.Rows(0).Item("CESS"))
            End If
            DT.Reset()

            '*******NIL*********
            sql = "select btrans.hsncode," _
                 & "round(sum(btrans.ACC_VALUE)+ifnull(sum(btrans.IGST_AMT_HSN),0)+ifnull(sum(btrans.CGST_AMT_HSN),0)+ifnull(sum(btrans.SGST_AMT_HSN),0)+ifnull(sum(btrans.GST_CESS_HSN),0),0) AS TOTVAL," _
                 & "ifnull(sum(btrans.ACC_VALUE),0) AS TAXBLEVAL," _
                 & "ifnull(sum(btrans.IGST_AMT_HSN),0) as IGST," _
                 & "ifnull(sum(btrans.CGST_AMT_HSN),0) as CGST," _
                 & "ifnull(sum(btrans.SGST_AMT_HSN),0) as SGST," _
                 & "ifnull(sum(btrans.GST_CESS_HSN),0) AS CESS" _
                 & " from billmaster" _
                 & " left join btrans on (billmaster.TrnasID=btrans.BILLTRANSID)" _
                 & " left join menumaster on (billmaster.menutype=menumaster.menutype)" _
                 & " where (1=1) " & wherecondition & " and ((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='0')) and (btrans.hsncode=@HSNCODE) group by btrans.HSNCODE;"
            DT = GetHSNData(sql, HSNCode)
            If DT.Rows.Count > 0 Then
                totNilInvVal = Val(DT.Rows(0).Item("TOTVAL"))
                totNilTaxval = Val(DT.Rows(0).Item("TAXBLEVAL"))
                totNilIGST = Val(DT.Rows(0).Item("IGST"))
                totNilCGST = Val(DT.Rows(0).Item("CGST"))
                totNilSGST = Val(DT.Rows(0).Item("SGST"))
                totNilCESS = Val(DT.Rows(0).Item("CESS"))
            End If

            ' For example, a first-query TOTVAL of 1180, a second of 200 and a third of 100 give
            ' 1180 - (200 + 100) = 880 in column 4; each tax column is worked out the same way.
            xlSheet(iStartRow, 4).SetValue(totinvval - (totExpInvVal + totNilInvVal), xlStyleDouble)
            xlSheet(iStartRow, 5).SetValue(tottaxval - (totExpTaxVal + totNilTaxval), xlStyleDouble)
            xlSheet(iStartRow, 6).SetValue(totIGST - (totExpIGST + totNilIGST), xlStyleDouble)
            xlSheet(iStartRow, 7).SetValue(totCGST - (totExpCGST + totNilCGST), xlStyleDouble)
            xlSheet(iStartRow, 8).SetValue(totSGST - (totExpSGST + totNilSGST), xlStyleDouble)
            xlSheet(iStartRow, 9).SetValue(totCESS - (totExpCESS + totNilCESS), xlStyleDouble)
        Catch ex As Exception
            XtraMessageBox.Show("[ArrangeHSNTaxData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(DT) Then DT.Dispose()
        End Try
    End Sub

    Private Function GetHSNData(ByVal sql As String, ByVal HSNCode As Object) As DataTable
        Dim DT As New DataTable
        Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(sql, _CONN)
            da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
            da.SelectCommand.Parameters.AddWithValue("@HSNCODE", HSNCode)
            da.Fill(DT)
        End Using
        Return DT
    End Function

    ''' <summary>
    ''' Builds the filter, having and grouping text first, then maps the sheet name to a stored
    ''' procedure; sheets with no procedure return an empty table. Both procedures take the same
    ''' five text parameters, with period and title fixed to one space, and GSTR2_HSN_ITEM also
    ''' takes ST_HSN_QTY. On error the message names the sheet, and the table is returned as far as
    ''' it was filled.
    ''' </summary>
    Private Function GetData(ByVal sheetname As String) As DataTable
        Dim DT As New DataTable
        Dim procedurename As String = ""
        Dim wherecondition As String = GetWhere(sheetname)
        Dim havingcondition As String = GetHaving(sheetname)
        Dim groupby As String = GetGroupBy(sheetname)

        Try
            Select Case sheetname.ToUpper
                Case "B2B"
                    procedurename = "GSTR2_BILL"
                Case "B2BUR"
                    procedurename = "GSTR2_BILL"
                Case "IMPS"
                Case "IMPG"
                Case "CDNR"
                    procedurename = "GSTR2_BILL"
                Case "CDNUR"
                    procedurename = "GSTR2_BILL"
                Case "AT"
                Case "ATADJ"
                Case "EXEMP"
                Case "ITCR"
                Case "HSNSUM"
                    procedurename = "GSTR2_HSN_ITEM"
            End Select

            Select Case procedurename.ToUpper
                Case ""
                Case "GSTR2_BILL"
                    Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(procedurename, _CONN)
                        da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                        da.SelectCommand.CommandType = CommandType.StoredProcedure
                        da.SelectCommand.Parameters.AddWithValue("ST_WHERE", wherecondition)
                        da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", " ")
                        da.SelectCommand.Parameters.AddWithValue("ST_REPTITLE", " ")
                        da.SelectCommand.Parameters.AddWithValue("ST_HAVING", havingcondition)
                        da.SelectCommand.Parameters.AddWithValue("ST_GROUPBY", groupby)
                        da.Fill(DT)
                    End Using
                Case "GSTR2_HSN_ITEM"
                    Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(procedurename, _CONN)
                        da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                        da.SelectCommand.CommandType = CommandType.StoredProcedure
                        da.SelectCommand.Parameters.AddWithValue("ST_WHERE", wherecondition)
                        da.SelectCommand.Parameters.AddWithValue("ST_PERIOD", " ")
                        da.SelectCommand.Parameters.AddWithValue("ST_REPTITLE", " ")
                        da.SelectCommand.Parameters.AddWithValue("ST_HAVING", havingcondition)
                        da.SelectCommand.Parameters.AddWithValue("ST_GROUPBY", groupby)
                        ' Sends "0" when the first HSN option is selected and "1" otherwise, the
                        ' same choice GenerateHSNSummary makes between pcs and qty.
                        da.SelectCommand.Parameters.AddWithValue("ST_HSN_QTY", IIf((Me.CMB_HSNSUM.SelectedIndex = 0), "0", "1"))
                        da.Fill(DT)
                    End Using
                ' In this branch the table is built row by row in code from the filter text
                ' instead of by a procedure.
                Case "HSN_MANUAL"
                    DT = GenerateHSNSummary(wherecondition)
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[GetData] [Sheet: " & sheetname & "] " & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return DT
    End Function


    ''' <summary>
    ''' Builds the HSN table in code with the same column names GenerateExcelSheets writes for
    ''' HSNSUM. For each HSN code, the distinct bills containing it are fetched, and each bill's
    ''' net, taxable and tax amounts from billmaster are added. Bills whose taxable amount is zero
    ''' or less are not summed; they are listed in TXT_ERRORS, numbered from 1, and with none the
    ''' box shows "No Error(s)". The filter text is appended after the HSN condition, so it must
    ''' start with " and ".
    ''' </summary>
    Private Function GenerateHSNSummary(ByVal wherecondition As String) As DataTable
        Dim stResult As New DataTable
        Dim sql As String = ""
        Dim HSNCODE As String = ""
        Dim UQC As String = ""
        Dim HSNDESC As String = ""
        Dim DT As New DataTable
        Dim DTbillid As New DataTable
        Dim DTbill As New DataTable
        Dim DR As DataRow
        Dim TOTQTY As Double = 0
        Dim TOTVAL As Double = 0
        Dim TOTTaxVal As Double = 0
        Dim TOTIGST As Double = 0
        Dim TOTCGST As Double = 0
        Dim TOTSGST As Double = 0
        Dim TOTCESS As Double = 0
        Dim billid As Integer = 0
        Dim errlist As String = ""
        Dim errcount As Integer = 0
        Try
            TXT_ERRORS.Text = ""
            stResult.Columns.Add("HSN", GetType(String))
            stResult.Columns.Add("HSNDESC", GetType(String))
            stResult.Columns.Add("UQC", GetType(String))
            stResult.Columns.Add("TOTQTY", GetType(Double))
            stResult.Columns.Add("TOTVAL", GetType(Double))
            stResult.Columns.Add("TAXBLEVAL", GetType(Double))
            stResult.Columns.Add("IGST", GetType(Double))
            stResult.Columns.Add("CGST", GetType(Double))
            stResult.Columns.Add("SGST", GetType(Double))
            stResult.Columns.Add("CESS", GetType(Double))


            ' Sorting by hsncode left-padded with zeros to 40 characters orders numeric codes by
            ' value: "99" becomes 38 zeros followed by 99 and so sorts before "401".
            sql = "select btrans.hsncode," _
                & "sum(btrans.pcs) as pcs," _
                & "sum(btrans.qty) as qty," _
                & "sum(btrans.amount) as amount," _
                & "ifnull(hsnmst.hsndesc,space(1)) as hsndesc," _
                & "ifnull(hsnmst.uqc,space(1)) as uqc" _
                & " from billmaster" _
                & " left join btrans on (btrans.billtransid=billmaster.trnasid)" _
                & " left join hsnmst on (hsnmst.HSN=btrans.hsncode)" _
                & " where (1=1) " & wherecondition _
                & " group by btrans.hsncode" _
                & " order by lpad(btrans.hsncode,40,'0')" _
                & ";"
            DT = _COMON.GetData(sql, _CONN, False)
            For Each r As DataRow In DT.Rows
                DR = stResult.NewRow
                ' The progress bar restarts for each HSN code and counts that code's bills, so it
                ' shows progress within one code rather than across the whole list.
                Me.PBAR_CTRL.EditValue = 0
                TOTQTY = 0
                TOTVAL = 0
                TOTTaxVal = 0
                TOTIGST = 0
                TOTCGST = 0
                TOTSGST = 0
                TOTCESS = 0
                HSNCODE = r("hsncode")
                UQC = r("uqc")
                HSNDESC = r("hsndesc")
                ' Index 0 takes pieces and falls back to PCS-PIECES when the unit is blank; index
                ' 1 takes quantity with MTR-METER as the fallback. Any other index leaves TOTQTY
                ' at 0 and the unit as stored.
                Select Case Me.CMB_HSNSUM.SelectedIndex
                    Case 0
                        TOTQTY = r("pcs")
                        If UQC.Trim.Length = 0 Then
                            UQC = "PCS-PIECES"
                        End If
                    Case 1
                        TOTQTY = r("qty")
                        If UQC.Trim.Length = 0 Then
                            UQC = "MTR-METER"
                        End If
                End Select
                ' Grouping by bill id returns each bill once, even when several of its lines carry
                ' this HSN code.
                sql = "select billmaster.trnasid as id from billmaster left join btrans on (btrans.billtransid=billmaster.trnasid) where (btrans.hsncode=@HSNCODE) " & wherecondition & " group by billmaster.trnasid;"
                DTbillid = GetHSNData(sql, r("hsncode"))
                PBAR_CTRL.Properties.Maximum = DTbillid.Rows.Count
                For Each rbill As DataRow In DTbillid.Rows
                    billid = rbill("id")
                    ' The bill id is an Integer, so it is concatenated into the SQL as a number.
                    sql = "select ifnull(accountmaster.AcName,space(1)) as AcName,billmaster.bill,billmaster.netamount,billmaster.taxble_amt,billmaster.igst_amt,billmaster.cgst_amt,billmaster.sgst_amt,billmaster.gst_cess from billmaster left join menumaster on (menumaster.menutype=billmaster.menutype) left join accountmaster on (accountmaster.TrnasID=billmaster.mnuAcTransID) where (billmaster.trnasid=" & billid & ")"
                    DTbill = _COMON.GetData(sql, _CONN, False)
                    If DTbill.Rows.Count > 0 Then
                        For Each rbillin As DataRow In DTbill.Rows
                            ' Totals are bill-level values from billmaster, added once for each
                            ' bill found for this code.
                            If Val(rbillin("taxble_amt")) > 0 Then
                                TOTVAL = TOTVAL + Val(rbillin("netamount"))
                                TOTTaxVal = TOTTaxVal + Val(rbillin("taxble_amt"))
                                TOTIGST = TOTIGST + Val(rbillin("igst_amt"))
                                TOTCGST = TOTCGST + Val(rbillin("cgst_amt"))
                                TOTSGST = TOTSGST + Val(rbillin("sgst_amt"))
                                TOTCESS = TOTCESS + Val(rbillin("gst_cess"))
                            Else
                                errcount = errcount + 1
                                ' Each entry names the account and bill number and ends with a
                                ' CRLF, so TXT_ERRORS shows one problem per line.
                                errlist = errlist & "[" & errcount.ToString & "] " & rbillin("AcName") & " > Bill No.: " & rbillin("bill") & " > Error: Taxable amount missing or invalid > Fix: Open the bill and just update (Ctrl+S)." & vbCrLf
                            End If

                        Next
                    End If
                    PBAR_CTRL.PerformStep()
                    Application.DoEvents()
                Next

                DR.Item("HSN") = HSNCODE
                DR.Item("HSNDESC") = HSNDESC
                DR.Item("UQC") = UQC

                DR.Item("TOTQTY") = TOTQTY
                DR.Item("TOTVAL") = TOTVAL
                DR.Item("TAXBLEVAL") = TOTTaxVal
                DR.Item("IGST") = TOTIGST
                DR.Item("CGST") = TOTCGST
                DR.Item("SGST") = TOTSGST
                DR.Item("CESS") = TOTCESS
                stResult.Rows.Add(DR)
            Next

            If errlist.Trim.Length > 0 Then
                Me.TXT_ERRORS.Text = errlist
            Else
                Me.TXT_ERRORS.Text = "No Error(s)"
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateHSNSummary]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DR = Nothing
            If Not IsNothing(DT) Then
                DT.Dispose()
            End If
            If Not IsNothing(DTbillid) Then
                DTbillid.Dispose()
            End If
            If Not IsNothing(DTbill) Then
                DTbill.Dispose()
            End If
        End Try
        Return stResult
    End Function

    ''' <summary>
    ''' Builds the default export name from the year, month text and company text. Characters are
    ''' replaced before ".xlsx" is added, so the extension's dot survives. For example, year "AY1",
    ''' months "Apr, May" and company "A &amp; B." give GSTR2_AY1_Apr__May_A___B_.xlsx: commas,
    ''' dots, spaces, hyphens, backslashes and ampersands become underscores, and slashes are
    ''' dropped.
    ''' </summary>
    Private Function GenerateFileName() As String
        Dim sResults As String = ""
        Try
            sResults = "GSTR2_" & _acyear & "_" & Me.CMB_MONTHS.Text & "_" & Me.CMB_COMPANY.Text
            sResults = sResults.Replace(",", "_").Replace("/", "").Replace(".", "_").Replace(" ", "_").Replace("-", "_").Replace("\", "_").Replace("&", "_")
            sResults = sResults & ".xlsx"
        Catch ex As Exception
            XtraMessageBox.Show("[GenerateFileName]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sResults.Trim
    End Function

    ''' <summary>
    ''' Returns the number of distinct PARTY_GSTIN values, taken from a distinct view of the table.
    ''' A table without that column raises an error, which is shown, and 0 is returned.
    ''' </summary>
    Private Function GetTotalSuppliers(ByVal d As DataTable) As Integer
        Dim iResult As Integer = 0
        Dim DT As New DataTable
        Try
            DT = d.DefaultView.ToTable(True, "PARTY_GSTIN")
            iResult = DT.Rows.Count
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalSuppliers]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(DT) Then DT.Dispose()
        End Try
        Return iResult
    End Function

    ''' <summary>
    ''' Counts distinct GSTIN and bill-number pairs, so a bill split into rows for two tax rates
    ''' counts once, while the same bill number from two parties counts twice.
    ''' </summary>
    Private Function GetTotalInvoices(ByVal d As DataTable) As Integer
        Dim iResult As Integer = 0
        Dim DT As New DataTable
        Try
            DT = d.DefaultView.ToTable(True, "PARTY_GSTIN", "BNO")
            iResult = DT.Rows.Count
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalInvoices]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(DT) Then DT.Dispose()
        End Try
        Return iResult
    End Function

    ''' <summary>
    ''' For each distinct GSTIN and bill-number pair, adds NETAMT from the first matching row only,
    ''' so a bill repeated once per rate adds its net amount once. Both values are compared as
    ''' quoted text in the Select filter.
    ''' </summary>
    Private Function GetTotalInvoiceValue(ByVal d As DataTable) As Double
        Dim dbResult As Double = 0
        Dim DT As New DataTable
        Dim dr() As DataRow
        Try
            DT = d.DefaultView.ToTable(True, "PARTY_GSTIN", "BNO")
            For Each r As DataRow In DT.Rows
                dr = d.Select("PARTY_GSTIN='" & r("PARTY_GSTIN") & "' and BNO='" & r("BNO") & "'")
                If dr.Length > 0 Then
                    dbResult = dbResult + dr(0).Item("NETAMT")
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalInvoiceValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(DT) Then DT.Dispose()
            dr = Nothing
        End Try
        Return dbResult
    End Function

    ''' <summary>
    ''' Adds TAMT over every row, since each rate row holds its own taxable part. A DBNull in any
    ''' row raises an error, which is shown, and the sum reached so far is returned.
    ''' </summary>
    Private Function GetTotalTaxableValue(ByVal d As DataTable) As Double
        Dim dbResult As Double = 0
        Try
            For Each r As DataRow In d.Rows
                dbResult = dbResult + r("TAMT")
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalTaxableValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dbResult
    End Function

    ''' <summary>
    ''' Row-by-row sum of IGST, with the same failure behaviour as GetTotalTaxableValue.
    ''' </summary>
    Private Function GetTotalIGSTValue(ByVal d As DataTable) As Double
        Dim dbResult As Double = 0
        Try
            For Each r As DataRow In d.Rows
                dbResult = dbResult + r("IGST")
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalIGSTValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dbResult
    End Function

    ''' <summary>
    ''' Row-by-row sum of CGST, with the same failure behaviour as GetTotalTaxableValue.
    ''' </summary>
    Private Function GetTotalCGSTValue(ByVal d As DataTable) As Double
        Dim dbResult As Double = 0
        Try
            For Each r As DataRow In d.Rows
                dbResult = dbResult + r("CGST")
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalCGSTValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dbResult
    End Function

    ''' <summary>
    ''' Row-by-row sum of SGST, with the same failure behaviour as GetTotalTaxableValue.
    ''' </summary>
    Private Function GetTotalSGSTValue(ByVal d As DataTable) As Double
        Dim dbResult As Double = 0
        Try
            For Each r As DataRow In d.Rows
                dbResult = dbResult + r("SGST")
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalSGSTValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dbResult
    End Function

    ''' <summary>
    ''' Row-by-row sum of CESS, with the same failure behaviour as GetTotalTaxableValue.
    ''' </summary>
    Private Function GetTotalCessValue(ByVal d As DataTable) As Double
        Dim dbResult As Double = 0
        Try
            For Each r As DataRow In d.Rows
                dbResult = dbResult + r("CESS")
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalCessValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dbResult
    End Function

    ''' <summary>
    ''' Row-by-row sum of IGST_ITC over every rate row; a missing column or DBNull ends the sum with
    ''' a message.
    ''' </summary>
    Private Function GetTotalIGST_ITCValue(ByVal d As DataTable) As Double
        Dim dbResult As Double = 0
        Try
            For Each r As DataRow In d.Rows
                dbResult = dbResult + r("IGST_ITC")
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalIGST_ITCValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dbResult
    End Function

    ''' <summary>
    ''' Row-by-row sum of CGST_ITC over every rate row; a missing column or DBNull ends the sum with
    ''' a message.
    ''' </summary>
    Private Function GetTotalCGST_ITCValue(ByVal d As DataTable) As Double
        Dim dbResult As Double = 0
        Try
            For Each r As DataRow In d.Rows
                dbResult = dbResult + r("CGST_ITC")
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalCGST_ITCValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dbResult
    End Function

    ''' <summary>
    ''' Row-by-row sum of SGST_ITC over every rate row; a missing column or DBNull ends the sum with
    ''' a message.
    ''' </summary>
    Private Function GetTotalSGST_ITCValue(ByVal d As DataTable) As Double
        Dim dbResult As Double = 0
        Try
            For Each r As DataRow In d.Rows
                dbResult = dbResult + r("SGST_ITC")
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalSGST_ITCValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dbResult
    End Function

    ''' <summary>
    ''' Row-by-row sum of CESS_ITC over every rate row; a missing column or DBNull ends the sum with
    ''' a message.
    ''' </summary>
    Private Function GetTotalCess_ITCValue(ByVal d As DataTable) As Double
        Dim dbResult As Double = 0
        Try
            For Each r As DataRow In d.Rows
                dbResult = dbResult + r("CESS_ITC")
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalCess_ITCValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dbResult
    End Function

    ''' <summary>
    ''' Returns three OR-joined menu-type ranges, 101–199, 1101–1199 and 4101–4199, plus 6101–6199
    ''' when CHK_JOINWARD is checked. The text has no outer parentheses, so every caller wraps it in
    ''' "(...)" before joining it with " and " or " or "; without that, the ORs would bind against
    ''' the surrounding AND clauses.
    ''' </summary>
    Private Function GetPurchaseMenusTypes() As String
        Dim sResults As String = ""
        Try
            sResults = sResults & " (billmaster.MenuType between 101 and 199) or "
            sResults = sResults & " (billmaster.MenuType between 1101 and 1199) or "
            sResults = sResults & " (billmaster.MenuType between 4101 and 4199) "
            If CHK_JOINWARD.Checked = True Then
                sResults = sResults & " or (billmaster.MenuType between 6101 and 6199) "
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetPurchaseMenusTypes]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return sResults

    End Function


End Class
