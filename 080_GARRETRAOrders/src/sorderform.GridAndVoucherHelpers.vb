' Drives a sale-order entry form: it prepares the item grid, numbers vouchers, moves between saved
' vouchers and fills lookup lists. AutoGenerations puts a new voucher number into txt_VucherNo and
' txt_bill and an integer into Me.Tag. ManagePreNextButns and GetNextVoucherID then search
' billmaster around that voucher number, always limited to the current company and menu type, and
' also to the party in txt_Account.Tag when chkbx_moving is checked. PrepareToNewBill and CloseMe
' both release the reservations tied to Me.Tag, and PrepareToNewBill always finishes by generating
' a fresh number. Keyboard shortcuts click the form's buttons, and Alt+Shift+Delete removes the
' loaded bill and then moves to a neighbouring or new bill.
Imports MySql.Data.MySqlClient
Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid

Partial Public Class sorderform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Limits the WOFF column to the choices N and Y when the grid has that column; any error here
    ''' is ignored without a message.
    ''' </summary>
    Private Sub SetWriteOff()
        Try
            If SearchColumns("WOFF") Then
                flx_Entry.Cols("WOFF").ComboList = "N|Y"
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a pipe-separated list that starts with an empty entry, so rows A and B give "|A|B|".
    ''' On an error the message is reported and whatever was collected so far is returned.
    ''' </summary>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        Dim tmpStr As String = "|"
        Try
            Dim tbl As DataTable = Services.GetColComboList("ctrans", pfldName, CONN, MENU_TYPE)
            For Each row As DataRow In tbl.Rows
                tmpStr = tmpStr & row(pfldName).ToString() & "|"
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetColCmbList")
        End Try
        Return tmpStr
    End Function

    ''' <summary>
    ''' Chooses the column type from only the first three letters of mDType, ignoring case. "int…"
    ''' becomes Int32, "dou…" becomes Double, "tin…" becomes Boolean, and anything else becomes
    ''' String. Numbers are right-aligned, booleans centred and text left-aligned.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            Dim dtype As String = Mid(mDType, 1, 3).ToUpper
            If (dtype = "int".ToUpper) Then
                .Cols(mCol).DataType = GetType(System.Int32)
                .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
            ElseIf (dtype = "dou".ToUpper) Then
                .Cols(mCol).DataType = GetType(System.Double)
                ' Builds the format from pDecimals zeros: 2 gives "0" plus "." plus "00", which is
                ' "0.00". 0 gives "0.".
                .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
            ElseIf (dtype = "tin".ToUpper) Then
                .Cols(mCol).DataType = GetType(System.Boolean)
                .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.CenterCenter
            Else
                .Cols(mCol).DataType = GetType(System.String)
                .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End If
        End With
    End Sub

    ''' <summary>
    ''' Barcode entry starts at column 1. Otherwise the cursor goes to itcode when that column
    ''' exists and is visible, and to desc1 in every other case.
    ''' </summary>
    Private Sub FocusToColumn()
        With flx_Entry
            If (BARCODE_ENTRY = True) Then
                .Col = 1
            Else
                If (FindColumn("itcode") >= 0) Then
                    If (.Cols("itcode").Visible = True) Then
                        .Col = .Cols("itcode").Index
                    Else
                        .Col = .Cols("desc1").Index
                    End If
                Else
                    .Col = .Cols("desc1").Index
                End If
            End If
            .Select()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Appends a blank row and makes it current. The column choice matches FocusToColumn, except
    ''' that barcode mode jumps to the itcode column instead of column 1.
    ''' </summary>
    Private Sub InsertNewRowAtLast()
        Dim newRowIndex As Integer = 0
        Try
            newRowIndex = flx_Entry.Rows.Add().Index
            flx_Entry.Row = newRowIndex
            If (BARCODE_ENTRY = True) Then
                flx_Entry.Col = flx_Entry.Cols("itcode").Index
            Else

                If (FindColumn("itcode") >= 0) Then
                    If (flx_Entry.Cols("itcode").Visible = True) Then
                        flx_Entry.Col = flx_Entry.Cols("itcode").Index
                    Else
                        flx_Entry.Col = flx_Entry.Cols("desc1").Index
                    End If
                Else
                    flx_Entry.Col = flx_Entry.Cols("Desc1").Index
                End If

            End If
            ' New rows default to "N" so the write-off cell never starts empty.
            If (SearchColumns("WOFF") = True) Then
                flx_Entry(newRowIndex, "WOFF") = "N"
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            SetGrdSrNos()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Row 0 is the header, so numbering starts at row 1. Numbers are padded to three digits, so
    ''' row 7 shows "007", while row 1000 shows "1000".
    ''' </summary>
    Private Sub SetGrdSrNos()
        Try
            With flx_Entry
                Dim pRowCount As Integer = .Rows.Count - 1
                For i As Integer = 1 To pRowCount
                    .Item(i, "srno") = i.ToString("000")
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNos")
        End Try
    End Sub

    ''' <summary>
    ''' The generated string must have at least three ';'-separated parts: the voucher number, the
    ''' bill number and an integer kept in Me.Tag. For example "12;B12;345" gives voucher 12, bill
    ''' B12 and Tag 345. With fewer parts an error is shown and no field changes.
    ''' </summary>
    Private Sub AutoGenerations()
        Dim rtrnStr As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSERIAL, MENU_TYPE, COMPANY_ID, CONN, Nothing)
        Dim VHNo() As String = rtrnStr.Split(";")
        If VHNo.Length > 2 Then
            GENERATEDBILL = VHNo(1)
            txt_VucherNo.Text = VHNo(0)
            txt_bill.Text = GENERATEDBILL
            ' Me.Tag is the value later passed to the reservation-release calls in
            ' PrepareToNewBill and CloseMe. The third part must therefore parse as an integer.
            Me.Tag = Integer.Parse(VHNo(2))
            Me.Text = "New Sale Order of " & MENU_NAME & " [ Voucher " & VHNo(0) & " ]"
            ' Button states depend on the voucher number just set, so they are recomputed here.
            Call ManagePreNextButns()
        Else
            Exceptions("Could not generate Voucher Number at this time." & vbNewLine &
                       "Restart the software and try again.", "AutoGenerations")
        End If
    End Sub

    Private Sub ManagePreNextButns()
        ' Both bounds come from Val of the same text, which reads leading digits only, so "12A"
        ' gives 12 and non-numeric text gives 0.
        Dim pVhno As Integer = Val(txt_VucherNo.Text)
        Dim nVhno As Integer = Val(txt_VucherNo.Text)
        Dim mStr As String = ""
        Try
            ' With chkbx_moving checked, the search for later vouchers counts only bills of the
            ' party whose id is in txt_Account.Tag.
            If (chkbx_moving.Checked = True) Then
                mStr = "AcTrnasID=" & Val(txt_Account.Tag) & " AND VoucherNo>" & pVhno.ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString
            Else
                mStr = "VoucherNo>" & pVhno.ToString & " And CoID = " & COMPANY_ID.ToString & " And MenuType = " & MENU_TYPE.ToString
            End If
            ' Next is enabled when a later voucher exists. Otherwise, in edit mode, the same
            ' button is relabelled New so the user can leave a saved bill for a fresh one. In new
            ' mode it is disabled.
            If (Services.EntryExist("billmaster", mStr, CONN, False) > 0) Then
                btn_Next.Enabled = True
                btn_Next.Text = "&Next [Ctrl+PgUp]"
            Else
                If (EDIT_MODE = True) Then
                    btn_Next.Enabled = True
                    btn_Next.Text = "&New [Ctrl+PgUp]"
                Else
                    btn_Next.Enabled = False
                    btn_Next.Text = "&Next [Ctrl+PgUp]"
                End If
            End If

            If (chkbx_moving.Checked = True) Then
                mStr = "actrnasid=" & Val(txt_Account.Tag) & " and voucherno<" & nVhno.ToString & " and coid=" & COMPANY_ID.ToString & " and menutype=" & MENU_TYPE.ToString
            Else
                mStr = "voucherno<" & nVhno.ToString & " and coid = " & COMPANY_ID.ToString & " and menutype = " & MENU_TYPE.ToString
            End If
            ' Previous is enabled only when an earlier voucher exists under the same filters.
            If (Services.EntryExist("billmaster", mStr, CONN, False) > 0) Then
                btn_Previous.Enabled = True
            Else
                btn_Previous.Enabled = False
            End If


            If btn_Previous.Enabled = True Or btn_Next.Enabled = True Then
            Else
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ManagePreNextButns")
        End Try
    End Sub

    ''' <summary>
    ''' Passing True finds the next later voucher and False finds the previous one. Rows are ordered
    ''' by VoucherNo. On a match, txt_VucherNo is overwritten and TrnasID is
    ''' returned. The function returns 0 when nothing is found or on error, and the text is then
    ''' left unchanged.
    ''' </summary>
    Private Function GetNextVoucherID(Optional nextvh As Boolean = True) As Integer
        Dim rtrnVALUE As Integer = 0
        Dim curVhABLEID As Integer = 0
        Dim mQuery As String = ""
        Dim Rdr As MySqlDataReader = Nothing
        Try
            ' Four queries cover the two directions with or without the party filter. Ascending
            ' order with LIMIT 1 finds the nearest later voucher, and descending order finds the
            ' nearest earlier one. With vouchers 3, 5 and 9 and the current voucher 5, next gives
            ' 9 and previous gives 3.
            If (nextvh = True) Then
                If (chkbx_moving.Checked = True) Then
                    mQuery = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE AcTrnasID=" & Val(txt_Account.Tag) & " AND VoucherNo>" & Val(txt_VucherNo.Text).ToString & " " &
                             "AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " ORDER BY VoucherNo LIMIT 1;"
                Else
                    mQuery = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo>" & Val(txt_VucherNo.Text).ToString & " " &
                             "AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " ORDER BY VoucherNo LIMIT 1;"
                End If
            Else
                If (chkbx_moving.Checked = True) Then
                    mQuery = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE  AcTrnasID=" & Val(txt_Account.Tag) & " AND VoucherNo<" & Val(txt_VucherNo.Text).ToString & " " &
                             "AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                Else
                    mQuery = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo<" & Val(txt_VucherNo.Text).ToString & " " &
                             "AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                End If
            End If
            ' Because of LIMIT 1 the loop reads at most one row. txt_VucherNo is written only
            ' inside the loop, so it changes only on a match.
            Using cmd As New MySqlCommand(mQuery, CONN)
                With cmd
                    Rdr = .ExecuteReader
                    While Rdr.Read
                        If (Rdr.HasRows = True) Then
                            If (Rdr.IsDBNull(0) = False) Then
                                txt_VucherNo.Text = Rdr.GetString("voucherno")
                                rtrnVALUE = Rdr.GetInt32("trnasid")
                            End If
                        End If
                    End While
                End With
            End Using
        Catch ex As Exception
            rtrnVALUE = 0
            Exceptions(ex.Message, "GetNextVoucherID")
        Finally
            ' The reader is declared outside the Using block, so it is closed here. An open reader
            ' would block further commands on the shared CONN.
            If (IsNothing(Rdr) = False) Then
                Rdr.Close()
            End If
        End Try
        Return rtrnVALUE
    End Function

    ''' <summary>
    ''' Copies the party of the highest-numbered voucher for this company and menu type into
    ''' txt_Account, with the name in Text and the account id in Tag. The left join with IFNULL
    ''' turns a bill with no matching account into a single-space name and id 0. If there are no
    ''' bills, no row is read and the account fields keep their values.
    ''' </summary>
    Private Sub SetLastBillParty()
        Dim strQuery As String = ""
        Dim myReader As MySqlDataReader = Nothing
        Try
            strQuery = "SELECT billmaster.VoucherNo AS VH_NO,IFNULL(accountmaster.AcName, SPACE(1)) AS AC_NAME, IFNULL(accountmaster.TrnasID, 0) AS AC_ID " &
                       "FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
                       "WHERE (billmaster.VoucherNo = (SELECT MAX(billmaster.`VoucherNo`) FROM billmaster " &
                       "WHERE (billmaster.CoID =" & COMPANY_ID.ToString & ") AND (billmaster.MenuType = " & MENU_TYPE.ToString & "))) " &
                       "AND (billmaster.CoID =" & COMPANY_ID.ToString & ") AND (billmaster.MenuType =" & MENU_TYPE.ToString() & ");"
            Using CMD As New MySqlCommand(strQuery, CONN)
                myReader = CMD.ExecuteReader()
                ' If several bills share the top voucher number, each row overwrites the last, so
                ' the last row read wins.
                Do While myReader.Read
                    If myReader.HasRows() = True Then
                        If myReader.IsDBNull(0) = False Then
                            txt_Account.Text = myReader.GetString("AC_NAME")
                            txt_Account.Tag = myReader.GetInt32("AC_ID")
                        End If
                    End If
                Loop
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SetLastBillParty")
        Finally
            If (IsNothing(myReader) = False) Then
                myReader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Restores the default appearance font, releases the reservations keyed on Me.Tag, drops
    ''' helper references and disposes the form. Other errors are ignored, but the Finally block
    ''' still closes CONN.
    ''' </summary>
    Private Sub CloseMe()
        Try
            AppearanceObject.DefaultFont = defaltFont
            APPOPTION = Nothing
            ' The release calls go through Services, so they must run before Services is set to
            ' Nothing a few lines below.
            Call Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Call Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
            _CTRL_DBIND = Nothing
            _COMFNC = Nothing
            dataSave = Nothing
            EvaluatEv = Nothing
            Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If CONN.State <> ConnectionState.Closed Then
                CONN.Close()
            End If
        End Try
    End Sub

    Private Sub prodcform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Maps shortcuts to button clicks, so each shortcut follows the same path as the mouse.
    ''' Ctrl+PageUp goes to Next and Ctrl+PageDown goes to Previous, matching the button caption.
    ''' </summary>
    Private Sub prodcform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.Control = False And e.KeyCode = Keys.F9) Then
            btn_Close.PerformClick()
        End If
        If (e.Control = False And e.KeyCode = Keys.F5) Then
            btn_Refresh.PerformClick()
        End If

        If (e.Control = True And e.KeyCode = Keys.S) Then
            btn_Save.PerformClick()
        End If
        If (e.Control = True And e.KeyCode = Keys.P) Then
            btn_Print.PerformClick()
        End If
        If (e.Control = True And e.KeyCode = Keys.PageUp) Then
            btn_Next.PerformClick()
        End If
        If (e.Control = True And e.KeyCode = Keys.PageDown) Then
            btn_Previous.PerformClick()
        End If
        If (e.Control = True And e.KeyCode = Keys.Insert) Then
            btn_copyImage.PerformClick()
        End If

        If (e.Control = True And e.KeyCode = Keys.F8) Then
            BTN_CAT_LOAD.PerformClick()
        End If


        If (e.Control = True And e.KeyCode = Keys.B) Then
            BTN_BARCOD.PerformClick()
        End If

        '---------- to delete invoice from billmaster --------------
        If (e.Alt = True And e.Shift = True And e.KeyCode = Keys.Delete) Then
            ' txt_bill.Tag holds the id of the loaded bill. PrepareToNewBill sets it to 0, so an
            ' unsaved bill cannot be deleted.
            If (Val(txt_bill.Tag) > 0) Then
                ' The second button, No, is the default, so pressing Enter does not delete.
                If MessageBox.Show("Are you sure you want to remove the Purchase Bill " & txt_bill.Text & "?",
                                       My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    If (Val(txt_bill.Tag) > 0) Then
                        ' The header row is deleted only within the current company and menu type.
                        ' The success message and navigation follow only when both this delete and
                        ' the item removal report success.
                        If (Services.ExecuteQuery("DELETE FROM billmaster WHERE TrnasID=" & Val(txt_bill.Tag) & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE, True, CONN) = True) Then
                            '---------------- bill removal initiate here ------------
                            If Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_challan, txt_bill.Tag, COMPANY_ID, CONN, 0) = True Then
                                MessageBox.Show("Consumption Challan [" & txt_bill.Text & "] has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                'writing code here to take action when previous bill will scroll
                                Select Case BILL_MOVE_SELECTED_ACTION
                                    ' After a delete, MOVE_PREVIOUS steps back and any other
                                    ' setting steps forward. When that direction's button is
                                    ' disabled, a new bill is prepared instead. The Enabled flags
                                    ' still reflect the last ManagePreNextButns call, since
                                    ' nothing here recomputes them.
                                    Case "MOVE_PREVIOUS"
                                        If btn_Previous.Enabled = False Then
                                            PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                                        Else
                                            btn_Previous.PerformClick()
                                        End If
                                    Case Else
                                        If btn_Next.Enabled = False Then
                                            PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                                        Else
                                            btn_Next.PerformClick()
                                        End If
                                End Select
                            End If
                        End If
                    End If
                End If
            End If
        End If
        '---------- to delete invoice from billmaster --------------
    End Sub

    ''' <summary>
    ''' Leaves edit mode and releases the reservations for the current Me.Tag before the Finally
    ''' block calls AutoGenerations, which generates a new voucher number and a new Me.Tag. The new
    ''' voucher is produced even if clearing the fields fails.
    ''' </summary>
    Private Sub PrepareToNewBill(ByVal prepeatParty As Boolean)
        Try
            EDIT_MODE = False
            Call Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Call Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
            cmb_haste.Text = ""
            txt_bill.Tag = 0
            Call ShowImage(False)
            ' Grid rows are cleared only while CHK_CLR_ITMS is unchecked. The box is unchecked
            ' again at the end, so keeping the items lasts for one new bill only.
            If (CHK_CLR_ITMS.Checked = False) Then
                CMB_CATLOG.SetEditValue(-1)
                ' A row count of 1 leaves only the header row, and InsertNewRowAtLast then adds
                ' one blank entry row and renumbers it.
                flx_Entry.Rows.Count = 1
                Call InsertNewRowAtLast()
                flx_ETotals(0, "pcs") = 0
            End If
            txt_netamt.Text = 0
            btn_copyImage.Visible = False
            ' Without repeating the party, the party, delivery and order fields are cleared and
            ' the party filter is switched off and disabled. With it, the party of the latest bill
            ' is loaded instead.
            If prepeatParty = False Then
                txt_Account.Clear()
                txt_Account.Tag = 0
                TXT_DELV_TO.Text = ""
                TXT_DELV_TO.Tag = 0
                chkbx_moving.Checked = False
                chkbx_moving.Enabled = False
                txt_order.Clear()
            Else
                Call SetLastBillParty()
            End If
            txt_remarks.Clear()
            TXT_WITHPARCEL.Clear()
            TXT_BILLPARTY.Clear()
            rb_type.SelectedIndex = 0
            ' When the option value is "1" focus starts at txt_MainAc; otherwise it starts at the
            ' party field.
            If (APPOPTION.TR_PROD_MNU_EDIT = "1") Then
                txt_MainAc.Select()
                txt_MainAc.Focus()
            Else
                txt_Account.Select()
                txt_Account.Focus()
            End If
            CHK_CLR_ITMS.Checked = False
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToNewBill")
        Finally
            Call AutoGenerations()
        End Try
    End Sub

    ''' <summary>
    ''' Realigns the controls whenever the form size changes.
    ''' </summary>
    Private Sub prodcform_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        AlignCtrl()
    End Sub

    ''' <summary>
    ''' One pair of handlers serves all the toolbar buttons, colouring the focused button red and
    ''' setting it back to black when focus leaves.
    ''' </summary>
    Private Sub btn_Close_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_copyImage.Enter, btn_Refresh.Enter, btn_Print.Enter, btn_Previous.Enter, btn_Close.Enter, btn_Next.Enter, btn_Save.Enter
        CType(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_Close_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_copyImage.Leave, btn_Refresh.Leave, btn_Print.Leave, btn_Previous.Leave, btn_Close.Leave, btn_Next.Leave, btn_Save.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        CloseMe()
    End Sub

    Private Sub txtmsk_Date_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmsk_Date.Enter
        ' Moves the caret to the start of the masked date so typing fills it from the first
        ' position.
        SendKeys.Send("{HOME}")
    End Sub

    ''' <summary>
    ''' Gives desc1 all width that is left over. It sums the visible columns other than desc1 and
    ''' subtracts that total and 20 from the grid width. A grid 800 wide with 500 used elsewhere
    ''' gives desc1 280, and the totals grid gets 278 so both grids line up. Nothing changes when
    ''' desc1 is absent.
    ''' </summary>
    Private Sub SetGrdColumnWidth()
        Dim totWidth As Integer = 0
        Try
            If FindColumn("desc1") < 0 Then
                Exit Sub
            End If
            With flx_Entry
                For i As Integer = 0 To .Cols.Count - 1
                    If (.Cols(i).Visible = True) Then
                        If i <> .Cols("desc1").Index Then
                            totWidth += .Cols(i).Width
                        End If
                    End If
                Next
                .Cols("desc1").Width = .Width - totWidth - 20
                flx_ETotals.Cols("desc1").Width = .Cols("desc1").Width - 2
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdColumnWidth")
        End Try
    End Sub


    Private Sub RefreshRateLevel()
        Dim selectQuery As String = "SELECT DISTINCT RLEVEL FROM item_rlvl ORDER BY RLEVEL;"
        Dim dtSet As New DataTable
        Dim InitText As String = cmb_ratelvl.Text

        Try
            ' In ITEMWISE mode the list holds "None" followed by the distinct levels from
            ' item_rlvl. The previous selection is kept when its text is still in the list, and
            ' otherwise "None" is selected.
            If RATE_LEVEL_TYPE = "ITEMWISE" Then
                InitText = cmb_ratelvl.Text
                Using adp As New MySqlDataAdapter(selectQuery, CONN)
                    adp.Fill(dtSet)
                End Using
                With cmb_ratelvl
                    .BeginUpdate()
                    .Items.Clear()
                    .Items.Add("None")
                    If dtSet.Rows.Count > 0 Then
                        For Each dr As DataRow In dtSet.Rows
                            .Items.Add(dr.Item("RLEVEL").ToString)
                        Next
                    End If
                    .EndUpdate()
                    If cmb_ratelvl.FindStringExact(InitText) < 0 Then
                        .SelectedIndex = cmb_ratelvl.FindStringExact("None")
                    Else
                        .SelectedIndex = cmb_ratelvl.FindStringExact(InitText)
                    End If
                    InitText = cmb_ratelvl.Text
                End With

            Else
                ' In any other mode the list is the fixed levels 0 to 5, and 0 is always selected.
                With cmb_ratelvl
                    .BeginUpdate()
                    .Items.Clear()
                    For i As Integer = 0 To 5
                        .Items.Add(i.ToString)
                    Next
                    .SelectedIndex = 0
                    .EndUpdate()
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshRateLevel")
        Finally
            dtSet.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the transporter list in name order. Each entry carries the display name and its
    ''' TrnasID. The list is cleared first, and no previous selection is restored.
    ''' </summary>
    Private Sub RefreshTransporter()
        Dim SelectQuery As String = "SELECT * FROM transportermaster ORDER BY TrnsName;"
        Dim dtSet As New DataTable
        Try
            Using adp As New MySqlDataAdapter(SelectQuery, CONN)
                adp.Fill(dtSet)
            End Using
            With cmb_transport
                .BeginUpdate()
                .Items.Clear()
                If dtSet.Rows.Count > 0 Then
                    For Each dr As DataRow In dtSet.Rows
                        .Items.Add(New ItemData2(dr.Item("TrnsName").ToString, dr.Item("TrnasID")))
                    Next
                End If
                .EndUpdate()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshTransporter")
        Finally
            dtSet.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the haste list the same way, pairing HasteDesc with TrnasID. PrepareToNewBill clears
    ''' the combo's text for each new bill.
    ''' </summary>
    Private Sub RefreshHaste()
        Dim SelectQuery As String = "SELECT * FROM hastemaster ORDER BY HasteDesc;"
        Dim dtSet As New DataTable
        Try
            Using adp As New MySqlDataAdapter(SelectQuery, CONN)
                adp.Fill(dtSet)
            End Using
            With cmb_haste
                .BeginUpdate()
                .Items.Clear()
                If dtSet.Rows.Count > 0 Then
                    For Each dr As DataRow In dtSet.Rows
                        .Items.Add(New ItemData2(dr.Item("HasteDesc").ToString, dr.Item("TrnasID")))
                    Next
                End If
                .EndUpdate()
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshHaste")
        Finally
            dtSet.Dispose()
        End Try
    End Sub
End Class
