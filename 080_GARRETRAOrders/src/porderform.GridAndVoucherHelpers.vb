' Helper code for a purchase-order entry form: it types and numbers grid columns, takes a voucher
' number, steps through saved orders, handles keyboard shortcuts and deletion, resets the screen
' for a new order and closes it. Four values are shared between the methods. txt_VucherNo.Text is
' the position that navigation reads and moves, and txt_bill.Tag holds the saved order's TrnasID,
' or 0 for a new one. Me.Tag holds the reservation id that AutoGenerations gets and that CloseMe
' and PrepareToNewBill release. chkbx_moving limits navigation to orders of the account in
' txt_Account.Tag. PrepareToNewBill clears the screen and then calls AutoGenerations, which in
' turn calls ManagePreNextButns.
Imports MySql.Data.MySqlClient
Imports VB = Microsoft.VisualBasic
Imports GARRETRA.Common
Imports System.ComponentModel

Partial Public Class porderform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Chooses the column type from the first three letters of mDType, in any case. "int…" gives
    ''' right-aligned Int32, "dou…" gives right-aligned Double, "tin…" gives centred Boolean, and
    ''' anything else gives left-aligned String. For Double, pDecimals 2 builds the format "0.00"
    ''' and pDecimals 0 builds "0.".
    ''' </summary>
    Private Sub SetGrdColDataType(flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, mCol As Integer, mDType As String, pDecimals As Integer)
        With flxGrd
            ' Mid returns the whole string when it is shorter than three characters, so an empty
            ' type name falls to Case Else.
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(System.Int32)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(System.Double)
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                Case "tin".ToUpper
                    .Cols(mCol).DataType = GetType(System.Boolean)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Case Else : .Cols(mCol).DataType = GetType(System.String)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            End Select
        End With
    End Sub
 
    ''' <summary>
    ''' Appends a row, makes it current and puts the caret on the first column to be typed in. That
    ''' is Desc1 for flx_Entry. For any other grid it sets the column of flx_AddLess, whatever grid
    ''' was passed.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim new_row As Integer = 0
        Try
            With flx
                new_row = .Rows.Add.Index
                .Row = new_row
                ' Compares the control name without regard to case.
                If (flx.Name.ToUpper = "flx_Entry".ToUpper) Then
                    flx_Entry.Col = flx_Entry.Cols("Desc1").Index
                Else
                    flx_AddLess.Col = flxALCols.Description
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            ' Runs in Finally, so the serial numbers are rewritten and the cursor reset even when
            ' adding the row failed.
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Skips header row 0 and writes each data row's index, zero-padded to three digits: row 7
    ''' becomes "007" and row 1234 becomes "1234". The grid needs a "srno" column; without one the
    ''' first assignment throws and the error is reported.
    ''' </summary>
    Private Sub SetGrdSrNos(flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            With flx
                For jj As Integer = 1 To .Rows.Count - 1
                    .Item(jj, "srno") = jj.ToString("000")
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNos")
        End Try
    End Sub

    ''' <summary>
    ''' GenerateVoucherNumber returns one string with fields split by ";". Field 0 is the voucher
    ''' number, field 1 is the bill number, and field 2 is an integer reservation id kept in Me.Tag.
    ''' That id is what CloseMe and PrepareToNewBill later release.
    ''' </summary>
    Private Sub AutoGenerations()
        Dim Genes() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSERIAL, MENU_TYPE, COMPANY_ID, CONN, 0).Split(";"c)
        ' With fewer than three fields, an error is reported and every field on the screen is left
        ' unchanged. If the third field is not an integer, Integer.Parse throws out of this
        ' method, because it has no handler of its own.
        If Genes.Length > 2 Then
            GENERATEDBILL = Genes(1)
            txt_VucherNo.Text = Genes(0)
            txt_bill.Text = GENERATEDBILL
            Me.Tag = Integer.Parse(Genes(2))
            Me.Text = "New Purchase Order of " & MENU_NAME & " [ Voucher " & Genes(0) & " ]"

            txt_challan.Text = Services.GenerateNewChallan(MENU_TYPE, COMPANY_ID, CONN)
            ' Falls back to the bill number when no challan number was generated.
            If txt_challan.Text.Trim.Length = 0 Then txt_challan.Text = txt_bill.Text
            ' Runs only after txt_VucherNo has been filled, because the button states are worked
            ' out from that value.
            ManagePreNextButns()
            ' Sets the LR date to today only when the box does not already hold a valid date.
            If Not IsDate(txt_msk_lrdate.Text) Then
                txt_msk_lrdate.Text = Now.Date.ToString("dd/MM/yyyy")
            End If
        Else
            Exceptions("Could not generate Voucher Number at this time." & vbCrLf & "Restart the software and try again.", "AutoGenerations")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Runs two existence checks against billmaster for the same company and menu type, adding the
    ''' current account when chkbx_moving is checked. Next is enabled when a higher voucher exists.
    ''' When none does, Next stays enabled and is relabelled "New" in edit mode, and is disabled
    ''' when entering a new order. Previous is enabled only when a lower voucher exists.
    ''' </summary>
    Private Sub ManagePreNextButns()
        ' Both bounds are the current voucher, so at voucher 15 Next needs VoucherNo>15 and
        ' Previous needs VoucherNo<15. Val of a non-numeric or empty box gives 0.
        Dim upperVoucher As Integer = CInt(Val(txt_VucherNo.Text))
        Dim LowerVoucher As Integer = CInt(Val(txt_VucherNo.Text))
        Dim ClauseFilter As String = ""
        Try
            If chkbx_moving.Checked Then
                ClauseFilter = "AcTrnasID=" & Val(txt_Account.Tag) & " AND VoucherNo>" & upperVoucher.ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString
            Else
                ClauseFilter = "VoucherNo>" & upperVoucher.ToString & " And CoID = " & COMPANY_ID.ToString & " And MenuType = " & MENU_TYPE.ToString
            End If

            If Services.EntryExist("billmaster", ClauseFilter, CONN, False) > 0 Then
                btn_Next.Enabled = True
                btn_Next.Text = "&Next [Ctrl+PgUp]"
            Else
                If EDIT_MODE Then
                    btn_Next.Enabled = True
                    btn_Next.Text = "&New [Ctrl+PgUp]"
                Else
                    btn_Next.Enabled = False
                    btn_Next.Text = "&Next [Ctrl+PgUp]"
                End If
            End If

            If chkbx_moving.Checked Then
                ClauseFilter = "AcTrnasID=" & Val(txt_Account.Tag) & " AND VoucherNo<" & LowerVoucher.ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString
            Else
                ClauseFilter = "VoucherNo<" & LowerVoucher.ToString & " And CoID = " & COMPANY_ID.ToString & " And MenuType = " & MENU_TYPE.ToString
            End If

            If Services.EntryExist("billmaster", ClauseFilter, CONN, False) > 0 Then
                btn_Previous.Enabled = True
            Else
                btn_Previous.Enabled = False
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ManagePreNextButns")
        End Try
    End Sub

    ''' <summary>
    ''' Finds the neighbouring saved order and returns its TrnasID. With nextvh True it takes the
    ''' smallest higher voucher, sorted ascending with LIMIT 1; with False it takes the largest
    ''' lower one, sorted descending. With vouchers 10, 12 and 15 and the current one 12, next gives
    ''' 15 and previous gives 10. It also writes the found number into txt_VucherNo.Text. When
    ''' nothing is found it returns 0 and leaves the text unchanged, and on an error it also returns
    ''' 0.
    ''' </summary>
    Private Function GetNextVoucherID(Optional ByVal nextvh As Boolean = True) As Integer
        Dim VhId As Integer = 0, mCol As Integer = 0
        Dim _SqlString As String = "", dr As MySqlDataReader = Nothing

        Try
            If nextvh Then
                If chkbx_moving.Checked Then
                    _SqlString = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE AcTrnasID=" & Val(txt_Account.Tag) & " AND VoucherNo>" & Val(txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " ORDER BY VoucherNo LIMIT 1;"
                Else
                    _SqlString = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo>" & Val(txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " ORDER BY VoucherNo LIMIT 1;"
                End If
            Else
                If chkbx_moving.Checked Then
                    _SqlString = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE  AcTrnasID=" & Val(txt_Account.Tag) & " AND VoucherNo<" & Val(txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                Else
                    _SqlString = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo<" & Val(txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                End If
            End If

            Using cmd As New MySqlCommand(_SqlString, CONN)
                dr = cmd.ExecuteReader
                Do While dr.Read
                    If dr.HasRows Then
                        ' Column 0 is TrnasID; a null there leaves both the voucher box and the
                        ' result untouched.
                        If Not dr.IsDBNull(0) Then
                            txt_VucherNo.Text = dr.GetString("VoucherNo")
                            VhId = dr.GetInt32("TrnasID")
                        End If
                    End If
                Loop
            End Using
        Catch ex As Exception
            VhId = 0
            Exceptions(ex.Message, "GetNextVoucherID")
        Finally
            ' The Using block disposes only the command, so the reader is closed here; this also
            ' happens when ExecuteReader or a read failed.
            If Not IsNothing(dr) Then dr.Close()
        End Try
        Return VhId
    End Function

    ''' <summary>
    ''' Loads the account of the highest-numbered voucher for this company and menu type into
    ''' txt_Account, with the name as Text and the id as Tag. Because of the LEFT JOIN, an order
    ''' whose account row is missing gives a single-space name and id 0. When there are no orders,
    ''' no row comes back and the account fields keep their current values.
    ''' </summary>
    Private Sub SetLastBillParty()
        Dim _SqlString As String = ""
        Dim dr As MySqlDataReader = Nothing
        Try
            _SqlString = "SELECT billmaster.VoucherNo AS VH_NO," & _
                         "IFNULL(accountmaster.AcName, SPACE(1)) AS AC_NAME, " & _
                         "IFNULL(accountmaster.TrnasID, 0) AS AC_ID " & _
                         "FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " & _
                         "WHERE (billmaster.VoucherNo = " & _
                         "(SELECT MAX(billmaster.`VoucherNo`) FROM billmaster WHERE (billmaster.CoID =" & COMPANY_ID.ToString & ") AND (billmaster.MenuType = " & MENU_TYPE.ToString & "))" & _
                         ") AND (billmaster.CoID =" & COMPANY_ID.ToString & ") AND (billmaster.MenuType =" & MENU_TYPE.ToString & ");"

            Using cmd As New MySqlCommand(_SqlString, CONN)
                dr = cmd.ExecuteReader
                Do While dr.Read
                    If dr.HasRows Then
                        If Not dr.IsDBNull(0) Then
                            txt_Account.Text = dr.GetString("AC_NAME")
                            txt_Account.Tag = dr.GetInt32("AC_ID")
                        End If
                    End If
                Loop
            End Using
        Catch myerror As Exception
            Exceptions(myerror.Message, "SetLastBillParty")
        Finally
            If Not IsNothing(dr) Then dr.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Releases both reservations tied to Me.Tag, drops the helper references and disposes the
    ''' add/less table and the form. Any exception, including CInt of an empty Tag, is swallowed and
    ''' skips the remaining steps.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Services.ReleaseVoucherReservation(CInt(Me.Tag), _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(CInt(Me.Tag), _DSERIAL, MENU_TYPE, CONN)
            Me.garretraComon = Nothing
            Me.dataSave = Nothing
            Me.APP_OPTIONS = Nothing

            Me.DTBLE_ADDLESS.Dispose()
            Me.EvaluatEv = Nothing
            Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            ' The shared connection is closed on every exit path, whether or not the steps above
            ' succeeded.
            If Not (CONN.State = ConnectionState.Closed) Then CONN.Close()

        End Try

    End Sub

    Private Sub prodcform_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub


    Private Sub prodcform_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F9 closes, Esc confirms the voucher-item selection while the lister is shown, and F3
        ' toggles the voucher lister only when REF_ACCOUNT is set. Ctrl+PageUp goes to Next and
        ' Ctrl+PageDown to Previous, matching the button captions.
        If Not (e.Control) And e.KeyCode = Keys.F9 Then btn_Close.PerformClick()
        'Esc Both the Vh Item Selections
        If Not (e.Control) And e.KeyCode = Keys.Escape Then
            If gp_vhlister.Visible And ll_select.Enabled Then SelectVhItems()
        End If

        If Not (e.Control) And e.KeyCode = Keys.F3 Then
            If REF_ACCOUNT > 0 Then ShowVoucherLister(Not gp_vhlister.Visible, 0)
        End If

        If Not (e.Control) And e.KeyCode = Keys.F5 Then btn_Refresh.PerformClick()

        If (e.Control) And e.KeyCode = Keys.S Then btn_Save.PerformClick()
        If (e.Control) And e.KeyCode = Keys.P Then btn_Print.PerformClick()
        If (e.Control) And e.KeyCode = Keys.PageUp Then btn_Next.PerformClick()
        If (e.Control) And e.KeyCode = Keys.PageDown Then btn_Previous.PerformClick()
        If (e.Control) And e.KeyCode = Keys.Insert Then btn_copybill.PerformClick()
        ' Shift+Pause saves the current width of each visible entry column whose UserData holds
        ' "id|…". The first field is the design row id, and it is stored against EPT_ID.
        If Not (e.Control) And (e.Shift) And e.KeyCode = Keys.Pause Then
            Dim arrVals() As String = Nothing
            Dim mactionDone As Boolean = False
            Dim mAllDone As Boolean = True
            'Code for Making Adjustment of Columns widths
            Dim mCol As Integer = 0
            For mCol = 1 To flx_Entry.Cols.Count - 1
                If flx_Entry.Cols(mCol).Visible Then
                    If Not IsNothing(flx_Entry.Cols(mCol).UserData) Then
                        arrVals = flx_Entry.Cols(mCol).UserData.ToString.Split("|"c)
                        mactionDone = UpdateEPTColumns(Integer.Parse(arrVals(0)), EPT_ID, flx_Entry.Cols(mCol).Width)
                        If Not mactionDone Then mAllDone = False
                        arrVals = Nothing
                    End If
                End If
            Next
            ' mactionDone holds only the last column's result, so the message needs both the last
            ' call and every earlier one to succeed. When no column had UserData, no message is
            ' shown.
            If mactionDone AndAlso mAllDone Then MessageBox.Show("Column width  resetted successfully.", My.Application.Info.Title & " [EPT Updation]", MessageBoxButtons.OK, MessageBoxIcon.Information)
            arrVals = Nothing
            'Code for Making Adjustment of Columns Ends Here
        End If

        ' DATA_GET_TABLE is read on every key press, so it must be set before the form gets any
        ' key; otherwise ToUpper throws. A value of "CTRANS" removes the ctrans lines, and any other
        ' value removes the btrans lines.
        Dim mRemoveWhat As RaldaDor.Services.Fetch.RemoveWhatFromBill
        mRemoveWhat = RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_bill
        If DATA_GET_TABLE.ToUpper = "CTRANS" Then
            mRemoveWhat = RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_challan
        End If

        ' Alt+Shift+Delete removes only a saved order: txt_bill.Tag is 0 for a new one. The steps
        ' are nested: master row, then items, then add/less charges, then GARRETRA entries. Each step
        ' runs only if the one before succeeded, and steps already done are not undone when a
        ' later one fails.
        If (e.Alt) And (e.Shift) And e.KeyCode = Keys.Delete Then
            ' Val turns a missing or non-numeric Tag into 0, so nothing is deleted for an unsaved
            ' order.
            If Val(txt_bill.Tag) > 0 Then
                If MessageBox.Show("Are you sure you want to remove the Purchase Order " & txt_bill.Text & "?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    If Services.ExecuteQuery("DELETE FROM billmaster WHERE TrnasID=" & txt_bill.Tag & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE, True, CONN) Then
                        If Services.RemoveItemsFromBill(mRemoveWhat, CInt(txt_bill.Tag), COMPANY_ID, CONN, 0) Then
                            If Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, CInt(txt_bill.Tag), COMPANY_ID, CONN, 0) Then
                                If Services.RemoveFromGARRETRA((RaldaDor.Services.Fetch.RemoveWhat.PurchaseBill), txt_bill.Tag, MENU_TYPE, COMPANY_ID, 0, 0, CONN) Then
                                    SetVoucherClearance()
                                    MessageBox.Show("Purchase Order [" & txt_bill.Text & "] has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    RefreshData()
                                    ' After the refresh, MOVE_PREVIOUS goes to the previous order
                                    ' and any other setting goes to the next one. When the chosen
                                    ' button is disabled, the screen is reset for a new order,
                                    ' keeping the party when REPEAT_PARTY_ACCOUNT is set.
                                    Select Case BILL_MOVE_SELECTED_ACTION
                                        Case "MOVE_PREVIOUS"
                                            If Not btn_Previous.Enabled Then
                                                PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                                            Else
                                                btn_Previous.PerformClick()
                                            End If
                                        Case Else
                                            If Not btn_Next.Enabled Then
                                                PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                                            Else
                                                btn_Next.PerformClick()
                                            End If

                                    End Select

                                Else
                                    Exceptions("Could not remove the Bill Entries of this bill", "GARRETRA :: BILL")
                                End If
                            Else
                                Exceptions("Could not remove the AL Entries of this bill", "BILL :: AL")
                            End If
                        Else
                            Exceptions("Could not remove the Bill Entries of this bill", "BILL :: BILL")
                        End If
                    Else
                        Exceptions("Could not remove the Bill Master Entries of this bill", "BILL :: BILLMASTR")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the stored procedure that stores one column width, in its own transaction on CONN, with
    ''' pScreenW always 0. The transaction is committed only when ExecuteNonQuery completed. When it
    ''' threw, the transaction is rolled back and False is returned; that includes a failure in
    ''' BeginTransaction itself.
    ''' </summary>
    Private Function UpdateEPTColumns(ByVal mTransID As Integer, ByVal mMasterTID As Integer, ByVal NewColWidth As Integer) As Boolean
        Dim resp As Boolean = False
        Dim cmd As MySqlCommand = Nothing, trans As MySqlTransaction = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            cmd = CONN.CreateCommand
            trans = CONN.BeginTransaction
            cmd.CommandTimeout = CONN.ConnectionTimeout
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "Update_inputdesign_child_ColWidths"
            ' Links the command to the transaction, so the Commit or Rollback in Finally covers
            ' this call.
            cmd.Transaction = trans
            cmd.Parameters.AddWithValue("pScreenW", 0)
            cmd.Parameters.AddWithValue("pTrnasID", mTransID)
            cmd.Parameters.AddWithValue("pMasterTransID", mMasterTID)
            cmd.Parameters.AddWithValue("pColWidth", NewColWidth)
            cmd.ExecuteNonQuery()
            resp = True
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateEPTColumns # Hidden Call")
        Finally
            If trans IsNot Nothing Then
                If resp Then trans.Commit() Else trans.Rollback()
            End If
            If cmd IsNot Nothing Then cmd.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return resp
    End Function

    ''' <summary>
    ''' Puts the form into new-entry mode. It releases the reservations held under the old Me.Tag,
    ''' marks the order as new with txt_bill.Tag 0, and empties the grids, totals and freight
    ''' fields.
    ''' </summary>
    Private Sub PrepareToNewBill(ByVal prepeatParty As Boolean)
        Try
            EDIT_MODE = False
            Services.ReleaseVoucherReservation(CInt(Me.Tag), _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(CInt(Me.Tag), _DSERIAL, MENU_TYPE, CONN)
            txt_bill.Tag = 0 'New Bill
            ' Cutting the grids back to the header row first throws away old rows. Setting the
            ' count to 2 further down then gives exactly one blank data row.
            flx_Entry.Rows.Count = 1
            flx_AddLess.Rows.Count = 1
            Dim ll As Integer = 0
            For ll = 0 To flx_ETotals.Cols.Count - 1
                flx_ETotals.Item(0, ll) = ""
            Next
            For ll = 0 To flx_AlTotal.Cols.Count - 1
                flx_AlTotal.Item(0, ll) = ""
            Next

            txt_netamt.Text = 0.ToString(COMPANY_DESIMALS_FORMAT)
            txt_lrno.Clear()
            txt_case_no.Clear()
            txt_weight.Text = 0
            txt_freight.Text = 0
            txt_cases.Text = 0
            txt_dhara.Text = 0
            txt_pdays.Text = 0
            txt_remarks.Clear()

            ' Without repeat-party, all party-related fields and their ids are cleared. With it,
            ' only the account is reloaded from the last order, and broker, transport, delivery
            ' and packing keep their values.
            If Not prepeatParty Then
                txt_Account.Clear()
                txt_Account.Tag = 0
                chkbx_moving.Checked = False
                chkbx_moving.Enabled = False
                txt_broker.Clear()
                txt_broker.Tag = 0
                _PACKING_PERC = 0
                cmb_haste.Text = ""
                cmb_haste.Tag = 0
                cmb_transport.Text = ""
                cmb_transport.Tag = 0
                txt_delivto.Clear()
                txt_delivto.Tag = 0
                txt_desti.Clear()
            Else
                SetLastBillParty()
            End If

            flx_Entry.Rows.Count = 2
            flx_AddLess.Rows.Count = 2

            Using _AppOpt As New GARRETRA.Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
                ' Puts focus on the main account box when the "defaultsas" option TR_PROD_MNU_EDIT
                ' is "1", and on the party account box otherwise.
                If _AppOpt.TR_PROD_MNU_EDIT = "1" Then
                    txt_MainAc.Focus()
                Else
                    txt_Account.Focus()
                End If
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToNewBill")
        Finally
            ' Runs in Finally, so a fresh voucher number and a new Me.Tag reservation are taken
            ' even when clearing the screen failed.
            AutoGenerations()


        End Try

    End Sub

    Private Sub prodcform_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub prodcform_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        AlignCtrl()

    End Sub

    Private Sub btn_Print_Click(sender As Object, e As EventArgs) Handles btn_Print.Click
        ' Passes the saved order's TrnasID; an unsaved order passes 0.
        PrintCall(CInt(Val(txt_bill.Tag)), False)
    End Sub

    Private Sub btn_Close_Enter(sender As Object, e As EventArgs) Handles btn_copybill.Enter, btn_Refresh.Enter, btn_Print.Enter, btn_Previous.Enter, btn_Close.Enter, btn_Next.Enter, btn_Save.Enter
        ' The focused toolbar button is shown in red, and the Leave handler sets it back to black.
        CType(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_Close_Leave(sender As Object, e As EventArgs) Handles btn_copybill.Leave, btn_Refresh.Leave, btn_Print.Leave, btn_Previous.Leave, btn_Close.Leave, btn_Next.Leave, btn_Save.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        CloseMe()
    End Sub

    Private Sub txtmsk_Date_Enter(sender As Object, e As EventArgs) Handles txtmsk_Date.Enter, txtmsk_chDate.Enter
        ' Puts the caret at the start of the masked date box each time it gets focus, so typing
        ' starts from the first position.
        SendKeys.Send("{HOME}")
    End Sub
End Class
