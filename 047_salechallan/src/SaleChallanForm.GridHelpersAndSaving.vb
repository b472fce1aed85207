Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common

''' <summary>
''' The private members of the sale challan form that its other pieces call and that were not in
''' the checkout: start-up, refresh, grid helpers, the item lister and the totals.
''' </summary>
Partial Public Class SaleChallanForm

#Region "    Start-up and closing    "

    ''' <summary>
    ''' Builds the entry pad, the grids and the layout in the order the later steps need: the grid
    ''' columns first, then the template that sets the form's flags, then the alignment that reads
    ''' them, then the misc grids. Stops at the first step that fails.
    ''' </summary>
    Private Function InitializeObjects() As Boolean
        If Not InitilizeGrd() Then Return False
        If Not SetEntryPad(_EPTemplateID) Then Return False
        If Not AlignCtrls() Then Return False
        If Not SetMiscInfoGrd() Then Return False
        If Not SetMisc_DefaultGrd() Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Releases what the form holds when it closes, and also when a failed load calls it before
    ''' Close: the voucher number reserved for it, the edit reservations of its bill, and its
    ''' connection.
    ''' </summary>
    Private Sub SaleIxvezoBasicFrm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If conn IsNot Nothing AndAlso conn.State = ConnectionState.Open Then
                If Val(Me.Tag) > 0 Then
                    Services.ReleaseVoucherReservation(CInt(Val(Me.Tag)), _DSerial, conn)
                    Services.ReleaseEditModeReserveations(CInt(Val(Me.Tag)), _DSerial, _mnuType, conn)
                End If
                conn.Close()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FormClosed")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the lists the entry uses. All reloads the item lister (unless it is the DEFAULT
    ''' lister, which loads as the user types) and the catalogues; the other kinds reload only their
    ''' own list. False only when a reload throws.
    ''' </summary>
    Private Function RefreshAllData(ByVal Refreshing As EumRefresh) As Boolean
        Try
            Select Case Refreshing
                Case EumRefresh.All
                    ' The DEFAULT lister loads its items as the user types (txt_GrdEditor).
                    If LISTERTYPE <> "DEFAULT" Then RefreshItemList()
                    LoadCatlog()
                    SetDesignList()
                Case EumRefresh.ItemList
                    RefreshItemList()
                Case EumRefresh.EntryType
                    SetDesignList()
            End Select
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshAllData")
            Return False
        End Try
    End Function

#End Region

#Region "    Panels    "

    Private balanceTip As ToolTip

    ''' <summary>
    ''' Shows the account's closing balance (opening plus this year's entries of the company) as a
    ''' tip on its box: the party box for the party account, the menu account box otherwise.
    ''' </summary>
    Private Sub ShowCurrentBalances(ByVal AcTransID As Integer, ByVal PartyAccount As Boolean)
        Try
            If AcTransID <= 0 Then Exit Sub
            Dim dt As DataTable = Services.GetAccountCurrentBalances(AcTransID, _CompanyID, conn)
            If dt.Rows.Count = 0 Then Exit Sub
            Dim bal As Double = Val(dt.Rows(0)("CLBAL"))
            If balanceTip Is Nothing Then balanceTip = New ToolTip()
            balanceTip.SetToolTip(If(PartyAccount, txt_Account, txt_MainAc), "Balance : " & Math.Abs(bal).ToString(COMPANY_DESIMALS_FORMAT) & If(bal < 0, " Cr", " Dr"))
        Catch ex As Exception
            Exceptions(ex.Message, "ShowCurrentBalances")
        End Try
    End Sub

    ''' <summary>Gives every grid on the form the program's common look (the services' styling).</summary>
    Private Sub SetFlexGridAppearance(ByVal ctrlContainer As Control, ByRef cell_back_color As Color, ByVal FixedRowHeight As Integer, ByVal FixedRowTextAlign As TextAlignEnum, ByVal Corporate As Boolean)
        Services.SetFlexGridAppearance(ctrlContainer, cell_back_color, FixedRowHeight, FixedRowTextAlign, Corporate)
    End Sub

    Private Sub ShowProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")
        pnl_MainProcess.Visible = Shows
        If Shows Then pnl_MainProcess.BringToFront() Else pnl_MainProcess.SendToBack()
        lbl_ProText.Text = ProText
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shows or hides the party information panel under the focused box. An account id of 0 always
    ''' hides it.
    ''' </summary>
    Private Sub ShowAccountInf(ByVal mshow As Boolean, ByVal acid As Integer)
        Dim dt As New DataTable
        Try
            If acid = 0 OrElse Not mshow Then
                pnl_acinfo.Visible = False
                Exit Sub
            End If
            dt = Services.ExecuteQuery("SELECT * FROM accountmaster WHERE TrnasID=" & acid & ";", conn).Tables(0)
            If dt.Rows.Count = 0 Then
                pnl_acinfo.Visible = False
                Exit Sub
            End If
            Dim r As DataRow = dt.Rows(0)
            lbl_party.Text = ColumnText(r, "AcName")
            LBL_ADDRESS.Text = ColumnText(r, "Address1")
            LBL_CODE.Text = ColumnText(r, "AcCode")
            lbl_phone.Text = ColumnText(r, "Phone")
            PanLabel.Text = ColumnText(r, "PanNo")
            TinLabel.Text = ColumnText(r, "GSTIN")
            If ActiveControl IsNot Nothing Then
                pnl_acinfo.Left = ActiveControl.Left + 2
                pnl_acinfo.Top = ActiveControl.Top + ActiveControl.Height + 5
            End If
            pnl_acinfo.Visible = True
            pnl_acinfo.BringToFront()
        Catch ex As Exception
            Exceptions(ex.Message, "ShowAccountInf")
        Finally
            dt.Dispose()
        End Try
    End Sub

    Private Shared Function ColumnText(ByVal r As DataRow, ByVal col As String) As String
        If Not r.Table.Columns.Contains(col) OrElse IsDBNull(r(col)) Then Return ""
        Return r(col).ToString
    End Function

    ''' <summary>
    ''' Shows the pending orders of the reference account to pick from; the window opens only when
    ''' there is an order to pick. False hides it.
    ''' </summary>
    Private Sub ShowOrderListWindow(ByVal mShow As Boolean)
        Try
            If mShow Then
                GetSaleOrders()
                mShow = flx_purbills.Rows.Count > 1
            End If
            OrderListPanel.Visible = mShow
            If mShow Then OrderListPanel.BringToFront()
        Catch ex As Exception
            Exceptions(ex.Message, "ShowOrderListWindow")
        End Try
    End Sub

