' Handles the ledger grid's clicks, right-click menu and menu commands, and the buttons that open
' related forms for the current row. The delete commands work at two levels. The filter items
' remove rows from the in-memory DTBLE_LEDGER and redraw the grid. The permanent delete runs SQL
' against the database for each selected row and then reloads. The summary checkbox and the grid
' click share state through the TICK column's UserData, which decides whether a click expands or
' collapses a summary row. Commands that change data elsewhere open another form, then refresh the
' ledger by clicking btn_show when that form reports a change.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Filters.accountLister
Imports RaldaDor

Imports GARRETRA.Users.Privileges
Imports GARRETRA.Transactions

Imports GARRETRA.Reconciliation
Imports GARRETRA.Inventories.MSUC.Inward
Imports GARRETRA.Inventories.MSUC
Imports GARRETRA.Inventories.MSUC.Outward
Imports GARRETRA.Validators
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraBars
Imports GARRETRA.Options

Partial Public Class ledgerform
    Inherits System.Windows.Forms.Form

#Region "CONTEXT MENUITEM CLICK HANDLER"

    Private Sub chk_summery_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chk_summery.CheckedChanged
        ' An empty grid (one row or fewer) is left alone, so toggling the checkbox with nothing
        ' loaded does not reload.
        If flx_ledger.Rows.Count <= 1 Then Return
        LoadLedger(True, False)
        EnableCtrl(True, False)

        ' The show-column and put-clearing items stay disabled while summary mode is on.
        ttsm_shcol.Enabled = Not chk_summery.Checked
        ttsm_put_clearing.Enabled = Not chk_summery.Checked

        If chk_summery.Checked Then
            ' flx_ledger_Click reads this marker. It collapses when the marker is "-" and expands
            ' for any other value, so "+" and "" both lead to the expand branch.
            flx_ledger.Cols(grdcol.TICK).UserData = "+"

        Else


            flx_ledger.Cols(grdcol.TICK).UserData = ""
        End If
    End Sub


    Private Sub flx_ledger_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles flx_ledger.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' The menu items are set on the right-button press, so they reflect the grid's current
            ' row before the menu appears.
            SetContextMenu()
        End If

    End Sub

    Private Sub SetContextMenu()
        Try

            With flx_ledger
                If .Rows.Count > 1 Then
                    Dim acname As String = ""
                    ' Only the first line of the cell text is used, split at the carriage return
                    ' and upper-cased. A leading "TO" or "BY" is removed, so "To Cash" becomes
                    ' "CASH" and "Bank" becomes "BANK".
                    If Mid(.GetDataDisplay(.Row, .Col).Split(Chr(13))(0).ToUpper, 1, 2) = "TO" Or Mid(.GetDataDisplay(.Row, .Col).Split(Chr(13))(0).ToUpper, 1, 2) = "BY" Then
                        acname = Mid(.GetDataDisplay(.Row, .Col).Split(Chr(13))(0).ToUpper, 3, 1000).Trim
                    Else
                        acname = .GetDataDisplay(.Row, .Col).Split(Chr(13))(0).ToUpper.Trim
                    End If
                    ' Both delete items are enabled only when the current row index is above 1.
                    ' Rows 0 and 1 never offer deletion.
                    If .Row > 1 Then
                        ttsm_del_alldata.Enabled = True

                        ttsm_del_trns.Enabled = True

                    Else
                        ttsm_del_alldata.Enabled = False

                        ttsm_del_trns.Enabled = False
                    End If


                Else
                    ttsm_del_alldata.Enabled = False

                    ttsm_del_trns.Enabled = False

                End If

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetContextMenu")
        End Try

    End Sub

    ''' <summary>
    ''' The item's Tag is "column;text". For example, "ACCOUNT;CASH" builds the filter ACCOUNT like
    ''' '%CASH%', and every matching row is removed from DTBLE_LEDGER.
    ''' </summary>
    Private Sub ttsm_delete_click(sender As System.Object, e As System.EventArgs)
        Dim mnuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        ' An item with no Tag does nothing.
        If IsNothing(mnuItem.Tag) Then Return
        Dim DRos() As DataRow
        Dim str() As String
        Try
            str = mnuItem.Tag.ToString.Split(";")
            DRos = DTBLE_LEDGER.Select(str(0) & " like '%" & str(1) & "%'")
            If DRos.Length > 0 Then
                For i As Integer = 0 To DRos.Length - 1
                    DTBLE_LEDGER.Rows.Remove(DRos(i))
                Next
                ' AcceptChanges clears the pending row states before the grid is rebuilt from the
                ' remaining rows by the same two calls the summary toggle uses.
                DTBLE_LEDGER.AcceptChanges()
                LoadLedger(True, False)
                EnableCtrl(True, False)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Delete Data")
        Finally
            DRos = Nothing
            str = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Does the reverse of ttsm_delete_click. With Tag "ACCOUNT;CASH", it removes every row whose
    ''' ACCOUNT does not contain CASH, keeping only the matches.
    ''' </summary>
    Private Sub ttsm_not_delete_Click(sender As System.Object, e As System.EventArgs)
        Dim mnuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If IsNothing(mnuItem.Tag) Then Return
        Dim DRos() As DataRow
        Dim str() As String
        Try
            str = mnuItem.Tag.ToString.Split(";")
            DRos = DTBLE_LEDGER.Select(str(0) & " not like '%" & str(1) & "%'")
            ' If nothing matches, the table and grid are left untouched and nothing is reloaded.
            If DRos.Length > 0 Then
                For i As Integer = 0 To DRos.Length - 1
                    DTBLE_LEDGER.Rows.Remove(DRos(i))
                Next
                DTBLE_LEDGER.AcceptChanges()
                LoadLedger(True, False)
                EnableCtrl(True, False)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Not Delete Data")
        Finally
            DRos = Nothing
            str = Nothing
        End Try
    End Sub

