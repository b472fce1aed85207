' Copies the item picked in the item lister grid (flx_ItemList) into the current row of the sale
' challan entry grid (flx_Entry), then hides the lister and returns focus to the entry grid.
' Filling is driven by the entry grid's own columns, so only columns present in that grid are
' written. The rate comes from a party-wise quotation string when one exists. Otherwise it comes
' from GetLastRate, which looks up the last sale rate to the same account and falls back to the
' lister's sale rate, optionally passed through a rate level lookup. Both methods read the account
' id from txt_Account.Tag, use the form's connection conn and report errors through Exceptions
' instead of throwing.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Messages
Imports salechallan.Validator
Imports GARRETRA.Common

Partial Public Class SaleChallanForm
    Inherits System.Windows.Forms.Form
#Region "Declaration"

#End Region
    Private Sub SelectItem()
        ' An empty newprice means no quotation was found or asked for; the Rate and disper cases
        ' branch on it.
        Dim newprice As String = ""
        ' Holds the semicolon-separated quotation fields: index 0 is used as the rate and index 1
        ' as the discount percent, so "125.5;10" gives rate 125.5 and disper 10.
        Dim itempriceData() As String = Nothing
        ' Passed into GetRateLevelRate and later written to item_screen_name; it stays empty
        ' unless that call sets it.
        Dim ItemPrintName As String = ""

        Try
            '======================= ADD NEW ITEM TO SALE CHALLAN ENTRY ======================
            If APP_OPTIONS.CO_ADD_NW_ITM_SALECH_ENT = "0" Then
                With flx_ItemList

                    ' An empty lister returns before ShowItemLister, so the lister stays open.
                    If .Rows.Count < 1 Then
                        Return
                    End If
                    '======================== GET PARTY WISE PRICE =========================
                    If PARTYWISE_ITEMS = True Then

                        ' Looks up quotation data by the account id held in txt_Account.Tag and
                        ' the selected item's TrnasID.
                        newprice = Services.GetPartywiseItemData(Val(txt_Account.Tag), .Item(.Row, "TrnasID"), _CompanyID, conn)

                        If newprice.Trim.Length > 0 Then
                            itempriceData = newprice.Split(";")
                        Else
                            ' After this notice the row is still filled, using the last-rate or
                            ' rate-level path instead.
                            MessageBox.Show("Quotation not found!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If

                    ' Columns are visited in grid order; cases that read other entry cells depend
                    ' on that order.
                    For i = 0 To flx_Entry.Cols.Count - 1

                        ' Names are compared in upper case, so column names match regardless of
                        ' letter case.
                        Select Case flx_Entry.Cols(i).Name.ToUpper
                            Case "desc1".ToUpper
                                ' BARCODE_ENTRY picks what the open cell editor shows: the item
                                ' name here, or the item code in the itcode case.
                                If BARCODE_ENTRY = False Then txt_GrdEditor.Text = .Item(.Row, "ItemName")
                                flx_Entry.Item(flx_Entry.Row, "desc1") = .Item(.Row, "ItemName")


                            Case "desc2".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "desc2") = .Item(.Row, "Description")

                            Case "RateIncVat".ToUpper
                                ' Stores a Boolean: any non-zero RateIncOfVAT in the lister means
                                ' the rate includes VAT.
                                flx_Entry.Item(flx_Entry.Row, "RateIncVat") = IIf(Val(flx_ItemList.Item(flx_ItemList.Row, "RateIncOfVAT")) = 0, False, True)

                            Case "VATPercentage".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "VATPercentage") = Format(.Item(.Row, "VATPerc"), "0.000")

                            Case "Rate".ToUpper
                                If newprice.Trim.Length = 0 Then
                                    flx_Entry.Item(flx_Entry.Row, "AcItemRate") = 0
                                    flx_Entry.Item(flx_Entry.Row, "Rate") = 0
                                    '========================= EXISTING SALES RATE =========================
                                    Dim sratedata As Double = GetLastRate(.GetDataDisplay(.Row, "TrnasID"), .GetDataDisplay(.Row, "SaleRate"))
                                    ' Stays 0 unless the rate level option is PARTYWISE.
                                    Dim rateLvl As Double = 0
                                    '========================= RATE LEVEL CODING ===========================
                                    If APP_OPTIONS.CO_ITEM_RATE_LEVEL = "PARTYWISE" Then

                                        ' Uses the selected rate level from CMB_RATE_LVL, the last
                                        ' sale rate as the base, and a flag set only when
                                        ' CO_SALE_RATE_FRM_MST is "1".
                                        rateLvl = _ComnFunc.GetRateLevelRate(.GetDataDisplay(.Row, "TrnasID"), Val(CMB_RATE_LVL.Text), sratedata, ItemPrintName, conn, IIf(Val(APP_OPTIONS.CO_SALE_RATE_FRM_MST) = 1, True, False), Val(txt_Account.Tag))
                                        ' Non-quotation rates are written with two decimals,
                                        ' quotation rates with three.
                                        flx_Entry.Item(flx_Entry.Row, "AcItemRate") = rateLvl.ToString("0.00")
                                        flx_Entry.Item(flx_Entry.Row, "Rate") = rateLvl.ToString("0.00")

                                    Else

                                        flx_Entry.Item(flx_Entry.Row, "AcItemRate") = sratedata.ToString("0.00")
                                        flx_Entry.Item(flx_Entry.Row, "Rate") = sratedata.ToString("0.00")

                                    End If

                                    ' Written only when the entry grid has an item_screen_name
                                    ' column.
                                    If SearchColumns("item_screen_name") = True Then
                                        flx_Entry.Item(flx_Entry.Row, "item_screen_name") = ItemPrintName
                                    End If
                                Else
                                    '========================= QUOTATION RATE =========================

                                    flx_Entry.Item(flx_Entry.Row, "Rate") = Format(Val(itempriceData(0)), "0.000")
                                    ' The quotation rate fills both Rate and AcItemRate, so
                                    ' "125.5" becomes "125.500" in each.
                                    flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(Val(itempriceData(0)), "0.000")
                                End If

                            Case "ItemCode".ToUpper

                                flx_Entry.Item(flx_Entry.Row, "ItemCode") = flx_ItemList.Item(flx_ItemList.Row, "TrnasID")

                            Case "disper".ToUpper
                                If newprice.Trim.Length = 0 Then
                                    ' ItemCode is filled in its own case. Whether this check sees
                                    ' the old code or the newly copied one depends on whether the
                                    ' ItemCode column comes before disper.
                                    If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then
                                        flx_Entry.Item(flx_Entry.Row, "disper") = Format(0, "0.000")
                                    End If
                                Else

                                    flx_Entry.Item(flx_Entry.Row, "disper") = Format(Val(itempriceData(1)), "0.000")

                                End If

                            Case "cut".ToUpper
                                ' Keeps a cut already in the row and copies the lister's cut only
                                ' when the cell is 0 or blank.
                                If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "cut")) = 0 Then
                                    flx_Entry.Item(flx_Entry.Row, "cut") = flx_ItemList.Item(flx_ItemList.Row, "cut")
                                End If


                            Case "per".ToUpper
                                ' Fills per only when blank, taking just its first character, so
                                ' "Mtr" becomes "M".
                                If flx_Entry.GetDataDisplay(flx_Entry.Row, "per").Trim.Length = 0 Then
                                    flx_Entry.Item(flx_Entry.Row, "per") = Mid(flx_ItemList.Item(flx_ItemList.Row, "per"), 1, 1)
                                End If

                            Case "itcode".ToUpper
                                If BARCODE_ENTRY = True Then txt_GrdEditor.Text = .Item(.Row, "code")

                                flx_Entry.Item(flx_Entry.Row, "itcode") = .Item(.Row, "code")

                            Case "pack".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "pack") = .Item(.Row, "pack")
                                ' A positive pack size also seeds the PCS column.
                                If .Item(.Row, "pack") > 0 Then
                                    flx_Entry.Item(flx_Entry.Row, "PCS") = .Item(.Row, "pack")
                                End If

                            Case "BATCHNO".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "BATCHNO") = .Item(.Row, "BATCHNO")

                            Case "HSNCODE".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "HSNCODE") = .Item(.Row, "HSNCODE")

                            Case "KIND".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "KIND") = .Item(.Row, "KIND")

                            Case "CAL_BILL_AMT".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "CAL_BILL_AMT") = .Item(.Row, "CAL_BILL_AMT")

                            Case "POST".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "POST") = .Item(.Row, "POST")

                            Case "AL_ID".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "AL_ID") = .Item(.Row, "ADDLESS_ID")

                            Case "AL_AC_ID".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "AL_AC_ID") = .Item(.Row, "ADDLESS_AC_ID")

                            Case "AL_DESC".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "AL_DESC") = .Item(.Row, "ADDLESS_DESC")

                            Case "PRATE".ToUpper
                                ' PRATE comes from the form's PACK_RATE, not from the lister row.
                                flx_Entry.Item(flx_Entry.Row, "PRATE") = Me.PACK_RATE

                            Case "SIZES".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "SIZES") = .Item(.Row, "SIZES")

                            Case "COLOR".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "COLOR") = .Item(.Row, "COLOR")

                            Case "BRAND".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "BRAND") = .Item(.Row, "BRAND")

                            Case "MTRDTAIL".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "MTRDTAIL") = .Item(.Row, "MTRDTAIL")

                            Case "ITEM_PRINT_NAME".ToUpper
                                ' Keeps only the text before the first '#', so "Shirt # Blue"
                                ' prints as "Shirt".
                                If .GetDataDisplay(.Row, "ItemName").Contains("#") = True Then
                                    flx_Entry.Item(flx_Entry.Row, "ITEM_PRINT_NAME") = .GetDataDisplay(.Row, "ItemName").Split("#")(0).Trim
                                Else
                                    flx_Entry.Item(flx_Entry.Row, "ITEM_PRINT_NAME") = .GetDataDisplay(.Row, "ItemName").Trim
                                End If
                            Case "GRPNAME".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "GRPNAME") = .Item(.Row, "grpname")

                            Case "DESIGN_IMG".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "DESIGN_IMG") = .Item(.Row, "design_img")

                            Case "QNAME".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "QNAME") = .Item(.Row, "QNAME")

                            Case "DESG".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "DESG") = .Item(.Row, "DESG")


                        End Select
                    Next
                End With
            End If

            ' Runs whether or not the item was copied.
            ShowItemLister(False)
            flx_Entry.Focus()

        Catch ex As Exception
            ' Errors are reported here and not rethrown, so a failure can leave the row partly
            ' filled.
            Exceptions(ex.Message, "SelectItem")
        End Try
    End Sub


    ''' <summary>
    ''' Returns the rate of this item on the account's most recent bill with MenuType 201 to 299, or
    ''' currentrate when there is none.
    ''' </summary>
    Private Function GetLastRate(ByVal itemcode As Integer, ByVal currentrate As Double) As Double
        ' Sets the return value first, so the early exit and any caught error both yield
        ' currentrate.
        GetLastRate = currentrate
        Dim dtable As New DataTable : Dim qry As String = ""
        Try
            '=========================== ELIGIBLE FOR SALE CHALLAN FOR GET EXISTING SALE RATE =================

            '=========================== IF DEFAULT RATE FROM MASTER ===================
            If APP_OPTIONS.CO_SALE_RATE_FRM_MST = "1" Then Exit Function
            ' Sorting by BillDate descending with limit 1 picks the latest such bill. The item
            ' code and account id are joined into the SQL text.
            qry = "select btrans.`RATE` from billmaster left join btrans on (btrans.`BILLTRANSID`=billmaster.`TrnasID`) where (btrans.`ITEMCODE`=" & itemcode & ") and (billmaster.`MenuType` " &
            "between 201 and 299) and (billmaster.`AcTrnasID`=" & Val(txt_Account.Tag) & ") order by billmaster.`BillDate` desc limit 1;"

            dtable = Services.ExecuteQuery(qry, conn).Tables(0)
            ' With no matching row the master rate set above is kept.
            If dtable.Rows.Count > 0 Then GetLastRate = dtable.Rows(0).Item("RATE")

        Catch ex As Exception
            Exceptions(ex.Message, "GetLastRate")
        Finally
            ' Runs on every path, including the early exit.
            dtable.Dispose()
        End Try
    End Function

End Class
