' Lists bills awaiting an e-invoice in the FLX grid and lets the user select rows, open the
' underlying bill, check each selected bill's data and then start generation. Checking a row turns
' it blue and enables BtnValidate. Validation loads each checked, visible bill through GetData,
' runs ValidateInvoice and ValidateItems, writes the result text into the status cell, and stores
' a pass flag of 1 or 0 in that cell's style UserData. IsInvoicesAreValidated reads those flags to
' decide whether BTN_GENERATE is enabled. Generation starts BackgrdWorker, and UpdateEInvoiceData
' writes a row's IRN and acknowledgement values to the eway and billmaster tables.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.License

Partial Public Class XtraE_Invoice_Online
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Common Functions"
    ''' <summary>
    ''' Row 0 is the header, so its check box in the selection column acts as a select-all toggle.
    ''' On data rows, only edits to the selection column matter: the row's text colour shows whether
    ''' it is selected, and BtnValidate follows whether any row is still checked.
    ''' </summary>
    Private Sub FLX_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        With FLX
            If e.Row = 0 Then
                If .GetCellCheck(0, _fcol.sel) = CheckEnum.Checked Then
                    SelectAll(True)
                Else
                    SelectAll(False)
                End If
            Else
                If e.Col = _fcol.sel Then
                    If .GetCellCheck(e.Row, _fcol.sel) = CheckEnum.Checked Then
                        .GetCellRange(e.Row, 1, e.Row, .Cols.Count - 1).StyleNew.ForeColor = Color.Blue
                    Else
                        .GetCellRange(e.Row, 1, e.Row, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                    End If

                    ' Validation button
                    BtnValidate.Enabled = IsAnyInvoiceSelected()
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Only the header's selection cell can be edited in row 0. On data rows, the selection check
    ''' and the json column are the only editable cells.
    ''' </summary>
    Private Sub FLX_BeforeEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        With FLX
            If e.Row = 0 Then
                Select Case e.Col
                    Case _fcol.sel
                        e.Cancel = False
                    Case Else
                        e.Cancel = True
                End Select
            Else
                Select Case e.Col
                    Case _fcol.sel
                        ' A row can be checked only while its IRN cell is blank, so a bill that
                        ' already shows an IRN cannot be selected again.
                        If .GetDataDisplay(e.Row, _fcol.irn).Trim.Length = 0 Then
                            e.Cancel = False
                        Else
                            e.Cancel = True
                        End If
                    Case _fcol.json
                        e.Cancel = False
                    Case Else
                        e.Cancel = True
                End Select
            End If
        End With
    End Sub
    ''' <summary>
    ''' Scans the data rows from 1 and stops at the first checked one. Hidden rows count here,
    ''' unlike during validation. If an error occurs, the method returns False after showing a
    ''' message.
    ''' </summary>
    Private Function IsAnyInvoiceSelected() As Boolean
        Dim _ret_val As Boolean = False

        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = CheckEnum.Checked Then
                        _ret_val = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            _ret_val = False
            XtraMessageBox.Show("[IsAnyInvoiceSelected]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return _ret_val
    End Function
    ''' <summary>
    ''' Counts every checked data row, hidden ones included; BTN_GENERATE_Click uses this count as
    ''' the total number of processes. An error resets the count to 0.
    ''' </summary>
    Private Function GetSelectedItemCount() As Integer
        Dim _ret_val As Integer = 0

        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = CheckEnum.Checked Then
                        _ret_val += 1
                    End If
                Next
            End With
        Catch ex As Exception
            _ret_val = 0
            XtraMessageBox.Show("[GetSelectedItemCount]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return _ret_val
    End Function

#End Region
#Region "Open Invoice"
    Private Sub FLX_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FLX.DoubleClick
        OpenInvoice()
    End Sub
    ''' <summary>
    ''' Only Ctrl+Enter opens the bill; the same key with Shift or Alt also held is ignored.
    ''' </summary>
    Private Sub FLX_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FLX.KeyDown
        If e.Control And Not e.Shift And Not e.Alt Then
            Select Case e.KeyCode
                Case Keys.Enter, Keys.Return
                    OpenInvoice()
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Acts only when the current column lies to the right of the selection column, so a click on
    ''' the check box never opens a form. The five CInt conversions run before the Try block, so a
    ''' blank or non-numeric cell raises an error before the message box can catch it.
    ''' </summary>
    Private Sub OpenInvoice()
        If FLX.Col > _fcol.sel Then
            If FLX.Row > 0 Then
                Dim _billid As Integer = CInt(FLX.GetDataDisplay(FLX.Row, _fcol.billid))
                Dim _purcid As Integer = CInt(FLX.GetDataDisplay(FLX.Row, _fcol.ept))
                Dim _billtype As Integer = CInt(FLX.GetDataDisplay(FLX.Row, _fcol.mnutype))
                Dim _reftype As Integer = CInt(FLX.GetDataDisplay(FLX.Row, _fcol.refacid))
                Dim _vhno As Integer = CInt(FLX.GetDataDisplay(FLX.Row, _fcol.vhno))

                Try
                    Me.Cursor = Cursors.WaitCursor
                    ' The bill type picks the form: 201–299 opens the sales form, 601–699 and
                    ' 801–899 open the purchase-return form, and 701–799 and 901–999 open the
                    ' sale-return form. For example, a type of 250 opens the sales form. A type
                    ' outside every range opens nothing.
                    Select Case _billtype
                        Case 201 To 299
                            Dim salesfrm As New sales.salesfrm(MdiParent, mysql_conn.Database, company_id, ac_year, user_id, _purcid, _reftype, "TRADING", False)
                            salesfrm.EditMeNow(_billtype, _vhno, True, True, "", False, "0")
                        Case 601 To 699, 801 To 899
                            Dim purchreturnfrm As New purchreturn.purchreturnfrm(MdiParent, mysql_conn.Database, company_id, ac_year, user_id, _purcid, _reftype)
                            purchreturnfrm.EditMeNow(_billtype, _vhno)
                        Case 701 To 799, 901 To 999
                            Dim salereturnfrm As New salereturn.salereturnfrm(MdiParent, mysql_conn.Database, company_id, ac_year, user_id, _purcid)
                            salereturnfrm.EditMeNow(_billtype, _vhno)
                    End Select
                Catch ex As Exception
                    XtraMessageBox.Show("[OpenInvoice]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    ' Runs on success or failure, so the wait cursor never stays on screen after a
                    ' form fails to open.
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Sets the check and the matching colour on every data row, hidden rows included, and then
    ''' refreshes the state of BtnValidate from the result.
    ''' </summary>
    Private Sub SelectAll(ByVal check As Boolean)
        Try
            With FLX
                For count As Integer = 1 To .Rows.Count - 1
                    If check Then
                        .SetCellCheck(count, _fcol.sel, CheckEnum.Checked)
                        .GetCellRange(count, 1, count, .Cols.Count - 1).StyleNew.ForeColor = Color.Blue
                    Else
                        .SetCellCheck(count, _fcol.sel, CheckEnum.Unchecked)
                        .GetCellRange(count, 1, count, .Cols.Count - 1).StyleNew.ForeColor = Color.Black
                    End If
                Next

                ' Validation button
                BtnValidate.Enabled = IsAnyInvoiceSelected()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAll]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "Validate Invoice"
    ''' <summary>
    ''' Returns True unless a checked, visible row has a status flag of 0. With no checked rows, the
    ''' result stays True. An error is shown and also leaves the result at its initial True.
    ''' </summary>
    Private Function IsInvoicesAreValidated() As Boolean
        Dim _ret_val As Boolean = True

        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = CheckEnum.Checked Then
                        If .Rows(i).IsVisible Then
                            If .GetCellRange(i, _fcol.status).StyleDisplay.UserData = 0 Then
                                _ret_val = False
                                Exit For
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsInvoicesAreValidated]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return _ret_val
    End Function
    ''' <summary>
    ''' All three buttons are disabled while the loop runs, and Refresh repaints them before the
    ''' long work starts.
    ''' </summary>
    Private Sub BtnValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnValidate.Click
        BTN_GENERATE.Enabled = False
        BtnValidate.Enabled = False
        BTN_LOAD.Enabled = False
        Refresh()

        With FLX
            PBAR.EditValue = 0
            ' The bar gets one step for each data row, and every row steps it whether checked or
            ' not, so the bar ends full.
            PBAR.Properties.Maximum = .Rows.Count - 1

            For i As Integer = 1 To .Rows.Count - 1
                If .GetCellCheck(i, _fcol.sel) = CheckEnum.Checked Then
                    If .Rows(i).IsVisible Then
                        ' The pass flag is stored in the status cell's style UserData.
                        ' IsInvoicesAreValidated reads it back later, so the two methods must use
                        ' the same cell and the same values 1 and 0.
                        If ValidateInvoices(CInt(.Item(i, _fcol.billid)), i) Then
                            .GetCellRange(i, _fcol.status).StyleNew.UserData = 1
                        Else
                            .GetCellRange(i, _fcol.status).StyleNew.UserData = 0
                        End If
                    End If
                End If

                PBAR.PerformStep()
                ' Keeps the form painting and the progress bar moving between bills, because each
                ' validation makes database calls on the UI thread.
                Application.DoEvents()
            Next
        End With

        ' Generation becomes available only when every checked, visible row passed; a single row
        ' with flag 0 keeps it disabled.
        BTN_GENERATE.Enabled = IsInvoicesAreValidated()
        BtnValidate.Enabled = True
        BTN_LOAD.Enabled = True
        PBAR.EditValue = 0
        Refresh()
    End Sub

    ''' <summary>
    ''' Both tables are filled from stored procedures keyed by the bill id. On error a message is
    ''' shown and the error is passed on to the caller.
    ''' </summary>
    Private Sub GetData(ByVal billid As Integer, ByRef inv_dtble As DataTable, ByRef item_dtble As DataTable)
        Try
            Using _SDA_Lines_Invoice As New MySqlDataAdapter("eInvoice_Invoice", mysql_conn)
                With _SDA_Lines_Invoice
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.Parameters.AddWithValue("pbill_id", billid)
                    .Fill(inv_dtble)
                End With
            End Using
            Using _SDA_Lines_Items As New MySqlDataAdapter("eInvoice_Items", mysql_conn)
                With _SDA_Lines_Items
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.Parameters.AddWithValue("pbill_id", billid)
                    .Fill(item_dtble)
                End With
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when both validators produce no messages. Any exception is shown and
    ''' leaves the result False, including one rethrown by GetData or ValidateItems. The rejected
    ''' row then gets flag 0 from the caller. Both tables are disposed on every path.
    ''' </summary>
    Private Function ValidateInvoices(ByVal billid As Integer, ByVal rowindex As Integer) As Boolean
        Dim _ret_val As Boolean = False
        Dim _invoice_table As New DataTable
        Dim _item_table As New DataTable

        Dim _invoice_validation As String = ""
        Dim _item_validation As String = ""

        Try
            GetData(billid, _invoice_table, _item_table)
            _invoice_validation = ValidateInvoice(_invoice_table)
            _item_validation = ValidateItems(_item_table)

            ' Both message strings are joined before the test. For example, "♦ Invalid seller
            ' GSTIN" from the invoice check plus an empty item result is non-empty, so the status
            ' reads "Error(s):" followed by that line.
            If (_invoice_validation + _item_validation).Trim.Length > 0 Then
                FLX.Item(rowindex, _fcol.status) = "Error(s):" + vbCrLf + _invoice_validation + _item_validation
                FLX.GetCellRange(rowindex, _fcol.status).StyleNew.ForeColor = Color.Red
            Else
                ' ☺☻♦
                FLX.Item(rowindex, _fcol.status) = "☺ Initial validation success"
                FLX.GetCellRange(rowindex, _fcol.status).StyleNew.ForeColor = Color.Green
                _ret_val = True
            End If
            ' Each error message takes its own line, so rows are resized to keep multi-line status
            ' text visible.
            FLX.AutoSizeRows()
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateInvoices]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_invoice_table) Then _invoice_table.Dispose()
            If Not IsNothing(_item_table) Then _item_table.Dispose()
        End Try

        Return _ret_val
    End Function
    ''' <summary>
    ''' Each failed check adds one line to the result, and every row of the invoice table is
    ''' checked. Errors are shown but not rethrown, so the messages gathered before the failure are
    ''' still returned.
    ''' </summary>
    Private Function ValidateInvoice(ByVal d As DataTable) As String
        Dim _ret_val As String = ""
        Try
            For Each row As DataRow In d.Rows
                If row("user_gstin").ToString.Trim.Length < 15 Then _ret_val += "♦ Invalid seller GSTIN" + vbCrLf
                ' Val turns blank or non-numeric text into 0, so it counts as invalid. For
                ' example, Val("560001") is 560001 and Val("") is 0. The seller pin code is
                ' read as text first, so a null value also counts as 0.
                If Val(row("seller_pincode").ToString) = 0 Then _ret_val += "♦ Invalid seller pin code" + vbCrLf
                If row("seller_state_code").ToString.Trim.Length = 0 Then _ret_val += "♦ Invalid seller state code" + vbCrLf

                ' A buyer GSTIN shorter than 15 characters is accepted only when it reads "URP"
                ' after trimming, in any letter case. For example, " urp " passes, and a
                ' 10-character number fails.
                If row("buyer_gstin").ToString.Trim.Length < 15 Then
                    If row("buyer_gstin").ToString.Trim.ToUpper <> "URP" Then _ret_val += "♦ Invalid buyer GSTIN" + vbCrLf
                End If
                If Val(row("buyer_pincode")) = 0 Then _ret_val += "♦ Invalid buyer pin code" + vbCrLf
                If row("buyer_state_code").ToString.Trim.Length = 0 Then _ret_val += "☻ Invalid buyer state code" + vbCrLf

                If Val(row("disp_pincode")) = 0 Then _ret_val += "♦ Invalid dispatch pin code" + vbCrLf
                If row("disp_state_code").ToString.Trim.Length = 0 Then _ret_val += "♦ Invalid dispatch state code" + vbCrLf
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateInvoice]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _ret_val
    End Function
    ''' <summary>
    ''' An HSN code shorter than 6 characters after trimming adds a message; for example, "8471" has
    ''' length 4. An item value of zero or less also adds one. Errors here are rethrown, so
    ''' ValidateInvoices marks the row as failed.
    ''' </summary>
    Private Function ValidateItems(ByVal d As DataTable) As String
        Dim _ret_val As String = ""
        Try
            For Each row As DataRow In d.Rows
                If row("hsn_code").ToString.Trim.Length < 6 Then _ret_val += "♦ HSN Code must be a minimum length of 6 and a maximum length of 8" + vbCrLf
                If row("total_item_value") <= 0 Then _ret_val += "♦ Invalid item value" + vbCrLf
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateItems]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        End Try
        Return _ret_val
    End Function
#End Region
#Region "Generate e-Invoice"
    ''' <summary>
    ''' Reads the IRN and acknowledgement values already placed in the grid row, then saves them.
    ''' The eway row keyed by bill id is inserted when IsEntryExist returns Nothing and updated
    ''' otherwise; after that, the IRN is copied onto the billmaster row. Errors are shown but not
    ''' rethrown, so the caller cannot tell whether the save succeeded.
    ''' </summary>
    Private Sub UpdateEInvoiceData(ByVal rowindex As Integer)
        Dim _qry As String = ""
        Dim _ackno As String = ""
        Dim _ackdt As String = ""
        Dim _irn As String = ""
        Dim _billid As Integer = 0
        Dim _signedqrcode As String = ""
        Try
            _billid = CInt(FLX.Item(rowindex, _fcol.billid))
            _ackno = CStr(FLX.Item(rowindex, _fcol.ackno))
            _ackdt = CStr(FLX.Item(rowindex, _fcol.ackdt))
            _irn = CStr(FLX.Item(rowindex, _fcol.irn))
            _signedqrcode = CStr(FLX.Item(rowindex, _fcol.signedqrcode))
            If IsNothing(comn_func.IsEntryExist("eway", "billid", "billid", CStr(_billid), mysql_conn, "")) Then
                _qry = "insert into eway (billid,irn,ackno,ackdt,signedqrcode) values (@billid,@irn,@ackno,@ackdt,@signedqrcode); commit;"
            Else
                _qry = "update eway set irn=@irn,ackno=@ackno,ackdt=@ackdt,signedqrcode=@signedqrcode where (billid=@billid); commit;"
            End If

            ' Each statement carries its own commit, so the eway write is kept even if the
            ' billmaster update that follows fails.
            Using qry As New MySqlCommand(_qry, mysql_conn)
                qry.Parameters.AddWithValue("@billid", _billid)
                qry.Parameters.AddWithValue("@irn", _irn)
                qry.Parameters.AddWithValue("@ackno", _ackno)
                qry.Parameters.AddWithValue("@ackdt", _ackdt)
                qry.Parameters.AddWithValue("@signedqrcode", _signedqrcode)
                qry.ExecuteNonQuery()
            End Using

            _qry = "update billmaster set irn=@irn where (trnasid=@billid); commit;"
            Using qry As New MySqlCommand(_qry, mysql_conn)
                qry.Parameters.AddWithValue("@irn", _irn)
                qry.Parameters.AddWithValue("@billid", _billid)
                qry.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateEInvoiceData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The JSON for the row is kept in the json cell's style UserData. It is written to one fixed
    ''' file under the application's Reports folder, overwriting the previous contents, and that
    ''' file is opened in Notepad.
    ''' </summary>
    Private Sub FLX_CellButtonClick(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.CellButtonClick
        Dim path As String = My.Application.Info.DirectoryPath & "\Reports\einvoice.json"

        Dim fs As System.IO.StreamWriter = Nothing

        Try
            Dim _app = FLX.GetCellRange(FLX.Row, _fcol.json).StyleDisplay.UserData
            If Not IsNothing(_app) Then
                fs = New System.IO.StreamWriter(path)
                fs.WriteLine(_app)
                fs.Dispose()
                comn_func.StartProcess("notepad.exe", "/A " & path, ProcessWindowStyle.Maximized)
            Else
                XtraMessageBox.Show("JSon not generated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[Open JSon]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Catches the case where the write fails before the explicit Dispose, so the file
            ' handle is still released.
            If Not IsNothing(fs) Then fs.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Generation proceeds only while the web service reports a positive remaining hit count. The
    ''' confirmation defaults to No.
    ''' </summary>
    Private Sub BTN_GENERATE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_GENERATE.Click
        If web_service.GetEInvoiceBalanceHitCount(mysql_conn) > 0 Then
            If XtraMessageBox.Show("Are you sure you want to generate e-Invoice?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                BTN_GENERATE.Enabled = False
                BtnValidate.Enabled = False
                BTN_LOAD.Enabled = False
                Refresh()

                ' The counters are reset before the worker starts, and the total equals the number
                ' of checked rows. The worker is started only when it is idle, so a second click
                ' cannot start a parallel run.
                _Process_Counter = 0
                _Total_Processes = GetSelectedItemCount()
                If Not BackgrdWorker.IsBusy Then
                    BackgrdWorker.RunWorkerAsync()
                End If
            End If
        Else
            XtraMessageBox.Show("Your e-Invoice online generation license has expired." & vbCrLf & "Renew the license to continue.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

#End Region

End Class
