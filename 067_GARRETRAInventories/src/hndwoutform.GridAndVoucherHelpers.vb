' Supplies the helper routines of the handwork outward challan form: grid column typing and serial
' numbering, voucher number generation, previous/next navigation over billmaster rows for the
' current company and menu type, challan deletion, saving grid column widths, and releasing
' reservations on close. A new bill starts in PrepareToNewBill, which clears the entry fields and
' releases the reservations keyed by Me.Tag, then calls AutoGenerations in its Finally block; that
' reserves a fresh number, stores its id in Me.Tag and refreshes the navigation buttons. Many
' routines share CONN, COMPANY_ID, MENU_TYPE and Me.Tag, so the connection must be open before any
' of them runs. As the user types in the grid editor, matching rows are searched in flx_ItemList.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports GARRETRA.Common
Imports GARRETRA.Users
Imports GARRETRA.Options
Imports Infragistics.Win

Partial Public Class hndwoutform
    Inherits Form

#Region "Form Level Functions"

    ''' <summary>
    ''' Only the first three letters of mDType, upper-cased, pick the type: "integer" gives Int32,
    ''' "double" gives Double, "tinyint" gives Boolean, and anything else, including an empty
    ''' string, gives a left-aligned String column.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).StyleNew.DataType = GetType(System.Int32)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "dou".ToUpper
                    .Cols(mCol).StyleNew.DataType = GetType(System.Double)
                    ' The format gets one zero per decimal place: pDecimals 2 makes Space(2) into
                    ' "00", giving "0.00", while pDecimals 0 gives "0." with no decimals.
                    .Cols(mCol).StyleNew.Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "tin".ToUpper
                    .Cols(mCol).StyleNew.DataType = GetType(System.Boolean)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).StyleNew.DataType = GetType(System.String)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Appends an empty row to flx_Entry and puts the cursor on its first editable column. In
    ''' design-wise mode the "desg" column is used if SearchColumns finds it; otherwise "Desc1" is
    ''' used.
    ''' </summary>
    Private Sub InsertNewRowAtLast()
        Dim mRow As Integer = 0
        Try
            mRow = flx_Entry.Rows.Add.Index
            flx_Entry.Row = mRow
            'change on 11/05/2017
            If _DESIGNWISE = True Then
                If SearchColumns("desg") = True Then
                    flx_Entry.Col = flx_Entry.Cols("desg").Index
                Else
                    flx_Entry.Col = flx_Entry.Cols("Desc1").Index
                End If
            Else
                flx_Entry.Col = flx_Entry.Cols("Desc1").Index
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            ' Serial numbers are rebuilt in Finally, so they stay consistent even when adding the
            ' row or choosing the column fails.
            SetGrdSrNos(flx_Entry)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Numbers every data row in the "srno" column. Row 0 is the header and is skipped. The "000"
    ''' format pads short numbers, so row 7 becomes "007", while row 1234 stays "1234".
    ''' </summary>
    Private Sub SetGrdSrNos(ByVal flx As C1FlexGrid)
        Try
            With flx
                For xRow As Integer = 1 To .Rows.Count - 1
                    .Item(xRow, "srno") = xRow.ToString("000")
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNos")
        End Try
    End Sub

#End Region

#Region "Form Level Functions 02"

    ''' <summary>
    ''' Reserves the next voucher number. The semicolon-separated reply carries the voucher number
    ''' (part 0), the bill number (part 1) and an integer reservation id (part 2).
    ''' </summary>
    Private Sub AutoGenerations()
        Dim mBill As String() = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.ItemInOutChallan, _DSERIAL, MENU_TYPE, COMPANY_ID, CONN, _parantMenu).Split(";")
        If mBill.Length > 0 Then
            GENERATEDBILL = mBill(1) : txt_VucherNo.Text = mBill(0) : txt_bill.Text = GENERATEDBILL
            ' Me.Tag keeps the reservation id, which CloseMe and PrepareToNewBill later pass back
            ' to release it.
            Me.Tag = Integer.Parse(mBill(2))
            Me.Text = "New Handwork Outward of " & MENU_NAME & " [ Voucher " & mBill(0) & " ]"
            ' This call must come after txt_VucherNo is set, because the button states are
            ' computed from that text.
            ManagePreNextButns()
        Else
            Exceptions("Could not generate Voucher Number at this time." & vbCrLf & "Restart the software and try again.", "AutoGenerations")
        End If
    End Sub

    ''' <summary>
    ''' Enables Next or Previous only when billmaster holds a higher or lower VoucherNo for the same
    ''' company and menu type. For example, on voucher 15 with vouchers 10 to 20 saved, both buttons
    ''' are enabled. Val turns non-numeric text into 0.
    ''' </summary>
    Private Sub ManagePreNextButns()
        Dim mNewVH As Integer = Val(txt_VucherNo.Text)
        Dim mPrevVh As Integer = Val(txt_VucherNo.Text)
        Dim mWhere As String = ""
        Try
            mWhere = "VoucherNo>" & mNewVH.ToString & " And CoID = " & COMPANY_ID.ToString & " And MenuType = " & MENU_TYPE.ToString
            If Services.EntryExist("billmaster", mWhere, CONN, False) > 0 Then
                btn_Next.Enabled = True : btn_Next.Text = "&Next [Ctrl+PgUp]"
            Else
                ' When nothing lies beyond an existing voucher being edited, Next is relabelled
                ' New with the same shortcut, so the user can reach a fresh bill. On a new
                ' voucher, Next is simply disabled.
                If EDIT_MODE = True Then btn_Next.Enabled = True : btn_Next.Text = "&New [Ctrl+PgUp]" Else btn_Next.Enabled = False : btn_Next.Text = "&Next [Ctrl+PgUp]"
            End If

            mWhere = "VoucherNo<" & mPrevVh.ToString & " And CoID = " & COMPANY_ID.ToString & " And MenuType = " & MENU_TYPE.ToString
            If Services.EntryExist("billmaster", mWhere, CONN, False) > 0 Then btn_Previous.Enabled = True Else btn_Previous.Enabled = False
        Catch ex As Exception
            Exceptions(ex.Message, "ManagePreNextButns")
        End Try
    End Sub

