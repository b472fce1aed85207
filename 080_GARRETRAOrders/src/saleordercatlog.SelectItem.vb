' Copies the item picked in the item lister grid into the current line of the sale order entry
' grid and works out that line's rate. SelectItem walks the entry grid's columns in order and
' fills each one it recognises from the lister's selected row, so one column's value can depend on
' columns that come earlier in that order. The rate comes from a party quotation when party-wise
' items are on and one exists. Otherwise it comes from GetLastRate, and it is passed through the
' rate-level lookup when the item rate level is PARTYWISE. Once the line is filled, the lister is
' hidden and focus goes back to the entry grid.
Imports System
Imports RaldaDor
Imports MySql.Data.MySqlClient
Imports System.Data
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports GARRETRA.Options

Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the current entry row from the lister's selected row. Any exception is reported
    ''' through Exceptions, and the lister is then left open because the closing steps are skipped.
    ''' </summary>
    Private Sub SelectItem()
        Dim l As Integer
        Dim itemType As String = ""
        Dim DET() As String = Nothing
        Dim otvar As String = ""

        Try


            With Me.flx_ItemList
                ' With no rows there is nothing to copy, so the method leaves without hiding the
                ' lister or moving focus.
                If .Rows.Count < 1 Then Exit Sub
                If PARTYWISE_ITEMS = True Then
                    ' The quotation text for this account and item is split on semicolons: element
                    ' 0 is taken as the rate and element 1 as the discount percentage.
                    itemType = Services.GetPartywiseItemData(Val(txt_Account.Tag), .Item(.Row, "TrnasID"), _CompanyID, conn)
                    If itemType.Trim.Length > 0 Then
                        DET = itemType.Split(";")
                    Else
                        ' After this message the copy still goes on with an empty itemType, so the
                        ' line gets the last-rate path as if party-wise items were off.
                        MessageBox.Show("Quotation not found!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If

                For l = 0 To Me.flx_Entry.Cols.Count - 1

                    ' Each label is compared with the upper-cased column name, so the literal
                    ' labels further down must be upper case to match. Entry columns with no
                    ' matching label are left untouched.
                    Select Case Me.flx_Entry.Cols(l).Name.ToUpper
                        Case "desc1".ToUpper
                            ' The in-place editor shows the item name when typing by name and the
                            ' item code when using barcodes (see itcode below).
                            If BARCODE_ENTRY = False Then Me.txt_GrdEditor.Text = .Item(.Row, "ItemName")
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "desc1") = .Item(.Row, "ItemName")
                        Case "desc2".ToUpper
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "desc2") = .Item(.Row, "Description")
                        Case "RateIncVat".ToUpper
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "RateIncVat") = IIf(Val(.Item(Me.flx_ItemList.Row, "RateIncOfVAT")) = 0, False, True)
                        Case "VATPercentage".ToUpper
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "VATPercentage") = Format(.Item(.Row, "VATPerc"), "0.000")
                        Case "Rate".ToUpper
                            ' An empty itemType means no quotation applies. The line's rates are
                            ' cleared before the lookup so that an error in the lookup leaves them
                            ' at zero rather than at an earlier item's rate.
                            If itemType.Trim.Length = 0 Then
                                Me.flx_Entry.Item(Me.flx_Entry.Row, "AcItemRate") = 0
                                Me.flx_Entry.Item(Me.flx_Entry.Row, "Rate") = 0
                                ' GetLastRate falls back to the lister's SaleRate. For example,
                                ' with a sale rate of 100 and a last bill rate of 120 for this
                                ' party, lastRate is 120.
                                Dim lastRate As Double = GetLastRate(Me.flx_ItemList.GetDataDisplay(Me.flx_ItemList.Row, "TrnasID"), Me.flx_ItemList.GetDataDisplay(Me.flx_ItemList.Row, "SaleRate"))
                                Dim newitemrate As Double = 0
                                If Me.APP_OPTIONS.CO_ITEM_RATE_LEVEL = "PARTYWISE" Then
                                    ' The option flag "1" becomes True for the call. otvar
                                    ' receives the screen name, which is written below when that
                                    ' column exists.
                                    newitemrate = Me._ComnFunc.GetRateLevelRate(Me.flx_ItemList.GetDataDisplay(Me.flx_ItemList.Row, "TrnasID"), Val(CMB_RATE_LVL.Text), lastRate, otvar, conn, IIf(Val(Me.APP_OPTIONS.CO_SALE_RATE_FRM_MST) = 1, True, False), Val(txt_Account.Tag))
                                    Me.flx_Entry.Item(Me.flx_Entry.Row, "AcItemRate") = newitemrate.ToString("0.00")
                                    Me.flx_Entry.Item(Me.flx_Entry.Row, "Rate") = newitemrate.ToString("0.00")
                                    If SearchColumns("item_screen_name") = True Then
                                        Me.flx_Entry.Item(Me.flx_Entry.Row, "item_screen_name") = otvar
                                    End If
                                Else
                                    ' Rates from this path are written with two decimals, and
                                    ' quotation rates with three.
                                    Me.flx_Entry.Item(Me.flx_Entry.Row, "AcItemRate") = lastRate.ToString("0.00")
                                    Me.flx_Entry.Item(Me.flx_Entry.Row, "Rate") = lastRate.ToString("0.00")
                                    If SearchColumns("item_screen_name") = True Then
                                        Me.flx_Entry.Item(Me.flx_Entry.Row, "item_screen_name") = otvar
                                    End If
                                End If
                            Else
                                ' A quotation rate replaces the rate of an earlier item on the line.
                                Me.flx_Entry.Item(Me.flx_Entry.Row, "Rate") = Format(Val(DET(0)), "0.000")
                                Me.flx_Entry.Item(Me.flx_Entry.Row, "AcItemRate") = Format(Val(DET(0)), "0.000")
                            End If
                        Case "ItemCode".ToUpper
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "ItemCode") = .Item(.Row, "TrnasID")
                        Case "disper".ToUpper
                            ' Without a quotation the discount is zeroed only while the entry
                            ' row's ItemCode reads 0. So whether it is cleared depends on whether
                            ' the ItemCode column comes before disper in the column order.
                            If itemType.Trim.Length = 0 Then
                                If Val(Me.flx_Entry.GetDataDisplay(Me.flx_Entry.Row, "ItemCode")) = 0 Then
                                    Me.flx_Entry.Item(Me.flx_Entry.Row, "disper") = Format(0, "0.000")
                                End If
                            Else
                                Me.flx_Entry.Item(Me.flx_Entry.Row, "disper") = Format(Val(DET(1)), "0.000")
                            End If
                        Case "cut".ToUpper
                            ' A cut already typed on the line is kept. The lister's value is used
                            ' only when the line's cut reads 0.
                            If Val(Me.flx_Entry.GetDataDisplay(Me.flx_Entry.Row, "cut")) = 0 Then
                                Me.flx_Entry.Item(Me.flx_Entry.Row, "cut") = .Item(.Row, "cut")
                            End If
                        Case "per".ToUpper
                            If Me.flx_Entry.GetDataDisplay(Me.flx_Entry.Row, "per").Trim.Length = 0 Then
                                ' Only the first character of the lister's unit is stored, and
                                ' only if the line has none yet.
                                Me.flx_Entry.Item(Me.flx_Entry.Row, "per") = Mid(.Item(.Row, "per"), 1, 1)
                            End If
                        Case "itcode".ToUpper
                            If BARCODE_ENTRY = True Then Me.txt_GrdEditor.Text = .Item(.Row, "code")
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "itcode") = .Item(.Row, "code")
                        Case "pack".ToUpper
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "pack") = .Item(.Row, "pack")
                            ' A positive pack size also becomes the line's piece count.
                            If .Item(.Row, "pack") > 0 Then Me.flx_Entry.Item(Me.flx_Entry.Row, "PCS") = .Item(.Row, "pack")
                        Case "BATCHNO"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "BATCHNO") = .Item(.Row, "BATCHNO")
                        Case "HSNCODE"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "HSNCODE") = .Item(.Row, "HSNCODE")
                        Case "KIND"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "KIND") = .Item(.Row, "KIND")

                        Case "CAL_BILL_AMT"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "CAL_BILL_AMT") = .Item(.Row, "CAL_BILL_AMT")
                        Case "POST"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "POST") = .Item(.Row, "POST")
                        Case "AL_ID"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "AL_ID") = .Item(.Row, "ADDLESS_ID")
                        Case "AL_AC_ID"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "AL_AC_ID") = .Item(.Row, "ADDLESS_AC_ID")
                        Case "AL_DESC"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "AL_DESC") = .Item(.Row, "ADDLESS_DESC")
                        Case "PRATE"
                            ' The pack rate comes from the form's PACK_RATE value, not from the
                            ' lister row.
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "PRATE") = PACK_RATE
                        Case "SIZES"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "SIZES") = .Item(.Row, "SIZES")
                        Case "COLOR"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "COLOR") = .Item(.Row, "COLOR")
                        Case "BRAND"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "BRAND") = .Item(.Row, "BRAND")
                        Case "MTRDTAIL"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "MTRDTAIL") = .Item(.Row, "MTRDTAIL")
                        Case "ITEM_PRINT_NAME"
                            ' The print name is the item name before the first '#'. For example,
                            ' "Shirt # Blue" gives "Shirt".
                            If Me.flx_ItemList.GetDataDisplay(Me.flx_ItemList.Row, "ItemName").Contains("#") = True Then
                                Me.flx_Entry.Item(Me.flx_Entry.Row, "ITEM_PRINT_NAME") = Me.flx_ItemList.GetDataDisplay(Me.flx_ItemList.Row, "ItemName").Split(New Char() {"#"c})(0).Trim
                            Else
                                Me.flx_Entry.Item(Me.flx_Entry.Row, "ITEM_PRINT_NAME") = Me.flx_ItemList.GetDataDisplay(Me.flx_ItemList.Row, "ItemName").Trim
                            End If
                        Case "GRPNAME"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "GRPNAME") = .Item(.Row, "grpname")
                        Case "DESIGN_IMG"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "DESIGN_IMG") = .Item(.Row, "design_img")
                        Case "QNAME"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "QNAME") = .Item(.Row, "QNAME")
                        Case "DESG"
                            Me.flx_Entry.Item(Me.flx_Entry.Row, "DESG") = .Item(.Row, "DESG")
                    End Select
                Next
            End With
            ' Only a copy that finishes without error reaches this step, which closes the lister
            ' and returns the user to the entry grid.
            ShowItemLister(False)
            Me.flx_Entry.Focus()
        Catch ex As Exception
            Call Exceptions(ex.Message, "SelectItem")
        End Try
    End Sub

    ''' <summary>
    ''' Returns this party's most recent billed rate for the item, or currentrate when there is no
    ''' such bill, when the sale-rate-from-master option is "1", or when the query fails.
    ''' </summary>
    Private Function GetLastRate(ByVal itemcode As Integer, ByVal currentrate As Double) As Double
        Dim rsp As DataTable = New DataTable
        Dim query As String = ""
        Dim lastRate As Double = currentrate

        Try
            ' Exit Try still runs Finally, and lastRate still holds currentrate.
            If Me.APP_OPTIONS.CO_SALE_RATE_FRM_MST = "1" Then Exit Try
            ' Only bills whose MenuType is between 201 and 299 for the selected account are
            ' searched. The newest one by BillDate wins, and LIMIT 1 keeps a single row.
            query = "select btrans.`RATE` from billmaster left join btrans on (btrans.`BILLTRANSID`=billmaster.`TrnasID`) where (btrans.`ITEMCODE`=" & itemcode & ") and (billmaster.`MenuType` between 201 and 299) and (billmaster.`AcTrnasID`=" & Val(txt_Account.Tag) & ") order by billmaster.`BillDate` desc limit 1;"
            rsp = Services.ExecuteQuery(query, conn).Tables(0)
            If rsp.Rows.Count > 0 Then
                lastRate = rsp.Rows(0).Item("RATE")
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "GetLastRate")
        Finally
            ' The table is disposed on every path, including the early exit and the error path.
            rsp.Dispose()
        End Try
        Return lastRate
    End Function

End Class
