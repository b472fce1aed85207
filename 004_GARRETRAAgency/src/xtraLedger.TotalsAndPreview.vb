' Fills the flxLedger grid with ledger detail rows and subtotal rows, totals the whole report
' table into flxTotal, and turns the grid back into a data set for the printed preview. Detail
' rows carry "DETAIL" in the TYPES column and subtotal rows carry "SUBTOTAL". GetPreviewData uses
' that tag to choose which rows to print, and BeforeEdit uses it to decide which rows can be
' edited. Only the TALLY and SLIPNO cells of detail rows stay editable, and each edit is passed to
' UpdateData. Every total is computed from _reportTble rather than from grid cells. Keyboard
' handlers map F-keys and Escape to the form's buttons and to the search panel.
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraBars.Helpers

Partial Public Class xtraLedger
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"
#End Region

#Region "Functions"
    ''' <summary>
    ''' Writes one grid row for each DataRow in drow, starting just after startrowIndex, and copies
    ''' each column of ldgerTable into the grid column of the same name. On return endrowIndex holds
    ''' the last row written, so callers can chain detail blocks and subtotal rows. Errors are shown
    ''' in a message box and give False.
    ''' </summary>
    Private Function SetLedgerDetail(ByRef startrowIndex As Integer, ByRef endrowIndex As Integer, drow() As DataRow, _
                           ByVal ldgerTable As DataTable) As Boolean
        Dim status As Boolean = False
        ' rowindx is increased before each use, so with startrowIndex = 4 and three rows the
        ' writes go to rows 5, 6 and 7, and endrowIndex comes back as 7.
        Dim rowindx As Integer = startrowIndex
        Try
            With flxLedger
                .Rows.Add(drow.Length)
                For i As Integer = 0 To drow.Length - 1
                    rowindx = rowindx + 1
                    ' startrowIndex is moved only when the block begins at grid row 1, which
                    ' happens when the caller passes 0. In that case it reports 1, the first data
                    ' row below the header.
                    If rowindx = 1 Then
                        startrowIndex = rowindx
                    End If
                    ' The tall row leaves room for the two-line REFAC text built below.
                    .Rows(rowindx).Height = 38
                    For Each dc As DataColumn In ldgerTable.Columns
                        Select Case dc.ColumnName.ToUpper()
                            Case "TALLY"
                                ' Only a numeric value of exactly 1 checks the box; any other
                                ' value, blank included, leaves it unchecked.
                                If Val(drow(i)("TALLY")) = 1 Then
                                    .SetCellCheck(rowindx, .Cols(dc.ColumnName).Index, CheckEnum.Checked)
                                Else
                                    .SetCellCheck(rowindx, .Cols(dc.ColumnName).Index, CheckEnum.Unchecked)
                                End If
                            Case "REFAC"
                                ' A non-blank REMARK goes on a second line under the reference, in
                                ' proper case. GetPreviewData later cuts the text at the line
                                ' break, so the remark never reaches the printout.
                                If drow(i)("REMARK").ToString.Trim.Length > 0 Then
                                    .Item(rowindx, .Cols(dc.ColumnName).Index) = drow(i)(dc.ColumnName) & vbCrLf & StrConv(drow(i)("REMARK"), VbStrConv.ProperCase)
                                Else
                                    .Item(rowindx, .Cols(dc.ColumnName).Index) = drow(i)(dc.ColumnName)
                                End If
                            Case "DRAMT", "CRAMT", "BALANCE"
                                ' Amounts are stored as fixed two-decimal text, for example 1250.5
                                ' becomes "1250.50". Val turns a blank value into 0.00.
                                .Item(rowindx, .Cols(dc.ColumnName).Index) = (Val(drow(i)(dc.ColumnName))).ToString("0.00")
                                .Cols(.Cols(dc.ColumnName).Index).StyleNew.TextAlign = TextAlignEnum.RightCenter
                            Case "TRN_DT", "ENRTYDATE"
                                ' Date.Parse runs on the stored value, so an empty or unparsable
                                ' date throws and fails the whole call through the catch.
                                .Item(rowindx, .Cols(dc.ColumnName).Index) = Date.Parse(drow(i)(dc.ColumnName)).ToString("dd/MM/yyyy")

                            Case "CHLNID"
                                .Item(rowindx, dc.ColumnName) = drow(i)(dc.ColumnName)
                            Case "CELNOTE"
                                .Item(rowindx, dc.ColumnName) = drow(i)(dc.ColumnName)
                                If drow(i)(dc.ColumnName).ToString.Trim.Length > 0 Then
                                    ' A non-blank CELNOTE attaches a note object to the BIL_CHQNO
                                    ' cell through UserData and colours the entire row deep pink.
                                    Dim objDDRetNote As New xtraCellNote("DD RETURN" & vbCrLf & .Item(rowindx, "CELNOTE"))
                                    Dim cRange As C1.Win.C1FlexGrid.CellRange = .GetCellRange(rowindx, .Cols("BIL_CHQNO").Index) 'get a cell range.
                                    cRange.UserData = objDDRetNote
                                    .GetCellRange(rowindx, 0, rowindx, .Cols.Count - 1).StyleNew.ForeColor = Color.DeepPink
                                End If
                            Case Else
                                .Item(rowindx, dc.ColumnName) = drow(i)(dc.ColumnName)
                        End Select
                        ' This tag is set again for every column. It is the marker that
                        ' GetPreviewData and flxLedger_BeforeEdit test.
                        .Item(rowindx, "TYPES") = "DETAIL"
                    Next
                Next
                endrowIndex = rowindx
            End With
            status = True
        Catch ex As Exception
            status = False
            XtraMessageBox.Show("[SetLedgerDetail]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return status
    End Function

    ''' <summary>
    ''' Appends one "Sub Total" row whose debit, credit and balance are summed from _reportTble over
    ''' the rows matching both AccountHeader and FilterCol = FilterColValue. Both start and end
    ''' index are set to that single new row.
    ''' </summary>
    Private Function SetSubTotal(ByRef startrowIndex As Integer, ByRef endrowIndex As Integer, ByVal FilterCol As String, ByVal FilterColValue As Object, ByVal AccountHeader As String) As Boolean
        Dim status As Boolean = False
        Try
            With flxLedger
                Dim rowCnt As Integer
                rowCnt = .Rows.Add().Index
                startrowIndex = rowCnt
                .Item(rowCnt, .Cols("REFAC").Index) = "Sub Total"
                Dim Damt, Camt, Balamnt As Double
                ' Single quotes are doubled so the values can sit inside the quoted literals of
                ' the DataTable filter expression.
                AccountHeader = Replace(AccountHeader, "'", "''")
                ' Concatenating "" turns a Nothing value into an empty string before the quotes
                ' are escaped.
                FilterColValue = Replace(FilterColValue & "", "'", "''")
                Damt = Val(_reportTble.Compute("SUM(DRAMT)", "AC_HEADER='" & AccountHeader & "' AND " & FilterCol & "='" & FilterColValue & "'"))
                Camt = Val(_reportTble.Compute("SUM(CRAMT)", "AC_HEADER='" & AccountHeader & "' AND " & FilterCol & "='" & FilterColValue & "'"))
                ' Balance is debit minus credit. For example, debits of 500 and credits of 200
                ' give 300.00, and a credit-heavy group comes out negative.
                Balamnt = Val(_reportTble.Compute("SUM(DRAMT)", "AC_HEADER='" & AccountHeader & "' AND " & FilterCol & "='" & FilterColValue & "'")) - Val(_reportTble.Compute("SUM(CRAMT)", "AC_HEADER='" & AccountHeader & "' AND " & FilterCol & "='" & FilterColValue & "'"))

                .Item(rowCnt, .Cols("DRAMT").Index) = (Damt).ToString("0.00")
                .Item(rowCnt, .Cols("CRAMT").Index) = (Camt).ToString("0.00")
                .Item(rowCnt, .Cols("BALANCE").Index) = (Balamnt).ToString("0.00")
                .Item(rowCnt, .Cols("TYPES").Index) = "SUBTOTAL"
                ' Grey background and a bold 9-point font mark the subtotal row across every
                ' column.
                .GetCellRange(rowCnt, 0, rowCnt, .Cols.Count - 1).StyleNew.BackColor = System.Drawing.Color.Gainsboro
                .GetCellRange(rowCnt, 0, rowCnt, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 9, FontStyle.Bold)
                endrowIndex = rowCnt
            End With
            status = True
        Catch ex As Exception
            status = False
            XtraMessageBox.Show("[SetHeader]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return status
    End Function
    ''' <summary>
    ''' Works like SetSubTotal, but the sums cover every _reportTble row with this AC_HEADER and use
    ''' no second filter.
    ''' </summary>
    Private Function SetPartySubTotal(ByRef startrowIndex As Integer, ByRef endrowIndex As Integer, ByVal AccountHeader As String) As Boolean
        Dim status As Boolean = False
        Try
            With flxLedger

                Dim rowCnt As Integer

                rowCnt = .Rows.Add().Index
                startrowIndex = rowCnt
                .Item(rowCnt, .Cols("REFAC").Index) = "Sub Total"
                Dim Damt, Camt, Balamnt As Double
                AccountHeader = Replace(AccountHeader, "'", "''")
                Damt = Val(_reportTble.Compute("SUM(DRAMT)", "AC_HEADER='" & AccountHeader & "'"))
                Camt = Val(_reportTble.Compute("SUM(CRAMT)", "AC_HEADER='" & AccountHeader & "'"))
                Balamnt = Val(_reportTble.Compute("SUM(DRAMT)", "AC_HEADER='" & AccountHeader & "'")) - Val(_reportTble.Compute("SUM(CRAMT)", "AC_HEADER='" & AccountHeader & "'"))

                .Item(rowCnt, .Cols("DRAMT").Index) = (Damt).ToString("0.00")
                .Item(rowCnt, .Cols("CRAMT").Index) = (Camt).ToString("0.00")
                .Item(rowCnt, .Cols("BALANCE").Index) = (Balamnt).ToString("0.00")
                .Item(rowCnt, .Cols("TYPES").Index) = "SUBTOTAL"

                .GetCellRange(rowCnt, 0, rowCnt, .Cols.Count - 1).StyleNew.BackColor = System.Drawing.Color.Gainsboro
                .GetCellRange(rowCnt, 0, rowCnt, .Cols.Count - 1).StyleNew.Font = New System.Drawing.Font(Me.Font.FontFamily, 9, FontStyle.Bold)
                endrowIndex = rowCnt
            End With
            status = True
        Catch ex As Exception
            status = False
            XtraMessageBox.Show("[SetPartySubTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return status
    End Function

    ''' <summary>
    ''' Puts the debit, credit and debit-minus-credit sums of all _reportTble rows into row 0 of
    ''' flxTotal. The empty filter string means no rows are excluded.
    ''' </summary>
    Private Sub GrandTotal()
        Try
            Dim Damt, Camt, Balamnt As Double
            Damt = Val(_reportTble.Compute("SUM(DRAMT)", ""))
            Camt = Val(_reportTble.Compute("SUM(CRAMT)", ""))
            Balamnt = Val(_reportTble.Compute("SUM(DRAMT)", "")) - Val(_reportTble.Compute("SUM(CRAMT)", ""))
            flxTotal.Item(0, "DRAMT") = (Damt).ToString("0.00")
            flxTotal.Item(0, "CRAMT") = (Camt).ToString("0.00")
            flxTotal.Item(0, "BALANCE") = (Balamnt).ToString("0.00")

        Catch ex As Exception
            XtraMessageBox.Show("[GrandTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new report object, feeds it the detail rows taken back out of the grid, and hands
    ''' it to PRNTCTRL to show the preview under the MDI parent. It returns True only when a preview
    ''' was generated.
    ''' </summary>
    Private Function SetPreview() As Boolean
        Dim Status As Boolean = False
        Dim _preDataSet As New DataSet
        Try
            _xtraLedgerrepo = New xtraLedgerrepo
            _preDataSet = GetPreviewData()
            ' GetPreviewData leaves the data set with no tables when it failed, so this returns
            ' False without a second message.
            If _preDataSet.Tables.Count = 0 Then Return Status
            ' The preview data is also written as AGLDGER.xml into the layout folder, next to the
            ' .repx files.
            _preDataSet.WriteXml(_REPX_PATH & "\AGLDGER.xml", CType(-1, XmlWriteMode))
            If _preDataSet.Tables(0).Rows.Count > 0 Then
                ' A named layout is loaded from its .repx file. With no name chosen, bands are
                ' generated from the fixed column list, with DRAMT and CRAMT passed as the summed
                ' columns.
                If CMB_LAY_OUT.Text.Trim.Length > 0 Then
                    _xtraLedgerrepo.LoadLayout(_REPX_PATH & "\" & CMB_LAY_OUT.Text & ".repx")
                End If
                If CMB_LAY_OUT.Text.Trim.Length = 0 Then GARRETRA.Printer.ReportBands.AddBands(_xtraLedgerrepo, _preDataSet.Tables(0), {}, {"TRN_DT", "VHNO", "BIL_CHQNO", "REFAC", "DRAMT", "CRAMT", "BALANCE"}, {"DRAMT", "CRAMT"}, "ACCOUNT")
                _xtraLedgerrepo.DataSource = _preDataSet
                _xtraLedgerrepo.CreateDocument(True)
                PRNTCTRL.SetCompanyID = _COMPANYID
                PRNTCTRL.SetLayoutComboboxEdit = CMB_LAY_OUT
                PRNTCTRL.SetRepxFileFolder = _REPX_PATH
                PRNTCTRL.SetXtraReportClass = _xtraLedgerrepo
                PRNTCTRL.GeneratePreview(Me.MdiParent, _CONN)
                Status = True
            Else
                XtraMessageBox.Show("There is no data to print.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Status = False
            XtraMessageBox.Show("[SetPreview]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The data set is disposed after the document has been created and the preview
            ' generated.
            _preDataSet.Dispose()
        End Try
        Return Status
    End Function

    ''' <summary>
    ''' Rebuilds a printable table named AGLDGER from the DETAIL rows of flxLedger, using
    ''' _reportTble's column names and types. Subtotal rows and the header row are left out. On
    ''' error the table is not added, so the returned data set has no tables.
    ''' </summary>
    Private Function GetPreviewData() As DataSet
        Dim _previewDataset As New DataSet

        Dim _printTable As New DataTable("AGLDGER")
        Dim _printRow As DataRow

        Try

            For Each dc As DataColumn In _reportTble.Columns
                _printTable.Columns.Add(dc.ColumnName, dc.DataType)
            Next

            With flxLedger
                ' Row 0 is the grid's header row, so data starts at 1.
                For Row As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(Row, "types").ToUpper = "DETAIL" Then
                        _printRow = _printTable.NewRow
                        For Col As Integer = 0 To .Cols.Count - 1
                            Select Case .Cols(Col).Name.ToUpper
                                ' TYPES is an internal grid tag and is left empty in the printed
                                ' row.
                                Case "TYPES"
                                Case "REFAC"
                                    ' Only the text before the line break is kept, which drops the
                                    ' remark that SetLedgerDetail appended.
                                    _printRow(.Cols(Col).Name) = .GetDataDisplay(Row, Col).Split(vbCrLf)(0)
                                Case "TALLY"
                                    ' The tally mark is the cell's check box (SetLedgerData), not its data.
                                    _printRow(.Cols(Col).Name) = If(.GetCellCheck(Row, Col) = CheckEnum.Checked, 1, 0)
                                Case Else
                                    ' Every other grid column needs a column of the same name in
                                    ' _reportTble. Otherwise the assignment throws and the catch
                                    ' ends the copy.
                                    _printRow(.Cols(Col).Name) = .GetData(Row, Col)
                            End Select
                        Next
                        _printTable.Rows.Add(_printRow)
                    End If
                Next
            End With
            _previewDataset.Tables.Add(_printTable)
        Catch ex As Exception
            XtraMessageBox.Show("[GetPreviewData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            _printTable.Dispose()
            _printRow = Nothing
        End Try
        Return _previewDataset
    End Function

#End Region
    ''' <summary>
    ''' Refreshes the operator and value controls for the field picked in the first filter
    ''' condition. Both conditions share CMB_COND_OPERATR.
    ''' </summary>
    Private Sub cmbCondCols1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_FLDS1.SelectedIndexChanged
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS1.SelectedItem, CMB_COND_TYPE1, CMB_COND_OPERATR, TXT_COND_TEXT1, _reportTble, False)
    End Sub

    Private Sub cmbCondCols2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COND_FLDS2.SelectedIndexChanged
        _COMN_FUNC.SetFilterOperators(CMB_COND_FLDS2.SelectedItem, CMB_COND_TYPE2, CMB_COND_OPERATR, TXT_COND_TEXT2, _reportTble, False)
    End Sub

    ''' <summary>
    ''' Only edits to TALLY or SLIPNO are passed on to UpdateData, with the edited column index.
    ''' </summary>
    Private Sub flxLedger_AfterEdit(sender As Object, e As RowColEventArgs) Handles flxLedger.AfterEdit
        With flxLedger
            Select Case e.Col
                Case .Cols("TALLY").Index, .Cols("SLIPNO").Index
                    UpdateData(e.Col)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' While the search panel is shown, moving to another column sets the search column to that
    ''' grid column's name and puts focus back in the search text.
    ''' </summary>
    Private Sub flxLedger_AfterRowColChange(sender As Object, e As RangeEventArgs) Handles flxLedger.AfterRowColChange
        If e.NewRange.c1 <> e.OldRange.c1 Then
            If LCTRL_SARCH.Visibility = LayoutVisibility.Always Then
                _COMN_FUNC.SetComboSelectedIndex(CMB_SRCH_COL, flxLedger.Cols(e.NewRange.c1).Name, False)
                TXT_SRCH_TXT.SelectAll()
                TXT_SRCH_TXT.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Allows editing only of TALLY and SLIPNO on DETAIL rows, so subtotal rows and all other cells
    ''' stay read-only. The first check skips everything while the grid has no TALLY column.
    ''' </summary>
    Private Sub flxLedger_BeforeEdit(sender As Object, e As RowColEventArgs) Handles flxLedger.BeforeEdit
        If IsNothing(flxLedger.Cols("TALLY")) Then Exit Sub
        If flxLedger.Row < 0 Then Exit Sub
        If flxLedger.GetDataDisplay(flxLedger.Row, "types").ToUpper <> "DETAIL" Then
            e.Cancel = True
        Else
            Select Case e.Col
                Case flxLedger.Cols("TALLY").Index, flxLedger.Cols("SLIPNO").Index
                Case Else
                    e.Cancel = True
            End Select

        End If
    End Sub

    ''' <summary>
    ''' F9 closes the form, F5 loads, and Ctrl+F5 previews. Each key is matched only with the exact
    ''' modifier set shown.
    ''' </summary>
    Private Sub xtraLedger_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 And e.Control = False And e.Shift = False And e.Alt = False Then btnClose.PerformClick()
        If e.KeyCode = Keys.F5 And e.Control = False And e.Shift = False And e.Alt = False Then btnLoad.PerformClick()
        If e.KeyCode = Keys.F5 And e.Control = True And e.Shift = False And e.Alt = False Then btnPreview.PerformClick()
        If e.KeyCode = Keys.Escape And e.Control = False And e.Shift = False And e.Alt = False Then
            ' On the second tab Escape presses Back; on the first it reselects the account text.
            If TABCTRL.SelectedTabPageIndex = 1 Then btnBack.PerformClick()
            If TABCTRL.SelectedTabPageIndex = 0 Then
                TXT_ACCOUNT.SelectAll()
                TXT_ACCOUNT.Focus()
            End If
        End If
        ' The same Escape press also hides an open search panel, resets its progress bar and
        ' returns focus to the grid.
        If e.KeyCode = Keys.Escape And e.Control = False And e.Shift = False And e.Alt = False Then
            If LCTRL_SARCH.Visibility = LayoutVisibility.Always Then
                LCTRL_SARCH.Visibility = LayoutVisibility.Never
                PBAR_SRCH.Enabled = False
                PBAR_SRCH.Reset()
                flxLedger.Select()
                flxLedger.Focus()
            End If
        End If
        If e.KeyCode = Keys.F3 And e.Control = False And e.Shift = False And e.Alt = False Then
            ' A grid with only its header row has nothing to search.
            If flxLedger.Rows.Count <= 1 Then
                XtraMessageBox.Show("There is nothing to search. ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The first F3 opens the search panel preset to the current column. Each later F3,
                ' while the panel is open, runs Search.
                If LCTRL_SARCH.Visibility = LayoutVisibility.Never Then
                    PBAR_SRCH.Reset()
                    CMB_SRCH_COL.Text = flxLedger.Cols(flxLedger.Col).Name.ToUpper()
                    LCTRL_SARCH.Visibility = LayoutVisibility.Always
                    TXT_SRCH_TXT.Select()
                    TXT_SRCH_TXT.Focus()
                Else
                    Search()
                End If
            End If
        End If
    End Sub
End Class
