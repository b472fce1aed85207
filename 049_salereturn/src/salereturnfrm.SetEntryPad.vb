' Builds the sale-return entry grid and its totals grid from a stored entry pad template, and
' copies the template's option flags into form-level fields that the rest of the form reads. The
' template master rows supply the flags and the entry style first. The template's column rows then
' define one grid column each, in row order, after a fixed serial-number column. A set of hidden
' helper columns is appended after that so other code can address them by name. flx_ETotals is
' kept column-for-column in step with flx_Entry, with matching counts, names and widths, and the
' Boolean result tells the caller whether the grid is usable.
Imports System.Data.Common
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports ExpressionEv
Imports ColumnCheckEx
Imports GARRETRA.Listers
Imports accountLister
Imports EPTEngineEv
Imports GARRETRA.Masters

Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the master lookup finds rows, the column table is not empty and every
    ''' column step finishes without an exception. Every other path shows a message or reports the
    ''' exception and returns False. After an exception the grids keep whatever columns had already
    ''' been set up.
    ''' </summary>
    Private Function SetEntryPad(ByVal EPadTemplateID As Integer) As Boolean
        Dim ReturnOK As Boolean = False
        Dim dtbleEPad As New DataTable
        ' Master settings for the template. With no rows the template id is treated as missing,
        ' and the method returns before touching either grid.
        dtbleEPad = GetEPTMasterEntries(EPadTemplateID, conn)
        If dtbleEPad.Rows.Count <= 0 Then
            MessageBox.Show("Entry Pad Template reference does not exist." & vbNewLine & "The EPT has been removed or Invalid." & vbNewLine & "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return ReturnOK
        End If
        ' Every row overwrites the same fields, so if the lookup returns several rows the last one
        ' decides each setting. The IIf flags become True only when the stored value equals "1";
        ' any other value, including "0", gives False.
        For Each drow As DataRow In dtbleEPad.Rows
            ALLOW_DESPATCH_DETAILS = IIf(drow.Item("desp") = "1", True, False)
            BARCODE_ENTRY = IIf(drow.Item("barcode") = "1", True, False)
            MERGE_SIMILAR_ENTRIES = IIf(drow.Item("mergerow") = "1", True, False)
            SINGLE_ACCOUNT_POSTING = IIf(drow.Item("singlePost") = "1", True, False)
            ACCOUNT_AUTO_CASTING = IIf(drow.Item("autocating") = "1", True, False)
            REPEAT_PARTY_ACCOUNT = IIf(drow.Item("rep_party_ac") = "1", True, False)
            ROUNDOFF_NET_AMT = IIf(drow.Item("rndoff_net") = "1", True, False)
            ' The posting mode depends on both the template row and the menu type in _mnuType, so
            ' the same template can post differently under different menus.
            AC_POSTING = validator.AccountPostingMode(drow, _mnuType)
            ' Lister type and entry style are stored trimmed; both are matched further down in
            ' this method.
            LISTERTYPE = drow.Item("itmlistertype").ToString.Trim
            ENTRY_STYLE = drow.Item("style").ToString.Trim
            ITEMWISE_VAT = IIf(drow.Item("itmwisevat") = "1", True, False)
            _ITEMWISE_GST = IIf(drow.Item("ITMGST") = "1", True, False)
            ' The two sublist modes are copied as stored, without conversion or trimming.
            SUBLISTMODE = drow.Item("TR_SALE_SUBLST_MODE")
            SUBLISTCALCULATIONMODE = drow.Item("TR_SALE_SUBLST_CAL_MODE")
            ' Val turns the stored text into a number, so "1" enables the option, while blank or
            ' non-numeric text yields 0 and disables it.
            AUTO_ADD_LESS = Val(drow.Item("CO_AUTO_ADDLESS")) = 1
            saveStateCodeInBill = Val(drow.Item("save_stcode")) = 1
        Next
        ' Only the "DESIGN SUBLIST" style changes EPT_STYLE_ENUM and creates a fresh design
        ' sublist table. Any other style leaves both as they were before the call, and the trimmed
        ' value must match this text exactly.
        Select Case ENTRY_STYLE
            Case "DESIGN SUBLIST"
                EPT_STYLE_ENUM = EnumEPTStyle.DesignSubList
                DTBLE_DSUBLIST = New DataTable

        End Select
        ' The master table is no longer needed once its settings have been copied into fields.
        dtbleEPad.Dispose()
        Dim dsetEPad As DataSet
        Dim dtbleEPTdata As DataTable
        Dim drowEPT As DataRow
        Dim ColIdx As Integer = 0
        ' Column definitions come from the first table of this data set, and each row describes
        ' one template column in display order.
        dsetEPad = GetEPTemplateData(EPadTemplateID, conn)


        ' The NonEditable style is registered before the row check, so it exists even when loading
        ' fails. Its colours are set only below, when the template has columns.
        Dim nstyle As CellStyle = flx_Entry.Styles.Add("NonEditable")
        dtbleEPTdata = dsetEPad.Tables(0)
        If dtbleEPTdata.Rows.Count > 0 Then

            ' NonEditable uses the same background as read-only template columns, with black text.
            nstyle.BackColor = _bckColor
            nstyle.ForeColor = Color.Black
            Try
                ColIdx = 0
                ' One column per template row plus column 0 for the serial number. The totals grid
                ' is sized to the same count so that index N refers to the same field in both
                ' grids.
                flx_Entry.Cols.Count = dtbleEPTdata.Rows.Count + 1
                flx_ETotals.Cols.Count = flx_Entry.Cols.Count
                ' Row 0 is the header row of the entry grid; the totals grid gets a blank caption
                ' in its header cell.
                flx_Entry(0, ColIdx) = "Sr.No"
                flx_Entry.Cols(ColIdx).Name = "SrNo"
                flx_ETotals(0, ColIdx) = ""
                flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name

                ColIdx += 1
                ' ColIdx enters this loop at 1 and leaves it one past the last template column.
                ' With three template rows it ends at 4 while Cols.Count is 4.
                For Each drowEPT In dtbleEPTdata.Rows
                    ' The caption is shown in proper case, so a stored "ITEM NAME" displays as
                    ' "Item Name", while the column itself is addressed by its database field
                    ' name.
                    flx_Entry(0, ColIdx) = StrConv(drowEPT.Item("ColText"), VbStrConv.ProperCase)
                    flx_Entry.Cols(ColIdx).Name = drowEPT.Item("ColDBField")
                    flx_ETotals.Cols(ColIdx).Name = drowEPT.Item("ColDBField")

                    ' Per-column settings are packed into UserData as five pipe-separated fields
                    ' in the fixed order TrnasID, Editable, ShowSum, ColFormula, ShowInBill. For
                    ' example, the result is "12|1|1||0" when the formula is empty. Anything that
                    ' splits this string on the pipe relies on that order and on no value
                    ' containing a pipe.
                    flx_Entry.Cols(ColIdx).UserData = (drowEPT.Item("TrnasID") & "|" & drowEPT.Item("Editable") & "|" & drowEPT.Item("ShowSum") & "|" & drowEPT.Item("ColFormula") & "|" & drowEPT.Item("ShowInBill"))
                    ' Screens 800 to 999 pixels wide take ColWidth_800. Every other width, such as
                    ' 1024, 1280 or anything under 800, uses ColWidth_Other. Both grids get the
                    ' same width so their columns stay aligned.
                    If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                        flx_Entry.Cols(ColIdx).Width = drowEPT.Item("ColWidth_800")
                        flx_ETotals.Cols(ColIdx).Width = drowEPT.Item("ColWidth_800")
                    Else
                        flx_Entry.Cols(ColIdx).Width = drowEPT.Item("ColWidth_Other")
                        flx_ETotals.Cols(ColIdx).Width = drowEPT.Item("ColWidth_Other")
                    End If
                    ' Read-only columns are marked only by painting them with _bckColor. The
                    ' editor assignment further down compares against this colour to decide
                    ' whether a column gets txt_GrdEditor, so changing the colour here changes
                    ' that decision.
                    If drowEPT.Item("Editable") = "0" Then
                        flx_Entry.Cols(ColIdx).StyleNew.BackColor = _bckColor
                    End If
                    ' Combo columns get their drop-down list from GetColCmbList by field name, and
                    ' the column is found through the name set a few lines above.
                    If drowEPT.Item("colcombo") = "1" Then
                        flx_Entry.Cols.Item(drowEPT.Item("ColDBField")).ComboList = GetColCmbList(drowEPT.Item("ColDBField"))
                    End If

                    ' Data type and decimal places are applied to both grids. Integer.Parse throws
                    ' on a blank or non-numeric decimals value; that lands in the Catch below and
                    ' makes the method return False.
                    SetGrdColDataType(flx_Entry, ColIdx, drowEPT.Item("ColDataType"), Integer.Parse(drowEPT.Item("decimals").ToString()))
                    SetGrdColDataType(flx_ETotals, ColIdx, drowEPT.Item("ColDataType"), Integer.Parse(drowEPT.Item("decimals").ToString()))
                    ColIdx += 1
                Next

                ' ItemCode is always appended, unlike the guarded columns that follow. ColIdx
                ' already points one past the last column, so growing the count by one makes
                ' ColIdx the new column's index without incrementing it. With three template rows
                ' the count goes from 4 to 5 and ItemCode sits at index 4.
                flx_Entry.Cols.Count += 1
                flx_ETotals.Cols.Count += 1
                flx_Entry(0, ColIdx) = "ItmCode"
                flx_Entry.Cols(ColIdx).Name = "ItemCode"
                flx_Entry.Cols(ColIdx).Visible = False
                flx_ETotals(0, ColIdx) = ""
                flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible
                ' Each block below adds one hidden helper column only when SearchColumns returns
                ' False for its name. Unlike ItemCode, these blocks grow both grids first and then
                ' advance ColIdx, which keeps ColIdx on the newest column for the next block.
                ' Reordering those steps would write captions and names into the wrong column.
                If SearchColumns("RateIncVat") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "INC. VAT"
                    flx_Entry.Cols(ColIdx).Name = "RateIncVat"
                    flx_Entry.Cols(ColIdx).Visible = False
                    ' Hidden columns still hold a value per row; the data type set here governs
                    ' how values are converted when stored in them.
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Boolean)
                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible
                End If

                If SearchColumns("DESG") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "DESG"
                    flx_Entry.Cols(ColIdx).Name = "DESG"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.String)
                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible
                End If
                If SearchColumns("GRPNAME") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "GRPNAME"
                    flx_Entry.Cols(ColIdx).Name = "GRPNAME"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.String)
                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible
                End If
                If SearchColumns("QNAME") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "QNAME"
                    flx_Entry.Cols(ColIdx).Name = "QNAME"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.String)
                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible
                End If
                If SearchColumns("DESIGN_IMG") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "DESIGN_IMG"
                    flx_Entry.Cols(ColIdx).Name = "DESIGN_IMG"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.String)
                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible
                End If
                If SearchColumns("VATPercentage") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "VAT%"
                    flx_Entry.Cols(ColIdx).Name = "VATPercentage"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Double)
                    flx_Entry.Cols(ColIdx).Format = "0.000"

                    ' The totals cell under the VAT percentage starts as 0 rather than an empty
                    ' string, as does the AcItemRate totals cell below.
                    flx_ETotals(0, ColIdx) = 0
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible
                End If
                If SearchColumns("AcItemRate") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "ACTUL RATE"
                    flx_Entry.Cols(ColIdx).Name = "AcItemRate"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Double)
                    flx_Entry.Cols(ColIdx).Format = "0.000"

                    flx_ETotals(0, ColIdx) = 0
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If

                ' ITM_SUB_GRP and the id columns further down are Int32 with format "0", so they
                ' display as whole numbers.
                If SearchColumns("ITM_SUB_GRP") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "ITM_SUB_GRP"
                    flx_Entry.Cols(ColIdx).Name = "ITM_SUB_GRP"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)
                    flx_Entry.Cols(ColIdx).Format = "0"

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If

                ' The item code column is the only helper column whose visibility follows a
                ' setting. It shows when BARCODE_ENTRY is on and stays hidden otherwise, and the
                ' totals grid copies that visibility.
                If SearchColumns("itcode") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "CODE"
                    flx_Entry.Cols(ColIdx).Name = "itcode"
                    flx_Entry.Cols(ColIdx).Visible = BARCODE_ENTRY
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.String)

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible
                End If
                If SearchColumns("pack") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "PACK"
                    flx_Entry.Cols(ColIdx).Name = "pack"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If

                If SearchColumns("KIND") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "KIND"
                    flx_Entry.Cols(ColIdx).Name = "KIND"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.String)

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If

                If SearchColumns("CAL_BILL_AMT") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "CAL_BILL_AMT"
                    flx_Entry.Cols(ColIdx).Name = "CAL_BILL_AMT"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.String)

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If
                If SearchColumns("POST") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "POST"
                    flx_Entry.Cols(ColIdx).Name = "POST"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.String)

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If

                If SearchColumns("AL_ID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "AL_ID"
                    flx_Entry.Cols(ColIdx).Name = "AL_ID"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If
                If SearchColumns("AL_AC_ID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "AL_AC_ID"
                    flx_Entry.Cols(ColIdx).Name = "AL_AC_ID"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible
                End If
                If SearchColumns("AL_DESC") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "AL_DESC"
                    flx_Entry.Cols(ColIdx).Name = "AL_DESC"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.String)
                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible
                End If
                If SearchColumns("PARTY_ID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "PARTY_ID"
                    flx_Entry.Cols(ColIdx).Name = "PARTY_ID"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)
                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If

                If SearchColumns("XPCS") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "XPCS"
                    flx_Entry.Cols(ColIdx).Name = "XPCS"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)
                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If
                ' XQTY keeps three decimals while XRATE below uses two.
                If SearchColumns("XQTY") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "XQTY"
                    flx_Entry.Cols(ColIdx).Name = "XQTY"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Double)
                    flx_Entry.Cols(ColIdx).Format = "0.000"

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If
                If SearchColumns("XRATE") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "XRATE"
                    flx_Entry.Cols(ColIdx).Name = "XRATE"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Double)
                    flx_Entry.Cols(ColIdx).Format = "0.00"


                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If

                ' The GST sub-group and the SGST, IGST, CGST and cess columns after it are all
                ' hidden whole-number columns. Each tax kind gets separate ALID and ACID columns.
                If SearchColumns("GST_SGR") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "GST_SGR"
                    flx_Entry.Cols(ColIdx).Name = "GST_SGR"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)
                    flx_Entry.Cols(ColIdx).Format = "0"

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If
                If SearchColumns("SGST_ALID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "SGST_ALID"
                    flx_Entry.Cols(ColIdx).Name = "SGST_ALID"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)
                    flx_Entry.Cols(ColIdx).Format = "0"

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If
                If SearchColumns("SGST_ACID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "SGST_ACID"
                    flx_Entry.Cols(ColIdx).Name = "SGST_ACID"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)
                    flx_Entry.Cols(ColIdx).Format = "0"

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If

                If SearchColumns("IGST_ACID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "IGST_ACID"
                    flx_Entry.Cols(ColIdx).Name = "IGST_ACID"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)
                    flx_Entry.Cols(ColIdx).Format = "0"

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If
                If SearchColumns("IGST_ALID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "IGST_ALID"
                    flx_Entry.Cols(ColIdx).Name = "IGST_ALID"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)
                    flx_Entry.Cols(ColIdx).Format = "0"

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If
                If SearchColumns("CGST_ACID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "CGST_ACID"
                    flx_Entry.Cols(ColIdx).Name = "CGST_ACID"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)
                    flx_Entry.Cols(ColIdx).Format = "0"

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If
                If SearchColumns("CGST_ALID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "CGST_ALID"
                    flx_Entry.Cols(ColIdx).Name = "CGST_ALID"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)
                    flx_Entry.Cols(ColIdx).Format = "0"

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If
                If SearchColumns("GST_CESS_ALID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "GST_CESS_ALID"
                    flx_Entry.Cols(ColIdx).Name = "GST_CESS_ALID"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)
                    flx_Entry.Cols(ColIdx).Format = "0"

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If
                If SearchColumns("GST_CESS_ACID") = False Then
                    flx_Entry.Cols.Count += 1
                    flx_ETotals.Cols.Count += 1
                    ColIdx += 1
                    flx_Entry(0, ColIdx) = "GST_CESS_ACID"
                    flx_Entry.Cols(ColIdx).Name = "GST_CESS_ACID"
                    flx_Entry.Cols(ColIdx).Visible = False
                    flx_Entry.Cols(ColIdx).DataType = GetType(System.Int32)
                    flx_Entry.Cols(ColIdx).Format = "0"

                    flx_ETotals(0, ColIdx) = ""
                    flx_ETotals.Cols(ColIdx).Name = flx_Entry.Cols(ColIdx).Name
                    flx_ETotals.Cols(ColIdx).Visible = flx_Entry.Cols(ColIdx).Visible

                End If


                ' The column that receives typed entry depends on barcode mode: desc1 without
                ' barcode, itcode with it. Either column gets txt_GrdEditor only if its back
                ' colour differs from the NonEditable colour, that is, if it was not marked
                ' read-only in the template loop. Both lookups are by name, so the template or the
                ' itcode block above must supply that column.
                If BARCODE_ENTRY = False Then
                    If flx_Entry.Cols("desc1").Style.BackColor <> nstyle.BackColor Then flx_Entry.Cols("desc1").Editor = txt_GrdEditor

                Else
                    If flx_Entry.Cols("itcode").Style.BackColor <> nstyle.BackColor Then flx_Entry.Cols("itcode").Editor = txt_GrdEditor
                End If
                ' The lister type is trimmed and upper-cased before matching, so "default " and
                ' "Default" both select the first case. Default and item-and-design listers repeat
                ' the editor choice made just above, while "CODE LIST" hands item selection to
                ' SetItemCodeList. Any other lister type adds nothing further.
                Select Case LISTERTYPE.Trim.ToUpper
                    Case "DEFAULT", "ITEM AND DESIGN"
                        If BARCODE_ENTRY = False AndAlso flx_Entry.Cols("DESC1").Style.BackColor <> _bckColor Then flx_Entry.Cols("DESC1").Editor = txt_GrdEditor
                        If BARCODE_ENTRY = False Then
                            If flx_Entry.Cols("desc1").Style.BackColor <> _bckColor Then flx_Entry.Cols("desc1").Editor = txt_GrdEditor
                        Else
                            If flx_Entry.Cols("itcode").Style.BackColor <> _bckColor Then flx_Entry.Cols("itcode").Editor = txt_GrdEditor
                        End If
                    Case "CODE LIST"
                        SetItemCodeList()
                End Select

                ' Outside edit mode a blank first data row is added below the header so entry can
                ' start at row 1, numbered "01.". In edit mode no row is added here.
                If EditMode = False Then
                    flx_Entry.Rows.Add()
                    flx_Entry(1, "SrNo") = "01."
                End If
                ' Reached only if every grid step above completed.
                ReturnOK = True
            Catch ex As Exception
                ' Any exception, such as an unparsable decimals value, is reported through
                ' Exceptions with the method name, and ReturnOK stays False.
                Exceptions(ex.Message, "SetEntryPad")
            Finally
                ' The data set is disposed whether or not setup succeeded; nothing read from it is
                ' used after this point.
                dsetEPad.Dispose()
                dtbleEPTdata = Nothing
                drowEPT = Nothing
            End Try

        Else
            ' Reached when the template has master settings but no column rows. The flags and
            ' style set above remain in effect even though the method returns False.
            MessageBox.Show("Invalid Entry Pad Template reference. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ' Single exit for both the empty-template path and the outcome of the Try block.
        Return ReturnOK
    End Function

End Class
