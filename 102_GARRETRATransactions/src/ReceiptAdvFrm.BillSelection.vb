' Lets a receipt entry row in flx_Entry refer to an outstanding sale bill, using the bills held in
' the shared _DSt_Bills_OtherInfo dataset. GetPartyBills fills flx_BillList from that dataset,
' ShowBillLister shows or hides the pick panel, and SelectBill checks the chosen bill with
' CheckDuplicateBills and CheckBillStatus before LoadBill runs. LoadBillDetails copies the bill's
' number, date, net-of-TDS amount and pay days into the entry row, and may pull in the latest
' receipt slip that still has a balance on it. AddBillInfoToGrd and CalculateInterest keep
' flx_BillDetails in step with each bill row, and rows are linked through the bill's TrnasID.
Imports GARRETRA.Common.Common
Imports GARRETRA.Transactions.Transactions
Imports RaldaDor
Imports GARRETRA.Common.clsCommon
Imports GARRETRA.Common.clsReports
Imports GARRETRA.Common.ClsCommonFucntionsNDesgin
Imports MySql.Data.MySqlClient
Imports GARRETRA.Options.Options

Partial Public Class ReceiptAdvFrm
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Form Events"
    ''' <summary>
    ''' Acts only on Enter (Keys.Enter is 13, the carriage-return code). It checks the Type cell of
    ''' the grid, not the combo text, so an empty cell stops processing before RecoganizeEntryType
    ''' runs.
    ''' </summary>
    Private Sub cmb_grd_EtryType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmb_grd_EtryType.KeyPress

        If Asc(e.KeyChar) = Keys.Enter Then
            If flx_Entry(flx_Entry.Row, flxEcols.Type) = "" Then
                MessageBox.Show("Type reference is empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                flx_Entry.Col = (flxEcols.Type)
                Exit Sub
            ElseIf cmb_grd_EtryType.Text.Trim.ToUpper = "SELECT BILL" Then
                flx_Entry(flx_Entry.Row, flxEcols.TypeID) = 0
                EntryTypeID = 0

            ElseIf cmb_grd_EtryType.Text.Trim.ToUpper = "RECEIPT" Then
                ' -1 marks a plain receipt row, so CheckDuplicateBills skips it.
                flx_Entry(flx_Entry.Row, flxEcols.TypeID) = -1
                EntryTypeID = -1

            End If
            RecoganizeEntryType(flx_Entry.Row)


        End If


    End Sub

    ''' <summary>
    ''' Row 0 of flx_BillList is its header, so the panel opens only when at least one bill row
    ''' exists; otherwise the user just gets a message. Hiding the panel sends focus back to the
    ''' Type column of flx_Entry so that entry can go on.
    ''' </summary>
    Private Sub ShowBillLister(ByVal Show As Boolean)

        Try
            If Show = True Then
                If flx_BillList.Rows.Count > 1 Then
                    ' The panel is placed relative to the Type column and its editor, so it opens
                    ' next to the cell being edited.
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
                pnl_BillList.SendToBack()
                pnl_BillList.Visible = Show
                pnl_BillList.Enabled = Show
                flx_Entry.Col = (flxEcols.Type)
                flx_Entry.Focus()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowBillLister")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds flx_BillList from every non-empty table in _DSt_Bills_OtherInfo. With an empty
    ''' PBillString every bill is listed; otherwise only bills whose number starts with PBillString,
    ''' ignoring case, are listed.
    ''' </summary>
    Private Sub GetPartyBills(Optional ByVal PBillString As String = "")
        Dim DTt_BillList As New DataTable
        Dim row As DataRow
        Dim Col As DataColumn
        Dim CurrentRow As Integer = 0

        Try

            flx_BillList.Rows.Count = 1
            ' The Dim above creates a DataTable, but the loop variable takes the place of that
            ' reference with each dataset table in turn.
            For Each DTt_BillList In _DSt_Bills_OtherInfo.Tables
                If DTt_BillList.Rows.Count > 0 Then
                    flx_BillList.Rows.Count = 1
                    flx_BillList.Redraw = False
                    For Each row In DTt_BillList.Rows
                        With flx_BillList
                            If PBillString = "" Then
                                .Rows.Add()
                                CurrentRow += 1
                                ' Serial numbers below 10 get a leading zero, e.g. "01.".
                                .Item(CurrentRow, BillListCol.SrNo) = IIf(CurrentRow < 10, "0" + CurrentRow.ToString, CurrentRow) & "."
                                .Item(CurrentRow, BillListCol.Bill) = row("Bill")
                                .Item(CurrentRow, BillListCol.BillDate) = row("BillDate")
                                .Item(CurrentRow, BillListCol.NetAmount) = row("NetAmount")
                                .Item(CurrentRow, BillListCol.BillID) = row("TrnasID")
                            ElseIf Mid(row("Bill").ToString, 1, PBillString.Length).ToUpper = Mid(PBillString, 1, PBillString.Length).ToUpper Then
                                .Rows.Add()
                                CurrentRow += 1
                                ' Same numbering as above: row 3 shows "03.", row 12 shows "12.".
                                .Item(CurrentRow, BillListCol.SrNo) = IIf(CurrentRow < 10, "0" + CurrentRow.ToString, CurrentRow) & "."
                                .Item(CurrentRow, BillListCol.Bill) = row("Bill")
                                .Item(CurrentRow, BillListCol.BillDate) = row("BillDate")
                                .Item(CurrentRow, BillListCol.NetAmount) = row("NetAmount")
                                .Item(CurrentRow, BillListCol.BillID) = row("TrnasID")
                            End If
                        End With

                    Next
                    flx_BillList.Redraw = True
                    If flx_BillList.Rows.Count <= 1 Then

                    Else
                        ' Moves the list's current column to the bill-ID column once rows exist;
                        ' nothing happens when the filter left no rows.
                        flx_BillList.Col = (BillListCol.BillID)
                    End If

                End If
            Next

        Catch ex As Exception
            ' Hides the panel on error, so the user is not left with a list that is only half
            ' filled.
            ShowBillLister(False)
            Exceptions(ex.Message, "GetPartyBills")
        Finally
            DTt_BillList.Dispose()
            row = Nothing
            Col = Nothing
        End Try
    End Sub

    Private Function CheckBillStatus(ByVal Bill As String) As Boolean
        Dim blnStatus As Boolean = True
        Dim DTt_Bill As New DataTable
        Dim row As DataRow
        Try
        Catch ex As Exception
            Exceptions(ex.Message, "")
        Finally
            row = Nothing
            DTt_Bill.Dispose()
        End Try

        Return blnStatus
    End Function

    ''' <summary>
    ''' Runs when the user picks a row in the bill list. The bill number and ID are joined with ";"
    ''' and split again, so strValues(0) is the bill number and strValues(1) is its TrnasID. The
    ''' panel closes and the bill loads only if the bill is not already on a bill row of flx_Entry.
    ''' </summary>
    Private Sub SelectBill()
        Dim intCurrentRow As Integer
        Dim strValues() As String
        _BillListLoaded = False

        intCurrentRow = flx_BillList.Row
        ' The ID string is converted to Integer when it is passed to CheckDuplicateBills and
        ' LoadBill.
        strValues = (flx_BillList.Item(intCurrentRow, BillListCol.Bill) & ";" & flx_BillList.Item(intCurrentRow, BillListCol.BillID)).ToString.Split(";")
        If CheckDuplicateBills(strValues(1)) = False Then

            If CheckBillStatus(flx_BillList.Item(intCurrentRow, BillListCol.Bill)) = True Then
                ShowBillLister(False)
                LoadBill(strValues(1), strValues(0))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the current entry row first, then calls RemoveAndAddBillInfo, and then moves the
    ''' cursor to SideDays so the user can type the extra days next.
    ''' </summary>
    Private Sub LoadBill(ByVal BillID As Integer, ByVal Bill As String)

        LoadBillDetails(BillID, flx_Entry.Row)

        RemoveAndAddBillInfo()
        flx_Entry.Col = (flxEcols.SideDays)
    End Sub

    ''' <summary>
    ''' Appends one flx_BillDetails row for the bill whose TrnasID matches, looked up in the first
    ''' dataset table. Null broker, bill number and remark values become "", and null numeric values
    ''' become 0. Nothing is added when the dataset has no tables or no row matches.
    ''' </summary>
    Private Sub AddBillInfoToGrd(ByVal BillTransID As Integer, ByVal MainFlxRow As Integer)
        Dim FoundR() As DataRow
        Dim DTt_Bill As New DataTable
        Dim intCurrentRow As Integer = 0

        Try
            If _DSt_Bills_OtherInfo.Tables.Count > 0 Then
                Me.Cursor = Cursors.WaitCursor
                ShowProcess(True, "Updating Bill Information...")
                FoundR = _DSt_Bills_OtherInfo.Tables(0).Select("TrnasID=" & BillTransID)
                If FoundR.Length > 0 Then
                    With flx_BillDetails
                        .Rows.Add()
                        intCurrentRow = .Rows.Count - 1
                        .Row = intCurrentRow
                        .Item(intCurrentRow, OtherInfoCol.Broker) = IIf(IsDBNull(FoundR(0)("BrokerName")) = True, "", FoundR(0)("BrokerName"))
                        .Item(intCurrentRow, OtherInfoCol.BillNo) = IIf(IsDBNull(FoundR(0)("Bill")) = True, "", FoundR(0)("Bill"))
                        .Item(intCurrentRow, OtherInfoCol.TotalPcs) = IIf(IsDBNull(FoundR(0)("TotalPcs")) = True, 0, FoundR(0)("TotalPcs"))
                        .Item(intCurrentRow, OtherInfoCol.TotalQty) = IIf(IsDBNull(FoundR(0)("TotalQty")) = True, 0, FoundR(0)("TotalQty"))
                        .Item(intCurrentRow, OtherInfoCol.TDSAmount) = IIf(IsDBNull(FoundR(0)("TDSAmount")) = True, 0, FoundR(0)("TDSAmount"))
                        .Item(intCurrentRow, OtherInfoCol.DharaDays) = IIf(IsDBNull(FoundR(0)("PayDays")) = True, 0, FoundR(0)("PayDays"))
                        .Item(intCurrentRow, OtherInfoCol.BillRemarks) = IIf(IsDBNull(FoundR(0)("Remarks")) = True, "", FoundR(0)("Remarks"))
                        ' The RG amount is not taken from the dataset. It is fetched through
                        ' Services.GetRGAmount for the current company and bill number over the
                        ' shared connection.
                        .Item(intCurrentRow, OtherInfoCol.RGAmount) = Services.GetRGAmount(_CompanyID, FoundR(0)("Bill"), conn)
                        .Item(intCurrentRow, OtherInfoCol.BillID) = BillTransID
                        SetOtherGRdSrNo()
                    End With
                End If
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "AddBillInfoToGrd")
        Finally
            DTt_Bill.Dispose()
            FoundR = Nothing
            ' Runs on every exit, so the progress display and cursor are reset even when no row
            ' was added or an error was raised.
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Writes the bill's details into row CurrentRow of flx_Entry and then recalculates the running
    ''' balances.
    ''' </summary>
    Private Sub LoadBillDetails(ByVal BillTransID As Integer, ByVal CurrentRow As Integer)
        Dim FoundR() As DataRow
        Dim DTt_Bill As New DataTable
        Dim intCurrentRow As Integer = 0

        Dim _DTt_LoadSlip As New DataTable

        Try
            Me.Cursor = Cursors.WaitCursor

            ShowProcess(True, "Loading Bill Information...")
            FoundR = _DSt_Bills_OtherInfo.Tables(0).Select("TrnasID=" & BillTransID)
            If FoundR.Length > 0 Then
                ' Sets TypeID to 0 here as well, so a bill loaded from the list is treated as a
                ' bill row by CheckDuplicateBills.
                flx_Entry.Item(CurrentRow, flxEcols.TypeID) = 0
                flx_Entry.Item(CurrentRow, flxEcols.Bill_AlTransID) = FoundR(0)("TrnasID")
                flx_Entry.Item(CurrentRow, flxEcols.BillOrCheqno) = FoundR(0)("Bill")
                flx_Entry.Item(CurrentRow, flxEcols.BillOrCheqDate) = FoundR(0)("BillDate")
                flx_Entry.Item(CurrentRow, flxEcols.Remarks) = IIf(IsDBNull(FoundR(0)("Remarks")) = True, "", FoundR(0)("Remarks"))
                ' Debit and opening balance are both NetAmount less TDS, with a null TDS taken as
                ' 0. For example, NetAmount 10000 and TDSAMOUNT 100 give 9900.
                flx_Entry.Item(CurrentRow, flxEcols.DrAmount) = Val(FoundR(0)("NetAmount")) - Val(IIf(IsDBNull(FoundR(0)("TDSAMOUNT")) = True, 0, FoundR(0)("TDSAMOUNT")))
                flx_Entry.Item(CurrentRow, flxEcols.Balance) = Val(FoundR(0)("NetAmount")) - Val(IIf(IsDBNull(FoundR(0)("TDSAMOUNT")) = True, 0, FoundR(0)("TDSAMOUNT")))
                flx_Entry.Item(CurrentRow, flxEcols.ALAccountID_Paydays) = IIf(IsDBNull(FoundR(0)("PayDays")) = True, 0, FoundR(0)("PayDays"))
                CalculateBalances()
            End If

            ' Only for new receipts. Looks for earlier receipt slips of the same account
            ' (txt_Source.Tag) whose latest recdtrn_trans row for this bill still shows a non-zero
            ' balance.
            If EditMode = False Then
                Using DA_LoadSlip As New MySqlDataAdapter(" select a.trnasid from recdtrn a " _
                                                          & " left join `recdtrn_trans` b on a.`TrnasID` = b.`SlipID` and  b.`TrnasID` IN ( select max(trnasid) from `recdtrn_trans` where a.`TrnasID` = SlipID and BillId = @BillID" _
                                                          & ") where ActransId = @ACTransID" _
                                                          & "  and b.`Balance` <> 0 and b.BillId = @BillID" _
                                                          & " order by a.trnasid desc ;", conn)
                    DA_LoadSlip.SelectCommand.Parameters.AddWithValue("@BillID", Convert.ToString(FoundR(0)("TrnasID")))
                    DA_LoadSlip.SelectCommand.Parameters.AddWithValue("@ACTransID", Convert.ToString(txt_Source.Tag))
                    DA_LoadSlip.Fill(_DTt_LoadSlip)
                End Using
                ' Rows are sorted by slip ID in descending order, so row 0 is the most recent open
                ' slip, and that slip's transactions are loaded into the current row.
                If _DTt_LoadSlip.Rows.Count > 0 Then
                    LoadSlipTransactions(_DTt_LoadSlip.Rows(0)(0), False, CurrentRow)
                End If
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "LoadBillDetails")
        Finally
            DTt_Bill.Dispose()
            FoundR = Nothing
            _DTt_LoadSlip.Dispose()
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Finds the flx_BillDetails row for BillID and works out interest from the entry row. The
    ''' gross days between the receipt date and the bill date, less the bill's pay days and the
    ''' row's extra SideDays, are divided by IntPercentage to give a percent, and that percent is
    ''' applied to the debit.
    ''' </summary>
    Private Sub CalculateInterest(ByVal MainFlxRow As Integer, ByVal BillID As Integer)
        Dim TotalDays As Integer
        Dim IntPerc As Double
        Dim LHD_DateDiff As Integer
        Dim Amount As Double
        Dim varDebit As Double
        Dim BillDate As Date
        Dim SideDays As Integer

        Try
            With flx_BillDetails
                For I_rowcount = 1 To .Rows.Count - 1
                    If IsNothing(.Item(I_rowcount, OtherInfoCol.BillID)) = False Then
                        If .Item(I_rowcount, OtherInfoCol.BillID) = BillID Then
                            varDebit = flx_Entry(MainFlxRow, flxEcols.DrAmount)
                            BillDate = Date.Parse(flx_Entry(MainFlxRow, flxEcols.BillOrCheqDate))
                            SideDays = flx_Entry(MainFlxRow, flxEcols.ALAccountID_Paydays)
                            LHD_DateDiff = Math.Abs(DateDiff(DateInterval.Day, Date.Parse(txtmsk_Date.Text), BillDate))
                            ' For example, a gap of 90 days with 30 pay days and 15 side days
                            ' gives TotalDays 45. With IntPercentage 30 that is 1.5%, so a debit
                            ' of 9900 gives 148.50.
                            TotalDays = LHD_DateDiff - (SideDays + Int(IIf(IsNothing(flx_Entry(MainFlxRow, flxEcols.SideDays)) = True, 0, flx_Entry(MainFlxRow, flxEcols.SideDays))))
                            ' When the bill is paid within the allowed days, TotalDays is
                            ' negative, so the percent and the amount come out negative.
                            IntPerc = TotalDays / IntPercentage
                            Amount = Format((varDebit * IntPerc) / 100, "#0.00")
                            ' The details grid shows the gross day gap, not the TotalDays left
                            ' after pay days and side days are taken off.
                            .Item(I_rowcount, OtherInfoCol.TotalDays) = LHD_DateDiff
                            flx_Entry.Item(MainFlxRow, flxEcols.IntPerc) = Format(IntPerc, "#0.00")
                            .Item(I_rowcount, OtherInfoCol.IntDisAmount) = Format(Amount, "#0.00")

                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateInterest")
        Finally
            TotalDays = 0
            IntPerc = 0
            LHD_DateDiff = 0
            Amount = 0
            varDebit = 0
            BillDate = Date.MinValue
            SideDays = 0
        End Try
    End Sub

    ''' <summary>
    ''' Returns True, after showing an error, when any bill row of flx_Entry (TypeID 0) already
    ''' holds this bill ID. An exception also returns True, so SelectBill stops the load whenever
    ''' the check fails.
    ''' </summary>
    Private Function CheckDuplicateBills(ByVal mBillID As Integer) As Boolean
        Dim blnStatus As Boolean
        Try
            blnStatus = False
            With flx_Entry
                For I_rowcount = 1 To .Rows.Count - 1

                    If IsNothing(.Item(I_rowcount, flxEcols.Bill_AlTransID)) = False Then
                        If .Item(I_rowcount, flxEcols.TypeID) = 0 Then
                            ' Int trims the stored ID to a whole number before it is compared with
                            ' the integer argument.
                            If Int(.Item(I_rowcount, flxEcols.Bill_AlTransID)) = mBillID Then
                                blnStatus = True
                                MessageBox.Show("This Bill already referred for receiption.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit For
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            blnStatus = True
            Exceptions(ex.Message, "CheckDuplicateBills")
        End Try

        Return blnStatus
    End Function

    ''' <summary>
    ''' Returns True when another row already uses the same Add/Less description, compared without
    ''' regard to case. Rows whose OldSlipNo shows a non-zero value are skipped, so rows taken from
    ''' earlier slips never count as duplicates.
    ''' </summary>
    Private Function CheckDuplicateEntryTypes(ByVal ALDesc As String, ByVal CurrentRow As Integer) As Boolean
        Dim blnStatus As Boolean
        Try
            blnStatus = False
            With flx_Entry
                For I_rowcount = 1 To .Rows.Count - 1
                    If IsNothing(.Item(I_rowcount, flxEcols.Type)) = False Then
                        If I_rowcount <> CurrentRow Then
                            If Val(flx_Entry.GetDataDisplay(I_rowcount, flxEcols.OldSlipNo)) = 0 Then
                                If .Item(I_rowcount, flxEcols.Type).ToString.ToUpper = ALDesc.ToUpper Then
                                    MessageBox.Show("This Add/Less Description " & ALDesc & " already referred." + vbNewLine + "This row won't consider for Saving/Updating, if you have leave it this state.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    ' On a clash, the current row's Type cell and the combo text
                                    ' are cleared and the cursor goes back to the Type column, so
                                    ' the user must choose again.
                                    .Item(CurrentRow, flxEcols.Type) = ""
                                    cmb_grd_EtryType.Text = ""
                                    .Col = flxEcols.Type
                                    blnStatus = True
                                    ' Exit Try leaves both the loop and the Try block, so the
                                    ' first clash found is the result that gets returned.
                                    Exit Try
                                End If
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            ' An exception leaves the result False, so the entry is accepted.
            Exceptions(ex.Message, "CheckDuplicateALDescriptions")
        End Try

        Return blnStatus
    End Function

#End Region
End Class
