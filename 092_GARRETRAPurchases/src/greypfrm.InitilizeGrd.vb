' Sets up the form's FlexGrid controls before they are used: an item list, an entry grid with its
' totals strip, an add/less grid with its totals strip, and two misc grids. The add/less column
' indices are stored in flxALCols first, and every later column setting on flx_AddLess finds its
' column through them, so they must be assigned before that block. Each totals grid takes its
' column count from its source grid, and flx_AlTotal also copies name, width, type, format and
' visibility, so the source grid must be set up first. The shared appearance helper runs last. An
' exception is reported through Exceptions and turns into a False result instead of propagating.
Imports System.Drawing.SystemIcons
Imports GARRETRA.Common
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports PrintSample
Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Contorls"
#End Region
    ''' <summary>
    ''' Returns True once every grid is configured. After an exception it returns False, and the
    ''' grids keep whatever settings were applied before the failing statement.
    ''' </summary>
    Private Function InitilizeGrd() As Boolean
        Try
            With flx_ItemList
                .BorderStyle = 1
                .SelectionMode = SelectionModeEnum.Row
                .ScrollBars = ScrollBars.Both
                .ShowCellLabels = True
                .ShowCursor = True

                ' With Count and Fixed both 1, the grid holds only its header row and no data
                ' rows.
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Zero fixed columns means this grid has no row-header column, unlike the other
                ' grids, which fix column 0.
                .Cols.Fixed = 0
            End With
            With flx_Entry
                .BorderStyle = 1
                .VisualStyle = VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = AllowFreezingEnum.None
                .AllowMerging = AllowMergingEnum.None
                .AllowResizing = AllowResizingEnum.Columns
                .AllowSorting = AllowSortingEnum.None
                ' Enter has no built-in action here, so the grid does not move the cursor itself
                ' when Enter is pressed.
                .KeyActionEnter = KeyActionEnum.None
                .SelectionMode = SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = ScrollFlags.AlwaysVisible


                .Rows.Count = 1
                .Rows.Fixed = 1

                ' There are four columns, and column 0 is a fixed 50-wide header column.
                ' flx_ETotals reads this count further down.
                .Cols.Count = 4
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                .Rows.MinSize = 20

            End With
            With flx_ETotals
                .BorderStyle = 1
                .VisualStyle = VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowEditing = False
                .AllowFreezing = AllowFreezingEnum.None
                .AllowMerging = AllowMergingEnum.None
                .AllowResizing = AllowResizingEnum.None
                .AllowSorting = AllowSortingEnum.None
                .KeyActionEnter = KeyActionEnum.None
                .ScrollBars = ScrollBars.None
                .SelectionMode = SelectionModeEnum.Row

                .Rows.Count = 1
                .Rows.Fixed = 1

                ' The totals strip copies the entry grid's column count (4) so the columns line
                ' up. This only works because flx_Entry was configured above.
                .Cols.Count = Me.flx_Entry.Cols.Count
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                ' Disabled, so the totals strip can only display values and the user cannot select
                ' or edit it.
                .Enabled = False
            End With

            ' Column indices 0–15 that all later flx_AddLess code uses to address columns. OutPut
            ' (6) comes before Remarks (7). Every index must stay below the Cols.Count of 16 set
            ' below.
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
                .BorderStyle = 1
                .VisualStyle = VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = AllowFreezingEnum.None
                .AllowMerging = AllowMergingEnum.None
                .AllowResizing = AllowResizingEnum.None
                .AllowSorting = AllowSortingEnum.None
                .KeyActionEnter = KeyActionEnum.None
                .SelectionMode = SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = ScrollFlags.AlwaysVisible

                'Access And Screen 
                .Rows.Count = IIf(EditMode = True, 1, 2)
                ' Through the line above, EditMode True leaves only the header row, and EditMode
                ' False adds one empty data row that is numbered "01." further down.
                .Rows.Fixed = 1
                .Cols.Count = 16
                .Cols.Fixed = 1

                'Column Names
                .Cols(flxALCols.SrNo).Name = "SrNo"
                ' Column names allow lookup by key. Some keys differ from the index and caption:
                ' ALAmount is keyed "Amount", Kind is keyed "ALOutput", and OutPut is keyed
                ' "OutPutAmount".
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
                .Cols(flxALCols.recpay_id).Name = "recpay_id"

                'Header Fields
                .Item(0, flxALCols.SrNo) = "Sr.No"
                ' Row 0 is the fixed header row, so these strings are the captions the user sees.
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

                'First Column Values
                If EditMode = False Then
                    ' Row 1 exists only in this branch (Rows.Count = 2), so writing it in edit
                    ' mode would be out of range.
                    .Item(1, flxALCols.SrNo) = "01."
                End If

                'Column Width 
                .Cols(flxALCols.SrNo).Width = 50
                ' The Description width depends on _ScreenWidth. For example, 900 gives 105 and
                ' 1050 gives 240. Widths from 1000 to 1023, at 1100 or above, or below 800 all
                ' fall to the Else branch and give 400.
                If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                    .Cols(flxALCols.Description).Width = 105
                ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                    .Cols(flxALCols.Description).Width = 240
                Else
                    .Cols(flxALCols.Description).Width = 400
                End If
                ' recpay_id gets no width here, so it keeps the grid's default width.
                .Cols(flxALCols.Remarks).Width = 100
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


                'Data Type 
                .Cols(flxALCols.Description).DataType = GetType(System.String)
                ' Typed Double columns make the grid parse and store numbers, not text. SrNo and
                ' PostInAC get no data type.
                .Cols(flxALCols.RateAmount).DataType = GetType(System.Double)
                .Cols(flxALCols.OnAmount).DataType = GetType(System.Double)
                .Cols(flxALCols.ALAmount).DataType = GetType(System.Double)
                .Cols(flxALCols.Remarks).DataType = GetType(System.String)
                .Cols(flxALCols.OutPut).DataType = GetType(System.Double)
                .Cols(flxALCols.TransID).DataType = GetType(System.Int32)
                .Cols(flxALCols.ACTransID).DataType = GetType(System.Int32)
                .Cols(flxALCols.Expression).DataType = GetType(System.String)
                .Cols(flxALCols.Behavior).DataType = GetType(System.String)
                .Cols(flxALCols.CalWithBill).DataType = GetType(System.String)
                .Cols(flxALCols.Kind).DataType = GetType(System.String)
                .Cols(flxALCols.SourceVal).DataType = GetType(System.String)
                .Cols(flxALCols.recpay_id).DataType = GetType(System.String)

                'Format Types
                .Cols(flxALCols.RateAmount).Format = "0.000"
                ' Rate/Amount always shows three decimals. The money columns use
                ' COMPANY_DESIMALS_FORMAT instead.
                .Cols(flxALCols.OnAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.ALAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OutPut).Format = COMPANY_DESIMALS_FORMAT


                'Column Visiblity
                .Cols(flxALCols.OutPut).Visible = True
                ' Hidden columns still hold their values for code to read. The visible columns are
                ' SrNo, Description, PostInAC, RateAmount, OnAmount, ALAmount and OutPut.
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
                .BorderStyle = 1
                .VisualStyle = VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowEditing = False
                .AllowFreezing = AllowFreezingEnum.None
                .AllowMerging = AllowMergingEnum.None
                .AllowResizing = AllowResizingEnum.None
                .AllowSorting = AllowSortingEnum.None
                .KeyActionEnter = KeyActionEnum.None
                .SelectionMode = SelectionModeEnum.Row
                .ScrollBars = ScrollBars.None

                .Rows.Count = 1
                .Rows.Fixed = 1

                ' flx_AlTotal mirrors flx_AddLess column for column, so its hidden and visible
                ' columns line up with the add/less grid.
                .Cols.Count = Me.flx_AddLess.Cols.Count
                .Cols.Fixed = 1

                ' Copies each column's name, width, type, format and visibility. That means the
                ' Description width chosen from the screen width and the hidden columns carry
                ' over, and the same keys work on both grids.
                For i As Integer = 0 To flx_AddLess.Cols.Count - 1
                    .Cols(i).Name = flx_AddLess.Cols(i).Name
                    .Cols(i).Width = flx_AddLess.Cols(i).Width
                    .Cols(i).DataType = flx_AddLess.Cols(i).DataType
                    .Cols(i).Format = flx_AddLess.Cols(i).Format
                    .Cols(i).Visible = flx_AddLess.Cols(i).Visible
                Next

                ' Disabled for the same reason as flx_ETotals: it only displays totals.
                .Enabled = False

            End With

            With flx_Misc
                .BorderStyle = 1
                .VisualStyle = VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = AllowFreezingEnum.None
                .AllowMerging = AllowMergingEnum.None
                .AllowResizing = AllowResizingEnum.None
                .AllowSorting = AllowSortingEnum.None
                .KeyActionEnter = KeyActionEnum.None
                .ShowCellLabels = True
                ' The misc grids get behaviour settings only. Their rows and columns are not set
                ' here, and no cursor is drawn.
                .ShowCursor = False
            End With
            With flx_Misc_Defalt
                .BorderStyle = 1
                .VisualStyle = VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = AllowFreezingEnum.None
                .AllowMerging = AllowMergingEnum.None
                .AllowResizing = AllowResizingEnum.None
                .AllowSorting = AllowSortingEnum.None
                .KeyActionEnter = KeyActionEnum.None
                .ShowCellLabels = True
                .ShowCursor = False
            End With
            ' Called after every grid's own settings, with the form itself as target. _bckColor
            ' and center-center alignment are passed in.
            Services.SetFlexGridAppearance(Me, _bckColor, 0, TextAlignEnum.CenterCenter, False)


            Return True
        Catch ex As Exception
            ' The message and this routine's name are passed on, and the False result tells the
            ' caller that setup did not complete.
            Exceptions(ex.Message, "InitilizeGrd")
            Return False
        End Try
    End Function
End Class
