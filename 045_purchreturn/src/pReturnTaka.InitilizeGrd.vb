' Prepares the form's grids before use: an item list, an entry grid and its totals strip, an
' add/less grid and its totals strip, and two misc grids. Each totals strip takes its column count
' from its source grid, and the add/less strip also copies names, widths, types, formats and
' visibility, so each source grid must be configured first. The flxALCols column map is filled
' before flx_AddLess reads it. The add/less row count depends on EditMode, and the description
' width depends on _ScreenWidth. The function returns True only when every step finishes;
' otherwise the exception text goes to Exceptions and the result stays False.
Imports GARRETRA.Constants
Imports GARRETRA.Structures
Imports GARRETRA.CurrentUser
Imports GARRETRA.Highlighter
Imports GARRETRA.Validator

Imports GARRETRA.Listers.Party
Imports GARRETRA.Listers.Account
Imports GARRETRA.Listers.Product
Imports GARRETRA.Masters.Items


Partial Public Class pReturnTaka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the result to False before any work, so an exception at any step leaves the caller with
    ''' False; True is assigned only after the last step.
    ''' </summary>
    Private Function InitilizeGrd() As Boolean
        InitilizeGrd = False
        Try
            ' The item list selects whole rows and keeps only its header row, with no fixed
            ' column.
            With flx_ItemList
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .ScrollBars = ScrollBars.Both
                .ShowCellLabels = True
                .ShowCursor = True
                ' Setting Rows.Count to 1 with one fixed row leaves just the header, so any
                ' earlier data rows are dropped on re-initialisation.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
            End With
            ' The entry grid is editable, but users cannot add or delete rows, so every row must
            ' be created by code.
            With flx_Entry
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue

                .AllowAddNew = False
                .AllowDelete = False

                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                ' With KeyActionEnter set to None, the grid itself does nothing when Enter is
                ' pressed; it does not move the cursor or start an edit.
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None

                ' ListBox selection mode lets several rows be selected at once, unlike the Row
                ' mode used by the item list and the totals strips.
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible

                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Four columns, where column 0 is a fixed 50-pixel row-header column and columns 1
                ' to 3 hold data.
                .Cols.Count = 4
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                .Rows.MinSize = 20
            End With
            ' The entry totals strip is read-only, has no scroll bars and is disabled, so it only
            ' displays values written into it by code.
            With flx_ETotals

                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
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
                ' Reads flx_Entry.Cols.Count, which is 4 after the block above, so this block must
                ' stay after flx_Entry's setup or the two grids' columns will not line up.
                .Cols.Count = flx_Entry.Cols.Count
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                ' Disabling the strip keeps the user from focusing or selecting its cells.
                Me.flx_ETotals.Enabled = False
            End With

            ' Assigns the fifteen add/less column indices 0 to 14 before any grid uses them.
            ' Cols.Count = 15 below depends on the highest index being 14. Note that OutPut is 6
            ' and Remarks is 7, so the order differs from the name and caption order used later.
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
            End With
            '
            ' flx_AddLess
            '
            With flx_AddLess
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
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
                .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
                ' In EditMode there is only the header row. In a new entry there is one blank data
                ' row as well, which gets its serial "01." further down. IIf returns Object, which
                ' is converted here to the row count.
                .Rows.Count = IIf(EditMode, 1, 2)
                .Rows.Fixed = 1
                .Cols.Count = 15
                .Cols.Fixed = 1
                ' Other code can look up columns by these names. Some names differ from the
                ' flxALCols field names: ALAmount is "Amount", Remarks is "Remark", OutPut is
                ' "OutPutAmount", TransID is "ALTransID" and Kind is "ALOutput".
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
                .Cols(flxALCols.Kind).Name = "ALOutput"
                .Cols(flxALCols.SourceVal).Name = "SourceValue"


                ' Row 0 is the fixed header row, so these are the column captions.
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
                ' Only in a new entry, because row 1 exists only when EditMode is False.
                If Not EditMode Then .Item(1, flxALCols.SrNo) = "01."
                .Cols(flxALCols.SrNo).Width = 50
                ' Three width bands for Description: 800–999 gives 120, 1024–1099 gives 262, and
                ' everything else gives 212. For example, 1010 or 1280 gives 212, and 700 also
                ' gives 212. And is not short-circuiting, but both comparisons are side-effect
                ' free.
                If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                    .Cols(flxALCols.Description).Width = 120
                ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                    .Cols(flxALCols.Description).Width = 262
                Else
                    .Cols(flxALCols.Description).Width = 212
                End If
                ' A width of 0 hides Remarks even though its Visible flag is never cleared.
                ' flx_AlTotal later copies this zero width.
                .Cols(flxALCols.Remarks).Width = 0
                .Cols(flxALCols.OutPut).Width = 100
                .Cols(flxALCols.PostInAC).Width = 30
                .Cols(flxALCols.RateAmount).Width = 90
                .Cols(flxALCols.OnAmount).Width = 100
                .Cols(flxALCols.ALAmount).Width = 90
                .Cols(flxALCols.TransID).Width = 100
                .Cols(flxALCols.ACTransID).Width = 100
                .Cols(flxALCols.Expression).Width = 100
                .Cols(flxALCols.Behavior).Width = 100
                .Cols(flxALCols.CalWithBill).Width = 100
                .Cols(flxALCols.Kind).Width = 100
                .Cols(flxALCols.SourceVal).Width = 100

                ' Typed columns make editing and display treat these cells as numbers or text.
                ' SrNo and PostInAC get no DataType here.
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

                ' RateAmount always shows three decimals, while the money columns use the
                ' company-wide decimal format.
                .Cols(flxALCols.RateAmount).Format = "0.000"
                .Cols(flxALCols.OnAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.ALAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OutPut).Format = COMPANY_DESIMALS_FORMAT
                ' OutPut stays visible. The ID, Expression, Behavior, CalWithBill, Kind and
                ' SourceValue columns keep their values in the grid but are hidden from the user.
                .Cols(flxALCols.OutPut).Visible = True
                .Cols(flxALCols.TransID).Visible = False
                .Cols(flxALCols.ACTransID).Visible = False
                .Cols(flxALCols.Expression).Visible = False
                .Cols(flxALCols.Behavior).Visible = False
                .Cols(flxALCols.CalWithBill).Visible = False
                .Cols(flxALCols.Kind).Visible = False
                .Cols(flxALCols.SourceVal).Visible = False
            End With
            '
            ' flx_AlTotal
            ' 
            With flx_AlTotal

                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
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
                ' Takes 15 from flx_AddLess, so every flxALCols index from 0 to 14 is valid in
                ' this strip as well.
                .Cols.Count = flx_AddLess.Cols.Count
                .Cols.Fixed = 1

                .Cols(flxALCols.SrNo).Name = flx_AddLess.Cols(flxALCols.SrNo).Name
                .Cols(flxALCols.Description).Name = flx_AddLess.Cols(flxALCols.Description).Name
                .Cols(flxALCols.PostInAC).Name = flx_AddLess.Cols(flxALCols.PostInAC).Name
                .Cols(flxALCols.RateAmount).Name = flx_AddLess.Cols(flxALCols.RateAmount).Name
                .Cols(flxALCols.OnAmount).Name = flx_AddLess.Cols(flxALCols.OnAmount).Name
                .Cols(flxALCols.ALAmount).Name = flx_AddLess.Cols(flxALCols.ALAmount).Name
                .Cols(flxALCols.Remarks).Name = flx_AddLess.Cols(flxALCols.Remarks).Name
                .Cols(flxALCols.OutPut).Name = flx_AddLess.Cols(flxALCols.OutPut).Name
                .Cols(flxALCols.TransID).Name = flx_AddLess.Cols(flxALCols.TransID).Name
                .Cols(flxALCols.ACTransID).Name = flx_AddLess.Cols(flxALCols.ACTransID).Name
                .Cols(flxALCols.Expression).Name = flx_AddLess.Cols(flxALCols.Expression).Name
                .Cols(flxALCols.Behavior).Name = flx_AddLess.Cols(flxALCols.Behavior).Name
                .Cols(flxALCols.CalWithBill).Name = flx_AddLess.Cols(flxALCols.CalWithBill).Name
                .Cols(flxALCols.Kind).Name = flx_AddLess.Cols(flxALCols.Kind).Name
                .Cols(flxALCols.SourceVal).Name = flx_AddLess.Cols(flxALCols.SourceVal).Name

                ' The copied widths include the screen-dependent Description width and the zero
                ' Remarks width, so the totals line up under the add/less columns at any
                ' resolution.
                .Cols(flxALCols.SrNo).Width = flx_AddLess.Cols(flxALCols.SrNo).Width
                .Cols(flxALCols.Description).Width = flx_AddLess.Cols(flxALCols.Description).Width
                .Cols(flxALCols.PostInAC).Width = flx_AddLess.Cols(flxALCols.PostInAC).Width
                .Cols(flxALCols.RateAmount).Width = flx_AddLess.Cols(flxALCols.RateAmount).Width
                .Cols(flxALCols.OnAmount).Width = flx_AddLess.Cols(flxALCols.OnAmount).Width
                .Cols(flxALCols.ALAmount).Width = flx_AddLess.Cols(flxALCols.ALAmount).Width
                .Cols(flxALCols.Remarks).Width = flx_AddLess.Cols(flxALCols.Remarks).Width
                .Cols(flxALCols.OutPut).Width = flx_AddLess.Cols(flxALCols.OutPut).Width
                .Cols(flxALCols.TransID).Width = flx_AddLess.Cols(flxALCols.TransID).Width
                .Cols(flxALCols.ACTransID).Width = flx_AddLess.Cols(flxALCols.ACTransID).Width
                .Cols(flxALCols.Expression).Width = flx_AddLess.Cols(flxALCols.Expression).Width
                .Cols(flxALCols.Behavior).Width = flx_AddLess.Cols(flxALCols.Behavior).Width
                .Cols(flxALCols.CalWithBill).Width = flx_AddLess.Cols(flxALCols.CalWithBill).Width
                .Cols(flxALCols.Kind).Width = flx_AddLess.Cols(flxALCols.Kind).Width
                .Cols(flxALCols.SourceVal).Width = flx_AddLess.Cols(flxALCols.SourceVal).Width


                ' Copies data types for the thirteen typed columns; SrNo and PostInAC are left as
                ' they are in both grids.
                .Cols(flxALCols.Description).DataType = flx_AddLess.Cols(flxALCols.Description).DataType
                .Cols(flxALCols.RateAmount).DataType = flx_AddLess.Cols(flxALCols.RateAmount).DataType
                .Cols(flxALCols.OnAmount).DataType = flx_AddLess.Cols(flxALCols.OnAmount).DataType
                .Cols(flxALCols.ALAmount).DataType = flx_AddLess.Cols(flxALCols.ALAmount).DataType
                .Cols(flxALCols.Remarks).DataType = flx_AddLess.Cols(flxALCols.Remarks).DataType
                .Cols(flxALCols.OutPut).DataType = flx_AddLess.Cols(flxALCols.OutPut).DataType
                .Cols(flxALCols.TransID).DataType = flx_AddLess.Cols(flxALCols.TransID).DataType
                .Cols(flxALCols.ACTransID).DataType = flx_AddLess.Cols(flxALCols.ACTransID).DataType
                .Cols(flxALCols.Expression).DataType = flx_AddLess.Cols(flxALCols.Expression).DataType
                .Cols(flxALCols.Behavior).DataType = flx_AddLess.Cols(flxALCols.Behavior).DataType
                .Cols(flxALCols.CalWithBill).DataType = flx_AddLess.Cols(flxALCols.CalWithBill).DataType
                .Cols(flxALCols.Kind).DataType = flx_AddLess.Cols(flxALCols.Kind).DataType
                .Cols(flxALCols.SourceVal).DataType = flx_AddLess.Cols(flxALCols.SourceVal).DataType

                ' Only the four numeric columns get a format. Visibility is copied for the seven
                ' hidden columns and OutPut, while Remarks stays hidden through its copied zero
                ' width.
                .Cols(flxALCols.OutPut).Format = flx_AddLess.Cols(flxALCols.OutPut).Format
                .Cols(flxALCols.RateAmount).Format = flx_AddLess.Cols(flxALCols.RateAmount).Format
                .Cols(flxALCols.OnAmount).Format = flx_AddLess.Cols(flxALCols.OnAmount).Format
                .Cols(flxALCols.ALAmount).Format = flx_AddLess.Cols(flxALCols.ALAmount).Format
                .Cols(flxALCols.OutPut).Visible = flx_AddLess.Cols(flxALCols.OutPut).Visible
                .Cols(flxALCols.TransID).Visible = flx_AddLess.Cols(flxALCols.TransID).Visible
                .Cols(flxALCols.ACTransID).Visible = flx_AddLess.Cols(flxALCols.ACTransID).Visible
                .Cols(flxALCols.Expression).Visible = flx_AddLess.Cols(flxALCols.Expression).Visible
                .Cols(flxALCols.Behavior).Visible = flx_AddLess.Cols(flxALCols.Behavior).Visible
                .Cols(flxALCols.CalWithBill).Visible = flx_AddLess.Cols(flxALCols.CalWithBill).Visible
                .Cols(flxALCols.Kind).Visible = flx_AddLess.Cols(flxALCols.Kind).Visible
                .Cols(flxALCols.SourceVal).Visible = flx_AddLess.Cols(flxALCols.SourceVal).Visible
                ' Disabled like the entry totals strip, so it can only be filled by code.
                Me.flx_AlTotal.Enabled = False
            End With
            ' Only behaviour and look are set for flx_Misc. Its row and column counts are left
            ' unchanged here, and its cursor is hidden.
            With flx_Misc
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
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
            ' flx_Misc_Defalt gets the same settings as flx_Misc, so the two behave the same when
            ' edited.
            With flx_Misc_Defalt
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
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

            ' Runs once, after every grid block, with the form, _bckColor, 0, centre alignment and
            ' False. It is reached only when none of the earlier steps threw.
            SetFlexGridAppearance(Me, _bckColor, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            ' The only place the result becomes True.
            InitilizeGrd = True
        Catch ex As Exception
            ' Passes the message and this method's name to Exceptions; the function then returns
            ' the False set at the start.
            Exceptions(ex.Message, "InitilizeGrd")
        End Try
    End Function

End Class
