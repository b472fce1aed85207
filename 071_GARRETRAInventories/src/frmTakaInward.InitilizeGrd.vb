' Sets up the layout and behaviour of the form's C1FlexGrid controls: an item list, an entry grid
' with its totals strip, an add/less grid with its totals strip, two misc grids and a lot detail
' grid. Column positions for the add/less and lot grids are first stored in flxALCols and inwCol,
' and every later column reference in this method goes through those indices. Each totals grid
' takes its column count from the grid above it, and the add/less totals grid also copies names,
' widths, types, formats and visibility, so it must be set up after that grid. EditMode decides
' whether the add/less grid starts with a blank numbered row, and _ScreenWidth picks the
' Description width.
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.ExpressionEv
Imports GARRETRA.Services.EmailService
Imports GARRETRA.ColumnCheckEx
Imports MySql.Data.MySqlClient
Imports GARRETRA.BusinessProcess
Imports GARRETRAServices
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Options.Interface
Imports GARRETRA.Services.Common
Imports GARRETRA.Inventories.Common
Imports EPTEngine

Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Configures every grid in a fixed order, since later blocks read settings written by earlier
    ''' ones, and returns True only when all blocks finish without an exception.
    ''' </summary>
    Private Function InitilizeGrd() As Boolean
        ' Stays False unless the last statement in the Try block is reached, so any failure
        ' partway reports False to the caller.
        Dim result As Boolean = False
        Try
            ' Flex Item List Grid
            With flx_ItemList
                ' The item list gets row selection and a single fixed header row but no fixed
                ' columns; its column count is not set here, so it keeps whatever count it already
                ' has.
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .SelectionMode = SelectionModeEnum.Row
                .ScrollBars = ScrollBars.Both
                .ShowCellLabels = True
                .ShowCursor = True
                ' One row that is also the fixed row means the grid holds only its header after
                ' this call, with no data rows.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
            End With

            ' Flex E Record
            With flx_Entry
                ' The entry grid allows cell editing but not adding or deleting rows, and Enter
                ' triggers no grid action, so row count and keyboard movement stay under the
                ' form's control.
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = AllowFreezingEnum.None
                .AllowMerging = AllowMergingEnum.None
                .AllowResizing = AllowResizingEnum.Columns
                .AllowSorting = AllowSortingEnum.None
                .KeyActionEnter = KeyActionEnum.None
                .SelectionMode = SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.ScrollByRowColumn
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Four columns, with column 0 fixed at 50 wide as a row header; flx_ETotals copies
                ' this count, so changing it here also changes the totals strip.
                .Cols.Count = 4
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                .Rows.MinSize = 20
            End With

            ' Flex Total
            With flx_ETotals
                ' Read-only totals strip for the entry grid: no editing, resizing, scrolling or
                ' selection changes by the user.
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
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
                ' Reads flx_Entry's count (4), so this block must stay after the flx_Entry block;
                ' each total then sits under its entry column, and the 50-wide column 0 matches
                ' the entry grid's header column.
                .Cols.Count = flx_Entry.Cols.Count
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                ' Disabled so the strip cannot take focus or input and stays display-only.
                .Enabled = False
            End With

            'Adding Less Colunm
            With flxALCols
                ' Index map for the add/less grid, filled before flx_AddLess and flx_AlTotal use
                ' it; the indices run 0 to 15, which is why flx_AddLess gets 16 columns.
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
                .recpay_id = 15 'Accoun UniID
            End With

            ' Flex Add Less
            With flx_AddLess
                ' Editable add/less grid: fixed row count (no add or delete by the user), one
                ' fixed header column, and ListBox selection.
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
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
                .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.ScrollByRowColumn
                ' In edit mode the grid starts with the header row only; otherwise it gets the
                ' header plus one blank data row, which is numbered "01." further down.
                .Rows.Count = IIf(EditMode = True, 1, 2)
                .Rows.Fixed = 1
                ' Must equal the highest flxALCols index plus one (15 + 1 = 16); a new column
                ' needs both a new index and a larger count here.
                .Cols.Count = 16
                .Cols.Fixed = 1
                ' Column names are what name-based lookups use and differ from the header text in
                ' several places: ALAmount is named "Amount", OutPut "OutPutAmount", Kind
                ' "ALOutput", TransID "ALTransID" and PostInAC "PostInAccount".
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
                .Cols(flxALCols.recpay_id).Name = "recpay_id"
                ' Row 0 is the fixed header row, so these SetData calls write the visible column
                ' headings rather than data.
                .SetData(0, flxALCols.SrNo, "Sr.No")
                .SetData(0, flxALCols.Description, "Description")
                .SetData(0, flxALCols.PostInAC, "Post")
                .SetData(0, flxALCols.RateAmount, "Rate/Amount")
                .SetData(0, flxALCols.OnAmount, "On Amount")
                .SetData(0, flxALCols.ALAmount, "Amount")
                .SetData(0, flxALCols.Remarks, "Remark")
                .SetData(0, flxALCols.OutPut, "OutPut")
                .SetData(0, flxALCols.TransID, "TransID")
                .SetData(0, flxALCols.ACTransID, "ACTransID")
                .SetData(0, flxALCols.Expression, "Expression")
                .SetData(0, flxALCols.Behavior, "Behavior")
                .SetData(0, flxALCols.CalWithBill, "CalWithBill")
                .SetData(0, flxALCols.Kind, "Kind")
                .SetData(0, flxALCols.SourceVal, "SourceValue")
                .SetData(0, flxALCols.recpay_id, "recpay_id")
                If (EditMode = False) Then
                    ' Guarded by the same EditMode test that created row 1, so this write only
                    ' targets a row that exists.
                    .SetData(1, flxALCols.SrNo, "01.")
                End If


                .Cols(flxALCols.SrNo).Width = 50
                ' The width of Description depends on the screen width. Screens from
                ' 1024 up to 1099 get a narrower Description, and any width outside the two ranges
                ' gets 591.
                If (_ScreenWidth >= 800 And _ScreenWidth < 1000) Then
                    ' For example, a 900-wide screen gets 128 and a 1050-wide screen gets 262,
                    ' while a 1010-wide screen falls in neither range and gets 591.
                    .Cols(flxALCols.Description).Width = 128
                ElseIf (_ScreenWidth >= 1024 And _ScreenWidth < 1100) Then
                    .Cols(flxALCols.Description).Width = 262
                Else
                    .Cols(flxALCols.Description).Width = 591
                End If

                'Only For HO Account Mapping Visible : False
                .Cols(flxALCols.Remarks).Width = 100
                ' Hidden columns still receive widths here, and flx_AlTotal copies all of these
                ' widths, so changing one also moves the totals column under it.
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

                ' Amount columns are Double, so the editor accepts only numbers and the numeric
                ' Format applies; the two ID columns are Int32. SrNo and PostInAC get no DataType
                ' in this method.
                .Cols(flxALCols.Description).DataType = GetType(System.String)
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

                ' All four Double amount columns share COMPANY_DESIMALS_FORMAT, so they display
                ' alike, and flx_AlTotal copies exactly these four formats.
                .Cols(flxALCols.RateAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OnAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.ALAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OutPut).Format = COMPANY_DESIMALS_FORMAT
                ' Set explicitly because OutPut sits among columns that are otherwise hidden just
                ' below.
                .Cols(flxALCols.OutPut).Visible = True

                'Only For HO Account Mapping Visible : False
                .Cols(flxALCols.TransID).Visible = False
                ' After these lines only columns 0 to 6 (SrNo through OutPut) remain visible;
                ' Remarks is hidden despite the 100 width given above.
                .Cols(flxALCols.ACTransID).Visible = False
                .Cols(flxALCols.Expression).Visible = False
                .Cols(flxALCols.Behavior).Visible = False
                .Cols(flxALCols.CalWithBill).Visible = False
                .Cols(flxALCols.Kind).Visible = False
                .Cols(flxALCols.SourceVal).Visible = False
                .Cols(flxALCols.Remarks).Visible = False
                .Cols(flxALCols.recpay_id).Visible = False
            End With

            ' Flex Total
            With flx_AlTotal
                ' Read-only totals strip for the add/less grid, styled like flx_ETotals.
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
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
                ' Reads flx_AddLess settings, so this block must stay after the flx_AddLess block;
                ' the copied count of 16 keeps every total under its add/less column.
                .Cols.Count = flx_AddLess.Cols.Count
                .Cols.Fixed = 1
                ' Names, widths and data types are copied for indices 0 to 14; for recpay_id only
                ' visibility is copied, further down.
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
                ' Formats are copied only for the four amount columns, matching the columns that
                ' got COMPANY_DESIMALS_FORMAT in flx_AddLess.
                .Cols(flxALCols.OutPut).Format = flx_AddLess.Cols(flxALCols.OutPut).Format
                .Cols(flxALCols.RateAmount).Format = flx_AddLess.Cols(flxALCols.RateAmount).Format
                .Cols(flxALCols.OnAmount).Format = flx_AddLess.Cols(flxALCols.OnAmount).Format
                .Cols(flxALCols.ALAmount).Format = flx_AddLess.Cols(flxALCols.ALAmount).Format
                ' Copying visibility hides the same columns in both grids, leaving columns 0 to 6
                ' visible so the two grids line up on screen.
                .Cols(flxALCols.OutPut).Visible = flx_AddLess.Cols(flxALCols.OutPut).Visible
                .Cols(flxALCols.TransID).Visible = flx_AddLess.Cols(flxALCols.TransID).Visible
                .Cols(flxALCols.ACTransID).Visible = flx_AddLess.Cols(flxALCols.ACTransID).Visible
                .Cols(flxALCols.Expression).Visible = flx_AddLess.Cols(flxALCols.Expression).Visible
                .Cols(flxALCols.Behavior).Visible = flx_AddLess.Cols(flxALCols.Behavior).Visible
                .Cols(flxALCols.CalWithBill).Visible = flx_AddLess.Cols(flxALCols.CalWithBill).Visible
                .Cols(flxALCols.Kind).Visible = flx_AddLess.Cols(flxALCols.Kind).Visible
                .Cols(flxALCols.SourceVal).Visible = flx_AddLess.Cols(flxALCols.SourceVal).Visible
                .Cols(flxALCols.Remarks).Visible = flx_AddLess.Cols(flxALCols.Remarks).Visible
                .Cols(flxALCols.recpay_id).Visible = flx_AddLess.Cols(flxALCols.recpay_id).Visible
                ' Disabled for the same reason as flx_ETotals: display only, with no focus or
                ' input.
                .Enabled = False
            End With


            ' flx_Misc and flx_Misc_Defalt get identical behaviour settings (editable, no row add
            ' or delete, no cursor), but their rows and columns are not sized here.
            With flx_Misc
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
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
            With flx_Misc_Defalt
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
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

            ' Flex Techanical Spot Lot Colunm
            With inwCol
                ' Index map for the lot detail grid; indices 0 to 11 match the 12 columns set on
                ' flx_lotd below.
                .srno = 0
                .vhno = 1
                .bno = 2
                .bdt = 3
                .pcs = 4
                .qty = 5
                .shrt = 6
                .shrt_perc = 7
                .rate = 8
                .amt = 9
                .eptid = 10
                .menutype = 11
            End With

            ' Flex Techanical Spot Lot 
            With flx_lotd
                ' Starts with the header row only; headings come from Caption, not from SetData on
                ' row 0 as in the add/less grid.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 12
                .Cols.Fixed = 1
                .Cols(inwCol.srno).Caption = "Sr No"
                .Cols(inwCol.vhno).Caption = "Voucher"
                .Cols(inwCol.bno).Caption = "Bill"
                .Cols(inwCol.bdt).Caption = "Date"
                .Cols(inwCol.pcs).Caption = "Pieces"
                .Cols(inwCol.qty).Caption = "Meters"
                .Cols(inwCol.shrt).Caption = "Short"
                .Cols(inwCol.shrt_perc).Caption = "Short %"
                .Cols(inwCol.rate).Caption = "Rate"
                .Cols(inwCol.amt).Caption = "Amount"
                .Cols(inwCol.eptid).Caption = "eptid"
                .Cols(inwCol.menutype).Caption = "menutype"
                .Cols(inwCol.srno).Width = 45
                .Cols(inwCol.vhno).Width = 50
                .Cols(inwCol.bno).Width = 60
                .Cols(inwCol.bdt).Width = 80
                .Cols(inwCol.pcs).Width = 60
                .Cols(inwCol.qty).Width = 70
                .Cols(inwCol.shrt).Width = 60
                .Cols(inwCol.shrt_perc).Width = 50
                .Cols(inwCol.rate).Width = 60
                .Cols(inwCol.amt).Width = 88
                ' Hidden columns are skipped by the width sum below, so eptid and menutype take no
                ' space from the Voucher column.
                .Cols(inwCol.eptid).Visible = False
                .Cols(inwCol.menutype).Visible = False
                ' An Integer local starts at 0 in VB, so the sum needs no explicit reset.
                Dim _ColumnsWidth As Integer
                ' Adds the widths of every visible column except vhno, giving the space the
                ' Voucher column must leave for the others.
                For Index As Integer = 0 To .Cols.Count - 1
                    If (.Cols(Index).Visible = True) Then
                        If (Index <> inwCol.vhno) Then
                            _ColumnsWidth = _ColumnsWidth + .Cols(Index).Width
                        End If
                    End If
                Next
                ' Voucher fills the remaining grid width less a 20 margin; the visible fixed
                ' widths total 45+60+80+60+70+60+50+60+88 = 573, so a 700-wide grid gives 700 -
                ' 573 - 20 = 107. The result depends on the grid's Width when this runs.
                .Cols(inwCol.vhno).Width = .Width - _ColumnsWidth - 20

            End With
            ' Reached only when every grid block above finished without an exception.
            result = True
        Catch ex As Exception
            ' The message and method name go to Exceptions and the method returns False; settings
            ' applied before the failing statement stay on the grids.
            Exceptions(ex.Message, "InitilizeGrd")
        End Try
        Return result
    End Function

End Class
