' Sets up the sales form's item-entry area from a stored Entry Pad Template, in two phases. First
' the template header is read into form-level flags and settings. Then the template's column rows
' become matching columns of flx_Entry and flx_ETotals, and a run of named working columns is
' appended to both grids, skipping any name the template already defines. Header values from the
' first phase steer the second: BARCODE_ENTRY sets ITCODE visibility and editor assignment,
' LISTERTYPE picks the lister setup, and EPT_NATURE decides whether the taka grid is built. The
' grid work ends with the sub grids and the ITEMSRNO and UNITS columns, and only then is the
' Boolean result set to True.
Imports System.Drawing.Printing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports MySql.Data.MySqlClient
Imports sales.GARRETRA.Constants
Partial Public Class salesfrm
    Inherits Form

    ''' <summary>
    ''' Reads the template header, then builds flx_Entry and flx_ETotals from the template's column
    ''' rows and appends the hidden working columns. Returns True only when the header and the
    ''' column set both have rows and grid setup raises no exception.
    ''' </summary>
    Private Function SetEntryPad(ByVal EPadTemplateID As Integer) As Boolean

        ' The function starts as False so that every early exit reports failure.
        SetEntryPad = False


        Dim EPTDtble As New DataTable
        ' Fetches the template header for EPadTemplateID over the form's conn, and the column
        ' query further down uses the same connection. An exception from this call is not caught
        ' inside this function, because the Try starts only after the column rows are known.
        EPTDtble = Services.GetEPTMasterEntries(EPadTemplateID, conn)

        ' If no header row is found, the user is warned and the function returns False before
        ' either grid is touched.
        If EPTDtble.Rows.Count <= 0 Then

            ' The warning shows three lines joined by vbCrLf and uses the application title as its
            ' caption.
            MessageBox.Show("Entry Pad Template reference does not exist." & vbCrLf & "The EPT has been removed or Invalid." & vbCrLf & "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Leaves with the False set at the top, so the caller sees failure and none of the
            ' header fields below is changed on this path.
            Exit Function

        End If

        ' Inside this With block a leading dot refers to EPTDtble, so .Rows is the header table's
        ' rows.
        With EPTDtble
            ' Every field below is overwritten on each pass. If the query returns more than one
            ' row, the last row's settings are the ones that remain.
            For Each eptRow As DataRow In .Rows

                ' Each flag is True only when the stored value equals "1". "0", other values and
                ' empty text all give False.
                ALLOW_DESPATCH_DETAILS = IIf(eptRow("desp") = "1", True, False)
                ' Of the Boolean flags set in this loop, BARCODE_ENTRY is the only one read again
                ' in this function. It decides whether the hidden ITCODE column is shown and
                ' whether editors are attached to the lister column further down. The other flags
                ' are not read again here.
                BARCODE_ENTRY = IIf(eptRow("barcode") = "1", True, False)
                MERGE_SIMILAR_ENTRIES = IIf(eptRow("mergerow") = "1", True, False)
                SINGLE_ACCOUNT_POSTING = IIf(eptRow("singlePost") = "1", True, False)
                PARTYWISE_ITEMS = IIf(eptRow("Partywise_item") = "1", True, False)
                ACCOUNT_AUTO_CASTING = IIf(eptRow("autocating") = "1", True, False)
                REPEAT_PARTY_ACCOUNT = IIf(eptRow("rep_party_ac") = "1", True, False)
                ROUNDOFF_NET_AMT = IIf(eptRow("rndoff_net") = "1", True, False)
                ' Only surrounding spaces are removed. For example, a stored "  CODE LIST "
                ' becomes "CODE LIST", and the letter case is kept as stored.
                LISTERTYPE = eptRow("itmlistertype").ToString.Trim
                ' The table names are upper-cased so that later comparisons do not depend on how
                ' they were stored.
                DATA_SAVING_TABLE = eptRow("transtype").ToString.ToUpper
                ' Like DATA_SAVING_TABLE, this value is upper-cased but, unlike its neighbours,
                ' not trimmed. For example, "sales " becomes "SALES " with the trailing space
                ' kept.
                DATA_GETTING_TABLE = eptRow("trans_get_type").ToString.ToUpper
                EPT_NATURE = eptRow("Nature").ToString.Trim
                ' ENTRY_STYLE is trimmed, so a stored " DESIGN SUBLIST " still selects the
                ' design-sublist case below, where it is compared against the upper-case literal.
                ENTRY_STYLE = eptRow("style").ToString.Trim
                ITEMWISE_VAT = IIf(eptRow("itmwisevat") = "1", True, False)
                _ITEMWISE_GST = IIf(eptRow("ITMGST") = "1", True, False)
                ' Val reads the leading number in the text. For example, "18" gives 18, and text
                ' that does not start with a number gives 0.
                _GST_PERC = Val(eptRow("GST_DEF_PERC"))
                ' AC_POSTING is not read from a single column. The validator receives the whole
                ' header row together with _mnuType and returns the mode.
                AC_POSTING = validator.AccountPostingMode(eptRow, _mnuType)
                ' The print mode is upper-cased and trimmed before later code compares it.
                PRINTMODE = eptRow("PRNMODE").ToString.ToUpper.Trim
                ' Val turns the repeat-row setting into a number. For example, "2" gives 2, and
                ' text with no leading digits gives 0.
                _REPEAT_ITM_ROW = Val(eptRow("REP_ITM_ROW"))
                ' These two values are assigned exactly as stored, without trimming or conversion.
                SUBLISTMODE = eptRow("TR_SALE_SUBLST_MODE")
                SUBLISTCALCULATIONMODE = eptRow("TR_SALE_SUBLST_CAL_MODE")
                ' This is True only when the value parses to exactly 1. For example, "1" and "1.0"
                ' give True, and "2" gives False.
                AUTO_ADD_LESS = Val(eptRow("CO_AUTO_ADDLESS")) = 1


                ' There is no Case Else. For any other style, EPT_STYLE_ENUM keeps whatever value
                ' it had before this call. DTBLE_DSUBLIST is replaced with an empty table on each
                ' call that selects "DESIGN SUBLIST".
                Select Case ENTRY_STYLE
                    Case "DESIGN SUBLIST"

                        EPT_STYLE_ENUM = EnumEPTStyle.DesignSubList

                        ' DTBLE_DSUBLIST is only created here, and this function defines no
                        ' columns or rows on it.
                        DTBLE_DSUBLIST = New DataTable

                End Select

                ' EPT_NATURE is trimmed but not upper-cased, so it must match "DEFAULT" as stored.
                ' Any other value blocks the entry grid and disables cmbCat.
                If EPT_NATURE = "DEFAULT" Then
                    BLOCK_ENTRY_GRD = False
                    cmbCat.Enabled = True
                Else
                    BLOCK_ENTRY_GRD = True
                    cmbCat.Enabled = False
                End If

            Next
        End With
        ' The header values have all been copied into fields by now, so this table is no longer
        ' needed.
        EPTDtble.Dispose()
        ' The second query returns the column definitions for the same template id. The loop below
        ' turns each row into one grid column, in the order the rows arrive. This query runs only
        ' after the header check has passed.
        Dim EPTDSet As DataSet = Services.GetEPTemplateData(EPadTemplateID, conn)


        ' The nested With blocks change what a leading dot means. The .Tables(0) on the next line
        ' is EPTDSet.Tables(0). The inner With EPTDSet points the dot back at the DataSet, and
        ' inside With flx_Entry a dot means the entry grid.
        With EPTDSet
            ' Tables(0) is read here, before the Try. A DataSet with no tables therefore raises to
            ' the caller instead of being reported through Exceptions.
            With .Tables(0)

                With EPTDSet
                    ' nRc is the running column index. It walks the template columns from 1
                    ' upward. After ITEMCODE, each hidden-column block leaves it on the column
                    ' that block has just added.
                    Dim nRc As Integer = 0
                    ' EPTDtblRow is declared here, reused as the For Each variable, and set to
                    ' Nothing in the Finally.
                    Dim EPTDtblRow As DataRow
                    ' _EPT_DTBLE is not declared in this function, so the column table stays
                    ' reachable through it after the call ends.
                    _EPT_DTBLE = .Tables(0)

                    ' A template with zero column rows skips all grid work and goes to the warning
                    ' in the Else branch, leaving both grids untouched.
                    If _EPT_DTBLE.Rows.Count > 0 Then
                        ' Everything from the first column write to the final True is inside this
                        ' Try. An error in any grid step, helper call or name lookup therefore
                        ' reaches the Catch instead of the caller.
                        Try

                            With flx_Entry
                                ' Column 0 is written first, so the counter starts at 0 here and
                                ' moves to 1 before the template loop.
                                nRc = 0
                                ' The totals grid gets the same column count as the entry grid.
                                ' Every column is later added to both grids in step, so an index
                                ' or name refers to the matching column in either grid. Any column
                                ' added to only one grid would break that pairing.
                                .Cols.Count = _EPT_DTBLE.Rows.Count + 1
                                ' For example, a template with 5 column rows gives both grids 6
                                ' columns: index 0 for Sr.No and indexes 1 to 5 for the template
                                ' columns.
                                flx_ETotals.Cols.Count = .Cols.Count

                                ' Row 0 is the caption row. Column 0 is the serial number column,
                                ' and its totals cell stays blank.
                                .SetData(0, nRc, "Sr.No")

                                ' The name SrNo is what the first-row setup near the end uses when
                                ' it writes "01.".
                                .Cols(nRc).Name = "SrNo"
                                ' String type lets the serial cell hold text such as "01."
                                ' together with its dot.
                                .Cols(nRc).DataType = GetType(String)

                                flx_ETotals.SetData(0, nRc, "")
                                flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name


                                ' The template row at index k goes to column k+1. For example, the
                                ' row at index 2 becomes column 3.
                                nRc = 1
                                ' Columns appear in the order the query returns the rows, so
                                ' reordering the template rows reorders both grids.
                                For Each EPTDtblRow In _EPT_DTBLE.Rows

                                    ' Row 0 carries the caption, upper-cased by StrConv, so "Qty"
                                    ' becomes "QTY". Only the entry grid gets a caption for
                                    ' template columns, because the loop writes nothing into row 0
                                    ' of flx_ETotals.
                                    .SetData(0, nRc, StrConv(EPTDtblRow("ColText"), VbStrConv.Uppercase))
                                    ' Later lookups by name, in both grids, depend on ColDBField.
                                    ' Examples are SearchColumns, FindColumn and Cols("DESC1").
                                    .Cols(nRc).Name = EPTDtblRow("ColDBField")
                                    ' The UserData string built below is set on the entry grid's
                                    ' column only. For example, TrnasID 3, Editable 1, ShowSum 0,
                                    ' ColFormula QTY*RATE, ShowInBill 1, skip 0 and coltype N
                                    ' would give "3|1|0|QTY*RATE|1|0|N".
                                    flx_ETotals.Cols(nRc).Name = EPTDtblRow("ColDBField")

                                    ' Packs seven template fields into one "|"-joined string in a
                                    ' fixed order: TrnasID, Editable, ShowSum, ColFormula,
                                    ' ShowInBill, skip, coltype. Any reader must split on "|" and
                                    ' take fields by position, so the order cannot change without
                                    ' changing every reader. A "|" inside any value, such as a
                                    ' formula, shifts every later field by one.
                                    .Cols(nRc).UserData = EPTDtblRow("TrnasID") & "|" & EPTDtblRow("Editable") & "|" & EPTDtblRow("ShowSum") & "|" & EPTDtblRow("ColFormula") & "|" & EPTDtblRow("ShowInBill") & "|" & EPTDtblRow("skip") & "|" & EPTDtblRow("coltype")

                                    ' Screen widths from 800 up to 999 use ColWidth_800. Anything
                                    ' narrower than 800 or 1000 and wider uses ColWidth_Other. The
                                    ' totals grid gets the same widths so that its columns line up
                                    ' under the entry grid.
                                    If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                                        ' For example, a _ScreenWidth of 800 or 999 gives both
                                        ' grids ColWidth_800. A width of 1024 or 640 gives them
                                        ' ColWidth_Other.
                                        .Cols(nRc).Width = EPTDtblRow("ColWidth_800")
                                        flx_ETotals.Cols(nRc).Width = EPTDtblRow("ColWidth_800")
                                    Else
                                        .Cols(nRc).Width = EPTDtblRow("ColWidth_Other")
                                        flx_ETotals.Cols(nRc).Width = EPTDtblRow("ColWidth_Other")
                                    End If

                                    ' Non-editable columns are painted with _bckColor. Later code
                                    ' compares StyleDisplay.BackColor against _bckColor to decide
                                    ' whether to attach the text editor, so this colour also acts
                                    ' as the read-only marker.
                                    If EPTDtblRow("Editable") = "0" Then
                                        ' Only the entry grid gets the read-only colour, and the
                                        ' totals grid's column keeps its default look. Editable is
                                        ' compared as the text "0", so any other stored value
                                        ' leaves the column with its normal colour.
                                        .Cols(nRc).StyleNew.BackColor = _bckColor
                                    End If

                                    ' Integer.Parse throws on empty or non-numeric decimals. The
                                    ' Catch below reports that, and the function returns False.
                                    SetGrdColDataType(flx_Entry, nRc, EPTDtblRow("ColDataType"), Integer.Parse(EPTDtblRow("decimals").ToString))
                                    ' Both grids get the same ColDataType and decimals arguments,
                                    ' so each totals column is set up by the same call as its
                                    ' entry column. For example, a stored decimals value of "2" is
                                    ' parsed to 2 for each call.
                                    SetGrdColDataType(flx_ETotals, nRc, EPTDtblRow("ColDataType"), Integer.Parse(EPTDtblRow("decimals").ToString))

                                    ' The combo list is applied to the entry grid only, and the
                                    ' totals column gets none. colcombo is compared as the text
                                    ' "1".
                                    If EPTDtblRow("colcombo") = "1" Then
                                        ' The combo list is set by column name, which resolves to
                                        ' the same column as nRc.
                                        .Cols.Item(EPTDtblRow("ColDBField")).StyleNew.ComboList = GetColCmbList(EPTDtblRow("ColDBField"))
                                    End If


                                    ' After the last template row, nRc equals the column count,
                                    ' which is one past the last index. For 5 template rows it
                                    ' ends at 6, while the grids have columns 0 to 5.
                                    nRc = nRc + 1
                                Next

                                ' Both grids grow by one before anything is written at nRc,
                                ' because index nRc does not exist until then. ITEMCODE is
                                ' appended with no SearchColumns check, so it is added for every
                                ' template.
                                .Cols.Count = .Cols.Count + 1
                                flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1

                                ' ITEMCODE is written at the index equal to the old count.
                                ' Continuing the 5-row example, the count becomes 7 and ITEMCODE
                                ' lands in column 6.
                                .SetData(0, nRc, "ITEMCODE")
                                .Cols(nRc).Name = "ITEMCODE"
                                .Cols(nRc).Visible = False
                                ' Hidden columns get empty text in row 0 of the totals grid, so no
                                ' label shows there.
                                flx_ETotals.SetData(0, nRc, "")
                                flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                ' The totals column copies the entry column's visibility, and
                                ' every block below does the same. Hiding or showing a column here
                                ' therefore affects both grids.
                                flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible


                                ' Each fixed hidden column is added only when the template has not
                                ' already defined that name. When the template defines it, the
                                ' template's width, type and visibility stay. The order inside
                                ' each block matters: grow both counts, then advance nRc, then
                                ' write. This keeps nRc equal to Cols.Count - 1, so each block
                                ' writes to the column it just created.
                                If Not SearchColumns("RATEINCVAT") Then
                                    ' Continuing the example, if the template has no RATEINCVAT,
                                    ' the count goes from 7 to 8, nRc goes from 6 to 7, and the
                                    ' column is written at index 7. When the template does define
                                    ' it, nRc stays at 6 and the next block starts from there.
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    ' The caption row shows "INC. VAT", while lookups must use the
                                    ' name RATEINCVAT.
                                    .SetData(0, nRc, "INC. VAT")
                                    .Cols(nRc).Name = "RATEINCVAT"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Boolean)

                                    ' The totals cell for this Boolean column starts as empty text
                                    ' rather than False.
                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                If Not SearchColumns("VATPERCENTAGE") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "VAT%")
                                    .Cols(nRc).Name = "VATPERCENTAGE"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Double)
                                    ' Format "0.000" shows three decimals, so 5 appears as "5.000"
                                    ' and 12.5 as "12.500".
                                    .Cols(nRc).Format = "0.000"

                                    ' Unlike the other hidden columns, the VAT% totals cell starts
                                    ' at 0 rather than empty text.
                                    flx_ETotals.SetData(0, nRc, 0)
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("ACITEMRATE") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "ACTUL RATE")
                                    .Cols(nRc).Name = "ACITEMRATE"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Double)
                                    ' Format "0.00000" shows five decimals, so 101.5 appears as
                                    ' "101.50000".
                                    .Cols(nRc).Format = "0.00000"

                                    ' The ACITEMRATE totals cell also starts at the number 0.
                                    flx_ETotals.SetData(0, nRc, 0)
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("ITCODE") Then
                                    ' This block uses += but grows both grids and advances nRc in
                                    ' the same order as the other blocks.
                                    .Cols.Count += 1
                                    flx_ETotals.Cols.Count += 1
                                    nRc += 1
                                    .Cols(nRc).Visible = False
                                    .SetData(0, nRc, "CODE")
                                    .Cols(nRc).Name = "ITCODE"
                                    ' ITCODE's final visibility follows BARCODE_ENTRY from the
                                    ' header. With barcode entry on, the code column shows in both
                                    ' grids with the caption "CODE", and otherwise it stays
                                    ' hidden.
                                    .Cols(nRc).Visible = BARCODE_ENTRY
                                    .Cols(nRc).DataType = GetType(String)
                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("PACK") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "PACK")
                                    .Cols(nRc).Name = "PACK"
                                    .Cols(nRc).Visible = False
                                    ' Hidden columns set DataType only on the entry grid. In these
                                    ' blocks the totals column's DataType is never set, and most
                                    ' of its row-0 cells start as empty text.
                                    .Cols(nRc).DataType = GetType(Integer)
                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("PARTY_ID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "PARTY_ID")
                                    .Cols(nRc).Name = "PARTY_ID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If


                                If Not SearchColumns("SUPP_ID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "SUPP_ID")
                                    .Cols(nRc).Name = "SUPP_ID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                ' DESG, GRPNAME, QNAME, DESIGN_IMG, KIND, CAL_BILL_AMT and POST
                                ' all follow the same pattern, with String type and no Format.
                                ' Each is checked on its own, so a template that defines only some
                                ' of them still gets the rest.
                                If Not SearchColumns("DESG") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "DESG")
                                    .Cols(nRc).Name = "DESG"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(String)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                If Not SearchColumns("GRPNAME") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "GRPNAME")
                                    .Cols(nRc).Name = "GRPNAME"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(String)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                If Not SearchColumns("QNAME") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "QNAME")
                                    .Cols(nRc).Name = "QNAME"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(String)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("DESIGN_IMG") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "DESIGN_IMG")
                                    .Cols(nRc).Name = "DESIGN_IMG"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(String)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("KIND") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "KIND")
                                    .Cols(nRc).Name = "KIND"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(String)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                If Not SearchColumns("CAL_BILL_AMT") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "CAL_BILL_AMT")
                                    .Cols(nRc).Name = "CAL_BILL_AMT"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(String)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If


                                If Not SearchColumns("POST") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "POST")
                                    .Cols(nRc).Name = "POST"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(String)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                ' AL_ID and AL_AC_ID are Integer and AL_DESC is String. The three
                                ' are added independently, so their positions depend on which of
                                ' them the template already defines.
                                If Not SearchColumns("AL_ID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "AL_ID")
                                    .Cols(nRc).Name = "AL_ID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("AL_AC_ID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "AL_AC_ID")
                                    .Cols(nRc).Name = "AL_AC_ID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("AL_DESC") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "AL_DESC")
                                    .Cols(nRc).Name = "AL_DESC"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(String)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("PUR_BILL_ID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "PUR_BILL_ID")
                                    .Cols(nRc).Name = "PUR_BILL_ID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                ' The name in_bill_id is given in lower case, and that exact text
                                ' is both what SearchColumns checks and what the column is named.
                                If Not SearchColumns("in_bill_id") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "in_bill_id")
                                    .Cols(nRc).Name = "in_bill_id"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If


                                ' The first-row setup below writes 1 into TAKA by name. This block
                                ' supplies the column when the template does not.
                                If Not SearchColumns("TAKA") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "TAKA")
                                    .Cols(nRc).Name = "TAKA"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("UID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "UID")
                                    .Cols(nRc).Name = "UID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(String)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                ' PBILL_ID is typed String, unlike the Integer PUR_BILL_ID added
                                ' above.
                                If Not SearchColumns("PBILL_ID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "PBILL_ID")
                                    .Cols(nRc).Name = "PBILL_ID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(String)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                If Not SearchColumns("UBAR") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "UBAR")
                                    .Cols(nRc).Name = "UBAR"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    ' Format "0" shows whole numbers with no decimal places, so 42
                                    ' appears as "42".
                                    .Cols(nRc).Format = "0"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("RECUNIQ") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "RECUNIQ")
                                    .Cols(nRc).Name = "RECUNIQ"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    .Cols(nRc).Format = "0"


                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("GODOWN") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "GODOWN")
                                    .Cols(nRc).Name = "GODOWN"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(String)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If


                                If Not SearchColumns("PUR_VOUCHER") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "PUR_VOUCHER")
                                    .Cols(nRc).Name = "PUR_VOUCHER"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("PARTY_CH") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "PARTY_CH")
                                    .Cols(nRc).Name = "PARTY_CH"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible

                                End If

                                ' CAT and CATID exist only when the catalogue option is "1". Code
                                ' that looks them up by name must allow for their absence.
                                If APP_OPTIONS.CO_SALE_ENBL_CATLOG = "1" Then

                                    ' Inside the catalogue block, CAT and CATID are still each
                                    ' checked on their own. CAT is String and CATID is Integer.
                                    If Not SearchColumns("CAT") Then
                                        .Cols.Count = .Cols.Count + 1
                                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                        nRc = nRc + 1
                                        .SetData(0, nRc, "CAT")
                                        .Cols(nRc).Name = "CAT"
                                        .Cols(nRc).Visible = False
                                        .Cols(nRc).DataType = GetType(String)

                                        flx_ETotals.SetData(0, nRc, "")
                                        flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                        flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                    End If
                                    If Not SearchColumns("CATID") Then
                                        .Cols.Count = .Cols.Count + 1
                                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                        nRc = nRc + 1
                                        .SetData(0, nRc, "CATID")
                                        .Cols(nRc).Name = "CATID"
                                        .Cols(nRc).Visible = False
                                        .Cols(nRc).DataType = GetType(Integer)

                                        flx_ETotals.SetData(0, nRc, "")
                                        flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                        flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                    End If
                                End If
                                ' CONPCS and XPCS are Integer, while CONQTY and XQTY are Double.
                                ' Of these four, only XQTY gets a Format.
                                If Not SearchColumns("CONPCS") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "CONPCS")
                                    .Cols(nRc).Name = "CONPCS"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                If Not SearchColumns("CONQTY") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "CONQTY")
                                    .Cols(nRc).Name = "CONQTY"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Double)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("XPCS") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "XPCS")
                                    .Cols(nRc).Name = "XPCS"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible

                                End If
                                If Not SearchColumns("XQTY") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "XQTY")
                                    .Cols(nRc).Name = "XQTY"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Double)

                                    .Cols(nRc).Format = "0.000"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                If Not SearchColumns("XRATE") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "XRATE")
                                    .Cols(nRc).Name = "XRATE"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Double)
                                    ' Format "0.00" shows two decimals, so 7 appears as "7.00".
                                    .Cols(nRc).Format = "0.00"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If
                                ' ITM_SUB_GRP and every Integer column added from here through CCD
                                ' carry Format "0".
                                If Not SearchColumns("ITM_SUB_GRP") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "ITM_SUB_GRP")
                                    .Cols(nRc).Name = "ITM_SUB_GRP"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    .Cols(nRc).Format = "0"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                If Not SearchColumns("DESIGN_ID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "DESIGN_ID")
                                    .Cols(nRc).Name = "DESIGN_ID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    .Cols(nRc).Format = "0"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                ' The GST columns that follow come in ALID and ACID pairs for
                                ' SGST, IGST, CGST and cess. Each name in a pair is checked
                                ' separately, so one can come from the template while the other is
                                ' appended here.
                                If Not SearchColumns("GST_SGR") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "GST_SGR")
                                    .Cols(nRc).Name = "GST_SGR"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    .Cols(nRc).Format = "0"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                If Not SearchColumns("SGST_ALID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "SGST_ALID")
                                    .Cols(nRc).Name = "SGST_ALID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    .Cols(nRc).Format = "0"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                If Not SearchColumns("SGST_ACID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "SGST_ACID")
                                    .Cols(nRc).Name = "SGST_ACID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    .Cols(nRc).Format = "0"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                If Not SearchColumns("IGST_ACID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "IGST_ACID")
                                    .Cols(nRc).Name = "IGST_ACID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    .Cols(nRc).Format = "0"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                If Not SearchColumns("IGST_ALID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "IGST_ALID")
                                    .Cols(nRc).Name = "IGST_ALID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    .Cols(nRc).Format = "0"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If


                                If Not SearchColumns("CGST_ACID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "CGST_ACID")
                                    .Cols(nRc).Name = "CGST_ACID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    .Cols(nRc).Format = "0"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                If Not SearchColumns("CGST_ALID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "CGST_ALID")
                                    .Cols(nRc).Name = "CGST_ALID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    .Cols(nRc).Format = "0"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If


                                If Not SearchColumns("GST_CESS_ALID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "GST_CESS_ALID")
                                    .Cols(nRc).Name = "GST_CESS_ALID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    .Cols(nRc).Format = "0"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                If Not SearchColumns("GST_CESS_ACID") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "GST_CESS_ACID")
                                    .Cols(nRc).Name = "GST_CESS_ACID"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    .Cols(nRc).Format = "0"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                ' The KFC_ALID and KFC_ACID columns are added only when state_code
                                ' is 32. For every other state code those names do not exist in
                                ' either grid.
                                If state_code = 32 Then
                                    If Not SearchColumns("KFC_ALID") Then
                                        .Cols.Count = .Cols.Count + 1
                                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                        nRc = nRc + 1
                                        .SetData(0, nRc, "KFC_ALID")
                                        .Cols(nRc).Name = "KFC_ALID"
                                        .Cols(nRc).Visible = False
                                        .Cols(nRc).DataType = GetType(Integer)
                                        .Cols(nRc).Format = "0"

                                        flx_ETotals.SetData(0, nRc, "")
                                        flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                        flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                    End If

                                    If Not SearchColumns("KFC_ACID") Then
                                        .Cols.Count = .Cols.Count + 1
                                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                        nRc = nRc + 1
                                        .SetData(0, nRc, "KFC_ACID")
                                        .Cols(nRc).Name = "KFC_ACID"
                                        .Cols(nRc).Visible = False
                                        .Cols(nRc).DataType = GetType(Integer)
                                        .Cols(nRc).Format = "0"

                                        flx_ETotals.SetData(0, nRc, "")
                                        flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                        flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                    End If
                                End If


                                ' CCD is added whatever the state code, so its index shifts with
                                ' the optional blocks above. With the catalogue option "1",
                                ' state_code 32 and none of these names in the template, four more
                                ' columns come before CCD than with both options off.
                                If Not SearchColumns("CCD") Then
                                    .Cols.Count = .Cols.Count + 1
                                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                                    nRc = nRc + 1
                                    .SetData(0, nRc, "CCD")
                                    .Cols(nRc).Name = "CCD"
                                    .Cols(nRc).Visible = False
                                    .Cols(nRc).DataType = GetType(Integer)
                                    .Cols(nRc).Format = "0"

                                    flx_ETotals.SetData(0, nRc, "")
                                    flx_ETotals.Cols(nRc).Name = .Cols(nRc).Name
                                    flx_ETotals.Cols(nRc).Visible = .Cols(nRc).Visible
                                End If

                                ' Editors are assigned only when barcode entry is off. DESC1 is
                                ' looked up by name, so the DEFAULT and ITEM AND DESIGN lister
                                ' types rely on the template defining that column. The text editor
                                ' is attached only when the column does not carry the read-only
                                ' _bckColor.
                                If Not BARCODE_ENTRY Then
                                    ' Trimming and upper-casing make " code list " and "CODE LIST"
                                    ' select the same case. Any other lister type, including
                                    ' "DESIGN", matches no case, and nothing is attached here.
                                    Select Case LISTERTYPE.Trim.ToUpper

                                        Case "DEFAULT", "ITEM AND DESIGN"
                                            'grid Settings condidering edit Entry mode.
                                            If .Cols("DESC1").StyleDisplay.BackColor <> _bckColor Then
                                                ' When DESC1 is not marked read-only, txt_GrdEditor
                                                ' becomes its cell editor, so editing that column
                                                ' goes through that control rather than the grid's
                                                ' built-in editor.
                                                If Not BARCODE_ENTRY Then .Cols("DESC1").Editor = txt_GrdEditor
                                            End If
                                            If Not BARCODE_ENTRY Then
                                                If .Cols("desc1").StyleDisplay.BackColor <> _bckColor Then
                                                    .Cols("desc1").Editor = txt_GrdEditor
                                                End If
                                            Else
                                                If .Cols("itcode").StyleDisplay.BackColor <> _bckColor Then
                                                    .Cols("itcode").Editor = txt_GrdEditor
                                                End If
                                            End If
                                        ' CODE LIST sets up the item code list instead of
                                        ' attaching the text editor.
                                        Case "CODE LIST"
                                            ' No text editor is attached for CODE LIST on this
                                            ' path.
                                            SetItemCodeList()
                                    End Select
                                End If

                                ' Batch listing turns on only when all three of BATCHNO, EXP_MNT
                                ' and EXP_YEAR are present. If any one is missing, it stays off.
                                If SearchColumns("BATCHNO") And SearchColumns("EXP_MNT") And SearchColumns("EXP_YEAR") Then
                                    ' And does not short-circuit, so all three SearchColumns calls
                                    ' run before the result is stored in _BATCHLIST.
                                    _BATCHLIST = True
                                Else
                                    _BATCHLIST = False
                                End If
                                ' In edit mode no starter row is added here. Only a new entry gets
                                ' the first row.
                                If Not EditMode Then
                                    .Rows.Add()
                                    ' Row 1 is the first row below caption row 0, which the column
                                    ' loop wrote into. The serial number is the text "01.", kept
                                    ' as written because SrNo is a String column.
                                    .SetData(1, "SrNo", "01.")
                                    ' TAKA is found by name whether the template defined it or the
                                    ' hidden block above added it. The first row gets 1.
                                    .SetData(1, "TAKA", 1)
                                End If

                                ' This matches the BLOCK_ENTRY_GRD rule above: any nature other
                                ' than "DEFAULT" also sets up the taka grid.
                                If EPT_NATURE <> "DEFAULT" Then
                                    ' SetTakaGrd runs after the starter row exists and before
                                    ' SetSubGrds.
                                    SetTakaGrd()
                                End If

                                ' LISTERTYPE is compared here as stored, trimmed only. The Select
                                ' above compares an upper-cased copy.
                                If LISTERTYPE = "DESIGN" Then
                                    ' SetDesignList runs inside the grid setup, before SetSubGrds
                                    ' and the ITEMSRNO and UNITS steps.
                                    SetDesignList()
                                End If

                            End With

                            ' This is called only after flx_Entry has its full set of columns and
                            ' its first row.
                            SetSubGrds()

                            ' ColIndx is reused for both lookups below.
                            Dim ColIndx As Integer = 0
                            ' FindColumn returns a negative index when the column is absent, so
                            ' the combo and unit setup run only for templates that define those
                            ' columns.
                            ColIndx = FindColumn("ITEMSRNO")
                            If ColIndx >= 0 Then
                                ' In FlexGrid, a ComboList of "..." shows an ellipsis button in
                                ' the cell instead of a drop-down list.
                                flx_Entry.Cols(ColIndx).ComboList = "..."
                            End If
                            ColIndx = FindColumn("UNITS")
                            ' SetUnitList receives the UNITS column index that FindColumn
                            ' returned, not the column name.
                            If ColIndx >= 0 Then _
                            SetUnitList(ColIndx)

                            ' This is set only after every step has finished. An exception at any
                            ' earlier point leaves the result False.
                            SetEntryPad = True
                        Catch ex As Exception
                            ' Failures are reported with the method name and not rethrown. Column
                            ' counts already changed stay as they are, so the grids may be left
                            ' part-built.
                            Exceptions(ex.Message, "SetEntryPad")
                        Finally
                            ' The DataSet is disposed on both the success path and the exception
                            ' path.
                            EPTDSet.Dispose()
                            ' Clears the row variable used by the column loop, on success and
                            ' failure alike.
                            EPTDtblRow = Nothing
                        End Try
                    Else
                        ' When the template has no columns, the header flags read above and the
                        ' cmbCat state have already been applied, even though the function returns
                        ' False.
                        MessageBox.Show("Invalid Entry Pad Template reference. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    End If
                End With
            End With
        End With

    End Function


End Class