#End Region

#Region "Form Level Functions: Database Routines 01"

    ''' <summary>
    ''' Returns the TrnasID of the nearest neighbouring voucher and, as a side effect, writes that
    ''' voucher's number into txt_VucherNo. For example, if the current voucher is 12 and 10, 11 and
    ''' 14 exist, next gives 14 and previous gives 11. If there is no neighbour, or an error occurs,
    ''' the result is 0 and the text is left unchanged.
    ''' </summary>
    Private Function GetNextVoucherID(Optional ByVal nextvh As Boolean = True) As Integer
        Dim retValue As Integer = 0
        Dim mRowCount As Integer = 0
        Dim SqlStr As String = ""
        Dim mySDR As MySqlDataReader = Nothing
        Try
            If nextvh = True Then 'Find the Next Voucher ID
                ' Ascending VoucherNo order picks the next voucher number.
                SqlStr = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo>" & Val(txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " ORDER BY VoucherNo LIMIT 1;"
            Else 'Find the Previous Voucher ID
                ' Descending order with LIMIT 1 picks the closest lower voucher number.
                SqlStr = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo<" & Val(txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
            End If

            Using mySCMD As New MySqlCommand(SqlStr, CONN)
                mySDR = mySCMD.ExecuteReader
                While mySDR.Read
                    If mySDR.HasRows Then
                        ' Because of LIMIT 1, at most one row is read. The null check on TrnasID
                        ' keeps a row without an id from being used.
                        If mySDR.IsDBNull(0) = False Then
                            txt_VucherNo.Text = mySDR.GetString("VoucherNo")
                            retValue = mySDR.GetInt32("TrnasID")
                        End If
                    End If
                End While
            End Using
        Catch ex As Exception
            retValue = 0 : Exceptions(ex.Message, "GetNextVoucherID")
        Finally : If IsNothing(mySDR) = False Then mySDR.Close()
        End Try
        Return retValue
    End Function

#End Region

