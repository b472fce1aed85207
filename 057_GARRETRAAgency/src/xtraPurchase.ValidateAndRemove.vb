' Supports a grid of purchase bills: it counts the bills entered on a chosen date, checks each
' cell of a row before dispatch details are taken, and deletes bills together with their linked
' rows. Pressing Return in the entry-date box, or deleting a saved bill, runs SetBillCount, which
' reloads _OLDBILL and relabels the old-bills button. F3 on a row runs ValidateEntries over every
' column, then opens the dispatch dialog and copies its first result row back into the grid before
' RefreshData reloads _TRANPOTS. Shift+Delete runs RemoveRow, which must call IsPaymentVoucherMade
' first because that call sets the shared _pendingSlipID that RemoveRow later deletes.
Imports RaldaDor.Services
Imports GARRETRA.Validators
Imports DevExpress.XtraEditors

Partial Public Class xtraPurchase
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Reloads _OLDBILL with every bill of the current _MENUTYPE whose CreatedOn equals the date in
    ''' msktxt_EDate, then uses the row count to label and enable the old-bills button. Any failure,
    ''' including date text that Date.Parse rejects, only shows a message and leaves the button as
    ''' it was.
    ''' </summary>
    Private Sub SetBillCount()
        Dim Query As String = ""
        Dim nTotal As Integer = 0
        Try
            _OLDBILL.Clear()
            _OLDBILL.Tables.Clear()
            ' The entry-date text is parsed with the current culture and rewritten as yyyy/MM/dd
            ' for the SQL literal. LEFT joins keep a bill even when its customer or supplier
            ' account is missing, and each name is built as "name [code]".
            Query = "SELECT billmaster.TrnasID AS BILID,concat(cust.AcName,' [',cust.accode,']') as CUST,concat(supp.AcName,' [',supp.accode,']') as SUPP,billmaster.Bill AS BNO,billmaster.BillDate AS BDT,billmaster.NetAmount AS AMT " &
                    "FROM billmaster LEFT OUTER JOIN `accountmaster` supp ON (billmaster.mnuAcTransID = supp.TrnasID) " &
                    "LEFT OUTER JOIN `accountmaster` cust ON (billmaster.AcTrnasID = cust.TrnasID) WHERE (billmaster.MenuType = " & _MENUTYPE & ") " &
                    "AND (billmaster.CreatedOn = '" & Date.Parse(msktxt_EDate.Text).ToString("yyyy/MM/dd") & "');"
            _OLDBILL = _Services.ExecuteQuery(Query, _CONN)


            ' With 3 rows the button reads "3 bill(s) available [Ctrl+B]"; with 0 it is disabled.
            ' If the result has no table, Tables(0) throws and the Catch shows the error.
            nTotal = _OLDBILL.Tables(0).Rows.Count
            If nTotal > 0 Then
                btnoldbills.Text = nTotal.ToString & " bill(s) available [Ctrl+B]"
                btnoldbills.Enabled = True
            Else
                btnoldbills.Enabled = False
                btnoldbills.Text = "No bills available"
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetBillCount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub msktxt_EDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles msktxt_EDate.KeyPress
        ' Only Return acts; other keys type into the masked box as usual.
        If Asc(e.KeyChar) = Keys.Return Then
            If IsDate(msktxt_EDate.Text) Then
                SetBillCount()
            Else
                XtraMessageBox.Show(msktxt_EDate.Text & " is not a valid date or date format.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' An invalid date is replaced with today, and the bill count is refreshed for it.
                msktxt_EDate.Text = Now.Date.ToString("dd/MM/yyyy")
                SetBillCount()
            End If
            ' Runs after both the valid and the replaced-date branch, so Return always moves focus
            ' to the next control in tab order.
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub flxEntry_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxEntry.BeforeEdit
        With flxEntry
            ' A cell drawn with the _BCKCOLOR back colour is locked. The exception tests the
            ' grid's current column (flxEntry.Col), not e.Col, so only edits made while the
            ' voucher column is current get through.
            If .GetCellRange(e.Row, e.Col).StyleDisplay.BackColor = _BCKCOLOR Then
                If flxEntry.Col <> flxcols.vhno Then e.Cancel = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Replaces _TRANPOTS with a fresh transporter table from the service. SetDispatchDetails calls
    ''' this after the dispatch dialog closes, so the next dialog gets the current list.
    ''' </summary>
    Private Sub RefreshData()
        _TRANPOTS.Reset()
        _TRANPOTS.Clear()
        _TRANPOTS = _Services.GetTransporterMaster(_CONN).Tables(0)
    End Sub


    ''' <summary>
    ''' Checks one cell. It returns True when the column is hidden or is not one of the checked
    ''' columns. On failure it returns False and sets pFocusColIndex to the failing column, which
    ''' the caller uses to move the grid cursor. If an exception occurs, it returns False but leaves
    ''' pFocusColIndex unchanged.
    ''' </summary>
    Private Function ValidateEntries(ByVal pRowIndex As Integer, ByVal pColIndex As Integer, ByRef pFocusColIndex As Integer) As Boolean
        ValidateEntries = True

        Try
            With flxEntry
                If .Cols.Item(pColIndex).Visible = True Then
                    Select Case pColIndex
                        Case flxcols.cust
                            ' Val of a blank or non-numeric id gives 0, so a row with no custid
                            ' fails even when the name cell has text.
                            If Val(.GetDataDisplay(pRowIndex, flxcols.custid)) = 0 Then
                                ValidateEntries = False
                                XtraMessageBox.Show("Customer not valid. Select a valid customer.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                pFocusColIndex = pColIndex
                            End If
                        Case flxcols.supp
                            If Val(.GetDataDisplay(pRowIndex, flxcols.suppid)) = 0 Then
                                ValidateEntries = False
                                XtraMessageBox.Show("Supplier not valid. Select a valid supplier.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                pFocusColIndex = pColIndex
                            End If

                        Case flxcols.bill
                            Dim pbill As String = .GetDataDisplay(pRowIndex, flxcols.bill)
                            Dim nbillid As Integer = Val(.GetDataDisplay(pRowIndex, flxcols.billid))
                            Dim nsuppid As Integer = Val(.GetDataDisplay(pRowIndex, flxcols.suppid))
                            Dim nrowid As Integer = 0

                            ' A bill number made only of spaces counts as empty.
                            If pbill.Trim.Length = 0 Then
                                ValidateEntries = False
                                XtraMessageBox.Show("Bill number should be provided.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                pFocusColIndex = pColIndex
                                Exit Function
                            Else
                                ' A duplicate is the same bill text from the same supplier in
                                ' another billmaster row; TrnasID<>nbillid keeps the row from
                                ' matching itself. Backslashes and single quotes are doubled to
                                ' stay inside the literal, so A'1 is sent as 'A''1'. A non-zero
                                ' result is treated as the clashing bill's id and handed to
                                ' GetDuplicateBill, which shows the details.
                                nrowid = _Services.EntryExist("billmaster", "MenuType=10001 and bill='" & Replace(Replace(pbill, "\", "\\"), "'", "''") & "' AND TrnasID<>" & nbillid & " AND mnuAcTransID=" & nsuppid, _CONN, False)
                                If nrowid <> 0 Then
                                    ValidateEntries = False
                                    pFocusColIndex = pColIndex
                                    GetDuplicateBill(nrowid)
                                    Exit Function
                                End If
                            End If

                        Case flxcols.vhno
                            Dim pbill As String = .GetDataDisplay(pRowIndex, flxcols.vhno)
                            Dim nbillid As Integer = Val(.GetDataDisplay(pRowIndex, flxcols.billid))
                            Dim ncompanyid As Integer = Val(.GetDataDisplay(pRowIndex, flxcols.comid))
                            Dim nrowid As Integer = 0

                            ' Voucher numbers are unique per company (CoID), not per supplier. A
                            ' blank voucher is checked like any other text, so it clashes only
                            ' with another blank voucher in the same company.
                            nrowid = _Services.EntryExist("billmaster", "MenuType=10001 and voucherno='" & Replace(Replace(pbill, "\", "\\"), "'", "''") & "' AND TrnasID<>" & nbillid & " AND CoID=" & ncompanyid, _CONN, False)
                            If nrowid <> 0 Then
                                ValidateEntries = False
                                XtraMessageBox.Show("Voucher number already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                pFocusColIndex = pColIndex
                                Exit Function
                            End If
                        Case flxcols.bdt
                            Dim ncompanyid As Integer = Val(.GetDataDisplay(pRowIndex, flxcols.comid))
                            ' The date rules come entirely from _Validator with the row's company
                            ' id. No message is shown here, and SendKeys sends a literal "D"
                            ' keystroke to the focused control.
                            If _Validator.ValidateTrasactionDate(.GetDataDisplay(pRowIndex, flxcols.bdt), ncompanyid, _CONN, 0, False, False, True) = False Then
                                ValidateEntries = False
                                pFocusColIndex = pColIndex
                                SendKeys.Send("D")
                                Exit Function
                            End If
                        Case flxcols.amt
                            ' Val("") is 0, so both a blank and a negative amount fail.
                            If Val(.GetDataDisplay(pRowIndex, flxcols.amt)) <= 0 Then
                                ValidateEntries = False
                                XtraMessageBox.Show("Invalid bill amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                pFocusColIndex = pColIndex
                                Exit Function
                            End If
                    End Select
                End If
            End With
        Catch ex As Exception
            ValidateEntries = False
            XtraMessageBox.Show("[ValidateEntries]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Looks up the clashing bill by id, together with its company and customer names, and shows
    ''' them in one message. If no row comes back, nothing is shown. The Catch message carries the
    ''' [ValidateEntries] tag, not this method's name.
    ''' </summary>
    Private Sub GetDuplicateBill(ByVal pbillid As Integer)
        Dim Query As String = ""
        Dim dT As New DataTable
        Dim pDupmessge As String = "Duplicate supplier bill number found. Details are below: " & vbCrLf & vbCrLf

        Try
            ' ifnull(..., space(1)) gives a single space when the bill has no customer, so the
            ' message line is never built from a null.
            Query = "select billmaster.trnasid as id,companymaster.coname as com,billmaster.voucherno as vhno,billmaster.bill as bno" &
                    ",billmaster.billdate as bdt,billmaster.createdon as edt,ifnull(accountmaster.acname,space(1)) as cust,billmaster.upd" &
                    " from billmaster left join companymaster on (billmaster.coid = companymaster.trnasid) left join accountmaster on (accountmaster.trnasid = billmaster.actrnasid) where (billmaster.trnasid =" & pbillid & ");"
            dT = _Services.ExecuteQuery(Query, _CONN).Tables(0)
            If dT.Rows.Count > 0 Then
                pDupmessge &= "Company : " & dT.Rows(0).Item("COM") & vbCrLf
                pDupmessge &= "Customer : " & dT.Rows(0).Item("cust") & vbCrLf
                pDupmessge &= "Voucher : " & dT.Rows(0).Item("VHNO") & vbCrLf
                ' A null BillDate or CreatedOn makes Date.Parse throw, and the Catch shows the
                ' error instead of the details.
                pDupmessge &= "Bill Date : " & Date.Parse(dT.Rows(0).Item("BDT")).ToString("dd/MM/yyyy") & vbCrLf
                pDupmessge &= "Entry Date : " & Date.Parse(dT.Rows(0).Item("EDT")).ToString("dd/MM/yyyy") & vbCrLf
                ' upd of 0 is shown as PENDING; any other numeric value is shown as PAID.
                pDupmessge &= "Status : " & IIf(Val(dT.Rows(0).Item("upd")) = 0, "PENDING", "PAID") & vbCrLf & vbCrLf
                pDupmessge &= "You can't use this bill number as new."
                XtraMessageBox.Show(pDupmessge, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateEntries]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dT.Dispose()
        End Try
    End Sub

    Private Sub flxEntry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flxEntry.KeyDown
        ' F3 and Insert act only with no modifier held, and Delete acts only with Shift alone, so
        ' Ctrl+Delete or a plain Delete does nothing here.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F3 Then
                SetDispatchDetails(flxEntry.Row)

            ElseIf e.KeyCode = Keys.Insert Then
                InsertNewRowAtLast()

            End If
        ElseIf e.Control = False And e.Shift = True And e.Alt = False Then
            If e.KeyCode = Keys.Delete Then
                RemoveRow()

            End If
        End If
    End Sub

    ''' <summary>
    ''' A row whose billid is 0 has never been saved and is only removed from the grid after
    ''' confirmation. A saved bill is refused when its paid cell is above 0 or when
    ''' IsPaymentVoucherMade returns True. Otherwise the confirmation defaults to No, and the
    ''' database rows are deleted before the grid row is removed.
    ''' </summary>
    Private Sub RemoveRow()
        Dim nID As Integer = 0
        Try

            With flxEntry
                nID = Val(.GetDataDisplay(.Row, flxcols.billid))
                If nID <> 0 Then
                    If Val(.GetDataDisplay(.Row, flxcols.paid)) > 0 Then
                        XtraMessageBox.Show("You can't delete this voucher. This bill has been paid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' This call also resets and possibly sets _pendingSlipID, which the delete
                    ' below reads, so it must run before the confirmation.
                    If IsPaymentVoucherMade(nID) = True Then
                        XtraMessageBox.Show("You can't delete this bill. A part payment entry laying with this bill." & vbCrLf & _
                                        "If you want to delete, delete payment vouchers of this bill first.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    If XtraMessageBox.Show("Are you sure you want to delete this bill?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Dim Query As String = ""
                        ' A slip with no payment entry found by IsPaymentVoucherMade is deleted,
                        ' together with its lines, only once the user has confirmed.
                        If _pendingSlipID <> 0 Then
                            Query = "delete from recdtrn_ag where TrnasID=" & _pendingSlipID & ";" & vbCrLf &
                                        "delete from recdtrn_trans_ag where SlipID=" & _pendingSlipID & ";"
                            ' If the slip delete fails, the method stops before the bill is
                            ' touched.
                            If Not _Services.ExecuteQuery(Query, True, _CONN) Then Exit Sub
                        End If
                        Query = "delete from billmaster where (TrnasID=" & nID & ");"
                        ' The billmaster row goes first, then the garretra_agency rows for this
                        ' bill and menu type. If the second delete fails, the grid row stays and
                        ' no message is shown.
                        If _Services.ExecuteQuery(Query, True, _CONN) Then
                            Query = "delete from garretra_agency where (BILLID=" & nID & ") and (MENUTYPE=" & _MENUTYPE & ");"
                            If _Services.ExecuteQuery(Query, True, _CONN) Then
                                XtraMessageBox.Show("Bill has been deleted successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                .Rows.Remove(.Row)
                                ' Recounts after the grid row is gone, so the old-bills button
                                ' reflects the delete.
                                SetBillCount()
                            End If
                        End If
                    End If
                Else
                    If XtraMessageBox.Show("Are you sure you want to delete this row?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        .Rows.Remove(.Row)
                    End If
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[RemoveRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Written only by IsPaymentVoucherMade and read only by RemoveRow. It is never cleared after
    ''' use, but it is reset to 0 on each check, so a stale slip id cannot reach a later delete.
    ''' </summary>
    Private _pendingSlipID As Integer = 0

    ''' <summary>
    ''' Returns True when the bill's first linked slip has a blocking agency entry, and False when
    ''' there is no slip or the slip has no such entry.
    ''' </summary>
    Private Function IsPaymentVoucherMade(ByVal pbillid As Integer) As Boolean
        Dim flag As Boolean = False
        Dim Query As String = ""
        Dim dT As New DataTable
        Dim nslipid As Integer = 0

        Try
            _pendingSlipID = 0
            ' The bill id is compared as text against the Broker column, and limit 1 means only
            ' the first matching slip is examined.
            Query = "select * from recdtrn_trans_ag where (Broker='" & pbillid & "') limit 1;"
            dT = _Services.ExecuteQuery(Query, _CONN).Tables(0)
            If dT.Rows.Count > 0 Then
                nslipid = Val(dT.Rows(0).Item("slipid"))
                ' The slip blocks deletion only if it has an entry of menu type 3001 or 3002 in
                ' garretra_agency.
                Query = "select * from garretra_agency where (BillID='" & nslipid & "') and (MenuType between 3001 and 3002) limit 1;"

                ' Reset drops the first table's rows and schema before the variable is pointed at
                ' the second result.
                dT.Reset()
                dT = _Services.ExecuteQuery(Query, _CONN).Tables(0)
                If dT.Rows.Count > 0 Then
                    flag = True
                Else
                    ' A slip with no such entry is remembered here and deleted, together with its
                    ' lines, by RemoveRow after the user confirms the bill delete.
                    _pendingSlipID = nslipid
                    flag = False
                End If
            End If
        Catch ex As Exception
            ' Any error returns True, so the caller does not go on to the delete prompt after the
            ' error message.
            flag = True
            XtraMessageBox.Show("[IsPaymentVoucherMade]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dT.Dispose()
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Row 0 and below are skipped. Every column from 1 onward is validated first, and the first
    ''' failure moves the grid to the failing column and exits with False. The Finally block still
    ''' restores the cursor on that exit. The method returns True only when the dialog returns at
    ''' least one row.
    ''' </summary>
    Private Function SetDispatchDetails(ByVal rowIndex As Integer) As Boolean
        Dim flag As Boolean = False
        Dim dT As DataTable
        Dim nDispatched As Integer = 0
        Dim ncol As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            If rowIndex > 0 Then
                For nColumn As Integer = 1 To flxEntry.Cols.Count - 1
                    If ValidateEntries(rowIndex, nColumn, ncol) = False Then
                        flxEntry.Col = ncol
                        Exit Function
                    End If
                Next
                nDispatched = 0
                Dim frmDis As New xtradispatch
                ' The row's current dispatch values seed the dialog. A blank LR date or bill date
                ' makes Date.Parse throw, and the Catch reports it before the dialog opens.
                dT = frmDis.xShow(Me.MdiParent, flxEntry.GetDataDisplay(rowIndex, flxcols.tranport), flxEntry.GetDataDisplay(rowIndex, flxcols.remark), nDispatched, flxEntry.GetDataDisplay(rowIndex, flxcols.terms), _TRANPOTS, flxEntry.GetDataDisplay(rowIndex, flxcols.item), flxEntry.GetDataDisplay(rowIndex, flxcols.desti), Date.Parse(flxEntry.GetDataDisplay(rowIndex, flxcols.lrdt)), Val(flxEntry.GetDataDisplay(rowIndex, flxcols.disSaved)), flxEntry.GetDataDisplay(rowIndex, flxcols.lrno), flxEntry.GetDataDisplay(rowIndex, flxcols.cases), flxEntry.GetDataDisplay(rowIndex, flxcols.dhara), Val(flxEntry.GetDataDisplay(rowIndex, flxcols.sDays)), Date.Parse(flxEntry.GetDataDisplay(rowIndex, flxcols.bdt)), Val(flxEntry.GetDataDisplay(rowIndex, flxcols.signrecd)).ToString, _CONN)
                ' disSaved is set to 1 as soon as the dialog closes, even when it returns nothing.
                flxEntry.Item(rowIndex, flxcols.disSaved) = 1
                If Not IsNothing(dT) Then
                    If dT.Rows.Count > 0 Then
                        With flxEntry
                            .Item(rowIndex, flxcols.lrno) = dT.Rows(0).Item("LRNO")
                            ' The LR date is written back as yyyy/MM/dd text; the other fields are
                            ' copied unchanged from the first returned row.
                            .Item(rowIndex, flxcols.lrdt) = Date.Parse(dT.Rows(0).Item("LRDT")).ToString("yyyy/MM/dd")
                            .Item(rowIndex, flxcols.tranport) = dT.Rows(0).Item("TRANSPO")
                            .Item(rowIndex, flxcols.cases) = dT.Rows(0).Item("CASES")
                            .Item(rowIndex, flxcols.item) = dT.Rows(0).Item("ITEM")
                            .Item(rowIndex, flxcols.desti) = dT.Rows(0).Item("DESTI")
                            .Item(rowIndex, flxcols.terms) = dT.Rows(0).Item("TERMS")
                            .Item(rowIndex, flxcols.remark) = dT.Rows(0).Item("REMARK")
                            .Item(rowIndex, flxcols.dhara) = dT.Rows(0).Item("DHARA")
                            .Item(rowIndex, flxcols.sDays) = dT.Rows(0).Item("SDAYS")
                            .Item(rowIndex, flxcols.duedate) = dT.Rows(0).Item("DUEDATE")
                            .Item(rowIndex, flxcols.signrecd) = dT.Rows(0).Item("SIGNRECD")
                        End With
                        flag = True
                    End If
                End If
                ' Runs whether or not the dialog returned data.
                RefreshData()
            End If
        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[SetDispatchDetails]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return flag
    End Function

    Private Sub txtbilldt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtbilldt.Enter
        ' Moves the caret to the start of the bill-date box each time it gains focus.
        SendKeys.Send("{HOME}")
    End Sub

End Class
