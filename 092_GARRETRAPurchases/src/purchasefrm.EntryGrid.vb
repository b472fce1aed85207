' Grid helpers for the purchase entry form. They fill dropdown lists in flx_Entry from ITEMMASTER
' and btrans over the shared connection conn, and set each column's type, format and alignment.
' They keep flx_ETotals column widths matched to flx_Entry. BARCODE_ENTRY decides which column
' gets focus and which cells may be edited. Cells painted with _bckColor are read-only.
Imports GARRETRA.Purchases.General_Settings
Imports RaldaDor.Services
Imports GARRETRA.Listers
Imports GARRETRA.Listers.Services
Imports GARRETRA.Purchases.MDIMain
Imports MySql.Data.MySqlClient

Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form

    Private Sub SetItemCodeList()
        ' The list starts with a separator. For codes A1 and B2 the loop builds "|A1|B2|", and the
        ' Mid call trims it to "|A1|B2".
        Dim ItemCode = "|"
        Dim itTbl As New DataTable
        Try
            With flx_Entry
                ' The list is only loaded when FindColumn gives a nonzero result for ITCODE.
                If FindColumn("ITCODE") <> 0 Then
                    itTbl = Services.ExecuteQuery("SELECT ITCODE FROM ITEMMASTER ORDER BY ITCODE;", conn).Tables(0)
                    For Each ItemRow As DataRow In itTbl.Rows
                        ItemCode = ItemCode & ItemRow("ITCODE") & "|"
                    Next
                    ' With no item rows the string is just "|", so Mid returns an empty list.
                    ItemCode = Mid(ItemCode, 1, ItemCode.Length - 1)
                    .Cols("ITCODE").ComboList = ItemCode
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetItemCodeList")
        Finally
            ' itTbl starts as a new table, so Dispose has an object even when the query throws.
            itTbl.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the distinct values as a pipe list with separators at both ends, e.g. "|X|Y|". If an
    ''' error occurs, it returns whatever was built before the failure.
    ''' </summary>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        Dim Cmblist As String = "|"
        Try
            For Each dRow As DataRow In Services.GetColComboList("btrans", pfldName, conn, _mnuType).Rows
                Cmblist = Cmblist & dRow(pfldName).ToString() & "|"
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetColCmbList")
        End Try
        Return Cmblist
    End Function

    ''' <summary>
    ''' Matches a grid column name against fldName, ignoring case and surrounding spaces. Returns
    ''' True at the first match.
    ''' </summary>
    Private Function SearchColumns(ByVal fldName As String) As Boolean
        SearchColumns = False
        For mcols = 0 To flx_Entry.Cols.Count - 1
            If flx_Entry.Cols(mcols).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                SearchColumns = True
                Exit Function
            End If
        Next
    End Function

    Private Sub SetGrdColDataType(ByVal flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            ' Only the first three letters of the type name decide the case, so "int", "double"
            ' and "tinyint" each map by prefix.
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(System.Int32)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(System.Double)
                    ' The format has pDecimals zeros after the point, e.g. 2 gives "0.00".
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                Case "tin".ToUpper
                    .Cols(mCol).DataType = GetType(System.Boolean)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).DataType = GetType(System.String)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            End Select
        End With
    End Sub

    Private Sub flx_Entry_AfterResizeColumn(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterResizeColumn
        Try
            ' Uses the same column index in both grids, so both must share one column layout.
            flx_ETotals.Cols(e.Col).Width = flx_Entry.Cols(e.Col).Width
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub FocusToColumn()
        With flx_Entry
            If BARCODE_ENTRY = False Then
                ' Falls back to column 1 when FindColumn gives a negative result for desc1.
                .Col = IIf(FindColumn("desc1") < 0, 1, FindColumn("desc1"))
            Else
                .Col = .Cols("itcode").Index
            End If
        End With
    End Sub

    Private Sub flx_Entry_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.BeforeEdit
        Try
            If e.Row = 0 Then Exit Sub
            With flx_Entry
                ' Keeps the row's Rate before editing starts, for comparison by later handlers.
                RateColEditValue = .Item(e.Row, "Rate")
                If BARCODE_ENTRY = False Then
                    ' Outside barcode mode, itcode is never editable and Desc1 is never cancelled
                    ' here. Other columns are blocked only when their display colour is _bckColor.
                    If .Cols(e.Col).Name.Trim.ToUpper <> "Desc1".ToUpper Then
                        If .Cols(e.Col).Name.Trim.ToUpper = "itcode".ToUpper Then
                            e.Cancel = True
                        Else
                            If .Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
                                e.Cancel = True
                            ElseIf .Cols("Desc1").Item(e.Row) = "" Or Val(.Cols("ItemCode").Item(e.Row)) = 0 Then
                                e.Cancel = False
                            Else
                                e.Cancel = False
                            End If
                        End If
                    Else
                        If .Item(e.Row, e.Col) = "" Then
                        End If
                    End If

                Else
                    ' In barcode mode, other columns are blocked if coloured _bckColor, or if the
                    ' row has an empty itcode or an ItemCode whose Val is 0.
                    If .Cols(e.Col).Name.Trim.ToUpper <> "itcode".ToUpper Then
                        If .Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
                            e.Cancel = True
                        ElseIf .Cols("itcode").Item(e.Row) = "" Or Val(.Cols("ItemCode").Item(e.Row)) = 0 Then
                            e.Cancel = True
                        Else
                            e.Cancel = False
                        End If
                    Else
                        If .Item(e.Row, e.Col) = "" Then
                        End If
                    End If

                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fEntry # BE")
        Finally
        End Try
    End Sub

End Class