#Region "Form Level Functions: Database Routines 02"

    ''' <summary>
    ''' Loads into txt_Account the party of the highest-numbered bill for this company and menu
    ''' type, so a new bill can repeat it. Because of the LEFT JOIN with IFNULL, a bill with no
    ''' matching account yields a single-space name and id 0. If no bills exist, no row comes back
    ''' and the fields keep their current values.
    ''' </summary>
    Private Sub SetLastBillParty()
        Dim SqlStr As String = ""
        Dim mySDR As MySqlDataReader = Nothing
        Try
            SqlStr = "SELECT billmaster.VoucherNo AS VH_NO," & _
                     "IFNULL(accountmaster.AcName, SPACE(1)) AS AC_NAME, IFNULL(accountmaster.TrnasID, 0) AS AC_ID " & _
                     "FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " & _
                     "WHERE (billmaster.VoucherNo = (SELECT MAX(billmaster.`VoucherNo`) FROM billmaster " & _
                     "WHERE (billmaster.CoID =" & COMPANY_ID.ToString & ") AND (billmaster.MenuType = " & MENU_TYPE.ToString & "))) " & _
                     "AND (billmaster.CoID =" & COMPANY_ID.ToString & ") AND (billmaster.MenuType =" & MENU_TYPE.ToString & ");"
            Using mySCMD As New MySqlCommand(SqlStr, CONN)
                mySDR = mySCMD.ExecuteReader
                While mySDR.Read
                    If mySDR.HasRows Then
                        If mySDR.IsDBNull(0) = False Then
                            txt_Account.Text = mySDR.GetString("AC_NAME")
                            txt_Account.Tag = mySDR.GetInt32("AC_ID")
                        End If
                    End If
                End While
            End Using
        Catch ex As Exception : Exceptions(ex.Message, "SetLastBillParty")
        Finally : If IsNothing(mySDR) = False Then mySDR.Close()
        End Try
    End Sub

#End Region

#Region "Form Level Functions: Database Routines 03"

    ''' <summary>
    ''' Releases the voucher reservation and the edit-mode reservations held under Me.Tag and
    ''' _DSERIAL, then drops shared references and disposes the form. The Catch block is empty, so a
    ''' failed step does not stop closing. Finally still disposes the tooltip and the connection.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
            EvaluatEv = Nothing
            Services = Nothing
            CTRLBIND = Nothing
            common = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If IsNothing(ToolTipCtrl) = False Then ToolTipCtrl.Dispose()
            ' ConnectionState is treated as a Boolean: Closed is 0 and therefore False, so the
            ' connection is disposed only when its state is non-zero, such as Open.
            If CONN.State Then CONN.Dispose()
        End Try
    End Sub

#End Region

