' Handles fixing, unfixing, manual matching, print preview and the follow-up after a voucher edit
' on the reconciliation form. Fixing reads the rows ticked in the sel column of FLX_GSTR2 and
' writes their checksum into billmaster by id, or clears it on unfix, in one batched statement
' that ends in commit. The load and match buttons are then clicked again to refresh the grids.
' Preview copies every unticked row of both grids into defaultsas.gstr1_json_print through
' JSon.SavePrintableData, reads that table back and passes it to the report printer. TMR polls
' billmaster for the bill in _CURRENT_BILL_ID and retries a match when its bill number changes,
' using the shared fields _CURRENT_ROW, _MATCHED and the column-index holders _fcol and _fcolgst2.
Imports System.Data
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Imports GARRETRA.Commons, GARRETRA.Common.Enumerations
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Partial Public Class xtrarRconcileGSTR2
    Inherits XtraForm

    ''' <summary>
    ''' Reads the bill column of the billmaster row whose trnasid equals id. On any error it shows
    ''' the message and returns the empty DataTable, so callers can test Rows.Count without a null
    ''' check.
    ''' </summary>
    Private Function GetChangedData(ByVal id As Integer) As DataTable
        Dim dt As New DataTable
        Dim qstring As String = ""
        Try
            qstring = "select bill from billmaster where (trnasid=" & id & ");"
            dt = _COMON.GetData(qstring, _CONN, False)
        Catch ex As Exception
            XtraMessageBox.Show("[GetChangedData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Moves back only from the preview tab (index 1) to the grid tab (index 0); on tab 0 the click
    ''' does nothing.
    ''' </summary>
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click

        If TAB_CTRL.SelectedTabPageIndex = 1 Then
            TAB_CTRL.SelectedTabPageIndex = 0
        End If

    End Sub

    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        ' Clearing _CURRENT_BILL_ID makes the next TMR tick switch the timer off, so polling for
        ' an edited voucher stops once a preview is requested.
        _CURRENT_BILL_ID = 0
        If TAB_CTRL.SelectedTabPageIndex = 0 Then
            ' The report is shown only when every unmatched row was saved to the print table.
            If GeneratePrintData() Then
                PrintCall()
            End If
        End If

    End Sub

    Private Sub BTN_FIX_Click(sender As Object, e As EventArgs) Handles BTN_FIX.Click
        ' Clearing the id here also stops TMR polling, as in preview.
        _CURRENT_BILL_ID = 0
        ' Needs at least one ticked row. The caption then picks the mode: "Fix [Ctrl+F7]" fixes,
        ' and any other caption unfixes (BTN_LOD_FIX_Click sets "UnFix [Ctrl+F7]"). Both
        ' confirmations default to No.
        If IsAnyItemFixed() = True Then ' Any Item Fixed
            If BTN_FIX.Text = "Fix [Ctrl+F7]" Then
                If XtraMessageBox.Show("Fixed data won’t be loaded again from JSON and GSTR-2 of any month." & vbCrLf & "Are you sure you want to fix the selected data?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    If FixData() = True Then
                        ' After a fix the JSON data is reloaded and matching rerun. An unfix below
                        ' only reloads.
                        BTN_LOADJSON.PerformClick()
                        BTN_MATCH.PerformClick()
                    End If
                End If
            Else
                If XtraMessageBox.Show("You are about to unfix the fixed data. It will show again to reconcile." & vbCrLf & "Are you sure you want to Unfix the selected data?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    If UnFixData() = True Then
                        BTN_LOADJSON.PerformClick()
                    End If
                End If
            End If
        Else
            XtraMessageBox.Show("There is no data selected to fix.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If


    End Sub

    ''' <summary>
    ''' Builds one string holding an update per ticked row that has a non-empty checksum, appends
    ''' commit and runs it all in a single ExecuteQry call. Returns True only when ExecuteQry
    ''' reports success. If no row qualifies, nothing is sent and False is returned, so
    ''' BTN_FIX_Click skips the reload.
    ''' </summary>
    Private Function FixData() As Boolean
        Dim blnRet As Boolean = False
        Dim curID As Integer = 0
        Dim checksum As String = ""
        Dim qstring As String = ""
        Try
            With FLX_GSTR2
                ' Row 0 is the grid header, so data rows start at 1.
                For r As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(r, _fcolgst2.chksum).Trim.Length > 0 Then
                        If .GetCellCheck(r, _fcolgst2.sel) = CheckEnum.Checked Then
                            curID = Val(.GetDataDisplay(r, _fcolgst2.id))
                            checksum = .GetDataDisplay(r, _fcolgst2.chksum)
                            ' Backslashes and quotes are doubled for the SQL literal, e.g. a\b'c
                            ' is written as 'a\\b''c'. Val returns 0 for a non-numeric id cell.
                            qstring = qstring + "update billmaster set chksum='" & checksum.Replace("\", "\\").Replace("'", "''") & "' where (trnasid=" & curID & ");"
                        End If
                    End If
                Next
                If qstring.Trim.Length > 0 Then
                    qstring = qstring & " commit;"
                    blnRet = _COMON.ExecuteQry(qstring, _CONN)

                End If
            End With
        Catch ex As Exception
            blnRet = False
            XtraMessageBox.Show("[FixData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
        Return blnRet
    End Function

    ''' <summary>
    ''' Same batching as FixData, but sets chksum to an empty string for every ticked row, whether
    ''' or not it holds a checksum. Returns False with no database call when nothing is ticked.
    ''' </summary>
    Private Function UnFixData() As Boolean
        Dim blnRet As Boolean = False
        Dim curID As Integer = 0
        Dim qstring As String = ""
        Try
            With FLX_GSTR2
                For r As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(r, _fcolgst2.sel) = CheckEnum.Checked Then
                        curID = Val(.GetDataDisplay(r, _fcolgst2.id))
                        qstring = qstring + "update billmaster set chksum='' where (trnasid=" & curID & ");"
                    End If
                Next
                If qstring.Trim.Length > 0 Then
                    qstring = qstring & " commit;"
                    blnRet = _COMON.ExecuteQry(qstring, _CONN)
                End If
            End With

        Catch ex As Exception
            blnRet = False
            XtraMessageBox.Show("[UnFixData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return blnRet
    End Function

    ''' <summary>
    ''' Stops at the first row whose sel cell is ticked. Only the tick is tested, not any stored
    ''' checksum. Errors are shown and yield False.
    ''' </summary>
    Private Function IsAnyItemFixed() As Boolean
        Dim blnret As Boolean = False
        Try
            With FLX_GSTR2
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcolgst2.sel) = CheckEnum.Checked Then ' Checked Fixed
                        blnret = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsAnyItemFixed]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return blnret
    End Function

    ''' <summary>
    ''' Polls while _CURRENT_BILL_ID is positive and turns the timer off when it is zero. When
    ''' billmaster holds a bill number different from the grid row, the new number is copied in and
    ''' the match is retried for that row. The id, row and timer are then reset, so each edit is
    ''' handled once. Exceptions are swallowed, so a failing query simply tries again on the next
    ''' tick.
    ''' </summary>
    Private Sub TMR_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TMR.Tick
        Dim dtChanged As New DataTable
        Try
            If _CURRENT_BILL_ID > 0 Then
                dtChanged = GetChangedData(_CURRENT_BILL_ID)
                If dtChanged.Rows.Count > 0 Then
                    ' While the numbers are still equal nothing is reset, and the timer keeps
                    ' polling.
                    If FLX_GSTR2.Item(_CURRENT_ROW, _fcolgst2.inum) <> dtChanged.Rows(0)("bill") Then
                        FLX_GSTR2.Item(_CURRENT_ROW, _fcolgst2.inum) = dtChanged.Rows(0)("bill")
                        SetChangedDataMatch()
                        _CURRENT_BILL_ID = 0
                        _CURRENT_ROW = 0
                        Me.TMR.Enabled = False
                        FLX_GSTR2.Select()
                        FLX_GSTR2.Focus()
                    End If
                End If
            Else
                Me.TMR.Enabled = False
            End If
        Catch ex As Exception
        Finally
            ' The table is disposed on every path, including after a swallowed exception.
            If IsNothing(dtChanged) = False Then dtChanged.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks for the first FLX_GSTR1 row whose checksum cell equals the one read from _CURRENT_ROW
    ''' and whose ctin and inum match after trimming and upper-casing, so " 27abc " matches "27ABC".
    ''' On a hit both rows turn green and get ticked, the found row becomes current and _MATCHED
    ''' rises by one. Without a hit only the counter label is rewritten.
    ''' </summary>
    Private Sub SetChangedDataMatch()
        Dim gstin As String = ""
        Dim invoiceno As String = ""
        Dim checksum_gstr2 = ""
        Try
            With FLX_GSTR2
                gstin = .GetDataDisplay(_CURRENT_ROW, _fcolgst2.ctin).Trim.ToUpper
                invoiceno = .GetDataDisplay(_CURRENT_ROW, _fcolgst2.inum).Trim.ToUpper
                checksum_gstr2 = .GetDataDisplay(_CURRENT_ROW, _fcol.chksum)
            End With

            With FLX_GSTR1
                For r As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(r, _fcol.chksum) = checksum_gstr2 Then
                        If .GetDataDisplay(r, _fcol.ctin).Trim.ToUpper = gstin And .GetDataDisplay(r, _fcol.inum).Trim.ToUpper = invoiceno Then
                            .Row = r
                            FLX_GSTR2.Row = _CURRENT_ROW
                            ' Columns 1 through rsn are recoloured, so columns after rsn keep
                            ' their old colour.
                            FLX_GSTR2.GetCellRange(_CURRENT_ROW, 1, _CURRENT_ROW, _fcolgst2.rsn).StyleNew.ForeColor = Color.Green
                            FLX_GSTR2.SetCellCheck(_CURRENT_ROW, _fcolgst2.sel, CheckEnum.Checked)
                            .GetCellRange(r, 1, r, _fcol.rsn).StyleNew.ForeColor = Color.Green
                            .SetCellCheck(r, _fcol.sel, CheckEnum.Checked)
                            _MATCHED += 1
                            Exit For
                        End If
                    End If
                Next
            End With

            LBL_COUNTER.Text = _MATCHED
        Catch ex As Exception
            XtraMessageBox.Show("[SetChangedDataMatch]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Empties defaultsas.gstr1_json_print, then saves every unticked (unmatched) FLX_GSTR2 row as
    ''' seqType "1_GSTR2", followed by every unticked FLX_GSTR1 row as "2_GSTR1". SrNo restarts at 1
    ''' for each grid. A False from SavePrintableData jumps to ExitPoint with retBln still False, so
    ''' no preview follows. The Finally block restores the controls and cursor on every path.
    ''' </summary>
    Private Function GeneratePrintData() As Boolean
        Dim retBln As Boolean = False
        Dim objJson As New JSon

        Dim gstin As String = ""
        Dim party As String = ""
        Dim invdate As String = ""
        Dim invno As String = ""
        Dim taxbl As Double = 0
        Dim igstrate As Double = 0
        Dim igstamt As Double = 0
        Dim cgstamt As Double = 0
        Dim sgstamt As Double = 0
        Dim cessamt As Double = 0
        Dim invval As Double = 0
        Dim reverse As String = ""
        Dim seqType As String = ""
        Dim jsonmonth As String = ""
        Dim gstmonth As String = ""
        Dim SrNo As Integer = 0
        Try

            ' These controls are disabled because the DoEvents calls in the loops would otherwise
            ' let their clicks run mid-build.
            BTN_LOADJSON.Enabled = False
            BTN_MATCH.Enabled = False
            BTN_FIX.Enabled = False
            CMB_MONTH.Enabled = False
            EmptySpaceItem5.Text = "PREPARING PREVIEW"
            Application.DoEvents()

            Me.Cursor = Cursors.WaitCursor
            _COMON.ExecuteQry("delete from defaultsas.gstr1_json_print; commit;", _CONN)

            'GSTR 2
            With FLX_GSTR2
                PBAR.Properties.Maximum = .Rows.Count
                PBAR.EditValue = 0
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcolgst2.sel) = CheckEnum.Unchecked Then
                        SrNo += 1
                        gstin = .GetDataDisplay(i, _fcolgst2.ctin)
                        ' Apostrophes become spaces and backslashes are doubled, e.g. A'B\C is
                        ' saved as A B\\C.
                        party = .GetDataDisplay(i, _fcolgst2.party).Replace("'", " ").Replace("\", "\\")
                        invdate = .GetDataDisplay(i, _fcolgst2.idt)
                        invno = .GetDataDisplay(i, _fcolgst2.inum)
                        ' Assigning display text to a Double uses implicit conversion. A blank or
                        ' non-numeric cell throws, and control lands in the Catch with False
                        ' returned.
                        taxbl = .GetDataDisplay(i, _fcolgst2.txval)
                        igstrate = .GetDataDisplay(i, _fcolgst2.rt)
                        igstamt = .GetDataDisplay(i, _fcolgst2.iamt)
                        cgstamt = .GetDataDisplay(i, _fcolgst2.camt)
                        sgstamt = .GetDataDisplay(i, _fcolgst2.samt)
                        cessamt = .GetDataDisplay(i, _fcolgst2.csamt)
                        invval = .GetDataDisplay(i, _fcolgst2.val)
                        reverse = .GetDataDisplay(i, _fcolgst2.rchrg)
                        seqType = "1_GSTR2"
                        jsonmonth = _JSON_MONTH.ToUpper
                        gstmonth = CMB_MONTH.Text
                        ' The last argument is True only for the first GSTR2 row saved; every
                        ' GSTR1 row passes False.
                        If objJson.SavePrintableData(SrNo, gstin, party, invdate, invno, taxbl, igstrate, igstamt, cgstamt, sgstamt, cessamt, invval, reverse, seqType, jsonmonth, gstmonth, IIf(SrNo = 1, True, False), _CONN) = False Then
                            GoTo ExitPoint
                        End If
                    End If
                    PBAR.PerformStep()
                    Application.DoEvents()
                Next
            End With


            ' Resets numbering so GSTR1 rows are numbered from 1 again.
            SrNo = 0


            'GSTR1
            With FLX_GSTR1
                PBAR.Properties.Maximum = .Rows.Count
                PBAR.EditValue = 0
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = CheckEnum.Unchecked Then
                        SrNo += 1
                        gstin = .GetDataDisplay(i, _fcol.ctin)
                        party = .GetDataDisplay(i, _fcol.party)
                        invdate = .GetDataDisplay(i, _fcol.idt)
                        invno = .GetDataDisplay(i, _fcol.inum)
                        taxbl = .GetDataDisplay(i, _fcol.txval)
                        igstrate = .GetDataDisplay(i, _fcol.rt)
                        igstamt = .GetDataDisplay(i, _fcol.iamt)
                        cgstamt = .GetDataDisplay(i, _fcol.camt)
                        sgstamt = .GetDataDisplay(i, _fcol.samt)
                        cessamt = .GetDataDisplay(i, _fcol.csamt)
                        invval = .GetDataDisplay(i, _fcol.val)
                        reverse = .GetDataDisplay(i, _fcol.rchrg)
                        seqType = "2_GSTR1"
                        jsonmonth = _JSON_MONTH.ToUpper
                        gstmonth = CMB_MONTH.Text
                        If objJson.SavePrintableData(SrNo, gstin, party, invdate, invno, taxbl, igstrate, igstamt, cgstamt, sgstamt, cessamt, invval, reverse, seqType, jsonmonth, gstmonth, False, _CONN) = False Then
                            GoTo ExitPoint
                        End If
                    End If
                    PBAR.PerformStep()
                    Application.DoEvents()
                Next
            End With
            retBln = True
' Reached both after success and through GoTo on a failed save; retBln tells the two apart.
ExitPoint:
        Catch ex As Exception
            XtraMessageBox.Show("[GeneratePrintData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            objJson = Nothing
            BTN_LOADJSON.Enabled = True
            BTN_MATCH.Enabled = True
            BTN_FIX.Enabled = True
            CMB_MONTH.Enabled = True
            PBAR.EditValue = 0
            EmptySpaceItem5.Text = "MATCHES"
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
        Return retBln
    End Function

    ''' <summary>
    ''' Creates a printer for model GST2RCLVH and company _COID, leaves the text parameters empty
    ''' and previews into SASPREVIEW. Switches to tab 1 only when ReportPrint returns True.
    ''' </summary>
    Private Sub PrintCall()
        Try
            Me.Cursor = Cursors.WaitCursor

            If TAB_CTRL.SelectedTabPageIndex = 0 Then
                Dim printer As New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.GST2RCLVH, 0, 0, _COID)
                printer.ReportEmailBody = ""
                printer.ReportEmailSubject = ""
                printer.ReportLayoutRepxFileName = ""
                printer.ReportParamSelectedCompanies = _COID '' Selected Companies Comma Seperated 
                printer.ReportParamTitle = ""
                ' The data comes from the table GeneratePrintData has just filled, so this must
                ' run after it.
                printer.ReportParamDataTable = GetPrintableData()
                printer.ReportParamPeriod = ""
                printer.ReportParamWhere = ""
                printer.ReportParamHaving = ""
                If printer.ReportPrint(Me.MdiParent, Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) Then
                    TAB_CTRL.SelectedTabPageIndex = 1

                    SASPREVIEW.Select()
                    SASPREVIEW.Focus()
                End If

            End If
        Catch ex As Exception
            XtraMessageBox.Show("[PrintCall]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns every row of the print table, or an empty DataTable after showing any error.
    ''' </summary>
    Private Function GetPrintableData() As DataTable
        Dim dt As New DataTable
        Dim qstring As String = ""
        Try
            qstring = "select * from defaultsas.gstr1_json_print;"
            dt = _COMON.GetData(qstring, _CONN, False)
        Catch ex As Exception
            XtraMessageBox.Show("[GetPrintableData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
        Return dt
    End Function

#Region "GRID STRUCTURE . & VARIABLES STRUCTURE"

    ''' <summary>
    ''' Column numbers for FLX_GSTR1 held through _fcol. Each field is the index of a grid column,
    ''' not a cell value.
    ''' </summary>
    Private Structure fcol
        Public srno As Integer
        Public sel As Integer
        Public ctin As Integer
        Public party As Integer
        Public idt As Integer
        Public inum As Integer
        Public txval As Integer
        Public rt As Integer
        Public iamt As Integer
        Public camt As Integer
        Public samt As Integer
        Public csamt As Integer
        Public val As Integer
        Public rchrg As Integer
        Public nt_num As Integer
        Public nt_dt As Integer
        Public ntty As Integer
        Public rsn As Integer
        Public chksum As Integer
    End Structure

    ''' <summary>
    ''' Column numbers for FLX_GSTR2 held through _fcolgst2, with the same fields as fcol plus four
    ''' more. The id column supplies the billmaster key used by FixData and UnFixData.
    ''' </summary>
    Private Structure fcolgst2
        Public srno As Integer
        Public sel As Integer
        Public ctin As Integer
        Public party As Integer
        Public idt As Integer
        Public inum As Integer
        Public txval As Integer
        Public rt As Integer
        Public iamt As Integer
        Public camt As Integer
        Public samt As Integer
        Public csamt As Integer
        Public val As Integer
        Public rchrg As Integer
        Public nt_num As Integer
        Public nt_dt As Integer
        Public ntty As Integer
        Public rsn As Integer
        Public chksum As Integer
        Public menutype As Integer
        Public vhno As Integer
        Public eptid As Integer
        Public id As Integer
    End Structure

#End Region

    Private Sub FLX_GSTR2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles FLX_GSTR2.KeyDown
        ' Ctrl+Enter, with neither Shift nor Alt held, opens the row's voucher through
        ' LoadVoucher.
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Enter Then
                LoadVoucher()
            End If
        End If
    End Sub

    Private Sub BTN_MANUAL_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_MANUAL.Click
        MatchManual()
    End Sub

    ''' <summary>
    ''' Pairs the current row of each grid by hand. The FLX_GSTR1 row must have a non-empty
    ''' checksum. That checksum is copied into the FLX_GSTR2 row's chksum cell, where FixData later
    ''' reads it, and both rows are coloured green and ticked.
    ''' </summary>
    Private Sub MatchManual()
        Dim gstr2_row As Integer = 0
        Dim gstr1_row As Integer = 0
        Dim gstin As String = ""
        Dim invoiceno As String = ""
        Dim checksum_gstr1 = ""
        Try

            gstr1_row = FLX_GSTR1.Row
            gstr2_row = FLX_GSTR2.Row


            With FLX_GSTR2
                gstin = .GetDataDisplay(gstr2_row, _fcolgst2.ctin).Trim.ToUpper
                invoiceno = .GetDataDisplay(gstr2_row, _fcolgst2.inum).Trim.ToUpper
                checksum_gstr1 = FLX_GSTR1.GetDataDisplay(gstr1_row, _fcol.chksum)
                If checksum_gstr1.Trim.Length > 0 Then
                    With FLX_GSTR1
                        ' Measured before the ticks are set, so a pair that was already fully
                        ' ticked is not counted twice. A pair with only one side ticked still adds
                        ' one.
                        Dim alreadyMatched As Boolean = FLX_GSTR2.GetCellCheck(gstr2_row, _fcolgst2.sel) = CheckEnum.Checked AndAlso .GetCellCheck(gstr1_row, _fcol.sel) = CheckEnum.Checked
                        FLX_GSTR2.GetCellRange(gstr2_row, 1, gstr2_row, _fcolgst2.rsn).StyleNew.ForeColor = Color.Green
                        FLX_GSTR2.SetCellCheck(gstr2_row, _fcolgst2.sel, CheckEnum.Checked)
                        FLX_GSTR2.Item(gstr2_row, _fcolgst2.chksum) = checksum_gstr1

                        .GetCellRange(gstr1_row, 1, gstr1_row, _fcol.rsn).StyleNew.ForeColor = Color.Green
                        .SetCellCheck(gstr1_row, _fcol.sel, CheckEnum.Checked)


                        If Not alreadyMatched Then _MATCHED += 1
                    End With
                    LBL_COUNTER.Text = _MATCHED
                Else
                    XtraMessageBox.Show("JSON checksum failed. Can't update the entry checksum.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[MatchManual]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shows only fixed data: both grids are cut to their header row and SetGSTR2Grid is called
    ''' with True. On success BTN_FIX is switched to unfix mode. Match, manual match and preview
    ''' stay disabled, so fixed rows can only be unfixed from here.
    ''' </summary>
    Private Sub BTN_LOD_FIX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_LOD_FIX.Click
        Dim objJson As New JSon
        Try
            Me.Cursor = Cursors.WaitCursor
            LBL_COUNTER.Text = "0"
            BTN_MANUAL.Enabled = False
            BTN_MATCH.Enabled = False
            BTN_PREVIEW.Enabled = False
            FLX_GSTR1.Rows.Count = 1
            FLX_GSTR2.Rows.Count = 1
            Application.DoEvents()
            If SetGSTR2Grid(objJson, True) Then
                LBL_GSTR2_MSG.Text = "Data of GSTR-2 [Fixed Data]"
                BTN_FIX.Enabled = True
                BTN_FIX.Text = "UnFix [Ctrl+F7]"
            Else
                LBL_GSTR2_MSG.Text = "No Fixed Data !"
                BTN_FIX.Enabled = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Load Fixed]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            objJson = Nothing
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub FLX_GSTR2_CellChecked(ByVal sender As Object, ByVal e As RowColEventArgs) Handles FLX_GSTR2.CellChecked
        ' Ticking a box also selects its row in FLX_GSTR2.
        FLX_GSTR2.Rows(e.Row).Selected = True

    End Sub

    Private Sub FLX_GSTR1_CellChecked(ByVal sender As Object, ByVal e As RowColEventArgs) Handles FLX_GSTR1.CellChecked
        ' Ticking a box also selects its row in FLX_GSTR1.
        FLX_GSTR1.Rows(e.Row).Selected = True

    End Sub

End Class
