Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

' The purchase bill form's members that its other pieces call and that are not in the checkout:
' opening the window for a menu, the per-row formulas and the net amount, the item and add/less
' saves, item-wise tax lines, moving between vouchers and the small panels (dhara list, copy).
Partial Public Class purchasefrm

#Region "Opening and closing"
    ''' <summary>Opens the form as an MDI child for a new bill of the menu (the main window's purchase menus).</summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String)
        _mnuName = MenuName
        _mnuMasterAcID = MenuAcID
        _mnuType = MenuType
        _mnuAccountName = MenuAcName
        EditMode = False
        AddLessDSet = New DataSet
        SchemaDataTable = New DataTable
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        If Not (InitializeObjects() AndAlso CommonSettings(EditMode) AndAlso RefreshAllData(EumRefresh.All)) Then
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            purchasefrm_FormClosing(Nothing, Nothing)
            Me.Close()
            Exit Sub
        End If
        MCalendar.MinDate = validator.GetCompanyPediodStart(_CompanyID, conn, _mnuType)
        MCalendar.MaxDate = validator.GetCompanyPediodEnd(_CompanyID, conn)
        txtmsk_Date.Text = Now.Date.ToString
        txt_MainAc.Text = _mnuAccountName
        txt_MainAc.Tag = _mnuMasterAcID
        PrepareToNewBill(False)
        Me.Show()
    End Sub

    ''' <summary>Releases this form's voucher reservations and closes its connection (once), when the form has closed (after the focused box's Validating), as the grey purchase does.</summary>
    Private Sub purchasefrm_FormClosing(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If conn Is Nothing OrElse conn.State <> ConnectionState.Open Then Exit Sub
        Try
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
        Catch ex As Exception
        Finally
            conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Hides the floating panels, sets the boxes the menu options govern and dates the entry today
    ''' (as the order forms' CommonSettings do), so the item list that RefreshAllData loads next
    ''' has a date to read.
    ''' </summary>
    Private Function CommonSettings(ByVal pEditMode As Boolean) As Boolean
        Try
            txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
            ShowProcess(False)
            ShowItemLister(False)
            ShowAccountInf(False, 0)
            ShowDharaLister(False)
            ShowCopy(False)
            pnl_odr_lst.Visible = False
            lbl_TDS_msg.Visible = False
            MCalendar.Visible = False
            btn_Print.Enabled = pEditMode
            btn_dhara_list.Enabled = Val(txt_Account.Tag) > 0
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "CommonSettings")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Reloads the lists the entry uses; ItemList and All reload the item lister, EntryType and All
    ''' the add/less descriptions.
    ''' </summary>
    Private Function RefreshAllData(ByVal Refreshing As EumRefresh) As Boolean
        Try
            If Refreshing = EumRefresh.All OrElse Refreshing = EumRefresh.ItemList Then RefreshItemList()
            If Refreshing = EumRefresh.All OrElse Refreshing = EumRefresh.EntryType Then LoadAddLessDescriptionsToGrd()
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshAllData")
        End Try
        Return False
    End Function

    ''' <summary>Binds the item lister to the items matching the grid editor's text.</summary>
    Private Sub RefreshItemList()
        Try
            If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then Exit Sub
            flx_ItemList.DataSource = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, BARCODE_ENTRY, conn, False, "", "", txt_GrdEditor.Text).Tables(0)
            For c As Integer = 0 To flx_ItemList.Cols.Count - 1
                Select Case flx_ItemList.Cols(c).Name.ToUpper
                    Case "CODE", "ITEMNAME", "PURCRATE", "DESCRIPTION", "STOCK"
                    Case Else
                        flx_ItemList.Cols(c).Visible = False
                End Select
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshItemList")
        End Try
    End Sub

    ''' <summary>The company's add/less master (AddLessDSet), offered as the list of the description column.</summary>
    Private Sub LoadAddLessDescriptionsToGrd()
        Try
            AddLessDSet = Services.GetAddLessDescriptionInfo(_CompanyID, False, conn)
            Dim list As String = ""
            For Each dt As DataTable In AddLessDSet.Tables
                For Each r As DataRow In dt.Rows
                    list &= r("ALDescptn").ToString.ToUpper & "|"
                Next
            Next
            flx_AddLess.Cols(flxALCols.Description).ComboList = list
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessDescriptionsToGrd")
        End Try
    End Sub

    ''' <summary>
    ''' Fills an add/less row from the master entry of its description, as the sales and grey purchase
    ''' pads do: its ids, behaviour, formula, source, rate (the party's TDS % for TDS, its discount for a
    ''' DISC entry, else the master's, as the grey purchase sets it, also over a row that held another
    ''' entry), remark, account, kind, calculation with the bill and the post-in-account tick. False
    ''' when no entry has that description.
    ''' </summary>
    Private Function SearchAddLessDescription(ByVal ALDescription As String, ByVal mRow As Integer) As Boolean
        Dim found() As DataRow = AddLessDSet.Tables(0).Select("ALDescptn='" & Replace(ALDescription, "'", "''") & "'")
        If found.Length = 0 Then Return False
        Dim m As DataRow = found(0)
        With flx_AddLess
            ' A row that held another entry works its amount out anew, as a new row does.
            If Val("" & .Item(mRow, flxALCols.TransID)) <> Val("" & m("TrnasID")) Then .Item(mRow, flxALCols.ALAmount) = 0
            .Item(mRow, flxALCols.TransID) = m("TrnasID")
            .Item(mRow, flxALCols.Description) = m("ALDescptn")
            .Item(mRow, flxALCols.Behavior) = m("ALBehavior")
            .Item(mRow, flxALCols.Expression) = m("ALFormula")
            .Item(mRow, flxALCols.SourceVal) = m("ALSourceVal")
            If m("ALBehavior").ToString.ToUpper = "TDS" Then
                .Item(mRow, flxALCols.RateAmount) = _TDSPercentage
            ElseIf ALDescription.ToUpper.Contains("DISC") Then
                .Item(mRow, flxALCols.RateAmount) = _DISC_PERC
            Else
                .Item(mRow, flxALCols.RateAmount) = m("RateAmount")
            End If
            .Item(mRow, flxALCols.Remarks) = m("ALRemark")
            .Item(mRow, flxALCols.ACTransID) = m("AcTrnasID")
            .Item(mRow, flxALCols.Kind) = m("ALOutput")
            .Item(mRow, flxALCols.CalWithBill) = m("ALCalWithBillAmt")
            .SetCellCheck(mRow, flxALCols.PostInAC, If(m("ALAcPosting").ToString = "1", CheckEnum.Checked, CheckEnum.Unchecked))
        End With
        Return True
    End Function