#Region "Form Level Functions : New Handwork Outward 01"

    ''' <summary>
    ''' Closing the form by any route runs CloseMe, so reservations are released even without using
    ''' the Close button.
    ''' </summary>
    Private Sub prodcform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Keyboard shortcuts mostly call PerformClick on the matching button, so they go through the
    ''' same handlers as mouse clicks. Ctrl+PageUp moves to Next and Ctrl+PageDown to Previous. F3
    ''' toggles the voucher lister only when a reference account is entered.
    ''' </summary>
    Private Sub prodcform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles Me.KeyDown
        If e.Control = False And e.KeyCode = Keys.F9 Then btn_Close.PerformClick()
        If e.Control = False And e.KeyCode = Keys.Escape Then If ll_select.Enabled = True And gp_vhlister.Visible = True Then SelectVhItems()
        If e.Control = False And e.KeyCode = Keys.F3 Then If CMB_REF_AC.Text.Trim.Length > 0 Then ShowVoucherLister(Not gp_vhlister.Visible, 0)
        If e.Control = False And e.KeyCode = Keys.F5 Then btn_Refresh.PerformClick()
        If e.Control = True And e.KeyCode = Keys.S Then btn_Save.PerformClick()
        If e.Control = True And e.KeyCode = Keys.P Then btn_Print.PerformClick()
        If e.Control = True And e.KeyCode = Keys.PageUp Then btn_Next.PerformClick()
        If e.Control = True And e.KeyCode = Keys.PageDown Then btn_Previous.PerformClick()
        If e.Control = True And e.KeyCode = Keys.Insert Then btn_copybill.PerformClick()
        ' Shift+Pause saves the current width of each visible column that has UserData. The first
        ' pipe-separated field of UserData is passed as the design row id; for example, UserData
        ' "57|..." with width 120 stores 120 for row 57 under EPT_ID.
        If e.Control = False And e.Shift = True And e.KeyCode = Keys.Pause Then
            Dim HideCols() As String = Nothing
            Dim mUpdated As Boolean = False
            Dim mAllUpdated As Boolean = True
            For mCols As Integer = 1 To flx_Entry.Cols.Count - 1
                If flx_Entry.Cols(mCols).Visible = True Then
                    If IsNothing(flx_Entry.Cols(mCols).UserData) = False Then
                        HideCols = flx_Entry.Cols(mCols).UserData.ToString.Split("|")
                        ' HideCols(0) is a string, converted implicitly to the Integer parameter.
                        mUpdated = UpdateEPTColumns(HideCols(0), EPT_ID, flx_Entry.Cols(mCols).Width)
                        If Not mUpdated Then mAllUpdated = False
                        HideCols = Nothing
                    End If
                End If
            Next
            ' The message shows only when every column was written.
            If mUpdated = True And mAllUpdated Then MessageBox.Show("Column width  resetted successfully.", My.Application.Info.Title & " [EPT Updation]", MessageBoxButtons.OK, MessageBoxIcon.Information)
            HideCols = Nothing
        End If
        ' Shift+Delete removes a saved challan only after three checks: txt_bill.Tag must be
        ' positive, the user must hold the delete privilege for this menu, and the user must
        ' confirm in a dialog whose default answer is No.
        If e.Control = False And e.Shift = True And e.KeyCode = Keys.Delete Then 'Delete the Bill transaction.
            If Val(txt_bill.Tag) <= 0 Then Exit Sub
            Using PrvType As New Privileges
                If PrvType.GetMenuPrivilege(USER_ID, MENU_TYPE, Privileges.ModeEnum.DeletePriv, CONN) = False Then
                    MessageBox.Show("You don't have any permission to delete this Outward Challan.", My.Application.Info.Title & " - UM", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End Using
            If MessageBox.Show("Are you sure you want to remove the Outward Challan " & Me.txt_bill.Text & "?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If Val(txt_bill.Tag) <= 0 Then Exit Sub
                'First Of All Log The Action before the delete Happened
                common.WriteActionLog(Me.MdiParent, COMPANY_ID, USER_ID, txt_bill.Tag, MENU_TYPE, Enumerations.LogActions.Delete, CONN, "")
                ' The delete is limited by company and menu type as well as TrnasID. Item rows are
                ' removed only if this master delete succeeds.
                If Services.ExecuteQuery("DELETE FROM billmaster WHERE TrnasID=" & Val(txt_bill.Tag) & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE, True, CONN) = True Then
                    Dim newAB As RaldaDor.Services.Fetch.RemoveWhatFromBill
                    ' When _WRITE_TABLE is "BTRANS", everything linked to the bill is removed;
                    ' otherwise only its items are.
                    newAB = IIf(_WRITE_TABLE = "BTRANS", RaldaDor.Services.Fetch.RemoveWhatFromBill.All, RaldaDor.Services.Fetch.RemoveWhatFromBill.Items)
                    If Services.RemoveItemsFromBill(newAB, txt_bill.Tag, COMPANY_ID, CONN, 0) Then
                        ' When a reference account is set, the vouchers this challan had cleared
                        ' are handled through SetVoucherClearance(True).
                        If CMB_REF_AC.Text.Trim.Length > 0 Then SetVoucherClearance(True)
                        MessageBox.Show("Handwork Outward Challan [" & txt_bill.Text & "] has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' After deleting, the form moves in the configured direction. If that
                        ' neighbour button is disabled, a new bill is started instead.
                        Select Case BILL_MOVE_SELECTED_ACTION
                            Case "MOVE_PREVIOUS" 'Move Previous
                                If btn_Previous.Enabled = False Then PrepareToNewBill(REPEAT_PARTY_ACCOUNT) Else btn_Previous.PerformClick()
                            Case Else
                                If btn_Next.Enabled = False Then PrepareToNewBill(REPEAT_PARTY_ACCOUNT) Else btn_Next.PerformClick()
                        End Select
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves one column width through a stored procedure inside a transaction on CONN, with
    ''' pScreenW fixed at 0. The transaction is committed only when ExecuteNonQuery completes and
    ''' rolled back otherwise. Returns True on success.
    ''' </summary>
    Private Function UpdateEPTColumns(ByVal mTransID As Integer, ByVal mMasterTID As Integer, ByVal NewColWidth As Integer) As Boolean
        Dim retBool As Boolean = False
        Dim myCMD As MySqlCommand = Nothing
        Dim sqlTR As MySqlTransaction = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            myCMD = CONN.CreateCommand
            sqlTR = CONN.BeginTransaction
            myCMD.CommandTimeout = CONN.ConnectionTimeout
            'Update The Child Table First
            myCMD.CommandType = CommandType.StoredProcedure
            myCMD.CommandText = "Update_inputdesign_child_ColWidths"
            myCMD.Transaction = sqlTR
            myCMD.Parameters.AddWithValue("pScreenW", 0)
            myCMD.Parameters.AddWithValue("pTrnasID", mTransID)
            myCMD.Parameters.AddWithValue("pMasterTransID", mMasterTID)
            myCMD.Parameters.AddWithValue("pColWidth", NewColWidth)
            myCMD.ExecuteNonQuery()
            retBool = True
        Catch ex As Exception : Exceptions(ex.Message, "UpdateEPTColumns # Hidden Call")
        Finally
            If sqlTR IsNot Nothing Then
                If retBool Then sqlTR.Commit() Else sqlTR.Rollback()
            End If
            If myCMD IsNot Nothing Then myCMD.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' Resets the form for a new bill. Reservations are released first, so that AutoGenerations,
    ''' run last in Finally, can reserve a new number into Me.Tag even if clearing a field fails.
    ''' </summary>
    Private Sub PrepareToNewBill(ByVal prepeatParty As Boolean)
        Try
            EDIT_MODE = False : TXT_REVAL_DT.Text = Now.ToString("dd/MM/yyyy hh:mm tt")
            Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
            ' Setting Rows.Count to 1 removes every data row and keeps the header; later the count
            ' is set to 2, leaving exactly one blank entry row.
            CMB_LOT_DESG.Text = "" : txt_bill.Tag = 0 : flx_Entry.Rows.Count = 1 : btn_copybill.Visible = False
            TxtLRNO.Text = "" : TxtLrDate.Text = Now.Date.ToString("dd/MM/yyyy") : TxtFreight.Text = ""
            TxtWeight.Text = "" : TxtCaseNO.Text = "" : TxtCases.Text = ""
            CmbTransport.Text = "" : txtBroker.Text = "" : txtBroker.Tag = 0
            'change on 14/09/2017
            txt_DevlTo.Text = "" : txt_DevlTo.Tag = 0
            ' The Then branch both clears the account name and zeroes its Tag; only when repeating
            ' the party is the last bill's account loaded instead.
            If prepeatParty = False Then txt_Account.Clear() : txt_Account.Tag = 0 _
            Else SetLastBillParty()
            txt_remarks.Clear() : flx_Entry.Rows.Count = 2 : txt_netamt.Text = 0.ToString(COMPANY_DESIMALS_FORMAT)

            ' In design-wise mode focus goes to the date. Otherwise the option TR_PROD_MNU_EDIT
            ' set to "1" sends focus to the main account, and any other value sends it to the
            ' party account.
            If _DESIGNWISE = True Then
                txtmsk_Date.Select()
            Else
                Using OptDef As New GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
                    If OptDef.TR_PROD_MNU_EDIT = "1" Then txt_MainAc.Focus() Else txt_Account.Focus()
                End Using
            End If
        Catch ex As Exception : Exceptions(ex.Message, "PrepareToNewBill")
        Finally
            AutoGenerations()
        End Try
    End Sub

