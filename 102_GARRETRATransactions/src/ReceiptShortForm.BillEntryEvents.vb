' Handles edits in the bills grid of the receipt form: it resolves a typed bill number to a bill,
' fills the row from it, and moves focus to the next field. AfterEdit branches on the edited
' column. A bill-number edit searches sale bills or opens a picker list, then fills the row and
' calls GetBillInfo and CheckEptSinglePost. The other columns recompute the balance or update
' stored flags. The bill number captured in StartEdit is read back in AfterEdit, so StartEdit must
' fire before AfterEdit for the same cell.
Imports GARRETRA.Listers
Imports System.Data.SqlClient
Imports GARRETRA.Framework.validater
Imports C1.Win.C1FlexGrid
Imports MIVOTOR

Partial Public Class ReceiptShortForm
    Inherits System.Windows.Forms.Form

#Region "Events"
    ''' <summary>
    ''' Bill number as it was when editing of the bno cell began. It is put back when a row that
    ''' already has a trid gets a new number, so a saved row keeps its bill.
    ''' </summary>
    Private _bnoBeforeEdit As String = ""

    ''' <summary>
    ''' Runs before AfterEdit and records the old value, but only when the bno column is the one
    ''' being edited.
    ''' </summary>
    Private Sub flx_bills_entries_StartEditBno(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_bills_entries.StartEdit
        If e.Col = fcolbills.bno Then _bnoBeforeEdit = flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno)
    End Sub

    ''' <summary>
    ''' Dispatches on the edited column. Each branch fills cells of the edited row and then sets the
    ''' grid's current column, or moves focus to the receipt-entry grid, so entry can continue.
    ''' </summary>
    Private Sub flx_child_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_bills_entries.AfterEdit
        Dim DT_Bill As New DataTable
        Dim showAllBills As Boolean = False

        ' The company option is read on every edit, whatever the column, and it decides whether
        ' the bill search also returns bills of grouped companies.
        Try
            'get option for bill selelection
            Using GetOption As New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")
                ' Only the exact string "1" enables it; any other value, including blank, leaves
                ' showAllBills False.
                showAllBills = GetOption.CO_SHWALL_GRPCO_BILLS = "1"
            End Using
            If e.Col = fcolbills.bno Then

                ' A blank bill number or "0" goes to the Else branch, which opens the customer
                ' bill list instead of searching by number.
                If flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno).Trim.Length > 0 AndAlso flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno) <> "0" Then

                    ' A number already used on another row is rejected further down, by clearing
                    ' bno and Billid and returning before any search.
                    If CheckDuplicateBill(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno), e.Row) = False Then
                        ' This first search is limited to the row's party id; Val gives 0 for a
                        ' blank party cell.
                        DT_Bill = Services.SearchBill(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno), RaldaDor.Services.Fetch.BillTypes.SaleBill, _coid, conn, showAllBills, False, Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.partyid)), True, False).Tables(0)
                        ' With no match for the party, a second search finds out whether the bill
                        ' exists at all, so the message can name its owner.
                        If DT_Bill.Rows.Count = 0 Then
                            Dim Dt_BillCancel As New DataTable
                            Try
                                ' This search passes 0 for the party, and the sixth argument is
                                ' True only when the row has a non-zero party id.
                                Dt_BillCancel = Services.SearchBill(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno), RaldaDor.Services.Fetch.BillTypes.SaleBill, _coid, conn, showAllBills, Not Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.partyid)) = 0, 0, True, False).Tables(0)
                                If Dt_BillCancel.Rows.Count = 0 Then
                                    MessageBox.Show("Referred Bill does not exist or cleared. ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                    ' Neither search found the bill, so the number and its linked
                                    ' ids are cleared and the user must enter another.
                                    flx_bills_entries(e.Row, fcolbills.bno) = ""
                                    flx_bills_entries(e.Row, fcolbills.Billid) = 0
                                    flx_bills_entries(e.Row, fcolbills.voucher) = 0
                                    flx_bills_entries(e.Row, fcolbills.menutype) = 0
                                    flx_bills_entries(e.Row, fcolbills.bremark) = ""
                                Else
                                    ' The bill exists under another account; the row is left as
                                    ' typed and only the owning account name and code are shown.
                                    MessageBox.Show("Could not found Bill, " & flx_bills_entries(e.Row, fcolbills.bno) & " in " & flx_bills_entries(e.Row, fcolbills.party) & "." & vbCrLf & "This Bill, " & flx_bills_entries(e.Row, fcolbills.bno) & " belongs to " & Dt_BillCancel.Rows(0).Item("AcName") & " [" & Dt_BillCancel.Rows(0).Item("accode") & "]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                                End If

                            Catch ex As Exception
                                Exceptions(ex.Message, "...Could not found Bill")
                            Finally
                                Dt_BillCancel.Dispose()
                            End Try
                        ElseIf DT_Bill.Rows.Count > 1 Then
                            ' Several matches for the number: the user picks from a bill-number
                            ' list limited to active receivable bills of this year.
                            Dim DT_final As New DataTable
                            Dim lst As New accountLister.listerfrm
                            Try

                                DT_final = lst.LoadLister(MdiParent, accountLister.listerfrm.ListerEnum.BillNo, flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno).Trim, COMPANY_DESIMALS_FORMAT, _coid, conn, 0, "", accountLister.listerfrm.BillEnum.Rec, "", accountLister.listerfrm.BillStatEnum.Active, False, False, _AcYear, False, False, False)

                                ' Every returned row overwrites the same grid row, so when several
                                ' come back the last one decides the values.
                                For Each dr As DataRow In DT_final.Rows
                                    ' A trid above zero keeps the saved bill on the row.
                                    If Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.trid)) > 0 Then
                                        MessageBox.Show("You can't not reload data in edit mode.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        flx_bills_entries(e.Row, fcolbills.bno) = _bnoBeforeEdit
                                    Else
                                        flx_bills_entries(e.Row, fcolbills.bno) = dr.Item("Bill")
                                        flx_bills_entries(e.Row, fcolbills.Billid) = dr.Item("billid")
                                        flx_bills_entries(e.Row, fcolbills.voucher) = dr.Item("Voucher")
                                        flx_bills_entries(e.Row, fcolbills.menutype) = dr.Item("MenuType")
                                        flx_bills_entries(e.Row, fcolbills.eptid) = dr.Item("eptid")
                                        flx_bills_entries(e.Row, fcolbills.party) = dr.Item("account")
                                        flx_bills_entries(e.Row, fcolbills.partyid) = dr.Item("trnasid")
                                        ' Days from the bill date to the receipt date on the
                                        ' current main-grid row; a bill dated ten days before the
                                        ' receipt gives 10.
                                        flx_bills_entries(e.Row, fcolbills.days) = DateDiff(DateInterval.Day, Date.Parse(dr.Item("dates")), Date.Parse(flx_main.GetDataDisplay(flx_main.Row, fcolMain.dates)))
                                        ' Called after Billid is written, because it reads the
                                        ' bill id back from the row.
                                        GetBillInfo(flx_bills_entries(e.Row, fcolbills.Billid), e.Row)
                                    End If
                                    ' For a single-post entry type the row is marked YES and the
                                    ' cursor skips straight to the remark; otherwise it stops on
                                    ' the post-as-JV column for the user to choose.
                                    If CheckEptSinglePost(flx_bills_entries(e.Row, fcolbills.eptid)) Then
                                        flx_bills_entries(e.Row, fcolbills.bill_AL_Post_JV) = "YES"
                                        flx_bills_entries.Col = fcolbills.bremark
                                    Else
                                        flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
                                    End If
                                Next
                            Catch ex As Exception
                                MessageBox.Show(ex.Message, My.Application.Info.Title & " - Bill Loader", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Finally
                                DT_final.Dispose()
                                lst.Dispose()
                            End Try
                        Else
                            ' Exactly one match: the same rule holds, and a saved row gets its
                            ' previous bill number back.
                            If Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.trid)) > 0 Then
                                MessageBox.Show("You can't not reload data in edit mode.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                flx_bills_entries(e.Row, fcolbills.bno) = _bnoBeforeEdit
                            Else
                                flx_bills_entries(e.Row, fcolbills.bno) = DT_Bill.Rows(0).Item("Bill")
                                ' The direct search names its columns differently from the list
                                ' (BillTransID, VoucherNo, AcName, AccTransID, BillDate), so each
                                ' branch maps its own names.
                                flx_bills_entries(e.Row, fcolbills.Billid) = DT_Bill.Rows(0).Item("BillTransID")
                                flx_bills_entries(e.Row, fcolbills.voucher) = DT_Bill.Rows(0).Item("VoucherNo")
                                flx_bills_entries(e.Row, fcolbills.menutype) = DT_Bill.Rows(0).Item("MenuType")
                                flx_bills_entries(e.Row, fcolbills.eptid) = DT_Bill.Rows(0).Item("eptid")
                                flx_bills_entries(e.Row, fcolbills.party) = DT_Bill.Rows(0).Item("AcName")
                                flx_bills_entries(e.Row, fcolbills.partyid) = DT_Bill.Rows(0).Item("AccTransID")
                                flx_bills_entries(e.Row, fcolbills.days) = DateDiff(DateInterval.Day, Date.Parse(DT_Bill.Rows(0).Item("BillDate")), Date.Parse(flx_main.GetDataDisplay(flx_main.Row, fcolMain.dates)))
                                GetBillInfo(flx_bills_entries(e.Row, fcolbills.Billid), e.Row)
                            End If
                            If CheckEptSinglePost(flx_bills_entries(e.Row, fcolbills.eptid)) Then
                                flx_bills_entries(e.Row, fcolbills.bill_AL_Post_JV) = "YES"
                                flx_bills_entries.Col = fcolbills.bremark
                            Else
                                flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
                            End If
                        End If
                    Else
                        MessageBox.Show("Referred Bill, " & flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno) & " already selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        flx_bills_entries(e.Row, fcolbills.bno) = ""
                        flx_bills_entries(e.Row, fcolbills.Billid) = 0
                        Return
                    End If
                Else
                    Dim DT_Bill_Final As New DataTable
                    Dim lst2 As New accountLister.listerfrm
                    Try

                        ' The list is filtered to the row's party and excludes bills already on
                        ' other rows, via SelectedBills; every bill status is shown here, not only
                        ' active ones.
                        DT_Bill_Final = lst2.LoadLister(MdiParent, accountLister.listerfrm.ListerEnum.Customer, "", COMPANY_DESIMALS_FORMAT, _coid, conn, Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.partyid)), "", accountLister.listerfrm.BillEnum.CustBill, SelectedBills(e.Row), accountLister.listerfrm.BillStatEnum.All, False, False, _AcYear, False, False, False)
                        If DT_Bill_Final.Rows.Count > 0 Then
                            ' Voucher and party are not written in this branch, and when several
                            ' bills are picked the last one overwrites the others.
                            For Each drow As DataRow In DT_Bill_Final.Rows
                                flx_bills_entries(e.Row, fcolbills.bno) = drow.Item("Bill")
                                flx_bills_entries(e.Row, fcolbills.Billid) = drow.Item("billid")
                                flx_bills_entries(e.Row, fcolbills.menutype) = drow.Item("MenuType")
                                flx_bills_entries(e.Row, fcolbills.eptid) = drow.Item("eptid")
                                flx_bills_entries(e.Row, fcolbills.days) = DateDiff(DateInterval.Day, Date.Parse(drow.Item("DATES")), Date.Parse(flx_main.GetDataDisplay(flx_main.Row, fcolMain.dates)))
                            Next
                            ' Runs once after the loop, using whichever bill id was written last.
                            GetBillInfo(flx_bills_entries(e.Row, fcolbills.Billid), e.Row)
                            If CheckEptSinglePost(flx_bills_entries(e.Row, fcolbills.eptid)) Then
                                flx_bills_entries(e.Row, fcolbills.bill_AL_Post_JV) = "YES"
                                flx_bills_entries.Col = fcolbills.bremark
                            Else
                                flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
                            End If
                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, My.Application.Info.Title & " - Bill Loader [bills_entries]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Finally
                        DT_Bill_Final.Dispose()
                        lst2.Dispose()
                    End Try
                End If
            ElseIf e.Col = fcolbills.rg Then
                ' After the rg or oldrec cell changes, the balance is recomputed. Focus then goes
                ' to the first receipt row if the receipt grid has any row beyond row 0; otherwise
                ' a row tied to this bill's rowid is added.
                flx_bills_entries(e.Row, fcolbills.bal) = GetBillBalanceAmt()
                If flx_rec_entry.Rows.Count > 1 Then
                    flx_rec_entry.Row = 1
                    flx_rec_entry.Col = fcolentry.types
                    flx_rec_entry.Focus()
                    Exit Sub
                Else
                    InsertNewRowAtLast(flx_rec_entry, Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.rowid)))
                End If
            ElseIf e.Col = fcolbills.oldrec Then
                flx_bills_entries(e.Row, fcolbills.bal) = GetBillBalanceAmt()
                If flx_rec_entry.Rows.Count > 1 Then
                    flx_rec_entry.Row = 1
                    flx_rec_entry.Col = fcolentry.types
                    flx_rec_entry.Focus()
                    Exit Sub
                Else
                    InsertNewRowAtLast(flx_rec_entry, Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.rowid)))
                End If
            ElseIf e.Col = fcolbills.bill_AL_Post_JV Then
                ' Stores the post-as-JV choice for the bill and reloads the add/less details
                ' before moving right by one column.
                AdJustDirectBill(e.Row)
                flx_bills_entries.Col = e.Col + 1
            ElseIf e.Col = fcolbills.bremark Then
                If flx_rec_entry.Rows.Count > 1 Then
                    flx_rec_entry.Row = 1
                    flx_rec_entry.Col = fcolentry.types
                    flx_rec_entry.Focus()
                    Exit Sub
                Else
                    InsertNewRowAtLast(flx_rec_entry, Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.rowid)))
                End If
            ElseIf e.Col = fcolbills.fullpaid Then
                ' The checkbox state goes to the update as a Boolean, together with the row's bill
                ' id and rowid read as display text.
                Update_bill_Tble_FullPaid(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.Billid), flx_bills_entries.GetDataDisplay(e.Row, fcolbills.rowid), flx_bills_entries.GetCellCheck(e.Row, fcolbills.fullpaid) = CheckEnum.Checked)
            Else
                ' Any other edited column only refreshes the balance cell.
                flx_bills_entries(e.Row, fcolbills.bal) = GetBillBalanceAmt()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "flx_child_AfterEdit")
        Finally
            ' Disposed on every path, including the early Return and Exit Sub, because Finally
            ' always runs.
            DT_Bill.Dispose()
        End Try
    End Sub