#End Region

#Region "Voucher navigation"
    ''' <summary>Enables Previous/Next by whether a voucher of this menu lies before/after the shown one.</summary>
    Private Sub RefreshExistedBills()
        Try
            Dim vh As Integer = CInt(Val(txt_VucherNo.Text))
            btn_Previous.Enabled = NeighbourVoucher(conn, _CompanyID, _mnuType, If(EditMode, vh, 0), False) > 0
            btn_Next.Enabled = EditMode AndAlso NeighbourVoucher(conn, _CompanyID, _mnuType, vh, True) > 0
        Catch ex As Exception
            Exceptions(ex.Message, "RefreshExistedBills")
        End Try
    End Sub

    Private Sub MoveNext()
        MoveToVoucher(True)
    End Sub

    Private Sub MovePrevious()
        MoveToVoucher(False)
    End Sub

    ''' <summary>Loads the neighbouring voucher; past the last one a new bill is prepared.</summary>
    Private Sub MoveToVoucher(ByVal pNext As Boolean)
        Dim vh As Integer = NeighbourVoucher(conn, _CompanyID, _mnuType, If(EditMode OrElse pNext, CInt(Val(txt_VucherNo.Text)), 0), pNext)
        If vh = 0 Then
            If pNext AndAlso EditMode Then PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
            Exit Sub
        End If
        Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
        Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
        txt_VucherNo.Text = vh.ToString
        PrepareToLoadExistedBill()
        RefreshExistedBills()
    End Sub

    Private Sub btn_Next_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Next.Click
        MoveNext()
    End Sub

    Private Sub btn_Previous_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Previous.Click
        MovePrevious()
    End Sub

    ''' <summary>
    ''' Clears the form for a new bill: a new voucher number is reserved, the grids keep only one
    ''' empty row, and the party stays when pRepeatParty is set.
    ''' </summary>
    Private Sub PrepareToNewBill(ByVal pRepeatParty As Boolean, Optional ByVal AutoUpdateMode As Boolean = False)
        Try
            NET_AMOUNT = 0 : ACTUAL_NET_AMOUNT = 0 : EXCNG_AMT = 0 : mdDifference = 0
            lbl_NetAmount.Text = "Amount : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
            If Not pRepeatParty Then
                txt_Account.Text = ""
                txt_Account.Tag = 0
                flx_Misc_Defalt(0, 1) = "" : flx_Misc_Defalt.Rows(0).UserData = 0
                flx_Misc_Defalt(4, 1) = "" : flx_Misc_Defalt.Rows(4).UserData = 0
                txt_delivery.Tag = 0
            End If
            ClearMiscGrid(flx_Misc)
            flx_Misc_Defalt(1, 1) = "" : flx_Misc_Defalt(5, 1) = ""
            txt_Bill.Tag = 0
            txt_Bill.Text = ""
            txt_Challan.Clear()
            txt_Challan.Tag = 0
            cmb_taxtype.Text = ""
            cmb_invtype.Text = ""
            CHK_RCM.Checked = False
            For c As Integer = 0 To flx_ETotals.Cols.Count - 1
                flx_ETotals(0, c) = ""
            Next
            For c As Integer = 0 To flx_AlTotal.Cols.Count - 1
                flx_AlTotal(0, c) = ""
            Next
            Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
            Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)
            If Not AutoUpdateMode Then
                Dim vh() As String = Services.GenerateVoucherNumber(RaldaDor.Services.VoucherFor.Purchase, _DSerial, _mnuType, _CompanyID, conn, 0).Split(";"c)
                If vh.Length > 2 Then
                    txt_VucherNo.Text = vh(0)
                    GeneratedBill = vh(1)
                    Me.Tag = Val(vh(2))
                End If
                Me.Text = "New Purchase of " & _mnuName & " [ Voucher " & txt_VucherNo.Text & " ]"
            End If
            EditMode = False
            btn_Save.Text = "&Save [Ctrl+S]"
            btn_Print.Enabled = False
            btn_copybill.Visible = False
            ' the previous bill's add/less lines go; one blank row stays (as the sales pad leaves it)
            flx_AddLess.Rows.Count = 1
            flx_AddLess.Rows.Count = 2
            SetGrdSrNos(flx_AddLess)
            flx_Entry.Rows.Count = 1
            InsertNewRowAtLast(flx_Entry)
            RefreshExistedBills()
            If txt_MainAc.ReadOnly Then txt_Account.Focus() Else txt_MainAc.Focus()
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToNewBill")
        End Try
    End Sub

    ''' <summary>
    ''' After an update the linked challan (txt_Challan.Tag) is cleared again when every piece of
    ''' it is now billed, the same rule OrderClearance applies to a new bill.
    ''' </summary>
    Private Sub SetVoucherClearance()
        If Val(txt_Challan.Tag) > 0 Then OrderClearance()
    End Sub
