' Prepares the form's editors and grids before use, in one pass. It sets up a DevExpress grid
' view, a read-only date editor and a size combo. It then shapes five C1 FlexGrid grids: entry,
' item list, totals, add/less charges and a size/MRP grid. Column positions for the add/less and
' MRP grids are stored first in the fields of flxALCols and mrpcol, and every later line reaches
' those columns through the fields. Order matters because the totals grid copies the entry grid's
' column count. Shared appearance, SetEntryPad and ResizeColumns run last, and the function
' reports success or failure as a Boolean.
Imports GARRETRA.Common
Imports GARRETRA.Printing
Imports GARRETRA.Options
Imports GARRETRA.SecurityChecker
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils.Design
Partial Public Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns the result of SetEntryPad when every step completes. Any exception in any step is
    ''' caught, gives False and shows a warning box whose text starts with "[InitializeObj]", so
    ''' callers only need to check the Boolean.
    ''' </summary>
    Private Function InitializeObj() As Boolean
        Dim _Retval As Boolean = False
        Try
            ShowItemLister(False)
            ' With auto width off, the widths chosen by BestFitColumns below are kept as they are
            ' and the view scrolls sideways instead of squeezing columns into the visible width.
            GridView1.OptionsView.ColumnAutoWidth = False
            GridView1.OptionsView.ShowGroupPanel = False
            GridView1.OptionsView.ShowAutoFilterRow = True
            ' Best fit measures the content present at this moment, so rows loaded later are not
            ' taken into account unless it is called again.
            GridView1.BestFitColumns()

            ' Now.Date drops the time part, so the editor holds today at midnight; disabling it
            ' keeps the user from changing the date here.
            dtEdit.EditValue = Now.Date
            dtEdit.Enabled = False

            ' The combo is created in code; disabling its text editor means the value can only be
            ' one of the list items added below, not typed text.
            CMB_SIZE = New ComboBoxEdit
            DirectCast(CMB_SIZE.Properties, RepositoryItemComboBox).TextEditStyle = TextEditStyles.DisableTextEditor

            ' The editor and its drop-down list each get their own size-10 regular font in the
            ' form's font family, so both parts match.
            DirectCast(CMB_SIZE.Properties, RepositoryItem).Appearance.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Regular)
            DirectCast(CMB_SIZE.Properties, RepositoryItemPopupBase).AppearanceDropDown.Font = New Font(Me.Font.FontFamily, 10, FontStyle.Regular)

            CMB_SIZE.Properties.Items.Add("N/A")
            CMB_SIZE.Properties.Items.Add("SIZE")

            ' A single fixed row and column leave the entry grid with a header row and three data
            ' columns (4 counted, 1 fixed) until rows are added elsewhere.
            With flx_Entry
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 4
                .Cols.Fixed = 1
                .Rows.MinSize = 20
            End With

            ' With no fixed column, column 0 of the item list holds data. Only the header row
            ' exists here, and whole-row selection makes a click pick a complete row.
            With flx_ItemList
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .ScrollBars = System.Windows.Forms.ScrollBars.Both
                .ShowCellLabels = True
                .ShowCursor = True
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
            End With

            ' Only the fixed column is set here; the totals grid's column count is set in its
            ' second block, after the entry grid's count is final.
            With flx_ETotals
                .Rows.Count = 1
                .Cols.Fixed = 1
            End With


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

                ' With Enter mapped to no grid action, the key is free for the form's own handling
                ' instead of moving the cursor. Resizing is limited to columns, so row heights
                ' stay at the 20-pixel minimum.
                .KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
                .ShowCursor = True
                .ShowCellLabels = True

                .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.ShowIdle
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 4
                .Cols.Fixed = 1
                ' The header column is 50 wide here and in the totals grid, so the data columns of
                ' the two grids start at the same x position.
                .Cols(0).Width = 50


                .Rows.MinSize = 20
            End With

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
                ' The totals grid has no scroll bars, no editing and is disabled, so it only
                ' displays values written to it by code.
                .ScrollBars = ScrollBars.None
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Copying the entry grid's count keeps the two grids column-for-column aligned;
                ' this line must stay after the entry grid's setup, or the totals grid would take
                ' an older count.
                .Cols.Count = flx_Entry.Cols.Count
                .Cols.Fixed = 1
                .Cols(0).Width = 50

                .Enabled = False
            End With

            ' These fields hold the column positions 0 to 15 of the add/less grid. Every later
            ' reference in this file goes through them, so a column is moved by changing its
            ' number here, and the Cols.Count of 16 below must remain the highest index plus one.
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

                .ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.ShowIdle
                ' In new-entry mode a blank data row (row 1) is created and numbered "01." below;
                ' in edit mode the grid starts with only its header row. IIf returns Object, and
                ' that value is converted to the row count.
                .Rows.Count = IIf(EDIT_MODE, 1, 2)
                .Rows.Fixed = 1
                .Cols.Count = 16
                .Cols.Fixed = 1

                ' Column Names can differ from the header text; Kind is named "ALOutput" while
                ' OutPut is named "OutPutAmount". Any code that looks columns up by name must use
                ' these Name strings, not the captions.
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

                ' Row 0 is the fixed header row, so writing into it sets the visible column
                ' titles.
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

                ' The "01." numbering matches the extra row that exists only when EDIT_MODE is
                ' False.
                If EDIT_MODE = False Then .Item(1, flxALCols.SrNo) = "01."

                .Cols(flxALCols.SrNo).Width = 50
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

                ' Typed columns make the grid hold numbers as Double and IDs as Integer, so their
                ' cells keep numeric values rather than text. PostInAC gets no type here.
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

                ' The four money columns share COMPANY_DESIMALS_FORMAT so they display with the
                ' same number of decimals.
                .Cols(flxALCols.RateAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OnAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.ALAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OutPut).Format = COMPANY_DESIMALS_FORMAT

                ' Only SrNo, Description, Post, Rate/Amount, On Amount, Amount and OutPut stay
                ' visible. The hidden columns still hold values that code can read from any row.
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

            With flx_MRP
                ' The mrpcol fields number the 22 MRP-grid columns from 0 to 21. Cols.Count below
                ' must stay at 22 to match the highest index plus one, and everything after this
                ' block addresses columns only through these fields.
                With mrpcol
                    .srno = 0
                    .sel = 1
                    .SIZEID = 2
                    .SIZE = 3

                    .ITEM = 4
                    .QTY = 5
                    .PRATE = 6
                    .LES1P = 7
                    .ADD1P = 8

                    .MRP = 9
                    .LES2P = 10
                    .LES3P = 11
                    .ADD2P = 12
                    .ADD3P = 13
                    .ADD1 = 14
                    .LES1 = 15
                    .VARIATION = 16
                    .SRATE = 17
                    .REMARK = 18
                    .ITMSUBGRPID = 19
                    .ITEMID = 20
                    .ITMAMT = 21
                End With
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 22
                .Cols.Fixed = 1
                ' Caption is the header text shown to the user, while Name (set next) is the key
                ' used in code. For example, the ITEM column shows "Product" but is named "DESC1".
                .Cols(mrpcol.srno).Caption = "Sr No"
                .Cols(mrpcol.sel).Caption = "SEL"
                .Cols(mrpcol.SIZEID).Caption = "SizeID"
                .Cols(mrpcol.SIZE).Caption = "Size"
                .Cols(mrpcol.ADD1).Caption = "Add"
                .Cols(mrpcol.LES1).Caption = "Less"
                .Cols(mrpcol.ADD1P).Caption = "Profit"
                .Cols(mrpcol.ADD2P).Caption = "Add On MRP"
                .Cols(mrpcol.ADD3P).Caption = "Add Ex."
                .Cols(mrpcol.LES1P).Caption = "1st Dis."
                .Cols(mrpcol.LES2P).Caption = "Less On MRP"
                .Cols(mrpcol.LES3P).Caption = "Less Ex."
                .Cols(mrpcol.MRP).Caption = "MRP"
                .Cols(mrpcol.VARIATION).Caption = "Variation"
                .Cols(mrpcol.SRATE).Caption = "Sale Rate"
                .Cols(mrpcol.REMARK).Caption = "Remark"
                .Cols(mrpcol.QTY).Caption = "Qty"
                .Cols(mrpcol.PRATE).Caption = "Rate"
                .Cols(mrpcol.ITEM).Caption = "Product"
                .Cols(mrpcol.ITEMID).Caption = "ITMID"
                .Cols(mrpcol.ITMSUBGRPID).Caption = "ITMSUBGRPID"
                .Cols(mrpcol.ITMAMT).Caption = "ITMAMT"

                ' These Name strings are the values handed to ReadValue in the loop at the end of
                ' this block, so renaming a column changes what ReadValue receives.
                .Cols(mrpcol.srno).Name = "SRNO"
                .Cols(mrpcol.sel).Name = "SEL"
                .Cols(mrpcol.SIZEID).Name = "SIZEID"
                .Cols(mrpcol.SIZE).Name = "SIZES"
                .Cols(mrpcol.ADD1).Name = "ADD1"
                .Cols(mrpcol.LES1).Name = "LESS1"
                .Cols(mrpcol.ADD1P).Name = "PROFIT"
                .Cols(mrpcol.ADD2P).Name = "ADDONMRP"
                .Cols(mrpcol.ADD3P).Name = "ADDEX"
                .Cols(mrpcol.LES1P).Name = "1STDIS"
                .Cols(mrpcol.LES2P).Name = "LESSONMRP"
                .Cols(mrpcol.LES3P).Name = "LESSEX"
                .Cols(mrpcol.MRP).Name = "MRP"
                .Cols(mrpcol.VARIATION).Name = "VARIATION"
                .Cols(mrpcol.SRATE).Name = "SRATE"
                .Cols(mrpcol.REMARK).Name = "REMARK"
                .Cols(mrpcol.QTY).Name = "QTY"
                .Cols(mrpcol.PRATE).Name = "RATE"
                .Cols(mrpcol.ITEM).Name = "DESC1"
                .Cols(mrpcol.ITEMID).Name = "ITEMCODE"
                .Cols(mrpcol.ITMSUBGRPID).Name = "ITM_SUB_GRP"
                .Cols(mrpcol.ITMAMT).Name = "AMOUNT"

                .Cols(mrpcol.srno).Width = 45
                .Cols(mrpcol.sel).Width = 40
                .Cols(mrpcol.SIZE).Width = 50
                .Cols(mrpcol.ADD1).Width = 75
                .Cols(mrpcol.LES1).Width = 75
                .Cols(mrpcol.ADD1P).Width = 75
                .Cols(mrpcol.ADD2P).Width = 85
                .Cols(mrpcol.ADD3P).Width = 75

                .Cols(mrpcol.LES1P).Width = 75
                .Cols(mrpcol.LES2P).Width = 85
                .Cols(mrpcol.LES3P).Width = 75

                .Cols(mrpcol.MRP).Width = 75
                .Cols(mrpcol.VARIATION).Width = 65
                .Cols(mrpcol.SRATE).Width = 75
                .Cols(mrpcol.REMARK).Width = 110
                .Cols(mrpcol.QTY).Width = 60
                .Cols(mrpcol.PRATE).Width = 75
                .Cols(mrpcol.ITEM).Width = 150

                .Cols(mrpcol.SIZE).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                ' A Boolean type makes the SEL column hold true/false values, which the grid draws
                ' as a check box.
                .Cols(mrpcol.sel).DataType = GetType(Boolean)
                .Cols(mrpcol.ADD1).DataType = GetType(Double)
                .Cols(mrpcol.ADD1).Format = COMPANY_DESIMALS_FORMAT
                .Cols(mrpcol.LES1).DataType = GetType(Double)
                .Cols(mrpcol.LES1).Format = COMPANY_DESIMALS_FORMAT
                .Cols(mrpcol.ADD1P).DataType = GetType(Double)
                .Cols(mrpcol.ADD1P).Format = COMPANY_DESIMALS_FORMAT

                .Cols(mrpcol.ADD2P).DataType = GetType(Double)
                .Cols(mrpcol.ADD2P).Format = COMPANY_DESIMALS_FORMAT
                .Cols(mrpcol.ADD3P).DataType = GetType(Double)
                .Cols(mrpcol.ADD3P).Format = COMPANY_DESIMALS_FORMAT
                .Cols(mrpcol.LES1P).DataType = GetType(Double)
                .Cols(mrpcol.LES1P).Format = COMPANY_DESIMALS_FORMAT
                .Cols(mrpcol.LES2P).DataType = GetType(Double)
                .Cols(mrpcol.LES2P).Format = COMPANY_DESIMALS_FORMAT
                .Cols(mrpcol.LES3P).DataType = GetType(Double)
                .Cols(mrpcol.LES3P).Format = COMPANY_DESIMALS_FORMAT
                .Cols(mrpcol.MRP).DataType = GetType(Double)
                .Cols(mrpcol.MRP).Format = COMPANY_DESIMALS_FORMAT
                .Cols(mrpcol.VARIATION).DataType = GetType(Double)
                .Cols(mrpcol.VARIATION).Format = COMPANY_DESIMALS_FORMAT
                .Cols(mrpcol.SRATE).DataType = GetType(Double)
                .Cols(mrpcol.SRATE).Format = COMPANY_DESIMALS_FORMAT
                .Cols(mrpcol.PRATE).DataType = GetType(Double)
                .Cols(mrpcol.PRATE).Format = COMPANY_DESIMALS_FORMAT

                .Cols(mrpcol.QTY).DataType = GetType(Double)
                ' Quantity is shown with three decimals, so a value of 1.5 appears as 1.500,
                ' separately from the company money format used for rates and amounts.
                .Cols(mrpcol.QTY).Format = "0.000"
                .Cols(mrpcol.REMARK).Width = 110
                .Cols(mrpcol.QTY).Width = 60
                .Cols(mrpcol.PRATE).Width = 75

                .Cols(mrpcol.ITEM).Width = 150

                ' The ID and amount columns stay in the grid for code to read but are not shown to
                ' the user.
                .Cols(mrpcol.SIZEID).Visible = False
                .Cols(mrpcol.ITEMID).Visible = False
                .Cols(mrpcol.ITMSUBGRPID).Visible = False
                .Cols(mrpcol.ITMAMT).Visible = False


                ' The loop visits every column from index 0 through 21. Item, quantity, rate and
                ' size are given _BCKCOLOR as their background. Every other column, hidden ones
                ' and srno included, is passed to ReadValue by its Name, so none of the four
                ' coloured columns reaches ReadValue.
                For i As Integer = 0 To .Cols.Count - 1
                    Select Case i
                        Case mrpcol.ITEM, mrpcol.QTY, mrpcol.PRATE, mrpcol.SIZE
                            .Cols(i).StyleNew.BackColor = _BCKCOLOR
                        Case Else
                            ReadValue(.Cols(i).Name)
                    End Select
                Next

            End With


            ' This call runs after all grids are configured and receives the form itself together
            ' with the same _BCKCOLOR used for the four MRP columns.
            _Services.SetFlexGridAppearance(Me, _BCKCOLOR, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            ' The function's result is whatever SetEntryPad returns. ResizeColumns still runs even
            ' when that result is False.
            _Retval = SetEntryPad()
            ResizeColumns()

        Catch ex As Exception
            ' An exception at any step gives False, even if SetEntryPad had already returned True.
            _Retval = False
            XtraMessageBox.Show("[InitializeObj]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return _Retval
    End Function

End Class
