' Sets up every grid on the purchase form once: the item list, the entry grid and its totals
' strip, the add/less charges grid and its totals strip, two misc grids, and the dhara list. Each
' totals strip takes its column layout from its source grid, so the source must be configured
' first. Column positions for the add/less and dhara grids are stored in flxALCols and grddharas
' before those indexes are used. The result depends on EditMode, _ScreenWidth and the user's admin
' status.
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Drawing.Text
Imports System.Math
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports GARRETRA.Common
Imports GARRETRA.Common.Common
Imports GARRETRA.Common.Enumeration
Imports GARRETRA.Common.GARRETRA_Tables
Imports GARRETRA.Common.Transaction
Imports GARRETRA.Common.Transaction.GARRETRA_Tables
Imports GARRETRA.Common.Utility
Imports GARRETRA.Listers
Imports GARRETRA.Listers.Contracts
Imports GARRETRA.Listers.ListViewForm
Imports GARRETRA.Listers.Product
Imports GARRETRA.SaleReturns
Imports GARRETRA.SaleReturns.SaleReturn
Imports GARRETRA.Users.Manager
Imports C1.Win.C1FlexGrid.VisualStyle

Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form


#Region "Initilizing The FlexGrid"

    ''' <summary>
    ''' Returns True only if every step finishes without an exception. On any failure the exception
    ''' is reported and False is returned, and later steps, including the final appearance call, are
    ''' skipped.
    ''' </summary>
    Private Function InitilizeGrd() As Boolean
        ' Stays False unless the last statement in the Try block is reached.
        Dim rtrn As Boolean = False
        Try
            ' The item list uses whole-row selection and has no fixed columns. Its column count is
            ' not set in this method.
            With flx_ItemList
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .SelectionMode = SelectionModeEnum.Row
                .ScrollBars = ScrollBars.Both
                .ShowCellLabels = True
                .ShowCursor = True
                ' With one row that is also fixed, only the header row exists, so the grid starts
                ' with no data rows.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
            End With
            ' The entry grid can be edited, but users cannot add or delete rows. Rows change only
            ' from code.
            With flx_Entry
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                ' The grid does nothing with the Enter key, so Enter is not used to move between
                ' cells.
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .SelectionMode = SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                ' Scrolling moves by whole rows and columns rather than by pixels.
                .ScrollOptions = ScrollFlags.ScrollByRowColumn
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Four columns; column 0 is fixed and 50 wide, acting as a row header.
                .Cols.Count = 4
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                .Rows.MinSize = 20
            End With
            ' A read-only, disabled strip under the entry grid, with no scrollbars, so it cannot
            ' be focused or scrolled on its own.
            With flx_ETotals
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = VisualStyle.Office2007Blue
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
                .SelectionMode = SelectionModeEnum.Row
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Copies the entry grid's column count (4) as it stands now, so this block must
                ' stay after the flx_Entry block. A later change to flx_Entry's columns is not
                ' followed here.
                .Cols.Count = flx_Entry.Cols.Count
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                .Enabled = False
            End With
            ' Index map for the add/less grid, 0 to 15, matching the 16 columns set below. OutPut
            ' (6) comes before Remarks (7) in column order.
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
                .VisualStyle = VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = True
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .SelectionMode = SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = ScrollFlags.ScrollByRowColumn
                ' In edit mode only the header row is created. For a new entry there is one blank
                ' data row, which is numbered "01." further down.
                .Rows.Count = IIf(EditMode = True, 1, 2)
                .Rows.Fixed = 1
                .Cols.Count = 16
                .Cols.Fixed = 1

                ' Some column names differ from the index names: ALAmount is "Amount", OutPut is
                ' "OutPutAmount", TransID is "ALTransID" and Kind is "ALOutput". Lookups by name
                ' must use these strings.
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

                ' Row 0 is the fixed header, so these are the column captions.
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


                ' Must stay in step with the row count above. Row 1 exists only when EditMode is
                ' False, so writing it in edit mode would fail.
                If EditMode = False Then
                    .SetData(1, flxALCols.SrNo, "01.")
                End If
                .Cols(flxALCols.SrNo).Width = 50
                ' Description width follows screen width. Widths 1024 to 1099 give 262. Widths
                ' from 800 to 999 give 128. Every other width, including 1000 to 1023
                ' and below 800, gives 400.
                If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                    .Cols(flxALCols.Description).Width = 128
                ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                    .Cols(flxALCols.Description).Width = 262
                Else
                    .Cols(flxALCols.Description).Width = 400
                End If
                ' recpay_id gets no width and keeps the grid's default.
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


                ' The amount columns are typed Double and the ids Integer, so entered text is
                ' converted to these types. SrNo and PostInAC get no data type.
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

                ' RateAmount always shows four decimals (2.5 shows as 2.5000). The money columns
                ' use the company decimal format instead.
                .Cols(flxALCols.RateAmount).Format = "0.0000"
                .Cols(flxALCols.OnAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.ALAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OutPut).Format = COMPANY_DESIMALS_FORMAT

                ' Hidden columns still hold their values for code to read. Only SrNo, Description,
                ' PostInAC, RateAmount, OnAmount, ALAmount and OutPut stay visible.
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

            ' Totals strip for the add/less grid. It is disabled and read-only, like the entry
            ' totals strip.
            With flx_AlTotal
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = VisualStyle.Office2007Blue
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                .AllowEditing = False
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .SelectionMode = SelectionModeEnum.Row
                .ScrollBars = ScrollBars.None
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Reads flx_AddLess's 16 columns, so this block must stay after the add/less
                ' block.
                .Cols.Count = flx_AddLess.Cols.Count
                .Cols.Fixed = 1

                ' Copies name, width, type, format and visibility for each column so the totals
                ' line up under the charges. Header captions are not copied, so the strip's header
                ' row stays blank.
                For z As Integer = 0 To flx_AddLess.Cols.Count - 1
                    .Cols(z).Name = flx_AddLess.Cols(z).Name
                    .Cols(z).Width = flx_AddLess.Cols(z).Width
                    .Cols(z).DataType = flx_AddLess.Cols(z).DataType
                    .Cols(z).Format = flx_AddLess.Cols(z).Format
                    .Cols(z).Visible = flx_AddLess.Cols(z).Visible
                Next

                .Enabled = False
            End With

            ' Only behaviour and look are set for the misc grids. Their rows and columns are not
            ' touched here.
            With flx_Misc
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = VisualStyle.Office2007Blue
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
                ' The cursor cell is not drawn in this grid.
                .ShowCursor = False
            End With
            With flx_Misc_Defalt
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = VisualStyle.Office2007Blue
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

            ' Index map for the dhara list, 0 to 3, matching the four columns set below.
            With grddharas
                .srno = 0
                .dhara = 1
                .packper = 2
                .packrs = 3

            End With

            ' Only layout and captions are set here. Editing and selection settings keep whatever
            ' values the grid already has.
            With flx_dharalst
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 4
                .Cols.Fixed = 1

                .Cols(grddharas.srno).Caption = "Sr No"
                .Cols(grddharas.dhara).Caption = "Dhara"
                .Cols(grddharas.packper).Caption = "Pack %"
                .Cols(grddharas.packrs).Caption = "Pack Rs"

                .Cols(grddharas.srno).Width = 40
                .Cols(grddharas.dhara).Width = 85
                .Cols(grddharas.packper).Width = 85
                .Cols(grddharas.packrs).Width = 85


                ' The three value columns display two decimals.
                .Cols(grddharas.dhara).Format = "0.00"
                .Cols(grddharas.packper).Format = "0.00"
                .Cols(grddharas.packrs).Format = "0.00"

                ' The Privileges object is disposed once the check ends. An exception from
                ' IsThisAdmin is caught below, so the method returns False and the appearance step
                ' is skipped.
                Using privlages As New GARRETRA.Users.Privileges
                    If Not privlages.IsThisAdmin(_UserID, conn) Then
                        ' Non-admins cannot see the packing columns or the two packing text boxes.
                        .Cols(grddharas.packper).Visible = False
                        .Cols(grddharas.packrs).Visible = False
                        ' 255 equals 85 + 85 + 85, so the dhara column fills the space left by the
                        ' two hidden columns.
                        .Cols(grddharas.dhara).Width = 255
                        txt_packing.Visible = False
                        txt_pckperc.Visible = False
                    End If
                End Using

            End With

            ' Runs only after all grids are built, so it applies on top of the settings above.
            SetFlexGridAppearance(Me, _bckColor, 0, TextAlignEnum.CenterCenter, False)
            rtrn = True
        Catch ex As Exception
            ' Reports the message tagged with this method's name. rtrn stays False, so the caller
            ' sees a failure.
            Exceptions(ex.Message, "InitilizeGrd")
        End Try

        Return rtrn
    End Function


#End Region

End Class
