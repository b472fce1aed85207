' Fills the lookup grids of the sales form and reacts to the account, add/less and bill number the
' user enters. Broker, transporter and haste names from Services become pipe-separated drop-down
' lists on fixed cells of flx_Misc_Defalt and flx_Misc. Picking an add/less description copies its
' row from AddLessDSet into flx_AddLess, after a duplicate check and a GST check. Choosing an
' account makes SetAccountMiscInfo push that account's details into those same cells, reset TDS
' rates, check the pending-days limit and load the account's broker. All steps share the open
' connection conn, and most use txt_Account.Tag as the current account key.
Imports GARRETRA.Core
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Printing
Imports GARRETRA.License
Imports Infragistics.Win.UltraWinGrid
Imports GARRETRA.Users.Manager
Imports GARRETRA.Options.Interface
Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form


    ' AddLessCols stands twice in salesfrm; the build takes salesfrm.TypesAndEWay.vb's copy, which holds the
    ' ALAmount and recpay_id columns the form uses and this one lacks.
#If False Then
    Private Structure AddLessCols
        Public TransID As Integer
        Public Description As Integer
        Public Behavior As Integer
        Public Expression As Integer
        Public SourceVal As Integer
        Public RateAmount As Integer
        Public OutPut As Integer
        Public Calc As Integer
        Public Remarks As Integer
        Public SERVALUE As Integer
        Public SBCALUE As Integer
        Public KKCVALUE As Integer
        Public TOTALTAX As Integer
        Public ACTransID As Integer
        Public rg_id As Integer
        Public Kind As Integer
        Public OnAmount As Integer
        Public PostInAC As Integer
        Public CalWithBill As Integer
        Public ADDITION As Integer
        Public DEDUCTION As Integer
        Public ActrnsName As Integer
        Public CGST As Integer
        Public SGST As Integer
        Public IGST As Integer
    End Structure
#End If


