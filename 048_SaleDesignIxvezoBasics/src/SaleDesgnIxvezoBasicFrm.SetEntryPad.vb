' Turns an Entry Pad Template into the column layout of the entry grid flx_Entry and its totals
' grid flx_ETotals. The template's master row sets the shared entry-mode flags. Its column rows
' then become one grid column each, after a leading Sr.No column. After that, hidden working
' columns are appended, each only when SearchColumns reports that name absent, so a template that
' already defines one keeps its own version. Both grids are grown in step and given the same
' column names, so a column index means the same field in each. The function returns True only
' when the whole layout was built, and in non-edit mode it also adds the first entry row.
Imports System.Data.OleDb
Imports ELTAVOServices.Services
Imports ELTAVODev
Imports ELTAVODev.TextFilesIO
Imports ELTAVODev.mdlData
Imports ELTAVODev.mdlCatalogue
Imports ELTAVODev.mdlItem
Imports ELTAVODev.mdlMenu
Imports ELTAVODev.mdlStyle
Imports ELTAVODev.mdlWork
Imports ELTAVODev.modGlobal
Imports ELTAVODev.mdlItemRate
Imports ELTAVODev.Data

Partial Public Class SaleDesgnIxvezoBasicFrm
    Inherits System.Windows.Forms.Form

    Private Function SetEntryPad(EPadTemplateID As Integer) As Boolean
        ' Starts as False so every early exit, and any exception caught below, reports failure to
        ' the caller.
        SetEntryPad = False
        Dim dtEPT As New DataTable
        dtEPT = GetEPTMasterEntries(EPadTemplateID, conn)
        ' When the template has no master row, the user is told to pick another template, and the
        ' grids are left untouched.
        If dtEPT.Rows.Count <= 0 Then
            MessageBox.Show("Entry Pad Template reference does not exist." & vbCrLf &
                            "The EPT has been removed or Invalid." & vbCrLf &
                            "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Function
        Else
            ' If several master rows come back, each one overwrites the flags, so the last row
            ' wins.
            For Each dtRow As DataRow In dtEPT.Rows
                ' Only the exact value "1" turns a flag on. "0", any other text and a blank value
                ' all give False, so the flag ends up False rather than keeping the value of a
                ' previous template.
                ALLOW_DESPATCH_DETAILS = IIf(dtRow.Item("desp") = "1", True, False)
                BARCODE_ENTRY = IIf(dtRow.Item("barcode") = "1", True, False)
                MERGE_SIMILAR_ENTRIES = IIf(dtRow.Item("mergerow") = "1", True, False)
                SINGLE_ACCOUNT_POSTING = IIf(dtRow.Item("singlePost") = "1", True, False)
                PARTYWISE_ITEMS = IIf(dtRow.Item("Partywise_item") = "1", True, False)
                ACCOUNT_AUTO_CASTING = IIf(dtRow.Item("autocating") = "1", True, False)
                REPEAT_PARTY_ACCOUNT = IIf(dtRow.Item("rep_party_ac") = "1", True, False)
                ROUNDOFF_NET_AMT = IIf(dtRow.Item("rndoff_net") = "1", True, False)
            Next
            dtEPT.Dispose()

            ' Tables(0) of this set holds the column definitions, one row per template column, in
            ' the order they are shown.
            Dim dsEPTEntries As DataSet = GetEPTemplateData(EPadTemplateID, conn)
            Dim ColCnt As Integer = 0
            Dim TrCol As DataTable
            Dim TrRow As DataRow
            ' The "NonEditable" style is added on each call. Its colours are set only once the
            ' template is known to have columns.
            Dim objParty As C1.Win.C1FlexGrid.CellStyle = flx_Entry.Styles.Add("NonEditable")

            TrCol = dsEPTEntries.Tables(0)
            If TrCol.Rows.Count > 0 Then
                objParty.BackColor = _bckColor
                objParty.ForeColor = Color.Black
            Else
                MessageBox.Show("Invalid Entry Pad Template reference. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If
            Try
                ColCnt = 0
                ' The count is template rows plus one for Sr.No. For example, 6 template rows give
                ' 7 columns: index 0 is SrNo and indexes 1 to 6 are the template columns. Row 0 of
                ' each grid is the header row.
                flx_Entry.Cols.Count = TrCol.Rows.Count + 1 'Extra for IRnos. SrNo Adds 1 col
                ' The totals grid must have exactly as many columns as the entry grid, so that a
                ' total sits under its own column.
                flx_ETotals.Cols.Count = flx_Entry.Cols.Count
                'Set the Entry heading
                flx_Entry.Item(0, ColCnt) = "Sr.No"
                flx_Entry.Cols(ColCnt).Name = "SrNo"
                flx_ETotals.Item(0, ColCnt) = ""
                flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                ' From here on, ColCnt is the index of the next column to fill. The loop
                ' increments it after each template row.
                ColCnt = ColCnt + 1 'Add 1 for SrNo.increment maunally
                For Each TrRow In TrCol.Rows
                    flx_Entry.Item(0, ColCnt) = StrConv(TrRow.Item("ColText"), VbStrConv.ProperCase)
                    ' Later code finds columns by these ColDBField names, for example "DESG" below
                    ' and the SearchColumns checks.
                    flx_Entry.Cols(ColCnt).Name = TrRow.Item("ColDBField")
                    flx_ETotals.Cols(ColCnt).Name = TrRow.Item("ColDBField")
                    ' Packs five template fields into one pipe-separated string in a fixed order:
                    ' TrnasID, Editable, ShowSum, ColFormula, ShowInBill. Code reading it splits
                    ' by position, so this order must not change.
                    flx_Entry.Cols(ColCnt).UserData = TrRow.Item("TrnasID") & "|" & TrRow.Item("Editable") & "|" & TrRow.Item("ShowSum") & "|" & TrRow.Item("ColFormula") & "|" & TrRow.Item("ShowInBill")


                    ' Only widths from 800 up to 999 use ColWidth_800. Anything below 800, and
                    ' 1000 or more, uses ColWidth_Other.
                    If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                        flx_Entry.Cols(ColCnt).Width = TrRow.Item("ColWidth_800")
                        flx_ETotals.Cols(ColCnt).Width = TrRow.Item("ColWidth_800")
                    Else
                        flx_Entry.Cols(ColCnt).Width = TrRow.Item("ColWidth_Other")
                        flx_ETotals.Cols(ColCnt).Width = TrRow.Item("ColWidth_Other")
                    End If

                    ' A read-only column gets the NonEditable style and no combo list. A combo
                    ' list is only attached to editable columns flagged with colcombo "1".
                    If TrRow.Item("Editable") = "0" Then
                        flx_Entry.Cols(ColCnt).Style = objParty
                    ElseIf TrRow.Item("colcombo") = "1" Then
                        flx_Entry.Cols(TrRow.Item("ColDBField")).ComboList = GetColCmbList(TrRow.Item("ColDBField"))
                    End If

                    ' Integer.Parse throws on a blank or non-numeric decimals value. That
                    ' exception is caught below, so SetEntryPad returns False.
                    SetGrdColDataType(flx_Entry, ColCnt, TrRow.Item("ColDataType"), Integer.Parse(TrRow.Item("decimals").ToString))
                    SetGrdColDataType(flx_ETotals, ColCnt, TrRow.Item("ColDataType"), Integer.Parse(TrRow.Item("decimals").ToString))
                    ColCnt = ColCnt + 1
                Next
                ' After the loop, ColCnt equals the old column count. Growing the grids by one
                ' makes ColCnt the index of the new ITEMCODE column, without incrementing ColCnt
                ' first.
                flx_Entry.Cols.Count += 1
                flx_ETotals.Cols.Count += 1

                ' ITEMCODE is always added and hidden, with no SearchColumns check, unlike the
                ' columns that follow.
                flx_Entry.Item(0, ColCnt) = "ITEMCODE"
                flx_Entry.Cols(ColCnt).Name = "ITEMCODE"
                flx_Entry.Cols(ColCnt).Visible = False

                flx_ETotals.Item(0, ColCnt) = ""
                flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                flx_ETotals.Cols(ColCnt).Visible = flx_Entry.Cols(ColCnt).Visible

                ' Each optional block grows both grids first and then moves ColCnt onto the new
                ' last index before writing the header, name, visibility and type. Keep this order
                ' if you add another block.
                If Not SearchColumns("RATEINCVAT") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColCnt = ColCnt + 1
                    flx_Entry.Item(0, ColCnt) = "INC. VAT"
                    flx_Entry.Cols(ColCnt).Name = "RATEINCVAT"
                    flx_Entry.Cols(ColCnt).Visible = False
                    ' A Boolean column, so the grid treats the cells as true or false values.
                    flx_Entry.Cols(ColCnt).DataType = GetType(Boolean)

                    flx_ETotals.Item(0, ColCnt) = ""
                    flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                    flx_ETotals.Cols(ColCnt).Visible = flx_Entry.Cols(ColCnt).Visible
                End If

                If Not SearchColumns("VATPERCENTAGE") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColCnt = ColCnt + 1
                    flx_Entry.Item(0, ColCnt) = "VAT%"
                    flx_Entry.Cols(ColCnt).Name = "VATPERCENTAGE"
                    flx_Entry.Cols(ColCnt).Visible = False
                    flx_Entry.Cols(ColCnt).DataType = GetType(Double)
                    flx_Entry.Cols(ColCnt).Format = "0.000"

                    ' The totals header here is numeric 0 rather than an empty string, as it is
                    ' for ACITEMRATE below.
                    flx_ETotals.Item(0, ColCnt) = 0
                    flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                    flx_ETotals.Cols(ColCnt).Visible = flx_Entry.Cols(ColCnt).Visible
                End If

                If Not SearchColumns("ACITEMRATE") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColCnt = ColCnt + 1
                    flx_Entry.Item(0, ColCnt) = "ACTUL RATE"
                    flx_Entry.Cols(ColCnt).Name = "ACITEMRATE"
                    flx_Entry.Cols(ColCnt).Visible = False
                    flx_Entry.Cols(ColCnt).DataType = GetType(Double)
                    flx_Entry.Cols(ColCnt).Format = "0.000"

                    flx_ETotals.Item(0, ColCnt) = 0
                    flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                    flx_ETotals.Cols(ColCnt).Visible = flx_Entry.Cols(ColCnt).Visible
                End If

                If Not SearchColumns("ITCODE") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColCnt = ColCnt + 1
                    flx_Entry.Item(0, ColCnt) = "CODE"
                    flx_Entry.Cols(ColCnt).Name = "ITCODE"
                    flx_Entry.Cols(ColCnt).Visible = False
                    flx_Entry.Cols(ColCnt).DataType = GetType(String)

                    flx_ETotals.Item(0, ColCnt) = ""
                    flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                    flx_ETotals.Cols(ColCnt).Visible = flx_Entry.Cols(ColCnt).Visible
                End If

                If Not SearchColumns("PACK") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColCnt = ColCnt + 1
                    flx_Entry.Item(0, ColCnt) = "PACK"
                    flx_Entry.Cols(ColCnt).Name = "PACK"
                    flx_Entry.Cols(ColCnt).Visible = False
                    ' PACK is typed Int32, while KIND, CAL_BILL_AMT and POST below are strings.
                    flx_Entry.Cols(ColCnt).DataType = GetType(Int32)

                    flx_ETotals.Item(0, ColCnt) = ""
                    flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                    flx_ETotals.Cols(ColCnt).Visible = flx_Entry.Cols(ColCnt).Visible
                End If

                If Not SearchColumns("KIND") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColCnt = ColCnt + 1
                    flx_Entry.Item(0, ColCnt) = "KIND"
                    flx_Entry.Cols(ColCnt).Name = "KIND"
                    flx_Entry.Cols(ColCnt).Visible = False
                    flx_Entry.Cols(ColCnt).DataType = GetType(String)

                    flx_ETotals.Item(0, ColCnt) = ""
                    flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                    flx_ETotals.Cols(ColCnt).Visible = flx_Entry.Cols(ColCnt).Visible
                End If
                If Not SearchColumns("CAL_BILL_AMT") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColCnt = ColCnt + 1
                    flx_Entry.Item(0, ColCnt) = "CAL_BILL_AMT"
                    flx_Entry.Cols(ColCnt).Name = "CAL_BILL_AMT"
                    flx_Entry.Cols(ColCnt).Visible = False
                    flx_Entry.Cols(ColCnt).DataType = GetType(String)

                    flx_ETotals.Item(0, ColCnt) = ""
                    flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                    flx_ETotals.Cols(ColCnt).Visible = flx_Entry.Cols(ColCnt).Visible
                End If

                If Not SearchColumns("POST") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColCnt = ColCnt + 1
                    flx_Entry.Item(0, ColCnt) = "POST"
                    flx_Entry.Cols(ColCnt).Name = "POST"
                    flx_Entry.Cols(ColCnt).Visible = False
                    flx_Entry.Cols(ColCnt).DataType = GetType(String)

                    flx_ETotals.Item(0, ColCnt) = ""
                    flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                    flx_ETotals.Cols(ColCnt).Visible = flx_Entry.Cols(ColCnt).Visible
                End If

                ' Of this group, AL_ID, AL_AC_ID, AL_DESC and DESIGN_ID are typed Integer.
                ' DESIGN_IMG is a string.
                If Not SearchColumns("AL_ID") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColCnt = ColCnt + 1
                    flx_Entry.Item(0, ColCnt) = "AL_ID"
                    flx_Entry.Cols(ColCnt).Name = "AL_ID"
                    flx_Entry.Cols(ColCnt).Visible = False
                    flx_Entry.Cols(ColCnt).DataType = GetType(Integer)

                    flx_ETotals.Item(0, ColCnt) = ""
                    flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                    flx_ETotals.Cols(ColCnt).Visible = flx_Entry.Cols(ColCnt).Visible
                End If
                If Not SearchColumns("AL_AC_ID") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColCnt = ColCnt + 1
                    flx_Entry.Item(0, ColCnt) = "AL_AC_ID"
                    flx_Entry.Cols(ColCnt).Name = "AL_AC_ID"
                    flx_Entry.Cols(ColCnt).Visible = False
                    flx_Entry.Cols(ColCnt).DataType = GetType(Integer)

                    flx_ETotals.Item(0, ColCnt) = ""
                    flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                    flx_ETotals.Cols(ColCnt).Visible = flx_Entry.Cols(ColCnt).Visible
                End If

                If Not SearchColumns("AL_DESC") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColCnt = ColCnt + 1
                    flx_Entry.Item(0, ColCnt) = "AL_DESC"
                    flx_Entry.Cols(ColCnt).Name = "AL_DESC"
                    flx_Entry.Cols(ColCnt).Visible = False
                    flx_Entry.Cols(ColCnt).DataType = GetType(Integer)

                    flx_ETotals.Item(0, ColCnt) = ""
                    flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                    flx_ETotals.Cols(ColCnt).Visible = flx_Entry.Cols(ColCnt).Visible
                End If

                If Not SearchColumns("DESIGN_ID") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColCnt = ColCnt + 1
                    flx_Entry.Item(0, ColCnt) = "DESIGN_ID"
                    flx_Entry.Cols(ColCnt).Name = "DESIGN_ID"
                    flx_Entry.Cols(ColCnt).Visible = False
                    flx_Entry.Cols(ColCnt).DataType = GetType(Integer)

                    flx_ETotals.Item(0, ColCnt) = ""
                    flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                    flx_ETotals.Cols(ColCnt).Visible = flx_Entry.Cols(ColCnt).Visible
                End If

                If Not SearchColumns("DESIGN_IMG") Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColCnt = ColCnt + 1
                    flx_Entry.Item(0, ColCnt) = "DESIGN_IMG"
                    flx_Entry.Cols(ColCnt).Name = "DESIGN_IMG"
                    flx_Entry.Cols(ColCnt).Visible = False
                    flx_Entry.Cols(ColCnt).DataType = GetType(String)

                    flx_ETotals.Item(0, ColCnt) = ""
                    flx_ETotals.Cols(ColCnt).Name = flx_Entry.Cols(ColCnt).Name
                    flx_ETotals.Cols(ColCnt).Visible = flx_Entry.Cols(ColCnt).Visible
                End If

                ' The template must define a column named "DESG". If it does not, this lookup
                ' throws, the exception is caught, and the function returns False. The text editor
                ' is attached only when the column's background differs from the NonEditable
                ' colour, which leaves read-only DESG columns without it.
                If CType(flx_Entry.Cols("DESG"), C1.Win.C1FlexGrid.Column).Style.BackColor <> objParty.BackColor Then CType(flx_Entry.Cols("DESG"), C1.Win.C1FlexGrid.Column).Editor = txt_GrdEditor
                ' In edit mode no blank row is added, presumably because rows are filled from
                ' existing data. Otherwise the first entry row is created and numbered "01." in
                ' the SrNo column.
                If EditMode = False Then
                    flx_Entry.Rows.Add()
                    flx_Entry.Item(1, "SrNo") = "01."
                End If
                ' Reached only after every column and the first row have been set up without an
                ' exception.
                SetEntryPad = True
            Catch ex As Exception
                ' Errors are reported by name through Exceptions and not rethrown, so callers see
                ' only the False result.
                Exceptions(ex.Message, "SetEntryPad")
            Finally
                ' The template data set is released whether building the layout succeeded or
                ' failed.
                dsEPTEntries.Dispose()
                TrCol = Nothing
                TrRow = Nothing
            End Try
        End If
    End Function


End Class
