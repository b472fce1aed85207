' Drives the account-group filter panel of the trial balance form. It loads groups from
' acgroupmaster into flx_filters, either all of them or by a name search, and can write the chosen
' show and summary flags back as defaults. The search box shows a gray hint text when empty; the
' Enter and Leave handlers swap that hint in and out, and TextChanged sets the
' rb_all/rb_gcontseach pair to match, so LoadGroups treats the hint as no criteria. Row 0 of both
' flx_filters and flxtrbal is a header, so every loop starts at row 1. The file also gathers
' checked trial-balance rows, reassigns accounts to a group, and prints either through DosPrint or
' through the grid's own print dialogs.
Imports DevExpress.XtraEditors

Imports MySql.Data.MySqlClient

Imports MIVOTOR
Imports GARRETRA.Accounts.Ledger
Imports RaldaDor.Services

Partial Public Class trbalfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Toggles the panel and keeps the link label text in step with it. On hide, focus goes to
    ''' btn_show; on show, it goes to the filter grid, so keyboard users land on the next action.
    ''' </summary>
    Private Sub ShowHideFilters()
        If pnl_filters.Visible Then
            ll_filters.Text = "Show Filters [F3]"
            pnl_filters.Visible = False
            btn_show.Focus()
        Else 'Not visible so make it visible
            ll_filters.Text = "Hide Filters [F3]"
            pnl_filters.Visible = True
            ' BringToFront raises the panel above sibling controls that share its area.
            pnl_filters.BringToFront()
            flx_filters.Select()
        End If
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs)
        ShowHideFilters()
    End Sub

    Private Sub rb_gcontseach_CheckedChanged(sender As Object, e As EventArgs)
        ' Default saving is offered only in all-groups mode, because btn_OK_Click checks
        ' chkbx_setdefault.Enabled before it calls UpdateGrpSetting.
        chkbx_setdefault.Enabled = Not rb_gcontseach.Checked
    End Sub

    Private Sub btn_load_Click(sender As Object, e As EventArgs)
        LoadGroups()
    End Sub

    Private Sub LoadGroups()
        Dim Sql As String = ""
        Dim dt As New DataTable
        Dim criteria As String = txt_csearch.Text
        Dim rowidx As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            If rb_all.Checked Then
                Sql = "SELECT * FROM acgroupmaster ORDER BY AcGpName,`schedule`;"
            Else
                ' The hint text stands for an empty box, so nothing loads and the grid keeps its
                ' earlier rows. Finally still resets the cursor.
                If criteria = "YOU CAN USE * TO DETAILED SEARCH" Then Exit Sub
                ' With a star, the pattern must match the whole name: "AC*BANK" becomes LIKE
                ' 'AC%BANK'. Without a star it is a prefix match: "CASH" becomes LIKE 'CASH%'.
                If criteria.Contains("*") Then
                    Sql = "SELECT * FROM acgroupmaster WHERE AcGpName LIKE '" & MySqlHelper.EscapeString(txt_csearch.Text.Replace("*", "%")) & "' ORDER BY AcGpName,`schedule`;"
                Else
                    Sql = "SELECT * FROM acgroupmaster WHERE AcGpName LIKE '" & MySqlHelper.EscapeString(txt_csearch.Text) & "%' ORDER BY AcGpName,`schedule`;"
                End If
            End If
            Using da As New MySqlDataAdapter(Sql, conn)
                da.Fill(dt)
            End Using
            With flx_filters
                ' Setting Rows.Count to 1 keeps only the header, so each load replaces the grid
                ' contents instead of appending to them.
                .Rows.Count = 1
                If dt.Rows.Count > 0 Then
                    For Each dr As DataRow In dt.Rows
                        ' The serial number is the grid row index padded to two digits, for
                        ' example row 7 gives "07" and row 123 gives "123".
                        rowidx = .Rows.Add.Index
                        .Item(rowidx, filtercol.srno) = Format(rowidx, "00")
                        .Item(rowidx, filtercol.acgroup) = dr.Item("AcGpName")
                        .Item(rowidx, filtercol.acgpid) = dr.Item("TrnasID")
                        If dr.Item("show").ToString = "1" Then
                            .Item(rowidx, filtercol.show) = "YES"
                            ' oldShow keeps the value as loaded, so chkbx_selall can restore it
                            ' when it is unticked.
                            .Item(rowidx, filtercol.oldShow) = "YES"
                            ' chkbx_setdefault is ticked when any group has show or showsumery
                            ' equal to 1. Nothing here unticks it, so a tick from an earlier load
                            ' survives a reload.
                            chkbx_setdefault.Checked = True
                        Else
                            .Item(rowidx, filtercol.show) = "NO"
                            .Item(rowidx, filtercol.oldShow) = "NO"
                        End If
                        If dr.Item("showsumery").ToString = "1" Then
                            .Item(rowidx, filtercol.summery) = "SUMMARY"
                            chkbx_setdefault.Checked = True
                        Else
                            .Item(rowidx, filtercol.summery) = "DETAIL"
                        End If
                    Next
                Else
                    MessageBox.Show("There is no Group found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadGroups")
        Finally
            dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Ticking sets every row to YES. Unticking puts back each row's loaded oldShow value, so
    ''' manual edits made to the show column in between are lost.
    ''' </summary>
    Private Sub chkbx_selall_CheckedChanged(sender As Object, e As EventArgs)
        Try
            With flx_filters
                For i As Integer = 1 To .Rows.Count - 1
                    If (chkbx_selall.CheckState = CheckState.Checked) Then
                        .Item(i, filtercol.show) = "YES"
                    Else
                        .Item(i, filtercol.show) = .GetDataDisplay(i, filtercol.oldShow)
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "chkbx_selall_CheckedChanged")
        End Try
    End Sub

    Private Sub txt_csearch_Enter(sender As Object, e As EventArgs)
        contentSearchEnter()
    End Sub

    Private Sub txt_csearch_Leave(sender As Object, e As EventArgs)
        contentSearchLeave()
    End Sub

    ''' <summary>
    ''' An empty, whitespace-only or hint-text box selects rb_all; any other text selects the
    ''' name-search radio.
    ''' </summary>
    Private Sub txt_csearch_TextChanged(sender As Object, e As EventArgs)
        If txt_csearch.Text.Trim.Length = 0 Then
            rb_gcontseach.Checked = False
            rb_all.Checked = True
        Else
            If txt_csearch.Text = "YOU CAN USE * TO DETAILED SEARCH" Then
                rb_gcontseach.Checked = False
                rb_all.Checked = True
            Else
                rb_gcontseach.Checked = True
                rb_all.Checked = False
            End If
        End If
    End Sub

    Private Sub contentSearchEnter()
        Try
            txt_csearch.ForeColor = Color.Black
            ' The hint comparison here is made on the trimmed, upper-cased text.
            If txt_csearch.Text.Trim.ToUpper = "YOU CAN USE * TO DETAILED SEARCH" Then
                txt_csearch.Text = ""
            ElseIf txt_csearch.Text.Trim.Length > 0 Then
                ' Selecting the existing text lets new typing replace the previous search.
                txt_csearch.SelectAll()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "contentSearchEnter")
        End Try
    End Sub

    Private Sub contentSearchLeave()
        Try
            ' Whitespace-only text counts as empty and is replaced by the gray hint.
            If txt_csearch.Text.Trim.Length = 0 Then
                txt_csearch.ForeColor = Color.Gray
                txt_csearch.Text = "YOU CAN USE * TO DETAILED SEARCH"
            Else
                txt_csearch.ForeColor = Color.Black
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "contentSearchLeave")
        End Try
    End Sub

    Private Sub rb_all_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Asc 13 is the Enter key. If the load leaves only the header row, focus stays on the
        ' radio button; otherwise it moves into the grid.
        If Asc(e.KeyChar) = 13 Then
            btn_load.PerformClick()
            If flx_filters.Rows.Count <= 1 Then
                sender.FOCUS()
            Else
                flx_filters.Focus()
            End If
        End If
    End Sub

    Private Sub btn_OK_Click(sender As Object, e As EventArgs)
        ' The steps run in this order: hide the panel, optionally save defaults, then click
        ' btn_show. UpdateGrpSetting empties flxtrbal, so the show click must come after it to
        ' refill the trial balance.
        If ValidateAcGpSelection() Then
            Call ShowHideFilters()
            If chkbx_setdefault.Enabled AndAlso chkbx_setdefault.Checked Then Call UpdateGrpSetting()
            btn_show.PerformClick()
        Else
            MessageBox.Show("There is no Account Group selected to view." & vbCrLf &
                            "Select atleast one Account Group to view (Set Show Column value to 'YES')",
                            My.Application.Info.Title,
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Returns True at the first row whose show column reads YES. It returns False for a grid with
    ''' only the header row, or when an exception is caught.
    ''' </summary>
    Private Function ValidateAcGpSelection() As Boolean
        ValidateAcGpSelection = False
        Try
            With flx_filters
                For idx As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(idx, filtercol.show) = "YES" Then
                        ValidateAcGpSelection = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "")
        End Try
    End Function

    Private Sub UpdateGrpSetting()
        Dim Sql As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The trial balance grid is emptied and its redraw is paused while defaults are saved.
            ' btn_show is disabled meanwhile, and Finally restores both even on failure.
            With flxtrbal
                .Rows.Count = 1
                .Redraw = False
            End With
            ShowProcess(True, "SAVING SELECTION AS DEFAULT")
            btn_show.Enabled = False
            With flx_filters
                probar.Value = 0
                ' Maximum equals the number of data rows. With 40 groups, row 10 reports 10/40*100
                ' = 25 %. With only the header row the loop does not run.
                probar.Maximum = .Rows.Count - 1
                For idx As Integer = 1 To .Rows.Count - 1
                    ' Issues one UPDATE per row, keyed by TrnasID. show and showsumery get '1' or
                    ' '0', and Val turns a blank id into 0.
                    Sql = "update acgroupmaster SET `show`='" & IIf(.GetDataDisplay(idx, filtercol.show).ToUpper = "YES", 1, 0) & "',`showsumery`='" & IIf(.GetDataDisplay(idx, filtercol.summery).ToUpper = "SUMMARY", 1, 0) & "' WHERE TrnasID=" & Val(.GetDataDisplay(idx, filtercol.acgpid)) & ";"
                    Services.ExecuteQuery(Sql, True, conn)
                    probar.Value = idx
                    lbl_promsg.Text = "Saving setting as default " & ((probar.Value) / (probar.Maximum) * 100).ToString("0") & " %"
                    lbl_names.Text = .GetDataDisplay(idx, filtercol.acgroup).ToUpper
                    ' DoEvents lets the progress bar and labels repaint between updates.
                    Application.DoEvents()
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateGrpSetting")
        Finally
            btn_show.Enabled = True
            flxtrbal.Redraw = True
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns the checked rows of flxtrbal as ID, ACCOUNT and BALANCE. Val gives 0 for non-numeric
    ''' text. The result is Nothing after a caught error, so callers must test for it.
    ''' </summary>
    Private Function GetSelectedData() As DataTable
        Dim dt As New DataTable
        Dim dr As DataRow
        Try
            dt.Columns.Add("ID", GetType(Integer))
            dt.Columns.Add("ACCOUNT", GetType(String))
            dt.Columns.Add("BALANCE", GetType(Double))
            With flxtrbal
                For rw As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(rw, bgrdCols.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        dr = dt.NewRow
                        dr("ID") = Val(.GetDataDisplay(rw, bgrdCols.AcTrnID))
                        dr("ACCOUNT") = .GetDataDisplay(rw, bgrdCols.AccName)
                        dr("BALANCE") = Val(.GetDataDisplay(rw, bgrdCols.Balance))
                        dt.Rows.Add(dr)
                    End If
                Next
            End With
        Catch ex As Exception
            dt = Nothing
            Exceptions(ex.Message, "GetSelectedData")
        Finally
            dr = Nothing
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' pacids is placed as-is inside IN (...), so it must be a comma-separated list of numeric ids
    ''' such as "3,7,12". The name and type are escaped. The result is what ExecuteQuery returns, or
    ''' False on an exception.
    ''' </summary>
    Private Function UpdateAccountGrp(ByVal pacids As String, ByVal pacGrpID As Integer, ByVal pacGrpHead As Integer, ByVal pacgrpname As String, ByVal pacgrpType As String) As Boolean
        UpdateAccountGrp = False
        Try
            ' The grid is disabled during the update and re-enabled in Finally, whatever the
            ' outcome.
            flxtrbal.Enabled = False
            Dim sql As String = "update accountmaster set AcType=" & pacGrpHead.ToString & ",AcTypeGrpID=" & pacGrpID.ToString & ",acgpname='" & MySqlHelper.EscapeString(pacgrpname) & "',acgptype='" & MySqlHelper.EscapeString(pacgrpType) & "' WHERE (TrnasID IN (" & pacids & "));"
            UpdateAccountGrp = Services.ExecuteQuery(sql, True, conn)
        Catch ex As Exception
            UpdateAccountGrp = False
            Exceptions(ex.Message, "UpdateAccountGrp")
        Finally
            flxtrbal.Enabled = True
        End Try
    End Function

    Private Sub tsm_showLedger_Click(sender As Object, e As EventArgs)
        ' Opens the ledger for the row that currently has focus in the trial balance grid.
        LoadLedger(flxtrbal.Row)
    End Sub

    ''' <summary>
    ''' Marks the focused button in red; ChangeBtnColorOnLeave sets it back to black.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Try
            btn.ForeColor = Color.Red
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        Finally
        End Try
    End Sub

    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        Try
            btn.ForeColor = Color.Black
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        Finally
        End Try
    End Sub

    Private Sub btn_export_Enter(sender As Object, e As EventArgs)
        ChangeBtnColorOnEnter(sender)
    End Sub

    Private Sub btn_export_Leave(sender As Object, e As EventArgs)
        ChangeBtnColorOnLeave(sender)
    End Sub

    Private Sub btn_Print_Click(sender As Object, e As EventArgs)
        ' Yes prints through PrintData, No uses the grid's preview, page-setup and print dialogs,
        ' and Cancel just moves focus to btn_Close.
        Select Case MessageBox.Show("Do you want to Print this Trial Balance in DOS Mode?", My.Application.Info.Title, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            Case Windows.Forms.DialogResult.Yes
                PrintData()
            Case Windows.Forms.DialogResult.No
                ' The selection checkbox column is hidden only while the grid prints, so it does
                ' not appear on the page.
                flxtrbal.Cols(bgrdCols.sel).Visible = False
                flxtrbal.PrintGrid("GARRETRA_ACTRBAL", C1.Win.C1FlexGrid.PrintGridFlags.FitToPageWidth Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog)
                flxtrbal.Cols(bgrdCols.sel).Visible = True
            Case Else
                btn_Close.Focus()
        End Select
    End Sub

    Private Sub PrintData()

        ' Page counters are reset before a new DosPrint is created. The header is written before
        ' the ledger details, and the page is ejected before the job is sent.
        nPrintPageCtr = 1
        nPageNo = 1

        oPrint = New DosPrint

        PrintHeader()
        PrintLedgerDetails()

        oPrint.PageEject(0)
        oPrint.Print(True)

        MessageBox.Show("Print has been send to Queue.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
