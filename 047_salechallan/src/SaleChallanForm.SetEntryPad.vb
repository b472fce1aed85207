' Loads an entry-pad template by ID and builds the sale challan entry grid (flx_Entry) and its
' totals grid (flx_ETotals) from it. The template's master rows are read first into form-level
' option flags and table names. Its column definitions then become one column each after a
' serial-number column, followed by hidden helper columns that are added only when the template
' lacks them. flx_ETotals is kept in step with flx_Entry, with the same column count, names,
' widths, types and visibility, so a column index means the same field in both grids. Finally the
' editor is wired for barcode-off mode, a first blank row is added for new entries, and the taka,
' carton and unit lists are set up.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Imports GARRETRA.Validator.Engine
Imports System.Text.Encoding
Imports accountLister, GARRETRA.Listers, GARRETRA.Listers.Product

Partial Public Class SaleChallanForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the Entry grid with the columns, rows, totals and other details
    ''' </summary>
    Private Function SetEntryPad(ByVal EPadTemplateID As Integer) As Boolean
        ' The result starts False. The early exit, the missing-columns branch and any caught
        ' exception all leave it that way; only the end of the Try block sets True.
        SetEntryPad = False
        Dim dtEpad As DataTable
        dtEpad = New DataTable

        ' Reads the template's master rows, which hold the option flags used below. No rows means
        ' the template ID no longer matches anything.
        dtEpad = Services.GetEPTMasterEntries(EPadTemplateID, conn)

        ' With an empty master table the user is warned and the function returns False before
        ' either grid is touched.
        If dtEpad.Rows.Count <= 0 Then
            MessageBox.Show("Entry Pad Template reference does not exist." & vbNewLine & "The EPT has been removed or Invalid." & vbNewLine & "Set an EPT for this Menu from Menu Point.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Function
        End If
        '***************************EPT OPTIONS DEFINED AS PER CLIENT WANTS*******************'
        For Each drEpt As DataRow In dtEpad.Rows
            ' Each IIf flag is True only when the field equals "1"; any other value, including
            ' "0", gives False. If several master rows come back, every pass overwrites the flags,
            ' so the last row's values win.
            ALLOW_DESPATCH_DETAILS = IIf(drEpt.Item("desp") = "1", True, False)    'allow despatch details 
            BARCODE_ENTRY = IIf(drEpt.Item("barcode") = "1", True, False)    'allow barcode entry
            MERGE_SIMILAR_ENTRIES = IIf(drEpt.Item("mergerow") = "1", True, False)    'allow merge similar rows
            SINGLE_ACCOUNT_POSTING = IIf(drEpt.Item("singlePost") = "1", True, False)    'allow single account posting
            PARTYWISE_ITEMS = IIf(drEpt.Item("Partywise_item") = "1", True, False)    'allow party wise items
            ACCOUNT_AUTO_CASTING = IIf(drEpt.Item("autocating") = "1", True, False)    'allow auto accounts casting
            REPEAT_PARTY_ACCOUNT = IIf(drEpt.Item("rep_party_ac") = "1", True, False)    'allow repeat party accounts
            ROUNDOFF_NET_AMT = IIf(drEpt.Item("rndoff_net") = "1", True, False)    'allow roundoff net amount
            ' The save and fetch table names are stored upper-cased, so the case used in the
            ' template does not matter to later code that reads these fields.
            DATA_SAVING_TABLE = drEpt.Item("transtype").ToString.ToUpper 'Get the table name to post the entries 
            DATA_GETTING_TABLE = drEpt.Item("trans_get_type").ToString.ToUpper 'Get the table name to retrieve the saved entries 
            EPT_NATURE = drEpt.Item("nature").ToString.ToUpper
            ITEMWISE_VAT = IIf(drEpt.Item("itmwisevat") = "1", True, False)    'allow item wise vat calculations
            ' The lister type is only trimmed, not upper-cased as the table names are, so its case
            ' is kept as stored.
            LISTERTYPE = drEpt.Item("itmlistertype").ToString.Trim 'owner/Company type properties
            ' These flags use Val instead of a string compare. For example, Val("1") = 1 gives
            ' True, while Val("") and Val("0") give 0 and so False.
            REPEAT_ITM_ROW = Val(drEpt.Item("REP_ITM_ROW")) = 1
            ' Both sub-list modes are taken as raw field values with no conversion or default.
            SUBLISTMODE = drEpt.Item("TR_SALE_SUBLST_MODE")
            SUBLISTCALCULATIONMODE = drEpt.Item("TR_SALE_SUBLST_CAL_MODE")
            AUTO_ADD_LESS = Val(drEpt.Item("CO_AUTO_ADDLESS")) = 1
            REPEAT_ITEMS = Val(drEpt.Item("rep_items")) = 1
            ITEM_SUM = Val(drEpt.Item("item_sum")) = 1
        Next
        ' The master table is no longer needed once its values are copied into the form fields.
        dtEpad.Dispose()
        'fill the grid with rows and columns depending on the EPTemplate
        Dim dsGrd As DataSet
        ' Only Tables(0) of this dataset is used; it holds one row per template column definition.
        dsGrd = Services.GetEPTemplateData(EPadTemplateID, conn)
        Dim Col As Integer = 0
        ' Adds a named "NonEditable" style to flx_Entry; its colours are set only when column
        ' definitions exist.
        Dim NoEditStyle As CellStyle = flx_Entry.Styles.Add("NonEditable")
        Dim dt As DataTable = dsGrd.Tables(0)
        Dim dr As DataRow
        ' Zero column definitions skips all grid building and warns at the Else branch, so the
        ' function returns False.
        If dt.Rows.Count > 0 Then
            NoEditStyle.BackColor = _bckColor
            NoEditStyle.ForeColor = Color.Black
            Try
                Col = 0
                ' Gives one column per definition plus column 0 for the serial number. For
                ' example, 5 definition rows give 6 columns: index 0 is SrNo and 1 to 5 are
                ' template columns.
                flx_Entry.Cols.Count = dt.Rows.Count + 1 'Add a Column for SrNo. & SrCol from database for remaining columns
                ' The totals grid gets the same count so that each of its columns lines up by
                ' index under the matching entry column.
                flx_ETotals.Cols.Count = flx_Entry.Cols.Count
                ' Row 0 is the header row; writing to (0, Col) sets the header caption.
                flx_Entry(0, Col) = "Sr.No"
                flx_Entry.Cols(Col).Name = "SrNo"
                flx_ETotals(0, Col) = ""
                flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                Col = Col + 1
                For Each dr In dt.Rows
                    ' StrConv mode 3 is proper case, so "net amount" becomes "Net Amount" in the
                    ' header.
                    flx_Entry(0, Col) = StrConv(dr.Item("ColText"), 3)
                    ' Both grids name the column after ColDBField, so code elsewhere can find the
                    ' same field in either grid by name.
                    flx_Entry.Cols(Col).Name = dr.Item("ColDBField")
                    flx_ETotals.Cols(Col).Name = dr.Item("ColDBField")
                    ' Packs six template fields into one "|"-separated string. For example,
                    ' TrnasID 12, Editable 1, ShowSum 0, an empty formula, ShowInBill 1 and skip 0
                    ' give "12|1|0||1|0". Any reader must split it in this order, and a "|" inside
                    ' ColFormula would shift the fields after it.
                    flx_Entry.Cols(Col).UserData = dr.Item("TrnasID") & "|" & dr.Item("Editable") & "|" & dr.Item("ShowSum") & "|" & dr.Item("ColFormula") & "|" & dr.Item("ShowInBill") & "|" & dr.Item("skip")
                    ' The ColWidth_800 width applies only for screen widths 800 to 999. A width of
                    ' 1024 or 640 falls to ColWidth_Other.
                    If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                        flx_Entry.Cols(Col).Width = dr.Item("ColWidth_800")
                        flx_ETotals.Cols(Col).Width = dr.Item("ColWidth_800")
                    Else
                        flx_Entry.Cols(Col).Width = dr.Item("ColWidth_Other")
                        flx_ETotals.Cols(Col).Width = dr.Item("ColWidth_Other")
                    End If
                    ' Editable = "0" only tints the column background here; the same flag also
                    ' travels in UserData.
                    If dr.Item("Editable") = "0" Then
                        flx_Entry.Cols(Col).StyleNew.BackColor = _bckColor
                    End If
                    ' Columns flagged as combos get their drop-down list from GetColCmbList,
                    ' looked up by the column's database field name.
                    If dr.Item("colcombo") = "1" Then flx_Entry.Cols.Item(dr.Item("ColDBField")).ComboList = GetColCmbList(dr.Item("ColDBField"))
                    ' Both grids get the same data type and decimal count. Integer.Parse throws on
                    ' an empty or non-numeric decimals value; that is caught below, leaving the
                    ' grid partly built and the result False.
                    SetGrdColDataType(flx_Entry, Col, dr.Item("ColDataType"), Integer.Parse(dr.Item("decimals").ToString))
                    SetGrdColDataType(flx_ETotals, Col, dr.Item("ColDataType"), Integer.Parse(dr.Item("decimals").ToString))
                    ' After the last definition Col equals the current column count, which becomes
                    ' the index of the next column appended.
                    Col = Col + 1
                Next
                ' ITEMCODE is always appended. Col already holds its index, which is why this
                ' block does not increment Col, unlike the blocks that follow.
                flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 ' Add itemcode column for holding item code
                flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                flx_Entry(0, Col) = "ITEMCODE"
                flx_Entry.Cols(Col).Name = "ITEMCODE"
                ' ITEMCODE is hidden in both grids; it only carries the item code.
                flx_Entry.Cols(Col).Visible = False
                flx_ETotals(0, Col) = ""
                flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                '--
                If SearchColumns("RATEINCVAT") = False Then
                    ' Each helper block below runs only when SearchColumns does not find the name,
                    ' so a template that already defines the column keeps its own settings. Col is
                    ' increased first because it still points at the previously added column.
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'add column for rate inc. vat
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "INC. VAT"
                    flx_Entry.Cols(Col).Name = "RATEINCVAT"
                    flx_Entry.Cols(Col).Visible = False
                    ' Typed as Boolean, so this hidden flag column holds True or False per row.
                    flx_Entry.Cols(Col).DataType = GetType(Boolean)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If
                If SearchColumns("VATPERCENTAGE") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for VAT% Percentage
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "VAT%"
                    flx_Entry.Cols(Col).Name = "VATPERCENTAGE"
                    flx_Entry.Cols(Col).Visible = False
                    ' Numeric helper columns get type Double and a three-decimal format, for
                    ' example 12.5 shown as 12.500.
                    flx_Entry.Cols(Col).DataType = GetType(Double)
                    flx_Entry.Cols(Col).Format = "0.000"
                    ' Numeric helper columns start their totals cell at 0, while text helper
                    ' columns use "".
                    flx_ETotals(0, Col) = 0
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If

                If SearchColumns("ACITEMRATE") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for ACTUAL ITEM RATE
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "ACTUL RATE"
                    flx_Entry.Cols(Col).Name = "ACITEMRATE"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(Double)
                    flx_Entry.Cols(Col).Format = "0.000"
                    flx_ETotals(0, Col) = 0
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If
                '----------------
                If SearchColumns("ITCODE") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for item code
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "CODE"
                    flx_Entry.Cols(Col).Name = "ITCODE"
                    ' The code column is shown only when barcode entry is on; otherwise it stays
                    ' hidden but still exists.
                    flx_Entry.Cols(Col).Visible = BARCODE_ENTRY
                    flx_Entry.Cols(Col).DataType = GetType(String)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If

                If SearchColumns("PACK") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for pack
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "PACK"
                    flx_Entry.Cols(Col).Name = "PACK"
                    flx_Entry.Cols(Col).Visible = False
                    ' PACK is typed Integer, like the other ID and count columns such as AL_ID and
                    ' TAKA.
                    flx_Entry.Cols(Col).DataType = GetType(Integer)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If

                If SearchColumns("DESG") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for design
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "DESG"
                    flx_Entry.Cols(Col).Name = "DESG"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(String)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If

                If SearchColumns("GRPNAME") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for grp name
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "GRPNAME"
                    flx_Entry.Cols(Col).Name = "GRPNAME"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(String)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If

                If SearchColumns("QNAME") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for quality name
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "QNAME"
                    flx_Entry.Cols(Col).Name = "QNAME"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(String)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If

                ' DESIGN_IMG is a hidden text column alongside the other design fields.
                If SearchColumns("DESIGN_IMG") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'add column for design image
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "DESIGN_IMG"
                    flx_Entry.Cols(Col).Name = "DESIGN_IMG"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(String)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If
                '----------DESIGN IMAGE PATH CELL ---------
                If SearchColumns("KIND") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    'Add column for Kind
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "KIND"
                    flx_Entry.Cols(Col).Name = "KIND"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(String)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If
                '---------KIND OF PRODUCT CELL DEFINITION ------------
                If SearchColumns("CAL_BILL_AMT") = False Then
                    ' CAL_BILL_AMT holds each row's calculated bill amount but is typed String
                    ' here, not Double.
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    'Add column for calculated bill amount for each item row
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "CAL_BILL_AMT"
                    flx_Entry.Cols(Col).Name = "CAL_BILL_AMT"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(String)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If
                '---------CALCULATED BILL AMOUNT FOR EACH ROW DEFINITION ------------
                If SearchColumns("POST") = False Then
                    ' POST is another hidden text column, added only when the template does not
                    ' define it.
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    'Add column for To POST the New ROW for Account Bill generation
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "POST"
                    flx_Entry.Cols(Col).Name = "POST"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(String)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If

                If SearchColumns("AL_ID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for AL ID col
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "AL_ID"
                    flx_Entry.Cols(Col).Name = "AL_ID"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(Integer)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If

                If SearchColumns("AL_AC_ID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1
                    'Add column for AL AC ID col
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "AL_AC_ID"
                    flx_Entry.Cols(Col).Name = "AL_AC_ID"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(Integer)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If

                If SearchColumns("AL_DESC") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for AL DESC
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "AL_DESC"
                    flx_Entry.Cols(Col).Name = "AL_DESC"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(String)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If

                If SearchColumns("PUR_BILL_ID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for purchase bill id
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "PUR_BILL_ID"
                    flx_Entry.Cols(Col).Name = "PUR_BILL_ID"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(Integer)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If

                ' TAKA is always present after this point, either from the template or from this
                ' block. The blank-row setup below writes to it by name.
                If SearchColumns("TAKA") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for Taka
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "TAKA"
                    flx_Entry.Cols(Col).Name = "TAKA"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(Integer)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If

                If SearchColumns("UID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for UID
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "UID"
                    flx_Entry.Cols(Col).Name = "UID"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(String)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If

                If SearchColumns("ITEM_DSGNNO_ID") = False Then
                    flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for item design no. id
                    flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                    Col = Col + 1
                    flx_Entry(0, Col) = "ITEM_DSGNNO_ID"
                    flx_Entry.Cols(Col).Name = "ITEM_DSGNNO_ID"
                    flx_Entry.Cols(Col).Visible = False
                    flx_Entry.Cols(Col).DataType = GetType(Integer)
                    flx_ETotals(0, Col) = ""
                    flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                    flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                End If
                ' The catalog columns CAT and CATID are added only when the application option
                ' CO_SALE_ENBL_CATLOG is "1"; with any other value neither column exists.
                If APP_OPTIONS.CO_SALE_ENBL_CATLOG = "1" Then
                    If SearchColumns("CAT") = False Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for CAT
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        Col = Col + 1
                        flx_Entry(0, Col) = "CAT"
                        flx_Entry.Cols(Col).Name = "CAT"
                        flx_Entry.Cols(Col).Visible = False
                        flx_Entry.Cols(Col).DataType = GetType(String)
                        flx_ETotals(0, Col) = ""
                        flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                        flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                    End If
                    If SearchColumns("CATID") = False Then
                        flx_Entry.Cols.Count = flx_Entry.Cols.Count + 1 'Add column for CAT ID
                        flx_ETotals.Cols.Count = flx_ETotals.Cols.Count + 1
                        Col = Col + 1
                        flx_Entry(0, Col) = "CATID"
                        flx_Entry.Cols(Col).Name = "CATID"
                        flx_Entry.Cols(Col).Visible = False
                        flx_Entry.Cols(Col).DataType = GetType(Integer)
                        flx_ETotals(0, Col) = ""
                        flx_ETotals.Cols(Col).Name = flx_Entry.Cols(Col).Name
                        flx_ETotals.Cols(Col).Visible = flx_Entry.Cols(Col).Visible
                    End If
                End If
                'Below code saves action and understanding need for code grid in case of barcode not used
                'User would be assisted to stock order etc if it is off. Even just for books setting can be off.
                If BARCODE_ENTRY = False Then
                    ' With barcode entry off, txt_GrdEditor is attached to the column the user
                    ' types into first.
                    Dim barcdImg As Integer = FindColumn("itcode")
                    ' When FindColumn returns anything but 0, the editor goes to itcode if that
                    ' column is visible, otherwise to desc1.
                    If barcdImg <> 0 Then
                        If flx_Entry.Cols("itcode").Visible = True Then
                            flx_Entry.Cols("itcode").Editor = txt_GrdEditor
                        Else
                            flx_Entry.Cols("desc1").Editor = txt_GrdEditor
                        End If
                    Else
                        ' When FindColumn returns 0, desc1 gets the editor only if its back colour
                        ' differs from _bckColor, the tint given above to columns marked Editable
                        ' = "0".
                        If flx_Entry.Cols("desc1").Style.BackColor <> _bckColor Then
                            flx_Entry.Cols("desc1").Editor = txt_GrdEditor
                        End If
                    End If
                End If
                'proceed if Not opening data for editing 
                If EditMode = False Then
                    ' For a new entry one blank row is added. It becomes row 1 under the header,
                    ' with serial "01." and a taka count of 1. In edit mode no row is added here.
                    flx_Entry.Rows.Add() 'Add a blank row to grid   
                    flx_Entry(1, "SrNo") = "01."
                    flx_Entry(1, "TAKA") = 1
                End If

                ' Runs after every column exists, including TAKA.
                SetTakaGrd()
                'Set Carton combos
                Dim pos As Integer = FindColumn("CARTON_NO")
                ' A negative FindColumn result means the template has no CARTON_NO column, so no
                ' carton list is set.
                If Not pos < 0 Then
                    SetCartonList(pos)
                End If

                'Set units combo
                pos = FindColumn("UNITS")
                ' The units list is set the same way, only when a UNITS column is found.
                If Not pos < 0 Then
                    SetUnitList(pos)
                End If

                ' Reached only when every step above ran without an exception.
                SetEntryPad = True
            Catch ex As Exception
                ' Any exception in building the grid is passed to Exceptions with the method name.
                ' The result stays False and the grid may be left half-built.
                Exceptions(ex.Message, "SetEntryPad")
            Finally
                ' The dataset is disposed on both the success and the failure path.
                dsGrd.Dispose()
                dt = Nothing
                dr = Nothing
            End Try
        Else
            ' The template ID matched master rows but returned no column definitions, so the grid
            ' is left unchanged and the function returns False.
            MessageBox.Show("Invalid Entry Pad Template reference. Loading failed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Function

End Class
