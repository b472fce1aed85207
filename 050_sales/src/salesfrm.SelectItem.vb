' Copies the item picked in the item-lister grid (flx_ItemList) into the current row of the sales
' entry grid (flx_Entry). It walks every entry column and fills each one by name from the matching
' lister field. Rate and discount come from a party quotation when one exists; otherwise they come
' from retail rate, rate-level or last-rate lookups. Barcode entry takes a shorter path that uses
' the master sale rate and always overwrites pack and quantity. After the columns are filled, the
' method applies item-wise GST and the adat percentage, sets PCS or QTY from the pack, marks
' unmatched rows red, closes the lister and can open taka entry.
Imports System.Math
Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils
Imports DevExpress.Tile

Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraLayout
Imports DevExpress.XtraGrid

Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

#Region "Item Selection Process"
    ''' <summary>
    ''' Expects flx_ItemList.Row to point at the chosen item and flx_Entry.Row at the target line.
    ''' Its behaviour depends on the form flags PARTYWISE_ITEMS, BARCODE_ENTRY and EditMode, so
    ''' these must be set before the call.
    ''' </summary>
    Private Sub SelectItem()
        ' Holds the quotation string for this party and item. It stays empty when party-wise items
        ' are off or no quotation exists, and the Rate and disper branches test exactly that
        ' emptiness.
        Dim rateCutPer As String = ""
        ' Fields of the quotation split on semicolons: index 0 is used as the rate and index 1 as
        ' the discount percent. For example, "120.5;2" gives Rate and AcItemRate "120.500" and
        ' disper "2.000".
        Dim CutPer() As String = Nothing
        Dim i As Integer = 0
        ' Set by the ItemCode column (and by itcode in the normal path) and passed to item-wise
        ' GST handling after the loop. It remains 0 when no such column is filled.
        Dim lastTransId As Integer = 0
        ' Passed into GetRateLevelRate and later written to item_screen_name. It keeps its empty
        ' start value unless that call sets it.
        Dim itemScreenName As String = ""
        Try
            With flx_ItemList
                ' A count of one means only the fixed header row exists, so no item is selectable
                ' and the method does nothing at all.
                If .Rows.Count > 1 Then
                    ' The quotation lookup uses the party id kept in txt_Account.Tag and the
                    ' item's TrnasID from the lister row.
                    If PARTYWISE_ITEMS = True Then
                        rateCutPer = Services.GetPartywiseItemData(Val(txt_Account.Tag), .Item(.Row, "TrnasID"), _CompanyID, conn)
                        If rateCutPer.Trim.Length > 0 Then
                            CutPer = rateCutPer.Split(";")
                        Else
                            ' The message is informational only: rateCutPer stays empty, so the
                            ' normal rate and discount rules below still apply.
                            MessageBox.Show("Quotation not found!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If

                    ' Every entry column is visited once and matched by name. Columns without a
                    ' case are left untouched. The ItemCode tests inside the loop read whatever
                    ' the row holds at that moment, so they see the newly copied id if the
                    ' ItemCode column comes earlier in the grid, and the previous id otherwise.
                    For i = 0 To flx_Entry.Cols.Count - 1
                        If BARCODE_ENTRY = False Then
                            With flx_ItemList
                                ' Names are compared in upper case, so the mixed-case literals are
                                ' upper-cased, and the later literal cases are already upper case.
                                ' A column matches regardless of how its name is cased in the
                                ' grid.
                                Select Case flx_Entry.Cols(i).Name.ToUpper
                                    Case "desc1".ToUpper
                                        ' Putting the name in txt_GrdEditor keeps the in-place
                                        ' grid editor showing the chosen item, not the text typed
                                        ' to search for it.
                                        txt_GrdEditor.Text = .Item(.Row, "ItemName")
                                        flx_Entry.Item(flx_Entry.Row, "desc1") = .Item(.Row, "ItemName")
                                    Case "desc2".ToUpper
                                        ' The description is filled only when blank, so text the
                                        ' user already typed is kept.
                                        If flx_Entry.GetDataDisplay(flx_Entry.Row, "desc2").Trim.Length = 0 Then
                                            flx_Entry.Item(flx_Entry.Row, "desc2") = .Item(.Row, "Description")
                                        End If
                                    Case "RateIncVat".ToUpper
                                        ' Any nonzero RateIncOfVAT becomes True. For example, "1"
                                        ' gives True, while "0" or an empty value gives False.
                                        flx_Entry.Item(flx_Entry.Row, "RateIncVat") = IIf(Val(flx_ItemList.Item(flx_ItemList.Row, "RateIncOfVAT")) = 0, False, True)
                                    Case "VATPercentage".ToUpper
                                        ' Three-decimal text: a VAT of 5 is stored as "5.000".
                                        flx_Entry.Item(flx_Entry.Row, "VATPercentage") = Format(.Item(.Row, "VATPerc"), "0.000")
                                    Case "Rate".ToUpper
                                        ' This branch applies only when there is no quotation,
                                        ' because a quotation rate always wins in the Else part.
                                        If rateCutPer.Trim.Length = 0 Then
                                            '@2023050011 - below condition will be executed when data is coming from SRT-10 new form.
                                            If SearchColumns("RRATE") Then
                                                ' The retail rate is filled only into an empty or
                                                ' zero rate, so a rate the user already entered
                                                ' stays. RRATE records the same retail figure
                                                ' alongside Rate and AcItemRate.
                                                If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "Rate")) = 0 Then
                                                    flx_Entry.Item(flx_Entry.Row, "Rate") = Format(.Item(.Row, "RETAIL_RATE"), "0.000")
                                                    flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(.Item(.Row, "RETAIL_RATE"), "0.000")
                                                    flx_Entry.Item(flx_Entry.Row, "RRATE") = Format(.Item(.Row, "RETAIL_RATE"), "0.000")
                                                End If
                                            Else

                                                ' This is the last rate for this item, falling back
                                                ' through the master SaleRate. It is handed to
                                                ' GetRateLevelRate as the base value when rate
                                                ' levels are party-wise.
                                                Dim lastRate As Double = GetLastRate(.GetDataDisplay(.Row, "TrnasID"), .GetDataDisplay(.Row, "SaleRate"))
                                                Dim itemRate As Double = 0

                                                ' In party-wise rate-level mode the rate comes from
                                                ' the level selected in CMB_RATE_LVL, and
                                                ' CO_SALE_RATE_FRM_MST = 1 is passed as a flag.
                                                If APP_OPTIONS.CO_ITEM_RATE_LEVEL = "PARTYWISE" Then
                                                    If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "Rate")) = 0 Then
                                                        ' With no rate yet, the lookup is made with 0 as the
                                                        ' final argument. The rate stored in Rate and
                                                        ' AcItemRate is formatted with two decimals, unlike
                                                        ' the three used elsewhere.
                                                        itemRate = _ComnFunc.GetRateLevelRate(.GetDataDisplay(.Row, "TrnasID"), Val(CMB_RATE_LVL.Text), lastRate, itemScreenName, conn, Val(APP_OPTIONS.CO_SALE_RATE_FRM_MST) = 1, 0)
                                                        flx_Entry.Item(flx_Entry.Row, "Rate") = itemRate.ToString("0.00")
                                                        flx_Entry.Item(flx_Entry.Row, "AcItemRate") = itemRate.ToString("0.00")
                                                    Else
                                                        ' When a rate already exists, editing keeps it. A
                                                        ' new entry replaces it with a lookup made with the
                                                        ' party id from txt_Account.Tag as the final
                                                        ' argument.
                                                        If EditMode = False Then
                                                            itemRate = _ComnFunc.GetRateLevelRate(.GetDataDisplay(.Row, "TrnasID"), Val(CMB_RATE_LVL.Text), lastRate, itemScreenName, conn, IIf(Val(APP_OPTIONS.CO_SALE_RATE_FRM_MST) = 1, True, False), Val(txt_Account.Tag))
                                                            flx_Entry.Item(flx_Entry.Row, "Rate") = itemRate.ToString("0.00")
                                                            flx_Entry.Item(flx_Entry.Row, "AcItemRate") = itemRate.ToString("0.00")
                                                        End If
                                                    End If
                                                    ' item_screen_name is written only when the column
                                                    ' exists, and then holds whatever GetRateLevelRate
                                                    ' left in itemScreenName.
                                                    If SearchColumns("item_screen_name") Then
                                                        flx_Entry.Item(flx_Entry.Row, "item_screen_name") = itemScreenName
                                                    End If
                                                Else
                                                    ' Outside party-wise rate levels, the last rate is
                                                    ' recomputed from the raw cell values and used as
                                                    ' the line rate when the rate is empty or zero.
                                                    If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "Rate")) = 0 Then
                                                        lastRate = GetLastRate(.Item(.Row, "TrnasID"), .Item(.Row, "SaleRate"))
                                                        flx_Entry.Item(flx_Entry.Row, "Rate") = lastRate.ToString("0.00")
                                                        flx_Entry.Item(flx_Entry.Row, "AcItemRate") = lastRate.ToString("0.00")
                                                        ' WRATE keeps the master sale rate with three
                                                        ' decimals, not the last rate, so both figures stay
                                                        ' available on the line.
                                                        If SearchColumns("WRATE") Then flx_Entry.Item(flx_Entry.Row, "WRATE") = Format(.Item(.Row, "SaleRate"), "0.000")
                                                    Else
                                                        ' For new entries the last rate overwrites any
                                                        ' existing rate. In edit mode an existing rate is
                                                        ' left alone.
                                                        If EditMode = False Then
                                                            lastRate = GetLastRate(.Item(.Row, "TrnasID"), .Item(.Row, "SaleRate"))
                                                            flx_Entry.Item(flx_Entry.Row, "Rate") = lastRate.ToString("0.00")
                                                            flx_Entry.Item(flx_Entry.Row, "AcItemRate") = lastRate.ToString("0.00")
                                                        End If
                                                    End If
                                                End If

                                            End If
                                        Else
                                            ' The quotation rate replaces the line rate
                                            ' unconditionally, in both new and edit mode. Val
                                            ' turns a non-numeric field into 0.
                                            flx_Entry.Item(flx_Entry.Row, "Rate") = Format(Val(CutPer(0)), "0.000")
                                            flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(Val(CutPer(0)), "0.000")
                                        End If
                                    Case "ItemCode".ToUpper
                                        ' The item id is kept in lastTransId for the GST step
                                        ' after the loop.
                                        lastTransId = .Item(.Row, "TrnasID")
                                        flx_Entry.Item(flx_Entry.Row, "ItemCode") = .Item(.Row, "TrnasID")
                                    Case "disper".ToUpper
                                        ' The default discount _DISC_PERC is applied only when
                                        ' there is no quotation and the row's ItemCode reads as
                                        ' zero at this point in the column walk.
                                        If rateCutPer.Trim.Length = 0 Then
                                            If (Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode"))) = 0 Then
                                                flx_Entry.Item(flx_Entry.Row, "disper") = Format(_DISC_PERC, "0.000")
                                            End If
                                        Else
                                            ' The quotation's second field becomes the discount.
                                            ' For example, "120;2.5" gives "2.500".
                                            flx_Entry.Item(flx_Entry.Row, "disper") = Format(Val(CutPer(1)), "0.000")
                                        End If
                                    Case "cut".ToUpper
                                        ' cut is copied from the item in new entries. In edit mode
                                        ' it is copied only over an empty or zero value, keeping
                                        ' an edited cut.
                                        If EditMode = True Then
                                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "cut")) = 0 Then
                                                flx_Entry.Item(flx_Entry.Row, "cut") = .Item(.Row, "cut")
                                            End If
                                        Else
                                            flx_Entry.Item(flx_Entry.Row, "cut") = .Item(.Row, "cut")
                                        End If
                                    Case "per".ToUpper
                                        If EditMode = True Then
                                            If flx_Entry.GetDataDisplay(flx_Entry.Row, "per").Trim.Length = 0 Then
                                                ' Only the first character of per is kept. For
                                                ' example, "Pcs" becomes "P". The same first letter
                                                ' later decides between the PCS and QTY columns.
                                                flx_Entry.Item(flx_Entry.Row, "per") = Mid(.Item(.Row, "per"), 1, 1)
                                            End If
                                        Else
                                            flx_Entry.Item(flx_Entry.Row, "per") = Mid(.Item(.Row, "per"), 1, 1)
                                        End If
                                    Case "itcode".ToUpper
                                        lastTransId = .Item(.Row, "TrnasID")
                                        If BARCODE_ENTRY = True Then
                                            txt_GrdEditor.Text = .Item(.Row, "code")
                                        End If
                                        ' itcode receives the item's short code, while ItemCode
                                        ' receives the TrnasID.
                                        flx_Entry.Item(flx_Entry.Row, "itcode") = .Item(.Row, "code")
                                    Case "pack".ToUpper
                                        ' The pack is copied only while the row's ItemCode reads
                                        ' as zero at this point, so an existing line keeps its
                                        ' pack.
                                        If (Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode"))) = 0 Then
                                            flx_Entry.Item(flx_Entry.Row, "pack") = .Item(.Row, "pack")
                                        End If
                                    Case "BATCHNO"
                                        flx_Entry.Item(flx_Entry.Row, "BATCHNO") = .Item(.Row, "BATCHNO")
                                    Case "HSNCODE"
                                        flx_Entry.Item(flx_Entry.Row, "HSNCODE") = .Item(.Row, "HSNCODE")
                                    Case "KIND"
                                        flx_Entry.Item(flx_Entry.Row, "KIND") = .Item(.Row, "KIND")
                                    Case "CAL_BILL_AMT"
                                        flx_Entry.Item(flx_Entry.Row, "CAL_BILL_AMT") = .Item(.Row, "CAL_BILL_AMT")
                                    Case "POST"
                                        flx_Entry.Item(flx_Entry.Row, "POST") = .Item(.Row, "POST")
                                    Case "AL_ID"
                                        ' The three AL columns take their values from the ADDLESS
                                        ' fields of the lister row.
                                        flx_Entry.Item(flx_Entry.Row, "AL_ID") = .Item(.Row, "ADDLESS_ID")
                                    Case "AL_AC_ID"
                                        flx_Entry.Item(flx_Entry.Row, "AL_AC_ID") = .Item(.Row, "ADDLESS_AC_ID")
                                    Case "AL_DESC"
                                        flx_Entry.Item(flx_Entry.Row, "AL_DESC") = .Item(.Row, "ADDLESS_DESC")

                                    Case "PRATE"
                                        ' PRATE comes from the form-level PACK_RATE value, not
                                        ' from the lister row.
                                        flx_Entry.Item(flx_Entry.Row, "PRATE") = PACK_RATE

                                    Case "CHKKG"
                                        ' CHKKG, CHKMTRS and SIZES are set only for new entries.
                                        ' Val turns blank or non-numeric lister values into 0.
                                        If EditMode = False Then
                                            flx_Entry.Item(flx_Entry.Row, "CHKKG") = Val(.Item(.Row, "WIDTH"))

                                        End If
                                    Case "CHKMTRS"
                                        If EditMode = False Then
                                            flx_Entry.Item(flx_Entry.Row, "CHKMTRS") = Val(.Item(.Row, "LENGTHS"))
                                        End If
                                    Case "SIZES"
                                        If EditMode = False Then
                                            flx_Entry.Item(flx_Entry.Row, "SIZES") = Val(.Item(.Row, "SIZES"))
                                        End If
                                    Case "ITEM_PRINT_NAME"
                                        ' The print name is the text before the first '#',
                                        ' trimmed. For example, "Shirt # Blue" prints as "Shirt",
                                        ' and a name without '#' is only trimmed.
                                        If .GetDataDisplay(.Row, "ItemName").Contains("#") Then
                                            flx_Entry.Item(flx_Entry.Row, "ITEM_PRINT_NAME") = .GetDataDisplay(.Row, "ItemName").Split("#")(0).Trim
                                        Else
                                            flx_Entry.Item(flx_Entry.Row, "ITEM_PRINT_NAME") = .GetDataDisplay(.Row, "ItemName").Trim
                                        End If
                                    Case "GRPNAME"
                                        flx_Entry.Item(flx_Entry.Row, "GRPNAME") = .Item(.Row, "grpname")
                                    Case "DESIGN_IMG"
                                        flx_Entry.Item(flx_Entry.Row, "DESIGN_IMG") = .Item(.Row, "design_img")
                                    Case "QNAME"
                                        flx_Entry.Item(flx_Entry.Row, "QNAME") = .Item(.Row, "QNAME")
                                    Case "DESG"
                                        ' DESG is filled only when the cell is Nothing or blank,
                                        ' so an existing design entry is kept.
                                        If Not IsNothing(flx_Entry.Item(flx_Entry.Row, "DESG")) Then
                                            If CType(flx_Entry.Item(flx_Entry.Row, "DESG"), Object).ToString.Trim.Length = 0 Then
                                                flx_Entry.Item(flx_Entry.Row, "DESG") = .Item(.Row, "DESG")
                                            End If
                                        Else
                                            flx_Entry.Item(flx_Entry.Row, "DESG") = .Item(.Row, "DESG")
                                        End If
                                    Case "GST_SGR"
                                        ' Val stores a number, so a blank or non-numeric GST_SGR,
                                        ' CCD or PurcRate becomes 0.
                                        flx_Entry.Item(flx_Entry.Row, "GST_SGR") = Val(.Item(.Row, "GST_SGR"))
                                    Case "CCD"
                                        flx_Entry.Item(flx_Entry.Row, "CCD") = Val(.Item(.Row, "CCD"))
                                    Case "PURCH_RATE"
                                        flx_Entry.Item(flx_Entry.Row, "PURCH_RATE") = Val(.Item(.Row, "PurcRate"))

                                End Select
                            End With
                        Else
                            ' The barcode path differs from the normal one in several ways. The
                            ' desc1 name is not put into the editor. The rate comes straight from
                            ' SaleRate. The discount default ignores ItemCode. Pack and quantity
                            ' are always overwritten.
                            With flx_ItemList
                                Select Case flx_Entry.Cols(i).Name.ToUpper
                                    Case "desc1".ToUpper
                                        flx_Entry.Item(flx_Entry.Row, "desc1") = .Item(.Row, "ItemName")
                                    Case "ItemCode".ToUpper
                                        lastTransId = .Item(.Row, "TrnasID")
                                        flx_Entry.Item(flx_Entry.Row, "ItemCode") = .Item(.Row, "TrnasID")
                                    Case "desc2".ToUpper
                                        If flx_Entry.GetDataDisplay(flx_Entry.Row, "desc2").Trim.Length = 0 Then
                                            flx_Entry.Item(flx_Entry.Row, "desc2") = .Item(.Row, "Description")
                                        End If
                                    Case "RateIncVat".ToUpper
                                        flx_Entry.Item(flx_Entry.Row, "RateIncVat") = IIf(Val(flx_ItemList.Item(flx_ItemList.Row, "RateIncOfVAT")) = 0, False, True)
                                    Case "VATPercentage".ToUpper
                                        flx_Entry.Item(flx_Entry.Row, "VATPercentage") = Format(.Item(.Row, "VATPerc"), "0.000")
                                    Case "Rate".ToUpper
                                        If rateCutPer.Trim.Length = 0 Then
                                            '@2023050011 - below condition will be executed when data is coming from SRT-10 new form.
                                            If SearchColumns("RRATE") Then
                                                ' Retail rate is used when RRATE is present, as in
                                                ' the normal path, and only fills an empty or zero
                                                ' rate.
                                                If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "Rate")) = 0 Then
                                                    flx_Entry.Item(flx_Entry.Row, "Rate") = Format(.Item(.Row, "RETAIL_RATE"), "0.000")
                                                    flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(.Item(.Row, "RETAIL_RATE"), "0.000")
                                                    flx_Entry.Item(flx_Entry.Row, "RRATE") = Format(.Item(.Row, "RETAIL_RATE"), "0.000")
                                                End If
                                            Else
                                                ' Without RRATE, the master SaleRate fills an empty
                                                ' or zero rate, with no last-rate or rate-level
                                                ' lookup. WRATE, when present, gets the same value.
                                                If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "Rate")) = 0 Then
                                                    flx_Entry.Item(flx_Entry.Row, "Rate") = Format(.Item(.Row, "SaleRate"), "0.000")
                                                    flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(.Item(.Row, "SaleRate"), "0.000")
                                                    If SearchColumns("WRATE") Then flx_Entry.Item(flx_Entry.Row, "WRATE") = Format(.Item(.Row, "SaleRate"), "0.000")
                                                End If
                                            End If

                                        Else
                                            ' As in the normal path, a quotation rate replaces the
                                            ' line rate unconditionally.
                                            flx_Entry.Item(flx_Entry.Row, "Rate") = Format(Val(CutPer(0)), "0.000")
                                            flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(Val(CutPer(0)), "0.000")
                                        End If
                                    Case "disper".ToUpper
                                        If rateCutPer.Trim.Length = 0 Then
                                            ' The default discount is applied whenever there is no
                                            ' quotation, without the ItemCode test used in the
                                            ' normal path.
                                            flx_Entry.Item(flx_Entry.Row, "disper") = Format(_DISC_PERC, "0.000")
                                        Else
                                            flx_Entry.Item(flx_Entry.Row, "disper") = Format(Val(CutPer(1)), "0.000")
                                        End If
                                    Case "cut".ToUpper
                                        If EditMode = True Then
                                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "cut")) = 0 Then
                                                flx_Entry.Item(flx_Entry.Row, "cut") = .Item(.Row, "cut")
                                            End If
                                        Else
                                            flx_Entry.Item(flx_Entry.Row, "cut") = .Item(.Row, "cut")
                                        End If
                                    Case "per".ToUpper
                                        If EditMode = True Then
                                            If flx_Entry.GetDataDisplay(flx_Entry.Row, "per").Trim.Length = 0 Then
                                                flx_Entry.Item(flx_Entry.Row, "per") = Mid(.Item(.Row, "per"), 1, 1)
                                            End If
                                        Else
                                            flx_Entry.Item(flx_Entry.Row, "per") = Mid(.Item(.Row, "per"), 1, 1)
                                        End If
                                    Case "itcode".ToUpper
                                        ' The editor shows the item code here, not the name, so
                                        ' the scanned code stays visible in the cell.
                                        txt_GrdEditor.Text = flx_ItemList.Item(flx_ItemList.Row, "code")
                                        flx_Entry.Item(flx_Entry.Row, "itcode") = .Item(.Row, "code")
                                    Case "pack".ToUpper
                                        ' The pack is always overwritten in barcode entry.
                                        flx_Entry.Item(flx_Entry.Row, "pack") = .Item(.Row, "pack")
                                    Case "BATCHNO"
                                        flx_Entry.Item(flx_Entry.Row, "BATCHNO") = .Item(.Row, "BATCHNO")
                                    Case "HSNCODE"
                                        flx_Entry.Item(flx_Entry.Row, "HSNCODE") = .Item(.Row, "HSNCODE")
                                    Case "KIND"
                                        flx_Entry.Item(flx_Entry.Row, "KIND") = .Item(.Row, "KIND")
                                    Case "CAL_BILL_AMT"
                                        flx_Entry.Item(flx_Entry.Row, "CAL_BILL_AMT") = .Item(.Row, "CAL_BILL_AMT")
                                    Case "POST"
                                        flx_Entry.Item(flx_Entry.Row, "POST") = .Item(.Row, "POST")
                                    Case "AL_ID"
                                        flx_Entry.Item(flx_Entry.Row, "AL_ID") = .Item(.Row, "ADDLESS_ID")
                                    Case "AL_AC_ID"
                                        flx_Entry.Item(flx_Entry.Row, "AL_AC_ID") = .Item(.Row, "ADDLESS_AC_ID")
                                    Case "AL_DESC"
                                        flx_Entry.Item(flx_Entry.Row, "AL_DESC") = .Item(.Row, "ADDLESS_DESC")

                                    Case "PRATE"
                                        flx_Entry.Item(flx_Entry.Row, "PRATE") = PACK_RATE

                                    Case "CHKKG"
                                        If EditMode = False Then
                                            flx_Entry.Item(flx_Entry.Row, "CHKKG") = Val(.Item(.Row, "WIDTH"))

                                        End If
                                    Case "CHKMTRS"
                                        If EditMode = False Then
                                            flx_Entry.Item(flx_Entry.Row, "CHKMTRS") = Val(.Item(.Row, "LENGTHS"))
                                        End If
                                    Case "SIZES"
                                        If EditMode = False Then
                                            flx_Entry.Item(flx_Entry.Row, "SIZES") = Val(.Item(.Row, "SIZES"))
                                        End If
                                    Case "ITEM_PRINT_NAME"
                                        If .GetDataDisplay(.Row, "ItemName").Contains("#") Then
                                            flx_Entry.Item(flx_Entry.Row, "ITEM_PRINT_NAME") = .GetDataDisplay(.Row, "ItemName").Split("#")(0).Trim
                                        Else
                                            flx_Entry.Item(flx_Entry.Row, "ITEM_PRINT_NAME") = .GetDataDisplay(.Row, "ItemName").Trim
                                        End If

                                        '******************MULTI GROUP **********************************************
                                    Case "GRPNAME"
                                        flx_Entry.Item(flx_Entry.Row, "GRPNAME") = .Item(.Row, "grpname")
                                        '********************DESIGN NUMBER*******************************************************
                                    Case "DESIGN_IMG"
                                        flx_Entry.Item(flx_Entry.Row, "DESIGN_IMG") = .Item(.Row, "design_img")

                                        '****************Qulaity Number**********************
                                    Case "QNAME"
                                        flx_Entry.Item(flx_Entry.Row, "QNAME") = .Item(.Row, "QNAME")
                                    Case "DESG"
                                        If Not IsNothing(flx_Entry.Item(flx_Entry.Row, "DESG")) Then
                                            If CType(flx_Entry.Item(flx_Entry.Row, "DESG"), Object).ToString.Trim.Length = 0 Then
                                                flx_Entry.Item(flx_Entry.Row, "DESG") = .Item(.Row, "DESG")
                                            End If
                                        Else
                                            flx_Entry.Item(flx_Entry.Row, "DESG") = .Item(.Row, "DESG")
                                        End If
                                    Case "GST_SGR"
                                        flx_Entry.Item(flx_Entry.Row, "GST_SGR") = Val(.Item(.Row, "GST_SGR"))
                                        '*************CCD
                                    Case "CCD"
                                        flx_Entry.Item(flx_Entry.Row, "CCD") = Val(.Item(.Row, "CCD"))
                                    Case "PURCH_RATE"
                                        flx_Entry.Item(flx_Entry.Row, "PURCH_RATE") = Val(.Item(.Row, "PurcRate"))

                                End Select
                            End With
                        End If

                    Next

                    ' Item-wise GST runs only after every column is filled, so it sees the new
                    ' rate, VAT and item id. It uses the bill date, party, invoice type and state
                    ' code.
                    _ComnFunc.GSTItemwiseManage(_ITEMWISE_GST, txtmsk_Date.Text, flx_Entry, flx_Entry.Row, _CompanyID, Val(txt_Account.Tag), conn, lastTransId, cmb_invtype.Text, state_code)

                    If EditMode = False Then
                        ' The adat percentage is set only for new entries and only when the adat
                        ' column exists.
                        If SearchColumns("adat") Then flx_Entry.Item(flx_Entry.Row, "adat") = _ADAT_PERC
                    End If

                    If BARCODE_ENTRY = False Then
                        ' The first letter of the lister's per decides the target column: "P" puts
                        ' the pack into PCS, and any other letter puts it into QTY. For example,
                        ' per "Mtr" with pack 10 sets QTY to 10.
                        Select Case Mid(flx_ItemList.Item(flx_ItemList.Row, "per"), 1, 1).ToUpper
                            Case "P"
                                If FindColumn("PCS") >= 0 Then
                                    ' ItemCode is read as it stands after the loop above. PCS is
                                    ' written only when that value is zero and the PCS column
                                    ' exists, since FindColumn returning a negative value means
                                    ' the column is absent.
                                    If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then
                                        flx_Entry.Item(flx_Entry.Row, FindColumn("PCS")) = flx_ItemList.Item(flx_ItemList.Row, "pack")
                                    End If
                                End If
                            Case Else
                                ' A non-piece unit gets the pack as quantity, subject to the same
                                ' ItemCode-zero test.
                                If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then
                                    flx_Entry.Item(flx_Entry.Row, FindColumn("QTY")) = flx_ItemList.Item(flx_ItemList.Row, "pack")
                                End If
                        End Select
                    Else
                        ' In barcode entry, PCS or QTY is always set from the pack, whatever the
                        ' row already holds.
                        Select Case Mid(flx_ItemList.Item(flx_ItemList.Row, "per"), 1, 1).ToUpper
                            Case "P"
                                If FindColumn("PCS") >= 0 Then
                                    flx_Entry.Item(flx_Entry.Row, FindColumn("PCS")) = flx_ItemList.Item(flx_ItemList.Row, "pack")
                                End If
                            Case Else
                                flx_Entry.Item(flx_Entry.Row, FindColumn("QTY")) = flx_ItemList.Item(flx_ItemList.Row, "pack")
                        End Select
                    End If

                    ' A row whose ITEMCODE is missing, zero or negative has every cell drawn in
                    ' red to flag that no valid item is attached.
                    If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) <= 0 Then
                        flx_Entry.GetCellRange(flx_Entry.Row, 0, flx_Entry.Row, flx_Entry.Cols.Count - 1).StyleNew.ForeColor = Color.Red
                    End If
                    ' The item lister is hidden and focus goes back to the entry grid so data
                    ' entry can continue on the same row.
                    ShowItemLister(False)
                    flx_Entry.Focus()
                    ' When CO_SALE_PBILL_LST_ITEM_SRCH is "1", taka entry opens for the chosen
                    ' item, using its name and id from the row just filled.
                    If APP_OPTIONS.CO_SALE_PBILL_LST_ITEM_SRCH = "1" Then ShowTakaEntry(True, flx_Entry.Item(flx_Entry.Row, "desc1"), 0, flx_Entry.Item(flx_Entry.Row, "ItemCode"), "")
                End If
            End With
        Catch ex As Exception
            ' Any failure is reported with the method name. Cells already written before the
            ' failure keep their new values.
            Exceptions(ex.Message, "SelectItem")
        End Try
    End Sub


#End Region


End Class