#End Region

#Region "    Item lister    "

    ''' <summary>
    ''' Opens the item list under the current cell, lined up with the description column (the code
    ''' column during barcode entry), or hides it. With the item group lister option set the list
    ''' is not used.
    ''' </summary>
    Private Sub ShowItemLister(ByVal mShow As Boolean)
        Try
            If APP_OPTIONS IsNot Nothing AndAlso APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then Exit Sub
            If mShow Then
                pnl_ItemList.Height = flx_Entry.Height \ 2
                With flx_Entry
                    Dim rc As Rectangle = .GetCellRect(.Row, .Col)
                    pnl_ItemList.Top = rc.Top + .Top + gpBx_Entry.Top + rc.Height
                    Dim colName As String = If(BARCODE_ENTRY, "itcode", "desc1")
                    If FindColumn(colName) >= 0 Then pnl_ItemList.Left = .Cols(colName).Left + .Left + gpBx_Entry.Left
                End With
                pnl_ItemList.Visible = True
                pnl_ItemList.BringToFront()
            Else
                pnl_ItemList.Visible = False
                pnl_ItemList.SendToBack()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowItemLister")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the item list the lister shows: items with their designs for the "ITEM AND DESIGN"
    ''' lister, otherwise the items matching the editor's text (without a leading comma).
    ''' </summary>
    Private Sub RefreshItemList()
        Try
            If APP_OPTIONS IsNot Nothing AndAlso APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            If LISTERTYPE.ToUpper = "ITEM AND DESIGN" Then
                DTBLE_ITEMS = Services.GetItemDesignLister(_CompanyID, BARCODE_ENTRY, conn).Tables(0)
            Else
                DTBLE_ITEMS = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, BARCODE_ENTRY, conn, False, "", "", txt_GrdEditor.Text.Replace(",", "").Trim).Tables(0)
            End If
            With flx_ItemList
                .DataSource = Nothing
                .DataSource = DTBLE_ITEMS
                For j As Integer = 0 To .Cols.Count - 1
                    Select Case .Cols(j).Name.ToUpper
                        Case "CODE", "ITEMNAME", "SALERATE", "STOCK", "DESIGN"
                            .Cols(j).Visible = True
                        Case Else
                            .Cols(j).Visible = False
                    End Select
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshItemList")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>True when the item list holds an item of this name (any case).</summary>
    Private Function CheckItemQualityExistance(ByVal ItemName As String) As Boolean
        Try
            With flx_ItemList
                If .Cols("ItemName") Is Nothing Then Return False
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, "ItemName").ToUpper = ItemName.ToUpper Then Return True
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckItemQualityExistance")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Fills a row from the item whose code is typed ("CODE" or "CODE-RATE", the rate after the
    ''' dash replacing the item's rate). False with a message when the code is empty or unknown.
    ''' </summary>
    Private Function GetItemDataBasedOnCode(ByVal mRow As Integer, ByVal pCode As String) As Boolean
        Dim dt As New DataTable
        Dim price As Double = 0
        Try
            If pCode.Trim.Length = 0 Then
                MessageBox.Show("Product Code not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If pCode.Contains("-") Then
                price = Val(pCode.Split("-"c)(1))
                pCode = pCode.Split("-"c)(0)
            End If
            dt = Services.GetRetailItemDataOnCode(pCode, _CompanyID, conn, SearchColumns("WRATE"))
            If dt.Rows.Count = 0 Then
                MessageBox.Show("Product Code does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Dim r As DataRow = dt.Rows(0)
            For Each c As DataColumn In dt.Columns
                If Not SearchColumns(c.ColumnName) Then Continue For
                If c.ColumnName.ToUpper = "RATE" OrElse c.ColumnName.ToUpper = "ACITEMRATE" Then
                    Dim rate As Object = If(price = 0, r(c.ColumnName), CObj(price))
                    flx_Entry.Item(mRow, "RATE") = rate
                    If SearchColumns("ACITEMRATE") Then flx_Entry.Item(mRow, "ACITEMRATE") = rate
                Else
                    flx_Entry.Item(mRow, c.ColumnName) = r(c.ColumnName)
                End If
            Next
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "GetItemDataBasedOnCode")
            Return False
        Finally
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Puts the designs of the chosen catalogue into the entry grid, one row each with its
    ''' catalogue rate, and works the totals out again.
    ''' </summary>
    Private Sub LoadCatalogueDesigngs()
        Dim dt As New DataTable
        Try
            Using cmd As New MySqlCommand("SELECT 1 AS qty, catlog.TrnasID AS CATID, catlog.CAT, catlogtrans.RATE, designmaster.DESIGN AS DESG, " &
                                          "itemmaster.ITEMNAME AS DESC1, itemmaster.TRNASID AS ITEMCODE, designmaster.CUT, designmaster.PACK " &
                                          "FROM catlog INNER JOIN catlogtrans ON (catlog.TrnasID = catlogtrans.CATID) " &
                                          "INNER JOIN designmaster ON (catlogtrans.DISGID = designmaster.TRNASID) " &
                                          "INNER JOIN itemmaster ON (itemmaster.TRNASID = designmaster.QUALITYID) WHERE catlog.TrnasID = @cat;", conn)
                cmd.Parameters.AddWithValue("@cat", Val(CategoryComboBox.Tag))
                Using da As New MySqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            End Using
            If dt.Rows.Count = 0 Then Exit Sub
            With flx_Entry
                .Redraw = False
                .Rows.Count = dt.Rows.Count + 1
                Dim n As Integer = 0
                For Each r As DataRow In dt.Rows
                    n += 1
                    For Each c As DataColumn In dt.Columns
                        If SearchColumns(c.ColumnName) Then .Item(n, c.ColumnName) = r(c.ColumnName)
                    Next
                    If SearchColumns("ACITEMRATE") Then .Item(n, "ACITEMRATE") = r("RATE")
                    EvaluatateFormulaAndTotals(n)
                Next
                .Redraw = True
            End With
            CalculateNETAmount(True)
        Catch ex As Exception
            Exceptions(ex.Message, "LoadCatalogueDesigngs")
        Finally
            dt.Dispose()
            SetGrdSrNos(flx_Entry)
        End Try
    End Sub

#End Region

#Region "    Entry grid    "

    ''' <summary>Index of the entry grid column of this name (any case), -1 when there is none.</summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        With flx_Entry
            For i As Integer = 0 To .Cols.Count - 1
                If .Cols(i).Name IsNot Nothing AndAlso .Cols(i).Name.ToUpper = sColName.ToUpper Then Return i
            Next
        End With
        Return -1
    End Function

    ''' <summary>
    ''' Puts the cursor on the column where a row's entry starts: the code column for barcode
    ''' entry or the code lister, the design column for catalogue entry, else the description.
    ''' </summary>
    Private Sub FocusToColumn()
        With flx_Entry
            .Select()
            Dim target As String = "desc1"
            If BARCODE_ENTRY OrElse LISTERTYPE = "CODE LIST" Then
                target = "itcode"
            ElseIf CATLOG_ENBL AndAlso FindColumn("DESG") >= 0 AndAlso .Cols("DESG").Visible Then
                target = "DESG"
            End If
            If FindColumn(target) >= 0 Then .Col = FindColumn(target) Else .Col = 1
        End With
    End Sub

    ''' <summary>Numbers the data rows "01.", "02." ... "10." in the fixed column.</summary>
    Private Sub SetGrdSrNos(ByVal flx As C1FlexGrid)
        For i As Integer = 1 To flx.Rows.Count - 1
            flx.Item(i, 0) = If(i <= 9, "0" & i.ToString, i.ToString) & "."
        Next
    End Sub

    ''' <summary>
    ''' An entry row needs a description and an item code; an add/less row needs a rate/amount and
    ''' an on-amount above zero. The first bad row stops the check (False).
    ''' </summary>
    Private Function ValidateRow(ByVal flx As C1FlexGrid) As Boolean
        Try
            If flx Is flx_Entry Then
                For r As Integer = 1 To flx.Rows.Count - 1
                    If flx.GetDataDisplay(r, "desc1").Trim.Length = 0 Then
                        If BARCODE_ENTRY = False Then FocusToColumn()
                        Return False
                    End If
                    If Val(flx.GetDataDisplay(r, "itemcode")) = 0 Then
                        MessageBox.Show("Invalid data row", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                Next
                Return True
            Else
                For r As Integer = 1 To flx.Rows.Count - 1
                    If Val(flx.Item(r, flxALCols.RateAmount)) <= 0 OrElse Val(flx.Item(r, flxALCols.OnAmount)) <= 0 Then
                        MessageBox.Show("Invalid Add/Less Description Data Row.  Required data not found." & vbNewLine & "Provide correct Add/Less Description data before this action.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                Next
                Return True
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ValidateRow")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds a row at the end once the rows above pass ValidateRow (the first row needs no check)
    ''' and puts the cursor on it.
    ''' </summary>
    Private Sub InsertNewRowAtLast(ByVal flx As C1FlexGrid)
        Try
            If flx.Rows.Count > 1 AndAlso Not ValidateRow(flx) Then Exit Sub
            flx.Row = flx.Rows.Add().Index
            If flx Is flx_Entry Then
                FocusToColumn()
            Else
                flx.Item(flx.Row, flxALCols.recpay_id) = 0
                flx.Col = 1
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "InsertNewRowAtLast")
        Finally
            SetGrdSrNos(flx)
        End Try
    End Sub

    ''' <summary>
    ''' With merging on, a row whose item code, design and rate equal an earlier row's is added into
    ''' that row (pieces, quantity, amount) and removed.
    ''' </summary>
    Private Sub MergeRows(ByVal mRow As Integer, ByRef CurrentRow As Integer)
        If Not MERGE_SIMILAR_ENTRIES Then Exit Sub
        With flx_Entry
            If mRow < 1 OrElse mRow >= .Rows.Count OrElse Val(.GetDataDisplay(mRow, "itemcode")) = 0 Then Exit Sub
            For r As Integer = 1 To .Rows.Count - 1
                If r = mRow Then Continue For
                If .GetDataDisplay(r, "itemcode") = .GetDataDisplay(mRow, "itemcode") AndAlso
                   (FindColumn("DESG") < 0 OrElse .GetDataDisplay(r, "DESG") = .GetDataDisplay(mRow, "DESG")) AndAlso
                   Val(.GetDataDisplay(r, "Rate")) = Val(.GetDataDisplay(mRow, "Rate")) Then
                    For Each colName As String In New String() {"pcs", "qty", "amount"}
                        If FindColumn(colName) >= 0 Then .Item(r, colName) = Val(.GetDataDisplay(r, colName)) + Val(.GetDataDisplay(mRow, colName))
                    Next
                    .Rows.Remove(mRow)
                    CurrentRow = r
                    .Row = r
                    Exit Sub
                End If
            Next
        End With
    End Sub

    Private Function GetTotalPcs() As Double
        Return SumOfItemRows("pcs")
    End Function

    Private Function GetTotalQty() As Double
        Return SumOfItemRows("qty")
    End Function

    ''' <summary>Sum of a column over the rows that hold an item (item code above 0); 0 without the column.</summary>
    Private Function SumOfItemRows(ByVal colName As String) As Double
        Dim total As Double = 0
        If FindColumn(colName) < 0 Then Return 0
        With flx_Entry
            For i As Integer = 1 To .Rows.Count - 1
                If Val(.GetDataDisplay(i, "itemcode")) > 0 Then total += Val(.GetDataDisplay(i, colName))
            Next
        End With
        Return total
    End Function

    ''' <summary>
    ''' Works out a row's formula columns and the column totals. Each column's UserData holds
    ''' "|"-separated parts: part 1 "0" zeroes Amount while Rate is 0, part 2 "1" marks a totalled
    ''' column, part 3 is the formula. Amount is always totalled.
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Try
            With flx_Entry
                For iCol As Integer = 1 To .Cols.Count - 1
                    If Not .Cols(iCol).Visible OrElse .Cols(iCol).UserData Is Nothing Then Continue For
                    Dim parts() As String = .Cols(iCol).UserData.ToString.Split("|"c)
                    Dim formula As String = If(parts.Length > 3, parts(3).Trim, "")
                    Dim isAmount As Boolean = .Cols(iCol).Name.ToUpper = "AMOUNT"
                    If mRow > 0 AndAlso mRow < .Rows.Count AndAlso formula.Length > 0 Then
                        If isAmount AndAlso Val(.GetDataDisplay(mRow, "Rate")) = 0 Then
                            If parts(1) = "0" Then .Item(mRow, iCol) = 0
                        ElseIf formula.ToUpper.StartsWith("IIF{") Then
                            .Item(mRow, iCol) = Format(EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, formula), .Cols(iCol).Format)
                        Else
                            .Item(mRow, iCol) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, formula, "", 0, 0, False), .Cols(iCol).Format)
                        End If
                    End If
                    If isAmount OrElse (parts.Length > 2 AndAlso parts(2) = "1") Then
                        Dim total As Double = 0
                        For r As Integer = 1 To .Rows.Count - 1
                            total += Val(.GetDataDisplay(r, iCol))
                        Next
                        flx_ETotals.Item(0, iCol) = Format(total, flx_ETotals.Cols(iCol).Format)
                    Else
                        flx_ETotals.Item(0, iCol) = ""
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        End Try
    End Sub

    ''' <summary>
    ''' Net amount = gross (the Amount total) plus the "add" and less the "less" rows of the
    ''' add/less grid, rounded to a whole number when the option says so. The actual net leaves out
    ''' rows posted to account with the bill. Both are 0 when it fails.
    ''' </summary>
    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        NET_AMOUNT = 0
        ACTUAL_NET_AMOUNT = 0
        Try
            If FindColumn("Amount") < 0 Then Return False
            Dim total As Double = Val(flx_ETotals.GetDataDisplay(0, FindColumn("Amount")))
            Dim actual As Double = total
            With flx_AddLess
                For r As Integer = 1 To .Rows.Count - 1
                    If Val(.Item(r, flxALCols.TransID)) <= 0 Then Continue For
                    Dim amt As Double = Val(.Item(r, flxALCols.ALAmount))
                    Dim sign As Integer = 0
                    Select Case Convert.ToString(.Item(r, flxALCols.Behavior)).ToUpper
                        Case "ADD" : sign = 1
                        Case "LESS" : sign = -1
                    End Select
                    total += sign * amt
                    If Not (.GetCellCheck(r, flxALCols.PostInAC) = CheckEnum.Checked AndAlso Convert.ToString(.Item(r, flxALCols.CalWithBill)) = "1") Then actual += sign * amt
                Next
            End With
            If ROUNDOFF_NET_AMT Then
                Dim rounded As Double = Math.Round(total, 0, MidpointRounding.AwayFromZero)
                actual += rounded - total
                total = rounded
            End If
            NET_AMOUNT = Val(total.ToString(COMPANY_DESIMALS_FORMAT))
            ACTUAL_NET_AMOUNT = Val(actual.ToString(COMPANY_DESIMALS_FORMAT))
            lbl_NetAmount.Text = "Amount : " & total.ToString(COMPANY_DESIMALS_FORMAT)
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateNETAmount")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the add/less grid with the bill's saved add/less rows (bill_add_less_trans); an
    ''' empty result leaves only the header row and still counts as loaded.
    ''' </summary>
    Private Function LoadBillAddLessTrasactions(ByVal BillTransID As Integer) As Boolean
        Dim dt As DataTable = Nothing
        Try
            dt = Services.LoadBillAddLessTransactions(BillTransID, _CompanyID, conn).Tables(0)
            With flx_AddLess
                .Redraw = False
                .Rows.Count = 1
                For Each r As DataRow In dt.Rows
                    Dim m As Integer = .Rows.Add().Index
                    For Each c As DataColumn In dt.Columns
                        Dim n As Integer = CompareEPTColumns(flx_AddLess, c.ColumnName)
                        If n < 0 Then Continue For
                        Dim v As Object = If(IsDBNull(r(c)), CObj(0), r(c))
                        If c.ColumnName.ToUpper = "POSTINACCOUNT" Then
                            .SetCellCheck(m, n, If(v.ToString = "1", CheckEnum.Checked, CheckEnum.Unchecked))
                        Else
                            .Item(m, n) = v
                        End If
                    Next
                Next
                .Redraw = True
            End With
            SetGrdSrNos(flx_AddLess)
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillAddLessTrasactions")
            Return False
        Finally
            flx_AddLess.Redraw = True
            If dt IsNot Nothing Then dt.Dispose()
        End Try
    End Function

#End Region

    ''' <summary>
    ''' The party account box, as the reference account box: its first letter opens the account
    ''' list (leaving out the sale account); Tag holds the picked account's TrnasID, 0 when the box
    ''' is emptied or nothing is picked. A new challan takes the account's TDS rate and days.
    ''' </summary>
    Private Sub txt_Account_TextChanged(sender As Object, e As EventArgs) Handles txt_Account.TextChanged
        Dim dtbl As New DataTable
        Try
            If txt_Account.Text.Length = 0 Then
                txt_Account.Tag = 0
            ElseIf txt_Account.Text.Length = 1 Then
                Dim objListerfrm As New accountLister.listerfrm
                dtbl = objListerfrm.LoadLister(Me.MdiParent, 0, txt_Account.Text, "0", _CompanyID, conn, 0, Val(txt_MainAc.Tag), 0, "", 0, False)
                If dtbl.Rows.Count > 0 Then
                    txt_Account.Tag = dtbl.Rows(0).Item("TrnasID")
                    txt_Account.Text = dtbl.Rows(0).Item("Account")
                    If Not EditMode Then
                        _TDSPercentage = Val(dtbl.Rows(0).Item("TDSPER").ToString)
                        _SDays = Int(Val(dtbl.Rows(0).Item("SDAYS").ToString))
                    End If
                    If txt_VucherNo.ReadOnly Then txt_Bill.Focus() Else txt_VucherNo.Focus()
                Else
                    txt_Account.Tag = 0
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, , "FireLister : Party")
        Finally
            dtbl.Dispose()
        End Try
    End Sub

