' Builds the order-entry grid flx_Entry and its matching totals grid flx_ETotals from the Entry
' Pad Template named by EPT_ID. It first reads the template's master row to set the form-level
' entry flags and the lister type. It then reads the template's column definitions and lays out
' the grid: a serial-number column, one column per definition, a hidden ITEMCODE column, and then
' helper columns that are added only when SearchColumns reports them missing. flx_ETotals is kept
' column-for-column aligned with flx_Entry, so a total at any index belongs to the same field.
' After layout it attaches the text editor, calls SetWriteOff and then InsertNewRowAtLast, and
' returns True; an empty lookup or an exception returns False.
Imports MySql.Data.MySqlClient

Partial Public Class sorderform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when both template lookups return rows and the whole layout finishes
    ''' without an exception; every other path shows a message or reports the error and returns
    ''' False.
    ''' </summary>
    Private Function SetEntryPad() As Boolean ' Entry Pad Method
        SetEntryPad = False
        Dim fdt As New DataTable

        ' col is the index of the grid column being set up. It starts at 0 for the serial-number
        ' column and finishes on the last column appended.
        Dim col As Integer = 0
        Try
            fdt = Services.GetEPTMasterEntries(EPT_ID, CONN)
            If fdt.Rows.Count = 0 Then ' Entry Pad Template reference does not exist..!
                MessageBox.Show("Entry Pad Template reference does not exist." & vbCrLf & "The EPT has been removed or Invalid." & vbCrLf & "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' Each master row overwrites the flags, so if several rows come back the last one
                ' wins. A flag is True only when its field equals "1"; any other value gives
                ' False.
                For Each rw As DataRow In fdt.Rows
                    REPEAT_PARTY_ACCOUNT = IIf(rw("rep_party_ac") = "1", True, False)
                    ROUNDOFF_NET_AMT = IIf(rw("rndoff_net") = "1", True, False)
                    BARCODE_ENTRY = IIf(rw("barcode") = "1", True, False)
                    PARTY_WISE_ITEM = IIf(rw("Partywise_item") = "1", True, False)
                    MERGE_SIMILAR_ENTRIES = IIf(rw("mergerow") = "1", True, False)
                    ' The group caption follows the party-wise item flag.
                    If PARTY_WISE_ITEM Then
                        gp_rlevels.Text = "Purchase Order"
                    Else
                        gp_rlevels.Text = "P.O/Rate Levels"
                    End If

                    LISTERTYPE = rw("itmlistertype").ToString.Trim
                Next

                ' The master table is reset before fdt is reused for the column definitions;
                ' Finally disposes only the table fdt holds last.
                fdt.Reset()
                fdt = Services.GetEPTemplateData(EPT_ID, CONN).Tables(0)

                ' With no column definitions the grid is left as it was, a warning is shown and
                ' False is returned.
                If fdt.Rows.Count > 0 Then
                    With flx_Entry
                        ' Redraw is turned off while many columns change. It is switched back on
                        ' at the end, and also in Catch, so an error does not leave the grid
                        ' frozen.
                        .Redraw = False

                        ' Only header row 0, which holds the captions, is kept. The column count
                        ' is the definitions plus one: for example, 6 definitions give 7 columns,
                        ' with Sr.No at index 0 and template columns at 1 to 6.
                        .Rows.Count = 1
                        .Cols.Count = fdt.Rows.Count + 1

                        .Item(0, col) = "Sr.No"
                        .Cols(col).Name = "SrNo"
                        .Cols(col).DataType = GetType(System.String)
                        .Cols(col).Width = 45

                        ' The totals grid gets the same column count so that each index means the
                        ' same field in both grids.
                        flx_ETotals.Cols.Count = .Cols.Count
                        flx_ETotals.Item(0, col) = ""
                        flx_ETotals.Cols(col).Name = .Cols(col).Name
                        flx_ETotals.Cols(col).Width = 45


                        col = col + 1

                        For Each rw As DataRow In fdt.Rows
                            ' The caption is converted to proper case, so "ITEM NAME" becomes
                            ' "Item Name".
                            .Item(0, col) = StrConv(rw("ColText"), VbStrConv.ProperCase)
                            .Cols(col).Name = rw("ColDBField")
                            flx_ETotals.Cols(col).Name = rw("ColDBField")

                            ' Six template settings are packed into one pipe-separated string in a
                            ' fixed order: TrnasID, Editable, ShowSum, ColFormula, ShowInBill,
                            ' skip. Any reader must split on "|" in that same order, and a "|"
                            ' inside ColFormula would shift the later fields.
                            .Cols(col).UserData = rw("TrnasID") & "|" & rw("Editable") & "|" & rw("ShowSum") & "|" & rw("ColFormula") & "|" & rw("ShowInBill") & "|" & rw("skip")

                            ' A screen width from 800 to 999 uses ColWidth_800. Every other width,
                            ' including below 800, uses ColWidth_Other. Both grids get the same
                            ' width so their columns line up.
                            If SCREEN_WIDTH >= 800 And SCREEN_WIDTH < 1000 Then
                                .Cols(col).Width = CInt(rw("ColWidth_800"))
                                flx_ETotals.Cols(col).Width = CInt(rw("ColWidth_800"))
                            Else
                                .Cols(col).Width = CInt(rw("ColWidth_Other"))
                                flx_ETotals.Cols(col).Width = CInt(rw("ColWidth_Other"))
                            End If

                            ' Read-only columns are painted with _BCKCOLOR. The desc1 check
                            ' further down relies on this colour to tell whether desc1 is
                            ' editable.
                            If rw("Editable") = "0" Then
                                .Cols(col).StyleNew.BackColor = _BCKCOLOR
                                .Cols(col).StyleNew.ForeColor = Color.Black
                            End If

                            ' The combo list is looked up by the column's field name and attached
                            ' to that named column.
                            If rw("colcombo") = "1" Then
                                .Cols.Item(rw("ColDBField")).ComboList = GetColCmbList(rw("ColDBField"))
                            End If

                            ' The same data type and decimal count are applied to both grids, so
                            ' totals are formatted like the entries above them.
                            SetGrdColDataType(flx_Entry, col, rw("ColDataType"), Integer.Parse(rw("decimals").ToString))
                            SetGrdColDataType(flx_ETotals, col, rw("ColDataType"), Integer.Parse(rw("decimals").ToString))

                            col = col + 1
                        Next

                        ' ITEMCODE is appended without checking the template. The loop's last
                        ' increment already left col one past the final template column, so col is
                        ' not advanced here, unlike in the blocks below.
                        .Cols.Count += 1
                        flx_ETotals.Cols.Count += 1
                        .Item(0, col) = "ITEMCODE"
                        .Cols(col).Name = "ITEMCODE"
                        .Cols(col).Visible = False

                        flx_ETotals.Item(0, col) = ""
                        flx_ETotals.Cols(col).Name = flx_Entry.Cols(col).Name
                        flx_ETotals.Cols(col).Visible = flx_Entry.Cols(col).Visible


                        ' Each block below appends one column to both grids only when
                        ' SearchColumns returns False. It advances col, sets the header, name and
                        ' type on flx_Entry, and copies the name and visibility onto flx_ETotals.
                        If Not SearchColumns("ITCODE") Then
                            .Cols.Count += 1 : flx_ETotals.Cols.Count += 1
                            col = col + 1
                            .Item(0, col) = "CODE"
                            .Cols(col).Name = "ITCODE"
                            ' The item-code column is shown only when barcode entry is on.
                            .Cols(col).Visible = BARCODE_ENTRY
                            .Cols(col).DataType = GetType(System.String)

                            flx_ETotals.Item(0, col) = ""
                            flx_ETotals.Cols(col).Name = flx_Entry.Cols(col).Name
                            flx_ETotals.Cols(col).Visible = flx_Entry.Cols(col).Visible
                        End If

                        If Not SearchColumns("ACITEMRATE") Then
                            .Cols.Count += 1 : flx_ETotals.Cols.Count += 1
                            col = col + 1
                            .Item(0, col) = "ACTUL RATE"
                            .Cols(col).Name = "ACITEMRATE"
                            .Cols(col).Visible = False
                            .Cols(col).DataType = GetType(System.Double) : .Cols(col).Format = "0.000"
                            ' Numeric helper columns start their total cell at 0, while text
                            ' columns use an empty string.
                            flx_ETotals.Item(0, col) = 0
                            flx_ETotals.Cols(col).Name = flx_Entry.Cols(col).Name
                            flx_ETotals.Cols(col).Visible = flx_Entry.Cols(col).Visible
                        End If

                        If Not SearchColumns("PACK") Then
                            .Cols.Count += 1 : flx_ETotals.Cols.Count += 1
                            col = col + 1
                            .Item(0, col) = "PACK"
                            .Cols(col).Name = "PACK"
                            .Cols(col).Visible = False
                            .Cols(col).DataType = GetType(System.Int32)

                            flx_ETotals.Item(0, col) = ""
                            flx_ETotals.Cols(col).Name = flx_Entry.Cols(col).Name
                            flx_ETotals.Cols(col).Visible = flx_Entry.Cols(col).Visible
                        End If


                        ' This holds the design-number id, stored as an integer.
                        If Not SearchColumns("ITEM_DSGNNO_ID") Then
                            .Cols.Count += 1 : flx_ETotals.Cols.Count += 1
                            col = col + 1
                            .Item(0, col) = "ITEM_DSGNNO_ID"
                            .Cols(col).Name = "ITEM_DSGNNO_ID"
                            .Cols(col).Visible = False
                            .Cols(col).DataType = GetType(System.Int32)

                            flx_ETotals.Item(0, col) = ""
                            flx_ETotals.Cols(col).Name = flx_Entry.Cols(col).Name
                            flx_ETotals.Cols(col).Visible = flx_Entry.Cols(col).Visible
                        End If

                        If Not SearchColumns("DESG") Then
                            .Cols.Count += 1 : flx_ETotals.Cols.Count += 1
                            col = col + 1
                            .Item(0, col) = "DESG"
                            .Cols(col).Name = "DESG"
                            .Cols(col).Visible = False
                            .Cols(col).DataType = GetType(System.String)

                            flx_ETotals.Item(0, col) = ""
                            flx_ETotals.Cols(col).Name = flx_Entry.Cols(col).Name
                            flx_ETotals.Cols(col).Visible = flx_Entry.Cols(col).Visible
                        End If

                        ' The VAT percentage is kept with three decimals, like the actual rate.
                        If Not SearchColumns("VATPERCENTAGE") Then
                            .Cols.Count += 1 : flx_ETotals.Cols.Count += 1
                            col = col + 1
                            .Item(0, col) = "VAT%"
                            .Cols(col).Name = "VATPERCENTAGE"
                            .Cols(col).Visible = False
                            .Cols(col).DataType = GetType(System.Double) : .Cols(col).Format = "0.000"
                            flx_ETotals.Item(0, col) = 0
                            flx_ETotals.Cols(col).Name = flx_Entry.Cols(col).Name
                            flx_ETotals.Cols(col).Visible = flx_Entry.Cols(col).Visible
                        End If

                        If Not SearchColumns("GRPNAME") Then
                            .Cols.Count += 1 : flx_ETotals.Cols.Count += 1
                            col = col + 1
                            .Item(0, col) = "GRPNAME"
                            .Cols(col).Name = "GRPNAME"
                            .Cols(col).Visible = False
                            .Cols(col).DataType = GetType(System.String)

                            flx_ETotals.Item(0, col) = ""
                            flx_ETotals.Cols(col).Name = flx_Entry.Cols(col).Name
                            flx_ETotals.Cols(col).Visible = flx_Entry.Cols(col).Visible
                        End If

                        If Not SearchColumns("QNAME") Then
                            .Cols.Count += 1 : flx_ETotals.Cols.Count += 1
                            col = col + 1
                            .Item(0, col) = "QNAME"
                            .Cols(col).Name = "QNAME"
                            .Cols(col).Visible = False
                            .Cols(col).DataType = GetType(System.String)

                            flx_ETotals.Item(0, col) = ""
                            flx_ETotals.Cols(col).Name = flx_Entry.Cols(col).Name
                            flx_ETotals.Cols(col).Visible = flx_Entry.Cols(col).Visible
                        End If

                        If Not SearchColumns("DESIGN_IMG") Then
                            .Cols.Count += 1 : flx_ETotals.Cols.Count += 1
                            col = col + 1
                            .Item(0, col) = "DESIGN_IMG"
                            .Cols(col).Name = "DESIGN_IMG"
                            .Cols(col).Visible = False
                            .Cols(col).DataType = GetType(System.String)

                            flx_ETotals.Item(0, col) = ""
                            flx_ETotals.Cols(col).Name = flx_Entry.Cols(col).Name
                            flx_ETotals.Cols(col).Visible = flx_Entry.Cols(col).Visible
                        End If

                        ' This column uses the compound assignment col += 1, which behaves the
                        ' same as col = col + 1 above. It is formatted as a whole number.
                        If Not SearchColumns("GST_SGR") Then
                            .Cols.Count += 1 : flx_ETotals.Cols.Count += 1
                            col += 1
                            .Item(0, col) = "GST_SGR"
                            .Cols(col).Name = "GST_SGR"
                            .Cols(col).Visible = False
                            .Cols(col).DataType = GetType(System.Int32) : .Cols(col).Format = "0"
                            flx_ETotals.Item(0, col) = ""
                            flx_ETotals.Cols(col).Name = flx_Entry.Cols(col).Name
                            flx_ETotals.Cols(col).Visible = flx_Entry.Cols(col).Visible
                        End If
                        ' Repainting resumes only after every column exists in both grids.
                        .Redraw = True
                    End With

                    ' Without barcode entry, the text editor goes on itcode if that column exists
                    ' and is visible, and on desc1 otherwise. If there is no itcode column, desc1
                    ' gets the editor only when its back colour differs from _BCKCOLOR, meaning
                    ' the template did not mark it read-only.
                    If Not BARCODE_ENTRY Then
                        If FindColumn("itcode") Then
                            If flx_Entry.Cols("itcode").Visible = True Then
                                flx_Entry.Cols("itcode").Editor = txt_GrdEditor
                            Else
                                flx_Entry.Cols("desc1").Editor = txt_GrdEditor
                            End If
                        Else
                            If flx_Entry.Cols("desc1").Style.BackColor <> _BCKCOLOR Then
                                flx_Entry.Cols("desc1").Editor = txt_GrdEditor
                            End If
                        End If
                    End If

                    ' These two calls run only after the layout is final. When they run, the grid
                    ' holds just its header row.
                    SetWriteOff()
                    InsertNewRowAtLast()
                    SetEntryPad = True
                Else
                    ' This is reached when the template exists but defines no columns.
                    MessageBox.Show("There is no entry field referred.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    SetEntryPad = False
                End If
            End If
        Catch ex As Exception
            ' Redraw is restored before the error is passed to Exceptions with the method name, so
            ' the grid stays usable after a failure.
            SetEntryPad = False
            flx_Entry.Redraw = True
            Exceptions(ex.Message, "SetEntryPad")
        Finally
            ' Finally disposes whichever table fdt holds, on success, on a warning and after an
            ' exception alike.
            fdt.Dispose()
        End Try
    End Function

End Class
