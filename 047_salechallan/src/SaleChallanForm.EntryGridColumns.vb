' Sets up and checks the sale challan entry grid flx_Entry. Column combo lists are filled from the
' Units enum, from open cartons in productionmst and from Services.GetColComboList. Column types
' and alignment are set per column, editing is allowed or cancelled cell by cell, and a chosen
' carton's production row is copied into a grid row. Shared state is the connection conn and
' _bckColor, the back colour that marks locked cells; BeforeEdit also reads APP_OPTIONS and
' BARCODE_ENTRY. CheckCartonSelected checks a carton against the CARTON_NO combo list, so
' SetCartonList must have filled that list first.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Partial Public Class SaleChallanForm
    Inherits System.Windows.Forms.Form

#Region " Private Varialble(S) "
#End Region

#Region " Private Function(S) "

    ''' <summary>
    ''' Joins the Units enum names into a pipe list in declaration order, each name followed by "|"
    ''' (two names A and B give "A|B|"), with no leading pipe, unlike the other list builders here.
    ''' </summary>
    Private Sub SetUnitList(ByVal mCol As Integer)

        Dim mSQL As String = ""

        Try
            Dim mList As String = ""
            Dim items As String() = [Enum].GetNames(GetType(Enumerations.Units))
            For Each it In items
                mList = mList & it & "|"
            Next
            flx_Entry.Cols(mCol).ComboList = mList
        Catch ex As Exception
            Exceptions(ex.Message, "SetUnitList")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Lists only production boxes whose upd is '0', so CheckCartonSelected counts any carton
    ''' outside this list as already issued.
    ''' </summary>
    Private Sub SetCartonList(ByVal mCol As Integer)

        Dim mSQL As String = ""
        Dim dtTemp As New DataTable
        Dim mList As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor
            mSQL = "select BoxNo from productionmst where upd='0';"
            Using cmd As New MySqlDataAdapter(mSQL, conn)
                cmd.Fill(dtTemp)
            End Using
            For Each r As DataRow In dtTemp.Rows
                mList = mList & r("BoxNo") & "|"
            Next
            ' A non-empty list loses its trailing pipe and gains a leading one, so "B1|B2|"
            ' becomes "|B1|B2"; with no rows the list stays empty.
            If mList.Contains("|") Then mList = "|" & Mid(mList, 1, mList.Length - 1)
            flx_Entry.Cols(mCol).ComboList = mList
        Catch ex As Exception
            Exceptions(ex.Message, "SetCartonList")
        Finally
            dtTemp.Dispose()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Starts with "|" and appends each value followed by "|", so values X and Y give "|X|Y|". If
    ''' the query throws, the part built so far is returned, and that may be just "|".
    ''' </summary>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        Dim mList As String = "|"
        Try
            For Each dr As DataRow In Services.GetColComboList("ctrans", pfldName, conn, _mnuType).Rows
                mList = mList & dr(pfldName).ToString() & "|"
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetColCmbList")
        End Try
        Return mList
    End Function


    ''' <summary>
    ''' Compares column names trimmed and case-insensitively and stops at the first match; the
    ''' result is False when no column matches or the grid has no columns.
    ''' </summary>
    Private Function SearchColumns(ByVal fldName As String) As Boolean

        SearchColumns = False

        For mCol As Integer = 0 To flx_Entry.Cols.Count - 1
            If flx_Entry.Cols(mCol).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                SearchColumns = True
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Chooses the type from the first three letters of mDType, ignoring case: "int" gives Integer,
    ''' "dou" gives Double, "tin" gives Boolean, and anything else gives String.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(Integer)
                    .Cols(mCol).Format = "0"
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(Double)
                    ' Builds one zero per decimal, so pDecimals 2 gives "0.00" and 0 gives "0.".
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                ' The Boolean branch leaves Format as it was and only centres the cell.
                Case "tin".ToUpper
                    .Cols(mCol).DataType = GetType(Boolean)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).DataType = GetType(String)
                    .Cols(mCol).Format = ""
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            End Select
        End With
    End Sub

    Private Sub flx_Entry_AfterResizeColumn(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterResizeColumn
        Try
            ' Keeps each totals column the same width as the entry column above it, matched by
            ' index.
            flx_ETotals.Cols(e.Col).Width = flx_Entry.Cols(e.Col).Width
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub flx_Entry_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.BeforeEdit
        Try
            With flx_Entry


                ' All edit locking sits under this option; for any other value this handler
                ' cancels nothing.
                If APP_OPTIONS.CO_ADD_NW_ITM_SALECH_ENT = "0" Then
                    If e.Row = 0 Then Exit Sub
                    ' The row's Rate is saved before any edit begins, including edits of the
                    ' carton columns that exit just below.
                    RateColEditValue = flx_Entry(e.Row, "Rate")
                    If flx_Entry.Cols(e.Col).Name.ToUpper = "CARTON_NO" Then Exit Sub
                    If flx_Entry.Cols(e.Col).Name.ToUpper = "CARTNO" Then Exit Sub
                    ' Manual entry with a normal PCS column: Desc1 is always editable, itcode and
                    ' _bckColor cells are locked, and other cells stay locked until the row has a
                    ' Desc1 and a non-zero ItemCode.
                    If BARCODE_ENTRY = False AndAlso flx_Entry.Cols("PCS").Caption.ToUpper <> "CARTOON NO" Then
                        If .Cols(e.Col).Name.Trim.ToUpper = "Desc1".ToUpper Then
                            If (Me.flx_Entry(e.Row, e.Col) = "") Then
                            End If
                        ElseIf .Cols(e.Col).Name.Trim.ToUpper = "itcode".ToUpper Then
                            e.Cancel = True
                        ElseIf .Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
                            e.Cancel = True
                        ElseIf Me.flx_Entry.Cols("Desc1")(e.Row) = "" Or Val(Me.flx_Entry.Cols("ItemCode")(e.Row)) = 0 Then
                            e.Cancel = True
                        Else
                            e.Cancel = False
                        End If
                    Else
                        ' Barcode entry or a "CARTOON NO" PCS column: itcode becomes the open
                        ' column, and the other cells need itcode and ItemCode only when PCS is
                        ' not a carton column.
                        If .Cols(e.Col).Name.Trim.ToUpper = "itcode".ToUpper Then
                            If (Me.flx_Entry(e.Row, e.Col) = "") Then
                            End If
                        ElseIf .Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
                            e.Cancel = True
                        ElseIf flx_Entry.Cols("PCS").Caption.ToUpper <> "CARTOON NO" AndAlso (Me.flx_Entry.Cols("itcode")(e.Row) = "" Or Val(Me.flx_Entry.Cols("ItemCode")(e.Row)) = 0) Then
                            e.Cancel = True
                        Else
                            e.Cancel = False
                        End If
                    End If
                End If


            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fEntry # BE")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first visible column after currentCol whose cell is not painted _bckColor, or -1
    ''' or -2 when no such column exists, as traced below.
    ''' </summary>
    Private Function FindNextEditableCol(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal currentRow As Integer, ByVal currentCol As Integer) As Integer
        Dim rtnCol As Integer = -1
        Dim mCol As Integer = currentCol + 1
        Dim mColCount As Integer = 0

        Try
            With flxGrd
                Dim i As Integer = 0
                For i = 0 To .Cols.Count - 1
                    If .Cols(i).Visible = True Then
                        mColCount = mColCount + 1
                    End If
                Next

                ' If the next column is past the last column and this is not the last row, the
                ' search stops with -1.
                If mCol > .Cols.Count - 1 AndAlso currentRow < .Rows.Count - 1 Then
                    ' For example, with 10 columns, currentCol 9 and row 3 of 5, mCol is 10 and
                    ' the result is -1 before any scan.
                    Return rtnCol
                End If


                For i = mCol To .Cols.Count - 1
                    If .Cols(i).Visible = True Then
                        If .GetCellRange(currentRow, i, currentRow, i).StyleDisplay.BackColor <> _bckColor Then
                            rtnCol = i

                            Return rtnCol
                        End If
                    End If
                Next
                ' Only the last row reports -2, which tells the caller "end of grid" apart from
                ' "end of this row" (-1).
                If currentRow = .Rows.Count - 1 Then
                    rtnCol = -2
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "FindNextEditableCol")
        End Try

        Return rtnCol
    End Function

    ''' <summary>
    ''' Copies the production row for a box number into grid row mRow and returns True only when it
    ''' was written. An unknown box returns False without any message.
    ''' </summary>
    Private Function FillCartonData(ByVal cartonno As String, ByVal mRow As Integer) As Boolean
        Dim rtnStatus As Boolean = False

        Dim mSql As String = "select ifnull(itemmaster.ITEMNAME,space(1)) as ITEMNAME ,productionmst.* from productionmst left join itemmaster on (productionmst.ItemId=itemmaster.TRNASID) where productionmst.BoxNo=@cartonno;"
        Dim dtTemp As New DataTable

        Try
            Me.Cursor = Cursors.WaitCursor
            Using cmd As New MySqlDataAdapter(mSql, conn)
                ' The box number goes in as a parameter, and Nothing becomes an empty string.
                cmd.SelectCommand.Parameters.AddWithValue("@cartonno", If(cartonno, ""))
                cmd.Fill(dtTemp)
            End Using
            If dtTemp.Rows.Count > 0 Then
                If mRow > 1 Then
                    ' From the second data row on, the carton must match the row above in colour
                    ' and item id; a mismatch shows a warning and returns False.
                    If CStr(flx_Entry.GetDataDisplay(mRow - 1, "ColorCode")) = dtTemp.Rows(0)("Colour") And Val(flx_Entry.GetDataDisplay(mRow - 1, "itemcode")) = Val(dtTemp.Rows(0)("ItemId")) Then
                        'Find carton number
                        With flx_Entry
                            .Item(mRow, "Cut") = dtTemp.Rows(0)("units")
                            .Item(mRow, "Weight") = dtTemp.Rows(0)("netwt")
                            .Item(mRow, "desc1") = dtTemp.Rows(0)("Denier")
                            .Item(mRow, "lotno") = dtTemp.Rows(0)("lotno")
                            .Item(mRow, "ColorCode") = dtTemp.Rows(0)("Colour")
                            .Item(mRow, "COLORNO") = dtTemp.Rows(0)("colorno")
                            ' This second write to desc1 replaces the Denier set above, so the
                            ' cell ends up holding the upper-cased item name.
                            .Item(mRow, "desc1") = dtTemp.Rows(0)("ITEMNAME").ToString.ToUpper
                            .Item(mRow, "itemcode") = dtTemp.Rows(0)("ItemId")
                            ' Rate and amount are both set to 1, and PUR_BILL_ID takes the
                            ' production TrnasId.
                            .Item(mRow, "rate") = 1
                            .Item(mRow, "amount") = 1
                            .Item(mRow, "PUR_BILL_ID") = dtTemp.Rows(0)("TrnasId")
                        End With
                        rtnStatus = True
                    Else
                        MessageBox.Show("Denier/Colour Number duplication not allowed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    With flx_Entry
                        .Item(mRow, "Cut") = dtTemp.Rows(0)("units")
                        .Item(mRow, "Weight") = dtTemp.Rows(0)("netwt")
                        .Item(mRow, "desc1") = dtTemp.Rows(0)("Denier")
                        .Item(mRow, "lotno") = dtTemp.Rows(0)("lotno")
                        .Item(mRow, "ColorCode") = dtTemp.Rows(0)("Colour")
                        .Item(mRow, "COLORNO") = dtTemp.Rows(0)("colorno")
                        .Item(mRow, "desc1") = dtTemp.Rows(0)("ITEMNAME").ToString.ToUpper
                        .Item(mRow, "itemcode") = dtTemp.Rows(0)("ItemId")
                        .Item(mRow, "rate") = 1
                        .Item(mRow, "amount") = 1
                        .Item(mRow, "PUR_BILL_ID") = dtTemp.Rows(0)("TrnasId")
                    End With
                    rtnStatus = True
                End If

            End If
        Catch ex As Exception
            rtnStatus = False
            Exceptions(ex.Message, "FillCartonData")
        Finally
            dtTemp.Dispose()
            Me.Cursor = Cursors.Default
        End Try

        Return rtnStatus
    End Function

    ''' <summary>
    ''' The result is inverted: True means the carton is rejected, and False means it may be used. A
    ''' failure inside the check also returns False.
    ''' </summary>
    Private Function CheckCartonSelected(ByVal mRow As Integer) As Boolean
        Dim rtnStatus As Boolean = False

        Try
            With Me.flx_Entry
                ' An empty carton, or one missing from the open-carton combo list, is reported as
                ' already issued.
                If .GetDataDisplay(mRow, "CARTON_NO") = "" OrElse Array.IndexOf(.Cols("CARTON_NO").ComboList.Split("|"c), .GetDataDisplay(mRow, "CARTON_NO")) < 0 Then
                    rtnStatus = True
                    MessageBox.Show("Carton already issued.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Jumps past the duplicate scan, since the carton is already rejected.
                    GoTo NextGrid
                End If
                ' Scans every data row except mRow for the same carton, trimmed and
                ' case-insensitive, and rejects on the first copy found.
                For i As Integer = 1 To .Rows.Count - 1
                    If i <> mRow Then
                        If .GetDataDisplay(i, "CARTON_NO").Trim.ToUpper = .GetDataDisplay(mRow, "CARTON_NO").Trim.ToUpper Then
                            MessageBox.Show("Carton Number already selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            rtnStatus = True
                            Exit For
                        End If
                    End If
                Next
            End With
NextGrid:
        Catch ex As Exception
            Exceptions(ex.Message, "CheckCartonSelected")
        End Try
        Return rtnStatus
    End Function

#End Region

End Class