#Region "    Save    "

    ''' <summary>
    ''' Saves the challan: a new one (no bill id in txt_Bill.Tag) gets its bill master row, an opened
    ''' one has its row updated; then its item lines (ctrans) and add/less rows are written anew,
    ''' with the item-wise tax rows when the pad asks for them. A challan needs a party and at least
    ''' one item row. The screen is then made ready for the next challan.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click
        Dim isNew As Boolean = Val(txt_Bill.Tag) <= 0
        Dim billID As Integer = 0
        Try
            If Val(txt_Account.Tag) <= 0 Then
                ErrProvdr.SetError(txt_Account, "Party account should be provided.")
                txt_Account.Focus()
                Exit Sub
            End If
            If SumOfItemRows("itemcode") = 0 Then
                MessageBox.Show("Invalid entries found. Check the entries, including Item details.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            btn_Save.Enabled = False : btn_Close.Enabled = False
            CalculateNETAmount(True)
            If isNew Then
                billID = SaveInBillMaster(CInt(Val(txt_Account.Tag)), _mnuMasterAcID)
                If billID <= 0 Then
                    Exceptions("Could not Save Bill Master Transactions.", "SaveInBillMaster")
                    Exit Sub
                End If
                txt_Bill.Tag = billID
            Else
                billID = CInt(txt_Bill.Tag)
                If Not UpdateBillMaster(billID) Then
                    Exceptions("Could not update Bill Master.", "UpdateBillMaster")
                    Exit Sub
                End If
            End If
            ShowProcess(True, If(isNew, "Saving. Please wait..", "Updating. Please wait.."))
            If Not SaveBillTransactions(billID) Then
                Exceptions("Could not Save Bill Transactions.", "SaveBillTransactions")
                Exit Sub
            End If
            If Not SaveBillAddLessTransactions(billID) Then
                Exceptions("Could not Save Add/Less Transactions.", "SaveBillAddLessTransactions")
                Exit Sub
            End If
            If ITEMWISE_VAT Then
                VATSummery()
                If ITEMWISE_VAT_POSTING Then SaveItemwise_AL(billID)
            End If
            Services.ReleaseVoucherReservation(CInt(Val(Me.Tag)), _DSerial, conn)
            Services.ReleaseEditModeReserveations(CInt(Val(Me.Tag)), _DSerial, _mnuType, conn)
            PrepareToNewBill()
        Catch ex As Exception
            Exceptions(ex.Message, "Save/UpdateCLK")
        Finally
            btn_Save.Enabled = True : btn_Close.Enabled = True
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>Sends the challan header to Update_Bill_Master from the fields SaveInBillMaster reads.</summary>
    Private Function UpdateBillMaster(ByVal BillMasterTransID As Integer) As Boolean
        Try
            Using cmd As New MySqlCommand("Update_Bill_Master", conn)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandTimeout = conn.ConnectionTimeout
                _BrokerCode = Val(flx_Misc_Defalt.Rows(0).UserData)
                With cmd.Parameters
                    .AddWithValue("pTrnasID", BillMasterTransID)
                    .AddWithValue("pVoucherNo", txt_VucherNo.Text)
                    .AddWithValue("pAcTrnasID", Val(txt_Account.Tag))
                    .AddWithValue("pBill", txt_Bill.Text.Trim.ToUpper)
                    .AddWithValue("pChalln", "SORDER")
                    .AddWithValue("pBillDate", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .AddWithValue("pBrokerCode", _BrokerCode)
                    .AddWithValue("pTranportrCode", Services.GetTransporterID(flx_Misc.Item(0, 7), conn))
                    .AddWithValue("pHasteCode", GetHateCode(flx_Misc_Defalt.GetDataDisplay(1, 1)))
                    .AddWithValue("pLRNumber", Mid(flx_Misc.Item(0, 1), 1, 20))
                    .AddWithValue("pLRDate", Format(flx_Misc.Item(0, 3), "yyyy/MM/dd"))
                    .AddWithValue("pCaseNo", Mid(flx_Misc.Item(0, 5), 1, 20))
                    .AddWithValue("pNoOfCases", Mid(flx_Misc.Item(1, 5), 1, 10))
                    .AddWithValue("pWeight", Mid(flx_Misc.Item(1, 1), 1, 10))
                    .AddWithValue("pFreight", Mid(flx_Misc.Item(1, 3), 1, 10))
                    .AddWithValue("pDhara", Mid(flx_Misc_Defalt.Item(2, 1), 1, 10))
                    .AddWithValue("pPayDays", flx_Misc_Defalt.Item(3, 1))
                    .AddWithValue("pRemarks", Mid(flx_Misc_Defalt.Item(5, 1), 1, 499).Trim)
                    .AddWithValue("pNetAmount", NET_AMOUNT)
                    .AddWithValue("pActualNetAmount", ACTUAL_NET_AMOUNT)
                    .AddWithValue("pOrderNo", Val(txt_pslipno.Text))
                    .AddWithValue("pOrderDate", ORDER_DT.ToString("yyyy/MM/dd"))
                    .AddWithValue("pUpdatedUser", _UserID)
                    .AddWithValue("pUpdatedOn", Format(Now.Date, "yyyy/MM/dd"))
                    .AddWithValue("pmnuAcTransID", _mnuMasterAcID)
                    .AddWithValue("pGCODE", Services.GetAccountPartyGroupID(CInt(Val(txt_Account.Tag)), conn))
                    .AddWithValue("pEPTID", _EPTemplateID)
                    .AddWithValue("pGAmt", GetGrossAmt())
                    .AddWithValue("pDelivery", Val(flx_Misc_Defalt.Rows(4).UserData))
                    .AddWithValue("pDestination", Mid(IIf(IsDBNull(flx_Misc(1, 7)), "", flx_Misc(1, 7)), 1, 50).Trim.ToUpper)
                    .AddWithValue("pduedate", Format(DateAdd(DateInterval.Day, Val(flx_Misc_Defalt(3, 1)), Date.Parse(txtmsk_Date.Text).Date), "yyyy/MM/dd"))
                    .AddWithValue("pbillno", GetNumeralBillNo())
                    .AddWithValue("pchecker", txt_pslipno.Text.Trim)
                    .AddWithValue("pchdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .AddWithValue("pcheckdt", Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd"))
                    .AddWithValue("pgodown", cmb_team.Text.ToUpper)
                    .AddWithValue("plotno", cmb_team.Text.ToUpper)
                    .AddWithValue("pterms", "ND")
                    .AddWithValue("ptot_pcs", GetTotalPcs())
                    .AddWithValue("ptot_qty", GetTotalQty())
                    .AddWithValue("pEXCNG_AMT", 0)
                    .AddWithValue("pEXCNG_RATE", 0)
                    .AddWithValue("pTAX_TYPE", pTAX_TYPE)
                    .AddWithValue("pINV_TYPE", pINV_TYPE)
                    .AddWithValue("pact_recamt", NET_AMOUNT)
                End With
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "UpdateBillMaster")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the challan's item lines anew into ctrans (where LoadBillTransactions reads them):
    ''' one Insert_ctrans per grid row with an item code, with the bill's own values (line id
    ''' "bill.row", bill, company, menu, serial, date, party) and the grid columns of the row
    ''' (Fetch.AddProcedureParameters gives the other parameters their empty values).
    ''' </summary>
    Private Function SaveBillTransactions(ByVal NewBillMasterTransID As Integer) As Boolean
        Try
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.QualityItems_challan, NewBillMasterTransID, _CompanyID, conn, 0)
            Using cmd As New MySqlCommand("Insert_ctrans", conn)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandTimeout = conn.ConnectionTimeout
                Dim srNo As Integer = 0
                For r As Integer = 1 To flx_Entry.Rows.Count - 1
                    If Val(flx_Entry.GetDataDisplay(r, "itemcode")) <= 0 Then Continue For
                    srNo += 1
                    Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    For c As Integer = 1 To flx_Entry.Cols.Count - 1
                        Dim v As Object = flx_Entry(r, c)
                        If v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso v.ToString.Length > 0 Then values("p" & flx_Entry.Cols(c).Name.Trim) = v
                    Next
                    values("pTRNASID") = Format(NewBillMasterTransID, "000000000000") & "." & Format(srNo, "000")
                    values("pBILLTRANSID") = NewBillMasterTransID : values("pCOMPANYID") = _CompanyID : values("pMENU_TYPE") = _mnuType
                    values("pSRNO") = srNo : values("pBILLDT") = Format(Date.Parse(txtmsk_Date.Text), "yyyy/MM/dd")
                    values("pPARTY_ID") = Val(txt_Account.Tag) : values("pPARTY") = txt_Account.Text
                    cmd.Parameters.Clear()
                    RaldaDor.Services.Fetch.AddProcedureParameters(cmd, values)
                    cmd.ExecuteNonQuery()
                Next
            End Using
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "SaveBillTransactions")
            Return False
        End Try
    End Function

    ''' <summary>Writes the add/less grid's rows (those with an add/less id) anew for the bill.</summary>
    Private Function SaveBillAddLessTransactions(ByVal NewBillMasterTransID As Integer) As Boolean
        Try
            Services.RemoveItemsFromBill(RaldaDor.Services.Fetch.RemoveWhatFromBill.AddLessDescriptions, NewBillMasterTransID, _CompanyID, conn, 0)
            Using cmd As New MySqlCommand("Insert_bill_add_less_trans", conn)
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandTimeout = conn.ConnectionTimeout
                With flx_AddLess
                    For r As Integer = 1 To .Rows.Count - 1
                        If Val(.Item(r, flxALCols.TransID)) <= 0 Then Continue For
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("bill_add_less_trans", "TrnasID", "", conn))
                        cmd.Parameters.AddWithValue("pBillTransID", NewBillMasterTransID)
                        cmd.Parameters.AddWithValue("pSrNo", r)
                        cmd.Parameters.AddWithValue("pDescription", Mid(.GetDataDisplay(r, flxALCols.Description), 1, 35))
                        cmd.Parameters.AddWithValue("pRateAmount", Val(.Item(r, flxALCols.RateAmount)))
                        cmd.Parameters.AddWithValue("pOnAmount", Val(.Item(r, flxALCols.OnAmount)))
                        cmd.Parameters.AddWithValue("pAmount", Val(.Item(r, flxALCols.ALAmount)))
                        cmd.Parameters.AddWithValue("pRemark", Mid(.GetDataDisplay(r, flxALCols.Remarks), 1, 30))
                        cmd.Parameters.AddWithValue("pOutPutAmount", Val(.Item(r, flxALCols.OutPut)))
                        cmd.Parameters.AddWithValue("pALTransID", .Item(r, flxALCols.TransID))
                        cmd.Parameters.AddWithValue("pACTransID", Val(.Item(r, flxALCols.ACTransID)))
                        cmd.Parameters.AddWithValue("pExpression", .GetDataDisplay(r, flxALCols.Expression))
                        cmd.Parameters.AddWithValue("pBehavior", .GetDataDisplay(r, flxALCols.Behavior))
                        cmd.Parameters.AddWithValue("pCalWithBill", .GetDataDisplay(r, flxALCols.CalWithBill))
                        cmd.Parameters.AddWithValue("pSourceValue", .GetDataDisplay(r, flxALCols.SourceVal))
                        cmd.Parameters.AddWithValue("pALOutPut", .GetDataDisplay(r, flxALCols.Kind))
                        cmd.Parameters.AddWithValue("pCompanyID", _CompanyID)
                        cmd.Parameters.AddWithValue("pPostInAccount", If(.GetCellCheck(r, flxALCols.PostInAC) = CheckEnum.Checked, "1", "0"))
                        cmd.Parameters.AddWithValue("pTTYPE", "BILL")
                        cmd.Parameters.AddWithValue("precpay_id", Val(.GetDataDisplay(r, flxALCols.recpay_id)))
                        cmd.ExecuteNonQuery()
                    Next
                End With
            End Using
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "SaveBillAddLessTransactions")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clears the screen for a new challan of the same menu: no bill id, one blank item row and
    ''' add/less row, no party, and a new voucher number reserved.
    ''' </summary>
    Private Sub PrepareToNewBill()
        EditMode = False
        txt_Bill.Tag = 0
        txt_Account.Text = ""
        ErrProvdr.SetError(txt_Account, "")
        flx_Entry.Rows.Count = 1 : flx_Entry.Rows.Count = 2
        flx_AddLess.Rows.Count = 1 : flx_AddLess.Rows.Count = 2
        flx_AddLess.Item(1, flxALCols.recpay_id) = 0
        SetGrdSrNos(flx_Entry) : SetGrdSrNos(flx_AddLess)
        EvaluatateFormulaAndTotals(0)
        CalculateNETAmount(True)
        btn_Close.Text = "&Close [F9]"
        AutoGenerations()
    End Sub

    ''' <summary>Opens the challan of the next lower (Previous) or higher (Next) voucher number of the menu.</summary>
    Private Sub MoveToBill(ByVal pMove As comfunc.MoveTo)
        Dim billID As Integer = 0
        Dim voucher As Integer = _ComnFunc.MoveBetweenVouchers(billID, pMove, txt_VucherNo.Text, _mnuType, _CompanyID, Me.Tag, _DSerial, conn, btn_Previous, btn_Next, Nothing, Nothing)
        If voucher <= 0 Then Exit Sub
        txt_VucherNo.Text = voucher.ToString
        PrepareToLoadExistedBill()
    End Sub

    Private Sub btn_Previous_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Previous.Click
        MoveToBill(comfunc.MoveTo.Previous)
    End Sub

    Private Sub btn_Next_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Next.Click
        MoveToBill(comfunc.MoveTo.Nextious)
    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>The keys the buttons name: Ctrl+S save, F9 close, Ctrl+PgDn previous, Ctrl+PgUp next.</summary>
    Private Sub SaleChallanForm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.S AndAlso e.Control Then
            btn_Save.PerformClick()
        ElseIf e.KeyCode = Keys.F9 Then
            btn_Close.PerformClick()
        ElseIf e.KeyCode = Keys.Next AndAlso e.Control Then
            btn_Previous.PerformClick()
        ElseIf e.KeyCode = Keys.Prior AndAlso e.Control Then
            btn_Next.PerformClick()
        End If
    End Sub

#End Region

End Class
