' Editing helpers for the purchase form's grids: they append and check rows in the entry and
' add/less grids, renumber serial numbers, load the add/less, transporter and item lists, and run
' a pop-up item lookup from a text editor. InsertNewRowAtLast calls ValidateRow before adding a
' row to a grid that already has data rows, and its Finally block renumbers the grid through
' SetGrdSrNos. The txt_GrdEditor events show flx_ItemList under the current flx_Entry cell through
' ShowItemLister, search it as text is typed, and hide it again on leave or Escape. Searches only
' find rows after RefreshItemList has bound data to flx_ItemList.
Imports System.Data
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports GARRETRA.Common.Utilities
Partial Public Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Sub Procedures"
    ''' <summary>
    ''' Row 0 is the header, so Rows.Count &gt; 1 means data rows exist; only then must ValidateRow
    ''' pass before a row is added, while the first data row is always added. On the entry grid the
    ''' cursor goes to itcode when BARCODE_ENTRY is set and to Desc1 otherwise.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            Select Case flx.Name.Trim.ToUpper
                Case "flx_Entry".ToUpper
                    If flx.Rows.Count > 1 Then
                        If ValidateRow(flx) Then
                            Me.Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Add.Index

                            If BARCODE_ENTRY Then
                                flx.Col = FindColumn("itcode")
                            Else
                                flx.Col = FindColumn("Desc1")
                            End If
                        End If
                    Else
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add.Index

                        If BARCODE_ENTRY Then
                            flx.Col = FindColumn("itcode")
                        Else
                            flx.Col = FindColumn("Desc1")
                        End If
                    End If
                    ' SIZES is written only when that column exists, and it goes to whichever row
                    ' is current, which is the new row when one was added.
                    If FindColumn("SIZES") >= 0 Then flx.Item(flx.Row, "SIZES") = "N/A"

                ' Any grid not named flx_Entry is handled with flxALCols indexes: its new row gets
                ' recpay_id 0 and the cursor starts in column 1.
                Case Else
                    If flx.Rows.Count > 1 Then
                        If ValidateRow(flx) Then
                            Me.Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Add.Index
                            flx.Item(flx.Row, flxALCols.recpay_id) = 0
                            flx.Col = 1
                        End If
                    Else
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add.Index
                        flx.Item(flx.Row, flxALCols.recpay_id) = 0
                        flx.Col = 1
                    End If
            End Select
            ' Focus returns to the grid even when validation blocked the new row.
            flx.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[InsertNewRowAtLast]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Renumbering and restoring the cursor happen here so they also run when an exception
            ' occurs, since WaitCursor is set in several branches.
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Returns True for a grid with only the header row, and always True for the entry grid. For
    ''' flx_AddLess every data row must have non-null RateAmount and OnAmount that are both above
    ''' zero; the first bad row shows a message and returns False. Other grid names, and exceptions
    ''' raised before any row passes, give False.
    ''' </summary>
    Private Function ValidateRow(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid) As Boolean
        ValidateRow = False
        Try
            If flx.Rows.Count = 1 Then Return True
            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    With flx
                    End With
                    Return True
                Case "flx_AddLess".ToUpper
                    With flx
                        For r As Integer = 1 To .Rows.Count - 1
                            If IsDBNull(.Item(r, flxALCols.RateAmount)) Or IsDBNull(.Item(r, flxALCols.OnAmount)) Then
                                MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." & vbCrLf &
                                    "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Return False
                            Else
                                ' Val reads only a leading number, so "12.5" gives 12.5 and text
                                ' with no leading digits gives 0, which fails. A row with
                                ' RateAmount 5 and OnAmount 0 is rejected.
                                If Val(.Item(r, flxALCols.RateAmount)) > 0 And Val(.Item(r, flxALCols.OnAmount)) > 0 Then
                                    ValidateRow = True
                                Else
                                    MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." & vbCrLf &
                                        "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    Return False
                                End If
                            End If
                        Next
                    End With
            End Select
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Writes each data row's index, zero-padded to three digits, into srno: row 7 becomes "007"
    ''' and row 1234 becomes "1234". The grid must have a srno column, or the error message is
    ''' shown.
    ''' </summary>
    Private Sub SetGrdSrNos(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        Try
            With flx
                For r As Integer = 1 To .Rows.Count - 1
                    .Item(r, "srno") = r.ToString("000")
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdSrNos]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an upper-case, pipe-separated list of ALDescptn values from every table in the
    ''' returned set. Two rows "Freight" and "Discount" give "FREIGHT|DISCOUNT|", trailing pipe
    ''' included. The list becomes the Description column's ComboList and is also the return value.
    ''' </summary>
    Private Function RefreshAddLess() As String
        RefreshAddLess = ""
        Dim xDt As New DataTable
        Try
            ' The combo list is emptied first, so a failed load leaves no stale choices.
            flx_AddLess.Cols(flxALCols.Description).ComboList = ""
            AddLessDSet.Clear()

            AddLessDSet = _Services.GetAddLessDescriptionInfo(_COMPANYID, False, _CONN)

            ' Empty tables are skipped, so only tables with rows add to the list.
            For Each xDt In AddLessDSet.Tables
                If xDt.Rows.Count > 0 Then
                    For Each R As DataRow In xDt.Rows
                        RefreshAddLess &= R.Item("ALDescptn").ToString.ToUpper & "|"
                    Next
                Else
                    Continue For
                End If
            Next
            flx_AddLess.Cols(flxALCols.Description).ComboList = RefreshAddLess
        Catch ex As Exception
            XtraMessageBox.Show("[RefreshAddLess]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            xDt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Reloads the transport combo from the first returned table. Each item pairs the TrnsName
    ''' display text with the TrnasID value.
    ''' </summary>
    Private Sub RefreshTransporter()
        Dim dt As New DataTable
        With cmbTransport.Properties.Items
            Try
                dt = _Services.GetTransporterMaster(_CONN).Tables(0)

                ' The old items are cleared before the batch update, and the rows are then added
                ' between BeginUpdate and EndUpdate.
                .Clear()
                .BeginUpdate()
                For Each R As DataRow In dt.Rows
                    cmbTransport.Properties.Items.Add(New ItemData2(R.Item("TrnsName"), R.Item("TrnasID")))
                Next
                .EndUpdate()
            Catch ex As Exception
                XtraMessageBox.Show("[RefreshTransporter]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                dt.Dispose()
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Binds the lookup grid to the first table of the item design list. Column names are matched
    ''' without regard to case, and only Code, ItemName, SaleRate, Description and Stock stay
    ''' visible. Rate and stock use the company's decimal format.
    ''' </summary>
    Private Sub RefreshItemList()
        Dim dt As New DataTable
        Try
            dt = _Services.GetItemDesignLister(_COMPANYID, False, _CONN).Tables(0)

            flx_ItemList.Width = 700

            With flx_ItemList
                .DataSource = dt
                For i As Integer = 0 To .Cols.Count - 1
                    Select Case .Cols(i).Name.ToUpper
                        Case "Code".ToUpper
                            .Cols("Code").Width = 100
                        Case "ItemName".ToUpper
                            .Cols("ItemName").Width = 200
                        Case "SaleRate".ToUpper
                            .Cols("SaleRate").Width = 80
                            .Cols("SaleRate").Format = COMPANY_DESIMALS_FORMAT
                        Case "Description".ToUpper
                            .Cols("Description").Width = 200
                        Case "Stock".ToUpper
                            .Cols("Stock").Width = 100
                            .Cols("Stock").Format = COMPANY_DESIMALS_FORMAT
                        Case Else
                            .Cols(i).Visible = False
                    End Select
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[RefreshItemList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Reopens the lookup when the editor is entered with text already in it.
    ''' </summary>
    Private Sub txt_GrdEditor_Enter(sender As Object, e As EventArgs) Handles txt_GrdEditor.Enter
        If txt_GrdEditor.Text.Length > 0 Then
            If flx_ItemList.Visible = False Then ShowItemLister(True)
        End If
    End Sub

    ''' <summary>
    ''' Text starting with a comma is searched, with every comma removed, in column 1 of the lookup;
    ''' other text is searched in column 0. Both searches start at row 1, ignore case, allow partial
    ''' matches and do not wrap.
    ''' </summary>
    Private Sub txt_GrdEditor_TextChanged(sender As Object, e As EventArgs) Handles txt_GrdEditor.TextChanged
        If txt_GrdEditor.Text.Trim.Length > 0 Then
            If Mid(txt_GrdEditor.Text.Trim, 1, 1) = "," Then
                If flx_ItemList.Visible = False Then
                    ShowItemLister(True)
                End If

                flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text.Trim.Replace(",", ""), 1, 1, False, False, False)

                ' With no match, the last character is removed, so in comma mode the text always
                ' matches some row: if ",ab" matches and typing "x" gives ",abx" with no match,
                ' the text goes back to ",ab".
                If flx_ItemList.Row < 0 Then
                    txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                    txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                Else
                    ' The matched row is scrolled to the top of the lookup.
                    flx_ItemList.TopRow = flx_ItemList.Row
                End If
            Else
                If flx_ItemList.Visible = False Then
                    ShowItemLister(True)
                End If
                flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, 0, False, False, False)

                If flx_ItemList.Row < 0 Then
                    ' In code mode the unmatched character is removed only while the current entry
                    ' row has no ITEMCODE (Val gives 0). Once an item is set, unmatched text is
                    ' kept.
                    If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) = 0 Then
                        txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                        txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                    End If
                Else
                    flx_ItemList.TopRow = flx_ItemList.Row
                End If
            End If
        End If
    End Sub

    Private Sub txt_GrdEditor_Leave(sender As Object, e As EventArgs) Handles txt_GrdEditor.Leave
        ShowItemLister(False)
    End Sub

    ''' <summary>
    ''' Up and Down move the lookup selection between row 1 and the last row and are marked handled,
    ''' so the caret stays put. PageDown and PageUp jump to the last and first lookup column.
    ''' </summary>
    Private Sub txt_GrdEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_GrdEditor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                If flx_ItemList.Row > 1 Then
                    flx_ItemList.Row -= 1
                End If
            Case Keys.Down
                e.Handled = True
                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then
                    flx_ItemList.Row += 1
                End If
            ' Enter acts only when a lookup row is selected. It calls SelectItem when there is
            ' text or the lookup is visible; otherwise it opens the lookup.
            Case Keys.Enter
                If flx_ItemList.Row > 0 Then
                    If txt_GrdEditor.Text.Trim.Length > 0 Or flx_ItemList.Visible Then
                        SelectItem()
                    ElseIf txt_GrdEditor.Text.Trim.Length = 0 Or Not flx_ItemList.Visible Then
                        e.Handled = True
                        ShowItemLister(True)
                    Else
                        e.Handled = True
                    End If
                End If

            Case Keys.PageDown
                e.Handled = True
                flx_ItemList.Col = flx_ItemList.Cols.Count - 1
            Case Keys.PageUp
                e.Handled = True
                flx_ItemList.Col = 0

            Case Keys.Escape
                ShowItemLister(False)
        End Select
    End Sub

    ''' <summary>
    ''' When showing, the lookup is half the entry grid's height plus 50 (a 400-pixel grid gives
    ''' 250). It is placed 2 pixels below the current entry cell, with grid offsets added to the
    ''' cell position, and lined up with the left edge of the desc1 column. When hiding, it is sent
    ''' behind the other controls.
    ''' </summary>
    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            If mShow Then
                flx_ItemList.Height = CInt(flx_Entry.Height / 2 + 50)
                With flx_Entry
                    flx_ItemList.Top = .GetCellRect(.Row, .Col).Top + .Top + .GetCellRect(.Row, .Col).Height + 2
                    flx_ItemList.Left = .Cols("desc1").Left + .Left + 0
                End With
                flx_ItemList.Visible = mShow
                flx_ItemList.BringToFront()
            Else
                flx_ItemList.Visible = mShow
                flx_ItemList.SendToBack()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ShowItemLister]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
