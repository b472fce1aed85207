' Drives the student-selection side of the school receipt form and its keyboard shortcuts.
' Students who match the class, the name search and a last-slip date earlier than the fee-from
' date are loaded into FLX_STUDNT with their latest receipt voucher. All rows are ticked by
' default, and Generate stays enabled only while at least one row is ticked. In dynamic mode the
' form moves to the voucher page and walks the ticked rows one at a time through _SELECTED_ROW,
' where 0 means no row is left; normal mode leaves the student field open for manual entry. The
' Ctrl+T button switches between the two modes, and its caption follows the active tab page.
Imports MySql.Data.MySqlClient
Imports System.Data.Common
Imports GARRETRA.Common.comfunc
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports GARRETRA.Listers.Lists


Partial Public Class xtraSchoolReceipt
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Specific Variable"

#End Region

#Region "Controls"

#End Region

#Region "Shortcut Keys [Special]"

    ''' <summary>
    ''' Routes shortcut keys by the active tab page: 0 is student selection, 1 is voucher entry and
    ''' 2 only takes Back on Esc, while F9 and Ctrl+T work on every page. Each shortcut needs its
    ''' exact modifier combination, so for example Ctrl+Shift+F6 does nothing.
    ''' </summary>
    Private Sub xtraSchoolReceipt_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' The page the key was pressed on: F6 that generates on the selection page (and shows the
        ' voucher page) is not taken again as Save [F6] of the voucher page.
        Dim page As Integer = TAB_CTRL.SelectedTabPageIndex

        'CLOSE [F9]
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If

        'Switch Dynamic & Normal Entry [CTRL+T]
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.T Then
            BTN_VHENTRY.PerformClick()
        End If

        ' STUDENT SELECTION PAGE
        If page = 0 Then

            'ENABLE LOAD [F5]
            If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
                BTN_LOAD.PerformClick()
            End If

            'ENABLE GENERATE RECEIPTS [F6]
            If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F6 Then
                BTN_GEN_REC.PerformClick()
            End If

            'Enable SELECT ALL [Ctrl+A]
            If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.A Then
                ' Flipping the box fires CHK_SELALL_CheckedChanged, which ticks or unticks every
                ' row and refreshes the Generate button.
                CHK_SELALL.Checked = Not CHK_SELALL.Checked
            End If

            'Enable SEARCH STUDENT [Ctrl+F3]
            If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F3 Then
                TXT_SEARCH.SelectAll()
                TXT_SEARCH.Focus()
            End If
        End If

        ' VOUCHER ENTRY PAGE
        If page = 1 Then

            'Enable SAVE [F6]
            If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F6 Then
                BTN_SVAE.PerformClick()
            End If

            ' ENABLE [DELETE] TRANS [Ctrl+D]
            If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.D Then
                BTN_DEL.PerformClick()
            End If


            ' ENABLE [PRINT]TRANS [Ctrl+P]
            If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.P Then
                BTN_PRINT.PerformClick()
            End If

            ' ENABLE [PREVIEW] TRANS [Ctrl+V]
            If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.V Then
                BTN_PREVIEW.PerformClick()
            End If

            'Enable INCREASE Voucher No [Ctrl+PageUp]
            If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.PageUp Then
                ' Stepping stops at the editor's MinValue and MaxValue, so pressing again at a
                ' limit leaves the number unchanged.
                If VoucherNumberEdit.EditValue < VoucherNumberEdit.Properties.MaxValue Then
                    VoucherNumberEdit.EditValue += 1
                End If
            End If

            'Enable DECREASE Voucher No [Ctrl+PageDown]
            If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.PageDown Then
                If VoucherNumberEdit.EditValue > VoucherNumberEdit.Properties.MinValue Then
                    VoucherNumberEdit.EditValue -= 1
                End If
            End If

            'Enable ADD New Voucher [Ctrl+N]
            If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.N Then
                BTN_NEW_VH.PerformClick()
            End If
        End If

        'ENABLE BACK [Esc]
        If page = 2 Then
            If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
                BTN_BACK.PerformClick()
            End If
        End If

    End Sub

#End Region

#Region "Custom data for Receipt Voucher"

    Private Sub xtraSchoolReceipt_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        AlignCtrls()
    End Sub


    ''' <summary>
    ''' Rebuilds the student grid from the database and runs again on each change of the search
    ''' text. A student is listed only if LST_SLP_DT is earlier than the fee-from date, so with
    ''' fee-from 01/04 a student whose last slip is dated 15/04 is left out. If Date.Parse rejects
    ''' the fee-from text, the load ends in the error message with an empty grid.
    ''' </summary>
    Private Function LoadStdData() As Boolean
        LoadStdData = False
        Dim strSQL As String = ""
        Dim dT As New DataTable
        Dim rowCount As Integer = 0

        Dim feefromdt As String = ""

        Try
            feefromdt = Date.Parse(TXT_FEE_FRM_DT.Text).ToString("yyyy/MM/dd")

            Me.Cursor = Cursors.WaitCursor
            ' The search box is disabled during the load, so no typing can start another load part
            ' way through; Finally enables it again.
            TXT_SEARCH.Enabled = False
            PBAR.EditValue = 0
            ' Keeps only the header row, so an empty or failed load leaves no stale students
            ' behind.
            FLX_STUDNT.Rows.Count = 1
            Application.DoEvents()

            If CMB_CLASS.Text.Trim.Length > 0 Then
                ' The class filter applies only when a class is chosen. Both queries pass user
                ' text through MySqlHelper.EscapeString, group by TRNASID so each student appears
                ' once, and sort by class, division and name.
                strSQL = "select student.* from student where (student.pr_std='" & MySqlHelper.EscapeString(CMB_CLASS.Text) & "') and (student.st_name like '%" & MySqlHelper.EscapeString(TXT_SEARCH.Text) & "%') and (student.lst_slp_dt<'" & feefromdt & "') group by student.trnasid order by student.pr_std,student.division,student.st_name;"
            Else
                strSQL = "select student.* from student where (student.st_name like '%" & MySqlHelper.EscapeString(TXT_SEARCH.Text) & "%') and (student.lst_slp_dt<'" & feefromdt & "') group by student.trnasid order by student.pr_std,student.division,student.st_name;"
            End If

            dT = _COMMN.GetData(strSQL, _CONN, False)
            PBAR.Properties.Maximum = dT.Rows.Count

            If dT.Rows.Count > 0 Then
                TXT_MSG.Text = dT.Rows.Count.ToString & " Student(s) found"
                With FLX_STUDNT
                    ' Row 0 is the header, so n students need n+1 rows and student k sits in row
                    ' k.
                    .Rows.Count = dT.Rows.Count + 1
                    .BeginUpdate()
                    For Each _row As DataRow In dT.Rows
                        rowCount += 1
                        .Item(rowCount, _fcolsLst.stdid) = _row.Item("TRNASID")
                        ' The serial number is zero-padded, so row 7 shows as "007".
                        .Item(rowCount, _fcolsLst.srno) = rowCount.ToString("000")
                        .Item(rowCount, _fcolsLst.stdnt) = _row.Item("ST_NAME")
                        .Item(rowCount, _fcolsLst.father) = _row.Item("FATHR_NAME")
                        .SetCellCheck(rowCount, _fcolsLst.sel, CheckEnum.Checked)
                        .Item(rowCount, _fcolsLst.code) = _row.Item("CODE")
                        .Item(rowCount, _fcolsLst.std) = _row.Item("PR_STD")
                        .Item(rowCount, _fcolsLst.div) = _row.Item("DIVISION")
                        .Item(rowCount, _fcolsLst.roll) = _row.Item("ROLL_NO")
                        ' Runs one more query per student to fill the last-voucher cells of this
                        ' same row, so load time grows with the number of students.
                        GetStudentLastVoucherData(_row.Item("TRNASID"), rowCount)
                        PBAR.EditValue += 1
                        ' DoEvents lets the progress bar repaint while the loop runs.
                        Application.DoEvents()
                    Next

                    'By Default Select All
                    CHK_SELALL.Checked = True

                End With
            Else
                TXT_MSG.Text = "Students not found!"
                XtraMessageBox.Show("There is no data!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[LoadStdData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            TXT_SEARCH.Enabled = True
            dT.Dispose()
            PBAR.EditValue = 0
            FLX_STUDNT.EndUpdate()
            ' Recomputed from the grid, so an empty result leaves Generate disabled.
            BTN_GEN_REC.Enabled = IsAnyStudentSelected()
            TXT_SEARCH.Select()
            TXT_SEARCH.Focus()
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Fills the last-voucher cells of grid row r from the student's highest-numbered receipt in
    ''' recdtrn for the current company and menu type. On an error it shows a message and leaves
    ''' those cells unchanged.
    ''' </summary>
    Private Sub GetStudentLastVoucherData(studentid As Integer, r As Integer)
        Dim strSQL As String = ""
        Dim dt1 As New DataTable

        Try
            strSQL = "select voucherno,fees_to,trnasid from recdtrn where (actransid=" & studentid & ") and (companyid=" & _COMPANYID & ") and (mnutype=" & _MENUTYPE & ") order by voucherno desc limit 1 ;"
            dt1 = _COMMN.GetData(strSQL, _CONN, False)

            With FLX_STUDNT
                If dt1.Rows.Count > 0 Then
                    For Each _row As DataRow In dt1.Rows
                        ' A fees_to date in the year 1979 is shown as a blank cell instead of a
                        ' date.
                        If Date.Parse(_row.Item("fees_to")).ToString("yyyy") = "1979" Then : .Item(r, _fcolsLst.lstdt) = ""
                        Else : .Item(r, _fcolsLst.lstdt) = Date.Parse(_row.Item("fees_to")).ToString("dd/MM/yyyy")
                        End If

                        ' A voucher number of 0 is shown blank with no button. Any other number
                        ' gets ComboList "...", so C1FlexGrid shows an ellipsis button in that
                        ' cell.
                        If _row.Item("voucherno") = 0 Then
                            .Item(r, _fcolsLst.lstvhno) = "" : .GetCellRange(r, _fcolsLst.lstvhno).StyleNew.ComboList = Nothing
                        Else
                            .Item(r, _fcolsLst.lstvhno) = _row.Item("voucherno")
                            .GetCellRange(r, _fcolsLst.lstvhno).StyleNew.ComboList = "..."
                        End If
                        ' Stores the voucher's TRNASID in a grid column; the else branch stores 0
                        ' when the student has no voucher.
                        .Item(r, _fcolsLst.lstvhid) = _row.Item("trnasid")
                    Next
                Else
                    .Item(r, _fcolsLst.lstdt) = ""
                    .Item(r, _fcolsLst.lstvhno) = "" : .GetCellRange(r, _fcolsLst.lstvhno).StyleNew.ComboList = Nothing
                    .Item(r, _fcolsLst.lstvhid) = 0
                End If
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[GetStudentLastVoucherData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If dt1 IsNot Nothing Then
                dt1.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies CHK_SELALL's state to the tick cell of every data row, starting at row 1 to skip the
    ''' header.
    ''' </summary>
    Private Sub SelectAll()

        'To Select all Students
        Try
            With FLX_STUDNT
                For r As Integer = 1 To .Rows.Count - 1
                    If CHK_SELALL.Checked Then
                        .SetCellCheck(r, _fcolsLst.sel, CheckEnum.Checked)
                    Else
                        .SetCellCheck(r, _fcolsLst.sel, CheckEnum.Unchecked)
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAll]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

    Private Sub CHK_SELALL_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_SELALL.CheckedChanged
        SelectAll()
        BTN_GEN_REC.Enabled = IsAnyStudentSelected()
    End Sub


    Private Sub TXT_SEARCH_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_SEARCH.EditValueChanged

        'To load Student in Search Box
        LoadStdData()
    End Sub
    ''' <summary>
    ''' Only an edit to the tick column can change whether any student is selected.
    ''' </summary>
    Private Sub FLX_STUDNT_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_STUDNT.AfterEdit
        If e.Col = _fcolsLst.sel Then
            BTN_GEN_REC.Enabled = IsAnyStudentSelected()
        End If
    End Sub

    ''' <summary>
    ''' Only the tick cell and the last-voucher-number cell can be edited; edits to any other column
    ''' are cancelled, so loaded data cannot be changed in the grid.
    ''' </summary>
    Private Sub FLX_STUDNT_BeforeEdit(sender As Object, e As RowColEventArgs) Handles FLX_STUDNT.BeforeEdit
        If e.Col <> _fcolsLst.sel And e.Col <> _fcolsLst.lstvhno Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Chooses the mode from the button caption, which TAB_CTRL_SelectedPageChanged sets from the
    ''' active page, so the compared string must match the one set there exactly. Both branches
    ''' first leave dynamic mode, set _SELECTED_ROW to -1 and open the student field for typing.
    ''' </summary>
    Private Sub BTN_VHENTRY_Click(sender As Object, e As EventArgs) Handles BTN_VHENTRY.Click
        'Enable OR Disable Add Voucher Mode
        _ISDYNAMIC = False
        _SELECTED_ROW = -1

        ClearCtrls()
        TXT_STUDNT.Properties.ReadOnly = False
        TXT_STUDNT.TabStop = True

        'Get Next Voucher number
        GenerateVoucher()

        If BTN_VHENTRY.Text = "Normal Entry [Ctrl+T]" Then
            BTN_NEW_VH.Enabled = True
            ' Changing the page fires TAB_CTRL_SelectedPageChanged, which switches the caption to
            ' "Dynamic Entry" for the next click.
            TAB_CTRL.SelectedTabPageIndex = 1

            SetColumnWidth(FLX_ENTRY, _fcolEntry.TypeItem)
            SetColumnWidth(FLX_TOTAL, _fcolEntry.TypeItem)
            SetColumnWidth(FLX_PRE_FEES, _fcolprefees.account)
            SetColumnWidth(PreFeesTotalGrid, _fcolprefees.account)

            TXT_BOOK.SelectAll()
            TXT_BOOK.Focus()
        Else
            BTN_NEW_VH.Enabled = False
            TAB_CTRL.SelectedTabPageIndex = 0
            ' The grid is cleared before CHK_SELALL is unticked, so SelectAll finds no rows to
            ' change.
            FLX_STUDNT.Rows.Count = 1
            CHK_SELALL.Checked = False

            CMB_CLASS.Focus()
        End If
    End Sub

    Private Sub TAB_CTRL_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles TAB_CTRL.SelectedPageChanged
        If TAB_CTRL.SelectedTabPageIndex = 0 Then
            BTN_VHENTRY.Text = "Normal Entry [Ctrl+T]"
        Else
            BTN_VHENTRY.Text = "Dynamic Entry [Ctrl+T]"
        End If
    End Sub

    ''' <summary>
    ''' Checks the edited fee-line cell and moves the cursor on, in the order fee type, date, days,
    ''' amount. A nonzero amount sets the output and calls InsertNewRow for the next line.
    ''' </summary>
    Private Sub FLX_ENTRY_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_ENTRY.AfterEdit
        With FLX_ENTRY
            Select Case e.Col

                Case _fcolEntry.TypeItem
                    If .GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then
                        ' A fee type that is already used is refused and the cell is reset to a
                        ' single space, which the Trim check above treats as empty.
                        If IsDuplicateAddLess(e.Row) = False Then
                            If SetAddLessData(.GetDataDisplay(e.Row, e.Col), e.Row) Then
                                .Col = e.Col + 1
                            Else
                                .Col = e.Col
                            End If
                        Else
                            XtraMessageBox.Show("Fee type already referred.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            .Item(e.Row, e.Col) = " "
                            .Col = e.Col
                        End If
                    Else
                        XtraMessageBox.Show("Invalid fee type.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        .Item(e.Row, e.Col) = " "
                        .Col = e.Col
                    End If

                Case _fcolEntry.BillOrChqDate
                    ' The month count from GetFeeMonth goes into TotalDays. If an amount is
                    ' already present, the output is recomputed, so 3 months at 500 gives 1500.
                    Dim MONTH As Integer = GetFeeMonth(e.Row)
                    If MONTH > 0 Then
                        .Item(e.Row, _fcolEntry.TotalDays) = MONTH
                        .Col = _fcolEntry.TotalDays

                        If Val(.GetDataDisplay(e.Row, _fcolEntry.ALAmount)) <> 0 Then
                            .Item(e.Row, _fcolEntry.ALOutPut) = Val(.GetDataDisplay(e.Row, _fcolEntry.TotalDays)) * Val(.GetDataDisplay(e.Row, _fcolEntry.ALAmount))
                        End If
                    Else
                        XtraMessageBox.Show("Invalid period of fee.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        .Col = e.Col
                    End If
                Case _fcolEntry.TotalDays
                    .Col = e.Col + 1

                Case _fcolEntry.ALAmount
                    If Val(.GetDataDisplay(e.Row, e.Col)) = 0 Then
                        XtraMessageBox.Show("Invalid amount of fee.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        .Item(e.Row, e.Col) = 0.0
                        .Col = e.Col
                    Else
                        ' The output is TotalDays times the amount. Val reads a blank or
                        ' non-numeric cell as 0, so a missing day count gives an output of 0.
                        .Item(e.Row, _fcolEntry.ALOutPut) = Val(.GetDataDisplay(e.Row, _fcolEntry.TotalDays)) * Val(.GetDataDisplay(e.Row, e.Col))
                        InsertNewRow(e.Row)
                    End If
            End Select

            If .Col <> _fcolEntry.TypeItem Then
                ' An Enter keystroke is simulated whenever the cursor is off the fee-type column.
                ' A rejected fee type keeps the cursor on that column without one.
                SendKeys.Send("{ENTER}")
            End If
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' One handler serves both grids: resizing a column in either grid runs SetTotalGrid again.
    ''' </summary>
    Private Sub FLX_ENTRY_AfterResizeColumn(sender As Object, e As RowColEventArgs) Handles FLX_PRE_FEES.AfterResizeColumn, FLX_ENTRY.AfterResizeColumn
        SetTotalGrid()
    End Sub

#Region "Dynamic Student Selection"

    ''' <summary>
    ''' Stops at the first ticked row; an empty grid or any error gives False.
    ''' </summary>
    Private Function IsAnyStudentSelected() As Boolean
        IsAnyStudentSelected = False
        Try
            With FLX_STUDNT
                For r As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(r, _fcolsLst.sel) = CheckEnum.Checked Then
                        IsAnyStudentSelected = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            IsAnyStudentSelected = False
            XtraMessageBox.Show("[IsAnyStudentSelected]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Moves _SELECTED_ROW to the next ticked row after the current one, or to 0 when none is left;
    ''' 0 can mean "none" because row 0 is the header. With rows 2 and 4 ticked out of 5, a call
    ''' from row 2 starts scanning at 3 and lands on 4, and a call from 4 checks row 5, finds
    ''' nothing and gives 0.
    ''' </summary>
    Private Sub SetNextSelectedRow()
        Dim found As Boolean = False
        Try
            _SELECTED_ROW += 1
            With FLX_STUDNT
                If _SELECTED_ROW > .Rows.Count - 1 Then
                    _SELECTED_ROW = 0
                Else
                    For r As Integer = _SELECTED_ROW To .Rows.Count - 1
                        If .GetCellCheck(r, _fcolsLst.sel) = CheckEnum.Checked Then
                            _SELECTED_ROW = r
                            found = True
                            Exit For
                        End If
                    Next
                End If
            End With
            If Not found Then
                _SELECTED_ROW = 0
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetNextSelectedRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Starts dynamic receipt entry and only acts on the selection page. Setting _SELECTED_ROW to 0
    ''' before SetNextStudent makes the scan begin at row 1.
    ''' </summary>
    Private Sub DynamicStudentSelection()
        Try
            If TAB_CTRL.SelectedTabPageIndex = 0 Then
                _ISDYNAMIC = True
                SetColumnWidth(FLX_PRE_FEES, _fcolprefees.account)
                SetColumnWidth(FLX_ENTRY, _fcolEntry.TypeItem)
                SetColumnWidth(FLX_TOTAL, _fcolEntry.TypeItem)
                ' The student comes from the grid, so the student field is locked and skipped by
                ' Tab.
                TXT_STUDNT.Properties.ReadOnly = True
                TXT_STUDNT.TabStop = False
                TAB_CTRL.SelectedTabPageIndex = 1
                BTN_NEW_VH.Enabled = False
                _SELECTED_ROW = 0
                SetNextStudent(False)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DynamicStudentSelection]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing outside dynamic mode. Loads the next ticked student into the voucher page;
    ''' Saved is True after a voucher has been saved and decides where focus lands.
    ''' </summary>
    Private Sub SetNextStudent(Optional Saved As Boolean = False)
        Try
            If _ISDYNAMIC Then
                SetNextSelectedRow()
                If _SELECTED_ROW = 0 Then
                    If XtraMessageBox.Show("There are no more students to generate fees receipt voucher." & vbNewLine & "Do you want to make more receipt vouchers?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                        ' On page 1 the caption reads "Dynamic Entry", so this click returns to
                        ' the selection page with an empty grid.
                        BTN_VHENTRY.PerformClick()
                    Else
                        MyBase.Close()
                    End If
                Else
                    ClearCtrls()
                    ' Reads the student id back from the grid's id column; a blank cell gives id
                    ' 0.
                    GetStudentMasterData(CInt(Val(FLX_STUDNT.GetDataDisplay(_SELECTED_ROW, _fcolsLst.stdid))))
                    If Not Saved Then
                        TXT_VHDATE.SelectAll()
                        TXT_VHDATE.Focus()
                    Else
                        ' After a save, focus goes to the book field when TXT_BOOK.Tag holds 0 or
                        ' a non-numeric value, and otherwise goes straight to the fee-from date.
                        If Val(TXT_BOOK.Tag) = 0 Then
                            TXT_BOOK.SelectAll()
                            TXT_BOOK.Focus()
                        Else
                            TXT_FEES_FRM.SelectAll()
                            TXT_FEES_FRM.Focus()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetNextStudent]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
