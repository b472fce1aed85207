' Sets up the form's grids before any data is loaded: each grid gets its editing and selection
' flags, row and column counts, header captions, widths, data types, formats and visibility.
' Column positions for the add/less grid and the two order grids come from index fields
' (flxALCols, grdOrderVh, grdOrderitem). These are assigned here first and then used for every
' caption, width and type, so code that reads those columns needs this method to have run. The two
' totals grids take their column layout from the grid they sit under, so each source grid is
' configured before its totals grid. SetFlexGridAppearance is called last, and the Boolean result
' tells the caller whether the whole pass finished.
Imports CDNumeric.Numeric
Imports GARRETRA.Validator
Imports C1.Win.C1FlexGrid
Imports GARRETRA.IRDT
Imports GARRETRA.Constraints
Imports GARRETRA.Listers
Imports GARRETRA.ExpressionEval
Imports GARRETRA.Users
Imports GARRETRA.Products
Imports GARRETRA.AccountsLister
Imports GARRETRA.Printing
Imports System.Math
Imports MySql.Data.MySqlClient
Partial Public Class SaleChallanForm
    Inherits Form

#Region "  "
 
    ''' <summary>
    ''' Returns True only when every step completes. On an exception it passes the message and the
    ''' method name to Exceptions and leaves the Try block without a Return, so the function gives
    ''' the Boolean default False.
    ''' </summary>
    Private Function InitilizeGrd() As Boolean

        Try
            ' The item list keeps only its single fixed header row. Setting Rows.Count to 1 drops
            ' any data rows, and Cols.Fixed 0 means no column is frozen as a row header.
            With flx_ItemList
                .BorderStyle = BorderStyleEnum.Flat
                .SelectionMode = SelectionModeEnum.Row
                .ScrollBars = ScrollBars.Both

                .ShowCellLabels = True
                .ShowCursor = True
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
            End With
            ' The entry grid has four columns, with column 0 fixed at 50 wide. KeyActionEnter None
            ' stops the grid from moving the cursor on Enter, and rows cannot be added or deleted
            ' through the grid itself.
            With flx_Entry
                .BorderStyle = BorderStyleEnum.Flat
                .VisualStyle = VisualStyle.Office2007Blue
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
                .ScrollOptions = ScrollFlags.ShowScrollTips
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' flx_ETotals copies this count below, so changing the number of entry columns
                ' also changes the totals grid.
                .Cols.Count = 4
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                .Rows.MinSize = 20
            End With
            ' The entry totals grid is read-only, has no scroll bars and is disabled, so the user
            ' cannot select or scroll it.
            With flx_ETotals
                .BorderStyle = BorderStyleEnum.Flat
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
                ' This reads flx_Entry.Cols.Count, so it has to come after the flx_Entry block
                ' above. Otherwise it would pick up whatever count the entry grid had before.
                .Cols.Count = flx_Entry.Cols.Count
                .Cols.Fixed = 1
                .Cols(0).Width = 50
                .Enabled = False
            End With

            ' The add/less column indexes run from 0 to 15, and Cols.Count is set to 16 below to
            ' hold exactly these. A new index needs that count raised. OutPut is 6 and Remarks is
            ' 7, so the on-screen order is not the order in which names are assigned below.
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
                .BorderStyle = BorderStyleEnum.Flat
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
                .ScrollOptions = ScrollFlags.ShowScrollTips
                ' In edit mode only the header row is created. Otherwise one blank data row is
                ' added for the first entry and numbered "01." further down. IIf returns Object,
                ' which is converted to Integer on assignment.
                .Rows.Count = IIf(EditMode, 1, 2)
                .Rows.Fixed = 1
                .Cols.Count = 16
                .Cols.Fixed = 1
                ' Naming the columns allows lookups by name as well as by index, and flx_AlTotal
                ' copies these names. The Kind column is named "ALOutput", not "Kind", so
                ' name-based code must use that string.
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

                ' Captions are written into fixed row 0. They are not copied to flx_AlTotal, whose
                ' header row stays blank.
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

                ' Guarded by the same EditMode test as the row count, so row 1 exists whenever
                ' this runs.
                If Not EditMode Then .SetData(1, flxALCols.SrNo, "01.")
                .Cols(flxALCols.SrNo).Width = 50

                ' Widths from 1000 to 1023, from 1100 up, and below 800 all take the Else branch
                ' with Description at 591. In the 800 to 999 range Description is 128.
                If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                    .Cols(flxALCols.Description).Width = 128
                ElseIf (_ScreenWidth >= 1024 And _ScreenWidth < 1100) Then
                    ' For example, a screen width of 1024 falls in this range and gets a 262-wide
                    ' Description column.
                    .Cols(flxALCols.Description).Width = 262
                Else
                    .Cols(flxALCols.Description).Width = 591
                End If

                ' Remarks gets a width even though it is hidden below. The width still matters
                ' because flx_AlTotal copies it.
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

                ' DataType controls how the grid converts and edits each cell. Rate, On Amount,
                ' Amount and Output hold Doubles, the two transaction ids hold Integers, and
                ' recpay_id is kept as a String.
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

                ' All four money columns display with COMPANY_DESIMALS_FORMAT, so the company's
                ' decimal setting governs how amounts appear.
                .Cols(flxALCols.RateAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OnAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.ALAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OutPut).Format = COMPANY_DESIMALS_FORMAT

                .Cols(flxALCols.OutPut).Visible = True

                ' Nine columns are hidden: the ids, Expression, Behavior, CalWithBill, Kind,
                ' SourceValue, Remark and recpay_id. Their per-row data stays in the grid for code
                ' to read. That leaves seven of the sixteen columns visible: SrNo, Description,
                ' Post, Rate/Amount, On Amount, Amount and OutPut.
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
            ' The add/less totals grid is read-only, unscrollable and disabled. Its columns are
            ' cloned from flx_AddLess so the totals line up under the matching amounts.
            With flx_AlTotal
                .BorderStyle = BorderStyleEnum.Flat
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
                ' This depends on the flx_AddLess block having already set 16 columns. Later
                ' changes to flx_AddLess columns are not mirrored here unless this method runs
                ' again.
                .Cols.Count = flx_AddLess.Cols.Count
                .Cols.Fixed = 1
                ' Name, width, data type, format and visibility are copied column by column.
                ' Hidden add/less columns stay hidden here, and the money columns share the
                ' company decimal format. recpay_id had no width set, so it carries over the
                ' grid's default width.
                For i As Integer = 0 To flx_AddLess.Cols.Count - 1
                    .Cols(i).Name = flx_AddLess.Cols(i).Name
                    .Cols(i).Width = flx_AddLess.Cols(i).Width
                    .Cols(i).DataType = flx_AddLess.Cols(i).DataType
                    .Cols(i).Format = flx_AddLess.Cols(i).Format
                    .Cols(i).Visible = flx_AddLess.Cols(i).Visible
                Next

                .Enabled = False
            End With
            ' Only behavior flags are set for this grid and flx_Misc_Defalt below; their rows and
            ' columns are not set here. Both use identical settings, with editing allowed and the
            ' cursor hidden.
            With flx_Misc
                .BorderStyle = BorderStyleEnum.Flat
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
            With flx_Misc_Defalt
                .BorderStyle = BorderStyleEnum.Flat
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

            ' The order list indexes run from 0 to 8, matching Cols.Count 9 below. billid is 7 and
            ' clear is 8, so both hidden columns sit at the right end.
            With grdOrderVh
                .SrNo2 = 0
                .selects = 1
                .challan = 2
                .ChallanDate = 3
                .party = 4
                .accode = 5
                .menu = 6
                .billid = 7
                .clear = 8
            End With

            With flx_purbills
                .SelectionMode = SelectionModeEnum.Row
                .ShowCellLabels = True
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 9
                .Cols.Fixed = 1
                ' The challan index column is captioned "Order" and the billid column is captioned
                ' "bid".
                .SetData(0, grdOrderVh.SrNo2, "Sr.No.")
                .SetData(0, grdOrderVh.selects, "Select")
                .SetData(0, grdOrderVh.challan, "Order")
                .SetData(0, grdOrderVh.ChallanDate, "Date")
                .SetData(0, grdOrderVh.party, "Party")
                .SetData(0, grdOrderVh.accode, "Code")
                .SetData(0, grdOrderVh.menu, "Menu")
                .SetData(0, grdOrderVh.clear, "clear")
                .SetData(0, grdOrderVh.billid, "bid")

                .Cols(grdOrderVh.SrNo2).Width = 42
                .Cols(grdOrderVh.selects).Width = 40
                .Cols(grdOrderVh.challan).Width = 70
                .Cols(grdOrderVh.ChallanDate).Width = 70
                .Cols(grdOrderVh.party).Width = 200
                .Cols(grdOrderVh.accode).Width = 50
                .Cols(grdOrderVh.menu).Width = 115
                ' clear and billid stay in the grid for code to use but are not shown.
                .Cols(grdOrderVh.clear).Visible = False
                .Cols(grdOrderVh.billid).Visible = False
                ' A Boolean column in C1FlexGrid shows as a checkbox, so each order row can be
                ' ticked in the Select column.
                .Cols(grdOrderVh.selects).DataType = GetType(Boolean)

            End With

            ' The order item indexes run from 0 to 15, matching Cols.Count 16 on flx_taka_Entry.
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

            With flx_taka_Entry
                .SelectionMode = SelectionModeEnum.ListBox
                .ShowCellLabels = True
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 16
                .Cols.Fixed = 1
                .SetData(0, grdOrderitem.srno, "Sr.No.")
                .SetData(0, grdOrderitem.selects, "Select")
                .SetData(0, grdOrderitem.challan, "Order")
                .SetData(0, grdOrderitem.items, "Item/Quality")
                .SetData(0, grdOrderitem.billid, "billid")
                .SetData(0, grdOrderitem.uid, "UID")
                ' pcs and bpcs are both captioned "Pcs.", and qty and bqty are both "Qty.". Code
                ' must therefore tell the pairs apart by index, not by header text.
                .SetData(0, grdOrderitem.pcs, "Pcs.")
                .SetData(0, grdOrderitem.qty, "Qty.")
                .SetData(0, grdOrderitem.rate, "Rate")
                .SetData(0, grdOrderitem.bpcs, "Pcs.")
                .SetData(0, grdOrderitem.bqty, "Qty.")
                .SetData(0, grdOrderitem.itemcode, "itcode")
                .SetData(0, grdOrderitem.PER, "PER")
                .SetData(0, grdOrderitem.CUT, "CUT")
                .SetData(0, grdOrderitem.COLORCODE, "COLORCODE")
                .SetData(0, grdOrderitem.PUR_BILL_ID, "PUR_BILL_ID")

                .Cols(grdOrderitem.srno).Width = 42
                .Cols(grdOrderitem.selects).Width = 40
                .Cols(grdOrderitem.challan).Width = 70
                .Cols(grdOrderitem.items).Width = 150
                .Cols(grdOrderitem.pcs).Width = 50
                .Cols(grdOrderitem.qty).Width = 65
                .Cols(grdOrderitem.bpcs).Width = 50
                .Cols(grdOrderitem.bqty).Width = 65
                .Cols(grdOrderitem.rate).Width = 50

                ' Seven hidden columns carry identifying data (billid, uid, itemcode, PER,
                ' COLORCODE, PUR_BILL_ID, CUT) that is not edited on screen.
                .Cols(grdOrderitem.billid).Visible = False
                .Cols(grdOrderitem.uid).Visible = False
                .Cols(grdOrderitem.itemcode).Visible = False
                .Cols(grdOrderitem.PER).Visible = False
                .Cols(grdOrderitem.COLORCODE).Visible = False
                .Cols(grdOrderitem.PUR_BILL_ID).Visible = False
                .Cols(grdOrderitem.CUT).Visible = False

                ' bqty is hidden while bpcs stays visible, so eight columns show: srno, selects,
                ' challan, items, bpcs, rate, pcs and qty.
                .Cols(grdOrderitem.bqty).Visible = False
                .Cols(grdOrderitem.selects).DataType = GetType(Boolean)

                ' Piece counts are Integers, while quantities and rate are Doubles shown in the
                ' company decimal format. Hidden bqty is formatted too, so its value reads
                ' consistently wherever it is shown.
                .Cols(grdOrderitem.bpcs).DataType = GetType(Integer)
                .Cols(grdOrderitem.bqty).DataType = GetType(Double)
                .Cols(grdOrderitem.bqty).Format = COMPANY_DESIMALS_FORMAT
                .Cols(grdOrderitem.pcs).DataType = GetType(Integer)
                .Cols(grdOrderitem.qty).DataType = GetType(Double)
                .Cols(grdOrderitem.qty).Format = COMPANY_DESIMALS_FORMAT
                .Cols(grdOrderitem.rate).DataType = GetType(Double)
                .Cols(grdOrderitem.rate).Format = COMPANY_DESIMALS_FORMAT


                ' StyleNew gives each listed column its own style, and _bckColor marks challan,
                ' items, bpcs, bqty and rate. bqty gets the colour even though it is hidden.
                .Cols(grdOrderitem.challan).StyleNew.BackColor = _bckColor
                .Cols(grdOrderitem.items).StyleNew.BackColor = _bckColor
                .Cols(grdOrderitem.bpcs).StyleNew.BackColor = _bckColor
                .Cols(grdOrderitem.bqty).StyleNew.BackColor = _bckColor
                .Cols(grdOrderitem.rate).StyleNew.BackColor = _bckColor

            End With


            ' Runs after every grid above is set up, with the form itself and the same _bckColor
            ' used for the shaded order item columns.
            SetFlexGridAppearance(Me, _bckColor, 0, TextAlignEnum.CenterCenter, False)
            Return True
        Catch ex As Exception
            ' The method name is passed along with the message so the report shows where the
            ' failure happened.
            Exceptions(ex.Message, "InitilizeGrd")
        End Try
    End Function

#End Region

End Class