#End Region

#Region "Grid rules"
    Private Sub SetGrdSrNos(ByVal flx As C1FlexGrid)
        Try
            NumberRows(flx)
        Catch ex As Exception
            Exceptions(ex.Message, "SetGrdSrNos")
        End Try
    End Sub

    Private Sub SetFlexGridAppearance(ByVal ctrlContainer As Control, ByRef cell_back_color As Color, ByVal FixedRowHeight As Integer, ByVal FixedRowTextAlign As TextAlignEnum, ByVal Corporate As Boolean)
        Services.SetFlexGridAppearance(ctrlContainer, cell_back_color, FixedRowHeight, FixedRowTextAlign, Corporate)
    End Sub

    ''' <summary>
    ''' True when every row of the grid is complete: an item row needs its item and an amount or
    ''' quantity, an add/less row its description. mRow gets the first row that is not.
    ''' </summary>
    Private Function ValidateRow(ByVal flx As C1FlexGrid, ByRef mRow As Integer) As Boolean
        For r As Integer = 1 To flx.Rows.Count - 1
            Dim ok As Boolean
            If flx Is flx_Entry Then
                ok = Val(flx.GetDataDisplay(r, "ItemCode")) > 0 AndAlso (Val(flx.GetDataDisplay(r, "Amount")) > 0 OrElse Val(flx.GetDataDisplay(r, "Qty")) > 0)
            Else
                ok = Val(flx.GetDataDisplay(r, flxALCols.TransID)) > 0
            End If
            If Not ok Then
                mRow = r
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' With the template's repeat option a new row starts as a copy of the row above (rate,
    ''' quantities and amount empty) and the cursor goes to its description: its column is returned.
    ''' 0 when nothing was repeated.
    ''' </summary>
    Private Function RepeatItemRow(ByVal NewRow As Integer) As Integer
        If NewRow <= 1 OrElse _REPEAT_ITM_ROW <> 1 Then Return 0
        With flx_Entry
            For c As Integer = 1 To .Cols.Count - 1
                Select Case .Cols(c).Name.ToUpper
                    Case "RATE", "ACITEMRATE", "PCS", "QTY", "AMOUNT", "TRNASID"
                        .Item(NewRow, c) = 0
                    Case Else
                        .Item(NewRow, c) = .Item(NewRow - 1, c)
                End Select
            Next
            .Row = NewRow
            .Col = .Cols("desc1").Index
            Return .Col
        End With
    End Function

    ''' <summary>
    ''' Works out the formula columns of one item row (a column's UserData holds
    ''' "...|zero-amount-without-rate|total|formula") and rebuilds the column totals.
    ''' </summary>
    Private Sub EvaluatateFormulaAndTotals(ByVal mRow As Integer)
        Try
            With flx_Entry
                For c As Integer = 1 To .Cols.Count - 1
                    If Not .Cols(c).Visible OrElse .Cols(c).UserData Is Nothing Then Continue For
                    Dim ud() As String = .Cols(c).UserData.ToString.Split("|"c)
                    If ud.Length < 4 Then Continue For
                    Dim nm As String = .Cols(c).Name.ToUpper
                    If ud(3).Trim.Length > 0 AndAlso nm <> "RATE" Then
                        If nm = "AMOUNT" AndAlso Val(.Item(mRow, "Rate")) <= 0 Then
                            If ud(1) = "0" Then .Item(mRow, c) = 0
                        ElseIf ud(3).StartsWith("IIF{", StringComparison.OrdinalIgnoreCase) Then
                            .Item(mRow, c) = EvaluatEv.EvaluateMultipleDecisionExpression(flx_Entry, mRow, ud(3))
                        ElseIf nm = "VATAMT" Then
                            .Item(mRow, c) = Format(EvaluatEv.ComputeVATAmount(flx_Entry, mRow, c), COMPANY_DESIMALS_FORMAT)
                        Else
                            .Item(mRow, c) = Format(EvaluatEv.EvaluateExpression(flx_Entry, mRow, ud(3), "", 0, 0, False), COMPANY_DESIMALS_FORMAT)
                        End If
                    End If
                    flx_ETotals(0, c) = If(ud(2) = "1", Format(SumColumn(flx_Entry, .Cols(c).Name), flx_ETotals.Cols(c).Format), "")
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "EvaluatateFormulaAndTotals")
        End Try
    End Sub

    ''' <summary>
    ''' Net amount = gross (the Amount total) with each add/less line added or taken off; lines
    ''' posted in accounts stay out of the actual net amount, as each is posted to the party on its
    ''' own, so the party is credited the net amount whether or not the line is calculated with the
    ''' bill. The company's round-off rounds both to whole rupees, the difference kept in mdDifference.
    ''' </summary>
    Private Function CalculateNETAmount(ByVal ForceToALCalculation As Boolean) As Boolean
        NET_AMOUNT = 0 : ACTUAL_NET_AMOUNT = 0
        Try
            Dim net As Double = Val("" & flx_ETotals(0, "Amount")), actual As Double = net
            With flx_AddLess
                For r As Integer = 1 To .Rows.Count - 1
                    If Not Val("" & .Item(r, flxALCols.TransID)) > 0 Then Continue For
                    CalculateAddLessValue(r)
                    Dim kind As String = ("" & .Item(r, flxALCols.Behavior)).ToUpper
                    Dim amt As Double = Val("" & .Item(r, flxALCols.ALAmount))
                    If kind = "LESS" Then
                        amt = -amt
                    ElseIf Not IsAddKind(kind) Then
                        Continue For
                    End If
                    net += amt
                    If .GetCellCheck(r, flxALCols.PostInAC) <> CheckEnum.Checked Then actual += amt
                Next
            End With
            mdDifference = 0
            If ROUNDOFF_NET_AMT Then
                mdDifference = Math.Round(net, 0, MidpointRounding.AwayFromZero) - net
                net += mdDifference
                actual += mdDifference
            End If
            NET_AMOUNT = Val(net.ToString(COMPANY_DESIMALS_FORMAT))
            ACTUAL_NET_AMOUNT = Val(actual.ToString(COMPANY_DESIMALS_FORMAT))
            lbl_NetAmount.Text = "Amount : " & NET_AMOUNT.ToString(COMPANY_DESIMALS_FORMAT)
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateNETAmount")
        End Try
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Fills the transporter, haste, pay days and dhara of the chosen party from its account
    ''' details (";"-separated: transporter, haste, .., .., TDS %, pay days, .., .., dhara).
    ''' </summary>
    Private Sub SetAccountMiscInfo(ByVal MAccountID As Integer)
        Try
            Dim parts() As String = Services.GetAccountMiscInfo(MAccountID, _CompanyID, conn).Split(";"c)
            If parts.Length < 9 Then Exit Sub
            flx_Misc(0, 7) = parts(0).ToUpper
            flx_Misc_Defalt(1, 1) = parts(1).ToUpper
            _TDSPercentage = Val(parts(4))
            flx_Misc_Defalt(3, 1) = Int(Val(parts(5)))
            flx_Misc_Defalt(2, 1) = parts(8)
        Catch ex As Exception
            Exceptions(ex.Message, "SetAccountMiscInfo")
        End Try
    End Sub

#Region "Item lister"
    ''' <summary>Copies the item picked in the lister into the current entry row.</summary>
    Private Sub SelectItem()
        Try
            If flx_ItemList.Rows.Count < 2 OrElse flx_ItemList.Row < 1 Then Exit Sub
            Dim lr As Integer = flx_ItemList.Row, er As Integer = flx_Entry.Row
            ' The editor's text is set after the copy: setting it refreshes the item list
            ' (txt_GrdEditor_TextChanged), which would drop the picked row.
            Dim itemName As String = Nothing
            With flx_Entry
                For c As Integer = 1 To .Cols.Count - 1
                    Dim nm As String = .Cols(c).Name
                    Select Case nm.ToUpper
                        Case "DESC1" : .Item(er, c) = flx_ItemList.Item(lr, "ItemName") : itemName = .Item(er, c).ToString
                        Case "ITEMCODE" : .Item(er, c) = flx_ItemList.Item(lr, "TrnasID")
                        Case "TRNASID" ' the line's own key (btrans.trnasid), given when the bill is saved
                        Case "DESC2" : .Item(er, c) = flx_ItemList.Item(lr, "Description")
                        Case "VATPERCENTAGE" : .Item(er, c) = Format(Val(flx_ItemList.Item(lr, "VATPerc")), "0.00")
                        Case "RATE", "ACITEMRATE" : .Item(er, c) = Format(Val(flx_ItemList.Item(lr, "PurcRate")), "0.00")
                        Case Else
                            ' The line keeps its own value (a design typed on it) where the item has none.
                            If flx_ItemList.Cols.Contains(nm) AndAlso Convert.ToString(flx_ItemList.Item(lr, nm)).Trim.Length > 0 Then .Item(er, c) = flx_ItemList.Item(lr, nm)
                    End Select
                Next
            End With
            If itemName IsNot Nothing Then txt_GrdEditor.Text = itemName
            ShowItemLister(False)
            EvaluatateFormulaAndTotals(er)
            CalculateNETAmount(True)
        Catch ex As Exception
            Exceptions(ex.Message, "SelectItem")
        End Try
    End Sub

    ''' <summary>Whether an item of this name is in the item master.</summary>
    Private Function CheckItemQualityExistance(ByVal ItemName As String) As Boolean
        Try
            Return QueryTable(conn, "select trnasid from itemmaster where itemname=@p0 limit 1;", ItemName.Trim).Rows.Count > 0
        Catch ex As Exception
            Exceptions(ex.Message, "CheckItemQualityExistance")
        End Try
        Return False
    End Function
#End Region

#Region "Saving lines"
    ''' <summary>Writes the item rows of the grid into btrans for the bill (replacing its old rows).</summary>
    Private Function SaveBillTransactions(ByVal NewBillMasterTransID As Integer) As Boolean
        ' Each item line's hidden TRNASID cell, which the saver writes as btrans.trnasid, holds the
        ' key the savers build: the bill id (12 digits), a dot and the line's number (3 digits).
        Dim n As Integer = 0
        For r As Integer = 1 To flx_Entry.Rows.Count - 1
            If Not flx_Entry.Cols.Contains("TRNASID") OrElse Val(flx_Entry.GetDataDisplay(r, "itemcode")) <= 0 Then Continue For
            n += 1
            flx_Entry(r, "TRNASID") = Format(NewBillMasterTransID, "000000000000") & "." & Format(n, "000")
        Next
        Return _DATASERVER.SaveBillTransactions(NewBillMasterTransID, flx_Entry, _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text),
                                                CInt(Val(txt_Account.Tag)), Val("" & txt_dhara.Value), True, Enumerations.ProductManageMode.NORMAL,
                                                Services.GetAccountPartyGroupID(CInt(Val(txt_Account.Tag)), conn), conn, "btrans")
    End Function

    ''' <summary>Writes the add/less rows into bill_add_less_trans for the bill (replacing its old ones).</summary>
    Private Function SaveBillAddLessTransactions(ByVal NewBillMasterTransID As Integer) As Boolean
        Return SaveAddLessGrid(Services, NewBillMasterTransID, flx_AddLess, _CompanyID, conn)
    End Function

    ''' <summary>
    ''' Posts each add/less line ticked "post in account" against its own account; nothing when the
    ''' menu posts no accounts or only the round-off.
    ''' </summary>
    Private Function SaveGARRETRAAddLessTransactions(ByVal mBillMasterID As Integer) As Boolean
        If AC_POSTING = "NO" Then Return True
        Try
            Return PostAddLessGrid(Services, flx_AddLess, CInt(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text, CInt(Val(txt_Account.Tag)), _CompanyID, _mnuType,
                                   Date.Parse(txtmsk_Date.Text), CInt(Val(flx_Misc_Defalt(3, 1))), _UserID,
                                   Services.GetGARRETRAClearingData(mBillMasterID, _CompanyID, conn, _mnuType).Split(";"c), _BrokerCode, _EPTemplateID, _AcYear,
                                   SINGLE_ACCOUNT_POSTING, conn)
        Catch ex As Exception
            Exceptions(ex.Message, "SaveGARRETRAAddLessTransactions")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Builds ITEMWISE_VAT_TABLE: one line per add/less head (AL_ID) and tax rate over the item
    ''' rows that carry one, with their gross and tax amounts; ITEMWISE_VAT_POSTING tells whether
    ''' there is any.
    ''' </summary>
    Private Sub VATSummery()
        ITEMWISE_VAT_TABLE = New DataTable
        For Each col As String In {"AL_DESC", "VATPERCENTAGE", "GROSSAMT", "VATAMT", "KIND", "CAL_BILL_AMT", "POST", "AL_ID", "AL_AC_ID"}
            ITEMWISE_VAT_TABLE.Columns.Add(col, If(col = "VATPERCENTAGE" OrElse col = "GROSSAMT" OrElse col = "VATAMT", GetType(Double), If(col.StartsWith("AL_") AndAlso col <> "AL_DESC", GetType(Integer), GetType(String))))
        Next
        Try
            With flx_Entry
                For r As Integer = 1 To .Rows.Count - 1
                    Dim perc As Double = Val(.GetDataDisplay(r, "VATPERCENTAGE")), alid As Integer = CInt(Val(.GetDataDisplay(r, "AL_ID")))
                    If Val(.GetDataDisplay(r, "ITEMCODE")) <= 0 OrElse perc <= 0 OrElse alid <= 0 Then Continue For
                    Dim found() As DataRow = ITEMWISE_VAT_TABLE.Select("AL_ID=" & alid & " AND VATPERCENTAGE=" & perc.ToString(Globalization.CultureInfo.InvariantCulture))
                    Dim row As DataRow
                    If found.Length > 0 Then
                        row = found(0)
                    Else
                        row = ITEMWISE_VAT_TABLE.NewRow
                        row("AL_DESC") = .GetDataDisplay(r, "AL_DESC").Trim.ToUpper
                        row("VATPERCENTAGE") = perc : row("GROSSAMT") = 0 : row("VATAMT") = 0
                        row("KIND") = .GetDataDisplay(r, "AL_KIND")
                        row("CAL_BILL_AMT") = If(.GetDataDisplay(r, "AL_CALBILL") = "", "0", .GetDataDisplay(r, "AL_CALBILL"))
                        row("POST") = If(.GetDataDisplay(r, "AL_POST") = "", "1", .GetDataDisplay(r, "AL_POST"))
                        row("AL_ID") = alid
                        row("AL_AC_ID") = CInt(Val(.GetDataDisplay(r, "AL_AC_ID")))
                        ITEMWISE_VAT_TABLE.Rows.Add(row)
                    End If
                    row("GROSSAMT") = CDbl(row("GROSSAMT")) + Val("" & .Item(r, "Amount"))
                    row("VATAMT") = CDbl(row("VATAMT")) + Val("" & .Item(r, "VATAMT"))
                Next
            End With
            ITEMWISE_VAT_POSTING = ITEMWISE_VAT_TABLE.Rows.Count > 0
        Catch ex As Exception
            ITEMWISE_VAT_POSTING = False
            Exceptions(ex.Message, "VATSummery")
        End Try
    End Sub

    ''' <summary>Stores the item-wise tax lines of ITEMWISE_VAT_TABLE as add/less lines ("ITEM") of the bill.</summary>
    Private Function SaveItemwise_AL(ByVal NewBillMasterTransID As Integer) As Boolean
        Try
            For Each row As DataRow In ITEMWISE_VAT_TABLE.Rows
                Dim gross As Double = CDbl(row("GROSSAMT")), tax As Double = CDbl(row("VATAMT"))
                Dim kind As String = row("KIND").ToString.Trim.ToUpper
                Dim output As Double = If(IsAddKind(kind), gross + tax, If(kind = "LESS", gross - tax, 0))
                If Not _DATASERVER.SaveBillAddLessTransactions(NewBillMasterTransID, CStr(row("AL_DESC")), CStr(row("POST")), CDbl(row("VATPERCENTAGE")), gross, tax, "",
                                                              output, CInt(row("AL_ID")), CInt(row("AL_AC_ID")), "", kind, CStr(row("CAL_BILL_AMT")), "", "0",
                                                              _CompanyID, "ITEM", 0, "", conn) Then Return False
            Next
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "SaveItemwise_AL")
        End Try
        Return False
    End Function
#End Region

#Region "Panels and option-driven objects"
    Private Sub SetTAXObjects()
        TAX_TYPE_ENABLE = APP_OPTIONS.CO_SHOW_TAX_TYPE = "1"
        INV_TYPE_ENABLE = APP_OPTIONS.CO_SHOW_INV_TYPE = "1"
        lbl_taxtype.Visible = TAX_TYPE_ENABLE : cmb_taxtype.Visible = TAX_TYPE_ENABLE
        lbl_invtype.Visible = INV_TYPE_ENABLE : cmb_invtype.Visible = INV_TYPE_ENABLE
    End Sub

    ''' <summary>The dhara list of the party is offered when the company works with several dharas.</summary>
    Private Sub SetPartySubList()
        DHARA_SUB_LIST_ENBL = APP_OPTIONS.CO_ENBL_MULTI_DHARA = "1"
        btn_dhara_list.Visible = DHARA_SUB_LIST_ENBL
    End Sub

    ''' <summary>On loading a bill: the dhara list button follows its party.</summary>
    Private Sub SetPartySubListData()
        btn_dhara_list.Enabled = DHARA_SUB_LIST_ENBL AndAlso Val(txt_Account.Tag) > 0
        If pnl_dhara_list.Visible Then ShowDharaLister(True)
    End Sub

    Private Function SetMiscInfoGrd() As Boolean
        Try
            LayoutMiscGrids(flx_Misc, flx_Misc_Defalt, _bckColor)
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "SetMiscInfoGrd")
        End Try
        Return False
    End Function

    ''' <summary>Starts the defaults grid with the menu's pay days and dhara (cleared otherwise).</summary>
    Private Function SetMisc_DefaultGrd() As Boolean
        Try
            flx_Misc_Defalt(2, 1) = If(Val("" & txt_dhara.Value) = 0, "", txt_dhara.Value.ToString)
            flx_Misc_Defalt(3, 1) = _Days_Percentage
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "SetMisc_DefaultGrd")
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Shows (filling it) or hides the party's dhara list: the distinct dhara and packing rates of
    ''' its earlier bills of this menu.
    ''' </summary>
    Private Sub ShowDharaLister(ByVal pShow As Boolean)
        Try
            If pShow Then
                Dim dt As DataTable = QueryTable(conn, "select distinct dhara, packrate, pacrate from billmaster where actrnasid=@p0 and menutype=@p1 order by dhara;", CInt(Val(txt_Account.Tag)), _mnuType)
                With flx_dharalst
                    .Rows.Count = 1
                    For Each d As DataRow In dt.Rows
                        Dim r As Integer = .Rows.Add.Index
                        .Item(r, grddharas.srno) = r
                        .Item(r, grddharas.dhara) = Val("" & d("dhara"))
                        .Item(r, grddharas.packper) = Val("" & d("packrate"))
                        .Item(r, grddharas.packrs) = Val("" & d("pacrate"))
                    Next
                End With
                pnl_dhara_list.BringToFront()
                flx_dharalst.Focus()
            End If
            pnl_dhara_list.Visible = pShow
            tmr_dhara.Enabled = pShow
        Catch ex As Exception
            Exceptions(ex.Message, "ShowDharaLister")
        End Try
    End Sub

    ''' <summary>Takes the picked dhara and packing rates into the bill and closes the list.</summary>
    Private Sub SelectDharaRates()
        With flx_dharalst
            If .Row < 1 Then Exit Sub
            txt_dhara.Value = Val(.Item(.Row, grddharas.dhara))
            txt_pckperc.Value = Val(.Item(.Row, grddharas.packper))
            txt_packing.Value = Val(.Item(.Row, grddharas.packrs))
            flx_Misc_Defalt(2, 1) = txt_dhara.Value.ToString
        End With
        ShowDharaLister(False)
        flx_Entry.Select()
    End Sub

    Private Sub btn_dl_ok_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_dl_ok.Click
        SelectDharaRates()
    End Sub

    ''' <summary>Shows or hides the panel that copies this bill into another menu or company.</summary>
    Private Sub ShowCopy(ByVal mShow As Boolean)
        gp_copyopt.Visible = mShow
        If mShow Then
            gp_copyopt.BringToFront()
            rb_cop_items.Checked = True
        End If
    End Sub

    Private Sub btn_cop_cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_cop_cancel.Click
        ShowCopy(False)
    End Sub

    ''' <summary>
    ''' Lays out the pending purchase bills lister (flx_purbills) whose columns grdpbill names,
    ''' shown for templates that take their items from earlier bills.
    ''' </summary>
    Private Sub SetTakaGrd()
        Dim caps As String() = {"Sr", "Sel", "Voucher", "Bill No", "Date", "Party", "Gross", "Menu", "BillID", "Color", "AcCode", "Transporter", "Destination",
                                "Broker", "BrokerID", "Haste", "Remarks", "Dhara", "PackRate", "Godown", "Case No", "Cases", "Order", "LR No", "Delivery", "DelvID", "Party Ch"}
        With grdpbill
            .SrNo = 0 : .sel = 1 : .voucher = 2 : .billno = 3 : .billdt = 4 : .party = 5 : .Gross = 6 : .menu = 7 : .billid = 8 : .color = 9
            .accode = 10 : .trsporter = 11 : .desti = 12 : .broker = 13 : .brokerid = 14 : .haste = 15 : .remarks = 16 : .dhara = 17 : .packrate = 18
            .godown = 19 : .caseno = 20 : .noofcases = 21 : .order = 22 : .lrno = 23 : .delvacname = 24 : .delvacid = 25 : .party_ch = 26
        End With
        With flx_purbills
            .Rows.Count = 1 : .Rows.Fixed = 1
            .Cols.Count = caps.Length : .Cols.Fixed = 1
            For c As Integer = 0 To caps.Length - 1
                .Cols(c).Caption = caps(c)
                .Cols(c).Visible = c <= grdpbill.Gross
                .Cols(c).AllowEditing = c = grdpbill.sel
            Next
            .Cols(grdpbill.sel).DataType = GetType(Boolean)
            .Cols(grdpbill.Gross).Format = COMPANY_DESIMALS_FORMAT
        End With
    End Sub
