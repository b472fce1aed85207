' Manages the sub-item popup grid behind a sales order line, and copies a saved bill into a
' voucher. Sub-item rows in flxsubItem are packed into the SIZEDESC cell of the current flx_Entry
' row as "COL:value;COL:value" records joined by "#", and LoadSubListData unpacks that text back
' into the grid. When the popup is confirmed, totals from flxSubTotal are written onto the main
' row, the cursor moves on, and line and net totals are recalculated. Helper lookups query ctrans
' and pcktrans for the account in txt_Account.Tag to find its last rate, godown and colour codes
' for an item.
Imports System.ComponentModel
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Options.SettingsInterface
Imports GARRETRA.Users.UsersManager
Imports GARRETRA.Listers.ProductLister
Imports GARRETRA.Orders.Common
Imports GARRETRA.Options
Imports GARRETRA.Common.Formatting

Partial Public Class SalesOrderEntryForm
    Inherits System.Windows.Forms.Form

    'FIELDS

    Public Structure AddLessCols
        Dim SrNo As Integer
        Dim Description As Integer
        Dim PostInAC As Integer
        Dim RateAmount As Integer
        Dim OnAmount As Integer
        Dim ALAmount As Integer
        Dim Remarks As Integer
        Dim OutPut As Integer
        Dim TransID As Integer
        Dim ACTransID As Integer
        Dim Expression As Integer
        Dim Behavior As Integer
        Dim CalWithBill As Integer
        Dim Kind As Integer
        Dim SourceVal As Integer
        Dim recpay_id As Integer
    End Structure

    ''' <summary>
    ''' Works only once the bill has an id in txt_bill.Tag. The form's state is passed to
    ''' xtraOutSend.XShow, and a positive voucher id it returns is stored in billmaster.CATID for
    ''' this bill before the bill's clearance is set; any other result leaves _VOUCHERCLEARED False.
    ''' </summary>
    Private Sub btn_copybill_Click(sender As Object, e As EventArgs) Handles btn_copybill.Click
        If Val(txt_bill.Tag) > 0 Then
            Me.Cursor = Cursors.WaitCursor
            ' Bill value comes from the Amount cell of the first row of the totals grid.
            Dim _BillValue As Double = Val(flx_ETotals(0, "Amount"))
            Dim _VchID As Integer = 0
            Dim _RetOutBill As New xtraOutSend(Services.GetConnectedDatabaseName)

            _VchID = _RetOutBill.XShow(MdiParent, CONN, Val(txt_bill.Tag), COMPANY_ID, txtmsk_Date.Text.ToString, txt_Account.Text, Val(txt_Account.Tag), flx_Entry, txt_challan.Text, txtmsk_chDate.Text.ToString, _BillValue, NET_AMOUNT, USER_ID, Val(txt_broker.Tag), MENU_TYPE, _EPT_DTBLE)
            If _VchID > 0 Then
                'Execute query to update category_id (VchID)
                Services.ExecuteQuery("UPDATE billmaster SET CATID=" & _VchID & " WHERE (TrnasID=" & Val(txt_bill.Tag) & ");", True, CONN)
                SetVoucherClearance(Val(txt_bill.Tag))
                _VOUCHERCLEARED = True
            Else
                _VOUCHERCLEARED = False
            End If
            Me.Cursor = Cursors.Default
        Else
            MessageBox.Show("Save this Sale Order first.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' The popup is hidden before its rows are packed and pushed to the main grid, so a confirmed
    ''' edit always closes the lister.
    ''' </summary>
    Private Sub btnListOK_Click(sender As Object, e As EventArgs) Handles btnListOK.Click
        ShowSubItemLister(False, 0)
        SetSubItemData()
    End Sub

    ''' <summary>
    ''' Rows with a blank desc1 or a QTY of zero or less add nothing, and SRNO, DESC1 and hidden
    ''' columns are skipped. For example, rows QTY 5/PCS 2 and QTY 3/PCS 1 give
    ''' "QTY:5;PCS:2#QTY:3;PCS:1".
    ''' </summary>
    Private Sub SetSubItemData()
        Dim _SubItemStr As String = ""
        Try
            With flxsubItem
                For k As Integer = 1 To .Rows.Count - 1
                    For z As Integer = 0 To .Cols.Count - 1
                        If flxsubItem.GetDataDisplay(k, "desc1").Trim.Length > 0 Then
                            If Val(.GetDataDisplay(k, "QTY")) > 0 Then
                                Select Case .Cols(z).Name.ToUpper
                                    Case "SRNO", "DESC1"
                                    Case Else
                                        If .Cols(z).Visible = True Then _SubItemStr += .Cols(z).Name.ToUpper & ":" & .GetDataDisplay(k, z) & ";"
                                End Select
                            End If
                        End If
                    Next
                    ' Each row's trailing ";" is swapped for the "#" record separator; a row that
                    ' added nothing leaves the string unchanged.
                    If _SubItemStr.EndsWith(";") Then
                        _SubItemStr = Mid(_SubItemStr, 1, _SubItemStr.Length - 1)
                        _SubItemStr += "#"
                    End If
                Next
            End With
            ' Every record ends in "#", so the last character is the extra separator and is
            ' removed.
            If _SubItemStr.Contains("#") = True Then
                _SubItemStr = Mid(_SubItemStr, 1, _SubItemStr.Length - 1)
            End If
            ' The packed text is stored on the active main row; LoadSubListData reads this same
            ' cell back.
            flx_Entry(flx_Entry.Row, "SIZEDESC") = _SubItemStr
            SetSubTotalToMainGrd()
            flx_Entry.Focus()
            Dim _FindNextCol As Integer = 0
            _FindNextCol = FindNextEditableCol(flx_Entry, flx_Entry.Row, flx_Entry.Col)
            ' Results -1 and -2 both append a new row, -3 moves to column 1 of the next row, and
            ' any other value is the column to move to.
            Select Case _FindNextCol
                Case -1
                    InsertNewRowAtLast(flx_Entry)
                Case -2
                    InsertNewRowAtLast(flx_Entry)
                Case -3
                    flx_Entry.Row = flx_Entry.Row + 1
                    flx_Entry.Col = 1
                Case Else
                    flx_Entry.Col = _FindNextCol
            End Select
            ' Serial numbers are renumbered before the row's formulas and the net amount are
            ' recalculated from the new values.
            SetGrdSrNos(flx_Entry)
            EvaluatateFormulaAndTotals(flx_Entry.Row, flx_Entry)
            CalculateNETAmount(True)
        Catch ex As Exception
            Exceptions(ex.Message, "SetSubItemData")
        End Try
    End Sub

    ''' <summary>
    ''' Only columns that flx_Entry also has (FindColumn not 0) and that are visible are copied.
    ''' Values are taken from subtotal row 0 through Val, so a total of "8" becomes 8; a blank total
    ''' leaves the main cell as it was.
    ''' </summary>
    Private Sub SetSubTotalToMainGrd()
        Try
            With flxSubTotal
                For q As Integer = 0 To .Cols.Count - 1
                    If FindColumn(.Cols(q).Name) <> 0 Then
                        If .Cols(q).Visible = True Then
                            Select Case .Cols(q).Name.ToUpper
                                ' Cut, colour code and rate are not summed, so the first sub-item
                                ' row's value is used for the whole line.
                                Case "CUT", "COLORCODE", "RATE"
                                    ' Reads row 1 of the sub-item grid, the first data row below
                                    ' the header.
                                    flx_Entry(flx_Entry.Row, .Cols(q).Name) = flxsubItem.GetDataDisplay(1, .Cols(q).Name)
                                Case Else
                                    If .GetDataDisplay(0, q).Trim.Length > 0 Then
                                        flx_Entry(flx_Entry.Row, .Cols(q).Name) = Val(.GetDataDisplay(0, q))
                                    End If
                            End Select
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetSubTotalToMainGrd")
        End Try
    End Sub

    ''' <summary>
    ''' Inverse of SetSubItemData. "QTY:5;PCS:2#QTY:3" becomes two rows, each given the main row's
    ''' desc1. Each pair must hold a ":", or the index error is caught and reported and the grid
    ''' keeps the rows filled so far.
    ''' </summary>
    Private Sub LoadSubListData(ByVal rowIndex As Integer)
        Dim ALLSUBRECORD As String = ""
        Dim aSizedesc() As String
        Dim aSubSizeDesc() As String
        Dim ColName As String = ""
        Dim ColVal As String = ""
        Dim _RowIndex As Integer = 0

        Try
            ALLSUBRECORD = flx_Entry.GetDataDisplay(rowIndex, "SIZEDESC")

            With flxsubItem
                'clear grid
                .Rows.Count = 1
                ' Drawing is paused while rows are filled; Finally turns it back on even after an
                ' error.
                .Redraw = False

                If ALLSUBRECORD.Trim.Length > 0 Then
                    aSizedesc = ALLSUBRECORD.Split("#")

                    If aSizedesc.Length > 0 Then
                        For j As Integer = 0 To (aSizedesc.Length - 1)
                            _RowIndex = .Rows.Add.Index
                            .Item(_RowIndex, "desc1") = flx_Entry.GetDataDisplay(rowIndex, "desc1")
                            aSubSizeDesc = aSizedesc(j).Split(";")
                            If aSubSizeDesc.Length > 0 Then
                                For k As Integer = 0 To (aSubSizeDesc.Length - 1)
                                    ColName = aSubSizeDesc(k).Split(":")(0)
                                    ColVal = aSubSizeDesc(k).Split(":")(1)
                                    .Item(_RowIndex, ColName) = ColVal
                                Next
                            End If
                            ' Each rebuilt row has its formulas evaluated so derived columns match
                            ' the stored values.
                            EvaluatateFormulaAndTotals(_RowIndex, flxsubItem)
                        Next
                    End If
                End If
                .Redraw = True
                SetGrdSrNos(flxsubItem)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadSubListData")
        Finally
            flxsubItem.Redraw = True
            Erase aSizedesc
            Erase aSubSizeDesc
        End Try
    End Sub

    ''' <summary>
    ''' Same navigation as the main grid, except that -3 moves to column 2 of the next row.
    ''' </summary>
    Private Sub flx_inw_items_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxsubItem.AfterEdit
        Dim _findNextCol As Integer = 0
        _findNextCol = FindNextEditableCol(flxsubItem, e.Row, e.Col)
        Select Case _findNextCol
            Case -1
                InsertNewRowAtLast(flxsubItem)
            Case -2
                InsertNewRowAtLast(flxsubItem)
            Case -3
                flxsubItem.Row = e.Row + 1
                flxsubItem.Col = 2
            Case Else
                flxsubItem.Col = _findNextCol
        End Select
        ' Only an edit in the PCS column triggers recalculation of that row.
        If e.Col = flxsubItem.Cols("PCS").Index Then
            EvaluatateFormulaAndTotals(e.Row, flxsubItem)
        End If
        SetGrdSrNos(flxsubItem)
    End Sub

    Private Sub btnListCancel_Click(sender As Object, e As EventArgs) Handles btnListCancel.Click
        ShowSubItemLister(False, 0)
    End Sub

    ''' <summary>
    ''' Insert with no modifier keys appends a row; Shift+Delete removes the selected rows.
    ''' </summary>
    Private Sub flxsubItem_KeyDown(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flxsubItem.KeyDown
        With flxsubItem
            If e.Control = False And e.Shift = False And e.Alt = False Then
                If e.KeyCode = Keys.Insert Then
                    InsertNewRowAtLast(flxsubItem)
                End If
            End If

            If e.Control = False And e.Shift = True And e.Alt = False Then
                If e.KeyCode = Keys.Delete Then
                    RemoveSelectedRows(flxsubItem, 0)
                End If
            End If

        End With
    End Sub

    ''' <summary>
    ''' DESC1 is never edited here: focus moves one column right and the edit is cancelled.
    ''' </summary>
    Private Sub flxsubItem_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxsubItem.BeforeEdit
        With flxsubItem
            If e.Col = flxsubItem.Cols("DESC1").Index Then
                flxsubItem.Col = e.Col + 1
                e.Cancel = True
            End If
        End With
    End Sub

    ''''''''''''PRIVATE FUNCTIONS

    'Pass item_id
    Private Function GetLastRate(ByVal itemcode As Integer, ByVal currentrate As Double) As Double
        ' The caller's rate is the default, returned when there is no match, no account or an
        ' error. The subquery finds the account's latest bill date in ctrans for this MENU_TYPE,
        ' across all items. The row for this item on that date with the highest BILLTRANSID is
        ' chosen, so an item missing from that latest date keeps the default.
        GetLastRate = currentrate
        Dim dt1 As New DataTable
        Dim _Sql As String = ""
        Try
            _Sql = "select ctrans.`BILLTRANSID`, ctrans.`RATE`, ctrans.`BILLDT` " & _
                       "from ctrans " & _
                       "where `ctrans`.`BILLDT` in " & _
                       "(select  max(ctrans.`BILLDT`) " & _
                       "from ctrans " & _
                       "where ctrans.`MENU_TYPE`=" & MENU_TYPE & " and ctrans.`PARTY_ID`=" & Val(txt_Account.Tag) & " group by ctrans.`PARTY_ID`) " & _
                       "and ctrans.itemcode=" & itemcode & " and ctrans.`PARTY_ID`=" & Val(txt_Account.Tag) & " " & _
                       "order by ctrans.`BILLTRANSID` desc limit 1;"
            dt1 = Services.ExecuteQuery(_Sql, CONN).Tables(0)
            ' The query runs either way, but its rate is used only when an account is selected.
            If Val(txt_Account.Tag) > 0 Then
                If dt1.Rows.Count > 0 Then
                    GetLastRate = dt1.Rows(0).Item("RATE")
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetLastRate")
        Finally
            dt1.Dispose()
        End Try
    End Function

    'Pass item_id
    Private Function GetLastGodown(ByVal itemcode As Integer) As String
        ' Same lookup as GetLastRate, returning that row's GODOWN trimmed and uppercased, or ""
        ' when nothing matches or an error occurs.
        GetLastGodown = ""
        Dim dt2 As New DataTable
        Dim _Sql As String = ""
        Try
            _Sql = "select ctrans.`BILLTRANSID`,ctrans.GODOWN, ctrans.`RATE`, ctrans.`BILLDT` " & _
                       "from ctrans " & _
                       "where `ctrans`.`BILLDT` in " & _
                       "(select  max(ctrans.`BILLDT`) " & _
                       "from ctrans " & _
                       "where ctrans.`MENU_TYPE`=" & MENU_TYPE & " and ctrans.`PARTY_ID`=" & Val(txt_Account.Tag) & " group by ctrans.`PARTY_ID`) " & _
                       "and ctrans.itemcode=" & itemcode & " and ctrans.`PARTY_ID`=" & Val(txt_Account.Tag) & " " & _
                       "order by ctrans.`BILLTRANSID` desc limit 1;"
            dt2 = Services.ExecuteQuery(_Sql, CONN).Tables(0)

            If dt2.Rows.Count > 0 Then
                GetLastGodown = dt2.Rows(0).Item("GODOWN").ToString.Trim.ToUpper
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetLastGodown")
        Finally
            dt2.Dispose()
        End Try
    End Function

    Private Function GetColourNos(ByVal rowIndex As Integer) As String
        ' The result starts and ends with "|". Codes A and B give "|A|B|", no rows give "|", and
        ' an error gives "".
        GetColourNos = "|"
        Dim dtColourNo As New DataTable
        Dim _Sql As String = ""
        Try
            ' Distinct colour codes from pcktrans for the row's itemcode and the selected account,
            ' sorted.
            _Sql = "Select DISTINCT pcktrans.`COLORCODE` FROM pcktrans WHERE pcktrans.`ITEMCODE`=" & Val(flx_Entry.GetDataDisplay(rowIndex, "itemcode")) & " AND pcktrans.`PARTY_ID`=" & Val(txt_Account.Tag) & " ORDER BY pcktrans.`COLORCODE`;"
            dtColourNo = Services.ExecuteQuery(_Sql, CONN).Tables(0)
            For Each dtRow As DataRow In dtColourNo.Rows
                GetColourNos += dtRow.Item("COLORCODE") & "|"
            Next
        Catch ex As Exception
            GetColourNos = ""
            Exceptions(ex.Message, "GetColourNos")
        Finally
            dtColourNo.Dispose()
        End Try
    End Function

    Public Structure LotGridRow
        Dim SRNO As Integer
        Dim SEL As Integer
        Dim CHDATE As Integer
        Dim VOUHCER As Integer
        Dim CHALLNNO As Integer
        Dim PATYNAME As Integer
        Dim MENU As Integer
        Dim BILL_ID As Integer
    End Structure

End Class
