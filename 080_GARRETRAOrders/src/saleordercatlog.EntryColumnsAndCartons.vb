' Sets up and controls the flx_Entry grid of the sale order form, including its combo lists,
' column data types and which cells may be edited. Combo lists are built as pipe-separated strings
' from the Units enum, from unused cartons in productionmst and from distinct column values.
' BeforeEdit and FindNextEditableCol treat a cell as locked when its back colour equals _bckColor.
' CheckCartonSelected validates a typed carton against the list built by SetCartonList, and
' FillCartonData then copies that carton's production row into the grid. Column widths are
' mirrored into flx_ETotals, whose columns are assumed to share indexes with flx_Entry.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Orders.Services
Imports GARRETRA.Common.Common
Imports GARRETRA.Common.Enumerations
Imports EPTEngine
Imports GARRETRA.Printing
Imports GARRETRA.Listers
Imports GARRETRA.Common
Imports GARRETRA.Users
Imports GARRETRA.Options
Imports DevExpress
Imports DevExpress.XtraEditors
Imports GARRETRA.Listers.Product

Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Joins every Units enum name with a trailing pipe, so names A and B give "A|B|", and uses the
    ''' result as the column's drop-down list.
    ''' </summary>
    Private Sub SetUnitList(ByVal mCol As Integer)
        Dim cmbList As String = ""
        Try
            Dim names As String() = [Enum].GetNames(GetType(Units))
            For Each name As String In names
                cmbList = cmbList & name & "|"
            Next
            flx_Entry.Cols(mCol).ComboList = cmbList
        Catch ex As Exception
            Exceptions(ex.Message, "SetUnitList")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Lists only cartons whose production record has upd='0', one BoxNo per combo entry.
    ''' </summary>
    Private Sub SetCartonList(ByVal mCol As Integer)
        Dim cmd As String = ""
        Dim cartonDt As DataTable = New DataTable
        Dim cmbList As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            cmd = "select BoxNo from productionmst where upd='0';"
            Using da As New MySqlDataAdapter(cmd, conn)
                da.Fill(cartonDt)
            End Using
            For Each dRow As DataRow In cartonDt.Rows
                cmbList &= dRow.Item("BoxNo") & "|"
            Next
            ' Moves the separator to the front, so "B1|B2|" becomes "|B1|B2". In C1FlexGrid a
            ' leading pipe makes the editor a combo that also accepts typed text. If no cartons
            ' are found, the list stays empty and the column gets no drop-down.
            If cmbList.Contains("|") Then
                cmbList = "|" & Mid(cmbList, 1, cmbList.Length - 1)
            End If
            flx_Entry.Cols(mCol).ComboList = cmbList
        Catch ex As Exception
            Exceptions(ex.Message, "SetCartonList")
        Finally
            cartonDt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Starts with a pipe and appends each value followed by a pipe, so values X and Y give
    ''' "|X|Y|". If an exception occurs, whatever was built so far is returned.
    ''' </summary>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        Dim cmbCList As String = "|"
        Try
            For Each dr As DataRow In Services.GetColComboList("ctrans", pfldName, conn, _mnuType).Rows
                cmbCList = cmbCList & dr(pfldName).ToString() & "|"
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetColCmbList")
        End Try
        Return cmbCList
    End Function

    ''' <summary>
    ''' Compares column names ignoring case and surrounding spaces, and returns True on the first
    ''' match.
    ''' </summary>
    Private Function SearchColumns(ByVal fldName As String) As Boolean
        Dim fnd As Boolean = False
        For I As Int32 = 0 To flx_Entry.Cols.Count - 1
            If flx_Entry.Cols(I).Name.ToUpper().Trim = fldName.Trim.ToUpper Then
                fnd = True
                Exit For
            End If
        Next
        Return fnd
    End Function

    ''' <summary>
    ''' Picks the type from the first three letters of mDType in upper case. For example, "integer"
    ''' maps to Int32, "double" to Double, "tinyint" to Boolean, and anything else to String.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(Int32)
                    .Cols(mCol).Format = "0"
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(Double)
                    ' Builds a fixed-decimal format, for example pDecimals 2 gives "0.00".
                    .Cols(mCol).Format = "0." + Replace(Space(pDecimals), " ", "0")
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
    ''' Keeps the totals grid's column widths aligned with the entry grid, column for column by
    ''' index.
    ''' </summary>
    Private Sub flx_Entry_AfterResizeColumn(sender As Object, e As RowColEventArgs) Handles flx_Entry.AfterResizeColumn
        Try
            flx_ETotals.Cols(e.Col).Width = flx_Entry.Cols(e.Col).Width
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub flx_Entry_BeforeEdit(sender As Object, e As RowColEventArgs) Handles flx_Entry.BeforeEdit
        Try
            ' Row 0 is the header row, so it is never checked.
            If e.Row = 0 Then Exit Sub
            With flx_Entry
                ' Saves the row's Rate before any edit starts. A non-numeric Rate makes CDbl
                ' throw, which goes to the handler below without cancelling the edit.
                RateColEditValue = CDbl(.Item(e.Row, "Rate"))
                ' Carton columns skip all the rules below and stay editable.
                If flx_Entry.Cols(e.Col).Name.ToUpper() = "CARTON_NO" Then Exit Sub
                If flx_Entry.Cols(e.Col).Name.ToUpper() = "CARTNO" Then Exit Sub
                ' In normal entry mode (not barcode, and PCS not captioned as carton), itcode and
                ' shaded columns are locked. Rows with an empty Desc1 or a zero ItemCode are also
                ' locked.
                If BARCODE_ENTRY = False AndAlso flx_Entry.Cols("PCS").Caption.ToUpper() <> "CARTOON NO" Then
                    If .Cols(e.Col).Name.Trim.ToUpper = "Desc1".ToUpper Then
                        If .Item(e.Row, e.Col) = "" Then
                        End If
                    ElseIf .Cols(e.Col).Name.Trim.ToUpper = "itcode".ToUpper Then
                        e.Cancel = True
                        Exit Sub
                    ElseIf .Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
                        e.Cancel = True
                        Exit Sub
                    ElseIf .Cols("Desc1").Item(e.Row) = "" Or Val(.Cols("ItemCode").Item(e.Row)) = 0 Then
                        e.Cancel = True
                        Exit Sub
                    Else
                        e.Cancel = False
                    End If
                Else
                    If .Cols(e.Col).Name.Trim.ToUpper = "itcode".ToUpper Then
                        If .Item(e.Row, e.Col) = "" Then
                        End If
                    ElseIf .Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
                        e.Cancel = True
                        Exit Sub
                    ElseIf flx_Entry.Cols("PCS").Caption.ToUpper() <> "CARTOON NO" AndAlso (.Cols("itcode").Item(e.Row) = "" Or Val(.Cols("ItemCode").Item(e.Row)) = 0) Then
                        e.Cancel = True
                        Exit Sub
                    Else
                        e.Cancel = False
                    End If

                End If
            End With
        Catch ex As Exception

            Exceptions(ex.Message, "fEntry # BE")
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first visible column after currentCol whose cell is not shaded with _bckColor.
    ''' For example, with columns 0 to 5, currentCol 2, column 3 hidden and column 4 shaded, it
    ''' returns 5. If no such column exists, it returns -2 on the last row and -1 on any other row.
    ''' </summary>
    Private Function FindNextEditableCol(ByVal flxGrd As C1FlexGrid, ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        FindNextEditableCol = -1
        Dim mCol As Integer = currentCol + 1
        Dim ccnt As Integer = 0
        Try
            With flxGrd
                ' ccnt counts visible columns.
                For I As Integer = 0 To .Cols.Count - 1
                    If .Cols(I).Visible = True Then ccnt += 1
                Next
                ' When the next column lies past the end of the grid, it returns -1.
                If mCol > .Cols.Count Then
                    Exit Function
                End If
                For I As Integer = mCol To .Cols.Count - 1
                    If .Cols(I).Visible = True Then
                        If flxGrd.GetCellRange(currentRow, I, currentRow, I).StyleDisplay.BackColor = _bckColor Then

                        Else
                            Return I
                        End If
                    End If
                Next I
                If currentRow = .Rows.Count - 1 Then
                    Return -2
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "FindNextEditableCol")
        End Try
    End Function
    ''' <summary>
    ''' Loads one carton's production row joined to its item. A missing item name comes back as a
    ''' single space through ifnull.
    ''' </summary>
    Private Function FillCartonData(ByVal cartonno As String, ByVal mRow As Integer) As Boolean
        FillCartonData = False
        Dim cmdText As String = "select ifnull(itemmaster.ITEMNAME,space(1)) as ITEMNAME ,productionmst.* from productionmst left join itemmaster on (productionmst.ItemId=itemmaster.TRNASID) where productionmst.BoxNo=@BoxNo;"
        Dim dt As DataTable = New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            Using da As New MySqlDataAdapter(cmdText, conn)
                ' A Nothing carton number is sent as an empty string instead of a null parameter.
                da.SelectCommand.Parameters.AddWithValue("@BoxNo", If(cartonno, ""))
                da.Fill(dt)
            End Using
            ' An unknown carton leaves the row untouched and returns False with no message.
            If dt.Rows.Count > 0 Then
                ' From the second data row on, the carton must match the previous row's ColorCode
                ' and item. For example, if the row above has colour R1 and item 12, a carton with
                ' R1 and 12 fills, and one with R2 is rejected with a warning.
                If mRow > 1 Then
                    If flx_Entry.GetDataDisplay(mRow - 1, "ColorCode") = dt.Rows(0).Item("Colour") And Val(flx_Entry.GetDataDisplay(mRow - 1, "itemcode")) = Val(dt.Rows(0).Item("ItemId")) Then
                        With flx_Entry
                            .Item(mRow, "Cut") = dt.Rows(0).Item("units")
                            .Item(mRow, "Weight") = dt.Rows(0).Item("netwt")
                            'desc1 is donoted as Denier
                            .Item(mRow, "desc1") = dt.Rows(0).Item("Denier")
                            .Item(mRow, "lotno") = dt.Rows(0).Item("lotno")
                            .Item(mRow, "ColorCode") = dt.Rows(0).Item("Colour")
                            .Item(mRow, "COLORNO") = dt.Rows(0).Item("colorno")
                            ' This second write to desc1 replaces the Denier value, so the cell
                            ' ends up holding the upper-cased item name.
                            .Item(mRow, "desc1") = dt.Rows(0).Item("ITEMNAME").ToString.ToUpper()
                            .Item(mRow, "itemcode") = dt.Rows(0).Item("ItemId")
                            ' Rate and amount are both set to 1 for carton rows.
                            .Item(mRow, "rate") = 1
                            .Item(mRow, "amount") = 1
                            .Item(mRow, "PUR_BILL_ID") = dt.Rows(0).Item("TrnasId")
                        End With
                        FillCartonData = True
                    Else
                        MessageBox.Show("Denier/Colour Number duplication not allowed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    ' The first data row has no earlier row to compare with, so it is filled
                    ' directly.
                    With flx_Entry
                        .Item(mRow, "Cut") = dt.Rows(0).Item("units")
                        .Item(mRow, "Weight") = dt.Rows(0).Item("netwt")
                        'desc1 is donoted as Denier
                        .Item(mRow, "desc1") = dt.Rows(0).Item("Denier")
                        .Item(mRow, "lotno") = dt.Rows(0).Item("lotno")
                        .Item(mRow, "ColorCode") = dt.Rows(0).Item("Colour")
                        .Item(mRow, "COLORNO") = dt.Rows(0).Item("colorno")
                        .Item(mRow, "desc1") = dt.Rows(0).Item("ITEMNAME").ToString.ToUpper()
                        .Item(mRow, "itemcode") = dt.Rows(0).Item("ItemId")
                        .Item(mRow, "rate") = 1
                        .Item(mRow, "amount") = 1
                        .Item(mRow, "PUR_BILL_ID") = dt.Rows(0).Item("TrnasId")
                    End With
                    FillCartonData = True
                End If
            End If
        Catch ex As Exception
            FillCartonData = False
            Exceptions(ex.Message, "FillCartonData")
        Finally
            dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Returns True when the carton in mRow cannot be used, after showing a message.
    ''' </summary>
    Private Function CheckCartonSelected(ByVal mRow As Integer) As Boolean
        CheckCartonSelected = False
        Try
            With flx_Entry
                ' A blank value, or text typed into the editable combo that is not one of its
                ' entries, is rejected.
                If .GetDataDisplay(mRow, "CARTON_NO") = "" OrElse Array.IndexOf(.Cols("CARTON_NO").ComboList.Split("|"c), .GetDataDisplay(mRow, "CARTON_NO")) < 0 Then
                    CheckCartonSelected = True
                    MessageBox.Show("Carton already issued.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Function
                End If

                ' Scans every other data row for the same carton, ignoring case and surrounding
                ' spaces, and stops at the first duplicate. If an exception occurs, the result
                ' stays False.
                For I As Integer = 1 To .Rows.Count - 1
                    If I <> mRow Then
                        If .GetDataDisplay(I, "CARTON_NO").Trim.ToUpper = .GetDataDisplay(mRow, "CARTON_NO").Trim.ToUpper Then
                            MessageBox.Show("Carton Number already selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            CheckCartonSelected = True
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckCartonSelected")
        End Try
    End Function
End Class
