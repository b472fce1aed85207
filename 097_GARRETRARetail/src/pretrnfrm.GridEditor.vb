' Editing helpers for the form's two C1FlexGrid grids (flx_Entry and flx_AddLess) and for a pop-up
' item list (flx_ItemList) shown under the current entry cell. InsertNewRowAtLast adds a row only
' after ValidateRow accepts the existing rows, and it always renumbers the "srno" column
' afterwards. Text typed into txt_GrdEditor searches flx_ItemList, and the row found becomes the
' list's current Row. The KeyDown handler moves that Row with the arrow keys and hands it to
' SelectItem on Enter. Leaving the editor or pressing Escape hides the list again.
Imports System.Math
Imports MySql.Data.MySqlClient
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Options.Interface
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors

Partial Public Class pretrnfrm
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Picks the column type from the first three letters of mDType, ignoring case. For example,
    ''' "integer" becomes Int32, "double" becomes Double and "tinyint" becomes Boolean. Any other
    ''' name, such as "varchar", "decimal" or one shorter than three letters, becomes a left-aligned
    ''' String column.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(Int32)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter

                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(Double)
                    ' Builds the decimal part from pDecimals zeros, so pDecimals = 3 gives the
                    ' format "0.000".
                    .Cols(mCol).Format = "0" & "." & Replace(Space(pDecimals), " ", "0")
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
    ''' A Rows.Count of 1 means only the header row exists, so the first data row is added without
    ''' validation. After that, a row is added only when ValidateRow passes. The cursor then goes to
    ''' the UID column in barcode mode and to Desc1 otherwise. Any other grid starts at column 1.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1FlexGrid)
        Dim mUpperName As String = ""
        Try
            mUpperName = flx.Name.Trim.ToUpper
            Select Case mUpperName
                Case "flx_Entry".ToUpper
                    If flx.Rows.Count > 1 Then
                        If ValidateRow(flx) Then
                            Me.Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Add.Index
                            If BARCODE_ENTRY = True Then
                                flx.Col = FindColumn("UID")
                            Else
                                flx.Col = FindColumn("Desc1")
                            End If
                        End If
                    Else
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add.Index
                        If BARCODE_ENTRY = True Then
                            flx.Col = FindColumn("UID")
                        Else
                            flx.Col = FindColumn("Desc1")
                        End If
                    End If

                Case Else
                    If flx.Rows.Count > 1 Then
                        If ValidateRow(flx) Then
                            Me.Cursor = Cursors.WaitCursor
                            flx.Row = flx.Rows.Add.Index
                            ' Gives the new row a recpay_id of 0 instead of leaving the cell
                            ' empty.
                            flx(flx.Row, flxALCols.recpay_id) = 0
                            flx.Col = 1
                        End If
                    Else
                        Me.Cursor = Cursors.WaitCursor
                        flx.Row = flx.Rows.Add.Index
                        flx(flx.Row, flxALCols.recpay_id) = 0
                        flx.Col = 1
                    End If
            End Select
            flx.Focus()
        Catch ex As Exception
        Finally
            ' Runs even when validation fails or an exception is swallowed, so the serial numbers
            ' and the cursor are always restored.
            SetGrdSrNos(flx)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' For flx_Entry the result is always True. For flx_AddLess every data row is checked, not only
    ''' the last one, and the first bad row shows a message and returns False. Grids with other
    ''' names, and any exception, return False because mReturn starts as False.
    ''' </summary>
    Private Function ValidateRow(ByVal flx As C1FlexGrid) As Boolean
        Dim mReturn As Boolean = False
        Try
            If flx.Rows.Count = 1 Then mReturn = True : Return mReturn
            Select Case flx.Name.ToUpper
                Case "flx_Entry".ToUpper
                    With flx
                    End With
                    mReturn = True

                Case "flx_AddLess".ToUpper
                    With flx
                        For rCnt As Integer = 1 To .Rows.Count - 1
                            ' A row fails when RateAmount or OnAmount is DBNull, or when either of
                            ' them is not above zero. With rows (5,100) and (0,100), the second
                            ' row stops the loop and the result is False.
                            If IsDBNull(.Item(rCnt, flxALCols.RateAmount)) Or IsDBNull(.Item(rCnt, flxALCols.OnAmount)) Then
                                MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." & vbCrLf & _
                                                "Provide correct Add/Less Description data before this action.", _
                                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                mReturn = False
                                Exit For
                            Else
                                ' Val reads only a leading number, so "12abc" counts as 12 and
                                ' non-numeric text counts as 0, which fails the check.
                                If Val(.Item(rCnt, flxALCols.RateAmount)) > 0 And Val(.Item(rCnt, flxALCols.OnAmount)) > 0 Then
                                    mReturn = True
                                Else
                                    MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." & vbCrLf & _
                                                    "Provide correct Add/Less Description data before this action.", _
                                                    My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                    mReturn = False
                                    Exit For
                                End If
                            End If
                        Next
                    End With
            End Select
        Catch ex As Exception
        End Try
        Return mReturn
    End Function

    ''' <summary>
    ''' Writes the row index as a three-digit text into the "srno" column, so row 1 gets "001". Row
    ''' 1000 gets "1000" because the format only pads and never cuts.
    ''' </summary>
    Private Sub SetGrdSrNos(ByVal flx As C1FlexGrid)
        Try
            With flx
                For rCnt As Integer = 1 To .Rows.Count - 1
                    .Item(rCnt, "srno") = rCnt.ToString("000")
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdSrNos]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the Description combo of flx_AddLess with the upper-cased ALDescptn of every row in
    ''' every table the service returns. It also returns the same list. The list is pipe-delimited
    ''' with a trailing pipe, such as "FREIGHT|DISCOUNT|". It stays empty when there are no rows or
    ''' the service fails.
    ''' </summary>
    Private Function RefreshAddLess() As String
        Dim mReturn As String = ""
        Dim mDtable As New DataTable
        Dim dRow As DataRow
        Try
            ' The combo is cleared first, so a failed reload leaves it empty instead of holding
            ' stale entries.
            flx_AddLess.Cols(flxALCols.Description).ComboList = ""
            AddLessDSet.Clear()

            AddLessDSet = _Services.GetAddLessDescriptionInfo(_COMPANYID, False, _CONN)

            For Each mDtable In AddLessDSet.Tables
                If mDtable.Rows.Count > 0 Then
                    For Each dRow In mDtable.Rows
                        mReturn &= dRow("ALDescptn").ToString.ToUpper & "|"
                    Next
                Else
                End If
            Next

            flx_AddLess.Cols(flxALCols.Description).ComboList = mReturn

        Catch ex As Exception
            XtraMessageBox.Show("[RefreshAddLess]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            mDtable.Dispose()
            dRow = Nothing
        End Try

        Return mReturn
    End Function
    ''' <summary>
    ''' The company's own items, with the columns of the item lister (GetItemDesignLister, which
    ''' lists each name once, of whichever company made it first). Only Code, ItemName, SaleRate,
    ''' Description and Stock stay visible, and all other bound columns are hidden. Their widths add
    ''' up to 100+200+80+200+100 = 680, which fits the 700 list width.
    ''' </summary>
    Private Sub RefreshItemList()
        Dim dtTemp As New DataTable
        Try
            ' The left join keeps items that have no transactions. Stock is total purchase qty
            ' minus total sale qty for each TrnasID, and ifnull turns "no transactions" into 0.
            ' The company id is passed as a parameter.
            Using da As New MySqlDataAdapter("SELECT itemmaster.ItemName AS ItemName,itemmaster.itcode AS Code,itemmaster.ItemRate AS PurcRate,itemmaster.ItemSaleRate AS SaleRate,itemmaster.Cut,itemmaster.PER," &
                    "itemmaster.pack,itemmaster.ItemDesc AS Description,itemmaster.RateIncOfVAT,itemmaster.ItemVatPer AS VATPerc,itemmaster.TrnasID,itemmaster.BATCHNO,itemmaster.HSNCODE," &
                    "itemmaster.ADDLESS_ID,itemmaster.ADDLESS_AC_ID,itemmaster.ADDLESS_DESC,itemmaster.KIND,itemmaster.CAL_BILL_AMT,itemmaster.POST,itemmaster.SUBGRPID," &
                    "ifnull((sum(btrans.pqty)-sum(btrans.sqty)),0) AS Stock FROM itemmaster left join btrans on (itemmaster.trnasid=btrans.itemcode) " &
                    "WHERE (itemmaster.companyid=@co) GROUP BY itemmaster.TrnasID ORDER BY ItemName;", _CONN)
                da.SelectCommand.Parameters.AddWithValue("@co", _COMPANYID)
                da.Fill(dtTemp)
            End Using
            flx_ItemList.Width = 700
            With flx_ItemList
                .DataSource = dtTemp
                For cCnt As Integer = 0 To .Cols.Count - 1
                    Select Case .Cols(cCnt).Name.ToUpper
                        Case "Code".ToUpper
                            .Cols("Code").Width = 100
                        Case "ItemName".ToUpper
                            .Cols("ItemName").Width = 200
                        Case "SaleRate".ToUpper
                            .Cols("SaleRate").Width = 80
                            ' SaleRate and Stock are shown with the company's decimal format.
                            .Cols("SaleRate").Format = COMPANY_DESIMALS_FORMAT
                        Case "Description".ToUpper
                            .Cols("Description").Width = 200
                        Case "Stock".ToUpper
                            .Cols("Stock").Width = 100
                            .Cols("Stock").Format = COMPANY_DESIMALS_FORMAT
                        Case Else
                            .Cols(cCnt).Visible = False
                    End Select
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[RefreshItemList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try
    End Sub

#Region "GRID EDITOR KEY EVENTS"

    ''' <summary>
    ''' Reopens the list on entry only when the editor already holds text.
    ''' </summary>
    Private Sub txt_GrdEditor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Enter
        If txt_GrdEditor.Text.Length > 0 Then
            If flx_ItemList.Visible = False Then ShowItemLister(True)
        End If
    End Sub

    ''' <summary>
    ''' Text starting with a comma is searched in column 1 with the commas removed, so ",12" looks
    ''' for "12". Other text is searched in column 0. Both searches are partial and
    ''' case-insensitive, start at row 1 and do not wrap.
    ''' </summary>
    Private Sub txt_GrdEditor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.TextChanged
        If txt_GrdEditor.Text.Trim.Length > 0 Then
            If Mid(txt_GrdEditor.Text.Trim, 1, 1) = "," Then
                If flx_ItemList.Visible = False Then ShowItemLister(True)
                flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text.Trim.Replace(",", ""), 1, 1, _
                                                        False, False, False)
                ' Row < 0 means no match, so the last typed character is removed. Setting Text
                ' raises this handler again, which searches with the shorter text.
                If flx_ItemList.Row < 0 Then
                    txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                    txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                Else
                    ' Scrolls the matched row to the top of the list.
                    flx_ItemList.TopRow = flx_ItemList.Row
                End If
            Else
                If flx_ItemList.Visible = False Then ShowItemLister(True)
                flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, 0, False, False, False)
                ' On no match, the character is removed only when the current entry row has no
                ' ITEMCODE yet. Once an item is set, the text may differ from every list entry.
                If flx_ItemList.Row < 0 Then
                    If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) = 0 Then
                        txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                        txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                    End If
                Else
                    ' Scrolls the matched row to the top of the list.
                    flx_ItemList.TopRow = flx_ItemList.Row
                End If
            End If
        End If
    End Sub

    Private Sub txt_GrdEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Leave
        ShowItemLister(False)
    End Sub

    ''' <summary>
    ''' Keys act on flx_ItemList while focus stays in the editor. Marking a key Handled keeps it
    ''' from also moving the caret.
    ''' </summary>
    Private Sub txt_GrdEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_GrdEditor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                ' Row 0 is the header, so Up stops at row 1 and Down stops at the last row.
                If flx_ItemList.Row > 1 Then
                    flx_ItemList.Row -= 1
                End If

            Case Keys.Down
                e.Handled = True
                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then
                    flx_ItemList.Row += 1
                End If

            Case Keys.Enter
                ' Enter does nothing unless a list row is selected. With text present or the list
                ' visible, the row goes to SelectItem. Otherwise the list is opened.
                If flx_ItemList.Row > 0 Then
                    If txt_GrdEditor.Text.Trim.Length > 0 Or flx_ItemList.Visible = True Then
                        SelectItem()
                    Else
                        If txt_GrdEditor.Text.Trim.Length = 0 Or flx_ItemList.Visible = False Then
                            e.Handled = True
                            ShowItemLister(True)
                        Else
                            e.Handled = True
                        End If
                    End If
                End If

            ' PageDown and PageUp jump to the last and first column of the list instead of
            ' scrolling by pages.
            Case Keys.Next
                e.Handled = True
                flx_ItemList.Col = flx_ItemList.Cols.Count - 1

            Case Keys.Prior
                e.Handled = True
                flx_ItemList.Col = 0
            Case Keys.Escape
                ShowItemLister(False)
        End Select
    End Sub

    ''' <summary>
    ''' Shows the list just below the current flx_Entry cell, aligned with the desc1 column. It
    ''' assumes both grids share the same parent coordinates. Hiding also sends the list behind
    ''' other controls.
    ''' </summary>
    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            If mShow = True Then
                flx_ItemList.Height = (flx_Entry.Height / 2) + 50

                ' GetCellRect is relative to the grid, so the grid's Top is added, then the cell
                ' height, then a 2-pixel gap. With grid Top 100, cell Top 40 and cell height 20,
                ' the list Top is 162.
                flx_ItemList.Top = flx_Entry.GetCellRect(flx_Entry.Row, flx_Entry.Col).Top _
                                    + flx_Entry.Top _
                                    + flx_Entry.GetCellRect(flx_Entry.Row, flx_Entry.Col).Height _
                                    + 2
                flx_ItemList.Left = flx_Entry.Cols("desc1").Left _
                                    + flx_Entry.Left

                flx_ItemList.Visible = mShow
                flx_ItemList.BringToFront()
            Else
                flx_ItemList.Visible = mShow
                flx_ItemList.SendToBack()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ShowItemLister]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
        End Try

    End Sub

#End Region


#Region "Designer Objects"

#End Region

End Class
