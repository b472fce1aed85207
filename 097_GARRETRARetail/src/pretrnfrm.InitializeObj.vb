' Sets up the return-bill form's controls when the form starts. InitializeObj hides the item
' lister, prepares the bill list and date, and lays out the entry, item-list, totals and add/less
' grids. The add/less grid's columns are addressed through the index fields that flxALCols
' receives here, so those indexes must be set before the grid is built. The method returns the
' result of SetEntryPad. Any exception skips the remaining steps, returns False and shows the
' message to the user.
Imports DevExpress.Data.ExpressionEditor
Imports DevExpress.XtraEditors

Partial Public Class pretrnfrm
    Inherits DevExpress.XtraEditors.XtraForm

    'Set the format according to company DecimalSetting

    Private Function InitializeObj() As Boolean
        Try
            ' The item lister starts hidden, so the form opens on the entry grids.
            ShowItemLister(False)

            'Initialize GridView
            Me.GridView1.OptionsView.ColumnAutoWidth = False
            Me.GridView1.OptionsView.ShowGroupPanel = False
            Me.GridView1.OptionsView.ShowAutoFilterRow = True
            ' BestFitColumns runs before any data is loaded, so it sizes the columns only by
            ' whatever the grid holds at this moment.
            Me.GridView1.BestFitColumns()


            'Set Dates
            Me.dtEdit.EditValue = Now.Date.Date
            ' The date is fixed to today and cannot be edited, so every return entered here is
            ' dated on the day it is made.
            Me.dtEdit.Enabled = False
            ' Today's date is passed as text with a midnight time, in the format of the current
            ' culture. It loads the previously saved return bills for that day.
            GetPReturnBill(Now.Date.ToString()) 'Display previous ret bill

            'FlexGrid : Entry

            With Me.flx_Entry
                ' A header row only, with four columns. Column 0 is fixed, which leaves three data
                ' columns. The same counts are applied again in the later block for this grid.
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = 4 : .Cols.Fixed = 1
                .Rows.MinSize = 20
            End With

            'FlexGrid : Item List
            With Me.flx_ItemList
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .ScrollBars = ScrollBars.Both
                .ShowCellLabels = True
                .ShowCursor = True
                .Rows.Count = 1 : .Rows.Fixed = 1
                ' No fixed column, so the item list has no row-header column and column 0 holds
                ' data.
                .Cols.Fixed = 0
            End With

            With flx_ETotals
                ' Header row only. The column count is set later, once the entry grid's count is
                ' final.
                .Rows.Count = 1
                .Cols.Fixed = 1
            End With

            'AddLess Entry Grid
            With Me.flx_Entry

                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2007Blue

                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
                ' The entry grid stays editable, while adding and deleting rows through the grid
                ' itself are turned off.
                .AllowEditing = True        'Test for RnD Add and Less 
                .AllowFreezing = C1.Win.C1FlexGrid.AllowFreezingEnum.None
                .AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.None
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                .KeyActionEnter = 0             '0-enum type
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 4 : .Cols.Fixed = 1
                ' The fixed column 0 is given the same 50-pixel width as the totals grid's column
                ' 0, so the two grids line up.
                .Cols(0).Width = 50
                .Rows.MinSize = 20

            End With

            'AddLess Totals Grid
            With Me.flx_ETotals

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
                .KeyActionEnter = 0             '0-enum type
                .ScrollBars = ScrollBars.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row

                .Rows.Count = 1
                .Rows.Fixed = 1
                ' The column count is copied from the entry grid (4), so the totals stay under the
                ' matching entry columns. This only works because the entry grid's count was
                ' already set above.
                .Cols.Count = flx_Entry.Cols.Count
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                ' Disabled and read-only, so the totals are for display and are never typed into.
                .Enabled = False
            End With

            'Define Grid Columns 
            With flxALCols
                ' These indexes run 0 to 15, and the add/less grid is given exactly 16 columns
                ' below. Adding a column means raising that count as well as adding an index here.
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


            'Create grid
            With Me.flx_AddLess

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
                .KeyActionEnter = 0             '0-enum type
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True
                .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
                ' In edit mode, only the header row is created. Otherwise there is also one blank
                ' row (2 rows in total) ready for the first add/less entry.
                .Rows.Count = IIf(EDIT_MODE = True, 1, 1 + 1)
                .Rows.Fixed = 1
                ' The column count must be set before the names, captions and types below, because
                ' they index into these 16 columns.
                .Cols.Count = 16 : .Cols.Fixed = 1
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
                ' The Kind column's internal name differs from its caption "Kind". Any code that
                ' looks the column up by name must use "ALOutput".
                .Cols(flxALCols.Kind).Name = "ALOutput"
                .Cols(flxALCols.SourceVal).Name = "SourceValue"
                .Cols(flxALCols.recpay_id).Name = "recpay_id" '--added for Adv Adjust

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
                .Item(0, flxALCols.recpay_id) = "recpay_id" '--added for Adv Adjust


                ' Row 1 exists only when not in edit mode (see the row count above), so the first
                ' serial label is written only then.
                If EDIT_MODE = False Then .Item(1, flxALCols.SrNo) = "01."

                'Column Widths 
                .Cols(flxALCols.SrNo).Width = 50
                ' The recpay_id column is not given a width here.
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

                'Datatypes
                .Cols(flxALCols.Description).DataType = GetType(System.String)
                ' The Double columns are exactly the ones given the company decimal format below.
                ' The Post column gets no data type.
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

                ' Every amount column shares COMPANY_DESIMALS_FORMAT, so all amounts show the same
                ' number of decimals.
                .Cols(flxALCols.RateAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OnAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.ALAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OutPut).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OutPut).Visible = True


                ' Only SrNo, Description, Post, Rate/Amount, On Amount, Amount and OutPut stay
                ' visible. The IDs, expression, behaviour, kind, source value, remark and
                ' recpay_id columns are kept hidden alongside each row for the form's own use.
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

            'Set AdLess Grid Paddings (Height)
            _Services.SetFlexGridAppearance(CType(Me, Control), _BCKCOLOR, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)

            ' The method's result comes from SetEntryPad. If SetEntryPad throws, the catch below
            ' sets the result to False and ResizeColumns does not run.
            InitializeObj = SetEntryPad()
            ResizeColumns() 'Resize based on parent form resizing .. defined in the form.vb design file

        Catch ex As Exception
            ' Any failure above leaves the grids partly configured and reports False to the
            ' caller.
            InitializeObj = False
            XtraMessageBox.Show("[InitializeObj]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function


End Class
