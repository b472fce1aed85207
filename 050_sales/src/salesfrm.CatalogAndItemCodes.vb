' Fills the sales entry grid flx_Entry from selected catalogues or a typed product code, pushes
' rate-level prices into rows already entered, and sets the clearance flag on referenced purchase
' bills in billmaster. Catalogue loads query catlog joined to catlogtrans, copy only the result
' columns for which SearchColumns returns True into consecutive grid rows starting at 1, then
' recompute each row's formulas and the net amount. Code lookups go through
' Services.GetRetailItemDataOnCode and write into one given row, mirroring RATE into ACITEMRATE
' and, where present, WRATE and RRATE. Every query runs on the form's shared conn, and errors are
' passed to Exceptions with a method name instead of being raised.
Imports MySql.Data.MySqlClient
Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Splits the value's text on commas and keeps only the pieces that parse as Long after
    ''' trimming, so only digits and commas reach the SQL IN lists built from it. For example, " 12,
    ''' x,007" gives "12,7": the "x" is dropped and Long.ToString turns 007 into 7. A Nothing value
    ''' converts to an empty string and yields an empty result.
    ''' </summary>
    Private Function SafeIdList(ByVal pValue As Object) As String
        Dim _ids As New List(Of String)
        For Each _part As String In Convert.ToString(pValue).Split(","c)
            Dim _id As Long
            If Long.TryParse(_part.Trim, _id) Then _ids.Add(_id.ToString)
        Next
        Return String.Join(",", _ids)
    End Function

    ''' <summary>
    ''' Loads every line of the selected catalogues into the grid. The catalogue's ITMWISE flag
    ''' decides what catlogtrans.DISGID points at.
    ''' </summary>
    Private Sub LoadCatalogueDesigngs()
        Dim _Dt As New DataTable
        Dim _Query As String = ""
        Dim _CurRow As Integer = 0
        Try
            _Query = "SELECT ITMWISE FROM catlog WHERE (TrnasID in (" & SafeIdList(cmbCat.EditValue) & "));"
            _Dt = Services.ExecuteQuery(_Query, conn).Tables(0)
            ' Only the first catalogue row's ITMWISE is checked, even when several ids are
            ' selected. If no catalogue matches, Rows(0) throws and the Catch reports it. With a
            ' value of 0, DISGID is a design id, and the item is reached through
            ' designmaster.QUALITYID. Otherwise DISGID is the item id itself, and CUT, PACK and
            ' PER come from itemmaster.
            If Val(_Dt.Rows(0).Item("ITMWISE")) = 0 Then
                _Query = "SELECT 1 as qty,catlog.TrnasID AS CATID,catlog.CAT,catlogtrans.RATE,designmaster.DESIGN AS DESG,SUBSTRING(designmaster.PER, 1, 1) AS PER,itemmaster.`ITEMNAME` AS DESC1,itemmaster.`TRNASID` AS ITEMCODE,designmaster.`CUT`,designmaster.`PACK` FROM catlog INNER JOIN catlogtrans ON (catlog.TrnasID = catlogtrans.CATID) INNER JOIN designmaster ON (catlogtrans.DISGID = designmaster.TRNASID) INNER JOIN `itemmaster` ON (itemmaster.`TRNASID` = designmaster.`QUALITYID`) WHERE (catlog.TrnasID in (" & SafeIdList(cmbCat.EditValue) & "));"
            Else
                _Query = "SELECT 1 as qty,catlog.TrnasID AS CATID,catlog.CAT,catlogtrans.RATE,itemmaster.`ITEMNAME` AS DESC1,SUBSTRING(itemmaster.PER, 1, 1) AS PER,itemmaster.`TRNASID` AS ITEMCODE,itemmaster.`CUT`,itemmaster.`PACK` FROM catlog INNER JOIN catlogtrans ON (catlog.TrnasID = catlogtrans.CATID) INNER JOIN `itemmaster` ON (itemmaster.`TRNASID` = catlogtrans.`DISGID`) WHERE (catlog.TrnasID in (" & SafeIdList(cmbCat.EditValue) & "));"
            End If
            _Dt.Reset()
            _Dt = Services.ExecuteQuery(_Query, conn).Tables(0)
            If _Dt.Rows.Count > 0 Then
                With flx_Entry
                    ' Redraw stays off while cells are filled one by one and is turned back on
                    ' before the totals are recalculated.
                    .Redraw = False
                    ' Row 0 is the header row, so n result rows need n+1 grid rows. Any lines
                    ' already in the grid are overwritten or cut off.
                    .Rows.Count = _Dt.Rows.Count + 1
                    For Each vrow As DataRow In _Dt.Rows
                        _CurRow += 1
                        For Each clm As DataColumn In _Dt.Columns
                            If SearchColumns(clm.ColumnName) Then
                                Select Case clm.ColumnName.ToUpper
                                    Case "RATE"
                                        .Item(_CurRow, clm.ColumnName) = vrow.Item(clm.ColumnName)
                                        ' The catalogue rate also becomes the row's ACITEMRATE, so
                                        ' both rate columns start equal.
                                        .Item(_CurRow, "ACITEMRATE") = vrow.Item(clm.ColumnName)
                                    Case Else
                                        .Item(_CurRow, clm.ColumnName) = vrow.Item(clm.ColumnName)
                                End Select
                            End If
                        Next
                        ' Per-row formulas have to run before CalculateNETAmount sums the rows.
                        EvaluatateFormulaAndTotals(_CurRow)
                    Next
                    .Redraw = True

                    CalculateNETAmount(True)
                    SetItemsSerials()
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadCatalogueDesigngs")
        Finally
            _Dt.Dispose()
            ' Serial numbers are renumbered in Finally, so they are set even when a query fails
            ' partway through.
            SetGrdSrNos(flx_Entry)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the drop-down list for the itcode column from every itemmaster code, separated by
    ''' pipes. The database is queried only when the column exists (index above 0) and is visible.
    ''' </summary>
    Private Sub SetItemCodeList()
        Dim _codelist As String = "|"
        Dim _dt As New DataTable
        Dim _column As Integer = 0
        Try
            With flx_Entry
                _column = FindColumn("itcode")
                If _column > 0 Then
                    If .Cols(_column).Visible Then
                        _dt = Services.ExecuteQuery("select itcode from itemmaster order by itcode;", conn).Tables(0)
                        For Each row As DataRow In _dt.Rows
                            _codelist = _codelist & row("ITCODE") & "|"
                        Next
                        ' Removes the trailing pipe. For codes A and B the text goes "|" to
                        ' "|A|B|" to "|A|B", keeping the leading pipe. With no codes, "|" becomes
                        ' an empty list.
                        _codelist = Mid(_codelist, 1, _codelist.Length - 1)
                        .Cols("itcode").ComboList = _codelist
                    End If
                End If
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "SetItemCodeList")
        Finally
            _dt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when _EPT_DTBLE has at least one row whose ColDBField equals the name. The name
    ''' is put inside a quoted DataTable.Select filter. If a name with a quote makes the filter
    ''' throw, the error is reported and the result stays False.
    ''' </summary>
    Private Function ColumnExistInEPT(pcolName As String) As Boolean
        Dim _Exist As Boolean = False
        Try
            _Exist = _EPT_DTBLE.Select("ColDBField='" & pcolName & "'").Length > 0
        Catch ex As Exception
            Exceptions(ex.Message, "ColumnExistInEPT")
        End Try
        Return _Exist
    End Function
    ''' <summary>
    ''' Fills grid row mRow from a product code and returns True only when the lookup returned at
    ''' least one row. A blank code shows a message and returns False. The Finally block still
    ''' resets the cursor, because Exit Function inside Try runs Finally.
    ''' </summary>
    Private Function GetItemDataBasedOnCode(ByVal mRow As Integer, ByVal pCode As String) As Boolean
        GetItemDataBasedOnCode = False
        Dim _Dt As New DataTable
        Dim _Query As String = ""
        Dim _CostPrice As Double = 0
        Try
            Cursor = Cursors.WaitCursor
            If pCode.Trim.Length = 0 Then
                MessageBox.Show("Product Code not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            Else
                ' A hyphen separates a code from an override price. "AB12-125.5" looks up "AB12"
                ' with a cost price of 125.5. Only the first two parts are used, and Val of a
                ' non-numeric second part gives 0. For example, "A-B-10" looks up "A" with no
                ' override.
                If pCode.Contains("-") Then
                    _CostPrice = Val(pCode.Split("-")(1))
                    pCode = pCode.Split("-")(0)
                    _Dt = Services.GetRetailItemDataOnCode(pCode, _CompanyID, conn, SearchColumns("WRATE"))
                Else
                    _Dt = Services.GetRetailItemDataOnCode(pCode, _CompanyID, conn, SearchColumns("WRATE"))
                End If
            End If
            If _Dt.Rows.Count > 0 Then
                For Each vrow As DataRow In _Dt.Rows
                    For Each clm As DataColumn In _Dt.Columns
                        If SearchColumns(clm.ColumnName) Then
                            Select Case clm.ColumnName.ToUpper
                                Case "RATE", "ACITEMRATE"
                                    ' A cost price of 0 means no override, so the looked-up RATE
                                    ' fills ACITEMRATE, RATE and, when those columns exist, WRATE
                                    ' and RRATE. Any non-zero parsed price replaces all four. The
                                    ' same writes happen when both RATE and ACITEMRATE are result
                                    ' columns.
                                    If _CostPrice = 0 Then
                                        flx_Entry.Item(mRow, "ACITEMRATE") = vrow.Item("RATE")
                                        flx_Entry.Item(mRow, "RATE") = vrow.Item("RATE")
                                        If SearchColumns("WRATE") Then flx_Entry.Item(mRow, "WRATE") = vrow.Item("RATE")
                                        If SearchColumns("RRATE") Then flx_Entry.Item(mRow, "RRATE") = vrow.Item("RATE")
                                    Else
                                        flx_Entry.Item(mRow, "ACITEMRATE") = _CostPrice
                                        flx_Entry.Item(mRow, "RATE") = _CostPrice
                                        If SearchColumns("WRATE") Then flx_Entry.Item(mRow, "WRATE") = _CostPrice
                                        If SearchColumns("RRATE") Then flx_Entry.Item(mRow, "RRATE") = _CostPrice
                                    End If
                                Case "DISPER"
                                    ' The discount percentage always comes from the form-wide
                                    ' _DISC_PERC, formatted to three decimals, not from the lookup
                                    ' result.
                                    flx_Entry.Item(mRow, clm.ColumnName) = _DISC_PERC.ToString("0.000")
                                Case Else
                                    flx_Entry.Item(mRow, clm.ColumnName) = vrow.Item(clm.ColumnName)
                            End Select
                        End If
                    Next
                    ' Every result row writes into the same grid row mRow, so when the lookup
                    ' returns several rows the last one's values remain.
                    GetItemDataBasedOnCode = True
                Next
            Else
                MessageBox.Show("Product Code does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetItemDataBasedOnCode")
        Finally
            _Dt.Dispose()
            Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Recomputes the cleared state of the purchase bill whose id is held in pnl_status.Tag. A zero
    ''' or non-numeric Tag exits at once. The id list is built from that one Tag value, so it holds
    ''' at most one bill id.
    ''' </summary>
    Private Sub SetVoucherClearance()
        Dim _Query As String = ""
        Dim _alRefncDocID As New ArrayList
        Dim _currow As Integer = 0
        Dim _Trnsids As String = ""
        Dim _dt As New DataTable
        Try
            If Val(pnl_status.Tag) = 0 Then
                Exit Sub
            End If
            _currow = Val(pnl_status.Tag)
            If Not _alRefncDocID.Contains(_currow) Then
                If _currow > 0 Then _alRefncDocID.Add(_currow)
            End If

            If _alRefncDocID.Count > 0 Then
                For _ic As Integer = 0 To _alRefncDocID.Count - 1
                    _Trnsids += _alRefncDocID(_ic).ToString + ","
                Next
                _Trnsids = Mid(_Trnsids, 1, _Trnsids.Length - 1)
                ' For each bill, BAL is (purchased PCS minus consumed CONPCS) plus (purchased QTY
                ' minus consumed QTY). Consumption is summed from btrans rows whose PUR_BILL_ID
                ' points back at the bill. IFNULL counts no consuming rows as zero consumption.
                ' For example, 10 pcs and 50 qty against 10 and 50 consumed gives BAL 0.
                _Query = "SELECT (SUM(PURCHASES.PCS)-IFNULL(OUTWARD.CONPCS,0))" & _
                            " + (SUM(PURCHASES.QTY)-" & _
                            "IFNULL(OUTWARD.CONQTY,0)) AS BAL, PURCHASES.`BILLTRANSID` AS BILL_ID" & _
                            " FROM btrans PURCHASES" & _
                            " LEFT JOIN (SELECT SUM(CONPCS) CONPCS, SUM(CONQTY) CONQTY, PUR_BILL_ID, ITEMCODE" & _
                            " FROM btrans WHERE PUR_BILL_ID IN (" & _Trnsids & ") GROUP BY PUR_BILL_ID ) OUTWARD " & _
                            " ON (OUTWARD.PUR_BILL_ID = PURCHASES.BILLTRANSID) AND OUTWARD.`ITEMCODE` = PURCHASES.`ITEMCODE`" & _
                            " WHERE (PURCHASES.BILLTRANSID IN (" & _Trnsids & "))" & _
                            " GROUP BY PURCHASES.BILLTRANSID;"
                Using _Da As New MySql.Data.MySqlClient.MySqlDataAdapter(_Query, conn)
                    _Da.Fill(_dt)
                End Using
                For Each row As DataRow In _dt.Rows
                    ' A balance of zero or less marks the bill cleared with '1'. Any remaining
                    ' balance resets it to '0', so the flag follows the current consumption both
                    ' ways. A bill with no btrans rows returns no row and is not updated.
                    If Val(row("BAL")) <= 0 Then
                        _Query = "UPDATE billmaster SET takacleared='1' WHERE TrnasID=" & row("BILL_ID") & ";"
                    Else
                        _Query = "UPDATE billmaster SET takacleared='0' WHERE TrnasID=" & row("BILL_ID") & ";"
                    End If
                    Services.ExecuteQuery(_Query, True, conn)
                Next
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "SetVoucherClearance")
        Finally
            _dt.Dispose()
            _alRefncDocID = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Fills grid row mRow from a product code, like GetItemDataBasedOnCode, but there is no blank
    ''' check and no hyphen price split. The code goes straight to the lookup, so the rate columns
    ''' take the looked-up RATE. DISPER has no special case and is copied from the result like any
    ''' other column. Returns True once any result row has been written.
    ''' </summary>
    Private Function GetItemDesignDataBasedOnCode(ByVal mRow As Integer, ByVal pCode As String) As Boolean
        GetItemDesignDataBasedOnCode = False
        Dim _Dt As New DataTable
        Dim _Query As String = ""
        Dim _CostPrice As Double = 0
        Try
            Cursor = Cursors.WaitCursor
            _Dt = Services.GetRetailItemDataOnCode(pCode, _CompanyID, conn, SearchColumns("WRATE"))
            If _Dt.Rows.Count > 0 Then
                For Each vrow As DataRow In _Dt.Rows
                    For Each clm As DataColumn In _Dt.Columns
                        If SearchColumns(clm.ColumnName) Then
                            Select Case clm.ColumnName.ToUpper
                                Case "RATE", "ACITEMRATE"
                                    If _CostPrice = 0 Then
                                        flx_Entry.Item(mRow, "ACITEMRATE") = vrow.Item("RATE")
                                        flx_Entry.Item(mRow, "RATE") = vrow.Item("RATE")
                                        If SearchColumns("WRATE") Then flx_Entry.Item(mRow, "WRATE") = vrow.Item("RATE")
                                        If SearchColumns("RRATE") Then flx_Entry.Item(mRow, "RRATE") = vrow.Item("RATE")
                                    Else
                                        flx_Entry.Item(mRow, "ACITEMRATE") = _CostPrice
                                        flx_Entry.Item(mRow, "RATE") = _CostPrice
                                        If SearchColumns("WRATE") Then flx_Entry.Item(mRow, "WRATE") = _CostPrice
                                        If SearchColumns("RRATE") Then flx_Entry.Item(mRow, "RRATE") = _CostPrice
                                    End If
                                Case Else
                                    flx_Entry.Item(mRow, clm.ColumnName) = vrow.Item(clm.ColumnName)
                            End Select
                        End If
                    Next
                    GetItemDesignDataBasedOnCode = True
                Next
            Else
                MessageBox.Show("Product Code does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetItemDataBasedOnCode")
        Finally
            _Dt.Dispose()
            Cursor = Cursors.Default
        End Try
    End Function

    Private Sub TXT_PCS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_PCS.KeyPress
        ' Enter (character 13) is turned into a Tab so focus moves to the next field.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Leaving the pieces box and changing the rate level both reapply the header values to every
    ''' item row.
    ''' </summary>
    Private Sub TXT_PCS_Leave(sender As Object, e As EventArgs) Handles TXT_PCS.Leave
        SetRateLevel()
    End Sub

    Private Sub CMB_RATE_LVL_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_RATE_LVL.SelectedIndexChanged
        SetRateLevel()
    End Sub

    ''' <summary>
    ''' For each grid row with a numeric itemcode above 0, fills zero pcs and qty from the header
    ''' TXT_PCS and TXT_QTY. It then fetches a rate for the chosen rate level and account through
    ''' GetRateLevelRate. The master-rate option is passed to that call as True only when
    ''' CO_SALE_RATE_FRM_MST is 1.
    ''' </summary>
    Private Sub SetRateLevel()
        Dim _pcs As Integer = Val(TXT_PCS.Text)
        Dim _qty As Double = Val(TXT_QTY.Text)
        Dim _rate As Double = 0
        Dim _Desc As String = ""
        Try
            If SearchColumns("itemcode") Then
                With Me.flx_Entry
                    For tRow As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(tRow, "itemcode")) > 0 Then
                            If SearchColumns("pcs") Then
                                If Val(.GetDataDisplay(tRow, "pcs")) = 0 Then
                                    .Item(tRow, "pcs") = _pcs
                                End If
                            End If
                            If SearchColumns("qty") Then
                                If Val(.GetDataDisplay(tRow, "qty")) = 0 Then
                                    .Item(tRow, "qty") = _qty
                                End If
                            End If
                            _rate = _ComnFunc.GetRateLevelRate(Val(.GetDataDisplay(tRow, "itemcode")), Val(Me.CMB_RATE_LVL.Text), 0, _Desc, conn, IIf(Val(APP_OPTIONS.CO_SALE_RATE_FRM_MST) = 1, True, False), Val(txt_Account.Tag))
                            ' In edit mode the saved rates and screen names are left as they are,
                            ' but the totals below are still recalculated.
                            If Not EditMode Then
                                If SearchColumns("acitemrate") Then .Item(tRow, "acitemrate") = _rate
                                If SearchColumns("rate") Then .Item(tRow, "rate") = _rate
                                If SearchColumns("item_screen_name") Then
                                    ' When the rate lookup leaves _Desc blank, the screen name
                                    ' falls back to the row's desc1.
                                    If _Desc.Trim.Length = 0 Then
                                        .Item(tRow, "item_screen_name") = .Item(tRow, "desc1")
                                    Else
                                        .Item(tRow, "item_screen_name") = _Desc
                                    End If
                                End If
                            End If
                            EvaluatateFormulaAndTotals(tRow)
                            ' The net amount is recalculated after each qualifying row, not once
                            ' after the loop.
                            CalculateNETAmount(True)
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetRateLevel")
        End Try
    End Sub


    ''' <summary>
    ''' Loads the selected catalogues as item lines, always joining DISGID directly to itemmaster,
    ''' and also brings in itcode and hsncode. It exits when the combo text is blank. Unlike
    ''' LoadCatalogueDesigngs, it does not call SetItemsSerials.
    ''' </summary>
    Private Sub LoadCatlogItems()
        Dim _Dt As New DataTable
        Dim _Query As String = ""
        Dim _CurRow As Integer = 0
        Try
            If cmbCat.Text.Trim.Length = 0 Then Exit Sub
            _Query = "select 1 as qty,catlog.trnasid as catid,catlog.cat,catlogtrans.rate,itemmaster.`itemname` as desc1,substring(itemmaster.per, 1, 1) as per,itemmaster.trnasid as itemcode,itemmaster.cut,itemmaster.pack,itemmaster.itcode,itemmaster.hsncode from catlog inner join catlogtrans on (catlog.trnasid = catlogtrans.catid) inner join itemmaster on (itemmaster.trnasid = catlogtrans.disgid) where (catlog.TrnasID in (" & SafeIdList(cmbCat.EditValue) & "));"
            _Dt = Services.ExecuteQuery(_Query, conn).Tables(0)
            If _Dt.Rows.Count > 0 Then
                With flx_Entry
                    .Redraw = False
                    .Rows.Count = _Dt.Rows.Count + 1
                    For Each vrow As DataRow In _Dt.Rows
                        _CurRow += 1
                        For Each clm As DataColumn In _Dt.Columns
                            If SearchColumns(clm.ColumnName) Then
                                Select Case clm.ColumnName.ToUpper
                                    Case "RATE"
                                        .Item(_CurRow, clm.ColumnName) = vrow.Item(clm.ColumnName)
                                        .Item(_CurRow, "ACITEMRATE") = vrow.Item(clm.ColumnName)
                                    Case Else
                                        .Item(_CurRow, clm.ColumnName) = vrow.Item(clm.ColumnName)
                                End Select
                            End If
                        Next
                        EvaluatateFormulaAndTotals(_CurRow)
                    Next
                    .Redraw = True

                    CalculateNETAmount(True)

                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadCatlogItems")
        Finally
            _Dt.Dispose()
            SetGrdSrNos(flx_Entry)
        End Try
    End Sub
    ''' <summary>
    ''' Closing the catalogue drop-down reloads the grid from the current selection.
    ''' </summary>
    Private Sub cmbCat_Closed(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ClosedEventArgs) Handles cmbCat.Closed
        LoadCatlogItems()
    End Sub
    Private Function CheckAmount() As Integer
        CheckAmount = 0
        Try

        Catch ex As Exception
            Exceptions(ex.Message, "ColumnExistInEPT")
        End Try
    End Function
    ''' <summary>
    ''' When terms are enabled, adds the account's AcTERMS text to cmb_terms and selects it. Each
    ''' call adds a new entry, so repeated calls for the same account create duplicates.
    ''' FindStringExact then selects the first match.
    ''' </summary>
    Private Sub SetTerms(acid As Integer)
        Dim _Dt As New DataTable
        Dim _Query As String = ""
        Try
            If ENBL_TERMS = False Then Exit Sub
            _Query = "select AcTERMS from accountmaster where (TrnasID=" & acid & ");"
            _Dt = Services.ExecuteQuery(_Query, conn).Tables(0)
            If _Dt.Rows.Count > 0 Then
                cmb_terms.Items.Add(_Dt.Rows(0).Item("AcTERMS"))
                cmb_terms.SelectedIndex = cmb_terms.FindStringExact(_Dt.Rows(0).Item("AcTERMS"))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetTerms")
        Finally
            _Dt.Dispose()
        End Try
    End Sub
    Private Sub flx_purbills_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_purbills.AfterEdit
        ' Only edits in the selection check column load or remove bill items.
        If e.Col = grdpbill.sel Then SelectMainVouchers(e.Row, e.Col)
    End Sub
    Private Sub SelectMainVouchers(mRow As Integer, mCol As Integer)
        ' Checking a purchase bill loads its items, passing the row's bill id, its colour and
        ' REFERENCE_AC_ID. Unchecking removes that bill's items. Either way, EnableOK then
        ' re-evaluates the OK button.
        If flx_purbills.GetCellCheck(mRow, mCol) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
            LoadBillItems(flx_purbills.GetDataDisplay(mRow, grdpbill.billid), mRow, flx_purbills.GetDataDisplay(mRow, grdpbill.color), REFERENCE_AC_ID)
        Else
            RemoveBillItems(flx_purbills.GetDataDisplay(mRow, grdpbill.billid))
        End If
        EnableOK()
    End Sub
End Class
