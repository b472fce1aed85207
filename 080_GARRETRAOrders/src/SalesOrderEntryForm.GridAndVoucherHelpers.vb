' Supports the sales order entry form: it sets up C1FlexGrid columns and new rows, creates voucher
' numbers, moves between orders stored in billmaster, maps keyboard shortcuts and releases
' resources when the form closes. AutoGenerations fills the voucher, bill and challan boxes and
' then calls ManagePreNextButns, which enables Previous and Next by checking for billmaster rows
' below and above the current voucher number. GetNextVoucherID uses the same filters to fetch the
' nearest of those rows. Every query is limited by COMPANY_ID and MENU_TYPE on CONN. When
' chkbx_moving is checked, the queries are also limited to the account id in txt_Account.Tag. The
' form's Tag holds the third field from the voucher generator, and CloseMe passes it back when
' releasing reservations.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

Partial Public Class SalesOrderEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a pipe-delimited list that starts and ends with "|", reading the column named
    ''' pfldName from each returned row. For example, values A and B give "|A|B|". On an error it
    ''' returns whatever was built so far, which is at least "|".
    ''' </summary>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        Dim lstItms As String = "|"
        Try
            For Each drowx As DataRow In Services.GetColComboList("ctrans", pfldName, CONN, MENU_TYPE).Rows
                lstItms = lstItms & drowx.Item(pfldName).ToString() & "|"
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetColCmbList")
        End Try
        Return lstItms
    End Function


    ''' <summary>
    ''' The column type is chosen from the first three letters of mDType, ignoring case: "int…"
    ''' gives Integer, "dou…" gives Double, "tin…" gives Boolean and anything else gives String.
    ''' Numbers align right, booleans centre and strings left.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(Integer)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(Double)
                    ' Space(pDecimals) with its spaces turned into zeros sets the decimal places.
                    ' For example, pDecimals 2 gives the format "0.00", and pDecimals 0 gives
                    ' "0.".
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "tin".ToUpper
                    .Cols(mCol).DataType = GetType(Boolean)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).DataType = GetType(String)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End Select

        End With
    End Sub

    ''' <summary>
    ''' Appends a row, selects it and places the cursor in a column that depends on the grid, found
    ''' by comparing Name with the control names regardless of case. The Finally block renumbers
    ''' srno and restores the cursor even after an error.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim nRow As Integer = 0
        Try
            nRow = flx.Rows.Add.Index
            flx.Row = nRow
            If flx.Name.ToUpper = NameOf(flx_Entry).ToUpper Then
                Me.flx_Entry.Col = Me.flx_Entry.Cols.Item("Desc1").Index
            ElseIf flx.Name.ToUpper = NameOf(flx_AddLess).ToUpper Then
                Me.flx_AddLess.Col = flxALCols.Description
            ElseIf flx.Name.ToUpper = NameOf(flxsubItem).ToUpper Then
                Dim mCol As Integer = GetFirstEntryCol()
                ' Row 0 is the header, as SetGrdSrNos shows by numbering from 1, so nRow > 1 means
                ' a data row exists above the new one. That row's visible cells are copied down,
                ' and QTY is reset to 0 so the quantity is entered fresh.
                If nRow > 1 Then
                    ' Painting is switched off while many cells are written, and back on
                    ' afterwards.
                    flx.Redraw = False
                    For n As Integer = 1 To flx.Cols.Count - 1
                        If flx.Cols(n).Visible Then
                            If n <> flx.Cols.Item("QTY").Index Then
                                ' GetDataDisplay copies the formatted display text rather than the
                                ' raw cell value.
                                flx.Item(flx.Row, n) = flx.GetDataDisplay(nRow - 1, n)
                            Else
                                flx.Item(flx.Row, n) = 0
                            End If
                        End If
                    Next
                    flx.Redraw = True
                Else
                    ' For the first sub-item row, desc1 comes from the row currently selected in
                    ' flx_Entry.
                    flx.Item(flx.Row, "desc1") = flx_Entry.GetDataDisplay(flx_Entry.Row, "desc1")
                End If
                flx.Col = mCol
            End If
            flx.Focus()
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            SetGrdSrNos(flx)
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Scans flxsubItem starting one column after desc1 and returns the first visible column whose
    ''' back colour differs from _BCKCOLOR. For example, with desc1 at 2, column 3 hidden, column 4
    ''' coloured _BCKCOLOR and column 5 not, it returns 5. It returns 0 when no column matches or
    ''' when an error occurs.
    ''' </summary>
    Private Function GetFirstEntryCol() As Integer
        Dim c As Integer = 0
        Try
            With flxsubItem
                For n As Integer = .Cols.Item("desc1").Index + 1 To .Cols.Count - 1
                    If .Cols(n).Visible Then
                        If .Cols(n).StyleNew.BackColor <> _BCKCOLOR Then
                            c = n : Exit For
                        End If
                    End If
                Next

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetFirstEntryCol")
        End Try
        Return c
    End Function

    ''' <summary>
    ''' Writes each data row's index, padded to three digits, into srno. Row 7 becomes "007", and
    ''' row 1234 stays "1234" because the padding does not truncate. Row 0 is never touched.
    ''' </summary>
    Private Sub SetGrdSrNos(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            With flx
                For x As Integer = 1 To .Rows.Count - 1
                    .Item(x, "srno") = x.ToString("000")
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNos")
        End Try
    End Sub

    Private Sub AutoGenerations()
        ' The generator returns fields separated by ";": the voucher number, then the bill number,
        ' then an integer that is stored in the form's Tag.
        Dim Nos() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSERIAL, MENU_TYPE, COMPANY_ID, CONN, 0).Split(";")
        If Nos.Length > 0 Then
            GENERATEDBILL = Nos(1) : txt_VucherNo.Text = Nos(0)
            txt_bill.Text = GENERATEDBILL
            ' Integer.Parse throws if the third field is not an integer, and this method has no
            ' Try block to catch it.
            Tag = Integer.Parse(Nos(2))
            Me.Text = "New Sale Order of " & MENU_NAME & " [ Voucher " & Nos(0) & " ]"
            txt_challan.Text = Services.GenerateNewChallan(MENU_TYPE, COMPANY_ID, CONN)
            ' When no new challan number comes back, the bill number is used as the challan.
            If txt_challan.Text.Trim.Length = 0 Then txt_challan.Text = txt_bill.Text
            ' Must run after txt_VucherNo is filled, because it builds its queries from that box.
            ManagePreNextButns()
            ' A valid LR date that is already in the box is kept; any other text is replaced with
            ' today's date in dd/MM/yyyy.
            If Not IsDate(Me.txt_msk_lrdate.Text) Then txt_msk_lrdate.Text = Now.Date.ToString("dd/MM/yyyy")
        Else
            Exceptions("Could not generate Voucher Number at this time." & vbNewLine & "Restart the software and try again.", "AutoGenerations")
        End If
    End Sub

    ''' <summary>
    ''' Makes two EntryExist checks on billmaster: a row with a higher VoucherNo enables Next, and a
    ''' row with a lower one enables Previous. Val turns non-numeric text into 0, so an empty
    ''' voucher box checks VoucherNo &gt; 0.
    ''' </summary>
    Private Sub ManagePreNextButns()
        Dim bvn As Integer = Val(Me.txt_VucherNo.Text)   'nxvn
        Dim avn As Integer = Val(Me.txt_VucherNo.Text)   'pvn
        Dim vho As String = ""
        Try
            If chkbx_moving.Checked Then
                vho = "AcTrnasID=" & Val(Me.txt_Account.Tag) & " AND VoucherNo>" & bvn.ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString
            Else
                vho = "VoucherNo>" & bvn.ToString & " And CoID = " & COMPANY_ID.ToString & " And MenuType = " & MENU_TYPE.ToString
            End If
            If Services.EntryExist("billmaster", vho, CONN, False) > 0 Then
                btn_Next.Enabled = True
                btn_Next.Text = "&Next [Ctrl+PgUp]"
            Else
                ' In edit mode with no later voucher, Next stays enabled and is relabelled New
                ' instead of being disabled.
                If EDIT_MODE Then
                    btn_Next.Enabled = True
                    btn_Next.Text = "&New [Ctrl+PgUp]"
                Else
                    btn_Next.Enabled = False
                    btn_Next.Text = "&Next [Ctrl+PgUp]"
                End If
            End If
            ' The Previous check uses the same account filter as Next, so both buttons agree with
            ' what GetNextVoucherID will find.
            If chkbx_moving.Checked Then
                vho = "AcTrnasID=" & Val(Me.txt_Account.Tag) & " AND VoucherNo<" & avn.ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString
            Else
                vho = "VoucherNo<" & avn.ToString & " And CoID = " & COMPANY_ID.ToString & " And MenuType = " & MENU_TYPE.ToString
            End If
            If Services.EntryExist("billmaster", vho, CONN, False) > 0 Then
                btn_Previous.Enabled = True
            Else
                btn_Previous.Enabled = False
            End If
            If btn_Previous.Enabled Or btn_Next.Enabled Then
            Else
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ManagePreNextButns")
        End Try
    End Sub

    ''' <summary>
    ''' When nextvh is True it finds the smallest VoucherNo above the current one; otherwise it
    ''' finds the largest below it. For example, from 15 with vouchers 12, 18 and 20, Next gives 18
    ''' and Previous gives 12. It returns that row's TrnasID, or 0 when there is no row or an error
    ''' occurs.
    ''' </summary>
    Private Function GetNextVoucherID(Optional ByVal nextvh As Boolean = True) As Integer
        Dim TrID = 0 : Dim NextVhNo As Integer = 0 : Dim SQLx As String = "" : Dim rdr As MySqlDataReader = Nothing
        Try
            If nextvh Then 'NEXT
                If chkbx_moving.Checked Then
                    ' Rows are filtered and ordered by VoucherNo. With the moving box checked,
                    ' only orders of the same account are considered.
                    SQLx = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE AcTrnasID=" & Val(Me.txt_Account.Tag) & " AND VoucherNo>" & Val(Me.txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " ORDER BY VoucherNo LIMIT 1;"
                Else : SQLx = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo>" & Val(Me.txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " ORDER BY VoucherNo LIMIT 1;"
                End If
            Else 'previous
                ' DESC ordering with LIMIT 1 makes the single row the nearest lower voucher.
                If chkbx_moving.Checked Then
                    SQLx = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE  AcTrnasID=" & Val(Me.txt_Account.Tag) & " AND VoucherNo<" & Val(Me.txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                Else
                    SQLx = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo<" & Val(Me.txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID.ToString & " AND MenuType=" & MENU_TYPE.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                End If
            End If
            Using CMD As New MySqlCommand(SQLx, CONN)
                rdr = CMD.ExecuteReader
                While rdr.Read
                    If rdr.HasRows Then
                        If Not rdr.IsDBNull(0) Then
                            ' As a side effect, the found VoucherNo replaces txt_VucherNo.Text.
                            ' When nothing is found, the box keeps its old value.
                            txt_VucherNo.Text = rdr.GetString("VoucherNo")
                            TrID = rdr.GetInt32("TrnasID")
                        End If
                    End If
                End While
            End Using
        Catch ex As Exception
            TrID = 0
            Exceptions(ex.Message, "GetNextVoucherID")
        Finally
            ' The reader is closed whether or not the query failed, because CONN cannot run
            ' another command while a reader is still open on it.
            If Not IsNothing(rdr) Then rdr.Close()
        End Try
        Return TrID
    End Function

    ''' <summary>
    ''' Copies the account name and id of the order with the highest VoucherNo for this company and
    ''' menu type into txt_Account. If no order exists, txt_Account is left unchanged.
    ''' </summary>
    Private Sub SetLastBillParty()
        Dim QRY As String = "" : Dim rdr As MySqlDataReader = Nothing
        Try
            ' With the LEFT JOIN and IFNULL, an order whose account row is missing still returns a
            ' row, with a single space as the name and 0 as the id.
            QRY = "SELECT billmaster.VoucherNo AS VH_NO,IFNULL(accountmaster.AcName, SPACE(1)) AS AC_NAME, IFNULL(accountmaster.TrnasID, 0) AS AC_ID FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) WHERE (billmaster.VoucherNo = (SELECT MAX(billmaster.`VoucherNo`) FROM billmaster WHERE (billmaster.CoID =" & COMPANY_ID.ToString & ") AND (billmaster.MenuType = " & MENU_TYPE.ToString & "))) AND (billmaster.CoID =" & COMPANY_ID.ToString & ") AND (billmaster.MenuType =" & MENU_TYPE.ToString & ");"
            Using CMD As New MySqlCommand(QRY, CONN)
                rdr = CMD.ExecuteReader
                While rdr.Read
                    If rdr.HasRows Then
                        If Not rdr.IsDBNull(0) Then
                            txt_Account.Text = rdr.GetString("AC_NAME")
                            txt_Account.Tag = rdr.GetInt32("AC_ID")
                        End If
                    End If
                End While
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SetLastBillParty")
        Finally
            If Not IsNothing(rdr) Then rdr.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the form's tables, releases the voucher and edit-mode reservations keyed by Tag and
    ''' _DSERIAL, and then drops Services. Errors are ignored without a message, and the Finally
    ''' block closes CONN if it is open.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _SCHEMATBLE.Dispose()
            APP_OPTIONS.Dispose()
            _EPT_DTBLE.Dispose()
            SchemaDataTable.Dispose()
            ' Both release calls go through Services, so they must run before Services is set to
            ' Nothing two lines later.
            Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
            SchemaDataTable.Dispose() : DTBLE_ADDLESS.Dispose() : EvaluatEv = Nothing : Services = Nothing
            Dispose(True) : GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If CONN.State <> ConnectionState.Closed Then CONN.Close()
        End Try
    End Sub

    Private Sub prodcform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every way of closing the form runs the cleanup in CloseMe.
        CloseMe()
    End Sub

    ''' <summary>
    ''' Each shortcut requires an exact set of modifiers and mostly just clicks a button, so the key
    ''' runs the same handler as that button.
    ''' </summary>
    Private Sub prodcform_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then btn_Close.PerformClick() 'F9
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
            If gp_vhlister.Visible Then btnListOK.PerformClick()
        End If 'ESCAPE
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F3 Then
            ' F3 toggles the sub-item lister, but only when REF_ACCOUNT is positive.
            If REF_ACCOUNT > 0 Then ShowSubItemLister(Not gp_vhlister.Visible, 0)
        End If 'F3
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then btn_Refresh.PerformClick() 'F5
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.S Then btn_Save.PerformClick() 'CTRL + S
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.P Then btn_Print.PerformClick() 'CTRL + P
        ' Ctrl+PageUp goes to Next and Ctrl+PageDown goes to Previous, matching the key hints in
        ' btn_Next's label.
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.PageUp Then btn_Next.PerformClick() 'CTRL + PAGEUP
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.PageDown Then btn_Previous.PerformClick() 'CTRL + PAGEDOWN

        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Insert Then btn_copybill.PerformClick() 'CTRL + Insert
        ' Shift+Pause saves the width of each visible flx_Entry column whose UserData is set. The
        ' part of UserData before the first "|" is the id passed as pTrnasID. The success message
        ' shows only when every column was saved.
        If Not e.Control And e.Shift And Not e.Alt And e.KeyCode = Keys.Pause Then
            Dim chIDS() As String = Nothing : Dim isResized As Boolean = False : Dim allResized As Boolean = True
            For X As Integer = 1 To flx_Entry.Cols.Count - 1
                If flx_Entry.Cols(X).Visible Then
                    If Not IsNothing(flx_Entry.Cols(X).UserData) Then
                        chIDS = flx_Entry.Cols(X).UserData.ToString.Split("|") ''-----[EPT_Patch01]
                        ' isResized keeps only the latest column's result, while allResized
                        ' records any failure. If no column has UserData, isResized stays False
                        ' and no message appears.
                        isResized = UpdateEPTColumns(Integer.Parse(chIDS(0)), _eptId, flx_Entry.Cols(X).Width)
                        If Not isResized Then allResized = False
                        chIDS = Nothing
                    End If
                End If
            Next
            If isResized AndAlso allResized Then MessageBox.Show("Column width  resetted successfully.", My.Application.Info.Title & " [EPT Updation]", MessageBoxButtons.OK, MessageBoxIcon.Information)
            chIDS = Nothing
        End If
        ' Ctrl is not checked here, so Alt+Shift+Delete also fires with Ctrl held. The order id
        ' comes from txt_bill.Tag and must be positive.
        If e.Alt And e.Shift And e.KeyCode = Keys.Delete Then
            If Val(txt_bill.Tag) > 0 Then
                ' If CheckTransferVhExisted returns True, deletion stops without a further message
                ' from this code.
                If Services.CheckTransferVhExisted(txt_bill.Tag, 0, CONN, True) Then
                    Exit Sub
                Else
                    If MessageBox.Show("Are you sure you want to remove the Sale Order Bill " & txt_bill.Text & "?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' The order is removed in a fixed chain: the billmaster row, then item set
                        ' 1, then item set 2, then RemoveFromGARRETRA. Each step runs only if the step
                        ' before it returned True. A failure shows the message for that step, and
                        ' the later steps are not attempted.
                        If Services.ExecuteQuery("DELETE FROM billmaster WHERE TrnasID=" & CInt(txt_bill.Tag) & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE, True, CONN) Then
                            If Services.RemoveItemsFromBill(1, txt_bill.Tag, COMPANY_ID, CONN, 0) Then
                                If Services.RemoveItemsFromBill(2, txt_bill.Tag, COMPANY_ID, CONN, 0) Then
                                    If Services.RemoveFromGARRETRA(1, txt_bill.Tag, MENU_TYPE, COMPANY_ID, 0, 0, CONN) Then
                                        ' After a full removal the form clears the voucher and
                                        ' refreshes. It then moves back when
                                        ' BILL_MOVE_SELECTED_ACTION is "MOVE_PREVIOUS" and forward
                                        ' otherwise, and starts a new bill instead when the button
                                        ' for that direction is disabled.
                                        SetVoucherClearance(0)
                                        MessageBox.Show("Sale Order Bill [" & txt_bill.Text & "] has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        RefreshData()
                                        Select Case BILL_MOVE_SELECTED_ACTION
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
            Else
                MessageBox.Show("The Bill reference key is empty or invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Calls a stored procedure to save one column width inside its own transaction, with pScreenW
    ''' always 0. It commits only when ExecuteNonQuery completed and rolls back otherwise. It
    ''' returns True on success.
    ''' </summary>
    Private Function UpdateEPTColumns(ByVal mTransID As Integer, ByVal mMasterTID As Integer, ByVal NewColWidth As Integer) As Boolean
        Dim bool As Boolean = False
        Dim CMD As MySqlCommand = Nothing
        Dim TRN As MySqlTransaction = Nothing
        Try
            Cursor = Cursors.WaitCursor
            CMD = CONN.CreateCommand()
            TRN = CONN.BeginTransaction()
            ' The command timeout is set to the connection's timeout value.
            CMD.CommandTimeout = CONN.ConnectionTimeout
            CMD.CommandType = CommandType.StoredProcedure
            CMD.CommandText = "Update_inputdesign_child_ColWidths"
            CMD.Transaction = TRN
            CMD.Parameters.AddWithValue("pScreenW", 0)
            CMD.Parameters.AddWithValue("pTrnasID", mTransID)
            CMD.Parameters.AddWithValue("pMasterTransID", mMasterTID)
            CMD.Parameters.AddWithValue("pColWidth", NewColWidth)
            CMD.ExecuteNonQuery()
            bool = True
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateEPTColumns # Hidden Call")
        Finally
            If TRN IsNot Nothing Then
                ' bool is set only after ExecuteNonQuery, so any exception leads to a rollback
                ' here.
                If bool Then TRN.Commit() Else TRN.Rollback()
            End If
            If CMD IsNot Nothing Then CMD.Dispose()
            Cursor = Cursors.Default
        End Try
        Return bool
    End Function
End Class
