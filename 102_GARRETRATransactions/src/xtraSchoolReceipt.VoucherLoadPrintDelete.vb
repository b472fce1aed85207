' Loads a saved student fee receipt voucher into the form, previews or prints it, deletes it, and
' keeps the related grids and dates in step. LoadVoucher reads the number typed in
' VoucherNumberEdit and queries the voucher header joined with its fee lines, book account and
' student. It fills the header controls from the first row and adds one FLX_ENTRY row per fee
' line, then stores the internal voucher id in VoucherNumberEdit.Tag. GeneratePreview,
' DeleteVoucher and UpdateClearing all key off that Tag, so a voucher must be loaded before they
' act on it. The student list and previous-fees grids pass voucher numbers back into LoadVoucher
' when clicked.
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports RaldaDor
Imports RaldaDor.Services
Imports GARRETRA.Printer
Imports System.Windows.Forms

Partial Public Class xtraSchoolReceipt
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Controls"

#End Region

#Region "Structure"

    ''' <summary>
    ''' Column positions for the fee-entry grid: each field holds the index passed as the column
    ''' argument of FLX_ENTRY.Item, so these fields decide where each fee line's values are written;
    ''' TypeItem also names the column widened in FLX_TOTAL.
    ''' </summary>
    Structure fcolEntry
        Dim SrNo As Integer
        Dim TypeItem As Integer
        Dim BillOrChqDate As Integer
        Dim TotalDays As Integer
        Dim ALAmount As Integer
        Dim ALOutPut As Integer
        Dim ALTransID As Integer
        Dim ALAccID As Integer
        Dim ALBehavior As Integer
    End Structure

    ''' <summary>
    ''' Column positions for the previous-fees grids; vhno is the column read when a row is
    ''' double-clicked to open that voucher, and account is the column widened after a load.
    ''' </summary>
    Structure fcolprefees
        Dim dt As Integer
        Dim vhno As Integer
        Dim account As Integer
        Dim amt As Integer
        Dim stat As Integer
        Dim vhid As Integer
    End Structure

    ''' <summary>
    ''' Column positions for the student list grid; lstvhno holds the voucher number that a
    ''' cell-button click loads.
    ''' </summary>
    Structure fcolsLst
        Dim srno As Integer
        Dim sel As Integer
        Dim stdnt As Integer
        Dim code As Integer
        Dim father As Integer
        Dim std As Integer
        Dim div As Integer
        Dim roll As Integer
        Dim lstdt As Integer
        Dim lstvhno As Integer
        Dim stdid As Integer
        Dim lstvhid As Integer
    End Structure

#End Region

#Region "Variables"

#End Region

#Region "Load / Save / Preview / Print"

    ''' <summary>
    ''' Returns True only when at least one row came back for the typed number. With no rows it
    ''' warns and returns False, and on any exception it disables delete and shows the error. The
    ''' number box is disabled while loading and re-enabled in Finally whatever the outcome.
    ''' </summary>
    Private Function LoadVoucher() As Boolean
        LoadVoucher = False
        Dim _query As String = ""
        Dim _dt As New Data.DataTable
        Dim _vhno As Integer = 0
        Dim _cnt As Integer = 0
        Dim studnt As Integer = 0

        Try

            ' A non-numeric entry throws here, before ClearCtrls, so the previous contents stay on
            ' screen.
            _vhno = CInt(Me.VoucherNumberEdit.EditValue)

            Me.VoucherNumberEdit.Enabled = False
            Me.Refresh()

            ClearCtrls()

            Me.Cursor = Cursors.WaitCursor

            ' studnt is still 0 here, so the IIf drops the student filter and the voucher is
            ' matched by number, menu type and company only; the left join gives one row per fee
            ' line, ordered by srno.
            _query = "select " & _
                     " concat(book.acname,' [',book.accode,']') as book,book.trnasid as bookid," & _
                     " ifnull(concat(studnt.st_name,' [',studnt.code,']'),space(1)) as studnt," & _
                     " ifnull(studnt.trnasid,0) as studntid," & _
                     " recdtrn.*,recdtrn_trans.srno,recdtrn_trans.typeitem,recdtrn_trans.billorchqdate,recdtrn_trans.altransid,recdtrn_trans.alamount,recdtrn_trans.aloutput,recdtrn_trans.albehavior,recdtrn_trans.alaccid," & _
                     "recdtrn_trans.totaldays," & _
                     "recdtrn.trnasid as vhid from recdtrn left join recdtrn_trans on (recdtrn.trnasid=recdtrn_trans.slipid)" & _
                     " left join accountmaster book on (book.trnasid=recdtrn.mnuactransid)" & _
                     " left join student studnt on (studnt.trnasid=recdtrn.actransid)" & _
                     " where (recdtrn.voucherno=" & _vhno & ") and " & IIf(studnt <= 0, "", "(recdtrn.actransid=" & studnt & ") and ") & "(recdtrn.mnutype=" & Me._MENUTYPE & _
                     ") And (recdtrn.companyid=" & Me._COMPANYID & ") " & "order by recdtrn_trans.srno;"

            _dt = Me._COMMN.GetData(_query, Me._CONN, False)

            With Me.FLX_ENTRY
                ' Row 0 is the header row, so the grid gets one data row per returned line; with
                ' zero rows only the header remains.
                .Rows.Count = _dt.Rows.Count + 1

                If _dt.Rows.Count > 0 Then

                    .BeginUpdate()

                    For Each drw As DataRow In _dt.Rows

                        _cnt = _cnt + 1

                        ' Header columns repeat on every joined row, so they are copied from the
                        ' first row only.
                        If _cnt = 1 Then

                            ' The internal id, not the typed number, is kept in the Tag; preview,
                            ' delete and the clearing update all read it from here.
                            Me.VoucherNumberEdit.Tag = Val(drw("VHID"))
                            Me.TXT_STUDNT.Text = drw("STUDNT")
                            Me.TXT_STUDNT.Tag = drw("STUDNTID")
                            Me.TXT_BOOK.Text = drw("BOOK")
                            Me.TXT_BOOK.Tag = drw("BOOKID")
                            Me.TXT_VHDATE.Value = DateTime.Parse(drw("TransDate")).ToString("dd/MM/yyyy")
                            Me.TXT_BOOK.Tag = drw("BOOKID")
                            Me.TXT_CHQNO.Text = drw("CHQ_NO")
                            Me.TXT_CHDT.Value = DateTime.Parse(drw("CHQ_DT")).ToString("dd/MM/yyyy")
                            Me.TXT_AMT.Text = Val(drw("Amount")).ToString("0.00")
                            Me.CMB_BANK.Text = drw("BANK")
                            Me.TXT_FEES_FRM.Value = DateTime.Parse(drw("FEES_FRM")).ToString("dd/MM/yyyy")
                            Me.TXT_FEES_TO.Value = DateTime.Parse(drw("FEES_TO")).ToString("dd/MM/yyyy")
                            Me.QuarterComboBox.Text = drw("QTR")
                            ' Edit mode makes TXT_FEES_TO_Leave skip recalculating the loaded
                            ' lines.
                            Me._EDITMODE = True

                            Call GetStudentMasterData(CInt(Me.TXT_STUDNT.Tag))

                        End If

                        ' _cnt starts at 1, so it doubles as the grid row index; the serial is
                        ' shown with two digits, e.g. row 3 becomes "03".
                        .Item(_cnt, _fcolEntry.SrNo) = _cnt.ToString("00")
                        .Item(_cnt, _fcolEntry.TypeItem) = drw("TypeItem")
                        .Item(_cnt, _fcolEntry.BillOrChqDate) = DateTime.Parse(drw("BillOrChqDate")).ToString("dd/MM/yyyy")
                        .Item(_cnt, _fcolEntry.TotalDays) = drw("TotalDays")
                        .Item(_cnt, _fcolEntry.ALAmount) = drw("ALAmount")
                        .Item(_cnt, _fcolEntry.ALOutPut) = drw("ALOutPut")
                        .Item(_cnt, _fcolEntry.ALTransID) = drw("ALTransID")
                        .Item(_cnt, _fcolEntry.ALAccID) = drw("ALAccID")
                        .Item(_cnt, _fcolEntry.ALBehavior) = drw("ALBehavior")

                    Next

                    .EndUpdate()
                    ' SetTotal runs after EndUpdate, so the totals cover every loaded line.
                    SetTotal()

                    Me.BTN_DEL.Enabled = True

                    SetColumnWidth(Me.FLX_ENTRY, Me._fcolEntry.TypeItem)
                    SetColumnWidth(Me.FLX_PRE_FEES, Me._fcolprefees.account)
                    SetColumnWidth(Me.PreFeesTotalGrid, Me._fcolprefees.account)
                    SetColumnWidth(Me.FLX_TOTAL, Me._fcolEntry.TypeItem)

                    LoadVoucher = True

                Else

                    XtraMessageBox.Show("Voucher doesn't exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End If

            End With

        Catch ex As Exception
            Me.BTN_DEL.Enabled = False
            LoadVoucher = False
            XtraMessageBox.Show("[LoadVoucher]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' _dt is disposed even on failure, and the voucher box is re-enabled so another number
            ' can be entered.
            _dt.Dispose()
            Me.VoucherNumberEdit.Enabled = True
            Me.Refresh()
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Builds a STUDENT_RECEIPT report filtered to the loaded voucher id and either shows it in the
    ''' preview tab (Print False) or sends it to the printer. Afterwards the chosen layout is saved
    ''' as the default print format for this menu type and company.
    ''' </summary>
    Private Function GeneratePreview(ByVal Print As Boolean) As Boolean
        GeneratePreview = False
        Dim pr As GARRETRA.Printer.Printer = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor

            pr = New GARRETRA.Printer.Printer(Me._CONN, PRINTMODEL.STUDENT_RECEIPT, 0, 0, Me._COMPANYID)
            pr.ReportLayoutComboboxEdit = Me.CMB_LAYOUT
            pr.ReportLayoutRepxFileName = Me.CMB_LAYOUT.Text
            ' The selected quarter index picks the month name passed as the join parameter, e.g.
            ' index 2 passes DECEMBER; an index outside 0 to 3 leaves it unset.
            Select Case Me.QuarterComboBox.SelectedIndex
                Case 0
                    pr.ReportParamJoins = "APRIL"
                Case 1
                    pr.ReportParamJoins = "SEPTEMBER"
                Case 2
                    pr.ReportParamJoins = "DECEMBER"
                Case 3
                    pr.ReportParamJoins = "MARCH"
            End Select
            ' The amount in words travels through the order-by parameter.
            pr.ReportParamOrderby = Me._COMMN.RupeesToWords(Me.TXT_AMT.Text)
            pr.ReportParamSelectedCompanies = Me._COMPANYID
            pr.ReportParamTitle = "STUDENT FEES RECEIPT"
            ' Val turns an empty Tag into 0, so the filter becomes trnasid=0 when nothing is
            ' loaded.
            pr.ReportParamWhere = " where (recdtrn.TrnasID=" & Val(Me.VoucherNumberEdit.Tag) & ")"

            If (Print = False) Then

                ' Only a successful preview switches to the preview tab (index 2) and focuses the
                ' viewer.
                If (pr.ReportPrint(Me.MdiParent, PrintMethod.PrintPreview, Me.SASPREVIEW, True, 1)) Then
                    Me.TAB_CTRL.SelectedTabPageIndex = 2
                    Me.SASPREVIEW.Focus()
                End If

            Else

                ' Both branches print the same way; the book's account type is looked up but does
                ' not change the output.
                Select Case Me._Services.GetAccountTransactionType(Val(Me.TXT_BOOK.Tag), Me._CONN)
                    Case ACCOUNTTRTYPES.BANK

                        pr.ReportPrint(Me.MdiParent, PrintMethod.Print, Me.SASPREVIEW, False, 1)

                    Case Else

                        pr.ReportPrint(Me.MdiParent, PrintMethod.Print, Me.SASPREVIEW, False, 1)

                End Select

            End If

            ' Runs after both preview and print, so the last used layout name is remembered either
            ' way.
            Me._COMMN.SetDefaultPrintFormat(Me._MENUTYPE, Me._COMPANYID, Me.CMB_LAYOUT.Text, Me._CONN, "WIN", -1)

        Catch ex As Exception
            GeneratePreview = False
            XtraMessageBox.Show("[DeleteStudent]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            pr = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Preview and print act only from the entry tab (index 1); the back button returns from tab 2
    ''' to tab 1.
    ''' </summary>
    Private Sub BTN_PREVIEW_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BTN_PREVIEW.Click
        If (Me.TAB_CTRL.SelectedTabPageIndex = 1) Then
            Call GeneratePreview(False)
        End If
    End Sub

    Private Sub BTN_BACK_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BTN_BACK.Click

        If (Me.TAB_CTRL.SelectedTabPageIndex = 2) Then
            Me.TAB_CTRL.SelectedTabPageIndex = 1
            Me.VoucherNumberEdit.Focus()
        End If

    End Sub

    Private Sub BTN_PRINT_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BTN_PRINT.Click

        If (Me.TAB_CTRL.SelectedTabPageIndex = 1) Then
            Call GeneratePreview(True)
        End If

    End Sub

#End Region

#Region "DELETE"

    ''' <summary>
    ''' Returns False without asking when no voucher id is loaded (Tag empty or 0) and when the user
    ''' answers No, which is also the default button; otherwise returns whatever ExecuteQuery
    ''' reports.
    ''' </summary>
    Private Function DeleteVoucher() As Boolean
        DeleteVoucher = False
        Dim _trnasid As Integer = Val(Me.VoucherNumberEdit.Tag)
        Dim _query As String = ""
        Try

            If (_trnasid > 0) Then

                If XtraMessageBox.Show("Are you sure you want to delete this voucher?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' The voucher header, its fee lines and the garretra rows for this bill, menu
                    ' type and company are removed together. Each statement is followed by its own
                    ' commit.
                    _query = "delete from recdtrn where (trnasid=" & _trnasid & "); commit; "
                    _query = _query & "delete from recdtrn_trans where (slipid=" & _trnasid & "); commit; "
                    _query = _query & "delete from garretra where (billid=" & _trnasid & ") and (menutype=" & Me._MENUTYPE & ") and (companyid=" & Me._COMPANYID & "); commit;"
                    DeleteVoucher = Me._Services.ExecuteQuery(_query, True, Me._CONN)
                End If

            End If

        Catch ex As Exception
            DeleteVoucher = False
            XtraMessageBox.Show("[DeleteVoucher]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' On success the controls are cleared before GenerateVoucher runs; on failure the form is left
    ''' as it was.
    ''' </summary>
    Private Sub BTN_DEL_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BTN_DEL.Click

        If (DeleteVoucher() = True) Then

            XtraMessageBox.Show("Receipt voucher has been deleted successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

            ClearCtrls()
            GenerateVoucher()

        End If

    End Sub

#End Region

#Region "Vhno & Dates"

    Private Sub TXT_VHNO_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles VoucherNumberEdit.EditValueChanged

    End Sub

#End Region

#Region "Add / Less"

#Region "Load"

    ''' <summary>
    ''' Leaves at once when no standard is typed.
    ''' </summary>
    Private Sub LoadStandardAddLess()

        Dim _dt As New Data.DataTable
        Dim _query As String = ""

        Try

            If (Me.TXT_STD.Text.Trim.Length <= 0) Then
                Exit Sub
            End If

            ' Backslashes and single quotes are doubled so the standard text stays inside the
            ' quoted literal.
            _query = "select recdtrn_trans.* from recdtrn left join recdtrn_trans on (recdtrn.trnasid=recdtrn_trans.slipid)" & _
                     " where (recdtrn.pr_std='" & Me.TXT_STD.Text.Replace("\", "\\").Replace("'", "''") & "') group by fees_to desc;"

        Catch ex As Exception
            XtraMessageBox.Show("[LoadStandardAddLess]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#End Region

#Region "Students List"

    ''' <summary>
    ''' Loads the voucher stored in the clicked row's last-voucher column, then moves to the entry
    ''' tab with focus on the save button; the tab switch happens even if loading fails.
    ''' </summary>
    Private Sub FLX_STUDNT_CellButtonClick(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_STUDNT.CellButtonClick
        Me.VoucherNumberEdit.EditValue = Me.FLX_STUDNT.GetDataDisplay(Me.FLX_STUDNT.Row, _fcolsLst.lstvhno)
        Call LoadVoucher()
        Me.TAB_CTRL.SelectedTabPageIndex = 1
        Me.BTN_SVAE.Select()
        Me.BTN_SVAE.Focus()
    End Sub

    ''' <summary>
    ''' Clearing the dynamic flag makes GetLastFeeDate read the student's fees_date and lets
    ''' double-clicks on the previous-fees grid load vouchers again.
    ''' </summary>
    Private Sub BTN_NEW_VH_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles BTN_NEW_VH.Click
        Me._ISDYNAMIC = False
        ClearCtrls()
        GenerateVoucher()
    End Sub

#End Region

#Region "Vouchers List"

    Private Sub FLX_PRE_FEES_DoubleClick(ByVal sender As System.Object, ByVal e As EventArgs) Handles FLX_PRE_FEES.DoubleClick
        ' Ignored while the dynamic flag is set or when the click is on a fixed header row.
        If Not (Me._ISDYNAMIC) AndAlso Me.FLX_PRE_FEES.Row >= Me.FLX_PRE_FEES.Rows.Fixed Then
            Me.VoucherNumberEdit.EditValue = Me.FLX_PRE_FEES.GetDataDisplay(Me.FLX_PRE_FEES.Row, _fcolprefees.vhno)
            Call LoadVoucher()
        End If
    End Sub

#End Region

#Region "Clearing Update"

    ''' <summary>
    ''' Sets the upd flag of the loaded voucher to '1' when its book account is a bank account and
    ''' to '0' for any other type. Returns the ExecuteQuery result, or False after an exception.
    ''' </summary>
    Private Function UpdateClearing() As Boolean

        UpdateClearing = False

        Dim _bookid As Integer = Val(Me.TXT_BOOK.Tag)
        Dim _vhid As Integer = Val(Me.VoucherNumberEdit.Tag)
        Dim _query As String = ""

        Try

            Select Case Me._Services.GetAccountTransactionType(_bookid, Me._CONN)
                Case ACCOUNTTRTYPES.BANK

                    _query = "update recdtrn set upd='1' where (trnasid=" & _vhid & "); commit;"

                Case Else

                    _query = "update recdtrn set upd='0' where (trnasid=" & _vhid & "); commit;"

            End Select

            UpdateClearing = Me._Services.ExecuteQuery(_query, True, Me._CONN)


        Catch ex As Exception
            XtraMessageBox.Show("[UpdateClearing]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

#End Region

#Region "Dates - Interest"

    ''' <summary>
    ''' Skipped for loaded vouchers. For a new one, each line with a positive count from GetFeeMonth
    ''' gets that count as TotalDays, the fees-to date as its date, and output = TotalDays ×
    ''' ALAmount, e.g. 3 at 500 gives 1500. Lines with 0 or less keep their old values, and any
    ''' exception is swallowed.
    ''' </summary>
    Private Sub TXT_FEES_TO_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles TXT_FEES_TO.Leave
        If (Me._EDITMODE) Then
            Exit Sub
        End If

        Dim days As Integer = 0

        Try

            With Me.FLX_ENTRY
                If (.Rows.Count > 1) Then

                    For ind As Integer = 1 To .Rows.Count - 1

                        days = GetFeeMonth(ind)

                        If (days > 0) Then

                            .Item(ind, Me._fcolEntry.TotalDays) = days
                            .Item(ind, Me._fcolEntry.BillOrChqDate) = DateTime.Parse(Me.TXT_FEES_TO.Text).ToString("dd/MM/yyyy")

                            ' Reads the just-written TotalDays back through GetDataDisplay, so the
                            ' product uses the displayed values.
                            .Item(ind, Me._fcolEntry.ALOutPut) = (Val(.GetDataDisplay(ind, Me._fcolEntry.TotalDays)) * Val(.GetDataDisplay(ind, Me._fcolEntry.ALAmount)))

                        End If

                    Next

                End If
            End With

        Catch ex As Exception

        End Try

    End Sub

    Private Sub TXT_FEE_FRM_DT_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TXT_FEE_FRM_DT.KeyDown

        ' Only a bare Enter, with no Ctrl, Shift or Alt, moves focus to the class combo.
        If ((e.Control = False) And (e.Shift = False) And (e.Alt = False) And (e.KeyCode = Keys.Enter)) Then
            Me.CMB_CLASS.Select()
            Me.CMB_CLASS.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Defaults to today. With the dynamic flag set it reads the student's lst_slp_dt, otherwise
    ''' fees_date. A missing student row keeps today, and a stored date in year 1979 is also
    ''' replaced by today. A parse or query error shows a message and still returns today, since the
    ''' default is set first.
    ''' </summary>
    Private Function GetLastFeeDate() As Date

        GetLastFeeDate = Now.Date

        Dim stdntid As Integer = Val(Me.TXT_STUDNT.Tag)
        Dim _query As String = ""
        Dim _dt As New Data.DataTable

        Try

            If (Me._ISDYNAMIC = True) Then
                _query = "select lst_slp_dt as dt from student where (trnasid=" & stdntid & ");"
            Else
                _query = "select fees_date as dt from student where (trnasid=" & stdntid & ");"
            End If

            _dt = Me._COMMN.GetData(_query, Me._CONN, False)

            If (_dt.Rows.Count > 0) Then
                GetLastFeeDate = Date.Parse(_dt.Rows(0)("dt"))

                If (GetLastFeeDate.ToString("yyyy") = "1979") Then
                    GetLastFeeDate = Now.Date
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetLastFeeDate]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (IsNothing(_dt) = False) Then
                _dt.Dispose()
            End If
        End Try
    End Function


#End Region

End Class
