' Drives the corporate work-order form. It refreshes the client and department combos and the next
' voucher number, and builds two C1FlexGrid grids: a main short-description grid and an item grid
' under it. It also adds rows to those grids, maps keyboard shortcuts to the form's buttons, and
' attaches or opens a scanned order copy. The column index maps _fcol_sdis and _fcol_items are
' filled by the grid setup functions and must be set before any row code indexes the grids. The
' attach link's Text and Tag, and the close button's caption, act as mode flags that other methods
' compare against exact strings.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports RaldaDor.Services
Imports DevExpress.XtraEditors
Imports GARRETRA.Validators

Partial Public Class workorder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables declaration"
#End Region

#Region "Methods"
    ''' <summary>
    ''' Rebuilds both combos, passing each combo's current text to the binding helper, and puts the
    ''' attachment link back into its attach state. In new mode the voucher box gets a fresh number
    ''' from GetMaxNo over the id column of defaultsas.cor_wo. In edit mode the loaded voucher
    ''' number is left untouched.
    ''' </summary>
    Private Sub RefreshData()
        Me.Cursor = Cursors.WaitCursor
        ctrl_binding.SetCorporateClientCombo(CMB_CLIENTS, mysql_conn, CMB_CLIENTS.Text)
        ctrl_binding.SetCorporateDepartmentCombo(CMB_DEPAT, mysql_conn, CMB_DEPAT.Text)
        ' The exact caption matters, because AttachOrderCopy compares the link text with "Open
        ' Order Copy [Ctrl+H]" to choose between opening a file and picking one.
        HLINK_ATCH_COPY.Text = "Attach Order Copy [Ctrl+H]"
        HLINK_ATCH_COPY.Tag = ""
        HLINK_ATCH_COPY.ToolTip = "No document file selected"
        If Not edit_mode Then
            TXT_VOUCHR.Text = CStr(comon_func.GetMaxNo("defaultsas.cor_wo", "id", mysql_conn, ""))
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Drops the helper references and disposes the form. The Finally block closes the connection
    ''' even when disposal throws, because the Catch swallows the exception.
    ''' </summary>
    Private Sub CloseMe()
        Try
            comon_func = Nothing
            service_fetch = Nothing
            ctrl_binding = Nothing
            validator = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(mysql_conn) Then
                ' State is a ConnectionState value, and Closed is zero, so any state other than
                ' Closed passes this test under implicit conversion.
                If mysql_conn.State Then
                    mysql_conn.Close()
                    mysql_conn.Dispose()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Widens column colIndex so that every visible column together fills the grid, keeping a
    ''' 20-pixel margin. Example: grid width 1000 and other visible widths 50, 600 and 60 give 1000
    ''' - 710 - 20 = 270. Index 0, the fixed column, is never resized.
    ''' </summary>
    Private Sub SetGridColWidth(ByVal flx As C1FlexGrid, ByVal colIndex As Integer)
        Dim ColWidth As Integer = 0
        Try
            If colIndex > 0 Then
                With flx
                    '' search for last column breath
                    For col_id As Integer = 0 To .Cols.Count - 1
                        If .Cols(col_id).Visible Then
                            If col_id <> colIndex Then
                                ColWidth += .Cols(col_id).Width
                            End If
                        End If
                    Next
                    .Cols(colIndex).Width = .Width - ColWidth - 20
                End With
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetGridColWidth]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "Grid controls"
    ''' <summary>
    ''' Sets up the short-description grid. It first assigns the column index map (0 to 10), which
    ''' matches the eleven columns created below, and then sets captions, widths, number formats and
    ''' editors through that map. Column 0 is the single fixed column and holds the hidden srno
    ''' value.
    ''' </summary>
    Private Function SetSdisGridCtrls() As Boolean
        Dim RetVal As Boolean = False
        Try
            With _fcol_sdis
                .srno = 0
                .serno = 1
                .dis = 2
                .unit = 3
                .qty = 4
                .rate = 5
                .amt = 6
                .gst_slab = 7
                .hsnc = 8
                .id = 9
                .ok = 10
            End With
            With FLX_SHORTDIS
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                ' With one fixed row, a count of 1 removes every data row and keeps only the
                ' header, so calling this setup again also clears the grid.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 11
                .Cols.Fixed = 1
                .Cols(_fcol_sdis.srno).Caption = "SR.NO"
                .Cols(_fcol_sdis.dis).Caption = "DESCRIPTION"
                .Cols(_fcol_sdis.unit).Caption = "UNIT"
                .Cols(_fcol_sdis.qty).Caption = "QTY"
                .Cols(_fcol_sdis.rate).Caption = "RATE"
                .Cols(_fcol_sdis.amt).Caption = "AMOUNT"
                .Cols(_fcol_sdis.gst_slab).Caption = "GST(%)"
                .Cols(_fcol_sdis.hsnc).Caption = "HSN/SAC CODE"

                .Cols(_fcol_sdis.id).Caption = "ID"
                .Cols(_fcol_sdis.ok).Caption = "OK"
                .Cols(_fcol_sdis.serno).Caption = "SER NO"

                .Cols(_fcol_sdis.srno).Width = 50
                .Cols(_fcol_sdis.dis).Width = 600
                .Cols(_fcol_sdis.unit).Width = 60
                .Cols(_fcol_sdis.rate).Width = 100
                .Cols(_fcol_sdis.qty).Width = 90
                .Cols(_fcol_sdis.amt).Width = 100
                .Cols(_fcol_sdis.gst_slab).Width = 80
                .Cols(_fcol_sdis.hsnc).Width = 100
                .Cols(_fcol_sdis.serno).Width = 60

                ' Quantities show three decimals, while rate and amount show two.
                .Cols(_fcol_sdis.qty).DataType = GetType(Double)
                .Cols(_fcol_sdis.qty).Format = "0.000"

                .Cols(_fcol_sdis.rate).DataType = GetType(Double)
                .Cols(_fcol_sdis.rate).Format = "0.00"

                .Cols(_fcol_sdis.amt).DataType = GetType(Double)
                .Cols(_fcol_sdis.amt).Format = "0.00"
                .Cols(_fcol_sdis.amt).StyleNew.BackColor = back_color

                .Cols(_fcol_sdis.hsnc).DataType = GetType(Int32)
                .Cols(_fcol_sdis.hsnc).Format = "0"
                .Cols(_fcol_sdis.amt).StyleNew.BackColor = back_color

                .Cols(_fcol_sdis.dis).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(_fcol_sdis.hsnc).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(_fcol_sdis.serno).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                .Cols(_fcol_sdis.unit).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                ' A ComboList beginning with "|..." shows an ellipsis button in the HSN/SAC cell,
                ' which raises the grid's button-click event instead of opening a drop-down list.
                .Cols(_fcol_sdis.hsnc).StyleNew.ComboList = "|..."
                ' grid_units is a pipe-separated list of the kind GetUnits builds, so the unit
                ' cell becomes a drop-down of those units.
                .Cols(_fcol_sdis.unit).ComboList = grid_units

                '' fetching gst mst slabs from database
                Dim gst_combo As String = GetGSTSlabs()
                .Cols(_fcol_sdis.gst_slab).ComboList = gst_combo

                ' These columns carry row bookkeeping values for other code and are hidden from
                ' the user, but they still take part in the column index map.
                .Cols(_fcol_sdis.id).Visible = False
                .Cols(_fcol_sdis.ok).Visible = False
                .Cols(_fcol_sdis.srno).Visible = False

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetSdisGridCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return RetVal
    End Function

    ''' <summary>
    ''' Sets up the item grid in the same way, with thirteen columns indexed 0 to 12. It adds an
    ''' activity code, hidden link columns and a DEL column that shows an image per row.
    ''' </summary>
    Private Function SetItemGridCtrls() As Boolean
        Dim RetVal As Boolean = False
        Try
            With _fcol_items
                .srno = 0
                .serno = 1
                .acod = 2
                .dis = 3
                .unit = 4
                .qty = 5
                .rate = 6
                .amt = 7
                .itemid = 8
                .wo_shrt_id = 9
                .id = 10
                .ok = 11
                .chkbox = 12
            End With
            With FLX_ITEMDIS
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 13
                .Cols.Fixed = 1
                .Cols(_fcol_items.srno).Caption = "SR.NO"
                .Cols(_fcol_items.dis).Caption = "DESCRIPTION"
                .Cols(_fcol_items.unit).Caption = "UNIT"
                .Cols(_fcol_items.qty).Caption = "QTY"
                .Cols(_fcol_items.rate).Caption = "RATE"
                .Cols(_fcol_items.amt).Caption = "AMOUNT"

                .Cols(_fcol_items.acod).Caption = "ACTIVITY CODE"
                ' itemid shares the ACTIVITY CODE caption with acod, but it is hidden further
                ' down, so only the acod header is visible.
                .Cols(_fcol_items.itemid).Caption = "ACTIVITY CODE"
                .Cols(_fcol_items.wo_shrt_id).Caption = "wo_shrt_id"
                .Cols(_fcol_items.id).Caption = "id"
                .Cols(_fcol_items.ok).Caption = "OK"
                .Cols(_fcol_items.serno).Caption = "SER NO"
                .Cols(_fcol_items.chkbox).Caption = "DEL"


                .Cols(_fcol_items.srno).Width = 50
                .Cols(_fcol_items.acod).Width = 100
                .Cols(_fcol_items.dis).Width = 720
                .Cols(_fcol_items.unit).Width = 60
                .Cols(_fcol_items.rate).Width = 90
                .Cols(_fcol_items.qty).Width = 80
                .Cols(_fcol_items.amt).Width = 100
                .Cols(_fcol_items.serno).Width = 60
                .Cols(_fcol_items.chkbox).Width = 40

                .Cols(_fcol_items.qty).DataType = GetType(Double)
                .Cols(_fcol_items.qty).Format = "0.000"

                .Cols(_fcol_items.rate).DataType = GetType(Double)
                .Cols(_fcol_items.rate).Format = "0.00"

                .Cols(_fcol_items.amt).DataType = GetType(Double)
                .Cols(_fcol_items.amt).Format = "0.00"
                .Cols(_fcol_items.amt).StyleNew.BackColor = back_color

                .Cols(_fcol_items.serno).DataType = GetType(Int32)
                .Cols(_fcol_items.serno).Format = "0"
                .Cols(_fcol_items.serno).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                .Cols(_fcol_items.acod).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(_fcol_items.dis).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(_fcol_items.unit).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                ' The DEL column holds no text; AddSubNewRow places an image from IMG_COL in it
                ' for each new row.
                .Cols(_fcol_items.chkbox).StyleNew.ImageAlign = ImageAlignEnum.CenterCenter
                .Cols(_fcol_items.unit).ComboList = grid_units

                .Cols(_fcol_items.itemid).Visible = False
                .Cols(_fcol_items.wo_shrt_id).Visible = False
                .Cols(_fcol_items.id).Visible = False
                .Cols(_fcol_items.ok).Visible = False
                .Cols(_fcol_items.srno).Visible = False

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetItemGridCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return RetVal
    End Function
#End Region

    ''' <summary>
    ''' Joins every unit from unitmst, sorted by name, into one string and puts a pipe after each
    ''' entry. Example: rows KG and NOS give "KG|NOS|". An empty table gives an empty string. If the
    ''' query fails, an error is shown and whatever was built so far is returned.
    ''' </summary>
    Private Function GetUnits() As String
        Dim RetValue As String = ""
        Dim sql As String = ""
        Dim act_dat As DataTable = New DataTable
        Try
            sql = "select unit from " & database_name & ".unitmst order by unit;"
            act_dat = comon_func.GetData(sql, mysql_conn, False)
            ' act_dat is replaced here by the table GetData returns. The Finally block disposes
            ' that returned table, not the one created at declaration.
            For Each row As DataRow In act_dat.Rows
                RetValue &= row.Item("unit") & "|"
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetUnits]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(act_dat) Then
                act_dat.Dispose()
            End If
        End Try

        Return RetValue
    End Function
