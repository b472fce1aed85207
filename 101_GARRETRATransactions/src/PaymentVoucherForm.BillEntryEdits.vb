' Handles edits in the bill-entries grid of a payment voucher and routes each finished edit by its
' column. The StartEdit handler records the bill number first, so AfterEdit can put it back when a
' saved row (trid above zero) would otherwise be reloaded. A bill-number edit is looked up by
' number, or picked from a lister, and copied into the row. Focus then moves to the RG popup, the
' post-as-JV column or straight into AdJustDirectBill, depending on company options and the entry
' type's single-post flag. The helpers below fill the RG popup grid, build the exclusion list of
' bills on other rows and prepare the payment-entry grid.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Options
Imports System.Data.OleDb
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing

Imports GARRETRA.Transactions.GARRETRAProcedures
Imports GARRETRA.Transactions.ValueToWord
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win

Partial Public Class PaymentVoucherForm
    Inherits Form

#Region "Variables"
#End Region
#Region "Class Instance"
    ' CLASS INSTANCE

#End Region

#Region "Control Events"

    ''' <summary>
    ''' Bill number shown in the cell when editing of the bno column began; it is written back when
    ''' AfterEdit refuses to reload a saved row. It is only updated for the bno column, so it can be
    ''' stale for other columns.
    ''' </summary>
    Private _bnoBeforeEdit As String = ""

    ''' <summary>
    ''' StartEdit fires before AfterEdit, which lets the old value be captured before the user's
    ''' text replaces it.
    ''' </summary>
    Private Sub flx_bills_entries_StartEditBno(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_bills_entries.StartEdit
        If e.Col = fcolbills.bno Then _bnoBeforeEdit = flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno)
    End Sub

    ''' <summary>
    ''' Reads the company options on every edit, then branches on e.Col: rg, bno, post-as-JV,
    ''' full-paid, or any other column, which recomputes the balance.
    ''' </summary>
    Private Sub flx_child_AfterEdit(sender As System.Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_bills_entries.AfterEdit
        ' Created up front so the Finally block can dispose it even when no lookup runs.
        Dim dt As New DataTable
        Dim ShowRG As Boolean = False
        Dim ShowRefPayHints As Boolean = False

        Try
            Dim ShowBILL_NET_AMOUNT As Boolean = False
            ' Each flag is on only when its option text is exactly "1"; any other value leaves the
            ' feature off.
            Using Options = New GARRETRA.Options.GetOption(_coid, _AcYear, conn, "defaultsas")
                ShowBILL_NET_AMOUNT = Options.CO_SHWALL_GRPCO_BILLS = "1"
                ShowRG = Options.CO_PAY_RG_LIST = "1"
                ShowRefPayHints = Options.CO_PAY_SHOW_HINW_BIL = "1"
            End Using

            ' RG bills are fetched for the party on the current row of flx_main, not for e.Row.
            ' The popup opens only when the option is on and at least one bill was found.
            ' Otherwise the cursor skips to the post-as-JV column.
            If e.Col = fcolbills.rg Then
                If ShowRG Then
                    If GetRGBills(flx_main.Row) Then
                        ShowRgSubList(True, e.Row)
                    Else
                        flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
                    End If
                Else
                    flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
                End If
            ElseIf e.Col = fcolbills.bno Then
                ' A blank bill number or "0" falls to the Else branch, which opens a lister of the
                ' party's bills instead of searching by number.
                If flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno).Trim.Length > 0 AndAlso flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno) <> "0" Then      ' BILL NUMBER
                    ' CheckDuplicateBill returning True means the number is already used on
                    ' another row, which leads to the clearing branch further down.
                    If Not CheckDuplicateBill(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno), e.Row) Then

                        ' The party id is passed through Val, so a blank party cell searches with
                        ' 0. Only the first table of the returned set is used.
                        dt = Services.SearchBill(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno), RaldaDor.Services.Fetch.BillTypes.PurchaseBill, _coid, conn, ShowBILL_NET_AMOUNT, ShowRefPayHints, Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.partyid)), True, False).Tables(0)
                        ' No match leaves the typed number in the cell with a warning. Zero rows
                        ' found, one row filled directly, several rows go to a lister for the user
                        ' to choose.
                        If dt.Rows.Count = 0 Then
                            MessageBox.Show("Bill number doesn't exist or that may be paid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ElseIf dt.Rows.Count > 1 Then
                            ' The lister is filtered by the typed number and limited to unpaid
                            ' bills, so the user can pick among the matches.
                            Dim TB_BILL_List As New DataTable
                            Dim Lister_Bill_sales As New accountLister.listerfrm

                            Try
                                With Lister_Bill_sales
                                    TB_BILL_List = .LoadLister(MdiParent, accountLister.listerfrm.ListerEnum.BillLister, flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno).Trim, COMPANY_DESIMALS_FORMAT, _coid, conn,, , accountLister.listerfrm.BillEnum.PURCHASE_QTTNS_RG_BILLS, , accountLister.listerfrm.BillStatEnum.UNPAID,,, _AcYear,,, ShowRefPayHints)
                                End With

                                ' Each returned row is written to the same grid row, so with
                                ' several selections the last one wins. The focus routing below
                                ' also runs once per row.
                                For Each ROW As DataRow In TB_BILL_List.Rows
                                    ' A trid above zero keeps the saved bill on the row.
                                    If Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.trid)) > 0 Then
                                        MessageBox.Show("You can't not reload data in edit mode.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        flx_bills_entries(e.Row, fcolbills.bno) = _bnoBeforeEdit
                                    Else
                                        ' The lister's column names (billid, Voucher, account,
                                        ' trnasid, dates) differ from those SearchBill returns
                                        ' further down.
                                        flx_bills_entries(e.Row, fcolbills.bno) = ROW("Bill")
                                        flx_bills_entries(e.Row, fcolbills.Billid) = ROW("billid")
                                        flx_bills_entries(e.Row, fcolbills.voucher) = ROW("Voucher")
                                        flx_bills_entries(e.Row, fcolbills.menutype) = ROW("MenuType")
                                        flx_bills_entries(e.Row, fcolbills.eptid) = ROW("eptid")
                                        flx_bills_entries(e.Row, fcolbills.party) = ROW("account")
                                        flx_bills_entries(e.Row, fcolbills.partyid) = ROW("trnasid")
                                        ' Days are counted from the bill date to the voucher date
                                        ' on the current main row. For example, a bill of 1 March
                                        ' on a voucher of 11 March gives 10. Both dates are parsed
                                        ' as text in the current culture.
                                        flx_bills_entries(e.Row, fcolbills.days) = DateDiff(DateInterval.Day, Date.Parse(ROW("dates")), Date.Parse(flx_main.GetDataDisplay(flx_main.Row, fcolMain.dates)))

                                        GetBillInfo(flx_bills_entries(e.Row, fcolbills.Billid), e.Row)
                                    End If

                                    ' With RG enabled, the cursor moves to the rg column and its
                                    ' own edit opens the popup. Otherwise the popup is hidden. A
                                    ' single-post entry type is then marked "YES" and adjusted at
                                    ' once; any other type sends the user to choose in the
                                    ' post-as-JV column.
                                    If ShowRG Then
                                        flx_bills_entries.Col = fcolbills.rg
                                    Else
                                        ShowRgSubList(False, 0)

                                        If CheckEptSinglePost(flx_bills_entries(e.Row, fcolbills.eptid)) Then
                                            flx_bills_entries(e.Row, fcolbills.bill_AL_Post_JV) = "YES"
                                            AdJustDirectBill(e.Row)
                                        Else
                                            flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
                                        End If
                                    End If
                                Next
                            Catch ex As Exception
                                MessageBox.Show(ex.Message, My.Application.Info.Title & " - Bill Loader", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                            Finally
                                TB_BILL_List.Dispose()
                                Lister_Bill_sales.Dispose()
                            End Try
                        Else
                            ' The single-match path applies the same saved-row guard as the lister
                            ' path, but reads SearchBill's column names.
                            If Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.trid)) > 0 Then
                                MessageBox.Show("You can't not reload data in edit mode.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                flx_bills_entries(e.Row, fcolbills.bno) = _bnoBeforeEdit
                            Else
                                flx_bills_entries(e.Row, fcolbills.bno) = dt.Rows(0)("Bill")
                                flx_bills_entries(e.Row, fcolbills.Billid) = dt.Rows(0)("BillTransID")
                                flx_bills_entries(e.Row, fcolbills.voucher) = dt.Rows(0)("VoucherNo")
                                flx_bills_entries(e.Row, fcolbills.menutype) = dt.Rows(0)("MenuType")
                                flx_bills_entries(e.Row, fcolbills.eptid) = dt.Rows(0)("eptid")
                                flx_bills_entries(e.Row, fcolbills.party) = dt.Rows(0)("AcName")
                                flx_bills_entries(e.Row, fcolbills.partyid) = dt.Rows(0)("AccTransID")
                                flx_bills_entries(e.Row, fcolbills.days) = DateDiff(DateInterval.Day, Date.Parse(dt.Rows(0)("BillDate")), Date.Parse(flx_main.GetDataDisplay(flx_main.Row, fcolMain.dates)))

                                GetBillInfo(flx_bills_entries(e.Row, fcolbills.Billid), e.Row)
                            End If

                            If ShowRG Then
                                flx_bills_entries.Col = fcolbills.rg
                            Else
                                ShowRgSubList(False, 0)

                                If CheckEptSinglePost(flx_bills_entries(e.Row, fcolbills.eptid)) Then
                                    flx_bills_entries(e.Row, fcolbills.bill_AL_Post_JV) = "YES"
                                    AdJustDirectBill(e.Row)
                                Else
                                    flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
                                End If
                            End If
                        End If

                    Else
                        ' For a duplicate, both the number and the bill id are cleared, so the row
                        ' no longer refers to any bill.
                        MessageBox.Show("Referred Bill, " & flx_bills_entries.GetDataDisplay(e.Row, fcolbills.bno) & " already selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        flx_bills_entries(e.Row, fcolbills.bno) = ""
                        flx_bills_entries(e.Row, fcolbills.Billid) = 0
                    End If
                Else
                    ' With no usable number, all bills of the row's party are listed, of any
                    ' status. Bills already on other rows are excluded through SelectedBills.
                    Dim dtnosale As New DataTable
                    Dim BillNoSaleLister As New accountLister.listerfrm
                    Try
                        dtnosale = BillNoSaleLister.LoadLister(MdiParent, accountLister.listerfrm.ListerEnum.PartyBillLister, "", COMPANY_DESIMALS_FORMAT, _coid, conn, Val(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.partyid)),, accountLister.listerfrm.BillEnum.PURCHASE_RG_BILLS, SelectedBills(e.Row), accountLister.listerfrm.BillStatEnum.ALL,,, _AcYear,,, ShowRefPayHints)
                        If dtnosale.Rows.Count > 0 Then
                            ' Party and voucher are not written on this path. GetBillInfo runs
                            ' once, for the last selected row.
                            For Each NSROW As DataRow In dtnosale.Rows
                                flx_bills_entries(e.Row, fcolbills.bno) = NSROW("Bill")
                                flx_bills_entries(e.Row, fcolbills.Billid) = NSROW("billid")
                                flx_bills_entries(e.Row, fcolbills.menutype) = NSROW("MenuType")
                                flx_bills_entries(e.Row, fcolbills.eptid) = NSROW("eptid")
                                flx_bills_entries(e.Row, fcolbills.days) = DateDiff(DateInterval.Day, Date.Parse(NSROW("DATES")), Date.Parse(flx_main.GetDataDisplay(flx_main.Row, fcolMain.dates)))
                            Next
                            GetBillInfo(flx_bills_entries(e.Row, fcolbills.Billid), e.Row)

                            If ShowRG Then
                                flx_bills_entries.Col = fcolbills.rg
                            Else
                                ShowRgSubList(False, 0)

                                If CheckEptSinglePost(flx_bills_entries(e.Row, fcolbills.eptid)) Then
                                    flx_bills_entries(e.Row, fcolbills.bill_AL_Post_JV) = "YES"
                                    AdJustDirectBill(e.Row)
                                Else
                                    flx_bills_entries.Col = fcolbills.bill_AL_Post_JV
                                End If
                            End If

                        End If
                    Catch ex As Exception
                        MessageBox.Show(ex.Message, My.Application.Info.Title & " - Bill Loader [bills_entries]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Finally
                        dtnosale.Dispose()
                        BillNoSaleLister.Dispose()
                    End Try
                End If
            ElseIf e.Col = fcolbills.bill_AL_Post_JV Then
                AdJustDirectBill(e.Row)

            ElseIf e.Col = fcolbills.fullpaid Then
                ' CInt on the display text throws when the bill id or row id cell is blank; the
                ' outer Catch reports that.
                Update_bill_Tble_FullPaid(CInt(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.Billid)), CInt(flx_bills_entries.GetDataDisplay(e.Row, fcolbills.rowid)), flx_bills_entries.GetCellCheck(e.Row, fcolbills.fullpaid) = CheckEnum.Checked)
            Else
                ' Every column not named above only refreshes this row's balance.
                flx_bills_entries(e.Row, fcolbills.bal) = GetBillBalanceAmt()
            End If
        Catch ex As Exception
            ' Reports through the shared Exceptions helper, tagged with this handler's name.
            Exceptions(ex.Message, "flx_child_AfterEdit")
        Finally
            dt.Dispose()
        End Try
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns the singlePost flag of the last row returned for the entry type, so with several
    ''' rows only the last counts. No rows, or an error, leaves it False.
    ''' </summary>
    Private Function CheckEptSinglePost(ByVal eptid As Integer) As Boolean
        CheckEptSinglePost = False
        Try
            For Each rw As DataRow In Services.GetEPTMasterEntries(eptid, conn).Rows
                CheckEptSinglePost = IIf((rw("singlePost") = "1"), True, False)
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "CheckEptSinglePost")
        End Try
    End Function

    ''' <summary>
    ''' Lists bills whose account shares an account group with the party, for this company, with
    ''' MenuType 600 to 699 and upd '0', ordered by date and voucher. It fills RgGrid from row 1,
    ''' since row 0 is the header. Returns True only when at least one bill is loaded.
    ''' </summary>
    Private Function GetRGBills(ByVal mrow As Integer) As Boolean
        GetRGBills = False
        ' Val then CInt turns a blank or non-numeric party cell into 0, which matches no account.
        Dim PartyID As Integer = CInt(Val(flx_main.GetDataDisplay(mrow, fcolMain.partyid)))
        Dim SQL As String = ""
        Dim dt As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The joins link each bill's account (PARTYGRP) to every account in the same group, so
            ' the party filter matches bills of related accounts. PARTY is the same account again,
            ' giving the display text "name  [code]".
            SQL = "SELECT billmaster.`TrnasID` AS BID,billmaster.BillDate AS BDT,billmaster.VoucherNo AS VHNO,billmaster.Bill AS BNO,billmaster.NetAmount as AMOUNT, CONCAT(IFNULL(PARTY.AcName,SPACE(1)),'  [',IFNULL(PARTY.`accode`,SPACE(1)), ']') AS PARTY,IFNULL(PARTY.`TrnasID`,0) AS PARTYID FROM billmaster LEFT JOIN accountmaster PARTYGRP ON (PARTYGRP.TrnasID = billmaster.AcTrnasID)LEFT JOIN accountmaster PARTY ON (billmaster.AcTrnasID = PARTY.TrnasID)  LEFT JOIN accountmaster ON (accountmaster.AcGrpID = PARTYGRP.AcGrpID) WHERE (accountmaster.TrnasID =@partyid) AND (billmaster.CoID=@coid) AND (billmaster.MenuType BETWEEN 600 AND 699) AND (billmaster.`upd`='0') ORDER BY billmaster.BillDate,billmaster.VoucherNo;"
            Using da As New MySqlDataAdapter(SQL, conn)
                ' Party and company are bound as parameters rather than pasted into the SQL text.
                da.SelectCommand.Parameters.AddWithValue("@partyid", PartyID)
                da.SelectCommand.Parameters.AddWithValue("@coid", _coid)
                da.Fill(dt)
            End Using

            If dt.Rows.Count > 0 Then
                Dim R As Integer = 0
                With RgGrid
                    ' One extra row is kept for the header: 3 bills give a row count of 4, with
                    ' data in rows 1 to 3.
                    .Rows.Count = dt.Rows.Count + 1
                    For Each ROW As DataRow In dt.Rows
                        R += 1
                        ' Every loaded bill starts unselected in the SEL check column.
                        .SetCellCheck(R, frgcols.SEL, CheckEnum.Unchecked)
                        .Item(R, frgcols.BDT) = ROW("BDT")
                        .Item(R, frgcols.BID) = ROW("BID")
                        .Item(R, frgcols.BNO) = ROW("BNO")
                        .Item(R, frgcols.AMOUNT) = ROW("AMOUNT")
                        .Item(R, frgcols.PARTY) = ROW("PARTY")
                        .Item(R, frgcols.PARTYID) = ROW("PARTYID")
                        .Item(R, frgcols.VHNO) = ROW("VHNO")
                    Next
                End With
                GetRGBills = True
            Else
                ' With no bills, the grid is cut back to its header row, so no stale bills remain
                ' from an earlier party.
                RgGrid.Rows.Count = 1
            End If
        Catch ex As Exception
            ' An error also returns False, so the caller skips to the post-as-JV column instead of
            ' opening an empty popup.
            GetRGBills = False
            Exceptions(ex.Message, "GetRGBills")
        Finally
            dt.Dispose()
            ' The wait cursor is restored in Finally, so it never stays on after a failure.
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Shows or hides the RG panel over the bills grid. Tag holds the bills-grid row the panel
    ''' belongs to, and is reset to 0 when the panel is hidden.
    ''' </summary>
    Private Sub ShowRgSubList(ByVal mShow As Boolean, ByVal mRow As Integer)
        Try
            If mShow Then
                ' The panel is placed just under the rg cell of mRow. The cell's top is relative
                ' to the grid, so the grid's own Top is added, and the +4 and +21 pixel offsets
                ' shift it off the cell edge.
                GP_RG_DATA.Left = (flx_bills_entries.Cols(fcolbills.rg).Left) + 4
                GP_RG_DATA.Top = flx_bills_entries.Top + (flx_bills_entries.GetCellRect(mRow, fcolbills.rg).Top) + 21
                GP_RG_DATA.BringToFront()
                GP_RG_DATA.Visible = True
                GP_RG_DATA.Tag = mRow
                ' Focus lands on the SEL check column of the first data row, ready for selection.
                RgGrid.Col = frgcols.SEL
                RgGrid.Row = 1
                RgGrid.Focus()
            Else
                GP_RG_DATA.Tag = 0
                GP_RG_DATA.Visible = False
            End If


        Catch ex As Exception
            Call Exceptions(ex.Message, "ShowRgSubList")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a SQL list of quoted bill numbers from every bills-grid row except mRow. For example,
    ''' other rows holding A1 and B2 give 'A1','B2'. With no other rows the result is '', so the
    ''' list is never empty. Blank cells still add '' entries.
    ''' </summary>
    Private Function SelectedBills(ByVal mRow As Integer) As String
        SelectedBills = ""
        Try
            With flx_bills_entries
                For R As Integer = 1 To .Rows.Count - 1
                    ' EscapeString keeps quotes in a bill number from breaking out of its SQL
                    ' literal. The trailing comma is removed by the Mid call below.
                    If R <> mRow Then SelectedBills = SelectedBills & "'" & MySqlHelper.EscapeString(.GetDataDisplay(R, fcolbills.bno)) & "',"
                Next
            End With
            If SelectedBills.Trim.Length = 0 Then
                SelectedBills = "''"
            Else : SelectedBills = Mid(SelectedBills, 1, SelectedBills.Length - 1)
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "SelectedBills")
        End Try
    End Function

    ''' <summary>
    ''' Sets the bill labels, stores the post-as-JV flag for this bill and row, and reloads the
    ''' add/less descriptions. It then moves the user into the payment-entry grid, adding a first
    ''' row when that grid is empty.
    ''' </summary>
    Private Sub AdJustDirectBill(ByVal mrow As Integer)

        ' These conversions sit outside the Try, so a blank bill id or row id throws to the caller
        ' rather than showing this method's message box.
        Dim BillTid As Integer = Convert.ToInt32(flx_bills_entries.GetDataDisplay(mrow, fcolbills.Billid))
        Dim RowID As Integer = Convert.ToInt32(flx_bills_entries.GetDataDisplay(mrow, fcolbills.rowid))
        Try
            lbl_previous.Text = "Previous Payments of Bill " + flx_bills_entries(mrow, fcolbills.bno)
            lbl_receips.Text = "Payments of Bill " + flx_bills_entries(mrow, fcolbills.bno)

            ' Only the exact text "YES" counts as posting as JV; anything else stores "0".
            If flx_bills_entries(mrow, fcolbills.bill_AL_Post_JV) = "YES" Then

                Update_bill_Tble_Post_AS_JV(BillTid, RowID, "1")
                ' With posting as JV the descriptions are loaded with True, otherwise with the
                ' bill id.
                LoadAddLessDesc(True)
            Else
                Update_bill_Tble_Post_AS_JV(BillTid, RowID, "0")
                LoadAddLessDesc(Convert.ToInt32(flx_bills_entries.GetDataDisplay(mrow, fcolbills.Billid)))
            End If


            ' Row 0 is the header, so more than one row means payment entries already exist and
            ' focus goes to the first one's type column. Otherwise a new row is appended, linked
            ' to this bill row's rowid.
            If flx_pay_entry.Rows.Count > 1 Then
                flx_pay_entry.Row = 1
                flx_pay_entry.Col = fcolentry.types
                flx_pay_entry.Focus()
            Else
                InsertNewRowAtLast(flx_pay_entry, CInt(Val(flx_bills_entries.GetDataDisplay(mrow, fcolbills.rowid))))

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - AdJustDirectBill", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try
    End Sub

#End Region

#Region "Window Designer"
#End Region

End Class
