' Builds the purchase entry grid from an entry pad template. SetEntryPad first copies the
' template's master row into form-level flags such as barcode entry, merging, posting, VAT and GST
' options, lister type and nature. It then reads the template's column definitions and makes each
' one a named column on flx_Entry, with a matching column on the flx_ETotals grid, so both grids
' share column indexes and names. After the template columns it appends a fixed set of hidden
' working columns. It then sets up the item editor or code list, the taka grid and the first blank
' row according to the flags read earlier, and returns True only when the whole grid build
' completes.
Imports GARRETRA.Purchases.Connection

Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exceptions raised before the Try block are not caught here and reach the caller. These come
    ''' from loading the master row, reading its fields, or fetching the column DataSet. Only
    ''' failures while building the grids are reported through Exceptions and turn into a False
    ''' result.
    ''' </summary>
    Private Function SetEntryPad(ByVal EPadTemplateID As Integer) As Boolean
        ' The New DataTable is replaced at once by the service result, so only the returned table
        ' is the one disposed after the flags are read.
        Dim dtblept As New DataTable
        dtblept = Services.GetEPTMasterEntries(EPadTemplateID, conn)

        ' Zero rows means the template id has no master entry. The method stops here, before
        ' touching either grid, and returns False.
        If dtblept.Rows.Count <= 0 Then
            MessageBox.Show("Entry Pad Template reference does not exist." + vbCrLf + "The EPT has been removed or Invalid." + vbCrLf + "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' Each row overwrites the same form fields, so if the service returns more than one row
        ' the last row's settings are the ones kept. Each flag is True only for the exact text
        ' "1"; any other value, such as "0" or "Y", gives False.
        For Each dr As DataRow In dtblept.Rows
            ALLOW_DESPATCH_DETAILS = IIf(dr("desp") = "1", True, False)
            BARCODE_ENTRY = IIf(dr("barcode") = "1", True, False)
            MERGE_SIMILAR_ENTRIES = IIf(dr("mergerow") = "1", True, False)
            SINGLE_ACCOUNT_POSTING = IIf(dr("singlePost") = "1", True, False)
            ACCOUNT_AUTO_CASTING = IIf(dr("autocating") = "1", True, False)
            REPEAT_PARTY_ACCOUNT = IIf(dr("rep_party_ac") = "1", True, False)
            ROUNDOFF_NET_AMT = IIf(dr("rndoff_net") = "1", True, False) 'Round off Net Amount 
            ITEMWISE_VAT = IIf(dr("itmwisevat") = "1", True, False)
            _ITEMWISE_GST = IIf(dr("ITMGST") = "1", True, False)
            ' Unlike the flags above, the posting mode is not a direct field read. It is computed
            ' by validator.AccountPostingMode from the whole row together with _mnuType.
            AC_POSTING = validator.AccountPostingMode(dr, _mnuType)
            ' LISTERTYPE is only trimmed here. It is upper-cased again when compared near the end
            ' of the method, so its stored case does not matter for that check.
            LISTERTYPE = dr!itmlistertype.ToString.Trim
            ' Val reads the leading number of the text and yields 0 when the text does not start
            ' with a number. A blank REP_ITM_ROW therefore gives 0 rather than an error, and "3
            ' rows" would give 3.
            _REPEAT_ITM_ROW = Val(dr!REP_ITM_ROW)
            ' EPT_NATURE is stored trimmed. Only the exact value "DEFAULT" skips the taka grid
            ' set-up at the end of the method.
            EPT_NATURE = dr!Nature.ToString.Trim
            ' The two sub-list modes are copied from the row as they are, with no trimming or
            ' conversion.
            SUBLISTMODE = dr!TR_SALE_SUBLST_MODE
            SUBLISTCALCULATIONMODE = dr!TR_SALE_SUBLST_CAL_MODE
            ' AUTO_ADD_LESS is True only when the field reads as the number 1. For example, "1" or
            ' "1.0" give True, while "2" or a blank field give False.
            AUTO_ADD_LESS = (Val(dr!CO_AUTO_ADDLESS) = 1)
        Next
        ' The master table is no longer needed once its values have been copied into form fields.
        dtblept.Dispose()

        Dim DtEPD As DataSet
        Dim row As DataRow
        Dim ColIndex As Integer = 0
        ' Column definitions come from a second service call, and only the first table of the
        ' returned DataSet is used.
        DtEPD = Services.GetEPTemplateData(EPadTemplateID, conn)
        ' The "NonEditable" style is added to flx_Entry's styles before the row-count check, so it
        ' is created even when the template turns out to be empty. Its colors are set only in the
        ' non-empty branch.
        Dim NonEditableStyle As C1.Win.C1FlexGrid.CellStyle = flx_Entry.Styles.Add("NonEditable")


        ' _EPT_DTBLE keeps the column-definition table in a form field, with one row per template
        ' column. The order the rows come back in becomes the left-to-right column order of the
        ' grid.
        _EPT_DTBLE = DtEPD.Tables(0)

        ' An empty column list falls through to the Else message, and the method returns False.
        If _EPT_DTBLE.Rows.Count > 0 Then
            ' The style's back color is _bckColor, the same color used below to mark read-only
            ' template columns, with black text.
            NonEditableStyle.BackColor = _bckColor
            NonEditableStyle.ForeColor = Color.Black


            Try
                'Set Header Column
                flx_Entry.Redraw = False
                ' Both grids stop repainting while their columns are rebuilt. The Finally block
                ' turns Redraw back on even when an exception interrupts the build.
                flx_ETotals.Redraw = False
                ColIndex = 0
                ' Column 0 holds the serial number, so the count is one more than the number of
                ' template rows. For example, 10 template rows give 11 columns, indexed 0 to 10.
                flx_Entry.Cols.Count = _EPT_DTBLE.Rows.Count + 1
                ' flx_ETotals is kept at the same column count so that a given column index means
                ' the same field in both grids.
                flx_ETotals.Cols.Count = flx_Entry.Cols.Count
                ' Row 0 of each grid holds the captions. The totals grid gets an empty caption and
                ' takes its column names from the entry grid, so both grids can be addressed by
                ' the same name.
                flx_Entry(0, ColIndex) = "Sr.No"
                flx_Entry.Cols(ColIndex).Name = "SrNo"
                flx_ETotals(0, ColIndex) = ""
                flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                ColIndex += 1

                For Each row In _EPT_DTBLE.Rows
                    ' Captions are proper-cased, so a ColText of "NET AMOUNT" shows as "Net
                    ' Amount".
                    flx_Entry(0, ColIndex) = StrConv(row.Item("ColText"), VbStrConv.ProperCase)
                    ' The column name is the template's database field name. Code later in this
                    ' method finds columns by such names, for example "DESC1" and "EXP_MNT".
                    flx_Entry.Cols(ColIndex).Name = row.Item("ColDBField")

                    flx_ETotals.Cols(ColIndex).Name = row.Item("ColDBField")
                    ' UserData packs six template settings into one pipe-separated string in a
                    ' fixed order: TrnasID, Editable, ShowSum, ColFormula, ShowInBill and colType.
                    ' For example, TrnasID 12, Editable "0", ShowSum "1", an empty formula,
                    ' ShowInBill "1" and colType " amt " give "12|0|1||1|AMT". Only the entry grid
                    ' carries this string.
                    flx_Entry.Cols(ColIndex).UserData = row.Item("TrnasID") & "|" & row("Editable") & "|" & row("ShowSum") & "|" & row("ColFormula") & "|" & row("ShowInBill") & "|" & row("colType").ToString.Trim.ToUpper
                    ' Widths follow the screen width. A width from 800 up to 999 uses
                    ' ColWidth_800, and anything else, including 1024 or a value under 800, uses
                    ' ColWidth_Other. Both grids get the same width so totals line up under their
                    ' columns.
                    If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                        flx_Entry.Cols(ColIndex).Width = row.Item("ColWidth_800")
                        flx_ETotals.Cols(ColIndex).Width = row.Item("ColWidth_800")
                    Else
                        flx_Entry.Cols(ColIndex).Width = row.Item("ColWidth_Other")
                        flx_ETotals.Cols(ColIndex).Width = row.Item("ColWidth_Other")
                    End If
                    ' A non-editable column is painted with _bckColor. The editor set-up near the
                    ' end of the method tests this same back color to decide whether a column gets
                    ' the text editor, so the color also serves as the read-only marker.
                    If row.Item("Editable") = "0" Then flx_Entry.Cols(ColIndex).StyleNew.BackColor = _bckColor

                    ' Only columns flagged colcombo "1" get a drop-down list, which GetColCmbList
                    ' builds from the field name.
                    If row.Item("colcombo") = "1" Then
                        flx_Entry.Cols.Item(row("ColDBField")).ComboList = GetColCmbList(row.Item("ColDBField"))
                    End If
                    ' Data type and decimal places are set the same way on both grids.
                    ' Integer.Parse throws if decimals is blank or not a whole number, which ends
                    ' the build through the Catch block and leaves the result False.
                    SetGrdColDataType(flx_Entry, ColIndex, row.Item("ColDataType"), Integer.Parse(row.Item("decimals").ToString))
                    SetGrdColDataType(flx_ETotals, ColIndex, row.Item("ColDataType"), Integer.Parse(row.Item("decimals").ToString))
                    ' ColIndex advances before the Select Case, which does no harm because the
                    ' special case below finds its column by name, not by index.
                    ColIndex += 1

                    ' The field name is upper-cased for matching. An EXP_MNT column gets a fixed
                    ' drop-down of the values 1 to 12.
                    Select Case row.Item("ColDBField").ToString.ToUpper
                        Case "EXP_MNT"
                            flx_Entry.Cols("EXP_MNT").StyleNew.ComboList = "1|2|3|4|5|6|7|8|9|10|11|12"
                    End Select

                Next


                ' After the loop, ColIndex equals the old column count, which is exactly the index
                ' of the column added here. For example, 10 template rows leave ColIndex at 11 and
                ' the count goes from 11 to 12. ItemCode is always appended, with no SearchColumns
                ' check.
                flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                flx_Entry(0, ColIndex) = "ItmCode"
                flx_Entry.Cols(ColIndex).Name = "ItemCode"
                ' Hidden columns can still hold values that code reads and writes. The totals grid
                ' copies the visibility so the visible layouts of the two grids stay identical.
                flx_Entry.Cols(ColIndex).Visible = False
                flx_ETotals(0, ColIndex) = ""
                flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible

                ' Each block from here on follows the same pattern. When SearchColumns returns
                ' False for the name, both grids grow by one column, ColIndex moves to the new
                ' last index, and the column gets its caption, name, hidden state and data type.
                ' The blocks are independent, so each appended column's index depends on how many
                ' earlier blocks ran; only its name is fixed.
                If SearchColumns("RateIncVat") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "INC. VAT"
                    flx_Entry.Cols(ColIndex).Name = "RateIncVat"
                    flx_Entry.Cols(ColIndex).Visible = False
                    ' RateIncVat is typed Boolean, unlike the numeric and text columns around it.
                    flx_Entry.Cols(ColIndex).DataType = GetType(Boolean)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If


                If SearchColumns("VATPercentage") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "VAT%"
                    flx_Entry.Cols(ColIndex).Name = "VATPercentage"
                    flx_Entry.Cols(ColIndex).Visible = False
                    ' VATPercentage holds a Double shown to three decimals, so 5 displays as
                    ' 5.000. Its totals cell starts at 0 rather than an empty string.
                    flx_Entry.Cols(ColIndex).DataType = GetType(Double)
                    flx_Entry.Cols(ColIndex).Format = "0.000"
                    flx_ETotals(0, ColIndex) = 0
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                ' DESG, GRPNAME, QNAME and DESIGN_IMG are plain hidden String columns with empty
                ' totals cells.
                If SearchColumns("DESG") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "DESG"
                    flx_Entry.Cols(ColIndex).Name = "DESG"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(String)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If
                If SearchColumns("GRPNAME") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "GRPNAME"
                    flx_Entry.Cols(ColIndex).Name = "GRPNAME"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(String)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("QNAME") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "QNAME"
                    flx_Entry.Cols(ColIndex).Name = "QNAME"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(String)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("DESIGN_IMG") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "DESIGN_IMG"
                    flx_Entry.Cols(ColIndex).Name = "DESIGN_IMG"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(String)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("AcItemRate") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "ACTUL RATE"
                    flx_Entry.Cols(ColIndex).Name = "AcItemRate"
                    flx_Entry.Cols(ColIndex).Visible = False
                    ' AcItemRate, like VATPercentage, is a three-decimal Double whose totals cell
                    ' starts at 0.
                    flx_Entry.Cols(ColIndex).DataType = GetType(Double)
                    flx_Entry.Cols(ColIndex).Format = "0.000"
                    flx_ETotals(0, ColIndex) = 0
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("itcode") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "CODE"
                    flx_Entry.Cols(ColIndex).Name = "itcode"
                    ' itcode is the only appended column whose visibility depends on a flag. It is
                    ' shown only when BARCODE_ENTRY was read as True from the master row, and the
                    ' totals grid follows the same visibility.
                    flx_Entry.Cols(ColIndex).Visible = BARCODE_ENTRY
                    flx_Entry.Cols(ColIndex).DataType = GetType(String)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("pack") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "PACK"
                    flx_Entry.Cols(ColIndex).Name = "pack"
                    flx_Entry.Cols(ColIndex).Visible = False
                    ' pack is an Integer column with a blank totals cell.
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("KIND") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "KIND"
                    flx_Entry.Cols(ColIndex).Name = "KIND"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(String)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("ITM_SUB_GRP") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "ITM_SUB_GRP"
                    flx_Entry.Cols(ColIndex).Name = "ITM_SUB_GRP"
                    flx_Entry.Cols(ColIndex).Visible = False
                    ' The format "0" shows ITM_SUB_GRP with no decimal places.
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_Entry.Cols(ColIndex).Format = "0"
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("CAL_BILL_AMT") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "CAL_BILL_AMT"
                    flx_Entry.Cols(ColIndex).Name = "CAL_BILL_AMT"
                    flx_Entry.Cols(ColIndex).Visible = False
                    ' CAL_BILL_AMT is typed String, not numeric, so arithmetic on its values needs
                    ' a conversion first.
                    flx_Entry.Cols(ColIndex).DataType = GetType(String)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("POST") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "POST"
                    flx_Entry.Cols(ColIndex).Name = "POST"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(String)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                ' AL_ID, AL_AC_ID and AL_DESC are appended one after another as two Integer
                ' columns and a String column.
                If SearchColumns("AL_ID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "AL_ID"
                    flx_Entry.Cols(ColIndex).Name = "AL_ID"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If
                If SearchColumns("AL_AC_ID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "AL_AC_ID"
                    flx_Entry.Cols(ColIndex).Name = "AL_AC_ID"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If
                If SearchColumns("AL_DESC") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "AL_DESC"
                    flx_Entry.Cols(ColIndex).Name = "AL_DESC"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(String)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If
                If SearchColumns("TRNASID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "TRNASID"
                    flx_Entry.Cols(ColIndex).Name = "TRNASID"
                    flx_Entry.Cols(ColIndex).Visible = False
                    ' TRNASID is a String column. The template's TrnasID value also appears as the
                    ' first segment of each template column's UserData.
                    flx_Entry.Cols(ColIndex).DataType = GetType(String)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("CONPCS") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "CONPCS"
                    flx_Entry.Cols(ColIndex).Name = "CONPCS"
                    flx_Entry.Cols(ColIndex).Visible = False
                    ' CONPCS is Integer, while CONQTY below is Double with no format set.
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If
                If SearchColumns("CONQTY") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "CONQTY"
                    flx_Entry.Cols(ColIndex).Name = "CONQTY"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Double)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If
                If SearchColumns("PUR_BILL_ID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "PUR_BILL_ID"
                    flx_Entry.Cols(ColIndex).Name = "PUR_BILL_ID"
                    flx_Entry.Cols(ColIndex).Visible = False
                    ' PUR_BILL_ID is an Integer column with a blank totals cell.
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("XPCS") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "XPCS"
                    flx_Entry.Cols(ColIndex).Name = "XPCS"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If
                If SearchColumns("XQTY") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "XQTY"
                    flx_Entry.Cols(ColIndex).Name = "XQTY"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Double)
                    ' XQTY shows three decimals and XRATE two. For example, 12.5 shows as 12.500
                    ' in XQTY and as 12.50 in XRATE.
                    flx_Entry.Cols(ColIndex).Format = "0.000"
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If
                If SearchColumns("XRATE") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "XRATE"
                    flx_Entry.Cols(ColIndex).Name = "XRATE"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Double)
                    flx_Entry.Cols(ColIndex).Format = "0.00"
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If


                ' The GST columns are all Integer with format "0". The SGST, IGST, CGST and cess
                ' columns come as ALID and ACID pairs, but each pair member is checked and
                ' appended on its own.
                If SearchColumns("GST_SGR") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "GST_SGR"
                    flx_Entry.Cols(ColIndex).Name = "GST_SGR"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_Entry.Cols(ColIndex).Format = "0"
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If
                If SearchColumns("SGST_ALID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "SGST_ALID"
                    flx_Entry.Cols(ColIndex).Name = "SGST_ALID"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_Entry.Cols(ColIndex).Format = "0"
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("SGST_ACID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "SGST_ACID"
                    flx_Entry.Cols(ColIndex).Name = "SGST_ACID"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_Entry.Cols(ColIndex).Format = "0"
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("IGST_ACID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "IGST_ACID"
                    flx_Entry.Cols(ColIndex).Name = "IGST_ACID"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_Entry.Cols(ColIndex).Format = "0"
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If
                If SearchColumns("IGST_ALID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "IGST_ALID"
                    flx_Entry.Cols(ColIndex).Name = "IGST_ALID"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_Entry.Cols(ColIndex).Format = "0"
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("CGST_ACID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "CGST_ACID"
                    flx_Entry.Cols(ColIndex).Name = "CGST_ACID"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_Entry.Cols(ColIndex).Format = "0"
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("CGST_ALID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "CGST_ALID"
                    flx_Entry.Cols(ColIndex).Name = "CGST_ALID"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_Entry.Cols(ColIndex).Format = "0"
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("GST_CESS_ALID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "GST_CESS_ALID"
                    flx_Entry.Cols(ColIndex).Name = "GST_CESS_ALID"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_Entry.Cols(ColIndex).Format = "0"
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("GST_CESS_ACID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "GST_CESS_ACID"
                    flx_Entry.Cols(ColIndex).Name = "GST_CESS_ACID"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_Entry.Cols(ColIndex).Format = "0"
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                ' UBAR and RECUNIQ are hidden Integer columns with no decimals.
                If SearchColumns("UBAR") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "UBAR"
                    flx_Entry.Cols(ColIndex).Name = "UBAR"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_Entry.Cols(ColIndex).Format = "0"
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If


                If SearchColumns("RECUNIQ") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "RECUNIQ"
                    flx_Entry.Cols(ColIndex).Name = "RECUNIQ"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(Integer)
                    flx_Entry.Cols(ColIndex).Format = "0"
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                ' ISUB_ENTRY and UID are the last appended columns, and both are String.
                If SearchColumns("ISUB_ENTRY") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "ISUB_ENTRY"
                    flx_Entry.Cols(ColIndex).Name = "ISUB_ENTRY"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(String)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If

                If SearchColumns("UID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    ColIndex += 1
                    flx_Entry(0, ColIndex) = "UID"
                    flx_Entry.Cols(ColIndex).Name = "UID"
                    flx_Entry.Cols(ColIndex).Visible = False
                    flx_Entry.Cols(ColIndex).DataType = GetType(String)
                    flx_ETotals(0, ColIndex) = ""
                    flx_ETotals.Cols(ColIndex).Name = flx_Entry.Cols(ColIndex).Name
                    flx_ETotals.Cols(ColIndex).Visible = flx_Entry.Cols(ColIndex).Visible
                End If


                ' This set-up runs only when barcode entry is off. With BARCODE_ENTRY True nothing
                ' here runs, and itcode stays visible as set above.
                If BARCODE_ENTRY = False Then
                    ' LISTERTYPE is compared trimmed and upper-cased, so "Code List" and "code
                    ' list" both match the CODE LIST case. Any other value leaves the columns
                    ' without the text editor or a code list.
                    Select Case LISTERTYPE.Trim.ToUpper
                        Case "DEFAULT", "ITEM AND DESIGN"
                            ' DESC1 gets txt_GrdEditor only when its back color is not _bckColor,
                            ' that is, when the template marked it editable. If the template has
                            ' no such column, accessing it raises an exception that the Catch
                            ' block reports.
                            If flx_Entry.Cols("DESC1").Style.BackColor <> _bckColor Then
                                If BARCODE_ENTRY = False Then flx_Entry.Cols("DESC1").Editor = txt_GrdEditor
                            End If
                            If BARCODE_ENTRY = False Then
                                If flx_Entry.Cols("desc1").Style.BackColor <> _bckColor Then flx_Entry.Cols("desc1").Editor = txt_GrdEditor
                            Else
                                If flx_Entry.Cols("itcode").Style.BackColor <> _bckColor Then flx_Entry.Cols("itcode").Editor = txt_GrdEditor
                            End If
                        Case "CODE LIST"
                            ' For CODE LIST, SetItemCodeList does the item column set-up instead
                            ' of the text editor being attached.
                            SetItemCodeList()
                    End Select
                End If
                ' Any nature other than exactly "DEFAULT" runs SetTakaGrd, and it runs only after
                ' all entry columns exist.
                If Not EPT_NATURE = "DEFAULT" Then SetTakaGrd()
                ' In new-entry mode the grid gets one data row below the caption row, numbered
                ' "01." in the SrNo column. When EditMode is True, no row is added here.
                If EditMode = False Then
                    flx_Entry.Rows.Add()
                    flx_Entry(1, "SrNo") = "01."
                End If

                ' Assigning to the function name sets the return value. It is reached only after
                ' every step above succeeds, so an earlier exception leaves the Boolean default of
                ' False.
                SetEntryPad = True
            Catch ex As Exception
                ' The message is passed to Exceptions with the method name, and the function then
                ' returns False without rethrowing.
                Exceptions(ex.Message, "SetEntryPad")
            Finally
                ' Finally runs on both success and failure. It disposes the template DataSet and
                ' turns Redraw back on for both grids, so they repaint with whatever columns were
                ' built.
                DtEPD.Dispose()
                row = Nothing
                flx_Entry.Redraw = True
                flx_ETotals.Redraw = True
            End Try
        Else
            ' Reached when the template has a master row but no column definitions. The function
            ' returns False.
            MessageBox.Show("Invalid Entry Pad Template reference. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Function

End Class
