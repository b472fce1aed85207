' Sets up every grid on the sale-return form before use and attaches shortcut-key help text to the
' two editable grids. InitilizeGrd configures an item list, an entry grid with its read-only
' totals grid, a sixteen-column add/less grid with its read-only totals grid, and two
' miscellaneous grids, then hands the whole form to a shared appearance routine. The order of
' steps matters: the entry grid must be sized before its totals grid copies the column count. The
' flxALCols indices must be assigned before the add/less grid uses them, and the add/less grid
' must be finished before its totals grid copies its column definitions. The code also reads
' EditMode, _ScreenWidth, COMPANY_DESIMALS_FORMAT and _bckColor, which are set elsewhere in the
' class.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Masters.Items
Imports GARRETRA.Listers.Product
Imports System.Math
Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every grid setting and the appearance call complete without an
    ''' exception; on any failure it reports the error and returns False, and the grids may be left
    ''' partly configured.
    ''' </summary>
    Private Function InitilizeGrd() As Boolean
        Dim lRetval As Boolean = False
        Try

            With flx_ItemList
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .ScrollBars = ScrollBars.Both
                .ShowCellLabels = True
                .ShowCursor = True
                ' The item list keeps just its header row here and has no fixed columns, so its
                ' data rows must be added elsewhere.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
            End With

            With flx_Entry
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                ' With KeyActionEnter set to None, the grid does nothing built-in on Enter, so
                ' pressing Enter neither moves the cursor nor commits to the next cell.
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = 8
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Four columns in all, counting the fixed row-header column 0 (50 pixels wide),
                ' which leaves three data columns.
                .Cols.Count = 4
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                .Rows.MinSize = 20
            End With

            With flx_ETotals
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = False
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .ScrollBars = ScrollBars.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Copies the entry grid's column count as it stands now, so a totals row lines up
                ' cell for cell with the entry grid. If the entry grid's columns change later,
                ' this grid keeps the old count unless it is reset too.
                .Cols.Count = flx_Entry.Cols.Count
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                ' A disabled grid cannot take focus or selection, so the totals grid works purely
                ' as a display.
                .Enabled = False
            End With

            ' The add/less column indices run 0 to 15 with no gaps, which matches Cols.Count = 16
            ' below. A new column needs a new index here, a higher count, and a name, header,
            ' width and type in the add/less block.
            With flxALCols
                .SrNo = 0
                .Description = 1
                .PostInAC = 2
                .RateAmount = 3
                .OnAmount = 4
                .ALAmount = 5
                .OutPut = 6
                .Remarks = 7
                .TransID = 8
                .ACTransID = 9
                .Expression = 10
                .Behavior = 11
                .CalWithBill = 12
                .Kind = 13
                .SourceVal = 14
                .recpay_id = 15
            End With
            With flx_AddLess
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = 8
                ' In edit mode, only the header row is created, leaving room for existing rows to
                ' be filled in afterwards. For a new entry, one blank data row is added and
                ' numbered "01." further down.
                .Rows.Count = IIf(EditMode = True, 1, 2)
                .Rows.Fixed = 1
                .Cols.Count = 16
                .Cols.Fixed = 1

                .Cols(flxALCols.SrNo).Name = "SrNo"
                .Cols(flxALCols.Description).Name = "Description"
                .Cols(flxALCols.PostInAC).Name = "PostInAccount"
                .Cols(flxALCols.RateAmount).Name = "RateAmount"
                .Cols(flxALCols.OnAmount).Name = "OnAmount"
                .Cols(flxALCols.ALAmount).Name = "Amount"
                .Cols(flxALCols.Remarks).Name = "Remark"
                .Cols(flxALCols.OutPut).Name = "OutPutAmount"
                .Cols(flxALCols.TransID).Name = "ALTransID"
                .Cols(flxALCols.ACTransID).Name = "ACTransID"
                .Cols(flxALCols.Expression).Name = "Expression"
                .Cols(flxALCols.Behavior).Name = "Behavior"
                .Cols(flxALCols.CalWithBill).Name = "CalWithBill"
                ' The Kind column is registered under the name "ALOutput", so any lookup by column
                ' name must use that string, not "Kind".
                .Cols(flxALCols.Kind).Name = "ALOutput"
                .Cols(flxALCols.SourceVal).Name = "SourceValue"
                .Cols(flxALCols.recpay_id).Name = "recpay_id"
                ' Row 0 is the fixed header row; these captions are what the user sees. Several
                ' captions differ from the column names set above, such as "Post" for
                ' PostInAccount and "OutPut" for OutPutAmount.
                .Item(0, flxALCols.SrNo) = "Sr.No"
                .Item(0, flxALCols.Description) = "Description"
                .Item(0, flxALCols.PostInAC) = "Post"
                .Item(0, flxALCols.RateAmount) = "Rate/Amount"
                .Item(0, flxALCols.OnAmount) = "On Amount"
                .Item(0, flxALCols.ALAmount) = "Amount"
                .Item(0, flxALCols.Remarks) = "Remark"
                .Item(0, flxALCols.OutPut) = "OutPut"
                .Item(0, flxALCols.TransID) = "TransID"
                .Item(0, flxALCols.ACTransID) = "ACTransID"
                .Item(0, flxALCols.Expression) = "Expression"
                .Item(0, flxALCols.Behavior) = "Behavior"
                .Item(0, flxALCols.CalWithBill) = "CalWithBill"
                .Item(0, flxALCols.Kind) = "Kind"
                .Item(0, flxALCols.SourceVal) = "SourceValue"
                .Item(0, flxALCols.recpay_id) = "recpay_id"

                If EditMode = False Then
                    ' Runs only when a blank row 1 exists, which happens exactly when EditMode is
                    ' False, since that is the case where Rows.Count was set to 2.
                    .Item(1, flxALCols.SrNo) = "01."
                End If

                'Set columns width as per Resolution
                .Cols(flxALCols.SrNo).Width = 50

                ' The description width follows three screen-width bands. For example, 900 gives
                ' 128 and 1050 gives 262. Any other value, including 1010, 1200 or anything under
                ' 800, falls through to 400.
                If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                    .Cols(flxALCols.Description).Width = 128
                ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                    .Cols(flxALCols.Description).Width = 262
                Else
                    .Cols(flxALCols.Description).Width = 400
                End If

                .Cols(flxALCols.Remarks).Width = 100
                .Cols(flxALCols.OutPut).Width = 100
                .Cols(flxALCols.PostInAC).Width = 30

                .Cols(flxALCols.RateAmount).Width = 90
                .Cols(flxALCols.OnAmount).Width = 100
                .Cols(flxALCols.ALAmount).Width = 90


                'Added for hidden cols
                .Cols(flxALCols.TransID).Width = 100
                .Cols(flxALCols.ACTransID).Width = 100
                .Cols(flxALCols.Expression).Width = 100
                .Cols(flxALCols.Behavior).Width = 100
                .Cols(flxALCols.CalWithBill).Width = 100
                .Cols(flxALCols.Kind).Width = 100
                .Cols(flxALCols.SourceVal).Width = 100


                'now setting dtatypes of columns
                .Cols(flxALCols.Description).DataType = GetType(String)
                .Cols(flxALCols.RateAmount).DataType = GetType(Double)
                .Cols(flxALCols.OnAmount).DataType = GetType(Double)
                .Cols(flxALCols.ALAmount).DataType = GetType(Double)
                .Cols(flxALCols.Remarks).DataType = GetType(String)
                .Cols(flxALCols.OutPut).DataType = GetType(Double)
                .Cols(flxALCols.TransID).DataType = GetType(Integer)
                .Cols(flxALCols.ACTransID).DataType = GetType(Integer)
                .Cols(flxALCols.Expression).DataType = GetType(String)
                .Cols(flxALCols.Behavior).DataType = GetType(String)
                .Cols(flxALCols.CalWithBill).DataType = GetType(String)
                .Cols(flxALCols.Kind).DataType = GetType(String)
                .Cols(flxALCols.SourceVal).DataType = GetType(String)
                .Cols(flxALCols.recpay_id).DataType = GetType(String)

                ' Rate/Amount always shows three decimals, while the three money columns use the
                ' company-wide decimal format.
                .Cols(flxALCols.RateAmount).Format = "0.000"
                .Cols(flxALCols.OnAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.ALAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OutPut).Format = COMPANY_DESIMALS_FORMAT

                ' After this block, only SrNo, Description, Post, Rate/Amount, On Amount, Amount
                ' and OutPut are visible. Remarks and the ID, expression and behaviour columns
                ' stay hidden but still hold data.
                .Cols(flxALCols.OutPut).Visible = True
                .Cols(flxALCols.TransID).Visible = False
                .Cols(flxALCols.ACTransID).Visible = False
                .Cols(flxALCols.Expression).Visible = False
                .Cols(flxALCols.Behavior).Visible = False
                .Cols(flxALCols.CalWithBill).Visible = False
                .Cols(flxALCols.Kind).Visible = False
                .Cols(flxALCols.SourceVal).Visible = False
                .Cols(flxALCols.Remarks).Visible = False
                .Cols(flxALCols.recpay_id).Visible = False


            End With

            With flx_AlTotal
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = False
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .ScrollBars = ScrollBars.None
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' The totals grid takes its column count from the finished add/less grid, so a
                ' totals row sits directly under the matching add/less columns.
                .Cols.Count = flx_AddLess.Cols.Count
                .Cols.Fixed = 1
                ' Copies name, width, type, format and visibility for every column, 0 through 15,
                ' so hidden columns and number formats match in both grids. Captions and row
                ' counts are not copied, and this grid keeps a single fixed row.
                For i As Integer = 0 To flx_AddLess.Cols.Count - 1
                    .Cols(i).Name = flx_AddLess.Cols(i).Name
                    .Cols(i).Width = flx_AddLess.Cols(i).Width
                    .Cols(i).DataType = flx_AddLess.Cols(i).DataType
                    .Cols(i).Format = flx_AddLess.Cols(i).Format
                    .Cols(i).Visible = flx_AddLess.Cols(i).Visible
                Next
                ' Disabled for the same reason as the entry totals grid: it only shows computed
                ' values and cannot be edited or focused.
                .Enabled = False
            End With

            ' Only editing and interaction flags are set for the two misc grids, and the cursor is
            ' hidden. Their row and column layout is not defined here.
            With flx_Misc
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .ShowCellLabels = True
                .ShowCursor = False
            End With

            With flx_Misc_Defalt
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .ShowCellLabels = True
                .ShowCursor = False
            End With

            ' Runs once, after all grids are configured, and takes the whole form plus the
            ' background colour. Because it sits inside the Try, a failure here also makes the
            ' function return False.
            Services.SetFlexGridAppearance(Me, _bckColor, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)

            ' This line is reached only if every step above succeeded.
            lRetval = True
        Catch ex As Exception
            ' The message goes to the shared error handler tagged with this routine's name. The
            ' caller then receives False and can stop form setup.
            Exceptions(ex.Message, "InitilizeGrd")
        End Try


        Return lRetval
    End Function

    ''' <summary>
    ''' Attaches shortcut-key help text through the help provider to the entry grid and the add/less
    ''' grid. It only describes the keys and does not bind them to any action.
    ''' </summary>
    Private Sub SetHelpOnCtrls()

        hlpProvdr.SetHelpString(Me.flx_Entry, "Shortcut Keys:" & vbNewLine & _
                                "Insert       : Appends a new Row." & vbNewLine & _
                                "Shift+Insert : Inserts a new Row at the selected row Position." & vbNewLine & _
                                "Delete       : Clears the current/selected Cell Data." & vbNewLine & _
                                "Shift+Delete : Removes the selected row(s)." & vbNewLine & _
                                "Ctrl+Left-Click : To select multiple range of rows." & vbNewLine & _
                                "Ctrl+T       : Copies selected Row." & vbNewLine & _
                                "Ctrl+P       : Pastes copied Row." & vbNewLine & _
                                "F5           : Refreshes Item/Quality List.")

        ' The add/less help text lists the same insert, delete and selection keys as the entry
        ' grid but leaves out Ctrl+T and Ctrl+P row copy and paste. Its F5 line refers to the
        ' add/less description list instead of the item list.
        hlpProvdr.SetHelpString(Me.flx_AddLess, "Shortcut Keys:" & vbNewLine _
                    & "Insert       : Appends a new Row." & vbNewLine _
                    & "Shift+Insert : Inserts a new Row at the selected row Position." & vbNewLine _
                    & "Delete       : Clears the current/selected Cell Data." & vbNewLine _
                    & "Shift+Delete : Removes the selected row(s)." & vbNewLine _
                    & "Ctrl+Left-Click : To select multiple range of rows." & vbNewLine _
                    & "F5           : Refreshes Add/Less Description List.")
    End Sub
End Class
