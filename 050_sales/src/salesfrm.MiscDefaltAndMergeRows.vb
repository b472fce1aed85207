' Collects the sale's miscellaneous and despatch details, looks up broker and delivery parties
' while the user edits the misc grid, steps between saved vouchers, and merges duplicate item
' lines in the entry grid. A party lookup writes the chosen account name into the misc grid cell
' and its id into that row's UserData, and GetMiscInfo later reads those cells into a one-row
' DataSet. In the entry grid, merging folds the current line's quantities into a matching earlier
' line and then removes the current line; in sub-item mode, row UserData instead marks rows for
' deletion. Row indexes are fixed by meaning: misc row 0 is the broker, row 4 is the delivery
' party and row 5 is the last row.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common.comfunc
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validator.Interface
Imports DevExpress.XtraEditors

Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

#Region "variable declaration"
#End Region

#Region "Miscellanious information and Voucher Info"

    ''' <summary>
    ''' Builds one DataTable with a single row of string-like values. flx_Misc_Defalt supplies rows
    ''' 0 to 5 of column 1, and flx_Misc supplies two rows read at columns 1, 3, 5 and 7. An empty
    ''' cell becomes "" rather than DBNull.
    ''' </summary>
    Private Function GetMiscInfo() As DataSet
        Dim ds As New DataSet
        Dim dt As New System.Data.DataTable
        Try
            dt.Columns.Add("BROKER", GetType(String)).ColumnName = "BROKER"
            dt.Columns.Add("BROKERADD", GetType(String)).ColumnName = "BROKERADD"
            dt.Columns.Add("HASTE", GetType(String)).ColumnName = "HASTE"
            dt.Columns.Add("DHARA", GetType(String)).ColumnName = "DHARA"
            dt.Columns.Add("PAYDAYS", GetType(String)).ColumnName = "PAYDAYS"
            dt.Columns.Add("DELVTO", GetType(String)).ColumnName = "DELVTO"
            dt.Columns.Add("REMARKS", GetType(String)).ColumnName = "REMARKS"
            dt.Columns.Add("LRNO", GetType(String)).ColumnName = "LRNO"
            dt.Columns.Add("LRDT", GetType(String)).ColumnName = "LRDT"
            dt.Columns.Add("CASENO", GetType(String)).ColumnName = "CASENO"
            dt.Columns.Add("TRANSPORTER", GetType(String)).ColumnName = "TRANSPORTER"
            dt.Columns.Add("WEIGHT", GetType(String)).ColumnName = "WEIGHT"
            dt.Columns.Add("FREIGHT", GetType(String)).ColumnName = "FREIGHT"
            dt.Columns.Add("NOCASES", GetType(String)).ColumnName = "NOCASES"
            dt.Columns.Add("DESTINATION", GetType(String)).ColumnName = "DESTINATION"

            Dim myRow As DataRow = dt.NewRow
            myRow("BROKER") = IIf(IsNothing(flx_Misc_Defalt.Item(0, 1)), "", flx_Misc_Defalt.Item(0, 1))
            ' BROKERADD comes from the grid's Tag, not from a cell. If Tag is Nothing, ToString
            ' throws, so control jumps to the Catch before the table is added, and the caller gets
            ' a DataSet with no tables.
            myRow("BROKERADD") = flx_Misc_Defalt.Tag.ToString
            myRow("HASTE") = IIf(IsNothing(flx_Misc_Defalt.Item(1, 1)), "", flx_Misc_Defalt.Item(1, 1))
            myRow("DHARA") = IIf(IsNothing(flx_Misc_Defalt.Item(2, 1)), "", flx_Misc_Defalt.Item(2, 1))
            myRow("PAYDAYS") = IIf(IsNothing(flx_Misc_Defalt.Item(3, 1)), "", flx_Misc_Defalt.Item(3, 1))
            myRow("DELVTO") = IIf(IsNothing(flx_Misc_Defalt.Item(4, 1)), "", flx_Misc_Defalt.Item(4, 1))
            myRow("REMARKS") = IIf(IsNothing(flx_Misc_Defalt.Item(5, 1)), "", flx_Misc_Defalt.Item(5, 1))

            ' Row 0 of flx_Misc holds LR number, LR date, case number and transporter, and row 1
            ' holds weight, freight, number of cases and destination, each at an odd column.
            myRow("LRNO") = IIf(IsNothing(flx_Misc.Item(0, 1)), "", flx_Misc.Item(0, 1))
            myRow("LRDT") = IIf(IsNothing(flx_Misc.Item(0, 3)), "", flx_Misc.Item(0, 3))
            myRow("CASENO") = IIf(IsNothing(flx_Misc.Item(0, 5)), "", flx_Misc.Item(0, 5))
            myRow("TRANSPORTER") = IIf(IsNothing(flx_Misc.Item(0, 7)), "", flx_Misc.Item(0, 7))
            myRow("WEIGHT") = IIf(IsNothing(flx_Misc.Item(1, 1)), "", flx_Misc.Item(1, 1))
            myRow("FREIGHT") = IIf(IsNothing(flx_Misc.Item(1, 3)), "", flx_Misc.Item(1, 3))
            myRow("NOCASES") = IIf(IsNothing(flx_Misc.Item(1, 5)), "", flx_Misc.Item(1, 5))
            myRow("DESTINATION") = IIf(IsNothing(flx_Misc.Item(1, 7)), "", flx_Misc.Item(1, 7))

            dt.Rows.Add(myRow)
            ds.Tables.Add(dt)

        Catch ex As Exception
            ' Any failure is reported through Exceptions, and the DataSet is still returned,
            ' possibly without its table.
            Exceptions(ex.Message, "GetMiscInfo()")
        End Try

        Return ds

    End Function

#End Region

#Region "Misc grid flxMiscDefault"
    ''' <summary>
    ''' Rows 0 and 4 open the account lister, seeded with the text just typed. The picked account's
    ''' name replaces that text, and its TrnasID is stored in the row's UserData. Row 5 is the last
    ''' row, so finishing it moves focus to flx_Misc when its panel is visible and to Save
    ''' otherwise. Any other row simply advances to the next row.
    ''' </summary>
    Private Sub flx_Misc_Defalt_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Misc_Defalt.AfterEdit
        With flx_Misc_Defalt
            If e.Row = 0 Then
                Dim dt As New System.Data.DataTable
                Try
                    dt = ShowPartyLister(flx_Misc_Defalt.GetDataDisplay(e.Row, e.Col), True)
                    If dt.Rows.Count > 0 Then
                        flx_Misc_Defalt.Item(e.Row, e.Col) = dt.Rows(0).Item("Account")
                        flx_Misc_Defalt.Rows(e.Row).UserData = Val(dt.Rows(0).Item("TrnasID"))
                    End If
                    ' The cursor advances even when the lister returns no rows, leaving the typed
                    ' text in place.
                    .Row = e.Row + 1
                Catch ex As Exception
                    Exceptions(ex.Message, "flx_Entry_AfterEdit : ShowPartyLister")
                Finally
                    ' Disposing is done only after the needed values have been copied into the
                    ' grid.
                    dt.Dispose()
                End Try
            ElseIf e.Row = 5 Then
                If pnl_flxMic.Visible Then
                    flx_Misc.Col = 1
                    flx_Misc.Row = 0
                    flx_Misc.Focus()
                Else
                    btn_Save.Focus()
                End If
            ElseIf e.Row = 4 Then
                Dim dt As New System.Data.DataTable
                Try
                    dt = ShowPartyLister(flx_Misc_Defalt.GetDataDisplay(e.Row, e.Col), False)
                    If dt.Rows.Count > 0 Then
                        flx_Misc_Defalt.Item(e.Row, e.Col) = dt.Rows(0).Item("Account")
                        flx_Misc_Defalt.Rows(e.Row).UserData = Val(dt.Rows(0).Item("TrnasID"))

                        ' With despatch details enabled, the delivery party's del_city and
                        ' transport fill the cells that GetMiscInfo reads as DESTINATION and
                        ' TRANSPORTER.
                        If ALLOW_DESPATCH_DETAILS Then
                            flx_Misc.Item(1, 7) = dt.Rows(0).Item("del_city")
                            flx_Misc.Item(0, 7) = dt.Rows(0).Item("transport")
                        End If
                    End If
                    .Row = e.Row + 1
                Catch ex As Exception
                    Exceptions(ex.Message, "flx_Entry_AfterEdit : ShowPartyLister")
                Finally
                    dt.Dispose()
                End Try
            Else
                .Row = e.Row + 1
                .Col = 1
            End If

        End With
    End Sub
    ''' <summary>
    ''' Opens the account lister with the given name as its search text and returns the table it
    ''' produces. If the lister throws, the empty table created here is returned, so a caller's
    ''' Rows.Count check skips the update.
    ''' </summary>
    Private Function ShowPartyLister(ByVal pPartyName As String, ByVal BrokerOnly As Boolean) As DataTable
        Dim dt As New DataTable
        Dim FindAcc As New accountLister.listerfrm
        Try
            ' The Finally block puts back the default cursor and disposes the lister even when
            ' LoadLister fails.
            Cursor = Cursors.WaitCursor
            dt = FindAcc.LoadLister(MdiParent, accountLister.listerfrm.ListerEnum.F_AccountLister _
                                                                  , pPartyName _
                                                                  , COMPANY_DESIMALS_FORMAT _
                                                                  , _CompanyID, conn, 0, "", accountLister.listerfrm.BillEnum._ALL, "",
                                                                   accountLister.listerfrm.BillStatEnum._ALL_Confirmed_UnConfirmed,
                                                                   False, False, _AcYear, False, True)
        Catch ex As Exception
            Exceptions(ex.Message, "ShowPartyLister")
        Finally
            FindAcc.Dispose()
            Cursor = Cursors.Default
        End Try
        Return dt
    End Function
    Private Sub flx_Misc_Defalt_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Misc_Defalt.BeforeEdit
        ' Column 0 cannot be edited, so any edit attempt there is cancelled and the cursor is
        ' moved to the value column.
        If e.Col = 0 Then
            e.Cancel = True
            flx_Misc_Defalt.Col = 1
        End If
    End Sub
    Private Sub flx_Misc_Defalt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flx_Misc_Defalt.KeyDown
        With flx_Misc_Defalt
            ' Delete clears both the value in column 1 and its stored id (UserData 0). Row 4 is
            ' refused because the delivery code must stay set.
            If e.KeyCode = Keys.Delete Then
                If .Col = 1 Then
                    If (.Row <> 4) Then
                        .Item(.Row, .Col) = ""
                        flx_Misc_Defalt.Rows(.Row).UserData = 0
                    Else
                        MessageBox.Show("Delivery Code can not be removed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                ' Escape uses ALLOW_DESPATCH_DETAILS to decide where focus goes, whereas AfterEdit
                ' on row 5 checks pnl_flxMic.Visible instead.
                If ALLOW_DESPATCH_DETAILS Then
                    flx_Misc.Row = 0
                    flx_Misc.Col = 1
                    flx_Misc.Focus()
                Else
                    btn_Save.Focus()
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                ' Enter on row 4 moves to row 5 explicitly.
                If .Row = 4 Then
                    .Row = 5
                End If
            End If
        End With
    End Sub
#End Region

#Region "Feture Buttons"

    Private Sub btn_Previous_Click(sender As System.Object, e As System.EventArgs) Handles btn_Previous.Click
        Dim tempID As Integer = 0
        ' A positive return is the voucher number to show. The voucher and edit-mode reservations
        ' are released before the new number is written and PrepareToLoadBill loads it, and the
        ' result of that load sets EditMode.
        Dim ReturnPvNo As Integer = _ComnFunc.MoveBetweenVouchers(tempID, MoveTo.Previous, txt_VucherNo.Text, _mnuType, _CompanyID, Me.Tag, _DSerial, _
                                                           conn, btn_Previous, btn_Next, Nothing, Nothing)
        If ReturnPvNo > 0 Then
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
            txt_VucherNo.Text = ReturnPvNo
            ' tempID, as it stands after the move call, is kept in txt_Bill.Tag for the bill load.
            txt_Bill.Tag = tempID
            EditMode = PrepareToLoadBill()
        End If
    End Sub
    Private Sub btn_Next_Click(sender As System.Object, e As System.EventArgs) Handles btn_Next.Click
        Dim tempID As Integer = 0
        Dim ReturnReceiptNo As Integer = _ComnFunc.MoveBetweenVouchers(tempID, MoveTo.Nextious, txt_VucherNo.Text, _mnuType, _CompanyID, Me.Tag, _DSerial, _
                                                          conn, btn_Previous, btn_Next, Nothing, Nothing)
        If ReturnReceiptNo > 0 Then
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
            txt_VucherNo.Text = ReturnReceiptNo
            txt_Bill.Tag = tempID
            EditMode = PrepareToLoadBill()
        Else
            PrepareToNewBill(REPEAT_PARTY_ACCOUNT, False)
        End If
    End Sub
#End Region

    Private Sub txt_Account_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Account.KeyPress
        ' Any keystroke clears this flag, and Enter is turned into Tab so focus moves to the next
        ' control.
        FirstRun_for_textChange_AccountList = False
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

#Region "Merge Rows"
    ''' <summary>
    ''' Returns False straight away when MERGE_SIMILAR_ENTRIES is off or when there are fewer than
    ''' two data rows, since row 0 is not data. On a merge, MergedRow receives the index of the
    ''' first matching row, and the current row is removed. Example: current row 5 has itcode A,
    ''' pack 10, rate 50 and qty 3, and row 2 matches with qty 4. Row 2 becomes qty 7, row 5 is
    ''' removed and MergedRow is 2.
    ''' </summary>
    Private Function MergeRows(pCurrentRow As Integer, ByRef MergedRow As Integer, SubItemRowIndex As Integer) As Boolean
        Dim MergeStatus As Boolean = False
        If MERGE_SIMILAR_ENTRIES = False Then Exit Function
        Dim pItemCode As String = ""
        Dim pPcs As Integer = 0
        Dim pQty As Double = 0
        Dim pRate As Double = 0
        Dim pPack As Integer = 0
        Dim pDesc2 As String = ""

        Dim pFoundRow As Integer = 0
        Dim Rows As Integer = 0
        Try
            With flx_Entry
                Rows = .Rows.Count - 1
                If Rows < 2 Then Exit Function
                ' With CO_BARCD_ON_BUNDLE "0", lines match on itcode, Pack and Rate, plus Desc2
                ' when that column exists and the current row has a value. Otherwise lines match
                ' on itemcode alone and a bundle count is raised.
                If APP_OPTIONS.CO_BARCD_ON_BUNDLE = "0" Then
                    If SubItemRowIndex <= 0 Then
                        pItemCode = .Item(pCurrentRow, "itcode")
                        pPack = .Item(pCurrentRow, "Pack")
                        pQty = .Item(pCurrentRow, "Qty")
                        pRate = .Item(pCurrentRow, "Rate")
                        If FindColumn("Pcs") < 0 Then
                            pPcs = 0
                        Else
                            pPcs = .Item(pCurrentRow, "Pcs")
                        End If
                        If FindColumn("Desc2") < 0 Then
                            pDesc2 = ""
                        Else
                            pDesc2 = .Item(pCurrentRow, "Desc2")
                        End If
                        For i As Integer = 1 To Rows
                            If i <> pCurrentRow Then
                                ' This tests the current row's ItemCode, not row i's, so a current
                                ' row with no ItemCode never merges.
                                If IsNothing(.Item(pCurrentRow, "ItemCode")) = False Then
                                    If .Item(i, "itcode") = pItemCode Then
                                        If .Item(i, "Pack") = pPack Then
                                            If .Item(i, "Rate") = pRate Then
                                                ' An empty Desc2 on the current row means Desc2 is
                                                ' ignored when matching.
                                                If pDesc2.Length > 0 Then
                                                    If .Item(i, "desc2") = pDesc2 Then
                                                        ' Only the first match receives the added Pcs and
                                                        ' Qty. Later matches only set MergeStatus, and the
                                                        ' current row is still removed once.
                                                        If pFoundRow = 0 Then pFoundRow = i
                                                        ' Pcs is added only when the current row has a
                                                        ' positive Pcs, so a line without pieces leaves the
                                                        ' target's Pcs unchanged.
                                                        If pPcs > 0 AndAlso pFoundRow = i Then .Item(pFoundRow, "Pcs") = .Item(i, "Pcs") + pPcs
                                                        If pFoundRow = i Then .Item(pFoundRow, "Qty") = .Item(i, "Qty") + pQty
                                                        MergeStatus = True
                                                    End If
                                                Else
                                                    If pFoundRow = 0 Then pFoundRow = i
                                                    If pPcs > 0 AndAlso pFoundRow = i Then .Item(pFoundRow, "Pcs") = .Item(i, "Pcs") + pPcs
                                                    If pFoundRow = i Then .Item(pFoundRow, "Qty") = .Item(i, "Qty") + pQty
                                                    MergeStatus = True
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    Else
                        ' Here pFoundRow stays 0 and MergeStatus stays False, so MergedRow is left
                        ' alone and the current row is not removed below. MergeSubItemRows does
                        ' its own deletions.
                        MergeSubItemRows(SubItemRowIndex)
                    End If
                Else
                    If SearchColumns("bundle") Then
                        Dim pItemcode2 As Integer = .Item(pCurrentRow, "itemcode")
                        For i As Integer = 1 To Rows
                            If i <> pCurrentRow Then
                                If IsNothing(.Item(pCurrentRow, "ItemCode")) = False Then
                                    If .Item(i, "itemcode") = pItemcode2 Then
                                        If pFoundRow = 0 Then pFoundRow = i
                                        ' In bundle mode the current row adds one bundle to the
                                        ' first match. For example, bundle 2 becomes 3.
                                        If pFoundRow = i Then .Item(pFoundRow, "bundle") = .Item(pFoundRow, "bundle") + 1
                                        MergeStatus = True
                                    End If
                                End If
                            End If
                        Next
                    Else
                        ' Without a bundle column, nothing is merged and the function returns
                        ' False.
                        MessageBox.Show("Barcode on Bundle enabled, but column Bundle not found.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                If pFoundRow <> 0 Then
                    MergedRow = pFoundRow
                End If
                If MergeStatus = True Then
                    RemoveSelectedRows(flx_Entry, pCurrentRow)
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "MergeRows")
        End Try
        MergeRows = MergeStatus
    End Function
    ''' <summary>
    ''' Walks from currentrowindex up to row 1. Each row r is folded into the first earlier row c
    ''' with the same itcode whose UserData is Nothing: pack, pcs and qty are added, rate is taken
    ''' from r, totals are recomputed for c, and r is marked with UserData 1. Example: row 1 has X
    ''' with qty 2 and row 3 has X with qty 5, so row 1 becomes qty 7 and row 3 is marked. The
    ''' marked rows are then selected and removed.
    ''' </summary>
    Private Function MergeSubItemRows(ByVal currentrowindex As Integer) As Boolean
        Dim res As Boolean = False
        Try
            With flx_Entry
                For r As Integer = currentrowindex To 1 Step -1
                    Dim count As Integer = r - 1
                    For c As Integer = 1 To count
                        If .Item(r, "itcode") = .Item(c, "itcode") Then
                            ' A row already marked for deletion is never chosen as a target, so
                            ' quantities are not added into a row that is about to be removed.
                            If IsNothing(.Rows(c).UserData) Then
                                .Item(c, "pack") = .Item(c, "pack") + .Item(r, "pack")
                                .Item(c, "pcs") = .Item(c, "pcs") + .Item(r, "pcs")
                                .Item(c, "qty") = .Item(c, "qty") + .Item(r, "qty")
                                .Item(c, "rate") = .Item(r, "rate")
                                EvaluatateFormulaAndTotals(c)
                                .Rows(r).UserData = 1 'UserData for mark for deletion
                                Exit For
                            End If
                        End If
                    Next
                Next
                ' The empty row is appended before the marked rows are selected and removed, so
                ' the selection pass also scans the new last row.
                InsertNewRowAtLast(flx_Entry)
                Dim lastRow As Integer = .Rows.Count - 1
                For r As Integer = 1 To lastRow
                    If IsNothing(.Rows(r).UserData) = False Then
                        .Rows(r).Selected = True
                    End If
                Next
                For Each selRow As Row In .Rows.Selected
                    .Rows.Remove(selRow.Index)
                Next
            End With
            res = True
        Catch ex As Exception
            res = False
            Exceptions(ex.Message, "MergeSubItemRows")
        End Try
        Return res
    End Function
    Private Function GetRowIndex() As Integer
        GetRowIndex = 0
        Dim cRow As Integer = 0
        Try
        Catch ex As Exception
            Exceptions(ex.Message, "GetRowIndex")
        End Try
    End Function

#End Region

End Class