#End Region

#Region "Buttons Enter n Leave Events"

    Private Sub prodcform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Realigns the controls on every resize.
    ''' </summary>
    Private Sub prodcform_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        AlignCtrl()
    End Sub

    ''' <summary>
    ''' This handler is shared by seven buttons: the focused one is shown in red, and the Leave
    ''' handler below turns it back to black.
    ''' </summary>
    Private Sub btn_Close_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Enter, btn_Save.Enter, btn_Refresh.Enter, btn_Previous.Enter, btn_Next.Enter, btn_Print.Enter, btn_copybill.Enter
        Dim xctrl As Button = CType(sender, Button)
        xctrl.ForeColor = Color.Red
    End Sub

    Private Sub btn_Close_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Leave, btn_Save.Leave, btn_Refresh.Leave, btn_Previous.Leave, btn_Next.Leave, btn_Print.Leave, btn_copybill.Leave
        Dim xctrl As Button = CType(sender, Button)
        xctrl.ForeColor = Color.Black
    End Sub

#End Region

#Region "Buttons Click Events"

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        CloseMe()
    End Sub

    ''' <summary>
    ''' Puts the caret at the start of the masked date boxes when they gain focus.
    ''' </summary>
    Private Sub txtmsk_Date_Enter(sender As Object, e As EventArgs) Handles txtmsk_Date.Enter, TXT_DUE_DATE.Enter
        SendKeys.Send("{HOME}")
    End Sub

