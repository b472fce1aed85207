' Copies the item highlighted in the item lister grid (flx_ItemList) into the current row of the
' entry grid (flx_Entry). It walks the entry grid's columns and, for each column name it
' recognises, fills that cell from a matching lister column, so only columns present in the entry
' grid are filled. Form-level flags choose the branch: BARCODE_ENTRY picks between two
' near-identical column maps, EDIT_MODE guards the rate, and PARTY_WISE_ITEM with PARTY_RATE_TYPE
' picks which rate is copied. Afterwards it colours the row by whether an item id was found, calls
' ShowItemLister(False), moves focus, and always renumbers the grid through SetGrdSrNos.
Imports System.Math
Imports RaldaDor.CommonMethods
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers.AccountLister
Imports GARRETRA.Common.CommonMethods
Imports GARRETRA.Listers.CommonLister
Imports GARRETRA.Listers.ItemLister
Imports GARRETRA.Printing.Printing
Imports GARRETRA.Users.Manager

Partial Public Class sorderform
    Inherits System.Windows.Forms.Form

    Private Sub SelectItem()
        ' The lister row is read once into RowNumber, so every copy below takes its values from
        ' that one lister row.
        Dim RowNumber As Integer = 0
        Try
            With flx_ItemList
                ' Leaving here still runs the Finally block, so SetGrdSrNos is called even when
                ' the lister is empty.
                If .Rows.Count < 1 Then Exit Sub
                RowNumber = .Row
                ' The loop runs over the entry grid's columns, not the lister's, so a lister field
                ' reaches the row only if the entry grid has a column with the matching name.
                For ColumnNumber As Integer = 0 To flx_Entry.Cols.Count - 1
                    If BARCODE_ENTRY = False Then
                        ' Column names are upper-cased and compared with upper-cased literals, so
                        ' matching ignores case, and a column such as "Desc1" still lands in the
                        ' desc1 case.
                        Select Case flx_Entry.Cols(ColumnNumber).Name.ToUpper
                            Case "desc1".ToUpper
                                If BARCODE_ENTRY = False Then
                                    ' When an itcode column exists and is visible, the editor text
                                    ' shows the item code and both itcode and desc1 are filled;
                                    ' otherwise the editor shows the item name.
                                    If FindColumn("itcode") >= 0 AndAlso flx_Entry.Cols("itcode").Visible = True Then
                                            txt_GrdEditor.Text = .Item(RowNumber, "code")
                                            flx_Entry.Item(flx_Entry.Row, "itcode") = .Item(RowNumber, "code")
                                            flx_Entry.Item(flx_Entry.Row, "desc1") = .Item(RowNumber, "ItemName")
                                    Else
                                            txt_GrdEditor.Text = .Item(RowNumber, "ItemName")
                                            flx_Entry.Item(flx_Entry.Row, "desc1") = .Item(RowNumber, "ItemName")
                                    End If
                                Else
                                    flx_Entry.Item(flx_Entry.Row, "desc1") = .Item(RowNumber, "ItemName")
                                End If
                            Case "desc2".ToUpper
                                ' A description the user has already typed is kept; desc2 is
                                ' filled only when its displayed text is blank after trimming.
                                If flx_Entry.GetDataDisplay(flx_Entry.Row, "desc2").Trim.Length = 0 Then flx_Entry.Item(flx_Entry.Row, "desc2") = .Item(RowNumber, "Description")
                            Case "ITEM_SCREEN_NAME"
                                ' This value comes from the form's PARTY_ITEM_TYPE, not from the
                                ' lister row.
                                flx_Entry.Item(flx_Entry.Row, "ITEM_SCREEN_NAME") = PARTY_ITEM_TYPE
                            Case "RateIncVat".ToUpper
                                ' Any numeric value other than zero becomes True; "1" gives True,
                                ' while "0" or a blank (Val gives 0) gives False.
                                flx_Entry.Item(flx_Entry.Row, "RateIncVat") = IIf(Val(flx_ItemList.Item(RowNumber, "RateIncOfVAT")) = 0, False, True)
                            Case "VATPercentage".ToUpper
                                ' The VAT percentage is stored as text with three decimals, so 18
                                ' becomes "18.000".
                                flx_Entry.Item(flx_Entry.Row, "VATPercentage") = Format(flx_ItemList.Item(RowNumber, "VATPerc"), "0.000")
                            Case "Rate".ToUpper
                                ' In edit mode the rate already on the row is left alone, so
                                ' selecting an item again does not overwrite a saved price.
                                If EDIT_MODE = False Then
                                    If PARTY_WISE_ITEM Then
                                        ' For party-wise items with rate type SEMI (any case) the
                                        ' purchase rate is used; every other case uses the sale
                                        ' rate. Rate and AcItemRate always receive the same value
                                        ' here.
                                        If PARTY_RATE_TYPE.ToUpper = "SEMI" Then
                                            flx_Entry.Item(flx_Entry.Row, "Rate") = Format(flx_ItemList.Item(RowNumber, "PurcRate"), "0.000")
                                            flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(flx_ItemList.Item(RowNumber, "PurcRate"), "0.000")
                                        Else
                                            flx_Entry.Item(flx_Entry.Row, "Rate") = Format(flx_ItemList.Item(RowNumber, "SaleRate"), "0.000")
                                            flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(flx_ItemList.Item(RowNumber, "SaleRate"), "0.000")
                                        End If
                                    Else
                                        flx_Entry.Item(flx_Entry.Row, "Rate") = Format(flx_ItemList.Item(RowNumber, "SaleRate"), "0.000")
                                        flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(flx_ItemList.Item(RowNumber, "SaleRate"), "0.000")
                                    End If
                                End If
                            Case "ItemCode".ToUpper
                                ' The entry grid's ItemCode takes the lister's TrnasID column, not
                                ' its code column; the code goes to itcode.
                                flx_Entry.Item(flx_Entry.Row, "ItemCode") = .Item(RowNumber, "TrnasID")
                            Case "disper".ToUpper
                                ' The ItemCode cell is read as it stands at this point in the
                                ' loop; if the ItemCode column comes earlier in the entry grid it
                                ' already holds the new TrnasID. Only a zero or blank item id
                                ' resets the discount to "0.000".
                                If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then flx_Entry.Item(flx_Entry.Row, "disper") = Format(0, "0.000")
                            Case "cut".ToUpper
                                ' An existing non-zero cut value is kept; only a zero or blank cut
                                ' is taken from the lister.
                                If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "cut")) = 0 Then flx_Entry.Item(flx_Entry.Row, "cut") = .Item(RowNumber, "cut")
                            Case "per".ToUpper
                                ' Only the first character of the lister's per value is stored, so
                                ' "PCS" becomes "P", and only when the cell is blank.
                                If flx_Entry.GetDataDisplay(flx_Entry.Row, "per").Trim.Length = 0 Then flx_Entry.Item(flx_Entry.Row, "per") = Mid(.Item(RowNumber, "per"), 1, 1)
                            Case "itcode".ToUpper
                                ' In this branch BARCODE_ENTRY is False, so the editor text is not
                                ' changed here; only the itcode cell is set.
                                If BARCODE_ENTRY Then txt_GrdEditor.Text = .Item(RowNumber, "code")
                                flx_Entry.Item(flx_Entry.Row, "itcode") = .Item(RowNumber, "code")
                            Case "pack".ToUpper
                                ' The same ItemCode test as for disper decides whether pack is
                                ' copied, so its result also depends on column order.
                                If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ItemCode")) = 0 Then flx_Entry.Item(flx_Entry.Row, "pack") = .Item(RowNumber, "pack")
                            Case "BATCHNO"
                                flx_Entry.Item(flx_Entry.Row, "BATCHNO") = .Item(RowNumber, "BATCHNO")
                            Case "HSNCODE"
                                flx_Entry.Item(flx_Entry.Row, "HSNCODE") = .Item(RowNumber, "HSNCODE")
                            Case "KIND"
                                flx_Entry.Item(flx_Entry.Row, "KIND") = .Item(RowNumber, "KIND")
                            Case "CAL_BILL_AMT"
                                flx_Entry.Item(flx_Entry.Row, "CAL_BILL_AMT") = .Item(RowNumber, "CAL_BILL_AMT")
                            Case "POST"
                                flx_Entry.Item(flx_Entry.Row, "POST") = .Item(RowNumber, "POST")
                            Case "AL_ID"
                                ' The three AL_ columns take the lister's ADDLESS_ID,
                                ' ADDLESS_AC_ID and ADDLESS_DESC values under shorter names.
                                flx_Entry.Item(flx_Entry.Row, "AL_ID") = .Item(RowNumber, "ADDLESS_ID")
                            Case "AL_AC_ID"
                                flx_Entry.Item(flx_Entry.Row, "AL_AC_ID") = .Item(RowNumber, "ADDLESS_AC_ID")
                            Case "AL_DESC"
                                flx_Entry.Item(flx_Entry.Row, "AL_DESC") = .Item(RowNumber, "ADDLESS_DESC")
                            Case "ITEM_PRINT_NAME"
                                ' The print name is the item name up to the first '#', trimmed;
                                ' "Shirt # Blue" gives "Shirt", and a name without '#' is only
                                ' trimmed.
                                If .GetDataDisplay(RowNumber, "ItemName").Contains("#") Then
                                    flx_Entry.Item(flx_Entry.Row, "ITEM_PRINT_NAME") = .GetDataDisplay(RowNumber, "ItemName").Split("#")(0).Trim
                                Else
                                    flx_Entry.Item(flx_Entry.Row, "ITEM_PRINT_NAME") = .GetDataDisplay(RowNumber, "ItemName").Trim
                                End If
                            Case "MRP"
                                ' Val turns a non-numeric or blank MRP into 0 instead of raising
                                ' an error.
                                flx_Entry.Item(flx_Entry.Row, "MRP") = Val(.Item(RowNumber, "MRP"))
                            Case "COLOR"
                                ' The entry column is spelled COLOR while the lister column is
                                ' COLOUR.
                                flx_Entry.Item(flx_Entry.Row, "COLOR") = .Item(RowNumber, "COLOUR")
                            Case "BRAND"
                                flx_Entry.Item(flx_Entry.Row, "BRAND") = .Item(RowNumber, "BRAND")
                            Case "MTRDTAIL"
                                flx_Entry.Item(flx_Entry.Row, "MTRDTAIL") = .Item(RowNumber, "MTRDTAIL")
                            Case "GRPNAME"
                                flx_Entry.Item(flx_Entry.Row, "GRPNAME") = .Item(RowNumber, "grpname")
                            Case "DESIGN_IMG"
                                flx_Entry.Item(flx_Entry.Row, "DESIGN_IMG") = .Item(RowNumber, "design_img")
                            Case "QNAME"
                                flx_Entry.Item(flx_Entry.Row, "QNAME") = .Item(RowNumber, "QNAME")
                            Case "DESG"
                                flx_Entry.Item(flx_Entry.Row, "DESG") = .Item(RowNumber, "DESG")
                            Case "GST_SGR"
                                flx_Entry.Item(flx_Entry.Row, "GST_SGR") = .Item(RowNumber, "GST_SGR")
                        End Select
                    Else
                        ' The barcode branch copies the same fields with three differences: the
                        ' rate is set even in edit mode, the discount is always reset, and pack is
                        ' always overwritten.
                        Select Case flx_Entry.Cols(ColumnNumber).Name.ToUpper
                            Case "desc1".ToUpper
                                If BARCODE_ENTRY = False Then txt_GrdEditor.Text = .Item(RowNumber, "ItemName")
                                flx_Entry.Item(flx_Entry.Row, "desc1") = .Item(RowNumber, "ItemName")
                            Case "ItemCode".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "ItemCode") = .Item(RowNumber, "TrnasID")
                            Case "desc2".ToUpper
                                If flx_Entry.GetDataDisplay(flx_Entry.Row, "desc2").Trim.Length = 0 Then flx_Entry.Item(flx_Entry.Row, "desc2") = .Item(RowNumber, "Description")
                            Case "ITEM_SCREEN_NAME"
                                flx_Entry.Item(flx_Entry.Row, "ITEM_SCREEN_NAME") = PARTY_ITEM_TYPE
                            Case "RateIncVat".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "RateIncVat") = IIf(Val(flx_ItemList.Item(RowNumber, "RateIncOfVAT")) = 0, False, True)
                            Case "VATPercentage".ToUpper
                                flx_Entry.Item(flx_Entry.Row, "VATPercentage") = Format(flx_ItemList.Item(RowNumber, "VATPerc"), "0.000")
                            ' With no EDIT_MODE check, a scanned item always takes the list rate,
                            ' whether SEMI purchase rate or sale rate.
                            Case "Rate".ToUpper
                                If PARTY_WISE_ITEM Then
                                    If PARTY_RATE_TYPE.ToUpper = "SEMI" Then
                                        flx_Entry.Item(flx_Entry.Row, "Rate") = Format(flx_ItemList.Item(RowNumber, "PurcRate"), "0.000")
                                        flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(flx_ItemList.Item(RowNumber, "PurcRate"), "0.000")
                                    Else
                                        flx_Entry.Item(flx_Entry.Row, "Rate") = Format(flx_ItemList.Item(RowNumber, "SaleRate"), "0.000")
                                        flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(flx_ItemList.Item(RowNumber, "SaleRate"), "0.000")
                                    End If
                                Else
                                    flx_Entry.Item(flx_Entry.Row, "Rate") = Format(flx_ItemList.Item(RowNumber, "SaleRate"), "0.000")
                                    flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(flx_ItemList.Item(RowNumber, "SaleRate"), "0.000")
                                End If
                            Case "disper".ToUpper
                                ' Every scanned line starts with a "0.000" discount, whatever the
                                ' row held before.
                                flx_Entry.Item(flx_Entry.Row, "disper") = Format(0, "0.000")
                            Case "cut".ToUpper
                                If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "cut")) = 0 Then flx_Entry.Item(flx_Entry.Row, "cut") = .Item(RowNumber, "cut")
                            Case "per".ToUpper
                                If flx_Entry.GetDataDisplay(flx_Entry.Row, "per").Trim.Length = 0 Then flx_Entry.Item(flx_Entry.Row, "per") = Mid(.Item(RowNumber, "per"), 1, 1)
                            Case "itcode".ToUpper
                                ' The editor always shows the item code for a scanned item.
                                txt_GrdEditor.Text = .Item(RowNumber, "code")
                                flx_Entry.Item(flx_Entry.Row, "itcode") = .Item(RowNumber, "code")
                            Case "pack".ToUpper
                                ' Pack is copied with no ItemCode test, because the step after the
                                ' loop uses the lister's pack value as the scanned quantity.
                                flx_Entry.Item(flx_Entry.Row, "pack") = .Item(RowNumber, "pack")
                            Case "BATCHNO"
                                flx_Entry.Item(flx_Entry.Row, "BATCHNO") = .Item(RowNumber, "BATCHNO")
                            Case "HSNCODE"
                                flx_Entry.Item(flx_Entry.Row, "HSNCODE") = .Item(RowNumber, "HSNCODE")
                            Case "KIND"
                                flx_Entry.Item(flx_Entry.Row, "KIND") = .Item(RowNumber, "KIND")
                            Case "CAL_BILL_AMT"
                                flx_Entry.Item(flx_Entry.Row, "CAL_BILL_AMT") = .Item(RowNumber, "CAL_BILL_AMT")
                            Case "POST"
                                flx_Entry.Item(flx_Entry.Row, "POST") = .Item(RowNumber, "POST")
                            Case "AL_ID"
                                flx_Entry.Item(flx_Entry.Row, "AL_ID") = .Item(RowNumber, "ADDLESS_ID")
                            Case "AL_AC_ID"
                                flx_Entry.Item(flx_Entry.Row, "AL_AC_ID") = .Item(RowNumber, "ADDLESS_AC_ID")
                            Case "AL_DESC"
                                flx_Entry.Item(flx_Entry.Row, "AL_DESC") = .Item(RowNumber, "ADDLESS_DESC")
                            Case "ITEM_PRINT_NAME"
                                ' This test reads the lister's current row while the copies read
                                ' RowNumber; both are the same row, since RowNumber was taken from
                                ' .Row at the start.
                                If .GetDataDisplay(.Row, "ItemName").Contains("#") Then
                                    flx_Entry.Item(flx_Entry.Row, "ITEM_PRINT_NAME") = .GetDataDisplay(RowNumber, "ItemName").Split("#")(0).Trim
                                Else
                                    flx_Entry.Item(flx_Entry.Row, "ITEM_PRINT_NAME") = .GetDataDisplay(RowNumber, "ItemName").Trim
                                End If
                            Case "MRP"
                                flx_Entry.Item(flx_Entry.Row, "MRP") = Val(.Item(RowNumber, "MRP"))
                            Case "COLOR"
                                flx_Entry.Item(flx_Entry.Row, "COLOR") = .Item(RowNumber, "COLOUR")
                            Case "BRAND"
                                flx_Entry.Item(flx_Entry.Row, "BRAND") = .Item(RowNumber, "BRAND")
                            Case "MTRDTAIL"
                                flx_Entry.Item(flx_Entry.Row, "MTRDTAIL") = .Item(RowNumber, "MTRDTAIL")
                            Case "GRPNAME"
                                flx_Entry.Item(flx_Entry.Row, "GRPNAME") = .Item(RowNumber, "grpname")
                            Case "DESIGN_IMG"
                                flx_Entry.Item(flx_Entry.Row, "DESIGN_IMG") = .Item(RowNumber, "design_img")
                            Case "QNAME"
                                flx_Entry.Item(flx_Entry.Row, "QNAME") = .Item(RowNumber, "QNAME")
                            Case "DESG"
                                flx_Entry.Item(flx_Entry.Row, "DESG") = .Item(RowNumber, "DESG")
                            Case "GST_SGR"
                                flx_Entry.Item(flx_Entry.Row, "GST_SGR") = .Item(RowNumber, "GST_SGR")
                        End Select
                    End If
                Next
                'Setting Fields Which Is Like Computing........................
                If BARCODE_ENTRY = False Then

                Else
                    ' For scanned items the per unit decides where the pack count goes: a value
                    ' starting with "P" in any case fills PCS when that column exists, and
                    ' anything else, including a blank, fills QTY.
                    Select Case Mid(CType(.Item(.Row, "per"), String), 1, 1).ToUpper
                        Case "P"
                            If FindColumn("PCS") >= 0 Then Me.flx_Entry.Item(Me.flx_Entry.Row, FindColumn("PCS")) = .Item(.Row, "pack")
                        Case Else
                            Me.flx_Entry.Item(Me.flx_Entry.Row, FindColumn("QTY")) = .Item(.Row, "pack")
                    End Select
                End If
            End With
            ' A blank or non-numeric item id gives Val 0, so a row with no matched item is shown
            ' in red.
            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) <= 0 Then
                ' The colour is applied to a new style over every column of the current row, so
                ' the whole line changes colour.
                flx_Entry.GetCellRange(flx_Entry.Row, 0, flx_Entry.Row, flx_Entry.Cols.Count - 1).StyleNew.ForeColor = Color.Red
            Else
                flx_Entry.GetCellRange(flx_Entry.Row, 0, flx_Entry.Row, flx_Entry.Cols.Count - 1).StyleNew.ForeColor = Color.Black
                ' Design numbers are set only for a matched item, and only when the grid has an
                ' ITEM_DSGNNO column, using the item id as an integer.
                If SearchColumns("ITEM_DSGNNO") Then SetDesignNumbers(CInt(Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE"))), flx_Entry.Row)
            End If

            ' This runs after the row is filled and coloured, and before focus moves.
            ShowItemLister(False)
            If BARCODE_ENTRY Then
                ' In barcode mode two InsertNewRowAtLast calls run, then whatever row is last at
                ' that point is removed before focus moves through FocusToColumn.
                InsertNewRowAtLast()
                InsertNewRowAtLast()
                flx_Entry.Rows.Remove(flx_Entry.Rows.Count - 1)
                Me.FocusToColumn()
            Else
                ' In normal entry, focus goes back to the entry grid, so typing carries on in the
                ' row just filled.
                flx_Entry.Select()
                flx_Entry.Focus()
            End If

        Catch ex As Exception
            ' Any error is passed to Exceptions with this method's name, and the Finally block
            ' still runs afterwards.
            Exceptions(ex.Message, "SelectItem")
        Finally
            ' Runs on every exit, whether normal, the empty-lister early exit or an exception, so
            ' serial numbers are renumbered each time.
            Me.SetGrdSrNos()
        End Try
    End Sub
End Class
