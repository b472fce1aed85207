' Fills the dropdown lists of the order form's grids from service lookups, and applies a chosen
' add/less entry, account defaults and a bill number to the form. The add/less loader keeps the
' fetched rows in AddLessDSet, and SearchAddLessDescription later filters that set to copy a
' master entry into a grid row, so the list must be loaded before a description is applied.
' SetAccountMiscInfo writes account defaults into the same cells whose dropdowns the transporter
' and haste loaders fill, pushes the account's TDS rate into TDS rows, and then fills the broker
' cell. Errors go to Exceptions, and the cursor and progress display are reset in Finally blocks.
Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

#Region "AddLess Functions"

    ''' <summary>
    ''' Builds a pipe-separated, upper-cased list of every ALDescptn across all returned tables and
    ''' installs it as the Description column's dropdown; the same string is returned. For rows
    ''' "Freight" and "Discount" the result is "FREIGHT|DISCOUNT|". If the fetch throws, the column
    ''' keeps the empty list set below and whatever was concatenated so far is returned.
    ''' </summary>
    Private Function LoadAddLessDescriptionsToGrd() As String
        LoadAddLessDescriptionsToGrd = ""
        Dim DTable As New DataTable
        Dim DRow As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Entry Types")

            ' Cleared first so that a failed refresh leaves an empty dropdown rather than the
            ' previous entries.
            flx_AddLess.Cols(flxALCols.Description).ComboList = ""
            AddLessDSet.Clear()

            ' AddLessDSet is replaced here and is the source SearchAddLessDescription filters, so
            ' the applied entries come from the same fetch as the dropdown.
            AddLessDSet = Services.GetAddLessDescriptionInfo(_CompanyID, False, conn)
            For Each DTable In AddLessDSet.Tables
                If DTable.Rows.Count > 0 Then
                    For Each DRow In DTable.Rows
                        LoadAddLessDescriptionsToGrd = LoadAddLessDescriptionsToGrd & DRow.Item("ALDescptn").ToString.ToUpper & "|"
                    Next
                End If
            Next
            flx_AddLess.Cols(flxALCols.Description).ComboList = LoadAddLessDescriptionsToGrd
        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadAddLessDescriptionsToGrd")
        Finally
            DTable.Dispose()
            DRow = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as the add/less loader, but the broker names go to the single cell (0,1) of
    ''' flx_Misc_Defalt through a style created for that cell range. Names are not upper-cased here,
    ''' unlike the broker LoadAccountBroker writes into the same cell.
    ''' </summary>
    Private Function LoadBrokerToGrd() As String
        Dim BrokerDSet As New DataSet
        LoadBrokerToGrd = ""
        Dim BrokerDTable As New DataTable
        Dim BrokerDRow As DataRow = Nothing
        Dim BrokerDCell As C1.Win.C1FlexGrid.CellRange = flx_Misc_Defalt.GetCellRange(0, 1)
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Brokers")

            BrokerDCell.StyleNew.ComboList = ""

            BrokerDSet = Services.GetBrokers(0, conn)
            For Each BrokerDTable In BrokerDSet.Tables
                If BrokerDTable.Rows.Count > 0 Then
                    For Each BrokerDRow In BrokerDTable.Rows
                        ' DoEvents lets the form repaint during the loop, and it also lets other
                        ' queued UI events run before the list is finished.
                        System.Windows.Forms.Application.DoEvents()
                        LoadBrokerToGrd = LoadBrokerToGrd & BrokerDRow.Item("BrokerName") & "|"
                    Next
                Else

                End If
            Next
            BrokerDCell.StyleNew.ComboList = LoadBrokerToGrd

        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadBrokerToGrd")
        Finally
            BrokerDSet.Dispose()
            BrokerDTable.Dispose()
            BrokerDRow = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' The service returns a semicolon-delimited string, and its second field is written as the
    ''' broker name; with fewer than two fields the cell is left unchanged. The service call sits
    ''' outside the Try, so its failures reach the caller.
    ''' </summary>
    Private Sub LoadAccountBroker(ByVal AccTransID As Integer)
        Dim BrokeInfo() As String = Services.GetBrokerOfAnAccount(AccTransID, conn).Split(";")
        Try
            If BrokeInfo.Length > 1 Then
                flx_Misc_Defalt.Item(0, 1) = BrokeInfo(1).ToUpper
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadAccountBroker")
        End Try
    End Sub

    ''' <summary>
    ''' Transporter names go to cell (0,7) of flx_Misc, the same cell SetAccountMiscInfo fills with
    ''' the account's default transporter.
    ''' </summary>
    Private Function LoadTransporterToGrd() As String
        Dim TransporterDSet As New DataSet
        LoadTransporterToGrd = ""
        Dim TransporterDTable As New DataTable
        Dim TransporterDRow As DataRow
        Dim TrnsptCell As C1.Win.C1FlexGrid.CellRange = flx_Misc.GetCellRange(0, 7)
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Transporters")

            TrnsptCell.StyleNew.ComboList = ""

            TransporterDSet = Services.GetTransporterMaster(conn)
            For Each TransporterDTable In TransporterDSet.Tables
                If TransporterDTable.Rows.Count > 0 Then
                    For Each TransporterDRow In TransporterDTable.Rows
                        System.Windows.Forms.Application.DoEvents()
                        LoadTransporterToGrd = LoadTransporterToGrd & TransporterDRow.Item("TrnsName") & "|"
                    Next
                Else

                End If
            Next
            TrnsptCell.StyleNew.ComboList = LoadTransporterToGrd

        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadTransporterToGrd")
        Finally
            TransporterDSet.Dispose()
            TransporterDTable.Dispose()
            TransporterDRow = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other loaders, this string starts with a pipe, so the list begins with an empty
    ''' segment before the first haste description; rows "Urgent" and "Normal" give
    ''' "|Urgent|Normal|". The target is cell (1,1) of flx_Misc_Defalt, which SetAccountMiscInfo
    ''' also fills.
    ''' </summary>
    Private Function LoadHasteToGrd() As String
        Dim HasteDSet As New DataSet
        LoadHasteToGrd = "|"
        Dim HasteDTable As New DataTable
        Dim HasteDRow As DataRow
        Dim HastCell As C1.Win.C1FlexGrid.CellRange = flx_Misc_Defalt.GetCellRange(1, 1)
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Haste")

            HastCell.StyleNew.ComboList = ""

            Me.Cursor = Cursors.WaitCursor
            HasteDSet = Services.GetHaste(conn)
            For Each HasteDTable In HasteDSet.Tables
                If HasteDTable.Rows.Count > 0 Then
                    For Each HasteDRow In HasteDTable.Rows
                        LoadHasteToGrd = LoadHasteToGrd & HasteDRow.Item("HasteDesc") & "|"
                    Next
                End If
            Next
            HastCell.StyleNew.ComboList = LoadHasteToGrd
        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadHasteToGrd")
        Finally
            HasteDSet.Dispose()
            HasteDTable.Dispose()
            HasteDRow = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Returns True and warns when another grid row already holds the same description, compared
    ''' case-insensitively. Row 0, empty cells and mRow itself are skipped, so confirming a row's
    ''' own value is not a duplicate. Editing row 3 with "freight" while row 1 holds "FREIGHT"
    ''' returns True at row 1 and stops the scan.
    ''' </summary>
    Private Function CheckDuplicateALDesc(ByVal mDescription As String, ByVal mRow As Integer) As Boolean
        Try
            CheckDuplicateALDesc = False
            Me.Cursor = Cursors.WaitCursor
            Dim count As Integer
            For count = 1 To flx_AddLess.Rows.Count - 1
                If IsNothing(flx_AddLess.Item(count, flxALCols.Description)) Then Continue For
                If count <> mRow Then
                    If flx_AddLess.Item(count, flxALCols.Description).ToString.ToUpper() = mDescription.ToUpper Then
                        CheckDuplicateALDesc = True
                        MsgBox(mDescription.ToUpper & " has alredy referred. You can not add it again.", MsgBoxStyle.Information, _
                               My.Application.Info.Title)
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            Call Exceptions(ex.Message, "CheckDuplicateALDesc")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' A duplicate clears the description cell. Otherwise the first AddLessDSet.Tables(0) row with
    ''' that description is copied into row mRow, and cell styles are set from its formula, behavior
    ''' and posting flag.
    ''' </summary>
    Private Sub SearchAddLessDescription(ByVal ALDescription As String, ByVal mRow As Integer)
        If CheckDuplicateALDesc(ALDescription, mRow) = True Then
            Call ClearCellData(flx_AddLess, mRow, flxALCols.Description)
        Else
            Dim ALRows() As DataRow
            Dim ALDSet As New DataSet
            Dim ALString As String = ""
            Dim ALDTable As DataTable = Nothing
            Dim EditStyle As C1.Win.C1FlexGrid.CellStyle
            ' The variable names are crossed: EditStyle holds the "NonEditable" style (form
            ' background colour) and NonEditStyle holds "Editable" (white); the code below refers
            ' only to the style names.
            EditStyle = flx_AddLess.Styles.Add("NonEditable")
            EditStyle.BackColor = _bckColor
            EditStyle.ForeColor = Drawing.Color.Black
            Dim NonEditStyle As C1.Win.C1FlexGrid.CellStyle
            NonEditStyle = flx_AddLess.Styles.Add("Editable")
            NonEditStyle.BackColor = Drawing.Color.White
            NonEditStyle.ForeColor = Drawing.Color.Black

            Try
                Me.Cursor = Cursors.WaitCursor
                ShowProcess(True, "Searching AL Descrptn....")
                ' Single quotes are doubled so that a description such as Cartage's Charge forms a
                ' valid filter literal.
                ALRows = AddLessDSet.Tables(0).Select("ALDescptn='" & Replace(ALDescription, "'", "''") & "'")
                If ALRows.Length > 0 Then
                    Dim CellRng As C1.Win.C1FlexGrid.CellRange
                    With flx_AddLess
                        .Item(mRow, flxALCols.TransID) = ALRows(0).Item("TrnasID")
                        .Item(mRow, flxALCols.Description) = ALRows(0).Item("ALDescptn")
                        .Item(mRow, flxALCols.Behavior) = ALRows(0).Item("ALBehavior")
                        .Item(mRow, flxALCols.Expression) = ALRows(0).Item("ALFormula")
                        .Item(mRow, flxALCols.SourceVal) = ALRows(0).Item("ALSourceVal")

                        ' The formula's first semicolon field is the calculation base; only
                        ' "OnAmount", in any case, gives the OnAmount cell the Editable style.
                        Dim SplitString As String() = ALRows(0).Item("ALFormula").ToString.Split(";")
                        If SplitString(0).ToUpper = "OnAmount".ToUpper Then
                            CellRng = .GetCellRange(mRow, flxALCols.OnAmount)
                            CellRng.Style = .Styles("Editable")
                        Else
                            CellRng = .GetCellRange(mRow, flxALCols.OnAmount)
                            CellRng.Style = .Styles("NonEditable")
                        End If
                        ' TDS entries take their rate from the form-level _TDSPercentage instead
                        ' of the master RateAmount.
                        If ALRows(0).Item("ALBehavior").ToString.ToUpper = "TDS".ToUpper Then
                            .Item(mRow, flxALCols.RateAmount) = _TDSPercentage
                        Else
                            .Item(mRow, flxALCols.RateAmount) = ALRows(0).Item("RateAmount")
                        End If
                        .Item(mRow, flxALCols.Remarks) = ALRows(0).Item("ALRemark")
                        .Item(mRow, flxALCols.ACTransID) = ALRows(0).Item("AcTrnasID")
                        .Item(mRow, flxALCols.Kind) = ALRows(0).Item("ALOutput")
                        CellRng = .GetCellRange(mRow, flxALCols.PostInAC)
                        ' For non-TDS rows, a posting flag of "1" makes PostInAC checked with the
                        ' Editable style; any other flag gives no checkbox and the NonEditable
                        ' style. TDS rows always get NonEditable, and their checkbox still follows
                        ' the flag.
                        If ALRows(0).Item("ALBehavior").ToString.ToUpper = "TDS".ToUpper = False Then
                            If ALRows(0).Item("ALAcPosting") = "1" Then
                                CellRng.Style = .Styles("Editable")
                                CellRng.Checkbox = C1.Win.C1FlexGrid.CheckEnum.Checked
                            Else
                                CellRng.Style = .Styles("NonEditable")
                                CellRng.Checkbox = C1.Win.C1FlexGrid.CheckEnum.None
                            End If
                        Else
                            CellRng.Style = .Styles("NonEditable")
                            If ALRows(0).Item("ALAcPosting") = "1" Then
                                CellRng.Checkbox = C1.Win.C1FlexGrid.CheckEnum.Checked
                            Else
                                CellRng.Checkbox = C1.Win.C1FlexGrid.CheckEnum.None
                            End If
                        End If
                        CellRng = .GetCellRange(mRow, flxALCols.OutPut)
                        CellRng.Style = .Styles("NonEditable")

                        .Item(mRow, flxALCols.CalWithBill) = ALRows(0).Item("ALCalWithBillAmt")
                        ' Styles the whole ALAmount column, not only this row.
                        .Cols(flxALCols.ALAmount).Style = .Styles("NonEditable")
                        CellRng = Nothing
                        SplitString = Nothing
                    End With
                Else
                    ' An unknown description leaves the row as the user typed it.
                    MessageBox.Show("Referred Add/Less Description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Catch ex As Exception
                Call Exceptions(ex.Message, "SearchAddLessDescription")
            Finally
                Erase ALRows
                ShowProcess(False, "")
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

#End Region

    Private Sub ShowCurrentBalances(ByVal AcTransID As Integer, ByVal PartyAccount As Boolean)

    End Sub

    ''' <summary>
    ''' A Tag of 0 means no account key is attached to the text. The error icon is shown, but
    ''' e.Cancel is never set, so focus can still leave the box; sender is read late-bound.
    ''' </summary>
    Private Sub txt_MainAc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_MainAc.Validating
        If sender.Tag = 0 Then
            ErrProvdr.SetError(sender, "Invalid reference of Account. Account key is empty.")
        Else
            ErrProvdr.SetError(sender, "")

        End If
    End Sub

    ''' <summary>
    ''' Same rule as txt_MainAc: a zero Tag shows the error without cancelling validation.
    ''' </summary>
    Private Sub txt_Account_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Account.Validating
        If sender.Tag = 0 Then
            ErrProvdr.SetError(sender, "Invalid reference of Account. Account key is empty.")
        Else
            ErrProvdr.SetError(sender, "")
        End If
    End Sub

    ''' <summary>
    ''' Case-insensitive search of flx_ItemList's ItemName column from row 1. Convert.ToString turns
    ''' empty cells into "", so they match only an empty ItemName; the result is False on no match
    ''' or on an error.
    ''' </summary>
    Private Function CheckItemQualityExistance(ByVal ItemName As String) As Boolean
        Try
            CheckItemQualityExistance = False
            Dim i As Integer
            With flx_ItemList
                For i = 1 To .Rows.Count - 1
                    If Convert.ToString(.Item(i, "ItemName")).ToUpper = ItemName.ToUpper Then
                        CheckItemQualityExistance = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "CheckItemQualityExistance")
        End Try
    End Function

    ''' <summary>
    ''' The semicolon-delimited fields are used by position: 0 is the transporter for flx_Misc(0,7),
    ''' 1 is the haste for (1,1), 4 is the TDS rate, 5 is the days for _SDays and (3,1), and 8 goes
    ''' to (2,1). Values written before an exception stay in place.
    ''' </summary>
    Private Sub SetAccountMiscInfo(ByVal MAccountID As Integer)
        Dim AcMisc() As String = Services.GetAccountMiscInfo(MAccountID, _CompanyID, conn).Split(";")
        Try
            Me.Cursor = Cursors.WaitCursor
            If AcMisc.Length > 1 Then
                flx_Misc(0, 7) = AcMisc(0).ToUpper
                flx_Misc_Defalt(1, 1) = AcMisc(1).ToUpper

                ' Val reads the leading number, so "2.5" gives 2.5 and an empty field gives 0, and
                ' that rate is pushed into every TDS row.
                Call SetTDSPercentage(Val(AcMisc(4)))
                ' Int floors the numeric value, so "30.7" stores 30.
                _SDays = Int(AcMisc(5))
                flx_Misc_Defalt(3, 1) = _SDays

                flx_Misc_Defalt(2, 1) = AcMisc(8)
            End If


        Catch ex As Exception
            Call Exceptions(ex.Message, "SetAccountMiscInfo")
        Finally
            ' Runs in Finally, so the broker is filled whether or not the misc fields loaded.
            Call LoadAccountBroker(MAccountID)
            Erase AcMisc
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sets the rate on each add/less row that has a TransID above 0 and TDS behavior, then
    ''' recalculates that row through CalculateAddLessValue. Rows with an empty TransID are skipped
    ''' before Val. The message appears once per matching row, so two TDS rows give two prompts.
    ''' </summary>
    Private Sub SetTDSPercentage(ByVal TDSPerce As Double)
        Try
            With flx_AddLess
                If .Rows.Count > 1 Then  'Checking Below 2 condition so that crash can be prevented
                    Dim i As Integer
                    For i = 1 To .Rows.Count - 1
                        If IsNothing(.Item(i, flxALCols.TransID)) Then Continue For
                        If Val(.Item(i, flxALCols.TransID)) > 0 Then
                            If .Item(i, flxALCols.Behavior).ToString.ToUpper = "tds".ToUpper Then
                                .Item(i, flxALCols.RateAmount) = TDSPerce
                                Call CalculateAddLessValue(i)
                                MessageBox.Show("Verify TDS Rate/Amount value.", My.Application.Info.Title & " - Check TDS Value", _
                                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "SetTDSPercentage")
        End Try
    End Sub

    Private Sub txt_Bill_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Bill.Validating

        ' The duplicate lookup uses the text as typed and the current bill's Tag; a positive
        ' result is the existing bill's key. Afterwards the text is rebuilt from the first two
        ' fields SetBillStyleOrder returns.
        Dim ExistedBillCheck As Integer = _ComnFunc.CheckDuplicateBillNumber(txt_Bill.Text, _CompanyID, _
                                                                             _mnuType, _parantMenu, _
                                                                             Val(txt_Bill.Tag), conn)
        Dim PBSplit() As String = Services.SetBillStyleOrder(txt_Bill.Text).Split(";")
        txt_Bill.Text = PBSplit(0) & PBSplit(1)
        If txt_Bill.Text.Length = 0 Then
            ErrProvdr.SetError(txt_Bill, "Invalid Challan Number reference." & vbCrLf & "Challan Number should be provided.")
        ElseIf ExistedBillCheck > 0 Then
            If MessageBox.Show("Referred Challan already existed. Do you want to load it?", _
                               My.Application.Info.Title, MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                ' Releases the voucher and edit-mode reservations this form holds under Me.Tag and
                ' _DSerial before the existing bill replaces the current entry.
                Services.ReleaseVoucherReservation(Me.Tag, _DSerial, conn)
                Services.ReleaseEditModeReserveations(Me.Tag, _DSerial, _mnuType, conn)

                ' The found key is stored in txt_Bill.Tag before the load.
                txt_Bill.Tag = ExistedBillCheck

                ' LOADING is raised only around the load call and lowered afterwards.
                LOADING = True
                PrepareToLoadExistedBill()
                LOADING = False
            Else
                ErrProvdr.SetError(txt_Bill, "Ambiguous Challan reference detected." & vbCrLf _
                                & "A Bill, with this reference already exist.")
            End If
        Else
            ErrProvdr.SetError(txt_Bill, "")
            ' A blank cell (0,5) of flx_Misc takes the bill number; text already in that cell is
            ' kept.
            If flx_Misc.GetDataDisplay(0, 5).Trim.Length = 0 Then flx_Misc.Item(0, 5) = txt_Bill.Text
        End If
    End Sub

    Private Sub RefreshALDescriptionListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call RefreshAllData(EumRefresh.EntryType)
    End Sub

    Private Sub RecalculateWithDefaultvaluesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Reloads entry types first, then recalculates the net amount with the refreshed master
        ' values.
        Call RefreshAllData(EumRefresh.EntryType)
        Call CalculateNETAmount(True)
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        ' Builds "0." plus one zero per company decimal, so 2 decimals give "0.00" and 3 give
        ' "0.000". All lists and the existing bills are then refreshed.
        COMPANY_DESIMALS_FORMAT = "0." & Replace$(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        Call RefreshAllData(EumRefresh.All)
        Call RefreshExistedBills()
    End Sub

End Class
