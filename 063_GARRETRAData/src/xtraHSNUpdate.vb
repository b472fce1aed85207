' A form for setting HSN codes and GST percentages on sales bill lines and item master rows,
' followed by rebuilding each bill's tax figures. The constructor opens one MySQL connection, and
' every query on the form shares it. ShowUI must run before the form is used, because it lays out
' the grid and the account lists. The RB_UPD radio group picks one of three modes: editing each
' product in the grid, stamping one HSN code and rate onto every bill of the chosen accounts, or
' swapping an old HSN code for a new one. BTN_MNU_UPD runs the routine for the chosen mode. The
' first two modes then also run UpdateBillHSNTaxData.
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Public Class xtraHSNUpdate
    ''' <summary>
    ''' Created from the database name passed to the constructor; it supplies the connection string
    ''' and the grid styling.
    ''' </summary>
    Dim services As RaldaDor.Services.Fetch
    Dim comon_func As comfunc
    ''' <summary>
    ''' The single connection used by every query and update on the form; CloseMe closes it.
    ''' </summary>
    Dim mysql_conn As MySql.Data.MySqlClient.MySqlConnection
    Dim ctrl_bind As ControlBindings
    Dim flxcol As flxcols
    ''' <summary>
    ''' The colour given to the read-only reference columns; FLX_BeforeEdit compares each column's
    ''' display colour with it to decide whether a cell may be edited.
    ''' </summary>
    Dim bck_color As Color
    ''' <summary>
    ''' The accounting year from ShowUI; it only appears in the first column's caption.
    ''' </summary>
    Dim ac_year As String
    ''' <summary>
    ''' Holds the grid column indices. SetCtrls fills them, and every grid read and write goes
    ''' through them, so they must stay in step with Cols.Count.
    ''' </summary>
    Structure flxcols
        Dim prod As Integer
        Dim prod_19 As Integer
        Dim hsn_19 As Integer
        Dim gst_perc_19 As Integer
        Dim hsn As Integer
        Dim gst_perc As Integer
        Dim prod_id As Integer
    End Structure
    Public Sub New(databasename As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        services = New RaldaDor.Services.Fetch(databasename)
        ctrl_bind = New ControlBindings
        comon_func = New GARRETRA.Common.comfunc
        ' If opening the connection fails, the error is shown and CloseMe disposes the form and
        ' its helpers.
        Try
            mysql_conn = New MySql.Data.MySqlClient.MySqlConnection(services.GetConnectionString)
            mysql_conn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' Takes the parent form and the accounting year. The form is shown, owned by the parent, only
    ''' if SetCtrls succeeds; otherwise it is torn down at once.
    ''' </summary>
    Public Sub ShowUI(parent As Form, acyear As String)
        Me.Text = "Update HSN Code [All Companies]"
        ac_year = acyear
        If SetCtrls() = True Then
            Me.Show(parent)
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Prepares the controls and returns False if any step throws, so ShowUI can abort.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim ret_val As Boolean = True
        Dim year_index As Integer = 0
        Try
            PBAR.EditValue = 0
            ' All three mode groups and the bulk checkbox start disabled;
            ' RB_UPD_SelectedIndexChanged enables the group for the chosen mode.
            GRP_PRODUCT.Enabled = False
            GRP_MENUS.Enabled = False
            GRP_HSN.Enabled = False
            CHK_BLK_HSN.Enabled = False
            ' Both checked lists are filled with sales accounts read through the shared
            ' connection.
            ctrl_bind.SetAccountCheckedCmbList(CMB_MNU_ACCOUNTS, mysql_conn, GARRETRA.Common.Enumerations.ACCOUNTTYPES.SALES, "")
            ctrl_bind.SetAccountCheckedCmbList(CMB_REPLHSN_AC, mysql_conn, GARRETRA.Common.Enumerations.ACCOUNTTYPES.SALES, "")
            ' Indices 0 to 6 map to the seven columns set at Cols.Count; prod_id must remain the
            ' last, hidden column.
            With flxcol
                .prod = 0
                .prod_19 = 1
                .hsn_19 = 2
                .gst_perc_19 = 3
                .hsn = 4
                .gst_perc = 5
                .prod_id = 6
            End With
            services.SetFlexGridAppearance(Me, bck_color, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            With FLX
                .AllowEditing = True
                ' The 100 starting rows are a placeholder; LoadProducts resizes to the data count
                ' plus the header, and the other modes cut it to the header alone.
                .Rows.Count = 100
                .Rows(0).Height = 50
                .Rows(0).StyleFixedNew.WordWrap = True
                .Rows.Fixed = 1
                .Cols.Count = 7
                .Cols.Fixed = 0
                .Cols(flxcol.prod).Caption = "PRODUCT [" & ac_year & "]"
                .Cols(flxcol.prod).Width = 243
                ' The four columns painted bck_color are reference values and cannot be edited;
                ' only HSN CODE and GST % stay writable.
                .Cols(flxcol.prod).StyleNew.BackColor = bck_color
                .Cols(flxcol.prod_19).Caption = "PRODUCT [19-20]"
                .Cols(flxcol.prod_19).Width = 243
                .Cols(flxcol.prod_19).StyleNew.BackColor = bck_color
                .Cols(flxcol.hsn_19).Caption = "HSN CODE [19-20]"
                .Cols(flxcol.hsn_19).Width = 80
                .Cols(flxcol.hsn_19).StyleNew.BackColor = bck_color
                .Cols(flxcol.gst_perc_19).Caption = "GST % [19-20]"
                .Cols(flxcol.gst_perc_19).Width = 60
                .Cols(flxcol.gst_perc_19).StyleNew.BackColor = bck_color
                .Cols(flxcol.gst_perc_19).DataType = GetType(Double)
                .Cols(flxcol.gst_perc_19).Format = "0.00"
                .Cols(flxcol.hsn).Caption = "HSN CODE"
                .Cols(flxcol.hsn).Width = 80
                ' The two editable columns get their own alignment and keep the default back
                ' colour, which is how FLX_BeforeEdit lets them through.
                .Cols(flxcol.hsn).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(flxcol.gst_perc).Caption = "GST %"
                .Cols(flxcol.gst_perc).Width = 60
                .Cols(flxcol.gst_perc).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .Cols(flxcol.gst_perc).DataType = GetType(Double)
                .Cols(flxcol.gst_perc).Format = "0.00"

                ' Hidden, but UpdateProductHSN reads it as the item key for each row.
                .Cols(flxcol.prod_id).Caption = "prod_id"
                .Cols(flxcol.prod_id).Visible = False
            End With

            ret_val = True
        Catch ex As Exception
            ret_val = False
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret_val
    End Function
    ''' <summary>
    ''' Drops the helpers, disposes the form and, in Finally, closes the connection even if disposal
    ''' throws. Errors in between are swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            services = Nothing
            comon_func = Nothing
            ctrl_bind = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' The connection can be Nothing if creating it failed in the constructor, so it is
            ' checked before its State is read.
            If Not IsNothing(mysql_conn) Then
                If mysql_conn.State = ConnectionState.Open Then mysql_conn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same teardown when the user closes the form.
    ''' </summary>
    Private Sub xtraHSNUpdate_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' F9 with no Shift, Ctrl or Alt closes the form through the close button.
    ''' </summary>
    Private Sub xtraHSNUpdate_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Shift = False And e.Control = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                BTN_CLOSE.PerformClick()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Switches the editable groups to match the chosen mode. Product mode reloads the grid at
    ''' once; the other two clear it to the header row and put focus on their account list.
    ''' </summary>
    Private Sub RB_UPD_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RB_UPD.SelectedIndexChanged
        Select Case RB_UPD.SelectedIndex
            Case 0
                CHK_BLK_HSN.Enabled = True
                GRP_PRODUCT.Enabled = True
                GRP_MENUS.Enabled = False
                GRP_HSN.Enabled = False
                LoadProducts()
            Case 1
                CHK_BLK_HSN.Enabled = False
                GRP_PRODUCT.Enabled = False
                GRP_MENUS.Enabled = True
                GRP_HSN.Enabled = False
                FLX.Rows.Count = 1
                ' The account selection and HSN text are reset so nothing from a previous use is
                ' applied by accident.
                CMB_MNU_ACCOUNTS.SetEditValue(-1)
                TXT_MNU_HSNCODE.Text = ""
                CMB_MNU_ACCOUNTS.Select()
                CMB_MNU_ACCOUNTS.Focus()
            Case 2
                CHK_BLK_HSN.Enabled = False
                GRP_PRODUCT.Enabled = False
                GRP_MENUS.Enabled = False
                GRP_HSN.Enabled = True
                FLX.Rows.Count = 1
                CMB_REPLHSN_AC.Select()
                CMB_REPLHSN_AC.Focus()
        End Select
    End Sub
    ''' <summary>
    ''' Cancels editing in any column whose display back colour equals bck_color and moves the
    ''' cursor to the HSN column, so only HSN and GST % can be typed into.
    ''' </summary>
    Private Sub FLX_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        If FLX.Cols(e.Col).StyleDisplay.BackColor = bck_color Then
            e.Cancel = True
            FLX.Col = flxcol.hsn
        End If
    End Sub
    ''' <summary>
    ''' Fills the grid with one row per item code sold on bills from the fixed cutoff date onward.
    ''' Each row sets the current item's values beside those found for the same item code in the
    ''' other year's btrans table.
    ''' </summary>
    Private Function LoadProducts() As Boolean
        Dim ret_val As Boolean = False
        Dim quer As String = ""
        Dim dt As New DataTable
        Dim counter As Integer = 0

        Try
            Me.Cursor = Cursors.WaitCursor
            PBAR.EditValue = 0
            BTN_MNU_UPD.Enabled = False
            ' Lets the wait cursor and the reset progress bar paint before the query blocks.
            Application.DoEvents()
            ' When checked, only items whose bill line has a blank HSN code or a zero rate are
            ' listed; otherwise every item sold since the cutoff is listed.
            If CHK_BLK_HSN.Checked = True Then
                quer = "select SQL_CACHE btrans.itemcode,btrans.desc1 as 17_desc1,itemmaster.hsncode as 17_hsncode,itemmaster.itemvatper as 17_vatpercentage,btrans.rate as 17_rate," & _
                        "ifnull(b19.desc1, '** NOT FOUND **') as 19_desc1,ifnull(b19.hsncode,space(1)) as 19_hsncode,ifnull(b19.vatpercentage, 0) as 19_vatpercentage,ifnull(b19.rate, 0) as 19_rate " & _
                        "from billmaster left join btrans on (billmaster.trnasid=btrans.billtransid) " & _
                        "left join itemmaster on (itemmaster.trnasid=btrans.itemcode) " & _
                        "left join garretra20192020.btrans b19 on (b19.itemcode=btrans.itemcode) " & _
                        "where (billmaster.billdate>='2017/07/01') and (btrans.itemcode>0) and ((btrans.hsncode='') or (btrans.vatpercentage=0)) " & _
                        "group by btrans.itemcode order by btrans.hsncode,btrans.desc1;"
            Else
                quer = "select SQL_CACHE btrans.itemcode,btrans.desc1 as 17_desc1,itemmaster.hsncode as 17_hsncode,itemmaster.itemvatper as 17_vatpercentage,btrans.rate as 17_rate," & _
                        "ifnull(b19.desc1, '** NOT FOUND **') as 19_desc1,ifnull(b19.hsncode, space(1)) as 19_hsncode,ifnull(b19.vatpercentage, 0) as 19_vatpercentage,ifnull(b19.rate, 0) as 19_rate " & _
                        "from billmaster left join btrans on (billmaster.trnasid=btrans.billtransid) " & _
                        "left join itemmaster on (itemmaster.trnasid=btrans.itemcode) " & _
                        "left join garretra20192020.btrans b19 on (b19.itemcode=btrans.itemcode) " & _
                        "where (billmaster.billdate>='2017/07/01') and (btrans.itemcode>0) " & _
                        "group by btrans.itemcode order by btrans.hsncode,btrans.desc1;"
            End If
            dt = comon_func.GetData(quer, mysql_conn, False)
            ' The caption shows the number of rows loaded, whichever query ran.
            CHK_BLK_HSN.Text = "Invalid HSN Codes [" & dt.Rows.Count.ToString & "]"
            With FLX
                .BeginUpdate()
                ' One extra row for the fixed header; counter starts at row 1 to match.
                .Rows.Count = dt.Rows.Count + 1
                PBAR.Properties.Maximum = dt.Rows.Count
                For Each drow As DataRow In dt.Rows
                    counter += 1
                    .Item(counter, flxcol.prod) = drow.Item("17_desc1")
                    .Item(counter, flxcol.prod_19) = drow.Item("19_desc1")
                    .Item(counter, flxcol.hsn_19) = drow.Item("19_hsncode")
                    .Item(counter, flxcol.gst_perc_19) = drow.Item("19_vatpercentage")
                    ' The item master's HSN is preferred; if it is blank, the other year's code is
                    ' offered instead, so the user can accept it by saving.
                    If drow.Item("17_hsncode").ToString.Trim.Length = 0 Then
                        .Item(counter, flxcol.hsn) = drow.Item("19_hsncode")
                    Else
                        .Item(counter, flxcol.hsn) = drow.Item("17_hsncode")
                    End If
                    ' The same fallback applies to the rate: an item master rate of 0 with 12 in
                    ' the other year puts 12 in GST %.
                    If Val(drow.Item("17_vatpercentage")) = 0 Then
                        .Item(counter, flxcol.gst_perc) = drow.Item("19_vatpercentage")
                    Else
                        .Item(counter, flxcol.gst_perc) = drow.Item("17_vatpercentage")
                    End If
                    .Item(counter, flxcol.prod_id) = drow.Item("itemcode")
                    PBAR.PerformStep()
                    ' Keeps the progress bar and form responsive during long loads.
                    Application.DoEvents()
                Next
                .EndUpdate()
                .Select()
                .Focus()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadProducts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success or failure: the progress bar is reset and the update button enabled
            ' again.
            If Not IsNothing(dt) Then dt.Dispose()
            PBAR.EditValue = 0
            BTN_MNU_UPD.Enabled = True
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
        Return ret_val
    End Function
    Private Sub CHK_BLK_HSN_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_BLK_HSN.CheckedChanged
        LoadProducts()
    End Sub
    ''' <summary>
    ''' Gives keyboard flow through the editable cells. After HSN the cursor moves to GST %. After
    ''' GST % it moves to the next row's HSN, or to the update button on the last row.
    ''' </summary>
    Private Sub FLX_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        If e.Col = flxcol.hsn Then
            FLX.Col = e.Col + 1
        ElseIf e.Col = flxcol.gst_perc Then
            If Not e.Row = FLX.Rows.Count - 1 Then
                FLX.Row = e.Row + 1
                FLX.Col = flxcol.hsn
            Else
                BTN_MNU_UPD.Select()
                BTN_MNU_UPD.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes each grid row's HSN and GST % back to the database. One command holds two statements:
    ''' one updates every bill line for the item dated from the cutoff, the other updates the item
    ''' master row.
    ''' </summary>
    Private Function UpdateProductHSN() As Boolean
        Dim ret_val As Boolean = False
        Dim stxt As String = ""
        Dim hsncode As String = ""
        Dim item_code As Integer = 0
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand = Nothing
        Dim gst_perc As Double = 0.0
        Try
            Me.Cursor = Cursors.WaitCursor
            BTN_MNU_UPD.Enabled = False
            PBAR.EditValue = 0
            With FLX
                ' The maximum is the number of data rows, excluding the header.
                PBAR.Properties.Maximum = .Rows.Count - 1
                stxt = "update btrans set hsncode=@hsncode,vatpercentage=@gst_perc " & _
                        "where (billdt>='2017/07/01') and (itemcode=@itemcode); commit; "
                stxt = stxt & "update itemmaster set hsncode=@hsncode,itemvatper=@gst_perc where (trnasid=@itemcode); commit; "
                cmd = New MySql.Data.MySqlClient.MySqlCommand(stxt, mysql_conn)
                ' Each batch ends in commit, so rows saved before an exception stay saved; the
                ' loop stops at that exception and returns False.
                For i As Integer = 1 To .Rows.Count - 1
                    ' The item code comes from the hidden prod_id column; Val turns a blank cell
                    ' into 0.
                    item_code = Val(.GetDataDisplay(i, flxcol.prod_id))
                    hsncode = .GetDataDisplay(i, flxcol.hsn).Trim
                    gst_perc = Val(.GetDataDisplay(i, flxcol.gst_perc))
                    ' Rows with a blank HSN are skipped, so an empty cell never erases an existing
                    ' code.
                    If hsncode.Trim.Length > 0 Then
                        cmd.Parameters.AddWithValue("@hsncode", hsncode)
                        cmd.Parameters.AddWithValue("@itemcode", item_code)
                        cmd.Parameters.AddWithValue("@gst_perc", gst_perc)
                        cmd.ExecuteNonQuery()
                        ' The parameters are cleared after each run so AddWithValue does not add a
                        ' second set of the same names on the next row.
                        cmd.Parameters.Clear()
                    End If
                    PBAR.PerformStep()
                    Application.DoEvents()
                Next i
                ret_val = True
            End With
        Catch ex As Exception
            ret_val = False
            XtraMessageBox.Show("[UpdateProductHSN]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(cmd) Then cmd.Dispose()
            PBAR.EditValue = 0
            BTN_MNU_UPD.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
        Return ret_val
    End Function
    ''' <summary>
    ''' Stamps one HSN code and GST % onto every line of every bill, from the cutoff date, that
    ''' belongs to the selected accounts. It stops at the first failed update.
    ''' </summary>
    Private Function UpdateAccountHSN() As Boolean
        Dim ret_val As Boolean = False
        Dim quer As String = ""
        ' The HSN code is escaped before it is placed inside a quoted SQL literal.
        Dim hsncode As String = MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_MNU_HSNCODE.Text.Trim)
        ' The checked list's value is placed as-is inside IN (...), so it must be a
        ' comma-separated list of account ids.
        Dim accs As String = CStr(CMB_MNU_ACCOUNTS.EditValue)
        Dim gst_perc As Double = Val(TXT_MNU_GSTPERC.Text)
        Dim billid As Integer = 0
        Dim dt As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            PBAR.EditValue = 0
            BTN_MNU_UPD.Enabled = False
            Application.DoEvents()
            quer = "select trnasid from billmaster where (billdate>='2017/07/01') and " & _
                    "(mnuactransid in (" & accs & ")) group by trnasid order by trnasid;"
            ' If no bills match, the loop never runs and ret_val stays False, so the caller shows
            ' no success and skips the tax rebuild.
            dt = comon_func.GetData(quer, mysql_conn, False)
            PBAR.Properties.Maximum = dt.Rows.Count
            For Each drow As DataRow In dt.Rows
                billid = drow.Item("trnasid")
                quer = "update btrans set hsncode='" & hsncode & "',vatpercentage=" & gst_perc & " " & _
                        "where (billtransid=" & billid & "); commit; "
                ret_val = comon_func.ExecuteQry(quer, mysql_conn)
                PBAR.PerformStep()
                Application.DoEvents()
                If ret_val = False Then Exit For
            Next
        Catch ex As Exception
            ret_val = False
            XtraMessageBox.Show("[UpdateAccountHSN]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
            BTN_MNU_UPD.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
        Return ret_val
    End Function
    ''' <summary>
    ''' Runs the save for the current mode. The two bulk modes check their inputs in order and ask
    ''' for confirmation, with No as the default button.
    ''' </summary>
    Private Sub BTN_MNU_UPD_Click(sender As Object, e As EventArgs) Handles BTN_MNU_UPD.Click
        Select Case RB_UPD.SelectedIndex
            Case 0
                ' Product mode saves the grid and then recalculates the tax on every bill; success
                ' is reported only if both steps return True.
                If UpdateProductHSN() = True Then
                    If UpdateBillHSNTaxData() = True Then
                        XtraMessageBox.Show("Updated successfully", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        BTN_CLOSE.Select()
                        BTN_CLOSE.Focus()
                    End If
                End If
            Case 1
                If CMB_MNU_ACCOUNTS.Text.Trim.Length > 0 Then
                    If TXT_MNU_HSNCODE.Text.Trim.Length > 0 Then
                        ' Zero or non-numeric GST % fails this check, because Val gives 0.
                        If Val(TXT_MNU_GSTPERC.Text) > 0 Then
                            If XtraMessageBox.Show("Whole HSN Code entries in the selected accounts will be updated." & vbNewLine & "Are you sure you want to update?", _
                                                   My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                If UpdateAccountHSN() = True Then
                                    If UpdateBillHSNTaxData() = True Then
                                        XtraMessageBox.Show("Updated successfully", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        BTN_CLOSE.Select()
                                        BTN_CLOSE.Focus()
                                    End If
                                End If
                            End If
                        Else
                            XtraMessageBox.Show("Invalid GST %", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            TXT_MNU_GSTPERC.Select()
                            TXT_MNU_GSTPERC.Focus()
                        End If
                    Else
                        XtraMessageBox.Show("HSN Code not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        TXT_MNU_HSNCODE.Select()
                        TXT_MNU_HSNCODE.Focus()
                    End If
                Else
                    XtraMessageBox.Show("Account not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    CMB_MNU_ACCOUNTS.Select()
                    CMB_MNU_ACCOUNTS.Focus()
                End If
            Case 2
                If CMB_REPLHSN_AC.Text.Trim.Length > 0 Then
                    If TXT_OLD_HSN.Text.Trim.Length > 0 Then
                        If TXT_NEW_HSN.Text.Trim.Length > 0 Then
                            If XtraMessageBox.Show("Are you sure you want to replace HSN?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                ' Unlike the other two modes, no bill tax rebuild follows the
                                ' replacement.
                                If ReplaceHSNCode() = True Then
                                    XtraMessageBox.Show("Updated successfully", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    BTN_CLOSE.Select()
                                    BTN_CLOSE.Focus()
                                End If
                            End If
                        Else
                            XtraMessageBox.Show("New HSN code not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            TXT_NEW_HSN.Select()
                            TXT_NEW_HSN.Focus()
                        End If
                    Else
                        XtraMessageBox.Show("Old HSN code not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        TXT_OLD_HSN.Select()
                        TXT_OLD_HSN.Focus()
                    End If
                Else
                    XtraMessageBox.Show("Invalid book account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    CMB_REPLHSN_AC.Select()
                    CMB_REPLHSN_AC.Focus()
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Walks every bill from the cutoff date, whatever mode or accounts were used. For each bill it
    ''' recomputes the tax values in billmaster, then splits the GST amount by HSN through the
    ''' shared helpers.
    ''' </summary>
    Private Function UpdateBillHSNTaxData() As Boolean
        Dim ret_val As Boolean = False
        Dim quer As String = ""
        Dim dt As New DataTable
        Dim billid As Integer = 0
        Try
            BTN_MNU_UPD.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            PBAR.EditValue = 0
            Application.DoEvents()
            quer = "select trnasid,voucherno from billmaster where (billdate>='2017/07/01') order by trnasid;"
            dt = comon_func.GetData(quer, mysql_conn, False)
            ' An empty result shows a notice but still returns True, so callers go on to report
            ' success.
            If dt.Rows.Count > 0 Then
                PBAR.Properties.Maximum = dt.Rows.Count
                For Each drow As DataRow In dt.Rows
                    billid = Val(drow.Item("trnasid"))
                    Application.DoEvents()
                    ' The bill totals are recomputed before the HSN split, so the split works from
                    ' figures that match the current lines.
                    comon_func.UpdateTaxValuesInBillMaster(billid, mysql_conn, False)
                    comon_func.SplitGSTAmountForHSN(billid, Nothing, mysql_conn, "")
                    PBAR.PerformStep()
                    Application.DoEvents()
                Next
            Else
                XtraMessageBox.Show("There is no data to update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' Reached only if no helper threw; the helpers' own results are not checked.
            ret_val = True
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateBillHSNTaxData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
            BTN_MNU_UPD.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
        Return ret_val
    End Function
    ''' <summary>
    ''' Replaces one HSN code with another on the bill lines of the selected accounts, and updates
    ''' the item master for the items found. Unlike the other queries, no bill-date filter applies.
    ''' </summary>
    Private Function ReplaceHSNCode() As Boolean
        Dim ret_val As Boolean = False
        Dim quer As String = ""
        ' Both codes are escaped because they are placed inside quoted SQL literals.
        Dim oldh As String = MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_OLD_HSN.Text.Trim)
        Dim newh As String = MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_NEW_HSN.Text.Trim)
        Dim bill_id As Integer = 0
        Dim item_id As Integer = 0
        Dim dt As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            PBAR.EditValue = 0
            BTN_MNU_UPD.Enabled = False
            Application.DoEvents()
            ' Grouping by bill gives one row per bill that has a line with the old code. That row
            ' carries one of the matching item codes, which the itemmaster update then uses.
            quer = "select billmaster.trnasid as id,btrans.itemcode as itemid from billmaster " & _
                    "inner join btrans on (btrans.billtransid=billmaster.trnasid) " & _
                    "where (billmaster.mnuactransid in (" & CMB_REPLHSN_AC.EditValue & ")) and (btrans.hsncode='" & oldh & "') " & _
                    "group by billmaster.trnasid;"
            dt = comon_func.GetData(quer, mysql_conn, False)
            PBAR.Properties.Maximum = dt.Rows.Count
            For Each drow As DataRow In dt.Rows
                bill_id = drow.Item("id")
                item_id = drow.Item("itemid")
                ' Only the bill's lines still holding the old code change, so its other lines are
                ' left as they are.
                quer = "update btrans set hsncode='" & newh & "' where (billtransid='" & bill_id & "') and (hsncode='" & oldh & "'); commit; "
                ret_val = comon_func.ExecuteQry(quer, mysql_conn)
                ' A failed update stops the loop and returns False; updates already committed stay
                ' in place.
                If ret_val = False Then Exit For
                quer = "update itemmaster set hsncode='" & newh & "' where (trnasid=" & item_id & "); commit;"
                ret_val = comon_func.ExecuteQry(quer, mysql_conn)
                PBAR.PerformStep()
                Application.DoEvents()
                If ret_val = False Then Exit For
            Next
        Catch ex As Exception
            ret_val = False
            XtraMessageBox.Show("[ReplaceHSNCode]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
            BTN_MNU_UPD.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
        Return ret_val
    End Function
    ''' <summary>
    ''' Runs the bill tax rebuild alone, after confirmation. The button stays disabled while it
    ''' runs, so the DoEvents calls cannot start a second run.
    ''' </summary>
    Private Sub BTN_UPDATE_TAXDTA_Click(sender As Object, e As EventArgs) Handles BTN_UPDATE_TAXDTA.Click
        If XtraMessageBox.Show("Are you sure you want to update?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            BTN_UPDATE_TAXDTA.Enabled = False
            Application.DoEvents()
            If UpdateBillHSNTaxData() = True Then
                XtraMessageBox.Show("Updated successfully", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                BTN_CLOSE.Select()
                BTN_CLOSE.Focus()
            End If
            BTN_UPDATE_TAXDTA.Enabled = True
        End If
    End Sub
End Class
