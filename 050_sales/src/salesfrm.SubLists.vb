' Code behind part of the sales form. It loads a bill's tariff and category, and fills a purchase
' summary grid grouped by rate. It also runs the design sub-list editor (flx_subLsts), whose rows
' are buffered in DTBLE_DSUBLIST, keyed by taka, until SaveSubLists writes them to btransub in one
' transaction. The editor flow runs in this order: OK copies the grid into the buffer through
' SaveSubListsTble, hides the editor, then SetPcsMtrs rolls that taka's pieces and quantities back
' into its flx_Entry row. pnl_dsub_title.Tag carries the taka being edited between these steps.
' CheckChallanClrearance updates clearance marks on the purchase bills referenced by flx_Entry.
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports System.Text.RegularExpressions
Imports System.Drawing.Color
Imports System.ComponentModel
Imports GARRETRA.Users.Manager
Imports System.Object
Imports DevExpress.XtraGrid
Imports System.Math

Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads TARIFNO and CATID of bill _BILLID into _TRARIFNO and _CATID. Errors are reported
    ''' through Exceptions instead of being raised.
    ''' </summary>
    Private Sub SetTariffNoCatlog()
        Dim ssql As String = ""
        Dim dt As New DataTable

        Try
            ' Cleared first, so when no billmaster row matches _TRARIFNO ends empty while _CATID
            ' keeps whatever it held before.
            _TRARIFNO = ""

            ssql = "select billmaster.TARIFNO,billmaster.CATID from billmaster where (billmaster.TrnasID=" & _BILLID & ");"

            dt = Services.ExecuteQuery(ssql, conn).Tables(0)
            If dt.Rows.Count > 0 Then
                _TRARIFNO = dt.Rows(0)("TARIFNO")
                ' Val turns a non-numeric category into 0.
                _CATID = Val(dt.Rows(0)("CATID"))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetTariffNoCatlogName")
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' billids is a comma-separated list of bill ids placed directly in the IN clause. Each result
    ''' row (one per rate) becomes a row of flx_pur_detls, and the column sums go into the footer
    ''' grid flx_pur_detls_totl.
    ''' </summary>
    Private Sub GetPurDahara(ByVal billids As String)
        Dim Ssql As String = ""
        Dim dt As New DataTable
        Dim pdhara As Integer = 0
        Dim plesQ As Double = 0
        Dim gQ As Double = 0
        Dim tamt As Double = 0

        Try
            ' Removes every character other than digits, comma, dot, whitespace and minus, e.g.
            ' "12, 15;x" becomes "12, 15". Nothing is left as it is.
            If billids IsNot Nothing Then billids = Regex.Replace(billids, "[^0-9,.\s-]", "")

            ' Bills are grouped by rate. Only add/less rows whose description ends in LESS are
            ' joined, summed to one row per bill, and a bill with none contributes 0 through
            ' IFNULL. Example: rate 2, gross 1000, less 50 gives AMOUNT 950.
            Ssql = "SELECT billmaster.Dhara AS DHARA,SUM(billmaster.GAmt) as REAL_GROSS,SUM(IFNULL(bill_add_less_trans.`OutPutAmount`,billmaster.GAmt)) AS GROSS, SUM(IFNULL(bill_add_less_trans.`amount`,0)) AS LESS, (SUM(billmaster.GAmt)-SUM(IFNULL(bill_add_less_trans.`amount`,0))) AS AMOUNT " &
                    "FROM billmaster LEFT OUTER JOIN (SELECT BillTransID, SUM(`amount`) AS `amount`, MIN(`OutPutAmount`) AS `OutPutAmount` FROM `bill_add_less_trans` WHERE `Description` like '%LESS' GROUP BY BillTransID) AS `bill_add_less_trans` ON (billmaster.TrnasID = `bill_add_less_trans`.BillTransID) " &
                    "WHERE (billmaster.TrnasID IN (" & billids & ")) " &
                    "GROUP BY billmaster.`Dhara`;"


            dt = Services.ExecuteQuery(Ssql, conn).Tables(0)
            With flx_pur_detls

                ' Setting Rows.Count to 1 clears all data rows and keeps the header row 0. Redraw
                ' stays off while rows are added and is restored after the loop.
                .Rows.Count = 1 : .Redraw = False

                For Each dr As DataRow In dt.Rows
                    ' The new row's index doubles as its serial number, so the first data row
                    ' shows "01".
                    pdhara = .Rows.Add().Index
                    .Item(pdhara, grdpdhara.srno) = pdhara.ToString("00")

                    .Item(pdhara, grdpdhara.perc) = Val(dr.Item("DHARA")).ToString("0.00")
                    .Item(pdhara, grdpdhara.gross) = Val(dr.Item("REAL_GROSS")).ToString("0.00")
                    .Item(pdhara, grdpdhara.less) = Val(dr.Item("LESS")).ToString("0.00")
                    .Item(pdhara, grdpdhara.total) = Val(dr.Item("AMOUNT")).ToString("0.00")

                    ' Totals are summed from the raw query values, not from the formatted cell
                    ' strings, e.g. two rates with LESS 50 and 30 give a footer less of 80.00.
                    plesQ = plesQ + Val(dr.Item("LESS"))
                    gQ = gQ + Val(dr.Item("REAL_GROSS"))
                    tamt = tamt + Val(dr.Item("AMOUNT"))
                Next

                .Redraw = True
            End With
            ' The footer grid's row 0 uses the same grdpdhara column indexes as the detail grid.
            flx_pur_detls_totl(0, grdpdhara.gross) = CStr(Format(gQ, "0.00"))
            flx_pur_detls_totl(0, grdpdhara.less) = CStr(Format(plesQ, "0.00"))
            flx_pur_detls_totl(0, grdpdhara.total) = CStr(Format(tamt, "0.00"))

        Catch ex As Exception
            Exceptions(ex.Message, "GetPurDahara")
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only for a new bill is the challan text copied into flx_Misc cell (0,5). In edit mode that
    ''' cell keeps its loaded value.
    ''' </summary>
    Public Sub txt_Challan_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Challan.Validating
        If EditMode = False Then
            flx_Misc(0, 5) = txt_Challan.Text
        End If
    End Sub

    ''' <summary>
    ''' The date text goes into flx_Misc cell (0,3) only when that cell is empty or does not parse
    ''' as a date, so a valid date already there is never overwritten.
    ''' </summary>
    Private Sub txtmsk_Date_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmsk_Date.LostFocus
        Try
            With flx_Misc
                If .GetDataDisplay(0, 3) = "" Then
                    .Item(0, 3) = txtmsk_Date.Text
                Else
                    ' The empty branch is what keeps an existing valid date.
                    If IsDate(.GetDataDisplay(0, 3)) Then
                    Else
                        .Item(0, 3) = txtmsk_Date.Text
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "txtmsk_Date_LostFocus")
        End Try
    End Sub

    Private Sub txt_Account_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Account.GotFocus
        ' The textbox Tag is read late-bound through sender; an empty or non-numeric Tag gives 0
        ' through Val.
        ShowAccountInf(True, Val(sender.Tag))
    End Sub

    Private Sub txt_Account_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Account.LostFocus
        ShowAccountInf(False, 0)
    End Sub

    ''' <summary>
    ''' Only in the DesignSubList style does editing step desg to pcs to qty and keep tqty = pcs ×
    ''' qty, e.g. pcs 3 and qty 12.5 give 37.5. A zero pcs or qty sends focus to the OK button
    ''' instead, which ends entry.
    ''' </summary>
    Private Sub flx_subLsts_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_subLsts.AfterEdit
        If EPT_STYLE_ENUM = EnumEPTStyle.DesignSubList Then

            Select Case e.Col
                Case flx_subLsts.Cols("desg").Index
                    flx_subLsts.Col = flx_subLsts.Cols("pcs").Index
                Case flx_subLsts.Cols("pcs").Index
                    ' tqty is recomputed on a pcs edit too, so changing the pieces after the
                    ' quantity keeps the product current.
                    flx_subLsts(e.Row, "tqty") = Val(flx_subLsts.GetDataDisplay(e.Row, "pcs")) * Val(flx_subLsts.GetDataDisplay(e.Row, "qty"))

                    If Val(flx_subLsts.GetDataDisplay(e.Row, "pcs")) = 0 Then
                        btn_ds_OK.Focus()
                    Else
                        flx_subLsts.Col = flx_subLsts.Cols("qty").Index
                    End If
                Case flx_subLsts.Cols("qty").Index
                    If Val(flx_subLsts.GetDataDisplay(e.Row, "qty")) = 0 Then
                        btn_ds_OK.Focus()
                    Else
                        flx_subLsts(e.Row, "tqty") = Val(flx_subLsts.GetDataDisplay(e.Row, "pcs")) * Val(flx_subLsts.GetDataDisplay(e.Row, "qty"))

                        ' After qty on the last row, a new row is appended with pcs 1 and with
                        ' desg and taka copied from the row above. Its serial is three digits (row
                        ' 4 shows "004"), and sending ENTER opens its pcs cell for editing. On any
                        ' other row the cursor moves to the next row's pcs cell.
                        If e.Row = flx_subLsts.Rows.Count - 1 Then
                            Dim r As Integer = flx_subLsts.Rows.Add().Index
                            flx_subLsts(r, "srno") = Format(r, "000")

                            flx_subLsts(r, "pcs") = 1
                            flx_subLsts(r, "desg") = flx_subLsts.GetDataDisplay(r - 1, "desg")
                            flx_subLsts(r, "taka") = flx_subLsts.GetDataDisplay(r - 1, "taka")

                            flx_subLsts.Row = r
                            flx_subLsts.Col = flx_subLsts.Cols("pcs").Index
                            SendKeys.Send("{ENTER}")
                        Else
                            flx_subLsts.Row = e.Row + 1
                            flx_subLsts.Col = flx_subLsts.Cols("pcs").Index
                            SendKeys.Send("{ENTER}")
                        End If
                    End If

                    ' Totals are refreshed after every qty edit, including a zero one.
                    SetSubLstTot()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' In the DesignSubList style the desg and tqty cells cannot be edited by hand; tqty is written
    ''' only by AfterEdit.
    ''' </summary>
    Private Sub flx_subLsts_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_subLsts.BeforeEdit
        Select Case EPT_STYLE_ENUM
            Case EnumEPTStyle.DesignSubList

                If e.Col = flx_subLsts.Cols("DESG").Index Then e.Cancel = True
                If e.Col = flx_subLsts.Cols("tqty").Index Then e.Cancel = True

        End Select
    End Sub

    ''' <summary>
    ''' Closing discards the grid contents: nothing is copied into DTBLE_DSUBLIST, so the entry row
    ''' keeps its earlier sub-list.
    ''' </summary>
    Private Sub btn_ds_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ds_close.Click
        ShowDesignSubLister(False, "", 0)
        flx_Entry.Row = flx_Entry.Row
        flx_Entry.Focus()
    End Sub

    ''' <summary>
    ''' pnl_dsub_title.Tag holds the taka being edited. Saving to the buffer must come before
    ''' SetPcsMtrs, because SetPcsMtrs reads only the buffered rows.
    ''' </summary>
    Private Sub btn_ds_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ds_OK.Click
        SaveSubListsTble(CInt(Val(pnl_dsub_title.Tag)))
        ShowDesignSubLister(False, "", 0)

        SetPcsMtrs(CInt(Val(pnl_dsub_title.Tag)))
    End Sub

    ''' <summary>
    ''' Finds the flx_Entry row whose taka column equals ptaka. If DTBLE_DSUBLIST has rows for that
    ''' taka, it writes their pcs and tQty sums plus a text summary into that row and recalculates
    ''' it. If there are none, it only moves the cursor to the row's desg cell.
    ''' </summary>
    Private Sub SetPcsMtrs(ByVal ptaka As Integer)
        Dim pcs As Integer = 0
        Dim qty As Double = 0
        Dim dshara As String = ""
        Dim PROW As Integer = flx_Entry.FindRow(CStr(ptaka), 1, flx_Entry.Cols("taka").Index, True, True, False)

        Try
            Cursor = Cursors.WaitCursor

            ' The filter matches taka as a string literal against the buffered column.
            Dim rows() As DataRow = DTBLE_DSUBLIST.Select("taka='" & ptaka & "'")
            If rows.Length > 0 Then

                For i As Integer = 0 To rows.Length - 1
                    pcs = pcs + Val(rows(i)("pcs"))
                    qty = qty + Val(rows(i)("tQty"))
                    ' Each entry becomes "pcs x qty," padded for alignment: a one-digit pcs gets a
                    ' leading space, and qty is padded by the length of its text, e.g. pcs 2 and
                    ' qty 5 give " 2x  5.00,", while pcs 12 and qty 10 give "12x 10.00,".
                    dshara = dshara + (IIf(Val(rows(i)("pcs").ToString).ToString.Length = 1, Format(Val(rows(i)("pcs").ToString), " 0"), rows(i)("pcs").ToString) + "x" + IIf(Val(rows(i)("qty")).ToString.Length = 1, Format(Val(rows(i)("qty")), "  0.00"), IIf(Val(rows(i)("qty")).ToString.Length = 2, Format(Val(rows(i)("qty")), " 00.00"), Format(Val(rows(i)("qty")), "000.00"))) + ",")
                Next

                flx_Entry.Select()
                flx_Entry(PROW, "pcs") = pcs
                flx_Entry(PROW, "qty") = qty
                ' Mid drops the trailing comma. The string is never empty here, because this
                ' branch needs at least one row.
                flx_Entry(PROW, "DSUBLST") = Mid(dshara, 1, dshara.Length - 1)
                flx_Entry.Row = PROW
                ' The cursor lands on the column after qty before the row's formulas and totals
                ' are re-evaluated.
                flx_Entry.Col = flx_Entry.Cols("qty").Index + 1
                EvaluatateFormulaAndTotals(PROW)

            Else
                flx_Entry.Select()
                flx_Entry.Row = PROW
                flx_Entry.Col = flx_Entry.Cols("desg").Index
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetPcsMtrs")
        Finally
            ' The cursor is restored even when an error was reported.
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the buffered rows for ptaka with the grid rows whose qty is above 0, so blank or
    ''' zero rows are dropped. Values are copied by column position, so DTBLE_DSUBLIST's column
    ''' order must match flx_subLsts. Row 0 is the header and is skipped. The stored taka comes from
    ''' the grid's own taka column, not from ptaka.
    ''' </summary>
    Private Sub SaveSubListsTble(ByVal ptaka As Integer)
        Dim dr As DataRow
        Try
            Cursor = Cursors.WaitCursor

            With flx_subLsts
                ' Removing first means saving the same taka again replaces its rows instead of
                ' duplicating them.
                RemoveSublistEntry(ptaka)
                For j As Integer = 1 To (.Rows.Count - 1)
                    If Val(.GetDataDisplay(j, "qty")) > 0 Then
                        dr = DTBLE_DSUBLIST.NewRow
                        For i As Integer = 0 To ((.Cols.Count) - 1)
                            dr(i) = .GetDataDisplay(j, i)
                        Next
                        DTBLE_DSUBLIST.Rows.Add(dr)
                    End If
                Next
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "SaveSubLists")
        Finally
            dr = Nothing
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub RemoveSublistEntry(ByVal pTaka As Integer)
        Dim rows() As DataRow
        Try

            ' Select returns an array snapshot, so removing rows from the table inside the loop
            ' does not disturb the iteration.
            rows = DTBLE_DSUBLIST.Select("taka='" & pTaka & "'")
            If rows.Length > 0 Then
                For i As Integer = 0 To rows.Length - 1
                    DTBLE_DSUBLIST.Rows.Remove(rows(i))
                Next
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveSublistEntry")
        Finally
            rows = Nothing
        End Try
    End Sub

    Private Sub flx_subLsts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_subLsts.KeyDown
        ' Shift+Delete removes the selected rows only after a Yes answer (No is the default
        ' button), then refreshes the totals.
        If e.KeyCode = Keys.Delete And e.Shift Then
            If MsgBox("Are you sure you want to remove the selected Row(s)?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                Cursor = Cursors.WaitCursor
                With flx_subLsts
                    .Redraw = False
                    For Each r As Row In .Rows.Selected
                        .Rows.Remove(r.Index)
                    Next
                    .Redraw = True
                End With
                SetSubLstTot()
                Cursor = Cursors.Default

            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape closes without saving. Focus returns to desg when the entry row has no
            ' sub-list text yet, otherwise to its cut column.
            ShowDesignSubLister(False, "", 0)
            flx_Entry.Select()
            If flx_Entry.GetDataDisplay(flx_Entry.Row, "DSUBLST").Trim.Length = 0 Then
                flx_Entry.Col = flx_Entry.Cols("desg").Index
            Else
                flx_Entry.Col = flx_Entry.Cols("cut").Index
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes every DTBLE_DSUBLIST row to btransub for bill pbillid through the stored procedure
    ''' Insert_btransub, storing taka as ITEM_ROW. The whole batch, including the prior delete in
    ''' update mode, runs in one transaction.
    ''' </summary>
    Private Sub SaveSubLists(ByVal pbillid As Integer, ByVal Update As Boolean)
        Dim cmd As MySqlCommand = Nothing
        Dim tns As MySqlTransaction = Nothing

        Try
            cmd = conn.CreateCommand
            tns = conn.BeginTransaction
            cmd.Transaction = tns

            If Update = True Then
                ' In update mode all existing sub rows of the bill are deleted first, inside the
                ' same transaction.
                cmd.CommandText = "DELETE FROM btransub WHERE BILLID=" & pbillid & ";"
                cmd.ExecuteNonQuery()
            End If


            ' The command timeout is taken from the connection timeout value.
            cmd.CommandTimeout = conn.ConnectionTimeout
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "Insert_btransub"
            cmd.Transaction = tns

            For Each dr As DataRow In DTBLE_DSUBLIST.Rows
                ' Each row's TRNASID comes from a fresh Services.GetMaxNo call made before that
                ' row's insert.
                cmd.Parameters.AddWithValue("pTRNASID", Services.GetMaxNo("btransub", "TRNASID", "", conn))
                cmd.Parameters.AddWithValue("pBILLID", pbillid)
                cmd.Parameters.AddWithValue("pITEM_ROW", dr.Item("TAKA"))
                cmd.Parameters.AddWithValue("pSRNO", dr.Item("SRNO"))
                cmd.Parameters.AddWithValue("pPCS", dr.Item("PCS"))
                cmd.Parameters.AddWithValue("pQTY", dr.Item("QTY"))
                cmd.ExecuteNonQuery()
                ' Parameters are cleared so the next row can add the same names again.
                cmd.Parameters.Clear()
            Next
            tns.Commit()

        Catch ex As Exception
            ' A rollback here also undoes the update-mode delete, so the bill's previous sub rows
            ' survive a failed save.
            If tns IsNot Nothing Then tns.Rollback()
            Exceptions(ex.Message, "SaveSubLists")
        Finally
            If cmd IsNot Nothing Then cmd.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Gathers the distinct PUR_BILL_ID values from flx_Entry, then the first matching case
    ''' applies. BPBILL only calls ChallanClearance. The GROUP SUM option or the BTRANS table sets
    ''' takacleared to '0' when DELETE is True and '1' otherwise. Any other nature calls
    ''' ChallanClearance and ClearAgencyCommissionReport with "0" or "1". Nature DEFAULT changes
    ''' nothing.
    ''' </summary>
    Private Sub CheckChallanClrearance(ByVal DELETE As Boolean)
        Dim arrlst As New ArrayList

        Try
            If EPT_NATURE.Trim.ToUpper = "DEFAULT" Then Exit Sub

            With flx_Entry
                For i As Integer = 1 To (.Rows.Count - 1)
                    ' A blank PUR_BILL_ID becomes 0 through Val, so 0 can enter the list once like
                    ' any other id.
                    If Searchbillid(CInt(Val(.GetDataDisplay(i, "PUR_BILL_ID"))), arrlst) = False Then
                        arrlst.Add(Val(.GetDataDisplay(i, "PUR_BILL_ID")))
                    End If
                Next
            End With
            ' This comparison is exact and case-sensitive, unlike the trimmed, upper-cased DEFAULT
            ' check above.
            If EPT_NATURE = "BPBILL" Then
                If arrlst.Count > 0 Then
                    For i As Integer = 0 To arrlst.Count - 1
                        Services.ChallanClearance(CInt(Val(arrlst(i))), conn, EPT_NATURE, False, "")
                    Next
                End If
            ElseIf APP_OPTIONS.CO_SET_SUM_SLECHLN.ToUpper = "GROUP SUM" Then
                If arrlst.Count > 0 Then
                    For i As Integer = 0 To arrlst.Count - 1
                        If DELETE = True Then
                            Services.ExecuteQuery("UPDATE BILLMASTER SET takacleared='0' WHERE TrnasID=" & Val(arrlst(i)) & "; commit;", True, conn)
                        Else

                            Services.ExecuteQuery("UPDATE BILLMASTER SET takacleared='1' WHERE TrnasID=" & Val(arrlst(i)) & "; commit;", True, conn)
                        End If
                    Next
                End If
            ElseIf DATA_GETTING_TABLE = "BTRANS" Then
                If arrlst.Count > 0 Then
                    For i As Integer = 0 To arrlst.Count - 1
                        If DELETE = True Then
                            Services.ExecuteQuery("UPDATE BILLMASTER SET takacleared='0' WHERE TrnasID=" & Val(arrlst(i)) & "; commit;", True, conn)
                        Else

                            Services.ExecuteQuery("UPDATE BILLMASTER SET takacleared='1' WHERE TrnasID=" & Val(arrlst(i)) & "; commit;", True, conn)
                        End If
                    Next
                End If
            Else
                If arrlst.Count > 0 Then
                    For i As Integer = 0 To arrlst.Count - 1
                        Services.ChallanClearance(CInt(Val(arrlst(i))), conn, EPT_NATURE, False, "")

                        ' DELETE picks the flag passed on: "0" when deleting, "1" otherwise.
                        If DELETE = True Then ClearAgencyCommissionReport(CInt(Val(arrlst(i))), "0") Else ClearAgencyCommissionReport(CInt(Val(arrlst(i))), "1")

                    Next
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "CheckChallanClrearance")
        Finally
            arrlst = Nothing
        End Try
    End Sub

End Class