#End Region

    Private Sub flx_ledger_Click(sender As System.Object, e As System.EventArgs) Handles flx_ledger.Click
        Try
            If flx_ledger.Rows.Count <= 1 Then Return
            ' Acts only on a "CST" row in summary mode, and only when the click lands in the TICK
            ' column of that row.
            If flx_ledger.GetDataDisplay(flx_ledger.Row, grdcol.TYPE) = "CST" Then
                If chk_summery.Checked Then

                    With flx_ledger.GetCellRange(flx_ledger.Row, grdcol.TICK, flx_ledger.Row, grdcol.TICK)

                        If flx_ledger.Col = grdcol.TICK Then
                            ' The row's expand state is not stored here. The choice rests only on
                            ' the column-wide UserData marker, and the icon is swapped to show the
                            ' opposite action.
                            If flx_ledger.Cols(grdcol.TICK).UserData = "-" Then
                                ExpandCollapseSummery(flx_ledger.Row, False)
                                .Image = My.Resources.expand

                            Else
                                ExpandCollapseSummery(flx_ledger.Row, True)
                                .Image = My.Resources.collapse

                            End If
                        End If
                    End With
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "Click")
        End Try

    End Sub


    Private Sub flx_ledger_AfterSelChange(sender As System.Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flx_ledger.AfterSelChange
        Try
            ' Selection totals are recalculated only when the new selection begins in the same
            ' left column as the old one.
            If e.NewRange.c1 = e.OldRange.c1 Then
                GetColSelCalculations()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnRecon_Click(sender As System.Object, e As System.EventArgs) Handles btnRecon.Click
        ' cmb_acc.Tag holds the loaded account's ID. Val gives 0 for a blank or non-numeric Tag,
        ' which stops here with a message.
        If Val(cmb_acc.Tag) <= 0 Then
            MessageBox.Show("Account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' A comma means several company IDs. Reconciliation then opens with no date validation and
        ' an empty year. A single company must first pass ValidateTrasactionDate for the to-date,
        ' and the year text is passed on.
        If COMPANY_IDS_FOR_LEDGER_LOAD.Contains(",") Then
            Cursor = Cursors.WaitCursor

            Dim frmRecon As New GARRETRA.Printing.xtraReconciliation(Services.GetConnectedDatabaseName)
            frmRecon.xShow(Me.MdiParent, COMPANY_ID, USER_ID, CInt(Val(cmb_acc.Tag)), Me.mtxt_frmdt.Text, Me.mtxt_todt.Text, COMPANY_IDS_FOR_LEDGER_LOAD, "")
            Cursor = Cursors.Default
        Else
            If validator.ValidateTrasactionDate(mtxt_todt.Text, CInt(Val(COMPANY_IDS_FOR_LEDGER_LOAD)), CONN, 0, False, False, True) = True Then
                Cursor = Cursors.WaitCursor

                Dim frmRecon As New GARRETRA.Printing.xtraReconciliation(Services.GetConnectedDatabaseName)
                frmRecon.xShow(Me.MdiParent, COMPANY_ID, USER_ID, CInt(Val(cmb_acc.Tag)), Me.mtxt_frmdt.Text, Me.mtxt_todt.Text, COMPANY_IDS_FOR_LEDGER_LOAD, cmb_acyear.Text)
                Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills cmbACGroup with a "NONE" entry of value 0 at index 0, followed by one entry per
    ''' acgroupmaster row in AcGpType order. Each entry pairs AcGpName with TrnasID.
    ''' </summary>
    Private Sub LoadAcGroup()
        Dim SqlString As String = "select * from acgroupmaster order by AcGpType"
        Dim DTble As DataTable = New DataTable()
        Try


            DTble = Services.ExecuteQuery(SqlString, CONN).Tables(0)
            With Me.cmbACGroup
                .BeginUpdate()
                .Items.Clear()

                .Items.Add(New ItemData2("NONE", 0))
                For Each DRow As DataRow In DTble.Rows

                    .Items.Add(New ItemData2(CStr(DRow("AcGpName")), CInt(DRow("TrnasID"))))

                Next
                .EndUpdate()
                ' After Clear the index is -1, so setting 0 raises SelectedIndexChanged and
                ' refreshes Tag for the NONE entry.
                .SelectedIndex = 0
            End With
        Catch ex As Exception

            Exceptions(ex.Message, "LoadAcGroup")
        Finally
            ' The table is disposed in Finally, so it is released even when the query or the fill
            ' throws.
            DTble.Dispose()
        End Try

    End Sub

    Private Sub cmbACGroup_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbACGroup.SelectedIndexChanged
        Dim selectedItem As ItemData2 = CType(Me.cmbACGroup.Items(Me.cmbACGroup.SelectedIndex), ItemData2)
        cmbACGroup.Tag = selectedItem.b
    End Sub


    Private Sub LoadLedgerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ttsmLoadLedger.Click
        Cursor = Cursors.WaitCursor

        Dim frmledger As New ledgerform(Services.GetConnectedDatabaseName, _CoNature)
        ' Opens a second ledger form for the account ID in the current row's REF_ID column, using
        ' this form's date range.
        frmledger.LoadMeNow(Me.MdiParent, COMPANY_ID, DEFAULT_YEAR, USER_ID, ((flx_ledger.GetDataDisplay(flx_ledger.Row, grdcol.REF_ID))), Me.mtxt_frmdt.Text, Me.mtxt_todt.Text, False)
        Cursor = Cursors.Default
    End Sub

    Private Sub CHK_CO_ALL_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CHK_CO_ALL.CheckedChanged
        If CHK_CO_ALL.Checked Then
            ' The radio buttons follow the checkbox before SelectCompany runs, then the column
            ' options are reapplied.
            Me.rb_cosel_all.Checked = True
        Else
            Me.rb_cosel_actve.Checked = True
        End If
        SelectCompany()
        SetColOptions(False)
    End Sub

    Private Sub flx_ledger_AfterResizeColumn(sender As System.Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_ledger.AfterResizeColumn
        ' Column widths are saved in ledger.garretra in the application folder. Columns not listed
        ' below are not saved.
        Dim filepath As String = My.Application.Info.DirectoryPath & "\ledger.garretra"
        Select Case e.Col
            Case grdcol.TICK
                ReplaceElementValue(xmlTag.CL, flx_ledger.Cols(e.Col).Width, filepath)
            Case grdcol.COM_SHRT
                ReplaceElementValue(xmlTag.CONAME, flx_ledger.Cols(e.Col).Width, filepath)
            Case grdcol.VH_DATE
                ReplaceElementValue(xmlTag.DATES, flx_ledger.Cols(e.Col).Width, filepath)
            Case grdcol.CL_DATE
                ReplaceElementValue(xmlTag.CLEARING, flx_ledger.Cols(e.Col).Width, filepath)
            Case grdcol.VH_NO
                ReplaceElementValue(xmlTag.VOUCHER, flx_ledger.Cols(e.Col).Width, filepath)
            Case grdcol.BILL_CHEQUE
                ReplaceElementValue(xmlTag.BILLCHQ, flx_ledger.Cols(e.Col).Width, filepath)
            Case grdcol.SLIP_NO
                ReplaceElementValue(xmlTag.SLIP, flx_ledger.Cols(e.Col).Width, filepath)
            Case grdcol.DAYS
                ReplaceElementValue(xmlTag.SDAYS, flx_ledger.Cols(e.Col).Width, filepath)
            Case grdcol.ACCOUNT
                ReplaceElementValue(xmlTag.REFERENCE, flx_ledger.Cols(e.Col).Width, filepath)
            Case grdcol.DEBIT
                ReplaceElementValue(xmlTag.DEBIT, flx_ledger.Cols(e.Col).Width, filepath)
            Case grdcol.CREDIT
                ReplaceElementValue(xmlTag.CREDIT, flx_ledger.Cols(e.Col).Width, filepath)
            Case grdcol.BALANCE
                ReplaceElementValue(xmlTag.BALANCE, flx_ledger.Cols(e.Col).Width, filepath)
            Case grdcol.PCS
                ReplaceElementValue(xmlTag.PCS, flx_ledger.Cols(e.Col).Width, filepath)
            Case grdcol.QTY
                ReplaceElementValue(xmlTag.QTY, flx_ledger.Cols(e.Col).Width, filepath)

        End Select
        ' The totals grid copies every resized width, including the columns that are not saved to
        ' file, so the two grids stay aligned.
        flx_tot_ledger.Cols(e.Col).Width = flx_ledger.Cols(e.Col).Width
    End Sub

    ''' <summary>
    ''' Gathers the selected rows with MENU_TYPE 301 to 399 into three comma lists that run in
    ''' parallel. Entry n of each list comes from the same row. For example, two payment rows with
    ''' bills 15 and 22 give "15,22".
    ''' </summary>
    Private Sub LoadChangePaymentBank()
        Dim XTrns As New GARRETRA.Transactions.xtraChqPrint(Services.GetConnectedDatabaseName)
        Dim tBILL_IDS As String = ""
        Dim tCO_IDS As String = ""
        Dim tMENU_TYPES As String = ""
        Try
            With flx_ledger
                For Each R As Row In .Rows.Selected
                    Dim MenuType As Double = Val(.GetDataDisplay(R.Index, grdcol.MENU_TYPE))
                    If MenuType >= 301 AndAlso MenuType <= 399 Then
                        tBILL_IDS &= .GetDataDisplay(R.Index, grdcol.BILL_ID) & ","
                        tCO_IDS &= .GetDataDisplay(R.Index, grdcol.CO_ID) & ","
                        tMENU_TYPES &= .GetDataDisplay(R.Index, grdcol.MENU_TYPE) & ","
                    End If
                Next
            End With
            If tBILL_IDS.Trim.Length > 0 Then
                ' Removes the trailing comma left by the loop from each list. This runs only when
                ' at least one row matched, so the strings are never empty here.
                tBILL_IDS = Mid(tBILL_IDS, 1, tBILL_IDS.Length - 1)
                tCO_IDS = Mid(tCO_IDS, 1, tCO_IDS.Length - 1)
                tMENU_TYPES = Mid(tMENU_TYPES, 1, tMENU_TYPES.Length - 1)
                XTrns.ShowMe(Me.MdiParent, COMPANY_ID, USER_ID, tCO_IDS, tMENU_TYPES, tBILL_IDS)
            Else
                ' With no payment rows selected, focus goes back to the grid instead of opening
                ' the cheque form.
                MessageBox.Show("There are no payment entries selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                flx_ledger.Select()
                flx_ledger.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show("[LoadChangePaymentBank]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "DELETE FUNCTIONS"

    Private Sub PermanentDeleteFromAccountsDataAllDataToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ttsm_del_alldata.Click
        ' Val gives 0 for blank or non-numeric text, so a row with no positive GARRETRA_TRAND_ID
        ' exits before any prompt.
        If Val(flx_ledger.GetDataDisplay(flx_ledger.Row, grdcol.GARRETRA_TRAND_ID)) <= 0 Then Exit Sub
        ' These values come from the current row only. The loop below reads each selected row's
        ' own values.
        Dim TRNS_TYPE As Integer = Val(flx_ledger.GetDataDisplay(flx_ledger.Row, grdcol.MENU_TYPE))
        Dim CompanyID As Integer = Val(flx_ledger.GetDataDisplay(flx_ledger.Row, grdcol.CO_ID))
        Dim BILL_ID_SELECTED As Integer = Val(flx_ledger.GetDataDisplay(flx_ledger.Row, grdcol.BILL_ID))
        ' DeleteValidations checks the current row's type, bill and company here. The loop below
        ' checks each selected row again and deletes only the rows that pass.
        If Not DeleteValidations(TRNS_TYPE, BILL_ID_SELECTED, CompanyID) Then Exit Sub

        ' The default button is No, so pressing Enter cancels.
        If MessageBox.Show("All selected voucher(s) will be deleted from accounts." & vbCrLf & "Do you want to delete the data permanently?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            Dim VHNO As Integer = 0
            Dim MTYPE As Integer = 0
            Dim COID As Integer = 0
            Dim BILLID As Integer = 0

            Dim sqlstr As String = ""
            With flx_ledger
                For Each R As Row In .Rows.Selected
                    MTYPE = Val(.GetDataDisplay(R.Index, grdcol.MENU_TYPE))
                    VHNO = Val(.GetDataDisplay(R.Index, grdcol.VH_NO))
                    COID = Val(.GetDataDisplay(R.Index, grdcol.CO_ID))
                    BILLID = Val(.GetDataDisplay(R.Index, grdcol.BILL_ID))
                    ' A selected row without a positive GARRETRA_TRAND_ID, or one that fails
                    ' DeleteValidations, is skipped silently while the other rows are still
                    ' deleted.
                    If Val(.GetDataDisplay(R.Index, grdcol.GARRETRA_TRAND_ID)) <= 0 OrElse Not DeleteValidations(MTYPE, BILLID, COID) Then Continue For
                    ' Matches on voucher, company and menu type together. Each value is an Integer
                    ' from Val, so a blank cell becomes 0 in the statement.
                    sqlstr = "delete from garretra where (VoucherNo=" & VHNO & ") and (CompanyID=" & COID & ") and (MenuType=" & MTYPE & "); commit;"

                    Services.ExecuteQuery(sqlstr, True, CONN)
                    ' For payment types 301 to 399, the recdtrn_trans row with SlipID equal to the
                    ' bill and TypeID -2 also has its dramount reset to 0.
                    Select Case MTYPE
                        Case 301 To 399
                            sqlstr = "update recdtrn_trans set dramount=0 where (SlipID=" & BILLID & ") and (TypeID=-2);commit;"
                            Services.ExecuteQuery(sqlstr, True, CONN)
                    End Select


                Next
            End With

            ' Runs once after the loop, not per row, so the grid is read from the database only
            ' after all deletes.
            LoadLedger(False, True)
        End If
    End Sub

#End Region


    Private Sub tms_chqreturn_Click(sender As System.Object, e As System.EventArgs) Handles tms_chqreturn.Click
        With flx_ledger
            Dim ChqreturnFrm As New GARRETRA.Transactions.xrtaChequeReturn(Services.GetConnectedDatabaseName)

            ' The cheque text goes through Val and back to text, so "00123" becomes "123" and
            ' "12A" becomes "12". A True result from the form reloads the ledger.
            If ChqreturnFrm.xShow(MdiParent, CInt(Val(.GetDataDisplay(.Row, grdcol.CO_ID))), USER_ID, DEFAULT_YEAR, CInt(Val(.GetDataDisplay(.Row, grdcol.MENU_TYPE))), CInt(Val(.GetDataDisplay(.Row, grdcol.VH_NO))), CStr(Val(.GetDataDisplay(.Row, grdcol.BILL_CHEQUE)))) Then btn_show.PerformClick()
        End With
    End Sub

    Private Sub tms_tms_changerefac_Click(sender As System.Object, e As System.EventArgs) Handles tms_changerefac.Click
        Dim rowbeforeexport As Integer = 0
        Dim TRN_ID As Integer = 0
        Dim TYPE_ID As Integer = 0
        Dim TRN_LEFT_REF_ID As Integer = 0
        Dim CO_ID As Integer = 0
        Dim CWREF As Integer = 0

        ' The default button is No, so Enter declines the change.
        If MessageBox.Show("Are you sure you want to change the reference account?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            With flx_ledger
                rowbeforeexport = .Row
                CO_ID = Val(.GetDataDisplay(rowbeforeexport, grdcol.CO_ID))
                TRN_ID = Val(.GetDataDisplay(rowbeforeexport, grdcol.BILL_ID))
                TYPE_ID = Val(.GetDataDisplay(rowbeforeexport, grdcol.MENU_TYPE))
                TRN_LEFT_REF_ID = Val(.GetDataDisplay(rowbeforeexport, grdcol.REF_ID))
                ' CWREF is the account currently loaded in this form, and TRN_LEFT_REF_ID is the
                ' other account named on the row.
                CWREF = Val(cmb_acc.Tag)

                Dim xChge_refac As New xtraChge_refac(CONN)

                Dim isUpdated As Boolean = xChge_refac.xShow(Me.MdiParent, CO_ID, CWREF, TRN_LEFT_REF_ID, TRN_ID, TYPE_ID)

                ' After the refresh, the same row index is made current and scrolled to the top,
                ' so the view returns near the edited entry.
                If isUpdated Then
                    btn_show.PerformClick()
                    .Row = rowbeforeexport
                    .TopRow = rowbeforeexport
                End If
            End With

        End If
    End Sub

    Private Sub ttsm_del_trns_Click(sender As System.Object, e As System.EventArgs) Handles ttsm_del_trns.Click
        Using chk_priv As New GARRETRA.Users.Privileges
            ' Only a user that IsThisAdmin accepts reaches DeleteData. Others get a message. Using
            ' disposes the Privileges object in either case.
            If chk_priv.IsThisAdmin(USER_ID, CONN) Then
                If Val(flx_ledger.GetDataDisplay(flx_ledger.Row, grdcol.MENU_TYPE)) = -1 Then
                    If DeleteData() Then

                    End If
                Else

                    If DeleteData() Then

                    End If
                End If
            Else
                MessageBox.Show("You don't have any permission to access this option.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Using
    End Sub

End Class