#End Region

#Region "Form controls"

    ''' <summary>
    ''' Cleanup runs from the closing event, so the connection is released on every close path,
    ''' whether by button, shortcut or window frame.
    ''' </summary>
    Private Sub workorder_FormClosing(sender As Object, e As Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub HLINK_REFRSH_Click(sender As Object, e As EventArgs) Handles HLINK_REFRSH.Click
        RefreshData()
    End Sub

    ''' <summary>
    ''' Each shortcut needs an exact modifier combination. For example, Ctrl+Shift+S does nothing,
    ''' because Shift must be up. The checks are separate Ifs, but no key combination matches more
    ''' than one of them.
    ''' </summary>
    Private Sub workorder_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F5 Then ''//refresh//
            RefreshData()
        End If
        If e.Shift = False And e.Control = True And e.Alt = False And e.KeyCode = Keys.Delete Then ''//delete
            BTN_DELETE.PerformClick()
        End If
        If e.Shift = False And e.Control = True And e.Alt = False And e.KeyCode = Keys.S Then ''//save
            BTN_SAVE.PerformClick()
        End If
        If e.Shift = False And e.Control = False And e.Alt = True And e.KeyCode = Keys.C Then ''//close
            BTN_CLOSE.PerformClick()
        End If
        If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            ' Esc discards changes only while the close button reads "Cancel [Esc]". With the
            ' "Close [Alt+C]" caption, Esc is ignored rather than closing the form.
            If BTN_CLOSE.Text = "Cancel [Esc]" Then
                BTN_CLOSE.PerformClick()
            End If
        End If
        If e.Shift = False And e.Control = True And e.Alt = False And e.KeyCode = Keys.N Then ''//new row
            AddNewMainRow()
        End If
        If e.Shift = False And e.Control = True And e.Alt = False And e.KeyCode = Keys.H Then ''//attach order copy
            AttachOrderCopy()
        End If
    End Sub

    ''' <summary>
    ''' The caption decides what the button does. "Close [Alt+C]" closes the form. Any other caption
    ''' asks before discarding, with No as the default button, and clears the controls only on Yes.
    ''' </summary>
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        If BTN_CLOSE.Text = "Close [Alt+C]" Then
            Me.Close()
        Else
            If XtraMessageBox.Show("Are you sure you want to discard your changes?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ClearCtrls()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends a row to the main grid, fills its service number through GetServiceNo with the item
    ''' flag False, and moves the cursor to the SER NO cell. The hidden srno gets the row index, so
    ''' the first data row under the header gets "1".
    ''' </summary>
    Private Sub AddMainNewRow()
        Dim rowIndex As Integer = 0

        With FLX_SHORTDIS
            .Select()
            .Focus()
            rowIndex = .Rows.Add().Index
            .Item(rowIndex, _fcol_sdis.serno) = GetServiceNo(rowIndex, False)
            .Row = rowIndex
            .Col = _fcol_sdis.serno
            .Item(.Row, _fcol_sdis.srno) = rowIndex.ToString("0")
        End With
        ' Items belong to the selected main row, so a new main row starts with an empty item grid
        ' that keeps only its header.
        FLX_ITEMDIS.Rows.Count = 1 ''reset sub grid
    End Sub

    ''' <summary>
    ''' Moves the item grid's cursor according to where it is. With no current row, a row is
    ''' appended. On the last row, a row is appended, after a confirmation when ShowConfirm is True;
    ''' if the user declines, focus goes to Save and nothing changes. On an earlier row, the cursor
    ''' steps to the next existing row without adding one. Example: header plus three rows, cursor
    ''' on row 3, a new row 4 is appended; cursor on row 1, it moves to row 2.
    ''' </summary>
    Private Sub AddSubNewRow(ByVal ShowConfirm As Boolean)
        Dim rowIndex As Integer = 0

        With FLX_ITEMDIS
            .Select()
            .Focus()
            If .Row < 0 Then
                rowIndex = .Rows.Add().Index
                .Item(rowIndex, _fcol_items.serno) = GetServiceNo(rowIndex, True)
                ' Every appended item row gets image 3 of IMG_COL in its DEL cell.
                .SetCellImage(rowIndex, _fcol_items.chkbox, IMG_COL.Images(3))
            Else
                If .Row = .Rows.Count - 1 Then
                    If ShowConfirm Then
                        If XtraMessageBox.Show("Do you want to add more?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            rowIndex = .Rows.Add().Index
                            .Item(rowIndex, _fcol_items.serno) = GetServiceNo(rowIndex, True)
                            .SetCellImage(rowIndex, _fcol_items.chkbox, IMG_COL.Images(3))
                        Else
                            BTN_SAVE.Select() ''move focus to save button
                            Exit Sub
                        End If
                    Else
                        rowIndex = .Rows.Add().Index
                        .Item(rowIndex, _fcol_items.serno) = GetServiceNo(rowIndex, True)
                        .SetCellImage(rowIndex, _fcol_items.chkbox, IMG_COL.Images(3))
                    End If
                Else
                    rowIndex = .Row + 1
                End If
            End If
            ' For an existing row this rewrites srno with the same index it already had, so the
            ' numbering stays consistent.
            .Item(rowIndex, _fcol_items.srno) = rowIndex.ToString("0")
            .Row = rowIndex
            .Col = _fcol_items.serno
        End With
    End Sub

    Private Sub HLINK_ATCH_COPY_Click(sender As Object, e As EventArgs) Handles HLINK_ATCH_COPY.Click
        AttachOrderCopy()
    End Sub
    ''' <summary>
    ''' Works in two modes, chosen by the link caption. In open mode it opens the stored file.
    ''' Otherwise the user picks one PDF or JPG file, and only its path is recorded; the file is not
    ''' copied here.
    ''' </summary>
    Private Sub AttachOrderCopy()
        Dim dest_file_path As String = ""
        Dim dirx As IO.DirectoryInfo
        Dim filx As IO.FileInfo
        Try
            If HLINK_ATCH_COPY.Text = "Open Order Copy [Ctrl+H]" Then
                OpenOrderCopy()
            Else
                dirx = New IO.DirectoryInfo(doc_folder)

                Using openDlg As OpenFileDialog = New OpenFileDialog
                    openDlg.Multiselect = False
                    openDlg.RestoreDirectory = True
                    openDlg.AddExtension = True
                    openDlg.Filter = "PDF file |*.pdf|Image file|*.jpg"

                    If openDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        filx = New IO.FileInfo(openDlg.FileName)
                        ' DirectoryName has no trailing backslash, so one is appended before the
                        ' case-insensitive comparison with the document folder. Example: a
                        ' document folder of D:\Docs\ and a pick of D:\Docs\a.pdf match, and the
                        ' file is rejected. Files in subfolders of the document folder do not
                        ' match.
                        If filx.DirectoryName.ToLower & "\" = dirx.FullName.ToLower Then
                            XtraMessageBox.Show("Invalid source document folder", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        Else
                            HLINK_ATCH_COPY.Text = "Open Order Copy [Ctrl+H]"
                            ' The full path is kept in the Tag, where OpenOrderCopy reads it.
                            ' RefreshData clears it again.
                            HLINK_ATCH_COPY.Tag = openDlg.FileName
                            HLINK_ATCH_COPY.ToolTip = openDlg.FileName
                        End If
                    Else
                        Exit Sub
                    End If
                End Using
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[AttachOrderCopy]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dirx = Nothing
            filx = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens the attached file maximized with its associated program, through the common helper. It
    ''' does nothing when the stored path does not name an existing file.
    ''' </summary>
    Private Sub OpenOrderCopy()
        If IO.File.Exists(CStr(HLINK_ATCH_COPY.Tag)) Then
            comon_func.StartProcess(CStr(HLINK_ATCH_COPY.Tag), "", ProcessWindowStyle.Maximized)
        End If
    End Sub
#End Region

End Class
