' Covers several jobs of the purchase bill form. It posts item-wise add/less and tax rows to
' accounts, loads an existing bill by voucher for a caller, and runs account lookups as the user
' types. It also copies item rows from another grid, opens connected sale bills and drives the
' dhara list panel. Loadbill runs InitializeObjects, CommonSettings and RefreshAllData in that
' order, stopping at the first failure, then shows the form modally. The account boxes share their
' picks through Tag properties and the flx_Misc_Defalt grid, which the posting code later reads
' back.
Imports GARRETRA.Purchases.EventsAndDelegates
Imports MySql.Data.MySqlClient
Imports GARRETRA.Purchases.members
Imports GARRETRA.Purchases.SaveLoadStateEnums
Imports System.ComponentModel
Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form

#Region "Enums / Objects / Variables , GetSet Propert."

#End Region

    ''' <summary>
    ''' Posts one transaction for each ITEMWISE_VAT_TABLE row whose POST is "1", or returns True at
    ''' once without posting when AC_POSTING is "NO". The clearing data is split on ";" and parts 0
    ''' to 2 are read, with part 0 parsed as a date. Fewer parts, or a part that won't parse, throw
    ''' into the Catch once the first posted row is reached.
    ''' </summary>
    Private Function SaveGARRETRAItemwise_AL(mBillMasterID As Integer) As Boolean
        Dim RetVar As Boolean = True
        Try
            If AC_POSTING = "NO" Then Return True
            Me.Cursor = Cursors.WaitCursor
            Dim mVals() As String = Services.GetGARRETRAClearingData(mBillMasterID, _CompanyID, conn, _mnuType).Split(";")
            With flx_AddLess
                For Each itemRow As DataRow In ITEMWISE_VAT_TABLE.Rows
                    If itemRow("POST").ToString = "1" Then
                        'Please note that do not change the format of code below, the updated code wont post transactions correctly
                        Select Case itemRow("KIND").ToString.ToUpper

                            ' The four calls differ in only two places. The Case Else calls pass
                            ' True in the argument after _AcYear, where these kinds pass False.
                            ' Rows whose CAL_BILL_AMT is not "0" pass SINGLE_ACCOUNT_POSTING and 1
                            ' or 0 where the other branch passes False and 0.
                            Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "TCS"
                                If itemRow("CAL_BILL_AMT") = "0" Then
                                    ' A failed call leaves RetVar False, so the value returned
                                    ' is False if any row posted fails. Cell (3, 1) of flx_Misc_Defalt
                                    ' is the days percentage that the supplier lookup puts there
                                    ' for new bills.
                                    RetVar = RetVar And Services.SaveGARRETRATransaction( _
                                                                                   CInt(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), CInt(itemRow("AL_AC_ID")), _CompanyID, _
                                                                                   _mnuType, Date.Parse(txtmsk_Date.Text), CDbl(itemRow("VATAMT")), CInt(Me.flx_Misc_Defalt(3, 1)), "", Date.Parse("26/05/1979"), 0, 0.0, _
                                                                                   0.0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, mVals(2), _UserID, mVals(1), Date.Parse(mVals(0)), "0", _
                                                                            CInt(itemRow("AL_ID")), CDbl(itemRow("VATPERCENTAGE")), CDbl(itemRow("GROSSAMT")), _BrokerCode, _EPTemplateID, _AcYear, _
                                                                            False, conn, 0, False, 0, False, 0.0, "", "ITEM", "", "", "0", Date.MinValue, False, 0.0)

                                Else
                                    ' When SINGLE_ACCOUNT_POSTING is True the call gets True and
                                    ' 1; otherwise it gets False and 0, the same as the branch
                                    ' above.
                                    RetVar = RetVar And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), _
                                                                                                  CInt(itemRow("AL_AC_ID")), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), CDbl(itemRow("VATAMT")), CInt(Me.flx_Misc_Defalt(3, 1)), _
                                                                                                  "", Date.Parse("26/05/1979"), 0, 0.0, 0.0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, mVals(2), _UserID, mVals(1), Date.Parse(mVals(0)), _
                                                                                                  "0", CInt(itemRow("AL_ID")), CDbl(itemRow("VATPERCENTAGE")), CDbl(itemRow("GROSSAMT")), _BrokerCode, _EPTemplateID, _AcYear, False, conn, 0, SINGLE_ACCOUNT_POSTING, _
                                                                                                  CInt(IIf(SINGLE_ACCOUNT_POSTING, 1, 0)), False, 0.0, "", "ITEM", "", "", "0", Date.MinValue, False, 0.0)
                                End If
                            ' Any KIND not named above lands here, so a new tax kind must be added
                            ' to that list or it posts with True after _AcYear.
                            Case Else
                                If itemRow("CAL_BILL_AMT") = "0" Then
                                    ' Same arguments as the first branch except True after
                                    ' _AcYear.
                                    RetVar = RetVar And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), _
                                                                                           CInt(itemRow("AL_AC_ID")), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), CDbl(itemRow("VATAMT")), CInt(Me.flx_Misc_Defalt(3, 1)), _
                                                                                           "", Date.Parse("26/05/1979"), 0, 0.0, 0.0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, mVals(2), _UserID, mVals(1), Date.Parse(mVals(0)), _
                                                                                           "0", CInt(itemRow("AL_ID")), CDbl(itemRow("VATPERCENTAGE")), CDbl(itemRow("GROSSAMT")), _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, False, 0, False, 0.0, "", "ITEM", "", "", "0", Date.MinValue, False, 0.0)

                                Else
                                    RetVar = RetVar And Services.SaveGARRETRATransaction(CInt(txt_VucherNo.Text), mBillMasterID, txt_Bill.Text, CInt(txt_Account.Tag), _
                                                                                                  CInt(itemRow("AL_AC_ID")), _CompanyID, _mnuType, Date.Parse(txtmsk_Date.Text), CDbl(itemRow("VATAMT")), CInt(Me.flx_Misc_Defalt(3, 1)), _
                                                                                                  "", Date.Parse("26/05/1979"), 0, 0.0, 0.0, "Add/Less Entry [Item-wise] of Bill " & txt_Bill.Text, mVals(2), _UserID, mVals(1), Date.Parse(mVals(0)), _
                                                                                                  "0", CInt(itemRow("AL_ID")), CDbl(itemRow("VATPERCENTAGE")), CDbl(itemRow("GROSSAMT")), _BrokerCode, _EPTemplateID, _AcYear, True, conn, 0, SINGLE_ACCOUNT_POSTING, _
                                                                                                  CInt(IIf(SINGLE_ACCOUNT_POSTING, 1, 0)), False, 0.0, "", "ITEM", "", "", "0", Date.MinValue, False, 0.0)

                                End If
                        End Select
                    End If
                Next
            End With
        Catch ex As Exception
            ' An exception stops posting the rows that remain and makes the result False, whatever
            ' earlier rows returned.
            RetVar = False
            Exceptions(ex.Message, "SaveGARRETRAItemwise_AL")
        Finally
            ' Runs on every exit, including the early Return for AC_POSTING "NO", so the cursor is
            ' always reset.
            Me.Cursor = Cursors.Default
        End Try
        Return RetVar
    End Function

    ''' <summary>
    ''' Opens an existing bill in edit mode and returns RETVAL_ARY_RECEIPT only after the modal
    ''' dialog closes. Each setup failure below leaves through Exit Function, so the caller gets
    ''' Nothing rather than a list.
    ''' </summary>
    Public Function Loadbill(MenuType As Integer, BillVoucherNo As Integer) As ArrayList
        EditMode = True
        _mnuType = MenuType
        txt_VucherNo.Text = BillVoucherNo
        AddLessDSet = New DataSet
        SchemaDataTable = New DataTable
        LOADING_FROM_RECEIPT = True
        RETVAL_ARY_RECEIPT = New ArrayList
        ' Builds a format with one zero per company decimal, e.g. 2 decimals gives Space(2), then
        ' "00", then "0.00"; with 0 decimals the result is "0.".
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")

        ' On failure the closing handler is called directly with Nothing for sender and args
        ' before Close, so that handler must accept null arguments.
        If InitializeObjects() = False Then
            MessageBox.Show("Could not initialize Objects. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            purchasefrm_FormClosing(Nothing, Nothing)
            Me.Close()
            Exit Function
        End If
        If CommonSettings(EditMode) = False Then
            MessageBox.Show("Could not set default values. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            purchasefrm_FormClosing(Nothing, Nothing)
            Me.Close()
            Exit Function
        End If
        If RefreshAllData(EumRefresh.All) = False Then
            MessageBox.Show("Could not refresh data. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            purchasefrm_FormClosing(Nothing, Nothing)
            Me.Close()
            Exit Function
        End If
        ' The calendar is clamped to the company period, and the start date also depends on the
        ' menu type.
        MCalendar.MinDate = validator.GetCompanyPediodStart(_CompanyID, conn, _mnuType)
        MCalendar.MaxDate = validator.GetCompanyPediodEnd(_CompanyID, conn)
        txtmsk_Date.Text = Now.Date.Date.ToString
        ' ShowDialog blocks, so the list returned below holds whatever was added to it while the
        ' form was open.
        If PrepareToLoadExistedBill() Then
            Me.ShowDialog(PARENT_FORM)
        Else
            ' When the bill can't be prepared and ShowMessageIfReservered is False, no message is
            ' shown, the form is not closed, and the empty list created above is returned.
            If ShowMessageIfReservered Then
                MessageBox.Show("Could not load Bill. Loading failed.", My.Application.Info.Title & " - Loading failed", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                purchasefrm_FormClosing(Nothing, Nothing)
                Me.Close()
            End If
        End If
        Return RETVAL_ARY_RECEIPT
    End Function

    ''' <summary>
    ''' Clearing the box resets the account id and both percentages to 0. Typing exactly one
    ''' character opens the account lister, seeded with that text and filtered by the main account's
    ''' Tag. Setting Text to the chosen name re-enters this handler, which ignores text longer than
    ''' one character.
    ''' </summary>
    Private Sub txt_Account_TextChanged(sender As Object, e As EventArgs) Handles txt_Account.TextChanged
        Dim DT As New DataTable
        Try
            If (txt_Account.Text.Length = 0) Then
                txt_Account.Tag = 0
                _TDSPercentage = 0
                _Days_Percentage = 0
            ElseIf (txt_Account.Text.Length = 1) Then
                Dim frm As New accountLister.listerfrm()
                DT = frm.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.Account, txt_Account.Text, _CompanyID:=_CompanyID, CN:=conn, _
                                    selectedcomid:=Val(txt_MainAc.Tag))
                If DT.Rows.Count > 0 Then
                    txt_Account.Tag = DT.Rows(0)("TrnasID")
                    txt_Account.Text = DT.Rows(0)("Account")
                    txt_packing.Value = Val(DT.Rows(0)("AcDays"))

                    _Days_Percentage = Val(DT.Rows(0)("Percentage"))
                    btn_dhara_list.Enabled = True
                    ' In edit mode the broker in row 0 is filled only when its id in UserData is
                    ' 0, so an existing broker is kept. New bills always take broker, discount and
                    ' days percentage from the account.
                    If EditMode Then
                        'If editing and the Broker ID was Missing, then fill the Broker 
                        If Val(flx_Misc_Defalt.Rows(0).UserData) = 0 Then
                            flx_Misc_Defalt.SetData(0, 1, (DT.Rows(0)("Broker")))
                            flx_Misc_Defalt.Rows(0).UserData = Val(DT.Rows(0)("BROKER_ID"))
                        End If
                    Else

                        flx_Misc_Defalt.SetData(0, 1, (DT.Rows(0)("Broker")))
                        flx_Misc_Defalt.Rows(0).UserData = Val(DT.Rows(0)("BROKER_ID"))

                        _DISC_PERC = Val(DT.Rows(0)("PDISC"))

                        flx_Misc_Defalt.SetData(3, 1, _Days_Percentage)

                    End If
                    ' Focus skips the voucher box when it is read-only.
                    If txt_VucherNo.ReadOnly Then
                        txt_Bill.Focus()
                    Else
                        txt_VucherNo.Focus()
                    End If
                    ' The 194Q check result is kept in the label's Tag and also decides whether
                    ' the label shows.
                    lbl_TDS_msg.Tag = _ComnFunc.Is194QApplicable(_CompanyID, Val(txt_Account.Tag), _mnuType, conn, _TDSPercentage)
                    lbl_TDS_msg.Visible = CBool(lbl_TDS_msg.Tag)
                    ' Row 4 of flx_Misc_Defalt mirrors the chosen account, with its id in
                    ' UserData.
                    flx_Misc_Defalt.SetData(4, 1, CStr(DT.Rows(0)("Account")))
                    flx_Misc_Defalt.Rows(4).UserData = Val(DT.Rows(0)("TrnasID"))
                    If ALLOW_DESPATCH_DETAILS Then flx_Misc.SetData(1, 7, CStr(DT.Rows(0)("CityName")))

                    SetAccountMiscInfo(txt_Account.Tag)
                Else
                    ' Nothing was picked, so the id is zeroed while the typed character stays in
                    ' the box.
                    txt_Account.Tag = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            DT.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Same one-character lister pattern for the main account, filtered by txt_Account's Tag. The
    ''' chosen id and name are copied to _mnuMasterAcID and _mnuAccountName, and the form title is
    ''' set according to EditMode.
    ''' </summary>
    Private Sub txt_MainAc_TextChanged(sender As Object, e As EventArgs) Handles txt_MainAc.TextChanged
        Dim DT As New DataTable
        Try
            If (txt_MainAc.Text.Length = 0) Then
                txt_MainAc.Tag = 0
            ElseIf (txt_MainAc.Text.Length = 1) Then
                Dim frm As New accountLister.listerfrm()
                DT = frm.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.MainAccount, txt_MainAc.Text, _CompanyID:=_CompanyID, CN:=conn, _
                                    selectedcomid:=Val(txt_Account.Tag))
                If DT.Rows.Count > 0 Then
                    txt_MainAc.Tag = DT.Rows(0)("TrnasID")
                    txt_MainAc.Text = DT.Rows(0)("Account")
                    _mnuMasterAcID = CInt(txt_MainAc.Tag)
                    _mnuAccountName = txt_MainAc.Text
                    If EditMode = False Then
                        Me.Text = "New Purchase Entry of " & txt_MainAc.Text & " [Voucher " & txt_VucherNo.Text & "]"
                    Else
                        Me.Text = "Purchase Entry Edit of Voucher [" & txt_VucherNo.Text & "]"
                    End If
                    txt_Account.Focus()
                Else
                    txt_MainAc.Tag = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            DT.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Enter in either combo moves focus to the next control.
    ''' </summary>
    Private Sub cmb_taxtype_KeyDown(sender As Object, e As KeyEventArgs) Handles cmb_invtype.KeyDown, cmb_taxtype.KeyDown
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    ''' <summary>
    ''' Does nothing when no grid was given through ITEM_GRID. Otherwise it clears flx_Entry down to
    ''' its header row and appends one row per source data row, copying each column by name from the
    ''' display text. EvaluatateFormulaAndTotals then recomputes each new row as it is added.
    ''' </summary>
    Private Sub PrepareBillCopy()

        If Not IsNothing(COPY_GRD) Then
            Dim mrow As Integer = 0
            flx_Entry.Rows.Count = 1 'Delete all rows
            With COPY_GRD
                For mRow1 As Integer = 1 To .Rows.Count - 1
                    mrow = flx_Entry.Rows.Add.Index
                    For icol As Integer = 0 To .Cols.Count - 1
                        flx_Entry.SetData(mrow, .Cols(icol).Name, .GetDataDisplay(mRow1, .Cols(icol).Name))
                    Next
                    EvaluatateFormulaAndTotals(mrow)
                Next
            End With
        End If

    End Sub

    ''' <summary>
    ''' Holds the grid that PrepareBillCopy reads. The source grid is read when the copy runs, not
    ''' when it is assigned.
    ''' </summary>
    Public Property ITEM_GRID() As C1.Win.C1FlexGrid.C1FlexGrid
        Get
            Return COPY_GRD
        End Get
        Set(ByVal value As C1.Win.C1FlexGrid.C1FlexGrid)
            COPY_GRD = value
        End Set
    End Property

    ''' <summary>
    ''' The copy itself is driven by ShowCopy.
    ''' </summary>
    Private Sub btn_copybill_Click(sender As Object, e As EventArgs) Handles btn_copybill.Click
        ShowCopy(True)
    End Sub

    ''' <summary>
    ''' Runs only in edit mode. It finds bills with menu types 201 to 299 that have btrans rows
    ''' whose PUR_BILL_ID is this bill's Tag, grouped so that each bill appears once. Each such bill
    ''' is opened in its own sales form through EditMeNow, which is passed this bill's transaction
    ''' ids.
    ''' </summary>
    Private Sub LoadSaleBill()
        'Should load connected sale bill with PUR_BILL_ID = txt_Bill.Tag
        If EditMode = False Then Exit Sub
        Dim strSQL As String = ""
        Dim mDt As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Val makes a missing Tag 0, and the value is concatenated into the SQL.
            strSQL = "SELECT billmaster.CoID,menumaster.TemplateID,billmaster.MenuType,billmaster.VoucherNo FROM btrans INNER JOIN billmaster ON (btrans.BILLTRANSID = billmaster.TrnasID) INNER JOIN `menumaster` ON (billmaster.MenuType = `menumaster`.MenuType) WHERE (btrans.PUR_BILL_ID =" & Val(txt_Bill.Tag) & ") AND (billmaster.MenuType BETWEEN 201 AND 299) GROUP BY billmaster.TrnasID;"
            ' Using disposes only the adapter; conn stays open for the form.
            Using mAdap As New MySqlDataAdapter(strSQL, conn)
                mAdap.Fill(mDt)
            End Using
            If mDt.Rows.Count > 0 Then
                For Each mSalerow As DataRow In mDt.Rows
                    Dim mFrm As New sales.salesfrm(MdiParent, Services.GetConnectedDatabaseName, CInt(mSalerow.Item("CoID")), _AcYear, _UserID, CInt(mSalerow.Item("TemplateID")), 0, "", False)
                    mFrm.EditMeNow(CInt(mSalerow.Item("MenuType")), CInt(mSalerow.Item("VoucherNo")), True, True, GetTrnasIDs, False, "0")

                Next
            Else
                MessageBox.Show("There is no Sale Bill that connected with this Purchase.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadSaleBill")
        Finally
            mDt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Joins the non-blank TRNASID display values of the flx_Entry data rows, each followed by ";".
    ''' For example, rows with 12 and 15 give "12;15;". Any error returns an empty string.
    ''' </summary>
    Private Function GetTrnasIDs() As String
        Dim RetVar As String = ""
        Try
            With flx_Entry
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, "TRNASID").Trim.Length > 0 Then RetVar &= .GetDataDisplay(i, "TRNASID") & ";"
                Next
                If RetVar.Contains(",") Then RetVar = Mid(RetVar, 1, RetVar.Length - 1)
            End With
        Catch ex As Exception
            RetVar = ""
            Exceptions(ex.Message, "GetTrnasIDs")
        End Try
        Return RetVar
    End Function
#Region "Dhara List Functions"

    ''' <summary>
    ''' Hides the dhara panel once the focused control's parent is no longer the panel.
    ''' </summary>
    Private Sub tmr_dhara_Tick(sender As Object, e As EventArgs) Handles tmr_dhara.Tick
        If Not Me.ActiveControl.Parent Is pnl_dhara_list Then ShowDharaLister(False)
    End Sub

    ''' <summary>
    ''' Each click flips the panel between shown and hidden.
    ''' </summary>
    Private Sub btn_dhara_list_Click(sender As Object, e As EventArgs) Handles btn_dhara_list.Click
        ShowDharaLister(Not pnl_dhara_list.Visible)
    End Sub

    ''' <summary>
    ''' Hides the panel and returns focus to the item grid.
    ''' </summary>
    Private Sub btn_dl_close_Click(sender As Object, e As EventArgs) Handles btn_dl_close.Click
        ShowDharaLister(False)
        flx_Entry.Select()
    End Sub

    ''' <summary>
    ''' A double-click picks rates the same way as Enter in the list.
    ''' </summary>
    Private Sub flx_dharalst_DoubleClick(sender As Object, e As EventArgs) Handles flx_dharalst.DoubleClick
        SelectDharaRates()
    End Sub

    ''' <summary>
    ''' Escape goes through the close button, which already refocuses flx_Entry; Return picks the
    ''' highlighted rates.
    ''' </summary>
    Private Sub flx_dharalst_KeyDown(sender As Object, e As KeyEventArgs) Handles flx_dharalst.KeyDown
        If e.KeyCode = Keys.Escape Then
            btn_dl_close.PerformClick()
            flx_Entry.Select()
        End If
        If e.KeyCode = Keys.Return Then SelectDharaRates()
    End Sub

#End Region
End Class