#End Region

#Region "Handlers the designer names and nothing joined"
    ''' <summary>After an item cell is edited the row's formulas, the totals and the net amount follow; the cursor moves on.</summary>
    Private Sub flx_Entry_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_Entry.AfterEdit
        EvaluatateFormulaAndTotals(e.Row)
        CalculateNETAmount(True)
        MoveToNextCell(flx_Entry, e.Row, e.Col)
    End Sub

    Private Sub flx_AddLess_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_AddLess.AfterEdit
        ' A description typed or picked is looked up in the add/less master.
        If e.Row > 0 AndAlso e.Col = flxALCols.Description AndAlso ("" & flx_AddLess(e.Row, e.Col)).Trim.Length > 0 Then
            If Not SearchAddLessDescription(("" & flx_AddLess(e.Row, e.Col)).Trim, e.Row) Then
                MessageBox.Show("Referred Add/Less Description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                flx_AddLess(e.Row, flxALCols.TransID) = 0
                flx_AddLess.Col = flxALCols.Description
                Exit Sub
            End If
        End If
        CalculateNETAmount(True)
        MoveToNextCell(flx_AddLess, e.Row, e.Col)
        SetGrdSrNos(flx_AddLess)
    End Sub

    ''' <summary>Next editable cell of the row; past the last one the next row, a new one after the last row.</summary>
    Private Sub MoveToNextCell(ByVal flx As C1FlexGrid, ByVal pRow As Integer, ByVal pCol As Integer)
        Dim nextCol As Integer = FindNextEditableCol(flx, pRow, pCol)
        If nextCol >= 0 Then
            flx.Col = nextCol
            Exit Sub
        End If
        If pRow = flx.Rows.Count - 1 Then InsertNewRowAtLast(flx) Else flx.Row = pRow + 1
        If flx Is flx_AddLess Then flx.Col = flxALCols.Description
    End Sub

    ''' <summary>Cells shown in the locked colour take no edit.</summary>
    Private Sub flx_AddLess_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_AddLess.BeforeEdit
        If flx_AddLess.GetCellRange(e.Row, e.Col).StyleDisplay.BackColor = _bckColor Then e.Cancel = True
    End Sub

    Private Sub flx_AddLess_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles flx_AddLess.Enter
        If flx_AddLess.Rows.Count = 1 Then InsertNewRowAtLast(flx_AddLess)
    End Sub

    Private Sub flx_AddLess_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles flx_AddLess.MouseDown
        If e.Button = MouseButtons.Right Then cntxtAddLessmnu.Show(flx_AddLess, e.Location)
    End Sub

    Private Sub mitm_InsertLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_InsertLast.Click
        InsertNewRowAtLast(flx_AddLess)
    End Sub

    Private Sub mitm_Inserthere_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_Inserthere.Click
        InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
    End Sub

    Private Sub mitm_Removerow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_Removerow.Click
        RemoveSelectedRows(flx_AddLess)
        CalculateNETAmount(True)
    End Sub

    Private Sub RecalculateWithDefaultvaluesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RecalculateWithDefaultvaluesToolStripMenuItem.Click
        CalculateNETAmount(True)
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Refresh.Click
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        RefreshAllData(EumRefresh.All)
        RefreshExistedBills()
    End Sub

    ''' <summary>Ctrl+PageDown / Ctrl+PageUp step to the previous / next voucher, F5 refreshes; Ctrl+S
    ''' saves, Ctrl+P prints and F9 closes, as the buttons name their keys.</summary>
    Private Sub purchasefrm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.Control AndAlso e.KeyCode = Keys.Next Then
            MovePrevious()
        ElseIf e.Control AndAlso e.KeyCode = Keys.Prior Then
            MoveNext()
        ElseIf e.KeyCode = Keys.F5 Then
            btn_Refresh.PerformClick()
        ElseIf e.Control AndAlso e.KeyCode = Keys.S Then
            btn_Save.PerformClick()
        ElseIf e.Control AndAlso e.KeyCode = Keys.P Then
            btn_Print.PerformClick()
        ElseIf e.KeyCode = Keys.F9 Then
            Me.Close()
        End If
    End Sub

    Private Sub txtmsk_Date_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtmsk_Date.Enter
        txtmsk_Date.SelectionStart = 0
    End Sub

    ''' <summary>The bill date must lie in the company's period; the LR date follows it.</summary>
    Private Sub txtmsk_Date_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtmsk_Date.Validating
        If validator.ValidateTrasactionDate(txtmsk_Date.Text, _CompanyID, conn, _mnuType, True, False, True) Then
            ErrProvdr.SetError(txtmsk_Date, "")
            flx_Misc(0, 3) = txtmsk_Date.Text
        Else
            ErrProvdr.SetError(txtmsk_Date, "Invalid date.")
        End If
    End Sub

    Private Sub btn_o_close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_o_close.Click
        pnl_odr_lst.Visible = False
        flx_Entry.Select()
    End Sub
#End Region

End Class
