' Runs the school fee receipt form's student side: it clears the form, lets the user pick a
' student or book account from a lister popup, fills in the student's details and earlier
' receipts, and manages rows of the add/less entry grid. Picking a student stores its student id
' in TXT_STUDNT.Tag, where 0 means none. GetStudentMasterData then fills the detail boxes and the
' fees-from date, and LoadStudentTransactions lists that student's receipts in FLX_PRE_FEES and
' refreshes their total. In the entry grid, LoadAddLessItems supplies the item choices,
' SetAddLessData copies the chosen item's master row into a grid row, and InsertNewRow adds the
' next row only once the current one has a positive output amount. The shared form state read here
' includes _EDITMODE, _ISDYNAMIC, _COMPANYID, _MENUTYPE and the connection _CONN.
#Region "Imports"
Imports GARRETRA.Common
#End Region

Partial Public Class xtraSchoolReceipt
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Methods"
    ''' <summary>
    ''' Resets the form to a new, unsaved receipt. Tag values of 0 mark that no voucher and no
    ''' student are loaded, and Rows.Count = 1 keeps only the header row of each grid.
    ''' </summary>
    Private Sub ClearCtrls()
        Try
            _EDITMODE = False
            BTN_DEL.Enabled = False
            VoucherNumberEdit.Tag = 0
            TXT_STUDNT.Tag = 0

            TXT_STUDNT.Text = ""
            TXT_STD.Text = ""
            TXT_DIV.Text = ""
            TXT_ROLL.Text = ""
            TXT_GRNO.Text = ""
            TXT_CHQNO.Text = ""
            CMB_BANK.SelectedIndex = 0
            TXT_REMARK.Text = ""

            With FLX_PRE_FEES
                .DataSource = Nothing
                .Rows.Count = 1
            End With

            PreFeesTotalGrid(0, _fcolprefees.amt) = "0.00"

            ' When _ISDYNAMIC is true, the entry grid, its total and the amount are left as they
            ' are. This keeps entries that are filled for several students at once.
            If _ISDYNAMIC = False Then
                FLX_TOTAL(0, _fcolEntry.ALOutPut) = "0.00"
                TXT_AMT.Text = 0.0
            End If

            If _ISDYNAMIC = False Then FLX_ENTRY.Rows.Count = 1
            TXT_PRE_FES_DETLS.Text = ""
            ' The voucher date goes back to today, and focus returns to the student box so the
            ' next receipt can be typed at once.
            TXT_VHDATE.Value = Now.Date.ToString("dd/MM/yyyy")
            TXT_STUDNT.SelectAll()
            TXT_STUDNT.Focus()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ClearCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the student detail boxes from the student table row whose trnasid equals id. A missing
    ''' row changes nothing and skips the transaction load. Any error is shown in a message box
    ''' rather than thrown.
    ''' </summary>
    Private Function GetStudentMasterData(ByVal id As Integer) As Boolean
        GetStudentMasterData = False
        Dim sSQL As String = ""
        Dim dt As New DataTable
        Try
            Cursor = Cursors.Default
            sSQL = "select * from student where (trnasid=" & id & ");"
            dt = _COMMN.GetData(sSQL, _CONN, False)

            For Each drw As DataRow In dt.Rows
                TXT_STUDNT.Text = drw.Item("ST_NAME") & " [" & drw.Item("CODE") & "]"
                TXT_STUDNT.Tag = drw.Item("TRNASID")
                TXT_STD.Text = drw.Item("PR_STD")
                TXT_DIV.Text = drw.Item("DIVISION")
                TXT_ROLL.Text = drw.Item("ROLL_NO")
                TXT_GRNO.Text = drw.Item("GR_NO")

                If _EDITMODE = False Then
                    ' In a new receipt, fees start on the first day of the month after the last
                    ' fee date. For example, a last fee date in March is moved one month to April,
                    ' formatted as "MM/yyyy", given the prefix "01/" and parsed, which gives the
                    ' first of April.
                    TXT_FEES_FRM.Value = Date.Parse("01/" & DateAdd(DateInterval.Month, 1, GetLastFeeDate()).ToString("MM/yyyy")).ToString("dd/MM/yyyy")
                End If
            Next

            ' Earlier receipts are loaded only when a real student id (above 0) was set.
            If Val(TXT_STUDNT.Tag) > 0 Then
                LoadStudentTransactions()
            End If
        Catch ex As Exception
            GetStudentMasterData = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetStudentMasterData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Lists every receipt for the selected student, menu type and company in FLX_PRE_FEES, newest
    ''' voucher first, then updates the grid's total row.
    ''' </summary>
    Private Sub LoadStudentTransactions()
        Dim iPartyAccID As Integer = Val(TXT_STUDNT.Tag)
        Dim sSQL As String = ""
        Dim dt As New DataTable
        Dim iRow As Integer = 0
        ' The voucher number on screen is read before the loop, so the receipt currently open can
        ' be picked out in the list.
        Dim oldVhNo As Integer = Val(VoucherNumberEdit.Text)
        Dim cr As C1.Win.C1FlexGrid.CellRange
        Try
            ' The left joins keep receipts that have no entry lines or no account. ifnull turns
            ' their missing sum into 0. Grouping by recdtrn.trnasid gives one row per receipt,
            ' with its line amounts added up.
            sSQL = "select recdtrn.trnasid as vhid," &
            "recdtrn.transdate as dt," &
            "recdtrn.voucherno as vhno," &
            "recdtrn.upd as stat," &
            "ifnull(sum(recdtrn_trans.aloutput),0) as amt," &
            "accountmaster.acname as account " &
            "from recdtrn " &
            "left join recdtrn_trans on (recdtrn_trans.slipid=recdtrn.trnasid) " &
            "left join accountmaster on (accountmaster.trnasid=recdtrn.mnuactransid) " &
            "where (recdtrn.AcTransID=" & iPartyAccID & ") and " &
            "(recdtrn.mnuType=" & _MENUTYPE & ") and " &
            "(recdtrn.CompanyID=" & _COMPANYID & ") " &
            "group by recdtrn.trnasid " &
            "order by recdtrn.voucherno desc;"
            dt = _COMMN.GetData(sSQL, _CONN, False)

            With FLX_PRE_FEES
                ' One grid row per receipt plus header row 0, so data rows run from 1 to
                ' dt.Rows.Count. This is why iRow is increased before each row is written.
                .Rows.Count = dt.Rows.Count + 1
                .BeginUpdate()
                For Each drw As DataRow In dt.Rows
                    iRow += 1
                    cr = .GetCellRange(iRow, 0, iRow, .Cols.Count - 1)
                    ' The receipt that matches the voucher number now shown is coloured dark red
                    ' across all of its columns.
                    If oldVhNo = drw.Item("vhno") Then
                        cr.StyleNew.ForeColor = Color.DarkRed
                    End If

                    .Item(iRow, _fcolprefees.dt) = Date.Parse(drw.Item("dt")).ToString("dd/MM/yyyy")
                    .Item(iRow, _fcolprefees.vhno) = drw.Item("vhno")
                    .Item(iRow, _fcolprefees.account) = drw.Item("account")
                    .Item(iRow, _fcolprefees.amt) = Val(drw.Item("amt")).ToString("0.00")

                    ' A stored upd value of 1 shows as PAID; any other value, including 0, shows
                    ' as PENDING.
                    If Val(drw.Item("stat")) = 1 Then
                        .Item(iRow, _fcolprefees.stat) = "PAID"
                    Else
                        .Item(iRow, _fcolprefees.stat) = "PENDING"
                    End If

                    ' The receipt's id is kept in the row, so the row can be traced back to its
                    ' recdtrn record.
                    .Item(iRow, _fcolprefees.vhid) = drw.Item("vhid")
                Next
                .EndUpdate()
            End With

            SetPreFeeDataTotal()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadStudentTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If dt IsNot Nothing Then dt.Dispose()
            cr = Nothing
        End Try
    End Sub

    Private Sub BTN_GEN_REC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_GEN_REC.Click
        DynamicStudentSelection()
    End Sub

    Private Sub BTN_LOAD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_LOAD.Click
        LoadStdData()
    End Sub

    ''' <summary>
    ''' Key handling for the student box. The key is upper-cased before its character code is taken.
    ''' Code 46 ('.') clears the choice. A letter (65 to 90) opens the student lister, starting from
    ''' that letter. Space (32) opens it with the text already typed. Enter (13) opens it only if no
    ''' student is chosen yet.
    ''' </summary>
    Private Sub TXT_STUDNT_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXT_STUDNT.KeyPress
        Dim iKey As Integer = Asc(e.KeyChar.ToString.ToUpper)
        Select Case iKey
            Case 46
                TXT_STUDNT.Text = ""
                TXT_STUDNT.Tag = 0
            Case 65 To 90
                e.Handled = True
                Dim lister As New GARRETRA.Listers.acLister(_CONN)
                Dim dtSel As DataTable = lister.xShow(MdiParent, e.KeyChar, Enumerations.ACCOUNTTYPES.STUDENT, 0, _COMPANYID, False, 0, "")
                If Not IsNothing(dtSel) Then
                    TXT_STUDNT.Text = dtSel.Rows(0)("PARTY")
                    ' The lister returns an account id (P_ID). It is turned into a student id
                    ' here, because GetStudentMasterData looks students up by their student
                    ' trnasid.
                    TXT_STUDNT.Tag = _COMMN.GetAccountStudentID(dtSel.Rows(0)("P_ID"), _CONN)
                End If
                lister.Dispose()
                If Val(TXT_STUDNT.Tag) > 0 Then
                    GetStudentMasterData(TXT_STUDNT.Tag)
                    ' After a student is loaded, Tab moves focus to the next control so entry can
                    ' go on.
                    SendKeys.Send("{TAB}")
                End If
            Case 32
                e.Handled = True
                Dim lister As New GARRETRA.Listers.acLister(_CONN)
                Dim dtSel As DataTable = lister.xShow(MdiParent, TXT_STUDNT.Text, Enumerations.ACCOUNTTYPES.STUDENT, 0, _COMPANYID, False, 0, "")
                If Not IsNothing(dtSel) Then
                    TXT_STUDNT.Text = dtSel.Rows(0)("PARTY")
                    TXT_STUDNT.Tag = _COMMN.GetAccountStudentID(dtSel.Rows(0)("P_ID"), _CONN)
                End If
                lister.Dispose()
                If Val(TXT_STUDNT.Tag) > 0 Then
                    GetStudentMasterData(TXT_STUDNT.Tag)
                    SendKeys.Send("{TAB}")
                End If
            ' When a student is already set, Enter skips the lister and simply reloads that
            ' student and moves on.
            Case 13
                If Val(TXT_STUDNT.Tag) = 0 Then
                    e.Handled = True
                    Dim lister As New GARRETRA.Listers.acLister(_CONN)
                    Dim dtSel As DataTable = lister.xShow(MdiParent, TXT_STUDNT.Text, Enumerations.ACCOUNTTYPES.STUDENT, 0, _COMPANYID, False, 0, "")
                    If Not IsNothing(dtSel) Then
                        TXT_STUDNT.Text = dtSel.Rows(0)("PARTY")
                        TXT_STUDNT.Tag = _COMMN.GetAccountStudentID(dtSel.Rows(0)("P_ID"), _CONN)
                    End If
                    lister.Dispose()
                End If
                If Val(TXT_STUDNT.Tag) > 0 Then
                    GetStudentMasterData(TXT_STUDNT.Tag)
                    SendKeys.Send("{TAB}")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Works like the student key handler but lists accounts of every type. Here the chosen P_ID is
    ''' stored in Tag as it is, with no conversion to a student id and no details loaded.
    ''' </summary>
    Private Sub TXT_BOOK_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXT_BOOK.KeyPress
        Dim iKey As Integer = Asc(e.KeyChar.ToString.ToUpper)
        Select Case iKey
            Case 46
                TXT_BOOK.Text = ""
                TXT_BOOK.Tag = 0
            Case 65 To 90
                e.Handled = True
                Dim lister As New GARRETRA.Listers.acLister(_CONN)
                Dim dtSel As DataTable = lister.xShow(MdiParent, e.KeyChar, Enumerations.ACCOUNTTYPES.ALL, 0, _COMPANYID, False, 0, "")
                If Not IsNothing(dtSel) Then
                    TXT_BOOK.Text = dtSel.Rows(0)("PARTY")
                    TXT_BOOK.Tag = dtSel.Rows(0)("P_ID")
                End If
                lister.Dispose()
                If Val(TXT_BOOK.Tag) > 0 Then SendKeys.Send("{TAB}")
            Case 32
                e.Handled = True
                Dim lister As New GARRETRA.Listers.acLister(_CONN)
                Dim dtSel As DataTable = lister.xShow(MdiParent, TXT_BOOK.Text, Enumerations.ACCOUNTTYPES.ALL, 0, _COMPANYID, False, 0, "")
                If Not IsNothing(dtSel) Then
                    TXT_BOOK.Text = dtSel.Rows(0)("PARTY")
                    TXT_BOOK.Tag = dtSel.Rows(0)("P_ID")
                End If
                lister.Dispose()
                If Val(TXT_BOOK.Tag) > 0 Then SendKeys.Send("{TAB}")
            Case 13
                If Val(TXT_BOOK.Tag) = 0 Then
                    e.Handled = True
                    Dim lister As New GARRETRA.Listers.acLister(_CONN)
                    Dim dtSel As DataTable = lister.xShow(MdiParent, TXT_BOOK.Text, Enumerations.ACCOUNTTYPES.ALL, 0, _COMPANYID, False, 0, "")
                    If Not IsNothing(dtSel) Then
                        TXT_BOOK.Text = dtSel.Rows(0)("PARTY")
                        TXT_BOOK.Tag = dtSel.Rows(0)("P_ID")
                    End If
                    lister.Dispose()
                End If
                If Val(TXT_BOOK.Tag) > 0 Then SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' In any of these four date editors, Enter acts like Tab and moves to the next field.
    ''' </summary>
    Private Sub TXT_VHDATE_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXT_VHDATE.KeyPress, TXT_FEES_TO.KeyPress, TXT_FEES_FRM.KeyPress, TXT_CHDT.KeyPress
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Builds the pipe-separated drop-down list for the item column from add/less master entries.
    ''' Only entries with an account (AcTrnasID &gt; 0) and whose behavior does not end in "GST" are
    ''' included. Descriptions are upper-cased and sorted by name.
    ''' </summary>
    Private Sub LoadAddLessItems()
        Dim strSQL As String = ""
        Dim dt As New DataTable
        Dim sItems As String = ""
        Try
            FLX_ENTRY.Cols(_fcolEntry.TypeItem).ComboList = Nothing
            strSQL = "select upper(ALDescptn) as ALDescptn from addless_master where (AcTrnasID>0) and (ALBehavior not like '%GST') order by ALDescptn;"
            dt = _COMMN.GetData(strSQL, _CONN, False)
            For Each drw As DataRow In dt.Rows
                sItems = sItems & drw.Item("ALDescptn") & "|"
            Next
            FLX_ENTRY.Cols(_fcolEntry.TypeItem).ComboList = sItems
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadAddLessItems]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills one entry-grid row from the addless_master row with this description. It returns True
    ''' only when a match was found and written. The description is escaped before it goes into the
    ''' query, so quotes in it do not break the statement.
    ''' </summary>
    Private Function SetAddLessData(ByVal aldesc As String, ByVal rowIndex As Integer) As Boolean
        SetAddLessData = False
        Dim sSQL As String = ""
        Dim dt As New DataTable
        Try
            sSQL = "select * from addless_master where (ALDescptn='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(aldesc, "")) & "');"
            dt = _COMMN.GetData(sSQL, _CONN, False)
            If dt.Rows.Count > 0 Then
                With FLX_ENTRY
                    ' The serial number is the row index in two digits, so row 3 shows "03".
                    .Item(rowIndex, _fcolEntry.SrNo) = rowIndex.ToString("00")
                    .Item(rowIndex, _fcolEntry.ALAccID) = dt.Rows(0)("AcTrnasID")
                    .Item(rowIndex, _fcolEntry.TypeItem) = dt.Rows(0)("ALDescptn")
                    .Item(rowIndex, _fcolEntry.ALTransID) = dt.Rows(0)("TrnasID")
                    .Item(rowIndex, _fcolEntry.ALBehavior) = dt.Rows(0)("ALBehavior")
                    ' The bill date defaults to the fees-to date. GetFeeMonth later measures the
                    ' fee months against this date.
                    .Item(rowIndex, _fcolEntry.BillOrChqDate) = Date.Parse(TXT_FEES_TO.Text).ToString("dd/MM/yyyy")
                End With
                SetAddLessData = True
            End If
        Catch ex As Exception
            SetAddLessData = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetAddLessData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The item column can always be edited. Every other column stays locked until an add/less
    ''' account has been set for the row, and the output column can never be edited by hand.
    ''' </summary>
    Private Sub FLX_ENTRY_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_ENTRY.BeforeEdit
        If e.Col <> _fcolEntry.TypeItem Then
            If Val(FLX_ENTRY.GetDataDisplay(e.Row, _fcolEntry.ALAccID)) = 0 Then
                e.Cancel = True
            ElseIf e.Col = _fcolEntry.ALOutPut Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the entry grid on to its next row. With only the header present, it adds a first blank
    ''' row. Otherwise the current row must have an output amount above 0. If it is the last row, a
    ''' blank row is added; if not, focus simply moves down one row. Either way the cursor lands in
    ''' the item column.
    ''' </summary>
    Private Sub InsertNewRow(ByVal iRow As Integer)
        Try
            With FLX_ENTRY
                If .Rows.Count = 1 Then
                    iRow = .Rows.Add.Index
                    .Item(iRow, _fcolEntry.SrNo) = iRow.ToString("00")
                    .Item(iRow, _fcolEntry.BillOrChqDate) = Date.Parse(TXT_FEES_TO.Text).ToString("dd/MM/yyyy")
                    .Item(iRow, _fcolEntry.ALTransID) = 0
                    .Item(iRow, _fcolEntry.ALAccID) = 0
                    .Item(iRow, _fcolEntry.ALAmount) = 0.0
                    .Item(iRow, _fcolEntry.ALOutPut) = 0.0
                    .Item(iRow, _fcolEntry.ALBehavior) = ""
                    ' Every new row starts with zero ids and amounts and a blank behavior.
                    ' BeforeEdit therefore keeps its other cells locked until an item is chosen.
                    .Item(iRow, _fcolEntry.TypeItem) = " "
                    .Row = iRow : .Col = _fcolEntry.TypeItem
                Else
                    If Val(.GetDataDisplay(iRow, _fcolEntry.ALOutPut)) > 0 Then
                        If iRow = .Rows.Count - 1 Then
                            iRow = .Rows.Add.Index
                            .Item(iRow, _fcolEntry.SrNo) = iRow.ToString("00")
                            .Item(iRow, _fcolEntry.BillOrChqDate) = Date.Parse(TXT_FEES_TO.Text).ToString("dd/MM/yyyy")
                            .Item(iRow, _fcolEntry.ALTransID) = 0
                            .Item(iRow, _fcolEntry.ALAccID) = 0
                            .Item(iRow, _fcolEntry.ALAmount) = 0.0
                            .Item(iRow, _fcolEntry.ALOutPut) = 0.0
                            .Item(iRow, _fcolEntry.ALBehavior) = ""
                            .Item(iRow, _fcolEntry.TypeItem) = " "
                        Else
                            iRow = iRow + 1
                        End If
                        .Row = iRow : .Col = _fcolEntry.TypeItem
                    Else
                        ' A row without a positive output is rejected, and its ids are set back to
                        ' 0. This locks its other cells again and leaves the cursor on the same
                        ' row.
                        DevExpress.XtraEditors.XtraMessageBox.Show("Invalid Data. Amount not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        .Item(iRow, _fcolEntry.ALTransID) = 0
                        .Item(iRow, _fcolEntry.ALAccID) = 0
                    End If
                End If
                ' The total is worked out again on every path, including the rejected one.
                SetTotal()
                .Focus()
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[InsertNewRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Counts the fee months, both ends included, from the fees-from date to the row's bill date.
    ''' DateDiff by month counts calendar month changes and ignores the day, so from the first of
    ''' April to any day in June gives 2 + 1 = 3. If a date fails to parse, it returns 0 after
    ''' showing the error.
    ''' </summary>
    Private Function GetFeeMonth(ByVal iRow As Integer) As Integer
        GetFeeMonth = 0
        Try
            Dim dtStrt As Date = Date.Parse(TXT_FEES_FRM.Text)
            Dim dtEnd As Date = Date.Parse(FLX_ENTRY.GetDataDisplay(iRow, _fcolEntry.BillOrChqDate))
            GetFeeMonth = DateDiff(DateInterval.Month, dtStrt, dtEnd) + 1
        Catch ex As Exception
            GetFeeMonth = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetFeeMonth]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

End Class