#End Region
#Region "bills Sub & Functions"
    ''' <summary>
    ''' Returns False when the entry type has no master rows or the lookup throws. When there are
    ''' rows, the value comes from the last row's singlePost field being "1".
    ''' </summary>
    Private Function CheckEptSinglePost(eptid As Integer) As Boolean
        CheckEptSinglePost = False
        Try
            For Each drow4 As DataRow In Services.GetEPTMasterEntries(eptid, conn).Rows
                CheckEptSinglePost = IIf(drow4.Item("singlePost") = "1", True, False)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "CheckEptSinglePost")
        End Try
    End Function
    ''' <summary>
    ''' Updates the stored post-as-JV flag for the bill row, sets the receipt panel captions and
    ''' reloads the add/less data to match.
    ''' </summary>
    Private Sub AdJustDirectBill(mrow As Integer)
        ' Both conversions run before the Try. A blank or non-numeric cell throws to the caller,
        ' which in AfterEdit is caught and reported by Exceptions.
        Dim billid As Integer = Convert.ToInt32(flx_bills_entries.GetDataDisplay(mrow, fcolbills.Billid))
        Dim rowid As Integer = Convert.ToInt32(flx_bills_entries.GetDataDisplay(mrow, fcolbills.rowid))
        Try
            lbl_previous.Text = "Previous Receipts of Bill " + flx_bills_entries(mrow, fcolbills.bno)
            lbl_receips.Text = "Receipts of Bill " + flx_bills_entries(mrow, fcolbills.bno)
            ' "YES" stores "1" and calls LoadAddLessDesc with True. Any other value stores "0" and
            ' passes the row's bill id instead.
            If flx_bills_entries(mrow, fcolbills.bill_AL_Post_JV) = "YES" Then
                Update_bill_Tble_Post_AS_JV(billid, rowid, "1")
                LoadAddLessDesc(True)
            Else
                Update_bill_Tble_Post_AS_JV(billid, rowid, "0")
                LoadAddLessDesc(Convert.ToInt32(flx_bills_entries.GetDataDisplay(mrow, fcolbills.Billid)))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " - AdJustDirectBill", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a comma-separated list of quoted bill numbers from every row except mRow, for use as
    ''' an exclusion filter in the customer bill list.
    ''' </summary>
    Private Function SelectedBills(mRow As Integer) As String
        SelectedBills = ""
        Try
            With flx_bills_entries
                ' Starts at row 1, so row 0 is never included.
                For i As Integer = 1 To .Rows.Count - 1
                    If i = mRow Then
                        Continue For
                    End If
                    ' Each number is escaped with the MySQL helper before being wrapped in single
                    ' quotes; a blank row still adds an empty quoted item.
                    SelectedBills += "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(.GetDataDisplay(i, fcolbills.bno)) & "',"
                Next
                ' With no other rows the result is "''", so the caller always gets at least one
                ' quoted item. With rows A1, B2, C3 and mRow 2 the result is 'A1','C3'.
                If SelectedBills.Trim.Length = 0 Then
                    SelectedBills = "''"
                Else
                    ' Drops the trailing comma left by the loop.
                    SelectedBills = Mid(SelectedBills, 1, SelectedBills.Length - 1)
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SelectedBills")
        End Try
    End Function
#End Region
End Class
