' Lets the user pick pending sale bills into a payment entry grid, load each bill's figures, and
' compute interest on late payment. Pressing Enter in the entry-type combo sets the row's type to
' bill (0) or payment (-1). For a bill, the bill list panel is filled from the tables in
' _DSt_Bills_OtherInfo, and a chosen bill is checked against bills already in flx_Entry. It is
' then loaded into the current entry row, after which RemoveAndAddBillInfo runs and the cursor
' moves to SideDays. flx_BillDetails holds one information row per bill, matched to entry rows by
' BillID, and CalculateInterest writes its days and amount there.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports sysmanage
Imports GARRETRA.Options.Interface.Validator
Imports GARRETRA.Users.Manager
Imports GARRETRA.Utility
Imports garretra.Utility.Exception
Partial Public Class PaymentAdvfrm
    Inherits System.Windows.Forms.Form


    Private Sub cmb_grd_EtryType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmb_grd_EtryType.KeyPress
        ' Only Enter acts here; a row with an empty Type cell is sent back to the Type column
        ' before any type ID is set.
        If Asc(e.KeyChar) = Keys.Enter Then
            If flx_Entry(flx_Entry.Row, flxEcols.Type) = "" Then
                MessageBox.Show("Type reference is empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                flx_Entry.Col = flxEcols.Type
                Exit Sub
            End If
            ' The type ID is kept both in the grid cell and in EntryTypeID; any combo text other
            ' than these two leaves both unchanged before RecoganizeEntryType runs.
            Select Case cmb_grd_EtryType.Text.Trim.ToUpper
                Case "SELECT BILL"
                    flx_Entry(flx_Entry.Row, flxEcols.TypeID) = 0
                    EntryTypeID = 0

                Case "PAYMENT"
                    flx_Entry(flx_Entry.Row, flxEcols.TypeID) = -1
                    EntryTypeID = -1
            End Select
            RecoganizeEntryType(flx_Entry.Row)
        End If
    End Sub


    Private Sub ShowBillLister(ByVal Show As Boolean)
        Try
            ' Row 0 of the bill list is never filled with a bill, so a count of 1 means no bills
            ' were listed and the panel stays hidden.
            If Show Then
                If flx_BillList.Rows.Count > 1 Then
                    ' The panel is placed next to the Type column's editor so it shows up beside
                    ' the cell being edited.
                    pnl_BillList.Left = flx_Entry.Cols(flxEcols.Type).Left + 7
                    pnl_BillList.Top = flx_Entry.Cols(flxEcols.Type).Editor.Top + 126
                    pnl_BillList.BringToFront()
                    pnl_BillList.Visible = Show
                    pnl_BillList.Enabled = Show
                    flx_BillList.Focus()
                    flx_BillList.Col = 1
                Else
                    MessageBox.Show("There are no Sale Bills or Pending Bills.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                ' Hiding the panel hands focus back to the Type column of the entry grid so typing
                ' can go on there.
                pnl_BillList.SendToBack()
                pnl_BillList.Visible = Show
                pnl_BillList.Enabled = Show
                flx_Entry.Col = flxEcols.Type
                flx_Entry.Focus()
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "ShowBillLister")
        End Try
    End Sub
    ''' <summary>
    ''' PBillString, when given, is a case-insensitive prefix filter on the bill number; for example
    ''' "ab" keeps "AB12" and drops "XB12". An empty string lists every bill row.
    ''' </summary>
    Private Sub GetPartyBills(Optional ByVal PBillString As String = "")
        Dim dTbl As New DataTable
        Dim rowFrom As DataRow
        Dim ColFrom As DataColumn
        Dim BillSrNo As Integer = 0
        Try
            ' Rows are added only from the tables of _DSt_Bills_OtherInfo that have rows, and each
            ' such table clears the list back to its single top row before filling it.
            flx_BillList.Rows.Count = 1
            For Each dTbl In _DSt_Bills_OtherInfo.Tables
                If dTbl.Rows.Count > 0 Then
                    flx_BillList.Rows.Count = 1
                    flx_BillList.Redraw = False
                    For Each rowFrom In dTbl.Rows
                        With flx_BillList
                            If PBillString = "" Then
                                .Rows.Add()
                                BillSrNo += 1
                                ' Serial numbers below 10 get a leading zero, so 7 shows as "07."
                                ' and 12 as "12.".
                                .Item(BillSrNo, BillListCol.SrNo) = IIf(BillSrNo < 10, "0" + BillSrNo.ToString, BillSrNo) & "."
                                .Item(BillSrNo, BillListCol.Bill) = rowFrom("Bill")
                                .Item(BillSrNo, BillListCol.BillDate) = rowFrom("BillDate")
                                .Item(BillSrNo, BillListCol.NetAmount) = rowFrom("NetAmount")
                                .Item(BillSrNo, BillListCol.BillID) = rowFrom("TrnasID")
                            Else
                                If Mid(rowFrom("Bill").ToString, 1, PBillString.Length).ToUpper = Mid(PBillString, 1, PBillString.Length).ToUpper Then
                                    .Rows.Add()
                                    BillSrNo += 1
                                    .Item(BillSrNo, BillListCol.SrNo) = IIf(BillSrNo < 10, "0" + BillSrNo.ToString, BillSrNo) & "."
                                    .Item(BillSrNo, BillListCol.Bill) = rowFrom("Bill")
                                    .Item(BillSrNo, BillListCol.BillDate) = rowFrom("BillDate")
                                    .Item(BillSrNo, BillListCol.NetAmount) = rowFrom("NetAmount")
                                    .Item(BillSrNo, BillListCol.BillID) = rowFrom("TrnasID")
                                End If
                            End If
                        End With
                    Next
                    flx_BillList.Redraw = True
                    If flx_BillList.Rows.Count > 1 Then
                        ' With bills present, the current column is set to BillID so the list has
                        ' a selected cell for SelectBill to read.
                        flx_BillList.Col = BillListCol.BillID
                    End If
                End If
            Next
        Catch ex As Exception
            ' On failure the list panel is hidden so the user is not left inside a partly filled
            ' list.
            ShowBillLister(False)
            Exceptions(ex.Message, "GetPartyBills")
        Finally
            dTbl.Dispose()
            rowFrom = Nothing
            ColFrom = Nothing
        End Try
    End Sub

    Private Function CheckBillStatus(ByVal Bill As String) As Boolean
        Dim IsNoDataTrans As Boolean = True
        Dim dTbl As New DataTable
        Dim rowFrom As DataRow
        Try

        Catch ex As Exception
            Exceptions(ex.Message, "")
        Finally
            rowFrom = Nothing
            dTbl.Dispose()
        End Try
        Return IsNoDataTrans
    End Function
    Private Sub SelectBill()
        Dim strBill() As String
        Dim BillRow As Integer

        _BillListLoaded = False
        BillRow = flx_BillList.Row

        ' Bill text and BillID are joined with ";" and split again, so index 0 is the bill number
        ' and index 1 is the bill's TrnasID.
        strBill = (flx_BillList.Item(BillRow, BillListCol.Bill) & ";" & flx_BillList.Item(BillRow, BillListCol.BillID)).ToString.Split(";")
        ' A bill that is already on a bill row of the entry grid is not loaded again, and the
        ' panel stays open.
        If CheckDuplicateBills(CInt(strBill(1))) = False Then
            ShowBillLister(False)
            LoadBill(CInt(strBill(1)), CStr(strBill(0)))
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the entry row must hold the bill's ID and amounts before RemoveAndAddBillInfo
    ''' runs, and only then does the cursor move to SideDays for editing.
    ''' </summary>
    Private Sub LoadBill(ByVal BillID As Integer, ByVal Bill As String)
        LoadBillDetails(BillID, flx_Entry.Row)
        RemoveAndAddBillInfo()
        flx_Entry.Col = flxEcols.SideDays
    End Sub

    ''' <summary>
    ''' Adds one row to flx_BillDetails for the bill whose TrnasID matches, taken from the first
    ''' table of _DSt_Bills_OtherInfo only. Null text fields become "" and null numbers become 0;
    ''' when no bill matches, nothing is added.
    ''' </summary>
    Private Sub AddBillInfoToGrd(ByVal BillTransID As Integer, ByVal MainFlxRow As Integer)
        Dim dtBillInfo As New DataTable
        Dim drBill() As DataRow
        Dim FlxOthrInfoRow As Integer = 0
        Try
            If _DSt_Bills_OtherInfo.Tables.Count > 0 Then
                Me.Cursor = Cursors.WaitCursor
                ShowProcess(True, "Updating Bill Information...")
                ' Select returns every row with this TrnasID, but only the first is used.
                drBill = _DSt_Bills_OtherInfo.Tables.Item(0).Select("TrnasID=" & BillTransID)
                If drBill.Length > 0 Then
                    With flx_BillDetails
                        .Rows.Add()
                        FlxOthrInfoRow = .Rows.Count - 1
                        .Row = FlxOthrInfoRow
                        .Item(FlxOthrInfoRow, OtherInfoCol.Broker) = IIf(IsDBNull(drBill(0)("BrokerName")), "", drBill(0)("BrokerName"))
                        .Item(FlxOthrInfoRow, OtherInfoCol.BillNo) = IIf(IsDBNull(drBill(0)("Bill")), "", drBill(0)("Bill"))
                        .Item(FlxOthrInfoRow, OtherInfoCol.TotalPcs) = IIf(IsDBNull(drBill(0)("TotalPcs")), 0, drBill(0)("TotalPcs"))
                        .Item(FlxOthrInfoRow, OtherInfoCol.TotalQty) = IIf(IsDBNull(drBill(0)("TotalQty")), 0, drBill(0)("TotalQty"))
                        .Item(FlxOthrInfoRow, OtherInfoCol.TDSAmount) = IIf(IsDBNull(drBill(0)("TDSAmount")), 0, drBill(0)("TDSAmount"))
                        .Item(FlxOthrInfoRow, OtherInfoCol.DharaDays) = IIf(IsDBNull(drBill(0)("PayDays")), 0, drBill(0)("PayDays"))
                        .Item(FlxOthrInfoRow, OtherInfoCol.BillRemarks) = IIf(IsDBNull(drBill(0)("Remarks")), "", drBill(0)("Remarks"))
                        .Item(FlxOthrInfoRow, OtherInfoCol.BillID) = BillTransID
                        ' SetOtherGRdSrNo is called once the new row is filled in.
                        SetOtherGRdSrNo()
                    End With
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "AddBillInfoToGrd")
        Finally
            dtBillInfo.Dispose()
            drBill = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills the given entry-grid row from the bill whose TrnasID matches, then, for new entries
    ''' only, pulls in the latest earlier payment slip that still carries a balance on this bill.
    ''' </summary>
    Private Sub LoadBillDetails(ByVal BillTransID As Integer, ByVal CurrentRow As Integer)

        Dim dtBillInfo As New DataTable
        Dim drBill() As DataRow
        Dim FlxOthrInfoRow As Integer = 0
        Dim phytb As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Loading Bill Information...")
            drBill = _DSt_Bills_OtherInfo.Tables.Item(0).Select("TrnasID=" & BillTransID)
            If drBill.Length > 0 Then
                ' TypeID 0 marks the row as a bill row, which is what CheckDuplicateBills compares
                ' against.
                flx_Entry.Item(CurrentRow, flxEcols.TypeID) = 0
                flx_Entry.Item(CurrentRow, flxEcols.Bill_AlTransID) = drBill(0)("TrnasID")
                flx_Entry.Item(CurrentRow, flxEcols.BillOrCheqno) = drBill(0)("Bill")
                flx_Entry.Item(CurrentRow, flxEcols.BillOrCheqDate) = drBill(0)("BillDate")
                flx_Entry.Item(CurrentRow, flxEcols.Remarks) = IIf(IsDBNull(drBill(0)("Remarks")), "", drBill(0)("Remarks"))
                ' Credit amount and balance both start at the bill's net amount; CalculateBalances
                ' then recomputes balances from the grid.
                flx_Entry.Item(CurrentRow, flxEcols.CrAmount) = drBill(0)("NetAmount")
                flx_Entry.Item(CurrentRow, flxEcols.Balance) = drBill(0)("NetAmount")
                ' A null PayDays becomes 0 here, so CalculateInterest treats the bill as having no
                ' credit days.
                flx_Entry.Item(CurrentRow, flxEcols.ALAccountID_Paydays) = IIf(IsDBNull(drBill(0)("PayDays")), 0, drBill(0)("PayDays"))
                CalculateBalances()
            End If
            ErrProvdr.SetError(txt_Source, "")

            ' In edit mode the slip already has its own transactions, so no earlier slip is looked
            ' up.
            If Not EditMode Then
                ' For each slip of this account, the join keeps only its newest recdtrn_trans row
                ' for this bill and requires that row's balance to be nonzero. Descending order
                ' puts the most recent such slip first.
                Using adp As New MySqlDataAdapter(" select a.trnasid from recdtrn a " _
                                                & " left join `recdtrn_trans` b on a.`TrnasID` = b.`SlipID` and " _
                                                & " b.`TrnasID` IN ( select max(trnasid) from `recdtrn_trans` where a.`TrnasID` = SlipID and BillId = @BillId) " _
                                                & "where ActransId = @AcTransId " _
                                                & " and b.`Balance` <> 0 and b.BillId = @BillId order by a.trnasid desc ;", conn)
                    adp.SelectCommand.Parameters.AddWithValue("@BillId", Convert.ToString(drBill(0)("TrnasID")))
                    ' The account comes from txt_Source.Tag, and both values are passed as
                    ' strings.
                    adp.SelectCommand.Parameters.AddWithValue("@AcTransId", Convert.ToString(txt_Source.Tag))
                    adp.Fill(phytb)
                End Using
                If phytb.Rows.Count > 0 Then
                    ' Only the newest matching slip is loaded, and its transactions go into the
                    ' same entry row.
                    LoadSlipTransactions(phytb.Rows.Item(0).Item(0), False, CurrentRow)
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillDetails")
        Finally
            dtBillInfo.Dispose()
            drBill = Nothing
            phytb.Dispose()
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Updates the first flx_BillDetails row whose BillID matches, using the bill amount, bill date
    ''' and PayDays from the entry row plus the date in txtmsk_Date.
    ''' </summary>
    Private Sub CalculateInterest(ByVal MainFlxRow As Integer, ByVal BillID As Integer)
        Dim BillDays As Integer
        Dim TotalIntPercent As Double
        Dim TotalDays As Integer
        Dim IntAmount As Double
        Dim BillAmount As Double
        Dim BillDate As Date
        Dim PayDays As Integer
        Try
            With flx_BillDetails
                For I As Integer = 1 To .Rows.Count - 1
                    If IsNothing(.Item(I, OtherInfoCol.BillID)) = False Then
                        If .Item(I, OtherInfoCol.BillID) = BillID Then
                            BillAmount = flx_Entry.Item(MainFlxRow, flxEcols.CrAmount)
                            BillDate = Date.Parse(flx_Entry.Item(MainFlxRow, flxEcols.BillOrCheqDate))
                            PayDays = flx_Entry.Item(MainFlxRow, flxEcols.ALAccountID_Paydays)
                            ' Math.Abs gives the day count whichever date is later.
                            TotalDays = Math.Abs(DateDiff(DateInterval.Day, Date.Parse(txtmsk_Date.Text), BillDate))
                            ' A blank SideDays counts as 0. Days past the grace period are total
                            ' days minus PayDays minus SideDays, and the result is negative when
                            ' payment falls inside the grace period.
                            BillDays = TotalDays - (PayDays + Int(IIf(IsNothing(flx_Entry.Item(MainFlxRow, flxEcols.SideDays)), 0, flx_Entry.Item(MainFlxRow, flxEcols.SideDays))))
                            ' IntPercentage is the number of days per one percent. For example, 90
                            ' total days, 30 PayDays and 15 SideDays give 45 days; 45 divided by
                            ' 30 gives 1.5%, and on a bill of 10000 that is 150.00.
                            TotalIntPercent = BillDays / IntPercentage
                            ' Formatting to two decimals before the value is stored in a Double
                            ' rounds the amount to cents.
                            IntAmount = Format(((BillAmount * TotalIntPercent) / 100), "#0.00")
                            .Item(I, OtherInfoCol.TotalDays) = TotalDays
                            ' Dividing by a zero IntPercentage gives NaN or an infinity, whose
                            ' upper-cased text contains N, so the percentage shown falls back to
                            ' 0.
                            If TotalIntPercent.ToString.ToUpper.Contains("N") Or TotalIntPercent.ToString.ToUpper.Contains("-inf") Then
                                flx_Entry.Item(MainFlxRow, flxEcols.IntPerc) = 0
                            Else
                                flx_Entry.Item(MainFlxRow, flxEcols.IntPerc) = Format(TotalIntPercent, "#0.00")
                            End If
                            .Item(I, OtherInfoCol.IntDisAmount) = Format(IntAmount, "#0.00")
                            ' Only the first matching details row is updated.
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateInterest")
        Finally
            BillDays = Nothing
            TotalIntPercent = Nothing
            TotalDays = Nothing
            IntAmount = Nothing
            BillAmount = Nothing
            BillDate = Nothing
            PayDays = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Compares only bill rows (TypeID 0), and the current row is not excluded, so a bill already
    ''' on any bill row is refused.
    ''' </summary>
    Private Function CheckDuplicateBills(ByVal mBillID As Integer) As Boolean
        CheckDuplicateBills = False
        Try
            With flx_Entry
                For ii As Integer = 1 To .Rows.Count - 1
                    If IsNothing(.Item(ii, flxEcols.Bill_AlTransID)) = False Then
                        If .Item(ii, flxEcols.TypeID) = 0 Then
                            If Int(.Item(ii, flxEcols.Bill_AlTransID)) = mBillID Then
                                CheckDuplicateBills = True
                                MessageBox.Show("This Bill already referred for Payment.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit For
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            ' An error counts as a duplicate, so SelectBill will not load a bill it could not
            ' check.
            CheckDuplicateBills = True
            Exceptions(ex.Message, "CheckDuplicateBills")
        End Try
    End Function

    ''' <summary>
    ''' Checks whether another row already uses the same Add/Less description, ignoring case. Rows
    ''' whose OldSlipNo displays a nonzero number are skipped, and so is the row being edited.
    ''' </summary>
    Private Function CheckDuplicateEntryTypes(ByVal ALDesc As String, ByVal CurrentRow As Integer) As Boolean
        CheckDuplicateEntryTypes = False
        Try
            With flx_Entry
                For ii As Integer = 1 To .Rows.Count - 1
                    If IsNothing(.Item(ii, flxEcols.Type)) = False Then
                        If ii <> CurrentRow Then
                            ' GetDataDisplay with Val reads the shown slip number, and a blank
                            ' counts as 0.
                            If Val(flx_Entry.GetDataDisplay(ii, flxEcols.OldSlipNo)) = 0 Then
                                If .Item(ii, flxEcols.Type).ToString.ToUpper = ALDesc.ToUpper Then
                                    MessageBox.Show("This Add/Less Description " & ALDesc & " already referred." & vbNewLine _
                                                    & "This row won't consider for Saving/Updating, if you have leave it this state.", _
                                                    My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    ' On a match, the current row's Type cell and the combo text
                                    ' are cleared and focus goes back to Type, leaving the row
                                    ' without a description.
                                    .Item(CurrentRow, flxEcols.Type) = ""
                                    cmb_grd_EtryType.Text = ""
                                    .Col = flxEcols.Type
                                    CheckDuplicateEntryTypes = True
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckDuplicateALDescriptions")
        End Try

    End Function


End Class
