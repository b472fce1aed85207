' Fills a GSTR-9 annual return spreadsheet template with figures read from MySQL stored
' procedures, showing the result in an MDI child form. The constructor opens one MySQL connection
' that stays open for the form's lifetime. XShow then records the company and accounting year, and
' SetCtrls wires the background worker and the cross-thread delegates and loads the template. The
' Generate button disables the inputs and starts the worker, which runs GenerateGSTR9. That method
' reloads the template and walks its worksheets, calling GetGSTRData to build a WHERE fragment and
' fill a DataTable for each known sheet, then writes cells through Invoke'd delegates.
' RunWorkerCompleted re-enables the form, and Save writes the filled workbook to a file the user
' chooses.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Public Class xtraGSTR9


    ''' <summary>
    ''' Builds the helper objects and a connection for the named database, then opens it at once. If
    ''' opening fails, the error is shown and CloseMe disposes the form before XShow can run.
    ''' </summary>
    Public Sub New(databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.bckgrnd_worker = New System.ComponentModel.BackgroundWorker

        Me._validator = New GARRETRA.Validators.verify()
        Me._comn = New comfunc()
        Me._ctrl_bind = New ControlBindings()
        Me._service = New RaldaDor.Services.Fetch(databasename)

        ' This single connection is used on the UI thread (combo binding, company lookup) and on
        ' the worker thread (GSTIN lookup, period dates and every stored procedure call).
        Me._conn = New MySqlConnection(Me._service.GetConnectionString)

        Try
            Me._conn.Open()

        Catch ex As Exception
            Global.DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf &
                            ex.Message,
                            My.Application.Info.Title,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    Private bckgrnd_worker As System.ComponentModel.BackgroundWorker

    Private _conn As MySqlConnection
    Private _comn As comfunc
    Private _ctrl_bind As ControlBindings
    Private _service As RaldaDor.Services.Fetch
    Private _validator As GARRETRA.Validators.verify

    ''' <summary>
    ''' Set by XShow and replaced whenever the company combo selection changes. It goes into every
    ''' WHERE fragment and into the company period lookups.
    ''' </summary>
    Private _coid As Int32
    ''' <summary>
    ''' Split on the hyphen in GenerateGSTR9. For a four-character second part, Mid(…, 3, 4) keeps
    ''' only its last two characters, so the Home sheet gets "start-year-hyphen-two-digit-end".
    ''' </summary>
    Private _acyear As String

    ''' <summary>
    ''' Set in SetCtrls and reused by Delg_New_SpreadSheet, so every generation starts from a fresh
    ''' copy of the same template file.
    ''' </summary>
    Private _gstr9_templte_file As String
    ''' <summary>
    ''' The parent, company and year are stored before SetCtrls because SetCtrls binds the company
    ''' combo using _coid. The form is shown only when SetCtrls returns True; otherwise it is torn
    ''' down.
    ''' </summary>
    Public Sub XShow(parent As Form, coid As Int32, acyear As String)
        Me.MdiParent = parent
        Me.Text = "GST Annual Return - GSTR-9"
        Me._coid = coid
        Me._acyear = acyear

        If SetCtrls() Then
            Me.Show()
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Returns True even when the template fails to load, because that failure is caught and only
    ''' reported by the inner Try. Only an exception elsewhere in setup returns False.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        SetCtrls = False
        Try

            Me._gstr9_templte_file = My.Application.Info.DirectoryPath & "\Reports\gstr1_tmplte\gstr9_tmplte.xlsm"

            ' The worker runs GenerateGSTR9 off the UI thread. Its completion handler runs back on
            ' the UI thread, which is why that handler touches controls directly.
            AddHandler bckgrnd_worker.DoWork, AddressOf Bckgrnd_worker_DoWork
            AddHandler bckgrnd_worker.RunWorkerCompleted, AddressOf Bckgrnd_worker_RunWorkerCompleted

            ' These delegate instances must exist before the worker starts, since DoWork and
            ' GenerateGSTR9 marshal every UI and spreadsheet change through Me.Invoke with them.
            Me.Process_Spinner = New Show_Process_Spinner(AddressOf Delg_Process_Spinner)
            Me.Progress_Count = New Set_Progress_Counter(AddressOf Delg_Progress_Count)
            Me.Processing_Text = New Set_Processing_Text(AddressOf Delg_Processing_Text)
            Me.WorkSheet_Value = New Set_WorkSheet_Value(AddressOf Delg_WorkSheet_Value)
            Me.New_SpreadSheet = New Create_New_SpreadSheet(AddressOf Delg_New_SpreadSheet)

            ' Stays disabled until the first generation finishes, because only RunWorkerCompleted
            ' enables it.
            Me.BTN_OPEN.Enabled = False

            ' The text of the HSN summary combo is later passed as st_uqc to both HSN stored
            ' procedures.
            Me.CMB_HSNSUM.SelectedIndex = 0

            ' The progress bar steps once per worksheet. Its maximum of 18 is set when Generate is
            ' clicked.
            Me.PBAR.EditValue = 0
            Me.PBAR.Properties.Step = 1
            Me.LBL_MSG.Text = ""
            Me.PIC_PROCESS.Visible = False

            ' Fills the company list with the current _coid. Later selection changes overwrite
            ' _coid through CMB_COMPANY_SelectedIndexChanged.
            Me._ctrl_bind.SetCompanyCmbList(Me.CMB_COMPANY, Me._conn, Me._coid, "")

            ' This checked combo's EditValue is concatenated into "month(billmaster.billdate) in
            ' (…)", so the queries rely on it being a comma-separated list of month numbers.
            Me._ctrl_bind.SetMonthNameCheckedCombo(Me.CMB_MONTHS,
                                                   True,
                                                   False)
            Try
                ' A missing or unreadable template is only reported here and the form is still
                ' shown. Generation reloads the same path later and fails again inside
                ' GenerateGSTR9's own handler.
                Me.SpreadSheetCtrl.LoadDocument(Me._gstr9_templte_file,
                                                   DevExpress.Spreadsheet.DocumentFormat.Xlsm)

            Catch ex As Exception
                Global.DevExpress.XtraEditors.XtraMessageBox.Show("[Error on loading template]" & vbCrLf &
                                                        ex.Message,
                                                        My.Application.Info.Title,
                                                        MessageBoxButtons.OK,
                                                        MessageBoxIcon.Error)
            End Try

            Return True
        Catch ex As Exception
            SetCtrls = False
            Global.DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbCrLf &
                                                    ex.Message,
                                                    My.Application.Info.Title,
                                                    MessageBoxButtons.OK,
                                                    MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Drops the helpers and disposes the form. The Finally block then closes and disposes the
    ''' connection and the worker even if Dispose throws, and any exception is swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Me._validator = Nothing
            Me._comn = Nothing
            Me._ctrl_bind = Nothing
            Me._service = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)

        Catch ex As Exception

        Finally
            ' The connection is closed and disposed only when it is not already closed. A
            ' connection that never opened is left for garbage collection.
            If Not IsNothing(Me._conn) Then
                If Not (Me._conn.State = ConnectionState.Closed) Then
                    Me._conn.Close()
                    Me._conn.Dispose()
                End If
            End If
            If Not IsNothing(Me.bckgrnd_worker) Then
                Me.bckgrnd_worker.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Closing is refused while the worker is busy, so generation never writes into a disposed
    ''' control or uses a disposed connection.
    ''' </summary>
    Private Sub xtraGSTR9_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.bckgrnd_worker.IsBusy Then
            e.Cancel = True
            Exit Sub
        End If
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' F9 closes, F8 generates and Ctrl+S saves, each only with no other modifier held. Every key
    ''' routes through the matching button's PerformClick, so the button's own handler does the
    ''' work.
    ''' </summary>
    Private Sub xtraGSTR9_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        '=======================[Press F9 to Close the Window]
        If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            Me.BTN_CLOSE.PerformClick()
        End If
        '=======================[Press F8 to Generate the Report]
        If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F8 Then
            Me.BTN_GENERATE.PerformClick()
        End If

        If e.Shift = False And e.Control = True And e.Alt = False And e.KeyCode = Keys.S Then
            Me.BTN_SAVE.PerformClick()
        End If
    End Sub


    ''' <summary>
    ''' Runs on a worker thread, so the spinner is shown through Invoke. GenerateGSTR9's result is
    ''' ignored, because that method reports its own errors.
    ''' </summary>
    Private Sub Bckgrnd_worker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Me.Invoke(Me.Process_Spinner, True)

        Me.GenerateGSTR9()
    End Sub

    ''' <summary>
    ''' Restores every control that BTN_GENERATE_Click disabled and enables Open for the first time.
    ''' The spinner and message label are still reset through the same delegates used by the worker.
    ''' </summary>
    Private Sub Bckgrnd_worker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Me.Invoke(Me.Process_Spinner, False)
        Me.Invoke(Me.Processing_Text, "")
        ' Resetting to 0 readies the bar for the next run, whose 18 steps count up from zero
        ' again.
        Me.PBAR.EditValue = 0
        Me.BTN_GENERATE.Enabled = True
        Me.BTN_OPEN.Enabled = True
        Me.BTN_SAVE.Enabled = True
        Me.CMB_MONTHS.Enabled = True
        Me.CMB_COMPANY.Enabled = True
        Me.CMB_HSNSUM.Enabled = True
        Me.SpreadSheetCtrl.Enabled = True
        Application.DoEvents()
        Me.Cursor = Cursors.Default
    End Sub
    '=============================[
    '#BEGIN Modify Excel Workbook
    '   This code snippet is to avoid Illegal Cross Tread issues
    '   on Processing Spinner, Message counter and Labels
    Private Delegate Sub Show_Process_Spinner(show_spinner As Boolean)
    ''' <summary>
    ''' The delegate types and these instance fields pair up, one per UI action the worker needs.
    ''' Each instance is created in SetCtrls.
    ''' </summary>
    Private Process_Spinner As Show_Process_Spinner

    Public Sub Delg_Process_Spinner(ByVal show_spinner As Boolean) 'Progress counter setter
        Me.PIC_PROCESS.Visible = show_spinner
    End Sub

    Private Delegate Sub Set_Progress_Counter()
    Private Progress_Count As Set_Progress_Counter

    ''' <summary>
    ''' Called once per worksheet from GenerateGSTR9 with Step = 1, so the bar shows the count of
    ''' sheets processed.
    ''' </summary>
    Public Sub Delg_Progress_Count() 'Progress counter setter
        Me.PBAR.PerformStep()
    End Sub

    Private Delegate Sub Set_Processing_Text(processing_text As String)
    Private Processing_Text As Set_Processing_Text

    Public Sub Delg_Processing_Text(ByVal processing_text As String) 'Caption setter
        Me.LBL_MSG.Text = processing_text
    End Sub

    Private Delegate Sub Create_New_SpreadSheet()
    Private New_SpreadSheet As Create_New_SpreadSheet

    ''' <summary>
    ''' Replaces the current document with a fresh load of the template, so values written by an
    ''' earlier run never remain. It must run on the UI thread, which is why GenerateGSTR9 Invokes
    ''' it.
    ''' </summary>
    Public Sub Delg_New_SpreadSheet()
        Me.SpreadSheetCtrl.CreateNewDocument()
        Me.SpreadSheetCtrl.LoadDocument(Me._gstr9_templte_file,
                                            DevExpress.Spreadsheet.DocumentFormat.Xlsm)
    End Sub

    Private Delegate Sub Set_WorkSheet_Value(work_book As DevExpress.Spreadsheet.IWorkbook,
                                             work_sheet As DevExpress.Spreadsheet.Worksheet,
                                             cell_reference As String,
                                             cell_value As Object)
    Private WorkSheet_Value As Set_WorkSheet_Value

    ''' <summary>
    ''' DBNull values are skipped, so the template cell keeps whatever it already held. Other values
    ''' go through CStr and SetValueFromText, which lets the spreadsheet parse numeric text as a
    ''' number. The work_book argument is not used.
    ''' </summary>
    Private Sub Delg_WorkSheet_Value(work_book As DevExpress.Spreadsheet.IWorkbook,
                                     work_sheet As DevExpress.Spreadsheet.Worksheet,
                                     cell_reference As String,
                                     cell_value As Object)
        If Not IsDBNull(cell_value) Then
            work_sheet.Cells(cell_reference).SetValueFromText(CStr(cell_value))
        End If
    End Sub
    ''' <summary>
    ''' Disables every input and the spreadsheet for the whole run. RunWorkerCompleted re-enables
    ''' them, and 18 is the progress maximum for the per-sheet steps.
    ''' </summary>
    Private Sub BTN_GENERATE_Click(sender As Object, e As EventArgs) Handles BTN_GENERATE.Click
        Me.PBAR.Properties.Maximum = 18
        Me.BTN_GENERATE.Enabled = False
        Me.BTN_OPEN.Enabled = False
        Me.BTN_SAVE.Enabled = False
        Me.CMB_MONTHS.Enabled = False
        Me.CMB_COMPANY.Enabled = False
        Me.CMB_HSNSUM.Enabled = False
        Me.SpreadSheetCtrl.Enabled = False
        ' DoEvents lets the disabled state repaint before the worker starts.
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor

        ' The IsBusy check keeps a second click from calling RunWorkerAsync while a run is active,
        ' which would otherwise throw.
        If Not Me.bckgrnd_worker.IsBusy Then
            ' Start the asynchronous operation.
            Me.bckgrnd_worker.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Changing the company only updates _coid. The new company takes effect at the next
    ''' generation, through the WHERE fragments and the period dates.
    ''' </summary>
    Private Sub CMB_COMPANY_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COMPANY.SelectedIndexChanged
        Me._coid = Me._comn.GetCompanyID(Me.CMB_COMPANY.Text, Me._conn, "")
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It reloads the template, reads the GSTIN and year, snapshots the
    ''' worksheet list, then fills each known sheet from GetGSTRData. Returns False in every path,
    ''' and errors are shown from its Catch.
    ''' </summary>
    Private Function GenerateGSTR9() As Boolean
        GenerateGSTR9 = False

        Dim excel_book As DevExpress.Spreadsheet.IWorkbook
        Dim excel_sheet As DevExpress.Spreadsheet.Worksheet
        Dim ar_fisyr() As String

        Dim st_fsyr_ystart As String = ""
        Dim st_fsyr_ycurr As String = ""
        Dim st_gstnno As String = ""

        Dim d As DataTable = Nothing
        Dim hsn_serial_no As Integer = 0

        ' Kept outside the sheet loop because it holds the debit-note totals subtracted on the ITC
        ' sheet. It is disposed only in Finally.
        Dim dtable_dmnote_data_from_ps As New DataTable

        Try

            ' The template is reloaded before the document is read, so the workbook written below
            ' is a clean copy.
            Me.Invoke(Me.New_SpreadSheet)
            ' The Document property is read on the UI thread through a Func passed to Invoke, and
            ' the cast recovers the workbook from Invoke's Object result.
            excel_book = CType(Me.Invoke(New Func(Of DevExpress.Spreadsheet.IWorkbook)(Function() Me.SpreadSheetCtrl.Document)), DevExpress.Spreadsheet.IWorkbook)

            If Not IsNothing(excel_book) Then
                '======================[Setting the Masters Data]
                ar_fisyr = Me._acyear.Split("-")
                st_fsyr_ystart = ar_fisyr(0)
                ' For example, if the second part has four characters, position 3 onward yields
                ' its last two, which are joined to the start year for cell D7.
                st_fsyr_ycurr = Mid(ar_fisyr(1), 3, 4)

                ' The GSTIN is looked up for the company in _coid at the moment generation runs,
                ' not the one shown when the form opened.
                st_gstnno = Me._comn.GetCompanyGSTIN(Me._coid, Me._conn)

                'My Excel WorkBook is "Document"
                Dim sheet_list As New List(Of DevExpress.Spreadsheet.Worksheet)
                ' The worksheet collection is enumerated on the UI thread into a plain list, so
                ' the loop below does not iterate the control's collection from the worker thread.
                Me.Invoke(New MethodInvoker(Sub()
                                                For Each ws As DevExpress.Spreadsheet.Worksheet In excel_book.Worksheets
                                                    sheet_list.Add(ws)
                                                Next
                                            End Sub))
                '---------------------------------------------------------
                For Each excel_sheet In sheet_list
                    ' A fresh table per sheet keeps one sheet's columns and rows out of the next.
                    ' GetGSTRData also clears and resets it before filling.
                    If Not IsNothing(d) Then d.Dispose()
                    d = New DataTable
                    'getting the sheet by name
                    '-------------------------
                    excel_sheet = excel_book.Worksheets(excel_sheet.Name)
                    Me.Invoke(Me.Processing_Text, "Writing values: " & excel_sheet.Name)

                    ' Sheet names are matched in upper case against fixed names. Any other sheet
                    ' receives no values but still counts one progress step.
                    Select Case excel_sheet.Name.ToUpper
                        Case "READ ME"
                            'Do Nothing
                        Case "MASTERS"
                            'Do Nothing
                        Case "HOME"
                            ' B7 gets the GSTIN and D7 gets the year range built above.
                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "B7", st_gstnno)
                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "D7", st_fsyr_ystart & "-" & st_fsyr_ycurr)
                        Case "4 OUTWARD"
                            If Me.GetGSTRData(excel_sheet.Name, d) Then
                                For Each dr As DataRow In d.Rows()
                                    Select Case dr("row_index").ToString.ToUpper
                                        Case "A"
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "F7", dr("taxble_amt")) 'Taxable value
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "G7", dr("cgst_amt")) 'CGST 
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "H7", dr("sgst_amt")) 'SGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "I7", dr("igst_amt")) 'IGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "J7", dr("gst_cess")) 'CESS
                                        Case "B"
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "F8", dr("taxble_amt")) 'Taxable value
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "G8", dr("cgst_amt")) 'CGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "H8", dr("sgst_amt")) 'SGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "I8", dr("igst_amt")) 'IGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "J8", dr("gst_cess")) 'CESS
                                        Case "C"
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "F9", dr("taxble_amt")) 'Taxable value
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "G9", dr("cgst_amt")) 'CGST 
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "H9", dr("sgst_amt")) 'SGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "I9", dr("igst_amt")) 'IGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "J9", dr("gst_cess")) 'CESS
                                        Case "D"
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "F10", dr("taxble_amt")) 'Taxable value
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "G10", dr("cgst_amt")) 'CGST 
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "H10", dr("sgst_amt")) 'SGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "I10", dr("igst_amt")) 'IGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "J10", dr("gst_cess")) 'CESS
                                        Case "E"
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "F11", dr("taxble_amt")) 'Taxable value
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "G11", dr("cgst_amt")) 'CGST 
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "H11", dr("sgst_amt")) 'SGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "I11", dr("igst_amt")) 'IGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "J11", dr("gst_cess")) 'CESS

                                        ' Rows with index F or H match a case but write nothing,
                                        ' so template rows 12 and 14 keep their template content.
                                        Case "F"
                                        Case "G"
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "F13", dr("taxble_amt")) 'Taxable value
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "G13", dr("cgst_amt")) 'CGST 
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "H13", dr("sgst_amt")) 'SGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "I13", dr("igst_amt")) 'IGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "J13", dr("gst_cess")) 'CESS

                                        Case "H"
                                        Case "I"
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "F15", dr("taxble_amt")) 'Taxable value
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "G15", dr("cgst_amt")) 'CGST 
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "H15", dr("sgst_amt")) 'SGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "I15", dr("igst_amt")) 'IGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "J15", dr("gst_cess")) 'CESS

                                        Case "J"
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "F16", dr("taxble_amt")) 'Taxable value
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "G16", dr("cgst_amt")) 'CGST 
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "H16", dr("sgst_amt")) 'SGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "I16", dr("igst_amt")) 'IGST
                                            Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "J16", dr("gst_cess")) 'CESS

                                    End Select
                                Next
                            End If
                        Case "6 ITC AVAILED"
                            ' These totals restart at zero each time the sheet is reached, so an
                            ' empty debit-note query leaves row 8 unadjusted.
                            Dim account_purs_cgst_amt As Double = 0
                            Dim account_purs_sgst_amt As Double = 0
                            Dim account_purs_igst_amt As Double = 0
                            Dim account_purs_gst_cess As Double = 0
                            ' False is passed as RegisteredDealerReport. In GetGSTRData both
                            ' branches of that flag are empty, so the query is the same either
                            ' way.
                            If Me.GetGSTRData(excel_sheet.Name, d, False) Then
                                ' Only the first row of the debit-note/purchase-return result is
                                ' read. Its four input tax totals are subtracted from the row 8
                                ' figures.
                                If Me.GetGSTRData("DR_NOTE_PURCH_RETURN", dtable_dmnote_data_from_ps, False) Then
                                    account_purs_cgst_amt = CDbl(dtable_dmnote_data_from_ps.Rows(0).Item("inpu_cgst_amt"))
                                    account_purs_sgst_amt = CDbl(dtable_dmnote_data_from_ps.Rows(0).Item("inpu_sgst_amt"))
                                    account_purs_igst_amt = CDbl(dtable_dmnote_data_from_ps.Rows(0).Item("inpu_igst_amt"))
                                    account_purs_gst_cess = CDbl(dtable_dmnote_data_from_ps.Rows(0).Item("inpu_gst_cess"))
                                End If
                                For Each dr As DataRow In d.Rows()
                                    ' Example: inpu_cgst_amt of 1000 and a debit-note CGST of 150
                                    ' give 850 in E8. Every row writes the same cells, so with
                                    ' several rows the last one wins.
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "E8", dr("inpu_cgst_amt") - account_purs_cgst_amt)
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "F8", dr("inpu_sgst_amt") - account_purs_sgst_amt)
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "G8", dr("inpu_igst_amt") - account_purs_igst_amt)
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "H8", dr("inpu_gst_cess") - account_purs_gst_cess)

                                    ' Rows 9 and 10 take the cgds_ and iser_ columns as returned,
                                    ' with no debit-note adjustment.
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "E9", dr("cgds_cgst_amt"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "F9", dr("cgds_sgst_amt"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "G9", dr("cgds_igst_amt"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "H9", dr("cgds_gst_cess"))

                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "E10", dr("iser_cgst_amt"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "F10", dr("iser_sgst_amt"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "G10", dr("iser_igst_amt"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "H10", dr("iser_gst_cess"))

                                Next
                            End If

                        Case "17 HSN OUTWARD"
                            ' HSN lines start at template row 6 and move down one row per record.
                            ' Columns B to L take the HSN code, description, UQC, quantity,
                            ' taxable value, both rates, IGST, CGST, SGST and cess.
                            hsn_serial_no = 6
                            If Me.GetGSTRData(excel_sheet.Name, d) Then
                                For Each dr As DataRow In d.Rows()
                                    '--------------------------------------------------------------
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "B" & hsn_serial_no.ToString, dr("hsncode"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "C" & hsn_serial_no.ToString, dr("desciption"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "D" & hsn_serial_no.ToString, dr("uqc"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "E" & hsn_serial_no.ToString, dr("total_quantity"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "F" & hsn_serial_no.ToString, dr("taxble_amt"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "G" & hsn_serial_no.ToString, dr("conce_rate_tax"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "H" & hsn_serial_no.ToString, dr("rate_of_tax"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "I" & hsn_serial_no.ToString, dr("igst_amt"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "J" & hsn_serial_no.ToString, dr("cgst_amt"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "K" & hsn_serial_no.ToString, dr("sgst_amt"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "L" & hsn_serial_no.ToString, dr("cess_amt"))
                                    '--------------------------------------------------------------
                                    hsn_serial_no += 1
                                Next
                            End If
                        Case "18 HSN INWARD"
                            ' Same layout as the outward HSN sheet from row 6, but filled from the
                            ' inward procedure, which also takes the job-work flag.
                            hsn_serial_no = 6
                            If Me.GetGSTRData(excel_sheet.Name, d) Then
                                For Each dr As DataRow In d.Rows()
                                    '--------------------------------------------------------------
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "B" & hsn_serial_no.ToString, dr("hsncode"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "C" & hsn_serial_no.ToString, dr("desciption"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "D" & hsn_serial_no.ToString, dr("uqc"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "E" & hsn_serial_no.ToString, dr("total_quantity"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "F" & hsn_serial_no.ToString, dr("taxble_amt"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "G" & hsn_serial_no.ToString, dr("conce_rate_tax"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "H" & hsn_serial_no.ToString, dr("rate_of_tax"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "I" & hsn_serial_no.ToString, dr("igst_amt"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "J" & hsn_serial_no.ToString, dr("cgst_amt"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "K" & hsn_serial_no.ToString, dr("sgst_amt"))
                                    Me.Invoke(Me.WorkSheet_Value, excel_book, excel_sheet, "L" & hsn_serial_no.ToString, dr("cess_amt"))
                                    '--------------------------------------------------------------
                                    hsn_serial_no += 1
                                Next
                            End If
                    End Select

                    ' One step per worksheet whether or not anything was written, so with up to 18
                    ' sheets the bar reaches its maximum.
                    Me.Invoke(Me.Progress_Count)
                    If Not IsNothing(d) Then d.Dispose()

                Next
            Else
                ' Reached only when the control holds no document after the reload, for example
                ' after a template load failure that left it empty.
                Global.DevExpress.XtraEditors.XtraMessageBox.Show("No document loaded.",
                                                                My.Application.Info.Title,
                                                                MessageBoxButtons.OK,
                                                                MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            Global.DevExpress.XtraEditors.XtraMessageBox.Show("[GenerateGSTR9]" & vbCrLf &
                                    ex.Message,
                                    My.Application.Info.Title,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
        Finally
            ' Both tables are disposed here on every path, including after an exception part way
            ' through the sheets.
            If Not IsNothing(d) Then d.Dispose()
            If Not IsNothing(dtable_dmnote_data_from_ps) Then dtable_dmnote_data_from_ps.Dispose()
            ar_fisyr = Nothing

            excel_book = Nothing
            excel_sheet = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Clears and resets the caller's table, builds a WHERE fragment from the company, the selected
    ''' months and the company period, and fills the table from the stored procedure for the sheet
    ''' name. Returns True only when rows came back. The three fixed sheets and unknown names run no
    ''' query and return False.
    ''' </summary>
    Private Function GetGSTRData(work_sheet_name As String,
                                 ByRef d As DataTable,
                                 Optional RegisteredDealerReport As Boolean = True) As Boolean

        GetGSTRData = False
        Dim st_billmstr_condn As String = ""
        ' The company period is read for every call, even for sheet names that run no query. Both
        ' dates bound billdate in each fragment.
        Dim d1 As DateTime = Me._validator.GetCompanyPediodStart(Me._coid, Me._conn, 0, "")
        Dim d2 As DateTime = Me._validator.GetCompanyPediodEnd(Me._coid, Me._conn, 0, "")

        Try
            ' Clear removes the rows and Reset drops columns and constraints, so a table reused
            ' across calls can take whatever schema the next procedure returns.
            d.Rows.Clear()
            d.Reset()

            Select Case work_sheet_name.ToUpper
                Case "READ ME"
                    'Nothing to do here
                Case "MASTERS"
                    'Nothing to do here
                Case "HOME"
                    'Do Nothing
                Case "4 OUTWARD"
                    ' Every fragment begins with " and " and is passed as one text parameter. The
                    ' stored procedure receives the filter as text rather than as separate typed
                    ' values.
                    st_billmstr_condn = " and (billmaster.coid in (" & Me._coid & ")) "

                    st_billmstr_condn = st_billmstr_condn & " and (month(billmaster.billdate) in (" & Me.CMB_MONTHS.EditValue & ")) "
                    ' The dates are written as yyyy/MM/dd text inside quotes for the BETWEEN test
                    ' on billdate.
                    st_billmstr_condn = st_billmstr_condn & " and (billmaster.billdate between '" & d1.ToString("yyyy/MM/dd") & "' and '" & d2.ToString("yyyy/MM/dd") & "') "

                    Using d4Bills As New MySqlDataAdapter("gstr9_4outward", Me._conn)
                        ' The command timeout reuses the connection's timeout value, so the wait
                        ' for a slow procedure is tied to the connection string setting.
                        d4Bills.SelectCommand.CommandTimeout = Me._conn.ConnectionTimeout
                        d4Bills.SelectCommand.CommandType = CommandType.StoredProcedure
                        d4Bills.SelectCommand.Parameters.AddWithValue("ST_WHERE", st_billmstr_condn)
                        d4Bills.Fill(d)
                    End Using

                Case "6 ITC AVAILED"
                    st_billmstr_condn = " and (billmaster.coid in (" & Me._coid & ")) "

                    st_billmstr_condn = st_billmstr_condn & " and (month(billmaster.billdate) in (" & Me.CMB_MONTHS.EditValue & ")) "
                    st_billmstr_condn = st_billmstr_condn & " and (billmaster.billdate between '" & d1.ToString("yyyy/MM/dd") & "' and '" & d2.ToString("yyyy/MM/dd") & "') "
                    ' Unchecked, purchases count only for menutype 101–199, 1101–1199 and
                    ' 4101–4199. Checked, 6101–6199 is added so job-work inward bills are
                    ' included.
                    If Me.CHK_INCL_JOBWRK.Checked = False Then 'Only for Purchase
                        st_billmstr_condn = st_billmstr_condn & " and ((billmaster.menutype between 101 and 199) or (billmaster.menutype between 1101 and 1199) or (billmaster.menutype between 4101 and 4199)) "
                    Else 'Along with Purchase, Jobworker Inward is also inverted
                        st_billmstr_condn = st_billmstr_condn & " and ((billmaster.menutype between 101 and 199) or (billmaster.menutype between 1101 and 1199) or (billmaster.menutype between 4101 and 4199) or (billmaster.menutype between 6101 and 6199)) "
                    End If

                    ' Both branches are empty, so RegisteredDealerReport does not change the
                    ' query.
                    If RegisteredDealerReport Then
                        'For ITC Available for the entire input supply 
                    Else
                        'For ITC Available other than Registered Recipient
                    End If

                    Using d6ItcAvail As New MySqlDataAdapter("gstr9_6itc_availed", Me._conn)
                        d6ItcAvail.SelectCommand.CommandTimeout = Me._conn.ConnectionTimeout
                        d6ItcAvail.SelectCommand.CommandType = CommandType.StoredProcedure
                        d6ItcAvail.SelectCommand.Parameters.AddWithValue("ST_WHERE", st_billmstr_condn)
                        d6ItcAvail.Fill(d)
                    End Using
                ' Selects menutype 601–699, or 801–899 where menumaster.sw_gstr1 is '0'. The
                ' result feeds the totals subtracted on the ITC sheet.
                Case "DR_NOTE_PURCH_RETURN"
                    st_billmstr_condn = " and (billmaster.coid in (" & Me._coid & ")) "

                    st_billmstr_condn = st_billmstr_condn & " and (month(billmaster.billdate) in (" & Me.CMB_MONTHS.EditValue & ")) "
                    st_billmstr_condn = st_billmstr_condn & " and (billmaster.billdate between '" & d1.ToString("yyyy/MM/dd") & "' and '" & d2.ToString("yyyy/MM/dd") & "') "

                    '----------------for credit note without advance/grp asign or menutype between 601 and 699
                    st_billmstr_condn = st_billmstr_condn & " and ((billmaster.MenuType between 601 and 699) Or ((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='0'))) "

                    Using dDbtCredNote As New MySqlDataAdapter("gstr9_6itc_drnote", Me._conn)
                        dDbtCredNote.SelectCommand.CommandTimeout = Me._conn.ConnectionTimeout
                        dDbtCredNote.SelectCommand.CommandType = CommandType.StoredProcedure
                        dDbtCredNote.SelectCommand.Parameters.AddWithValue("ST_WHERE", st_billmstr_condn)
                        dDbtCredNote.Fill(d)
                    End Using

                Case "17 HSN OUTWARD"
                    st_billmstr_condn = " and (billmaster.coid in (" & Me._coid & ")) "
                    st_billmstr_condn = st_billmstr_condn & " and (month(billmaster.billdate) in (" & Me.CMB_MONTHS.EditValue & ")) "
                    st_billmstr_condn = st_billmstr_condn & " and (billmaster.billdate between '" & d1.ToString("yyyy/MM/dd") & "' and '" & d2.ToString("yyyy/MM/dd") & "') "

                    ' The outward HSN procedure also receives the HSN summary combo text as
                    ' st_uqc.
                    Using dHsnOutward As New MySqlDataAdapter("gstr9_hsn_outward", Me._conn)
                        dHsnOutward.SelectCommand.CommandTimeout = Me._conn.ConnectionTimeout
                        dHsnOutward.SelectCommand.CommandType = CommandType.StoredProcedure
                        dHsnOutward.SelectCommand.Parameters.AddWithValue("st_where", st_billmstr_condn)
                        dHsnOutward.SelectCommand.Parameters.AddWithValue("st_uqc", Me.CMB_HSNSUM.Text)
                        dHsnOutward.Fill(d)
                    End Using
                Case "18 HSN INWARD"

                    st_billmstr_condn = " and (billmaster.coid in (" & Me._coid & ")) "
                    st_billmstr_condn = st_billmstr_condn & " and (month(billmaster.billdate) in (" & Me.CMB_MONTHS.EditValue & ")) "
                    st_billmstr_condn = st_billmstr_condn & " and (billmaster.billdate between '" & d1.ToString("yyyy/MM/dd") & "' and '" & d2.ToString("yyyy/MM/dd") & "') "
                    Using dHsnOutward As New MySqlDataAdapter("gstr9_hsn_inward", Me._conn)
                        dHsnOutward.SelectCommand.CommandTimeout = Me._conn.ConnectionTimeout
                        dHsnOutward.SelectCommand.CommandType = CommandType.StoredProcedure
                        dHsnOutward.SelectCommand.Parameters.AddWithValue("st_where", st_billmstr_condn)
                        dHsnOutward.SelectCommand.Parameters.AddWithValue("st_uqc", Me.CMB_HSNSUM.Text)
                        ' The job-work checkbox becomes "1" or "0" in st_hndinw, mirroring how it
                        ' widens the menutype ranges on the ITC query.
                        dHsnOutward.SelectCommand.Parameters.AddWithValue("st_hndinw", IIf(Me.CHK_INCL_JOBWRK.Checked, "1", "0"))
                        dHsnOutward.Fill(d)
                    End Using

            End Select

            ' An empty result returns False, so the caller writes nothing for that sheet.
            GetGSTRData = (d.Rows.Count > 0)

        Catch ex As Exception
            ' Query failures are shown and return False. GenerateGSTR9 then leaves that sheet
            ' unfilled and carries on with the next one.
            GetGSTRData = False
            Global.DevExpress.XtraEditors.XtraMessageBox.Show("[GetGSTRData]" & vbCrLf &
                                    ex.Message,
                                    My.Application.Info.Title,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
        End Try

    End Function
    '#END Modify Excel Workbook
    '=============================]
    '#BEGIN SAVE EXCEL FILE ====================================================
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        ' Saves only when the control holds a document. SaveDocumentAs with the MDI parent as
        ' owner lets the user choose the target file through a save dialog.
        If Not IsNothing(Me.SpreadSheetCtrl.Document) Then

            Me.SpreadSheetCtrl.SaveDocumentAs(Me.MdiParent)

        End If
    End Sub

End Class
