' Drives the handwork inward bill form: keyboard shortcuts, deleting the current bill, grid column
' typing, row insertion and serial numbering, voucher number generation, previous/next navigation,
' and resetting the form for a new bill. PrepareToNewBill clears the fields and then always ends
' in AutoGenerations, which fetches a new voucher number and calls ManagePreNextButns to
' re-evaluate the navigation buttons. The voucher number shown in txt_VucherNo is the cursor for
' every navigation query, and GetNextVoucherID moves that cursor itself. Me.Tag holds the number
' part returned by the voucher generator and is the key for the reservation releases done on close
' and before a new bill. Every query runs on the shared CONN connection, which CloseMe closes.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers
Imports GARRETRA.Addresses
Imports GARRETRA.Printing
Imports GARRETRA.Options
Imports GARRETRA.Validator
Imports GARRETRA.Users
Imports GARRETRA.CustomDesigns
Imports GARRETRA.CustomDesigns.GridAgents
Imports GARRETRA.CustomDesigns.GridAgents.Agents
Imports GARRETRA.Common
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports PrintSample
Imports GARRETRA.General.Common.SysManage
Partial Public Class hndwinwardform
    Inherits System.Windows.Forms.Form

#Region "Essentials"
  
#End Region

#Region "Form Events"

    ''' <summary>
    ''' Closing the form always goes through CloseMe, so the reservations keyed by Me.Tag are
    ''' released and the connection is closed.
    ''' </summary>
    Private Sub prodcform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub prodcform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each branch tests every modifier exactly, so a chord with an extra modifier, such as
        ' Ctrl+Shift+S, matches no branch and is ignored.
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Return Then
            e.SuppressKeyPress = True ' under Mono its KeyChar 13 made a box send Tab with Ctrl held, bringing the next window forward
            ' Passing the inverse of the current visibility makes Ctrl+Enter toggle the voucher
            ' lister, but only once REF_ACCOUNT is positive.
            If REF_ACCOUNT > 0 Then ShowVoucherLister(Not gp_vhlister.Visible, False, True, "")
        ElseIf Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then
            btn_Close.PerformClick()
            Return
        ElseIf Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
            ' Escape acts only while the lister is open: it takes the selection when selecting is
            ' enabled, otherwise it just hides the lister.
            If gp_vhlister.Visible = True Then
                If ll_select.Enabled Then
                    SelectVhItems()
                Else
                    ShowVoucherLister(False, False, True, "")
                    Return
                End If
            End If
        ElseIf e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.B Then
            BTN_BARCOD.PerformClick()
            Return
        ElseIf Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then
            btn_Refresh.PerformClick()
            Return
        ElseIf e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.S Then
            btn_Save.PerformClick()
            Return
        ElseIf e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.P Then
            'PRINT BILL
            btn_Print.PerformClick()
            Return
        ElseIf e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.PageUp Then
            ' Ctrl+PageUp goes forward and Ctrl+PageDown goes back, matching the "[Ctrl+PgUp]"
            ' caption that ManagePreNextButns puts on the Next button.
            btn_Next.PerformClick()
            Return
        ElseIf e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.PageDown Then
            btn_Previous.PerformClick()
            Return
        ElseIf e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Insert Then
            btn_copybill.PerformClick()
        ElseIf Not e.Control And e.Shift And Not e.Alt And e.KeyCode = Keys.Pause Then
            ' Shift+Pause saves the current width of each visible column that carries UserData,
            ' skipping column 0. The first pipe-separated field of UserData is parsed as the
            ' column's design row ID.
            Dim ColSplits() As String = Nothing
            Dim isReset As Boolean = False
            Dim allReset As Boolean = True
            For ColIndex As Integer = 1 To flx_Entry.Cols.Count - 1
                If flx_Entry.Cols(ColIndex).Visible Then
                    If Not IsNothing(flx_Entry.Cols(ColIndex).UserData) Then
                        ColSplits = flx_Entry.Cols(ColIndex).UserData.ToString.Split("|")
                        isReset = UpdateEPTColumns(Integer.Parse(ColSplits(0)), EPT_ID, flx_Entry.Cols(ColIndex).Width)
                        If Not isReset Then allReset = False
                        ColSplits = Nothing
                    End If
                End If
            Next
            ' isReset holds only the last attempt, so the message needs that attempt and all
            ' earlier ones to succeed. If no visible column had UserData, isReset stays False and
            ' nothing is shown.
            If isReset And allReset Then
                MessageBox.Show("Column width  resetted successfully.", _
                                My.Application.Info.Title & " [EPT Updation]", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ColSplits = Nothing
        ElseIf Not e.Control And e.Shift And e.Alt And e.KeyCode = Keys.Delete Then
            'PRESSED SHIFT+ALT+DELETE TO DELETE THIS BILL
            If Val(txt_bill.Tag) > 0 Then
                Using priv As New Privileges
                    ' Exit Sub inside the Using block still disposes the Privileges object before
                    ' leaving.
                    If Not priv.GetMenuPrivilege(USER_ID, MENU_TYPE, Privileges.ModeEnum.DeleteMode, CONN) Then
                        MessageBox.Show("You don't have any permission to delete this " & _
                                        "Inward Challan.", _
                                        My.Application.Info.Title & " - UM", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End Using
                ' The default button is No, so pressing Enter on the prompt does not delete.
                If MessageBox.Show("Are you sure you want to remove the " & _
                                   "Handwork Inward Bill " & txt_bill.Text & "?", _
                                       My.Application.Info.Title & " - Confirm Delete", _
                                       MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                       MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' The delete action is logged before any rows are removed, so the log entry
                    ' exists even if a later removal step fails.
                    _COMN.WriteActionLog(Me.MdiParent, COMPANY_ID, USER_ID, txt_bill.Tag, MENU_TYPE, _
                                         Common.Enumerations.LogActions.DELETE, CONN, "")
                    ' The four removal steps form a chain: each runs only if the previous one
                    ' returned True, and a failure reports that step and stops. Nothing in this
                    ' handler restores rows that earlier steps have already removed.
                    If Services.ExecuteQuery("DELETE FROM billmaster WHERE TrnasID=" & txt_bill.Tag & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE, True, CONN) Then
                        ' A _WRITE_TABLE of "BTRANS" selects the bill quality items; any other
                        ' value selects the challan ones. IIf evaluates both enum values and
                        ' returns an Object that is converted back to the enum.
                        Dim sRef As RaldaDor.Services.Fetch.RemoveWhatFromBill = IIf(_WRITE_TABLE = "BTRANS",
                                                                            RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_bill,
                                                                            RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_challan)
                        If Services.RemoveItemsFromBill(sRef,
                                                        txt_bill.Tag,
                                                        COMPANY_ID, CONN, 0) Then
                            If Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions,
                                                            txt_bill.Tag,
                                                            COMPANY_ID, CONN, 0) Then
                                If Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PurchaseBill,
                                                            txt_bill.Tag,
                                                            MENU_TYPE, COMPANY_ID, 0, 0, CONN) Then
                                    ' After a successful delete the form is cleared and refreshed,
                                    ' then it moves in the direction stored in
                                    ' BILL_MOVE_SELECTED_ACTION. "MOVE_PREVIOUS" goes back and any
                                    ' other value goes forward. If that direction's button is
                                    ' disabled, a fresh bill is prepared instead.
                                    SetVoucherClearance()
                                    MessageBox.Show("Handwork Inward Bill [" & txt_bill.Text & "] has been removed successfully.", _
                                                    My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    RefreshData()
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
            Else
                MessageBox.Show("The Bill reference key is empty or invalid.", My.Application.Info.Title, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

#End Region
   
#Region "Functions & Routines"

    ''' <summary>
    ''' Joins the values of pfldName from the returned rows into one pipe-delimited string with a
    ''' pipe at each end. For example, rows "A" and "B" give "|A|B|", and no rows give "|". On an
    ''' exception the list built so far is returned.
    ''' </summary>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        Dim cmbList As String = "|"
        Try
            For Each dRow As DataRow In Services.GetColComboList(_WRITE_TABLE, pfldName, CONN, MENU_TYPE).Rows
                cmbList = cmbList & dRow(pfldName).ToString() & "|"
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetColCmbList")
        End Try
        Return cmbList
    End Function

    ''' <summary>
    ''' Only the first three letters of mDType are compared, without regard to case. "int…" maps to
    ''' Integer, "dou…" to Double, "tin…" to Boolean, and anything else to String. So "integer" is
    ''' numeric, but "bigint" or an empty type becomes String.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, _
                                  ByVal mCol As Integer, _
                                  ByVal mDType As String, _
                                  ByVal pDecimals As Integer)
        With flxGrd
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(Integer)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(Double)
                    ' Space followed by Replace builds pDecimals zeros. For example, 2 gives the
                    ' format "0.00", and 0 gives "0." with no decimal places.
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                Case "tin".ToUpper
                    .Cols(mCol).DataType = GetType(Boolean)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).DataType = GetType(String)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Appends a row and makes it current. On flx_Entry each row after the first data row copies
    ''' six identifying columns from the row above. The cursor then lands on cartno when
    ''' SearchColumns reports it, otherwise on desc1. Other grids start at column 1.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim newCell As Integer = 0
        Try
            newCell = flx.Rows.Add.Index
            flx.Row = newCell
            If flx.Name.ToUpper = "flx_Entry".ToUpper Then
                If newCell > 1 Then
                    ' GetDataDisplay copies the formatted text shown in the cell above, not its
                    ' raw stored value.
                    flx(newCell, "desc1") = flx.GetDataDisplay(newCell - 1, "desc1")
                    flx(newCell, "ITEMCODE") = flx.GetDataDisplay(newCell - 1, "ITEMCODE")
                    flx(newCell, "UID") = flx.GetDataDisplay(newCell - 1, "UID")
                    flx(newCell, "JCHALLAN") = flx.GetDataDisplay(newCell - 1, "JCHALLAN")
                    flx(newCell, "PARTY") = flx.GetDataDisplay(newCell - 1, "PARTY")
                    flx(newCell, "PUR_BILL_ID") = flx.GetDataDisplay(newCell - 1, "PUR_BILL_ID")
                End If
                If SearchColumns("cartno") Then
                    flx_Entry.Col = flx_Entry.Cols("cartno").Index
                Else
                    flx_Entry.Col = flx_Entry.Cols("desc1").Index
                End If
            Else
                flx.Col = 1
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            ' Renumbering and the cursor reset sit in Finally, so they run even when copying from
            ' the row above fails.
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Writes a three-digit serial into the "srno" column of every row below the header: row 1 gets
    ''' "001" and row 12 gets "012". From row 1000 on, the serial has four digits. A grid without an
    ''' srno column raises an error that is reported.
    ''' </summary>
    Private Sub SetGrdSrNos(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            With flx
                For Index As Integer = 1 To .Rows.Count - 1
                    .Item(Index, "srno") = Index.ToString("000")
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNos")
        End Try
    End Sub

    ''' <summary>
    ''' The generator's result is split on semicolons: part 0 is the voucher number shown, part 1
    ''' goes to GENERATEDBILL, and part 2 becomes Me.Tag. For example, "15;B15;301" shows voucher 15
    ''' and sets Me.Tag to 301, the key the release calls use later.
    ''' </summary>
    Private Sub AutoGenerations()
        Dim VPARTS() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Bill, _DSERIAL, MENU_TYPE, COMPANY_ID, CONN, 0).Split(";")
        If VPARTS.Length > 0 Then
            GENERATEDBILL = VPARTS(1)
            txt_VucherNo.Text = VPARTS(0)
            Me.Tag = Integer.Parse(VPARTS(2))
            Me.Text = "New Handwork Inward of " & MENU_NAME & " " & "[ Voucher " & VPARTS(0) & " ]"
            txt_challan.Text = Services.GenerateNewChallan(MENU_TYPE, COMPANY_ID, CONN)
            ' When no challan number comes back, the bill number text is used as the challan
            ' number.
            If txt_challan.Text.Trim.Length = 0 Then
                txt_challan.Text = txt_bill.Text
            End If
            ' The navigation buttons must be recomputed after the voucher number changes, because
            ' both queries compare against txt_VucherNo.
            ManagePreNextButns()
            ' The LR date defaults to today in dd/MM/yyyy only when the box does not already hold
            ' a valid date.
            If Not IsDate(txt_msk_lrdate.Text) Then
                txt_msk_lrdate.Text = Now.Date.ToString("dd/MM/yyyy")
            End If
        Else
            Exceptions("Could not generate Voucher Number at this time." & vbCrLf & "Restart the software and try again.", "AutoGenerations")
        End If
    End Sub

    ''' <summary>
    ''' Both bounds come from Val of the shown voucher number, so a non-numeric value counts as 0.
    ''' When chkbx_moving is checked, both counts are limited to the current account. For example,
    ''' with voucher 15 and bills 12 and 18 present, both buttons are enabled. If no higher voucher
    ''' exists, Next stays enabled as "New" in edit mode and is disabled otherwise.
    ''' </summary>
    Private Sub ManagePreNextButns()
        Dim G1LSTVNO As Integer = Val(txt_VucherNo.Text)
        Dim G1FSTVNO As Integer = Val(txt_VucherNo.Text)
        Dim WhereCase As String = ""
        Try
            If chkbx_moving.Checked = True Then
                WhereCase = "AcTrnasID=" & Val(txt_Account.Tag) & " AND VoucherNo>" & G1LSTVNO.ToString & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE
            Else
                WhereCase = "VoucherNo>" & G1LSTVNO.ToString & " And CoID = " & COMPANY_ID & " And MenuType = " & MENU_TYPE
            End If
            If Services.EntryExist("billmaster", WhereCase, CONN, False) > 0 Then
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
                WhereCase = "AcTrnasID=" & Val(txt_Account.Tag) & " AND VoucherNo<" & G1FSTVNO.ToString & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE
            Else
                WhereCase = "VoucherNo<" & G1FSTVNO.ToString & " And CoID = " & COMPANY_ID & " And MenuType = " & MENU_TYPE
            End If
            If Services.EntryExist("billmaster", WhereCase, CONN, False) > 0 Then
                btn_Previous.Enabled = True
            Else
                btn_Previous.Enabled = False
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ManagePreNextButns")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the TrnasID of the adjacent bill and, as a side effect, writes that bill's voucher
    ''' number into txt_VucherNo. If no bill is found or an error occurs, it returns 0; with no row
    ''' the text box is left unchanged.
    ''' </summary>
    Private Function GetNextVoucherID(Optional ByVal nextvh As Boolean = True) As Integer
        Dim TRANSID As Integer = 0
        Dim QRY As Integer = 0
        Dim SQLCmd As String = ""
        Dim nextvchrReader As MySqlDataReader = Nothing
        Try
            ' The search takes the lowest of the higher voucher numbers (or the highest of the
            ' lower ones).
            If nextvh Then
                If chkbx_moving.Checked = True Then
                    SQLCmd = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE AcTrnasID=" & Val(txt_Account.Tag) & " AND VoucherNo>" & _
                        Val(txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE & " ORDER BY VoucherNo LIMIT 1;"
                Else
                    SQLCmd = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo>" & Val(txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE & " ORDER BY VoucherNo LIMIT 1;"
                End If
            Else
                If chkbx_moving.Checked = True Then
                    SQLCmd = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE  AcTrnasID=" & Val(txt_Account.Tag) & " AND VoucherNo<" & _
                        Val(txt_VucherNo.Text).ToString & " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE & " ORDER BY VoucherNo DESC LIMIT 1;"
                Else
                    SQLCmd = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo<" & Val(txt_VucherNo.Text).ToString & _
                        " AND CoID=" & COMPANY_ID & " AND MenuType=" & MENU_TYPE & " ORDER BY VoucherNo DESC LIMIT 1;"
                End If
            End If
            ' For example, at voucher 15 with bills 12, 14 and 18 present, moving forward picks 18
            ' and moving back picks 14.
            Using cmd As New MySqlCommand(SQLCmd, CONN)
                nextvchrReader = cmd.ExecuteReader()
                While nextvchrReader.Read()
                    If nextvchrReader.HasRows Then
                        If Not nextvchrReader.IsDBNull(0) Then
                            txt_VucherNo.Text = nextvchrReader.GetString("VoucherNo")
                            TRANSID = nextvchrReader.GetInt32("TrnasID")
                        End If
                    End If
                End While
            End Using
        Catch ex As Exception
            TRANSID = 0
            Exceptions(ex.Message, "GetNextVoucherID")
        Finally
            ' The reader is closed in Finally even when ExecuteReader or a read throws; the
            ' command itself is disposed by its Using block.
            If Not IsNothing(nextvchrReader) Then nextvchrReader.Close()
        End Try
        Return TRANSID
    End Function

    ''' <summary>
    ''' Loads the party of the bill with the highest voucher number in this company and menu. The
    ''' LEFT JOIN keeps a bill whose account is missing; it yields a single-space name and ID 0. If
    ''' several bills share that number, the last row read wins. If there are no bills, the fields
    ''' stay as they are.
    ''' </summary>
    Private Sub SetLastBillParty()
        Dim SQLCmd As String = ""
        Dim qryReader As MySqlDataReader = Nothing
        Try
            SQLCmd = "SELECT billmaster.VoucherNo AS VH_NO,IFNULL(accountmaster.AcName, SPACE(1)) AS AC_NAME, " & _
                     "IFNULL(accountmaster.TrnasID, 0) AS AC_ID " & _
                     "FROM billmaster LEFT OUTER JOIN " & _
                     "accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " & _
                     "WHERE (billmaster.VoucherNo = (SELECT MAX(billmaster.`VoucherNo`) FROM billmaster WHERE " & _
                     "(billmaster.CoID =" & COMPANY_ID & ") AND (billmaster.MenuType = " & MENU_TYPE & "))) AND (billmaster.CoID =" & _
                     COMPANY_ID & ") AND (billmaster.MenuType =" & MENU_TYPE & ");"
            Using cmd As New MySqlCommand(SQLCmd, CONN)
                qryReader = cmd.ExecuteReader()
                While qryReader.Read()
                    If qryReader.HasRows Then
                        If Not qryReader.IsDBNull(0) Then
                            txt_Account.Text = qryReader.GetString("AC_NAME")
                            txt_Account.Tag = qryReader.GetInt32("AC_ID")
                        End If
                    End If
                End While
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "SetLastBillParty")
        Finally
            If Not IsNothing(qryReader) Then
                qryReader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Both releases use Me.Tag, Services and CONN, so they must run before Services is cleared and
    ''' the connection is closed. Any exception is swallowed, but the connection is still closed in
    ''' Finally.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
            _COMN = Nothing
            DTBLE_ADDLESS.Dispose()
            EvaluatEv = Nothing
            Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If CONN.State <> ConnectionState.Closed Then CONN.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sends screen width 0, the column's design ID, the master ID and the new width to the stored
    ''' procedure within one transaction on CONN. Returns True only when the call completed without
    ''' an exception.
    ''' </summary>
    Private Function UpdateEPTColumns(ByVal mTransID As Integer, _
                                      ByVal mMasterTID As Integer, _
                                      ByVal NewColWidth As Integer) As Boolean
        Dim retBool As Boolean = False
        Dim Cmd As MySqlCommand = Nothing
        Dim Trans As MySqlTransaction = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            Cmd = CONN.CreateCommand
            Trans = CONN.BeginTransaction
            ' The command timeout is set to the connection's timeout value.
            Cmd.CommandTimeout = CONN.ConnectionTimeout
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = "Update_inputdesign_child_ColWidths"
            Cmd.Transaction = Trans
            Cmd.Parameters.AddWithValue("pScreenW", 0)
            Cmd.Parameters.AddWithValue("pTrnasID", mTransID)
            Cmd.Parameters.AddWithValue("pMasterTransID", mMasterTID)
            Cmd.Parameters.AddWithValue("pColWidth", NewColWidth)
            'Execute the stored procedure
            Cmd.ExecuteNonQuery()
            retBool = True
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateEPTColumns # Hidden Call")
        Finally
            ' Commits only when the procedure succeeded and rolls back otherwise.
            If Trans IsNot Nothing Then
                If retBool Then Trans.Commit() Else Trans.Rollback()
            End If
            If Cmd IsNot Nothing Then Cmd.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return retBool
    End Function

    ''' <summary>
    ''' EDIT_MODE is cleared first, so that ManagePreNextButns, reached through AutoGenerations,
    ''' treats the form as a new bill. The old reservations are released while Me.Tag still holds
    ''' the previous key, before AutoGenerations replaces it. AutoGenerations runs in Finally, so a
    ''' voucher number is generated even if an earlier step fails.
    ''' </summary>
    Private Sub PrepareToNewBill(ByVal prepeatParty As Boolean)
        Try
            EDIT_MODE = False

            Services.ReleaseVoucherReservation(Me.Tag, _DSERIAL, CONN)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSERIAL, MENU_TYPE, CONN)
            txt_bill.Tag = 0 : txt_bill.Text = ""
            txt_challan.Text = ""
            ' Cutting the grids to the header row first discards every old data row. Growing them
            ' back to two rows later then gives one blank entry row.
            flx_Entry.Rows.Count = 1
            flx_AddLess.Rows.Count = 1
            ' The single row of each totals grid is blanked cell by cell.
            For Index As Integer = 0 To flx_ETotals.Cols.Count - 1
                flx_ETotals.Item(0, Index) = ""
            Next
            For Index As Integer = 0 To flx_AlTotal.Cols.Count - 1
                flx_AlTotal.Item(0, Index) = ""
            Next
            ' The net amount resets to zero in the company's decimal format.
            txt_netamt.Text = 0.ToString(COMPANY_DESIMALS_FORMAT)
            PARTY_TDS_PERC = 0
            txt_lrno.Clear() : txt_case_no.Clear() : _
            txt_weight.Text = 0 : txt_freight.Text = 0 : _
            txt_cases.Text = 0 : _
            txt_dhara.Text = 0 : _
            txt_pdays.Text = 0 : txt_remarks.Clear()

            ' When the party is not repeated, the account, broker, haste, transport, delivery,
            ' discount and destination are cleared. Otherwise the party of the latest bill is
            ' loaded again through SetLastBillParty.
            If Not prepeatParty Then
                txt_Account.Clear() : txt_Account.Tag = 0 : _
                chkbx_moving.Checked = False : chkbx_moving.Enabled = False : _
                txt_broker.Clear() : txt_broker.Tag = 0 : _
                cmb_haste.Text = "" : cmb_haste.Tag = 0 : _
                cmb_transport.Text = "" : cmb_transport.Tag = 0 : _
                txt_delivto.Clear() : txt_delivto.Tag = 0 : _
                _DISC_PERC = 0 : txt_desti.Clear()
            Else
                SetLastBillParty()
            End If
            flx_Entry.Rows.Count = 2 : flx_AddLess.Rows.Count = 2
            ' The company option TR_PROD_MNU_EDIT decides the starting field: "1" focuses the main
            ' account box, and any other value focuses the party account.
            Using settings As New GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
                If settings.TR_PROD_MNU_EDIT = "1" Then
                    txt_MainAc.Focus()
                Else
                    txt_Account.Focus()
                End If
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToNewBill")
        Finally
            AutoGenerations()
        End Try
    End Sub
#End Region
End Class
