' Generates e-invoices for the checked, visible rows of the FLX grid on a background worker, and
' can instead import IRN data from an Excel sheet. The worker thread reads FLX through ReadOnUi
' and writes results back through Invoke, so every control access crosses to the UI thread;
' GetWebResponse_Delegate then updates the status label or hit count and steps the progress bar.
' Each successful row is saved with UpdateEInvoiceData and, when printing is on, printed by
' PrintVoucher. The Excel path runs OpenXL, ReadXLIRNData and SetIRNData in that order, filling
' XlDataTable and matching grid rows against it before BTN_UPDATE saves them.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.License
Imports GARRETRA.Printing
Imports DevExpress.XtraEditors
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Purchases
Partial Public Class XtraE_Invoice_Online
    Inherits DevExpress.XtraEditors.XtraForm

    'Class level data variables

    'Background worker variables
    ''' <summary>
    ''' eway_count doubles as a switch. See GetWebResponse_Delegate.
    ''' </summary>
    Delegate Sub GetWebResponseDelegate(ByVal txtStaus As String, ByVal eway_count As Integer)
    ''' <summary>
    ''' Called through Invoke with True before the worker loop and with False on completion, to show
    ''' or hide PIC_PROGRS.
    ''' </summary>
    Delegate Sub ShowProgressMsgDelegate(ByVal visibility As Boolean)

    ''' <summary>
    ''' Each field is used as a column index into FLX through _fcol, so adding a grid column that
    ''' this code reads means adding a field here and giving it an index.
    ''' </summary>
    Private Structure fcol
        Dim srno, sel, doctype, dt, bno, gstin, party, pstate, taxamt As Integer
        Dim ackno, ackdt, irn, status, json, vhno As Integer
        Dim billid, refacid, mnutype, ept, signedqrcode As Integer
    End Structure

#Region "Background worker"

    ''' <summary>
    ''' Runs on the worker thread, so every read of FLX goes through ReadOnUi and every write goes
    ''' through Me.Invoke. Row 0 is skipped by every grid loop in this file, so the loops start at
    ''' 1.
    ''' </summary>
    Private Sub BackgrdWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Me.Invoke(Delegate_ShowProgressMsg, True)
        Dim dt As New DataTable
        Dim dtcomp As New DataTable
        Dim dtret As New DataTable
        Dim objJSon As JSon = Nothing
        Dim tmpJSonString As String = ""
        Dim HitCount As Integer = 0

        Try

            objJSon = New JSon()

            With FLX

                ' The maximum is the data-row count; with 11 grid rows it is 10. Each call to
                ' GetWebResponse_Delegate also steps the bar.
                Me.Invoke(New MethodInvoker(Sub()
                                                PBAR.EditValue = 0
                                                PBAR.Properties.Maximum = FLX.Rows.Count - 1
                                            End Sub))

                ' In a VB For loop the end value is evaluated once, so the row count is read from
                ' the UI a single time.
                For I As Integer = 1 To ReadOnUi(Function() FLX.Rows.Count) - 1

                    ' Rows hidden by a filter are skipped even when checked.
                    If ReadOnUi(Function() FLX.GetCellCheck(I, _fcol.sel)) = CheckEnum.Checked Then
                        If ReadOnUi(Function() FLX.Rows(I).IsVisible) = True Then

                            ' Reset drops rows and columns, so GetData fills a fresh schema for
                            ' each invoice and no data carries over from the previous bill.
                            dt.Reset()
                            dtcomp.Reset()

                            'Increment the processing counter
                            _Process_Counter += 1
                            ' A count of 0 routes the text to LBL_GEN_STATUS instead of
                            ' TXT_NOS_HIT.
                            Me.Invoke(Delegate_GetWebResponse, "Generating... " & _Process_Counter.ToString & " of " & _Total_Processes.ToString, 0)

                            '<Populate the dt datatable here> For each invoice. 
                            GetData(ReadOnUi(Function() FLX.Item(I, _fcol.billid)), dt, dtcomp)

                            tmpJSonString = objJSon.GenerateEInvoiceJSonString(dt, dtcomp, _production_api)

                            ' The request JSON is kept in the json cell's UserData, so the payload
                            ' stays with its grid row.
                            Me.Invoke(New MethodInvoker(Sub() FLX.GetCellRange(I, _fcol.json).StyleNew.UserData = tmpJSonString))

                            ' The web call itself stays on the worker thread. dtret rows carry
                            ' status, ackno, ackdt, irn, signedqrcode and errormessage columns,
                            ' which are read below.
                            dtret = web_service.GenerateEInvoice(tmpJSonString, _production_api)
                            ' All handling of the response, including the database update and
                            ' printing, runs on the UI thread, so the worker waits until it
                            ' finishes before moving to the next row.
                            Me.Invoke(New MethodInvoker(Sub()
                            With FLX
                            For Each dr As DataRow In dtret.Rows
                                If dr("status").ToString.ToLower = "success" Then
                                    .Item(I, _fcol.ackno) = dr("ackno")
                                    .Item(I, _fcol.ackdt) = dr("ackdt")
                                    .Item(I, _fcol.irn) = dr("irn")
                                    .Item(I, _fcol.signedqrcode) = dr("signedqrcode")
                                    ' The ☺ prefix marks a successful row in the status column.
                                    .Item(I, _fcol.status) = "☺" & dr("status")
                                    .GetCellRange(I, _fcol.status).StyleNew.ForeColor = Color.Green
                                    UpdateEInvoiceData(I)

                                    ' A nonzero hit count goes to TXT_NOS_HIT. A count of 0 would
                                    ' fall into the text branch and blank the status label.
                                    HitCount = web_service.SetEInvoiceHitCount(mysql_conn)
                                    Me.Invoke(Delegate_GetWebResponse, "", HitCount)

                                    'Print the voucher
                                    PrintVoucher(I)
                                Else
                                    .Item(I, _fcol.ackno) = ""
                                    .Item(I, _fcol.ackdt) = ""
                                    .Item(I, _fcol.irn) = ""

                                    Dim arr() As String
                                    Dim msg As String = ""
                                    ' The errors arrive joined by "|". For example, "Bad GSTIN|Bad
                                    ' date|" becomes two lines, "♦ Bad GSTIN" and "♦ Bad date",
                                    ' and the empty piece after the last bar is dropped.
                                    arr = dr("errormessage").ToString.Split(CType("|", Char))
                                    For cnt As Integer = 0 To arr.Length - 1
                                        If arr(cnt).Trim.Length > 0 Then
                                            msg = msg & "♦ " & arr(cnt) & vbCrLf
                                        End If
                                    Next
                                    .Item(I, _fcol.status) = "Error(s):" & vbCrLf & msg
                                    .GetCellRange(I, _fcol.status).StyleNew.ForeColor = Color.Red
                                    arr = Nothing

                                    Me.Invoke(Delegate_GetWebResponse, "", 0)
                                End If
                            Next
                            End With
                                                        End Sub))

                        End If
                    End If

                Next

            End With

        Catch ex As Exception
            ' Any exception ends the whole loop, so later checked rows are not processed in this
            ' run.
            XtraMessageBox.Show("[Generate e-Invoices]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            objJSon = Nothing
            If Not IsNothing(dt) Then dt.Dispose()
            If Not IsNothing(dtcomp) Then dtcomp.Dispose()
            If Not IsNothing(dtret) Then dtret.Dispose()
        End Try

    End Sub

    'Runs a read of the form's controls on the UI thread and returns its result
    Private Function ReadOnUi(Of T)(ByVal reader As Func(Of T)) As T
        ' Invoke returns Object, so the result is cast back to T. The worker blocks until the UI
        ' thread has run the reader.
        Return CType(Me.Invoke(reader), T)
    End Function

    'To be called from the DoWork procedure of the background worker component
    Public Sub ShowProgressMsg_Delegate(ByVal b As Boolean)
        PIC_PROGRS.Visible = b
    End Sub

    'To be called from the DoWork procedure of the background worker component
    Public Sub GetWebResponse_Delegate(ByVal txtStaus As String, ByVal eway_count As Integer)

        ' eway_count acts as a switch: 0 means show txtStaus, and any other value is the hit count
        ' to display.
        If eway_count = 0 Then
            LBL_GEN_STATUS.Text = txtStaus
        Else
            TXT_NOS_HIT.Text = eway_count
        End If


        FLX.AutoSizeRows()
        PBAR.PerformStep()
        ' DoEvents lets the grid and progress bar repaint between rows.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs whatever the outcome of DoWork. It hides the progress picture, clears the status text
    ''' and re-enables loading.
    ''' </summary>
    Private Sub BackgrdWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Me.Invoke(Delegate_ShowProgressMsg, False)
        Me.Invoke(Delegate_GetWebResponse, "", 0)
        BTN_LOAD.Enabled = True
        BTN_LOAD.Enabled = True
        PBAR.EditValue = 0
        Me.Cursor = Cursors.Default
    End Sub

#End Region

    'Prints the e-Invoice using the system's default printer.
    Private Sub PrintVoucher(ByVal rowIndex As Integer)

        Dim bill_id As Integer = 0
        Dim mnutype As Integer = 0
        Dim vhno As Integer = 0
        Dim bno As String = ""
        Dim printObj As frmPreview
        Dim netamount As Double = 0

        Try
            ' With the print toggle off, nothing happens and no message is shown. A blank layout
            ' name is reported instead of printed.
            If TSPRINT.IsOn Then
                If CMB_LAYOUT.Text.Trim.Length > 0 Then
                    With FLX
                        bill_id = .Item(rowIndex, _fcol.billid)
                        mnutype = .Item(rowIndex, _fcol.mnutype)
                        vhno = .Item(rowIndex, _fcol.vhno)
                        bno = .Item(rowIndex, _fcol.bno)

                        netamount = GetBillNetAmount(bill_id)

                        printObj = New frmPreview(services.GetDBPrefix)

                        'Start the Printing here
                        printObj.PrintPreview = False
                        ' Val turns non-numeric text into 0.
                        printObj.Copies = Val(cmbCopies.Text)
                        printObj.CompanyID = company_id
                        printObj.PrinterName = ""
                        ' The layout file name is the combo text plus ".repx", for example
                        ' "Invoice A" becomes "Invoice A.repx".
                        printObj.ReportLayout = CMB_LAYOUT.Text & ".repx"
                        printObj.NetAmount = netamount
                        printObj.TransactionID = bill_id
                        printObj.ChallanNumbers = " "

                        ' These are the same menu-type ranges used by SetPrintLayout. A type
                        ' outside them, such as 601 or 800, prints nothing.
                        Select Case mnutype
                            Case 201 To 299 : If printObj.Print(Me.MdiParent, Enumerations.PRINTMODEL.SALE_INVOICE, Enumerations.PRINTOPTION.NONE, mysql_conn, Nothing, "", 0, 0, 0, False, "btrans", False) = False Then Exit Sub
                            Case 701 To 799, 901 To 999 : If printObj.Print(Me.MdiParent, Enumerations.PRINTMODEL.SALE_RETURN, Enumerations.PRINTOPTION.NONE, mysql_conn, Nothing, "", 0, 0, 0, False, "btrans", False) = False Then Exit Sub
                            Case 602 To 699, 801 To 899 : If printObj.Print(Me.MdiParent, Enumerations.PRINTMODEL.PURCHASE_RETURN, Enumerations.PRINTOPTION.NONE, mysql_conn, Nothing, "", 0, 0, 0, False, "btrans", False) = False Then Exit Sub
                        End Select

                    End With

                Else
                    XtraMessageBox.Show("Invalid E-Invoice format.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[PrintVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            printObj = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when no billmaster row matches or the query fails; the failure is reported in a
    ''' message box.
    ''' </summary>
    Private Function GetBillNetAmount(ByVal bill_id As Integer) As Double

        Dim dt As New DataTable
        Dim sSQL As String = ""
        Dim bill_netamount As Double = 0

        Try
            sSQL = "select netamount from billmaster where (trnasid=" & bill_id & ");"
            dt = comn_func.GetData(sSQL, mysql_conn, False)
            If dt.Rows.Count > 0 Then
                bill_netamount = dt.Rows(0)("netamount")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetBillNetAmount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try

        Return bill_netamount

    End Function

#Region "IRN generated by me"

    ''' <summary>
    ''' A change of filter clears the chosen Excel file and disables update, so an import must be
    ''' redone against the new grid contents.
    ''' </summary>
    Private Sub CMB_FILTER_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_FILTER.SelectedIndexChanged
        BTNEDT_IMPXL.Text = ""
        BTNEDT_IMPXL.Enabled = False
        BTN_UPDATE.Enabled = False
    End Sub

    'To open the update xl
    Private Sub BTNEDT_IMPXL_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles BTNEDT_IMPXL.ButtonClick
        ' Each step returns False on failure and stops the chain. On success only Update and
        ' Cancel stay usable until the import is saved or cancelled.
        BTN_UPDATE.Enabled = False
        If OpenXL() = True Then
            If ReadXLIRNData() = True Then
                If SetIRNData() = True Then
                    PBAR.EditValue = 0
                    BTN_UPDATE.Enabled = True

                    BTN_LOAD.Enabled = False
                    BtnValidate.Enabled = False
                    BTN_GENERATE.Enabled = False
                    BTN_CLOSE.Text = "Cancel [F9]"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when an .xlsx file is chosen and it contains an "IRNGenByMe" sheet.
    ''' Cancelling the dialog returns False with no message. The book is loaded here only to check
    ''' the sheet; ReadXLIRNData loads it again from the path stored in BTNEDT_IMPXL.Text.
    ''' </summary>
    Private Function OpenXL() As Boolean

        Dim blnRet As Boolean = False
        Dim XlFilepath As String = ""
        Dim c1xlbk As New C1XLBook


        Try

            Using dlg As New OpenFileDialog
                dlg.Filter = "Microsoft Excel Worksheet (.xlsx)|*.xlsx"
                dlg.RestoreDirectory = True
                dlg.Multiselect = False

                If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    XlFilepath = dlg.FileName
                End If
            End Using

            If XlFilepath.Trim.Length > 0 Then
                c1xlbk.Load(XlFilepath)
                If c1xlbk.Sheets.Contains("IRNGenByMe") = False Then
                    BTNEDT_IMPXL.Text = ""
                    XtraMessageBox.Show("This is not a valid excel file to import IRN.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    ' Exit Try jumps to Finally, so the book is disposed and False is returned.
                    Exit Try
                Else
                    BTNEDT_IMPXL.Text = XlFilepath
                    blnRet = True
                End If
            End If

        Catch ex As Exception
            blnRet = False
            XtraMessageBox.Show("[OpenXL]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(c1xlbk) Then c1xlbk.Dispose()
        End Try

        Return blnRet

    End Function

    ''' <summary>
    ''' Only rows that are still checked and have an ack number are saved. The form is then closed
    ''' through BTN_CLOSE and the grid reloaded through BTN_LOAD, in that order.
    ''' </summary>
    Private Sub BTN_UPDATE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_UPDATE.Click

        Dim msg As String = "Are you sure you want to update the selected IRN data?"
        If XtraMessageBox.Show(msg, My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            With FLX
                For I As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(I, _fcol.sel) = CheckEnum.Checked And .GetDataDisplay(I, _fcol.ackno).Trim.Length > 0 Then
                        UpdateEInvoiceData(I)
                    End If
                Next
                XtraMessageBox.Show("IRN update completed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                BTN_CLOSE.PerformClick()
                BTN_LOAD.PerformClick()
            End With

        End If


    End Sub

    'Reads the xl sheet
    Private Function ReadXLIRNData() As Boolean

        Dim blnRet As Boolean = False
        ' Fills XlDataTable from sheet row 1 onward, treating row 0 as headings. Columns 1 to 5
        ' and 7, 9 and 10 are read; columns 0, 6 and 8 are ignored. XlDataTable must already have
        ' the eight columns named below.
        Dim XL As New C1XLBook
        Dim XLSheet As XLSheet
        Dim dr As DataRow

        Try

            PBAR.EditValue = 0
            XlDataTable.Clear()
            XL.Load(BTNEDT_IMPXL.Text)
            XLSheet = XL.Sheets("IRNGenByMe")

            With XLSheet

                ' The maximum equals the loop's step count, so the bar ends full.
                PBAR.Properties.Maximum = .Rows.Count - 1

                For I As Integer = 1 To .Rows.Count - 1

                    ' Rows with an empty ack-number cell are skipped, which lets blank trailing
                    ' rows pass.
                    If IsNothing(.Item(I, 1).Value) = False Then
                        dr = XlDataTable.NewRow
                        dr.Item("ackno") = .Item(I, 1).Value
                        dr.Item("ackdate") = .Item(I, 2).Value
                        dr.Item("docno") = .Item(I, 3).Value
                        ' The document date is stored as a Date so that SearchInvoiceData's filter
                        ' compares dates, not text. A cell that cannot be parsed throws and fails
                        ' the whole import.
                        dr.Item("docdate") = Date.Parse(.Item(I, 4).Value)
                        dr.Item("doctype") = .Item(I, 5).Value
                        dr.Item("partygstin") = .Item(I, 7).Value
                        dr.Item("irn") = .Item(I, 9).Value
                        dr.Item("signedqrcode") = .Item(I, 10).Value
                        XlDataTable.Rows.Add(dr)
                    End If

                    PBAR.PerformStep()
                    Application.DoEvents()

                Next
                blnRet = True

            End With

        Catch ex As Exception
            blnRet = False
            XtraMessageBox.Show("[ReadXLIRNData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            dr = Nothing
            XLSheet = Nothing
            If Not IsNothing(XL) Then XL.Dispose()
        End Try

        Return blnRet

    End Function

    'Set the data from the xl to datagrid
    Private Function SetIRNData() As Boolean

        Dim blnRet As Boolean = False

        Try

            With FLX
                For I As Integer = 1 To .Rows.Count - 1
                    SearchInvoiceData(I)
                Next
            End With
            blnRet = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetIRNData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        Return blnRet

    End Function

    ''' <summary>
    ''' Matches one grid row to the imported sheet by document number, date, type and party GSTIN,
    ''' all four of which must be equal.
    ''' </summary>
    Private Function SearchInvoiceData(ByVal rowindex As Integer) As Boolean


        Dim blnRet As Boolean = False
        Dim bno As String = ""
        Dim dt As Date
        Dim doctype As String = ""
        Dim gstin As String = ""
        Dim searchcriteria As String = ""
        Dim dv() As DataRow

        Try

            'Search for the invoice
            bno = CStr(FLX.Item(rowindex, _fcol.bno))
            dt = Date.Parse(FLX.Item(rowindex, _fcol.dt))
            'Get doc type
            doctype = CStr(FLX.Item(rowindex, _fcol.doctype))
            'Get gstin
            gstin = CStr(FLX.Item(rowindex, _fcol.gstin))

            ' The date is concatenated in its current-culture string form, which DataTable.Select
            ' reads back as a date literal for the docdate column.
            searchcriteria = "docno='" & bno & "' and docdate='" & dt & "' and doctype='" & doctype & "' and partygstin='" & gstin & "'"

            dv = XlDataTable.Select(searchcriteria)
            If dv.Length > 0 Then

                With FLX
                    ' When several sheet rows match, each one overwrites the previous, so the last
                    ' match wins.
                    For I As Integer = 0 To dv.Length - 1
                        .Item(rowindex, _fcol.ackno) = dv(I).Item("ackno")
                        ' The ack date is rewritten in a fixed form; a value parsed as 5 March
                        ' 2019 14:20 becomes "2019-03-05 14:20:00".
                        .Item(rowindex, _fcol.ackdt) = Date.Parse(dv(I).Item("ackdate")).ToString("yyyy-MM-dd HH:mm:ss")
                        .Item(rowindex, _fcol.irn) = dv(I).Item("irn")
                        .Item(rowindex, _fcol.signedqrcode) = dv(I).Item("signedqrcode")
                        .Item(rowindex, _fcol.status) = "☺ Ready to update IRN"
                        .GetCellRange(rowindex, _fcol.status).StyleNew.ForeColor = Color.Green
                        .SetCellCheck(rowindex, _fcol.sel, CheckEnum.Checked)
                    Next
                End With

            Else

                'No matching invoice found, then uncheck the selection
                FLX.SetCellCheck(rowindex, _fcol.sel, CheckEnum.Unchecked)

            End If

            blnRet = True
        Catch ex As Exception
            blnRet = False
            XtraMessageBox.Show("[SearchInvoiceData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            dv = Nothing
        End Try

        Return blnRet

    End Function

#End Region

    ''' <summary>
    ''' Turning printing on reloads the layouts for the menu type in CMB_MENUS.EditValue. Turning it
    ''' off only disables the layout and copies boxes.
    ''' </summary>
    Private Sub TSPRINT_Toggled(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSPRINT.Toggled

        If TSPRINT.IsOn = True Then
            CMB_LAYOUT.Enabled = True
            cmbCopies.Enabled = True
            SetPrintLayout(CMB_MENUS.EditValue)
        Else
            CMB_LAYOUT.Enabled = False
            cmbCopies.Enabled = False
        End If

    End Sub

    'Check if any menu is selected
    'last modified: 3/5/2019
    Private Sub CMB_MENUS_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_MENUS.EditValueChanged
        ' Every branch switches printing off. The toggle is enabled only when exactly one menu is
        ' checked, because the layout list is loaded for a single menu type.
        Dim selectioncount As Integer = 0
        If CheckMenuSelection(selectioncount) = True Then
            If selectioncount = 1 Then
                TSPRINT.IsOn = False
                TSPRINT.Enabled = True 'Enable the print toggle
            Else
                TSPRINT.IsOn = False
                TSPRINT.Enabled = False 'Disable the print toggle
                CMB_LAYOUT.Enabled = False
            End If
        Else
            TSPRINT.IsOn = False
            TSPRINT.Enabled = False 'Disable the print toggle
            CMB_LAYOUT.Enabled = False
        End If
    End Sub

    Private Sub SetPrintLayout(ByVal menutype As Integer)
        Dim printmodel As Integer = 0

        Try

            ' A menu type outside these ranges loads no layouts, but the default format is still
            ' read below.
            Select Case menutype
                Case 201 To 299 : comn_func.LoadRepxLayouts(CMB_LAYOUT, Nothing, GARRETRA.Common.Enumerations.PRINTMODEL.INVOICE, menutype, company_id, mysql_conn, GARRETRA.Common.Enumerations.PRINTOPTION.NONE, "", False, False)
                Case 701 To 799, 901 To 999 : comn_func.LoadRepxLayouts(CMB_LAYOUT, Nothing, GARRETRA.Common.Enumerations.PRINTMODEL.SALESRETURN, menutype, company_id, mysql_conn, GARRETRA.Common.Enumerations.PRINTOPTION.NONE, "", False, False)
                Case 602 To 699, 801 To 899 : comn_func.LoadRepxLayouts(CMB_LAYOUT, Nothing, GARRETRA.Common.Enumerations.PRINTMODEL.PURCHASERETURN, menutype, company_id, mysql_conn, GARRETRA.Common.Enumerations.PRINTOPTION.NONE, "", False, False)
            End Select

            ' Set after the list is loaded, so the default layout is shown as the current choice.
            CMB_LAYOUT.Text = comn_func.GetDefaultPrintFormat(menutype, company_id, mysql_conn, "WIN", -1, False)

        Catch ex As Exception
            XtraMessageBox.Show("[SetPrintLayout]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    'Checks if atleast one menu is selected
    Private Function CheckMenuSelection(ByRef selectioncount As Integer) As Boolean
        Dim blnRet As Boolean = False

        Try

            With CMB_MENUS
                For i As Integer = 0 To .Properties.Items.Count - 1
                    If .Properties.Items(i).CheckState = CheckState.Checked Then
                        blnRet = True
                        selectioncount += 1
                    End If
                Next
            End With

        Catch ex As Exception
            blnRet = False
            XtraMessageBox.Show("[CheckMenuSelection]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        Return blnRet
    End Function

End Class