#Region "    Grid1 loading of Broker and Haste Details"

    ''' <summary>
    ''' Builds the broker drop-down for cell (0,1) of flx_Misc_Defalt by joining every BrokerName
    ''' from every returned table, each followed by a pipe; brokers A and B give "A|B|". The list is
    ''' cleared before the fetch, so it stays empty if the fetch fails, but the text built so far is
    ''' still returned.
    ''' </summary>
    Private Function LoadBrokerToGrd() As String

        Dim lBroks As New DataSet
        Dim flx_Broker As String = ""
        Dim dtBroks As New DataTable
        Dim drBroks As DataRow = Nothing
        ' LoadAccountBroker later writes the chosen broker name into this same cell.
        Dim stRange As CellRange = flx_Misc_Defalt.GetCellRange(0, 1)


        Try

            Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Brokers")
            stRange.StyleNew.ComboList = ""
            lBroks = Services.GetBrokers(0, conn)

            For Each dtBroks In lBroks.Tables
                If dtBroks.Rows.Count > 0 Then
                    For Each drBroks In dtBroks.Rows
                        Application.DoEvents()
                        flx_Broker = flx_Broker & drBroks.Item("BrokerName") & "|"
                    Next
                Else
                End If
            Next
            ' Unlike the transporter and haste lists, this one has no leading pipe.
            stRange.StyleNew.ComboList = flx_Broker

        Catch ex As Exception
            Exceptions(ex.Message, "LoadBrokerToGrd")
        Finally
            ' The loop variable has been reassigned by For Each, so this disposes the last table
            ' iterated, or the new empty table if none were returned.
            lBroks.Dispose() : dtBroks.Dispose() : drBroks = Nothing
            ShowProcess(False, "")
            Cursor = Cursors.Default
        End Try

        Return flx_Broker
    End Function

    ''' <summary>
    ''' Reads a semicolon-separated string for the account and puts its second field, in upper case,
    ''' into the broker cell; "7;ram" sets "RAM". A string with no semicolon leaves the cell
    ''' unchanged.
    ''' </summary>
    Private Sub LoadAccountBroker(ByVal AccTransID As Integer)
        ' The split runs before the Try, so an error here is not routed to Exceptions.
        Dim MA_Det() As String = Services.GetBrokerOfAnAccount(AccTransID, conn).Split(";")
        Try

            If MA_Det.Length > 1 Then
                With flx_Misc_Defalt
                    .Item(0, 1) = MA_Det(1).ToUpper()
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAccountBroker")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the transporter list for cell (0,7) of flx_Misc in the same way as the broker list,
    ''' but starting with a pipe, so A and B give "|A|B|". In C1FlexGrid a list starting with a pipe
    ''' also lets the user type a value that is not in the list.
    ''' </summary>
    Private Function LoadTransporterToGrd() As String

        Dim lTransporters As New DataSet
        Dim flx_Transporter As String = "|"
        Dim dtTransp As New DataTable
        Dim drTransp As DataRow
        Dim stRange As CellRange = flx_Misc.GetCellRange(0, 7)

        Try
            Cursor = Cursors.WaitCursor


            ShowProcess(True, "Refreshing Transporters")
            stRange.StyleNew.ComboList = ""
            lTransporters = Services.GetTransporterMaster(conn)

            For Each dtTransp In lTransporters.Tables
                If dtTransp.Rows.Count > 0 Then
                    For Each drTransp In dtTransp.Rows
                        Application.DoEvents()
                        flx_Transporter = flx_Transporter & drTransp.Item("TrnsName") & "|"
                    Next
                Else
                End If
            Next
            stRange.StyleNew.ComboList = flx_Transporter


        Catch ex As Exception
            Exceptions(ex.Message, "LoadTransporterToGrd")
        Finally
            lTransporters.Dispose() : dtTransp.Dispose() : drTransp = Nothing
            ShowProcess(False, "")
            Cursor = Cursors.Default
        End Try

        Return flx_Transporter
    End Function

    ''' <summary>
    ''' Builds the haste list for cell (1,1) of flx_Misc_Defalt from HasteDesc, starting with a pipe
    ''' like the transporter list. Unlike the other two loaders, it does not call DoEvents inside
    ''' the loop.
    ''' </summary>
    Private Function LoadHasteToGrd() As String

        Dim lHastes As New DataSet
        Dim flx_Haste As String = "|"
        Dim dtHastes As New DataTable
        Dim drHaste As DataRow
        Dim stRange As CellRange = flx_Misc_Defalt.GetCellRange(1, 1)

        Try
            Cursor = Cursors.WaitCursor

            ShowProcess(True, "Refreshing Haste")
            stRange.StyleNew.ComboList = ""

            Cursor = Cursors.WaitCursor
            lHastes = Services.GetHaste(conn)
            For Each dtHastes In lHastes.Tables
                If dtHastes.Rows.Count > 0 Then
                    For Each drHaste In dtHastes.Rows
                        flx_Haste = flx_Haste & drHaste.Item("HasteDesc") & "|"
                    Next
                Else
                End If
            Next
            stRange.StyleNew.ComboList = flx_Haste
        Catch ex As Exception
            Exceptions(ex.Message, "LoadHasteToGrd")
        Finally
            lHastes.Dispose() : dtHastes.Dispose() : drHaste = Nothing
            ShowProcess(False, "")
            Cursor = Cursors.Default
        End Try

        Return flx_Haste
    End Function

#End Region

    ''' <summary>
    ''' Returns True and shows a message when any other flx_AddLess row already holds the same
    ''' description, ignoring case. Row 0 is skipped as the header, mRow is skipped so the row being
    ''' edited does not match itself, and empty cells are passed over.
    ''' </summary>
    Private Function CheckDuplicateALDesc(ByVal mDescription As String, ByVal mRow As Integer) As Boolean

        Dim Result As Boolean = False

        Try
            Cursor = Cursors.WaitCursor
            With flx_AddLess
                For ii As Integer = 1 To .Rows.Count - 1
                    If Not IsNothing(.Item(ii, flxALCols.Description)) Then

                        If ii <> mRow Then
                            If .Item(ii, flxALCols.Description).ToString().ToUpper() = mDescription.ToUpper Then
                                Result = True
                                MsgBox(mDescription.ToUpper + " has alredy referred. You can not add it again.", MsgBoxStyle.Information, My.Application.Info.Title)
                                Exit For
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckDuplicateALDesc")
        Finally
            Cursor = Cursors.Default
        End Try

        Return Result
    End Function

    ''Searches the add less description in add less master collection.
    Private Sub SearchAddLessDescription(ByVal ALDescription As String, ByVal mRow As Integer)
        Dim ColExp() As String
        If CheckDuplicateALDesc(ALDescription, mRow) Then
            ClearCellData(flx_AddLess, mRow, flxALCols.Description)
            Exit Sub
        End If

        Dim rowsALMaster() As System.Data.DataRow
        Dim AddLessDetl As New DataSet
        Dim _ColBehavior As String = ""

        Dim dtalMaster As DataTable = Nothing
        Try
            Cursor = Cursors.WaitCursor
            ShowProcess(True, "Searching AL Descrptn....")

            ' Quotes are doubled so the description is a valid DataTable filter literal; "Bob's"
            ' becomes ALDescptn='Bob''s'. Only the first matching master row is used.
            rowsALMaster = AddLessDSet.Tables(0).Select("ALDescptn='" & Replace(ALDescription, "'", "''") & "'")

            If rowsALMaster.Length > 0 Then
                With flx_AddLess
                    ' Nothing is copied unless the master's behaviour passes the GST check for
                    ' this company and account. A failed check leaves the row blank with TransID
                    ' 0.
                    If _ComnFunc.ValidateGSTAddLessType(rowsALMaster(0)("ALBehavior"), _CompanyID, Val(txt_Account.Tag), conn) = True Then
                        .Item(mRow, flxALCols.TransID) = rowsALMaster(0).Item("TrnasID")
                        .Item(mRow, flxALCols.Description) = rowsALMaster(0).Item("ALDescptn")
                        .Item(mRow, flxALCols.Behavior) = rowsALMaster(0).Item("ALBehavior")
                        .Item(mRow, flxALCols.Expression) = rowsALMaster(0).Item("ALFormula")
                        .Item(mRow, flxALCols.SourceVal) = rowsALMaster(0).Item("ALSourceVal")

                        ColExp = rowsALMaster(0).Item("ALFormula").ToString().Split(";")

                        'Droop down value for OnAmount column.
                        Dim pRng As CellRange
                        If ColExp(0).ToUpper = "OnAmount".ToUpper Then
                            pRng = .GetCellRange(mRow, flxALCols.OnAmount)
                        Else
                            pRng = .GetCellRange(mRow, flxALCols.OnAmount)
                        End If
                        ' Rate rule: TDS rows take the form's TDS percentage, and descriptions
                        ' containing DISC in any case take the discount percentage. Any other row
                        ' keeps a non-zero rate already in the cell and only takes the master rate
                        ' when the cell is empty or zero, since Val("") is 0.
                        If rowsALMaster(0).Item("ALBehavior").ToString().ToUpper() = "TDS".ToUpper Then

                            .Item(mRow, flxALCols.RateAmount) = _TDSPercentage

                        ElseIf ALDescription.ToUpper.Contains("DISC") Then
                            .Item(mRow, flxALCols.RateAmount) = _DISC_PERC
                        Else
                            If Val(.Item(mRow, flxALCols.RateAmount)) = 0 Then .Item(mRow, flxALCols.RateAmount) = rowsALMaster(0).Item("RateAmount")
                        End If


                        .Item(mRow, flxALCols.Remarks) = rowsALMaster(0).Item("ALRemark")
                        .Item(mRow, flxALCols.ACTransID) = rowsALMaster(0).Item("AcTrnasID")
                        .Item(mRow, flxALCols.Kind) = rowsALMaster(0).Item("ALOutput")


                        pRng = Nothing

                        ' The PostInAC check box is ticked only when ALAcPosting equals "1", and
                        ' any other value clears it.
                        pRng = .GetCellRange(mRow, flxALCols.PostInAC)

                        If rowsALMaster(0).Item("ALBehavior").ToString().ToUpper() <> "TDS" Then
                            If rowsALMaster(0).Item("ALAcPosting") = "1" Then
                                pRng.Checkbox = CheckEnum.Checked
                            Else
                                pRng.Checkbox = CheckEnum.Unchecked
                            End If
                        Else
                            If rowsALMaster(0).Item("ALAcPosting") = "1" Then
                                pRng.Checkbox = CheckEnum.Checked
                            Else
                                pRng.Checkbox = CheckEnum.Unchecked
                            End If
                        End If

                        pRng = .GetCellRange(mRow, flxALCols.OutPut)

                        .Item(mRow, flxALCols.CalWithBill) = rowsALMaster(0).Item("ALCalWithBillAmt")
                        ' rg_id is blanked each time a description is loaded into the row.
                        .Item(mRow, flxALCols.rg_id) = ""


                        pRng = Nothing : ColExp = Nothing
                        ' Only for the BSCHALLAN nature, when this master's account id equals the
                        ' CO_DHARA_PERC_CONN_AL option, is the rate refilled from a linked earlier
                        ' bill. The Select Case with its single Case is a plain equality test.
                        If EPT_NATURE.ToUpper() = "BSCHALLAN" Then
                            If Val(rowsALMaster(0).Item("AcTrnasID")) > 0 Then
                                Select Case Val(APP_OPTIONS.CO_DHARA_PERC_CONN_AL)
                                    Case Val(rowsALMaster(0).Item("AcTrnasID"))
                                        SetPartyCustomerDharaSDays(mRow)
                                End Select
                            End If
                        End If

                    Else
                        .Item(mRow, flxALCols.TransID) = 0
                        .Item(mRow, flxALCols.Description) = ""
                    End If
                End With
            Else
                MessageBox.Show("Referred Add/Less Description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Exit Sub inside the Try still runs the Finally block, so the cursor and progress
                ' display are restored.
                Exit Sub
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SearchAddLessDescription")
        Finally
            rowsALMaster = Nothing
            ShowProcess(False, "")
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Copies a rate and a days value from an earlier sales bill into row iRow and cell (3,1) of
    ''' flx_Misc_Defalt. It does nothing for an unsaved bill (_BILLID 0) or when no linked purchase
    ''' account is found.
    ''' </summary>
    Private Sub SetPartyCustomerDharaSDays(ByVal iRow As Integer)
        Dim sQry As String = ""
        Dim dtGetSalesPurchaseGroup As New DataTable
        Dim ACTrnsID As Integer = 0
        Dim dtDharaSdays As New DataTable
        Try
            If _BILLID = 0 Then
                Exit Sub
            End If
            ' Finds the account of the purchase bill that this bill's ctrans rows point to through
            ' PUR_BILL_ID.
            sQry = "select billmaster.`AcTrnasID` from billmaster where billmaster.`TrnasID`= " _
                         & "(select ctrans.PUR_BILL_ID from billmaster left join ctrans on (ctrans.BILLTRANSID=billmaster.TrnasID)" _
                         & " where billmaster.TrnasID=" & _BILLID & " group by ctrans.BILLTRANSID);"


            dtGetSalesPurchaseGroup = Services.ExecuteQuery(sQry, conn).Tables(0)
            If dtGetSalesPurchaseGroup.Rows.Count = 0 Then
                Exit Sub
            End If
            ACTrnsID = Val(dtGetSalesPurchaseGroup.Rows(0).Item("AcTrnasID"))
            If ACTrnsID > 0 Then
                ' Picks the most recent sales bill, by highest TrnasID, whose purchase party is in
                ' that account's groups and whose sales party is in the current account's groups.
                ' The purchase MenuType must be from 101 to 199 and the bill must have an add/less
                ' line with ALTransID 1. IFNULL turns missing rate or PayDays into 0.
                sQry = "SELECT ifnull(bill_add_less_trans.`RateAmount`,0) as RATES," _
                           & "IFNULL(billmaster.`PayDays`,0) AS SDAYS FROM billmaster PURCH" _
                           & " INNER JOIN btrans B_PURCH ON (PURCH.TrnasID = B_PURCH.BILLTRANSID) INNER JOIN btrans B_SALES ON (B_PURCH.TRNASID = B_SALES.PBILL_ID)" _
                           & " INNER JOIN billmaster ON (B_SALES.BILLTRANSID = billmaster.TrnasID) INNER JOIN accountmaster P_PARTY ON (PURCH.AcTrnasID = P_PARTY.TrnasID) " _
                           & " INNER JOIN accountmaster S_PARTY ON (billmaster.AcTrnasID = S_PARTY.TrnasID) " _
                           & "INNER JOIN `bill_add_less_trans` ON (bill_add_less_trans.`BillTransID`=billmaster.`TrnasID`) " _
                           & " WHERE (P_PARTY.AcGrpID in (" & _ComnFunc.GetPartyGroupIDs(ACTrnsID, conn) & ")) and (S_PARTY.AcGrpID in (" & _ComnFunc.GetPartyGroupIDs(Val(txt_Account.Tag), conn) & "))" _
                           & " AND  (PURCH.MenuType BETWEEN 101 AND 199) and (bill_add_less_trans.`ALTransID`=1)" _
                           & " GROUP BY  billmaster.TrnasID ORDER by billmaster.`TrnasID` desc limit 1;"

                dtDharaSdays = Services.ExecuteQuery(sQry, conn).Tables(0)
                If dtDharaSdays.Rows.Count > 0 Then
                    flx_AddLess.Item(iRow, flxALCols.RateAmount) = dtDharaSdays.Rows(0)("RATES")
                    flx_Misc_Defalt.Item(3, 1) = dtDharaSdays.Rows(0).Item("SDAYS")
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetPartyCustomerDharaSDays")
        Finally
            dtDharaSdays.Dispose() : dtGetSalesPurchaseGroup.Dispose()
        End Try

    End Sub

    Private Sub ShowCurrentBalances(ByVal AcTransID As Integer, ByVal PartyAccount As Boolean)

    End Sub


    ''' <summary>
    ''' Marks the field through ErrProvdr when its Tag, the account key, is 0. e.Cancel is never
    ''' set, so focus can still leave the field.
    ''' </summary>
    Private Sub txt_MainAc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_MainAc.Validating

        If sender.Tag = 0 Then
            ErrProvdr.SetError(sender, "Invalid reference of Account. Account key is empty.")
        Else
            ErrProvdr.SetError(sender, "")
        End If
    End Sub

    Private Sub txt_Account_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Account.Validating

        If sender.Tag = 0 Then
            ErrProvdr.SetError(sender, "Invalid reference of Account. Account key is empty.")
        Else
            ErrProvdr.SetError(sender, "")
        End If
    End Sub

    ''' <summary>
    ''' Searches the ItemName column of flx_ItemList below the header row, ignoring case.
    ''' Convert.ToString turns empty cells into "", so they never match a non-empty name.
    ''' </summary>
    Private Function CheckItemQualityExistance(ByVal ItemName As String) As Boolean
        Dim bchk As Boolean = False
        Try
            With flx_ItemList
                For ii As Integer = 1 To .Rows.Count - 1

                    If Convert.ToString(.Item(ii, "ItemName")).ToUpper() = ItemName.ToUpper Then
                        bchk = True
                        Exit For
                    End If
                Next

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckItemQualityExistance")
        End Try
        Return bchk
    End Function

    ''' <summary>
    ''' Spreads the account's semicolon-separated details over the form. Field 0 goes to the
    ''' transporter, field 1 to cell (1,1), field 4 to the TDS rate and field 8 to cell (2,1), then
    ''' the days limit is checked. If there are too few fields, the index error stops the remaining
    ''' steps, but the broker is still loaded in Finally.
    ''' </summary>
    Private Sub SetAccountMiscInfo(ByVal MAccountID As Int32)
        Dim strDets() As String = Services.GetAccountMiscInfo(MAccountID, _CompanyID, conn).Split(";")
        Try
            Cursor = Cursors.WaitCursor
            With flx_Misc
                ' With the option at "0", field 0 is passed to GetLastBillDetails instead of being
                ' written straight into the transporter cell.
                If APP_OPTIONS.CO_SALE_TRANSP_FRM_MSTR = "0" Then
                    GetLastBillDetails(MAccountID, strDets(0).ToUpper)
                Else
                    .Item(0, 7) = strDets(0).ToUpper
                End If

            End With
            flx_Misc_Defalt.Item(1, 1) = strDets(1).ToUpper
            ' Val turns an empty or non-numeric field into 0, so TDS rows get a rate of 0.
            SetTDSPercentage(Val(strDets(4)))
            flx_Misc_Defalt.Item(3, 1) = _SDays
            flx_Misc_Defalt.Item(2, 1) = strDets(8)
            CheckDaysLimit()
        Catch ex As Exception
            Exceptions(ex.Message, "SetAccountMiscInfo")
        Finally
            LoadAccountBroker(MAccountID) : strDets = Nothing : Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The check runs only when the account has a limit above 0. When pending bills exceed it, an
    ''' admin login is requested, and if that login does not succeed the account field is cleared,
    ''' its key set to 0 and focus returned to it.
    ''' </summary>
    Private Sub CheckDaysLimit()
        Dim iLimitDays As Integer = 0
        Dim iAcTransID As Integer = Val(txt_Account.Tag)
        Dim iMenuHdrID As Integer = Val(flx_Misc_Defalt.Rows(0).UserData)
        Try
            iLimitDays = _ComnFunc.GetAccountLimitDays(iAcTransID, conn)
            If iLimitDays > 0 Then
                If _ComnFunc.IsBillPendingDaysOverDays(iAcTransID, conn, iLimitDays, False) = True Then
                    MessageBox.Show("Pending days exceeded.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Dim oLogin As New uLoginfrm()
                    oLogin.SET_USER_TYPE = Annals.USER_TYPE_ENUM.ADMIN
                    oLogin.SET_CURRENT_USER_ID = _UserID
                    If oLogin.LoadMeNow(Me) = False Then
                        txt_Account.Text = ""
                        txt_Account.Tag = 0
                        txt_Account.Focus()
                        txt_Account.Select()
                    End If
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "CheckDaysLimit")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the given rate on every add/less row with TransID above 0 and TDS behaviour, ignoring
    ''' case, and recalculates that row's value through CalculateAddLessValue. One message box is
    ''' shown for each such row.
    ''' </summary>
    Private Sub SetTDSPercentage(ByVal TDSPerce As Double)
        Try
            With flx_AddLess
                'Check is grid items available
                If .Rows.Count <= 1 Then Exit Sub
                For iR As Integer = 1 To .Rows.Count - 1
                    If IsNothing(.Item(iR, flxALCols.TransID)) = False Then
                        If Val(.Item(iR, flxALCols.TransID)) > 0 Then
                            If .Item(iR, flxALCols.Behavior).ToString().ToUpper() = "tds".ToUpper Then

                                .Item(iR, flxALCols.RateAmount) = TDSPerce
                                CalculateAddLessValue(iR)
                                MessageBox.Show("Verify TDS Rate/Amount value.", My.Application.Info.Title & " - Check TDS Value", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetTDSPercentage")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The duplicate lookup runs before the empty check, so it is also called for a blank bill
    ''' number. A result above 0 is passed to LoadBillfromVhBill and leaves any earlier error text
    ''' in place. A result of -1 marks the number invalid, and 0 clears the error.
    ''' </summary>
    Private Sub txt_Bill_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Bill.Validating
        Dim LNo As Int32 = _ComnFunc.CheckDuplicateBillNumber(txt_Bill.Text, _CompanyID, _mnuType, _parantMenu, Val(txt_Bill.Tag), conn)
        If txt_Bill.Text.Length = 0 Then
            ErrProvdr.SetError(txt_Bill, "Invalid Bill Number reference." & vbCrLf & "Bill Number should be provided.")
        ElseIf LNo > 0 Then
            LoadBillfromVhBill(LNo)
        ElseIf LNo = -1 Then
            ErrProvdr.SetError(txt_Bill, "Invalid Bill Number.")
        Else
            ErrProvdr.SetError(txt_Bill, "")
            ' With the option at "1" the challan always takes the trimmed bill number. Otherwise
            ' it is filled only when empty, so bill " 105 " with no challan sets "105" and an
            ' existing challan is kept.
            If APP_OPTIONS.CO_SALE_CNG_BLCH_APER_VH = "1" Then
                txt_Challan.Text = txt_Bill.Text.Trim
            Else
                If txt_Challan.Text.Trim.Length = 0 Then
                    txt_Challan.Text = txt_Bill.Text.Trim
                End If
            End If
        End If
    End Sub
End Class
