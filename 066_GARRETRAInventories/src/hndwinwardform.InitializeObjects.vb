' Sets up the form's grid controls before use: an entry grid, an item list, a totals grid, and an
' add-less grid whose column layout follows the index set held in flxALCols. The add-less totals
' grid copies each column setting from the add-less grid, so the add-less layout must be finished
' first. A shared appearance call then runs on the form. The function returns the result of
' SetEntryPad, or False if any step throws.
Imports System.ComponentModel
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors.Filtering.Templates
Imports System.Data.SqlClient
Imports RaldaDor.Services
Imports C1.Win.C1FlexGrid
Partial Public Class hndwinwardform
    Inherits System.Windows.Forms.Form

#Region "Initialize Grids Objects "
    Private Function InitializeObjects() As Boolean
        ' Starts as False, so the caller gets True only when every step below succeeds and
        ' SetEntryPad also returns True.
        InitializeObjects = False
        Try
            With flx_Entry
                ' With Count and Fixed both 1, only the header row exists and there are no data
                ' rows. Of the four columns, the first is fixed.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 4
                .Cols.Fixed = 1
                ' Keeps every row at least 20 pixels tall.
                .Rows.MinSize = 20
            End With

            ' Selecting a row highlights the whole row. With no fixed column, every column scrolls
            ' sideways.
            With flx_ItemList
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
                .SelectionMode = SelectionModeEnum.Row
                .ScrollBars = System.Windows.Forms.ScrollBars.Both
                .ShowCellLabels = True
                .ShowCursor = True
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
            End With

            '= = = = = = = = = = = = = = = = = = 
            '=                                 =
            '=  GRID FOR DISPLAYING TOTAL AMT. =
            '=       [flx_ETotals]             =
            '=                                 = 
            '= = = = = = = = = = = = = = = = = =
            With flx_ETotals
                ' One row and one fixed column. Unlike the other grids, no fixed row count is set
                ' here.
                .Rows.Count = 1
                .Cols.Fixed = 1
            End With

            '= = = = = = = = = = = = = = = = = =
            '=                                 =
            '= GRID FOR HOLDING ADD-LESS ITEMS =
            '=       [flx_AddLess]             =
            '=                                 = 
            '= = = = = = = = = = = = = = = = = =
            With flxALCols
                ' Each add-less field gets a column index from 0 to 15. These indexes must stay
                ' unique and below the 16 columns created further down, because every Cols(...)
                ' and Item(...) call below goes through them.
                .SrNo = 0
                .Description = 1
                .Remarks = 2
                .PostInAC = 3
                .RateAmount = 4
                .OnAmount = 5
                .ALAmount = 6
                .OutPut = 7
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
                ' In edit mode only the header row is created. Otherwise a second row is added for
                ' the first entry, and it is numbered "001" below. IIf returns Object, which is
                ' converted to the row count.
                .Rows.Count = IIf(EDITMODE = True, 1, 2)
                .Rows.Fixed = 1
                .Cols.Count = 16
                .Cols.Fixed = 1

                ' These keys do not always match the index field names. For example, the Kind
                ' column is keyed "ALOutput" and ALAmount is keyed "Amount", so lookups by name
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

                .Item(0, flxALCols.SrNo) = "Sr.No"
                .Item(0, flxALCols.Description) = "Description"
                .Item(0, flxALCols.PostInAC) = "Post"
                .Item(0, flxALCols.RateAmount) = "Rate/Amt."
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

                ' Mirrors the row count above. In edit mode row 1 does not exist yet, so writing
                ' to it would be out of range.
                If Not EDITMODE Then
                    .Item(1, flxALCols.SrNo) = "001"
                End If

                ' Description and recpay_id get no width here, so they keep the grid's default.
                .Cols(flxALCols.SrNo).Width = 45
                .Cols(flxALCols.Remarks).Width = 100
                .Cols(flxALCols.OutPut).Width = 90
                .Cols(flxALCols.PostInAC).Width = 40
                .Cols(flxALCols.RateAmount).Width = 80
                .Cols(flxALCols.OnAmount).Width = 90
                .Cols(flxALCols.ALAmount).Width = 90
                .Cols(flxALCols.TransID).Width = 100
                .Cols(flxALCols.ACTransID).Width = 100
                .Cols(flxALCols.Expression).Width = 100
                .Cols(flxALCols.Behavior).Width = 100
                .Cols(flxALCols.CalWithBill).Width = 100
                .Cols(flxALCols.Kind).Width = 100
                .Cols(flxALCols.SourceVal).Width = 100

                ' The columns left visible are SrNo, Description, Post, Rate/Amt., On Amount,
                ' Amount and OutPut. Remarks is hidden further down, along with the ID and
                ' calculation columns.
                .Cols(flxALCols.PostInAC).Visible = True
                .Cols(flxALCols.Remarks).Visible = False

                ' SrNo is the only column given no data type here.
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


                ' All four money columns use the same format string, so they show the same decimal
                ' places.
                .Cols(flxALCols.RateAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OnAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.ALAmount).Format = COMPANY_DESIMALS_FORMAT
                .Cols(flxALCols.OutPut).Format = COMPANY_DESIMALS_FORMAT

                .Cols(flxALCols.OutPut).Visible = True

                .Cols(flxALCols.TransID).Visible = False
                .Cols(flxALCols.ACTransID).Visible = False
                .Cols(flxALCols.Expression).Visible = False
                .Cols(flxALCols.Behavior).Visible = False
                .Cols(flxALCols.CalWithBill).Visible = False
                .Cols(flxALCols.Kind).Visible = False
                .Cols(flxALCols.SourceVal).Visible = False
                .Cols(flxALCols.recpay_id).Visible = False
            End With

            ' Built as a copy of the add-less grid so its columns line up under it. It copies the
            ' settings only at this moment, so later changes to the add-less columns are not
            ' reflected here.
            With flx_AlTotal
                .Rows.Count = 1
                .Rows.Fixed = 1

                .Cols.Count = flx_AddLess.Cols.Count
                .Cols.Fixed = 1

                ' Copies name, width, type, format and visibility one column at a time, so hidden
                ' add-less columns stay hidden here too. The fixed column count is set separately
                ' above.
                For C = 0 To flx_AddLess.Cols.Count - 1
                    .Cols(C).Name = flx_AddLess.Cols(C).Name
                    .Cols(C).Width = flx_AddLess.Cols(C).Width
                    .Cols(C).DataType = flx_AddLess.Cols(C).DataType
                    .Cols(C).Format = flx_AddLess.Cols(C).Format
                    .Cols(C).Visible = flx_AddLess.Cols(C).Visible
                Next

                ' Disabled so the totals row cannot be edited or selected.
                .Enabled = False
            End With

            ' Runs after every grid has been configured, so the shared background and centre
            ' alignment are applied on top of the settings above.
            Services.SetFlexGridAppearance(Me, _BCKCOLOR, 0, TextAlignEnum.CenterCenter, False)

            ' The overall result depends on SetEntryPad. A False from it reaches the caller even
            ' though the grids were set up.
            InitializeObjects = SetEntryPad()
        Catch EX As Exception
            ' Any exception in the steps above ends setup at that point. The message goes to
            ' Exceptions tagged "InitializeObj", and False is returned.
            InitializeObjects = False
            Exceptions(EX.Message, "InitializeObj")
        End Try
    End Function

#End Region
End Class
