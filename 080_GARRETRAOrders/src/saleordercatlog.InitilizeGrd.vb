' Sets up the form's C1FlexGrid controls before they are filled: the item list, the entry grid and
' its totals strip, the add/less grid and its totals strip, two misc grids, and the order and
' order-item selection grids. The column-index holders flxALCols, grdOrderVh and grdOrderitem are
' filled with fixed numbers first. Those numbers then drive every caption, name, width, type and
' visibility setting, so other code that reads cells by these indexes needs this method to have
' run first. Each totals grid takes its column count from the grid it sums, so it is configured
' after that grid.
#Region "Imports"
Imports System.Data.SqlClient
Imports GARRETRA.Common.Utilities
Imports GARRETRA.Common
Imports ExpressionEv
Imports GARRETRA.Listers
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports System.Net.Mail

#End Region
Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

#Region "Initiliaze Grid"
    ''' <summary>
    ''' Returns True once every grid is configured. If any setting throws, for example an index at
    ''' or beyond a grid's Cols.Count, the error goes to Exceptions and the function ends without a
    ''' Return, so it gives the default False. Grids set before the failure keep their new settings.
    ''' </summary>
    Private Function InitilizeGrd() As Boolean
        Try
            ' Only the fixed header row is created here; the column count is left as it is, and
            ' Cols.Fixed = 0 means no column acts as a row header.
            With flx_ItemList
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .SelectionMode = SelectionModeEnum.Row
                .ScrollBars = ScrollBars.Both
                .ShowCellLabels = True
                .ShowCursor = True
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
            End With

            ' AllowEditing is on but AllowAddNew and AllowDelete are off, so users can change
            ' cells but rows can only be added or removed by code. KeyActionEnter = None stops
            ' Enter from moving the cursor inside the grid.
            With flx_Entry
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns
                .AllowSorting = AllowSortingEnum.None
                .KeyActionEnter = KeyActionEnum.None
                .SelectionMode = SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Four columns, with column 0 fixed as the row-header column. flx_ETotals copies
                ' this count below, so changing it here also changes the totals strip.
                .Cols.Count = 4
                .Cols.Fixed = 1

                .Cols(0).Width = 50

                ' Rows can be no shorter than 20 pixels, even if a style or font would make them
                ' smaller.
                .Rows.MinSize = 20
            End With

            ' A single-row, read-only totals strip for flx_Entry. It has no scroll bars and is
            ' disabled at the end of this block, so it only displays values written by code.
            With flx_ETotals
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowEditing = False
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = AllowSortingEnum.None
                .KeyActionEnter = KeyActionEnum.None
                .ScrollBars = ScrollBars.None
                .SelectionMode = SelectionModeEnum.Row
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Read after flx_Entry is configured, so this is 4. The first column is also 50
                ' wide, which keeps the totals aligned under the entry grid's header column.
                .Cols.Count = flx_Entry.Cols.Count
                .Cols.Fixed = 1

                .Cols(0).Width = 50

                .Enabled = False
            End With

            ' Indexes 0 to 15 are assigned here before flx_AddLess uses them. Any index of 16 or
            ' more would fall outside the 16 columns created at the Cols.Count line below.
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
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = AllowSortingEnum.None
                .KeyActionEnter = KeyActionEnum.None
                .SelectionMode = SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
                ' In edit mode only the header row exists, and rows are presumably loaded later.
                ' Otherwise there is one blank data row, and the SrNo line further down numbers it
                ' "01.".
                .Rows.Count = IIf(EditMode = True, 1, 2)
                .Rows.Fixed = 1
                ' 16 columns match the 16 indexes in flxALCols. flx_AlTotal copies this count and
                ' each column's settings, so adding a column here means adding an index too.
                .Cols.Count = 16
                .Cols.Fixed = 1
                ' Column Names are the keys for lookups by name and sometimes differ from the
                ' header captions set below. ALAmount is named "Amount", OutPut "OutPutAmount",
                ' and Kind "ALOutput" although its caption is "Kind".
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

                ' Row 0 is the fixed header row, so these assignments are the visible captions and
                ' never data.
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
                ' Only in new-entry mode, where the Rows.Count line made row 1 exist; in edit mode
                ' row 1 does not exist yet.
                If EditMode = False Then .Item(1, flxALCols.SrNo) = "01."
                .Cols(flxALCols.SrNo).Width = 50

                ' Widths below 800, from 1000 to 1023, and 1100 and above all take the last branch
                ' and give Description 591. The first branch gives Description 128.
                If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                    .Cols(flxALCols.Description).Width = 128
                ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                    ' For example, a width of 1050 meets this range and gives Description 262.
                    .Cols(flxALCols.Description).Width = 262
                Else
                    .Cols(flxALCols.Description).Width = 591
                End If
                ' PostInAC is narrow at 30 because its caption is only "Post". recpay_id is never
                ' given a width, so it keeps the grid default.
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


                ' Typed columns make the grid parse edits into these types. A Double column
                ' rejects non-numeric text, and the amounts are read back as Double. SrNo and
                ' PostInAC get no DataType.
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

                ' The same company decimal format is applied to the four money columns.
                ' flx_AlTotal copies it, so totals display with the same precision.
                .Cols(flxALCols.RateAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OnAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.ALAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OutPut).Format = COMPANY_DESIMALS_FORMAT

                ' Hidden columns still hold their values. TransID, ACTransID, Expression,
                ' Behavior, CalWithBill, Kind, SourceVal and recpay_id carry data for other code
                ' to read without the user seeing it. Remarks is also hidden, even though it was
                ' given a width above.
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

            ' The totals strip for flx_AddLess. It is configured after flx_AddLess so that the
            ' copy loop below reads final column settings.
            With flx_AlTotal
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowEditing = False
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = AllowSortingEnum.None
                .KeyActionEnter = KeyActionEnum.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .ScrollBars = ScrollBars.None
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' The count is copied once. Columns added to flx_AddLess later are not mirrored
                ' unless this is run again.
                .Cols.Count = flx_AddLess.Cols.Count
                .Cols.Fixed = 1
                ' Each column, including fixed column 0, copies name, width, type, format and
                ' visibility. Totals then sit exactly under the matching flx_AddLess columns, and
                ' the same columns stay hidden.
                For intI As Integer = 0 To flx_AddLess.Cols.Count - 1
                    .Cols(intI).Name = flx_AddLess.Cols(intI).Name
                    .Cols(intI).Width = flx_AddLess.Cols(intI).Width
                    .Cols(intI).DataType = flx_AddLess.Cols(intI).DataType
                    .Cols(intI).Format = flx_AddLess.Cols(intI).Format
                    .Cols(intI).Visible = flx_AddLess.Cols(intI).Visible


                Next

                ' Disabled, so the totals cannot be selected or edited. Values are written only by
                ' code.
                .Enabled = False
            End With

            ' Only behaviour and appearance are set for flx_Misc and flx_Misc_Defalt. Their rows
            ' and columns are left as they are. ShowCursor is off, so the current-cell marker is
            ' not drawn.
            With flx_Misc
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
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
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = AllowSortingEnum.None
                .KeyActionEnter = KeyActionEnum.None
                .ShowCellLabels = True
                .ShowCursor = False
            End With

            ' Indexes 0 to 8 for the order list, matching the 9 columns created on flx_purbills.
            ' billid is 7 and clear is 8, which is not the order of the captions below.
            With grdOrderVh
                .srno = 0
                .selects = 1
                .challan = 2
                .chdt = 3
                .party = 4
                .accode = 5
                .menu = 6
                .billid = 7
                .clear = 8
            End With
            ' No editing flags are set here, so flx_purbills keeps its existing edit settings. The
            ' Boolean "Select" column set below is what makes that column show check boxes.
            With flx_purbills
                .SelectionMode = SelectionModeEnum.Row
                .ShowCellLabels = True
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 9
                .Cols.Fixed = 1
                .Item(0, grdOrderVh.srno) = "Sr.No."
                .Item(0, grdOrderVh.selects) = "Select"

                .Item(0, grdOrderVh.challan) = "Order"
                .Item(0, grdOrderVh.chdt) = "Date"
                .Item(0, grdOrderVh.party) = "Party"
                .Item(0, grdOrderVh.accode) = "Code"
                .Item(0, grdOrderVh.menu) = "Menu"
                ' Both clear and billid are hidden after being captioned. Their captions only
                ' matter if the columns are made visible.
                .Item(0, grdOrderVh.clear) = "clear"
                .Item(0, grdOrderVh.billid) = "bid"
                .Cols(grdOrderVh.srno).Width = 42
                .Cols(grdOrderVh.selects).Width = 40
                .Cols(grdOrderVh.challan).Width = 70
                .Cols(grdOrderVh.chdt).Width = 70
                .Cols(grdOrderVh.party).Width = 200
                .Cols(grdOrderVh.accode).Width = 50
                .Cols(grdOrderVh.menu).Width = 115
                .Cols(grdOrderVh.clear).Visible = False
                .Cols(grdOrderVh.billid).Visible = False
                ' A Boolean type makes the grid show and store a check box in each Select cell.
                .Cols(grdOrderVh.selects).DataType = GetType(System.Boolean)

            End With
            ' Indexes 0 to 15 for the order-item grid, matching the 16 columns of flx_taka_Entry.
            ' Each index holds its own position, so the column order is bpcs, bqty, rate, pcs,
            ' qty.
            With grdOrderitem
                .srno = 0
                .selects = 1
                .challan = 2
                .items = 3
                .billid = 4
                .uid = 5
                .bpcs = 6
                .bqty = 7
                .rate = 8
                .pcs = 9
                .qty = 10
                .itemcode = 11
                .PER = 12
                .COLORCODE = 13
                .PUR_BILL_ID = 14
                .CUT = 15

            End With
            ' SelectionMode ListBox allows several rows to be selected at once. The Select
            ' check-box column is a separate per-row flag.
            With flx_taka_Entry
                .SelectionMode = SelectionModeEnum.ListBox
                .ShowCellLabels = True
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 16
                .Cols.Fixed = 1
                .Item(0, grdOrderitem.srno) = "Sr.No."
                .Item(0, grdOrderitem.selects) = "Select"

                .Item(0, grdOrderitem.challan) = "Order"
                .Item(0, grdOrderitem.items) = "Item/Quality"
                .Item(0, grdOrderitem.billid) = "billid"
                .Item(0, grdOrderitem.uid) = "UID"
                ' Two pairs of columns share the captions "Pcs." and "Qty.": pcs/qty and
                ' bpcs/bqty. Only bqty is hidden below, so the visible grid shows two "Pcs."
                ' headers.
                .Item(0, grdOrderitem.pcs) = "Pcs."
                .Item(0, grdOrderitem.qty) = "Qty."
                .Item(0, grdOrderitem.rate) = "Rate"
                .Item(0, grdOrderitem.bpcs) = "Pcs."
                .Item(0, grdOrderitem.bqty) = "Qty."
                .Item(0, grdOrderitem.itemcode) = "itcode"
                .Item(0, grdOrderitem.PER) = "PER"
                .Item(0, grdOrderitem.CUT) = "CUT"
                .Item(0, grdOrderitem.COLORCODE) = "COLORCODE"
                .Item(0, grdOrderitem.PUR_BILL_ID) = "PUR_BILL_ID"
                .Cols(grdOrderitem.srno).Width = 42
                .Cols(grdOrderitem.selects).Width = 40
                .Cols(grdOrderitem.challan).Width = 70
                .Cols(grdOrderitem.items).Width = 150
                .Cols(grdOrderitem.pcs).Width = 50
                .Cols(grdOrderitem.qty).Width = 65
                .Cols(grdOrderitem.bpcs).Width = 50
                .Cols(grdOrderitem.bqty).Width = 65
                .Cols(grdOrderitem.rate).Width = 50
                ' These columns carry identifiers and codes for each row. They stay readable by
                ' index even though the user cannot see them.
                .Cols(grdOrderitem.billid).Visible = False
                .Cols(grdOrderitem.uid).Visible = False
                .Cols(grdOrderitem.itemcode).Visible = False
                .Cols(grdOrderitem.PER).Visible = False
                .Cols(grdOrderitem.COLORCODE).Visible = False
                .Cols(grdOrderitem.PUR_BILL_ID).Visible = False
                .Cols(grdOrderitem.CUT).Visible = False
                .Cols(grdOrderitem.bqty).Visible = False
                .Cols(grdOrderitem.selects).DataType = GetType(System.Boolean)
                ' Piece counts are Int32 and quantities and rate are Double. Quantities and rate
                ' share the company decimal format.
                .Cols(grdOrderitem.bpcs).DataType = GetType(System.Int32)
                .Cols(grdOrderitem.bqty).DataType = GetType(System.Double)
                .Cols(grdOrderitem.bqty).Format = COMPANY_DESIMALS_FORMAT
                .Cols(grdOrderitem.pcs).DataType = GetType(System.Int32)
                .Cols(grdOrderitem.qty).DataType = GetType(System.Double)
                .Cols(grdOrderitem.qty).Format = COMPANY_DESIMALS_FORMAT
                .Cols(grdOrderitem.rate).DataType = GetType(System.Double)
                .Cols(grdOrderitem.rate).Format = COMPANY_DESIMALS_FORMAT
                ' StyleNew gives each of these columns its own style, so setting _bckColor here
                ' colours only these five columns. It does not change the grid's shared Normal
                ' style. bqty is coloured even though it is hidden.
                .Cols(grdOrderitem.challan).StyleNew.BackColor = _bckColor
                .Cols(grdOrderitem.items).StyleNew.BackColor = _bckColor
                .Cols(grdOrderitem.bpcs).StyleNew.BackColor = _bckColor
                .Cols(grdOrderitem.bqty).StyleNew.BackColor = _bckColor
                .Cols(grdOrderitem.rate).StyleNew.BackColor = _bckColor
            End With
            ' Reached only when every setting above succeeded.
            Return True
        Catch ex As Exception
            ' The message is handed to Exceptions with the method name. Because nothing is
            ' returned after the Catch, the caller receives False.
            Exceptions(ex.Message, "InitilizeGrd")
        End Try

    End Function

#End Region
End Class
