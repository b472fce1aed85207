' Builds the sales-order entry grid (flx_Entry) and its parallel totals grid (flx_ETotals) from an
' entry-pad template ID. The template master row is read first and copied into form-level flags
' such as BARCODE_ENTRY, DATA_SAVING_TABLE and _REPEAT_ITM_ROW. The template detail rows then
' become the visible columns. After that, a fixed set of hidden helper columns is appended when
' SearchColumns returns False for their names. Throughout, the two grids keep the same column
' count, names and visibility, so any column index means the same field in both. Finally it picks
' the grid text editor, seeds the first row when not editing, and calls SetTakaGrd, SetCartonList
' and SetUnitList.
Imports Infragistics.Win
Imports Infragistics.Win.Misc

Imports C1.Win.C1FlexGrid
Imports GARRETRA.Listers.Utilities
Imports System.Drawing.Printing

Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

#Region " Private Functions "
    ''' <summary>
    ''' Returns True only when the whole build finishes. It returns False when the master lookup is
    ''' empty, when the template has no column rows, or when any step throws.
    ''' </summary>
    Private Function SetEntryPad(ByVal EPadTemplateID As Integer) As Boolean
        ' Sets the return value to False first, so the early Exit Function and the Catch path both
        ' report failure without further assignments.
        SetEntryPad = False

        Dim ER As DataRow
        Dim rowIndx As Integer
        Dim Style As CellStyle

        Dim EPTM As DataTable = New DataTable
        ' Fetches the template's master settings over the form's connection. The freshly created
        ' DataTable on the previous line is replaced by this result.
        EPTM = Services.GetEPTMasterEntries(EPadTemplateID, conn)

        ' With no master row nothing on the grids has been touched yet, so exiting here leaves the
        ' form unchanged and returns False.
        If EPTM.Rows.Count <= 0 Then
            MessageBox.Show("Entry Pad Template reference does not exist." & vbCrLf & _
                            "The EPT has been removed or Invalid." & vbCrLf & _
                            "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, _
                       MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Exit Function
        End If

        ' Every master row overwrites the same flags, so when several rows come back the last
        ' one's values stand.
        For Each dr As DataRow In EPTM.Rows
            ' Each flag is True only when the field equals "1"; any other text, such as "0" or
            ' "Y", gives False.
            ALLOW_DESPATCH_DETAILS = IIf(dr("desp") = "1", True, False)
            BARCODE_ENTRY = IIf(dr("barcode") = "1", True, False)
            MERGE_SIMILAR_ENTRIES = IIf(dr("mergerow") = "1", True, False)
            SINGLE_ACCOUNT_POSTING = IIf(dr("singlePost") = "1", True, False)
            PARTYWISE_ITEMS = IIf(dr("Partywise_item") = "1", True, False)
            ACCOUNT_AUTO_CASTING = IIf(dr("autocating") = "1", True, False)
            REPEAT_PARTY_ACCOUNT = IIf(dr("rep_party_ac") = "1", True, False)
            ROUNDOFF_NET_AMT = IIf(dr("rndoff_net") = "1", True, False)
            ' DATA_SAVING_TABLE, DATA_GETTING_TABLE and EPT_NATURE are stored upper-cased.
            ' LISTERTYPE is only trimmed.
            DATA_SAVING_TABLE = dr("transtype").ToString.ToUpper
            DATA_GETTING_TABLE = dr("trans_get_type").ToString.ToUpper
            EPT_NATURE = dr("nature").ToString.ToUpper
            ITEMWISE_VAT = IIf(dr("itmwisevat") = "1", True, False)
            LISTERTYPE = dr("itmlistertype").ToString.Trim
            ' Val returns 0 for text that does not start with a number, so a blank REP_ITM_ROW
            ' becomes 0.
            _REPEAT_ITM_ROW = Val(dr("REP_ITM_ROW"))
        Next
        ' The flags are plain copies, so the master table can be disposed before the column build
        ' starts.
        EPTM.Dispose()

        Dim ds As DataSet
        Dim dtb As DataTable
        ' Table 0 of the returned set describes the template columns, one row per visible grid
        ' column, in display order.
        ds = Services.GetEPTemplateData(EPadTemplateID, conn)
        rowIndx = 0
        ' The "NonEditable" style is added to the grid even when the template turns out to have no
        ' rows. Its colours are only set inside the If.
        Style = flx_Entry.Styles.Add("NonEditable")
        dtb = ds.Tables(0)
        If dtb.Rows.Count > 0 Then
            Style.BackColor = _bckColor
            Style.ForeColor = Color.Black
            Try
                rowIndx = 0
                ' Despite its name, rowIndx is a column index here. The column count is the number
                ' of template rows plus one leading Sr.No column. For example, 5 template rows
                ' give 6 columns, numbered 0 to 5.
                flx_Entry.Cols.Count = dtb.Rows.Count + 1
                ''Totals Flex
                flx_ETotals.Cols.Count = flx_Entry.Cols.Count
                'Add column header
                flx_Entry(0, rowIndx) = "Sr.No"
                ' Other code refers to columns by name, so the serial column gets the fixed name
                ' SrNo.
                flx_Entry.Cols(rowIndx).Name = "SrNo"
                ' The totals grid gets an empty header cell in every position. Only the column
                ' names are mirrored, so lookups by name match between the grids.
                flx_ETotals(0, rowIndx) = ""
                flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                ' Template columns start at index 1, directly after SrNo.
                rowIndx += 1
                For Each drow As DataRow In dtb.Rows
                    ' Header text is shown in proper case, so "NET AMOUNT" appears as "Net
                    ' Amount".
                    flx_Entry(0, rowIndx) = StrConv(drow("ColText"), VbStrConv.ProperCase)
                    ' The column name comes from ColDBField. Later lookups such as "desc1",
                    ' "itcode", "TAKA" and "UNITS" rely on these names.
                    flx_Entry.Cols(rowIndx).Name = drow("ColDBField")

                    flx_ETotals.Cols(rowIndx).Name = drow("ColDBField")

                    ' Six template fields are packed into the column's UserData as one
                    ' pipe-separated string, in this fixed order: TrnasID, Editable, ShowSum,
                    ' ColFormula, ShowInBill, skip. Code that splits UserData must read the fields
                    ' by these positions. For example, a value could read "3|1|1||0|0" when
                    ' ColFormula is empty.
                    CType(flx_Entry.Cols(rowIndx), C1.Win.C1FlexGrid.RowCol).UserData = _
                    drow("TrnasID") & "|" & drow("Editable") & "|" & drow("ShowSum") & "|" & drow("ColFormula") & "|" & _
                    drow("ShowInBill") & "|" & drow("skip")

                    ' Widths between 800 and 999 inclusive use ColWidth_800. Every other width,
                    ' including below 800 and 1000 or more, uses ColWidth_Other. A width of 1024
                    ' therefore takes ColWidth_Other.
                    If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                        flx_Entry.Cols(rowIndx).Width = CInt(drow("ColWidth_800"))

                        ' The totals column gets the same width so the two grids stay visually
                        ' aligned column by column.
                        flx_ETotals.Cols(rowIndx).Width = CInt(drow("ColWidth_800"))
                    Else
                        flx_Entry.Cols(rowIndx).Width = CInt(drow("ColWidth_Other"))

                        flx_ETotals.Cols(rowIndx).Width = CInt(drow("ColWidth_Other"))
                    End If

                    ' A column marked Editable "0" gets the _bckColor back colour. The desc1 check
                    ' near the end of the method compares against exactly this colour to decide
                    ' whether desc1 receives the text editor.
                    If drow("Editable") = "0" Then
                        CType(flx_Entry.Cols(rowIndx), RowCol).StyleNew.BackColor = _bckColor
                        CType(flx_Entry.Cols(rowIndx), RowCol).StyleNew.ForeColor = Color.Black

                    End If

                    ' Only columns with colcombo "1" get a drop-down. The list text comes from
                    ' GetColCmbList for that field name.
                    If drow("colcombo") = "1" Then
                        flx_Entry.Cols.Item(drow("ColDBField")).ComboList = GetColCmbList(drow("ColDBField"))
                    End If

                    ' The data type and decimal count are applied to both grids, so totals show in
                    ' the same format as the entry column above them. A non-numeric decimals value
                    ' makes Integer.Parse throw, which the Catch reports.
                    SetGrdColDataType(flx_Entry, rowIndx, drow("ColDataType"), Integer.Parse(drow("decimals").ToString()))
                    SetGrdColDataType(flx_ETotals, rowIndx, drow("ColDataType"), Integer.Parse(drow("decimals").ToString()))


                    ' After the loop, rowIndx equals the current column count, which is one past
                    ' the last valid index.
                    rowIndx += 1
                Next

                ' Adding one column makes rowIndx a valid index again. With 5 template rows,
                ' rowIndx is 6, the count becomes 7, and ITEMCODE lands at index 6. ITEMCODE is
                ' always appended, without a SearchColumns check.
                flx_Entry.Cols.Count += 1

                flx_ETotals.Cols.Count += 1
                flx_Entry(0, rowIndx) = "ITEMCODE"
                flx_Entry.Cols(rowIndx).Name = "ITEMCODE"
                ' ITEMCODE is hidden; it holds data for the row rather than user input.
                CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False

                flx_ETotals(0, rowIndx) = ""
                flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                ' The totals column copies its visibility from the entry column, so hidden fields
                ' stay hidden in both grids.
                CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible

                ' Each helper block below follows the same order. It grows both grids by one
                ' column, advances rowIndx to the new last index, and then sets the header, name,
                ' visibility and data type. A name for which SearchColumns returns True is
                ' skipped, so no column is added twice for that name.
                If SearchColumns("RATEINCVAT") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "INC. VAT"
                    flx_Entry.Cols(rowIndx).Name = "RATEINCVAT"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False

                    ' RATEINCVAT is typed Boolean, so it holds a true or false value rather than
                    ' text.
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(Boolean)

                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If

                If SearchColumns("VATPERCENTAGE") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "VAT%"
                    flx_Entry.Cols(rowIndx).Name = "VATPERCENTAGE"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(Double)
                    ' VAT% is stored as a Double shown with three decimals, so 5 displays as
                    ' 5.000.
                    CType(flx_Entry.Cols(rowIndx), RowCol).Format = "0.000"

                    ' Numeric helper columns start their totals cell at 0, while text columns
                    ' start at an empty string.
                    flx_ETotals(0, rowIndx) = 0
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If

                If SearchColumns("ACITEMRATE") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "ACTUL RATE"
                    flx_Entry.Cols(rowIndx).Name = "ACITEMRATE"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(Double)
                    CType(flx_Entry.Cols(rowIndx), RowCol).Format = "0.000"

                    flx_ETotals(0, rowIndx) = 0
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If
                If SearchColumns("ITCODE") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "CODE"
                    flx_Entry.Cols(rowIndx).Name = "ITCODE"
                    ' CODE is the only appended column whose visibility depends on a setting: it
                    ' is shown only when the template enables barcode entry.
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = BARCODE_ENTRY

                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(String)

                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If
                If SearchColumns("PACK") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "PACK"
                    flx_Entry.Cols(rowIndx).Name = "PACK"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    ' PACK is typed Integer, unlike the text helper columns around it.
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(Integer)

                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If
                If SearchColumns("DESG") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "DESG"
                    flx_Entry.Cols(rowIndx).Name = "DESG"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(String)

                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If

                If SearchColumns("GRPNAME") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "GRPNAME"
                    flx_Entry.Cols(rowIndx).Name = "GRPNAME"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(String)

                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If
                If SearchColumns("QNAME") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "QNAME"
                    flx_Entry.Cols(rowIndx).Name = "QNAME"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(String)

                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If

                ' DESIGN_IMG is added as a hidden text column.
                If SearchColumns("DESIGN_IMG") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "DESIGN_IMG"
                    flx_Entry.Cols(rowIndx).Name = "DESIGN_IMG"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(String)

                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If

                '''' this colum  is used for matching kindlot with designno only for purchase
                If SearchColumns("KIND") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "KIND"
                    flx_Entry.Cols(rowIndx).Name = "KIND"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(String)

                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If


                ' CAL_BILL_AMT is added as a hidden column typed String.
                If SearchColumns("CAL_BILL_AMT") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "CAL_BILL_AMT"
                    flx_Entry.Cols(rowIndx).Name = "CAL_BILL_AMT"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(String)

                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If

                '''''POST COLUMN IF VAT OR BILL WISE ACCOUNT 
                If SearchColumns("POST") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "POST"
                    flx_Entry.Cols(rowIndx).Name = "POST"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(String)
                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If
                ' AL_ID, AL_AC_ID, AL_DESC and PUR_BILL_ID are all added as hidden Integer
                ' columns.
                If SearchColumns("AL_ID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "AL_ID"
                    flx_Entry.Cols(rowIndx).Name = "AL_ID"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(Integer)
                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If
                If SearchColumns("AL_AC_ID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "AL_AC_ID"
                    flx_Entry.Cols(rowIndx).Name = "AL_AC_ID"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(Integer)
                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If
                If SearchColumns("AL_DESC") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "AL_DESC"
                    flx_Entry.Cols(rowIndx).Name = "AL_DESC"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(Integer)
                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If
                If SearchColumns("PUR_BILL_ID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "PUR_BILL_ID"
                    flx_Entry.Cols(rowIndx).Name = "PUR_BILL_ID"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(Integer)
                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If
                ' TAKA must exist before the first-row seeding and SetTakaGrd further down, which
                ' address it by name.
                If SearchColumns("TAKA") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "TAKA"
                    flx_Entry.Cols(rowIndx).Name = "TAKA"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(Integer)
                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If
                ' UID is a hidden text column.
                If SearchColumns("UID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "UID"
                    flx_Entry.Cols(rowIndx).Name = "UID"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(String)
                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If
                ' ITEM_DSGNNO_ID is a hidden Integer column.
                If SearchColumns("ITEM_DSGNNO_ID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    rowIndx += 1
                    flx_Entry(0, rowIndx) = "ITEM_DSGNNO_ID"
                    flx_Entry.Cols(rowIndx).Name = "ITEM_DSGNNO_ID"
                    CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                    CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(Integer)
                    flx_ETotals(0, rowIndx) = ""
                    flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                    CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                End If
                ' CAT and CATID are added only when the company option CO_SALE_ENBL_CATLOG is "1".
                ' With any other value these columns exist only if the template itself defines
                ' them.
                If APP_OPTIONS.CO_SALE_ENBL_CATLOG = "1" Then
                    If SearchColumns("CAT") = False Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        rowIndx += 1
                        flx_Entry(0, rowIndx) = "CAT"
                        flx_Entry.Cols(rowIndx).Name = "CAT"
                        CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                        CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(String)
                        flx_ETotals(0, rowIndx) = ""
                        flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                        CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                    End If
                    If SearchColumns("CATID") = False Then
                        flx_Entry.Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        rowIndx += 1
                        flx_Entry(0, rowIndx) = "CATID"
                        flx_Entry.Cols(rowIndx).Name = "CATID"
                        CType(flx_Entry.Cols(rowIndx), RowCol).Visible = False
                        CType(flx_Entry.Cols(rowIndx), RowCol).DataType = GetType(Integer)

                        flx_ETotals(0, rowIndx) = ""
                        flx_ETotals.Cols(rowIndx).Name = flx_Entry.Cols(rowIndx).Name
                        CType(flx_ETotals.Cols(rowIndx), RowCol).Visible = CType(flx_Entry.Cols(rowIndx), RowCol).Visible
                    End If
                End If

                ' Without barcode entry, txt_GrdEditor is attached to one entry column. It goes on
                ' itcode when FindColumn finds it and it is visible, and otherwise on desc1. With
                ' barcode entry on, no editor is assigned here.
                If BARCODE_ENTRY = False Then
                    If FindColumn("itcode") Then
                        If CType(flx_Entry.Cols("itcode"), RowCol).Visible = True Then
                            CType(flx_Entry.Cols("itcode"), RowCol).Editor = txt_GrdEditor
                        Else
                            CType(flx_Entry.Cols("desc1"), RowCol).Editor = txt_GrdEditor
                        End If
                    Else
                        ' When FindColumn does not find itcode, desc1 gets the editor only if its
                        ' back colour differs from _bckColor, which is the colour given to
                        ' Editable "0" columns.
                        If CType(flx_Entry.Cols("desc1"), RowCol).Style.BackColor <> _bckColor Then
                            CType(flx_Entry.Cols("desc1"), RowCol).Editor = txt_GrdEditor
                        End If
                    End If

                Else 'else bar code entry setting
                End If

                ' A new document starts with one data row numbered "01." and a TAKA value of 1. In
                ' edit mode no row is added here.
                If EditMode = False Then
                    flx_Entry.Rows.Add()
                    flx_Entry(1, "SrNo") = "01."
                    ' TAKA is guaranteed to exist at this point, either from the template or from
                    ' the hidden column appended above.
                    flx_Entry(1, "TAKA") = 1


                End If

                ' SetTakaGrd is called only after every column, including the hidden ones, has
                ' been created on both grids.
                SetTakaGrd()

                Dim r1 As Integer
                ' FindColumn returns an index here. Values of 0 or more mean CARTON_NO is present,
                ' and that index is passed to SetCartonList.
                r1 = FindColumn("CARTON_NO")
                If r1 >= 0 Then
                    SetCartonList(r1)
                End If

                ' UNITS is handled in the same way: its list is set only when the column is found.
                r1 = FindColumn("UNITS")
                If r1 >= 0 Then
                    SetUnitList(r1)
                End If
                ' Returning True from inside the Try still runs the Finally block before control
                ' leaves the method.
                Return True
            Catch ex As Exception
                ' On any error the message and method name go to Exceptions. The return value is
                ' still False, so callers see the build as failed, and the grids may be left
                ' partly built.
                Exceptions(ex.Message, "SetEntryPad")
            Finally
                ' The template data set is disposed on every path through the Try, whether the
                ' build succeeds or fails.
                ds.Dispose()
                dtb = Nothing
                ER = Nothing
            End Try
        Else
            ' A template whose column table is empty is rejected with a warning, and the method
            ' returns False. The flags read from the master row keep their new values.
            MessageBox.Show("Invalid Entry Pad Template reference. Loading failed.", My.Application.Info.Title, _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Function
#End Region
End Class