#End Region

    ''' <summary>
    ''' Binds the first table of the item lister result to flx_ItemList. It shows only Code,
    ''' ItemName, SaleRate, Description and Stock, matched without regard to case, with fixed
    ''' widths, and hides every other column, including any unexpected ones. Rate and stock use the
    ''' company's decimal format.
    ''' </summary>
    Private Sub RefreshItemList()
        Dim DTab As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            DTab = Services.GetItemDesignLister(COMPANY_ID, False, CONN).Tables(0)
            pnl_ItemList.Width = 900

            With flx_ItemList
                .DataSource = DTab
                For xc As Integer = 0 To .Cols.Count - 1
                    Select Case .Cols(xc).Name.ToUpper
                        Case "Code".ToUpper
                            .Cols("Code").Width = 100
                        Case "ItemName".ToUpper
                            .Cols("ItemName").Width = 400
                        Case "SaleRate".ToUpper
                            .Cols("SaleRate").Width = 80
                            .Cols("SaleRate").Format = COMPANY_DESIMALS_FORMAT
                        Case "Description".ToUpper
                            .Cols("Description").Width = 200
                        Case "Stock".ToUpper
                            .Cols("Stock").Width = 100
                            .Cols("Stock").Format = COMPANY_DESIMALS_FORMAT
                        Case Else
                            .Cols(xc).Visible = False
                    End Select
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshItemList")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#Region "Item List Fill Button Click Event"

    Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click
        RefreshItemList()
    End Sub

#End Region

#Region "Grid Editor Text GotFocus and Lost Focus Events"

    ''' <summary>
    ''' If the editor already holds text when it gains focus, the item list opens straight away.
    ''' </summary>
    Private Sub txt_GrdEditor_Enter(sender As Object, e As EventArgs) Handles txt_GrdEditor.Enter
        If txt_GrdEditor.TextLength > 0 Then
            If flx_ItemList.Visible = False Then ShowItemLister(True)
        End If
    End Sub

    ''' <summary>
    ''' Text that starts with a comma is searched, without its commas, in column 1; other text is
    ''' searched as typed in column 0. Both searches start at row 1, are not case-sensitive and do
    ''' not require a full match. When a match is found, the matching row is scrolled to the top.
    ''' </summary>
    Private Sub txt_GrdEditor_TextChanged(sender As Object, e As EventArgs) Handles txt_GrdEditor.TextChanged
        If txt_GrdEditor.Text.Trim.Length <= 0 Then Exit Sub
#Region "First Current Part"
        With txt_GrdEditor
            If Mid(.Text.Trim, 1, 1) = "," Then
                If flx_ItemList.Visible = False Then ShowItemLister(True)
                flx_ItemList.Row = flx_ItemList.FindRow(.Text.Trim.Replace(",", ""), 1, 1, False, False, False)
                ' When nothing matches, the last character is removed, for example ",ab" becomes
                ' ",a". Changing the text raises this event again with the shorter text.
                If flx_ItemList.Row < 0 Then
                    .Text = Mid(.Text, 1, .Text.Length - 1)
                    .SelectionStart = .Text.Length
                Else
                    flx_ItemList.TopRow = flx_ItemList.Row
                End If
            Else
                If flx_ItemList.Visible = False Then ShowItemLister(True)
                flx_ItemList.Row = flx_ItemList.FindRow(.Text, 1, 0, False, False, False)
                If flx_ItemList.Row < 0 Then
                    ' Characters are removed only while the current entry row has no item code.
                    ' Once an item is chosen, its text can be typed freely.
                    If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) = 0 Then
                        .Text = Mid(.Text, 1, .Text.Length - 1)
                        .SelectionStart = .Text.Length
                    End If
                Else
                    flx_ItemList.TopRow = flx_ItemList.Row
                End If
            End If
        End With
#End Region
    End Sub

    ''' <summary>
    ''' Leaving the editor always hides the item list.
    ''' </summary>
    Private Sub txt_GrdEditor_Leave(sender As Object, e As EventArgs) Handles txt_GrdEditor.Leave
        ShowItemLister(False)
    End Sub

#End Region

End Class
