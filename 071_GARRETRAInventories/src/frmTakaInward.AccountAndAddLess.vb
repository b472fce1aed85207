' Fills and checks the account, header and add/less grids of the taka inward form. Transporter and
' haste choices come from service datasets and are joined with "|" into cell combo lists. Picking
' an account loads its defaults and broker into flx_Misc and flx_Misc_Defalt. Several services
' return one ";"-separated string whose fields are read by position, so these methods depend on
' that field order. Add/less rows are filled from the cached AddLessDSet after a duplicate check,
' and TDS rows take their rate from a service lookup or from the account's stored percentage.
' Validating handlers report problems through ErrProvdr, and menu handlers call RefreshAllData
' before any recalculation.
Imports C1.Win.C1FlexGrid
Imports Validator.Validation
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form

    ' Company ID

    Private Sub LoadAccountBroker(AccTransID As Integer)
        ' Only the second ";"-separated field of the broker result is used; it is written in upper
        ' case to row 0, column 1 of flx_Misc_Defalt.
        Dim Result As String = Services.GetBrokerOfAnAccount(AccTransID, conn)
        ' The service call and Split run before the Try, so their exceptions go to the caller
        ' rather than to Exceptions.
        Dim mList As String() = Result.Split(";")
        Try
            ' A result with no ";" has a single field, and then the broker cell is left as it was.
            If mList.Length > 1 Then
                With flx_Misc_Defalt
                    .Item(0, 1) = mList(1).ToUpper
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAccountBroker")
        End Try

    End Sub

    ''' <summary>
    ''' Joins every TrnsName from all tables of the transporter dataset into a pipe-separated list,
    ''' sets it as the combo list of flx_Misc cell (0,7) and returns it; names A and B give "A|B|",
    ''' with a trailing pipe.
    ''' </summary>
    Private Function LoadTransporterToGrd() As String
        Dim oDset As New DataSet
        Dim List As String = ""
        Dim oDTable As New DataTable
        Dim oDRow As DataRow
        Dim cr As C1.Win.C1FlexGrid.CellRange = flx_Misc.GetCellRange(0, 7) 'transporter

        Try
            Me.Cursor = Cursors.WaitCursor

            ShowProcess(True, "Refreshing Transporters")

            ' The list is cleared first, so if the service call fails the cell offers no choices
            ' rather than stale ones, and the empty string is returned.
            cr.StyleNew.ComboList = ""

            oDset = Services.GetTransporterMaster()
            For Each oDTable In oDset.Tables
                If oDTable.Rows.Count > 0 Then
                    For Each oDRow In oDTable.Rows

                        ' DoEvents on each row lets the form handle pending events while a long
                        ' list is built.
                        Application.DoEvents()
                        List = List & oDRow.Item("TrnsName") & "|"
                    Next
                Else

                End If
            Next
            cr.StyleNew.ComboList = List
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTransporterToGrd")
        Finally
            ' The Finally block clears the progress display and the wait cursor even when loading
            ' fails.
            oDset.Dispose()
            oDTable.Dispose()
            oDRow = Nothing
            ShowProcess(False)
            Me.Cursor = Cursors.Default
        End Try
        Return List
    End Function

    'hast
    Private Function LoadHasteToGrd() As String
        ' Builds the haste combo list for flx_Misc_Defalt cell (1,1) from HasteDesc in the same
        ' way as the transporter list, without yielding to DoEvents.
        Dim oDset As New DataSet
        Dim List As String = ""
        Dim oDTable As New DataTable
        Dim oDRow As DataRow
        Dim cr As C1.Win.C1FlexGrid.CellRange = flx_Misc_Defalt.GetCellRange(1, 1)
        Try
            Me.Cursor = Cursors.WaitCursor

            ShowProcess(True, "Refreshing Haste")
            cr.StyleNew.ComboList = ""
            Me.Cursor = Cursors.WaitCursor
            oDset = Services.GetHaste()
            For Each oDTable In oDset.Tables
                If oDTable.Rows.Count > 0 Then
                    For Each oDRow In oDTable.Rows
                        List = List & oDRow.Item("HasteDesc") & "|"
                    Next
                Else
                End If
            Next
            cr.StyleNew.ComboList = List
        Catch ex As Exception
            Exceptions(ex.Message, "LoadHasteToGrd")
        Finally
            oDset.Dispose()
            oDTable.Dispose()
            oDRow = Nothing
            ShowProcess(False)
            Me.Cursor = Cursors.Default
        End Try
        Return List
    End Function

    ''' <summary>
    ''' Scans the add/less rows from 1 (row 0 is the header), ignores empty Description cells and
    ''' the row being edited, and compares without regard to case. On the first match it shows a
    ''' message and returns True. It returns False when nothing matches or when an exception is
    ''' reported.
    ''' </summary>
    Private Function CheckDuplicateALDesc(mDescription As String, mRow As Integer) As Boolean
        CheckDuplicateALDesc = False
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                For i As Integer = 1 To .Rows.Count - 1 Step 1
                    If Not IsNothing(.Item(i, flxALCols.Description)) Then
                        ' Skipping mRow lets a row be validated again against its own current
                        ' description without counting as a duplicate.
                        If i <> mRow Then
                            If .Item(i, flxALCols.Description).ToString.ToUpper = mDescription.ToUpper Then
                                CheckDuplicateALDesc = True
                                MsgBox(mDescription.ToUpper & " has alredy referred. You can not add it again.", MsgBoxStyle.Information, My.Application.Info.Title)
                                Exit For
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckDuplicateALDesc")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' On a duplicate, clears the edited cell and stops. Otherwise it looks up the description in
    ''' AddLessDSet.Tables(0) and copies the first matching row's settings, formula, rate and
    ''' posting flags into grid row mRow.
    ''' </summary>
    Private Sub SearchAddLessDescription(ByVal ALDescription As String, ByVal mRow As Integer, Optional ByVal statical As Boolean = False)
        If CheckDuplicateALDesc(ALDescription, mRow) = True Then
            ClearCellData(flx_AddLess, mRow, flxALCols.Description)
            Return
        End If
        Dim mDRow As DataRow()
        Dim mDSet As New DataSet
        Dim mList As String = ""
        Dim mDtable As DataTable = Nothing
        ' The NonEditable style uses _bckColor as a visual cue, and Editable is plain white; the
        ' cells below pick these styles by name.
        Dim nonEditable As CellStyle = flx_AddLess.Styles.Add("NonEditable")
        nonEditable.BackColor = _bckColor
        nonEditable.ForeColor = Color.Black

        Dim Editable As CellStyle = flx_AddLess.Styles.Add("Editable")
        Editable.BackColor = Color.White
        Editable.ForeColor = Color.Black


        Try
            Me.Cursor = Cursors.WaitCursor

            ShowProcess(True, "Searching AL Descrptn....")


            ' Single quotes are doubled so the Select filter stays a valid string literal; Men's
            ' becomes ALDescptn='Men''s'.
            mDRow = AddLessDSet.Tables(0).Select("ALDescptn='" + Replace(ALDescription, "'", "''") + "'")
            If mDRow.Length > 0 Then

                With flx_AddLess
                    .Item(mRow, flxALCols.TransID) = mDRow(0)("TrnasID")
                    .Item(mRow, flxALCols.Description) = mDRow(0)("ALDescptn")
                    .Item(mRow, flxALCols.Behavior) = mDRow(0)("ALBehavior")
                    .Item(mRow, flxALCols.Expression) = mDRow(0)("ALFormula")
                    .Item(mRow, flxALCols.SourceVal) = mDRow(0)("ALSourceVal")
                    Dim OnAmountCellRange As C1.Win.C1FlexGrid.CellRange

                    ' ALFormula is ";"-separated, and when its first part is "OnAmount" in any
                    ' case, the OnAmount cell gets the editable style.
                    Dim masrr As String() = mDRow(0)("ALFormula").ToString.Split(";")
                    If masrr(0).ToUpper = "OnAmount".ToUpper Then
                        OnAmountCellRange = .GetCellRange(mRow, flxALCols.OnAmount)
                        OnAmountCellRange.Style = .Styles.Item("Editable")
                    Else
                        OnAmountCellRange = .GetCellRange(mRow, flxALCols.OnAmount)
                        OnAmountCellRange.Style = .Styles.Item("NonEditable")
                    End If
                    ' For TDS rows the rate comes from GetTDSValue, using the account key in
                    ' txt_Account.Tag, the company, the entry date and NET_AMOUNT. When TDSNote
                    ' comes back as "1", the rate cell is styled non-editable and lbl_TDS_msg is
                    ' shown. A date that CDate cannot parse raises an error that the Catch
                    ' reports.
                    If mDRow(0)("ALBehavior").ToString.Trim.ToUpper = "TDS".ToUpper Then
                        Dim TDSNote As String = ""
                        .Item(mRow, flxALCols.RateAmount) = Services.GetTDSValue(Val(txt_Account.Tag), _CompanyID, CDate(txtmsk_Date.Text), NET_AMOUNT, conn, TDSNote)
                        If TDSNote = "1" Then
                            OnAmountCellRange = .GetCellRange(mRow, flxALCols.RateAmount)
                            OnAmountCellRange.Style = .Styles.Item("NonEditable")
                            lbl_TDS_msg.Visible = True
                        Else
                            OnAmountCellRange = .GetCellRange(mRow, flxALCols.RateAmount)
                            OnAmountCellRange.Style = .Styles.Item("Editable")
                            lbl_TDS_msg.Visible = False
                        End If
                    Else
                        ' For rows that are not TDS, statical True puts MILL_PERC in place of the
                        ' stored RateAmount.
                        If statical = True Then
                            .Item(mRow, flxALCols.RateAmount) = MILL_PERC
                        Else
                            .Item(mRow, flxALCols.RateAmount) = mDRow(0)("RateAmount")
                        End If
                    End If

                    .Item(mRow, flxALCols.Remarks) = mDRow(0)("ALRemark")
                    .Item(mRow, flxALCols.ACTransID) = mDRow(0)("AcTrnasID")
                    .Item(mRow, flxALCols.Kind) = mDRow(0)("ALOutput")


                    ' For rows that are not TDS, ALAcPosting "1" gives an editable, checked
                    ' PostInAC cell, and any other value gives a non-editable cell with no
                    ' checkbox. TDS rows are always non-editable, and only the check state follows
                    ' ALAcPosting.
                    Dim cr As C1.Win.C1FlexGrid.CellRange = .GetCellRange(mRow, flxALCols.PostInAC)
                    If mDRow(0)("ALBehavior").ToString.ToUpper <> "TDS".ToUpper Then
                        If mDRow(0)("ALAcPosting") = "1" Then
                            cr.Style = .Styles.Item("Editable")
                            cr.Checkbox = CheckEnum.Checked
                        Else
                            cr.Style = .Styles.Item("NonEditable")
                            cr.Checkbox = CheckEnum.None
                        End If

                    Else
                        cr.Style = .Styles.Item("NonEditable")
                        If mDRow(0)("ALAcPosting") = "1" Then
                            cr.Checkbox = CheckEnum.Checked
                        Else
                            cr.Checkbox = CheckEnum.None
                        End If
                    End If

                    cr = .GetCellRange(mRow, flxALCols.OutPut)
                    cr.Style = .Styles.Item("NonEditable")
                    .Item(mRow, flxALCols.CalWithBill) = mDRow(0)("ALCalWithBillAmt")
                End With
            Else
                ' When nothing matches, the row keeps whatever it held before, apart from the
                ' message.
                MessageBox.Show("Referred Add/Less Description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SearchAddLessDescription")
        Finally
            mDRow = Nothing
            ShowProcess(False)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Tag holds the selected account key, and 0 means none is chosen. e is not cancelled, so focus
    ''' can still leave; only the error icon is set.
    ''' </summary>
    Private Sub txt_MainAc_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_MainAc.Validating
        If sender.Tag = 0 Then
            ErrProvdr.SetError(sender, "Invalid reference of Account. Account key is empty.")
        Else
            ErrProvdr.SetError(sender, "")
        End If
    End Sub

    ''' <summary>
    ''' Same rule for txt_Account, whose Tag is also used for the TDS lookup and the challan
    ''' duplicate check.
    ''' </summary>
    Private Sub txt_Account_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Account.Validating
        If sender.Tag = 0 Then
            ErrProvdr.SetError(sender, "Invalid reference of Account. Account key is empty.")
        Else
            ErrProvdr.SetError(sender, "")
        End If
    End Sub

    ''' <summary>
    ''' Returns True at the first matching item row, and False when no row matches or when an
    ''' exception is reported.
    ''' </summary>
    Private Function CheckItemQualityExistance(ByVal ItemName As String) As Boolean
        CheckItemQualityExistance = False
        Try
            With flx_ItemList
                For i As Integer = 1 To .Rows.Count - 1 Step 1
                    ' The comparison ignores case. An empty ItemName cell is read as an empty
                    ' string, and the search goes on to the next row.
                    If Convert.ToString(.Item(i, "ItemName")).ToUpper = ItemName.ToUpper Then
                        Return True
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckItemQualityExistance")
        End Try
    End Function

    ''' <summary>
    ''' Reads the account's misc string by position: 0 is the transporter for flx_Misc (0,7), 1 the
    ''' haste for (1,1), 4 the TDS percentage, 5 the days and 8 the value for (2,1). A result with
    ''' more than one but fewer than nine fields fails partway, after some cells are already
    ''' written.
    ''' </summary>
    Private Sub SetAccountMiscInfo(ByVal MAccountID As Integer)
        Dim Result As String = Services.GetAccountMiscInfo(MAccountID, _CompanyID, conn)
        Dim mList As String() = Result.Split(";")
        Try
            Me.Cursor = Cursors.WaitCursor
            If mList.Length > 1 Then
                With flx_Misc
                    .Item(0, 7) = mList(0).ToUpper
                    flx_Misc_Defalt.Item(1, 1) = mList(1).ToUpper
                    SetTDSPercentage(Val(mList(4)))
                    ' Int(Val(...)) keeps the whole part, so "12.7" gives 12 days, and text that
                    ' is not numeric gives 0.
                    _SDays = Int(Val(mList(5)))
                    flx_Misc_Defalt.Item(3, 1) = _SDays

                    flx_Misc_Defalt.Item(2, 1) = mList(8)
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetAccountMiscInfo")
        Finally
            ' The broker is loaded in Finally, so it is set even when the misc info is short or
            ' fails.
            LoadAccountBroker(MAccountID)
            mList = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' For each row with a positive TransID and TDS behaviour, sets the rate, recalculates that row
    ''' through CalculateAddLessValue and asks the user to verify it, showing one message per TDS
    ''' row.
    ''' </summary>
    Private Sub SetTDSPercentage(TDSPerce As Double)
        Try
            With flx_AddLess
                If .Rows.Count > 1 Then
                    For i As Integer = 1 To .Rows.Count - 1 Step 1
                        If Not IsNothing(.Item(i, flxALCols.TransID)) Then
                            If Val(.Item(i, flxALCols.TransID)) > 0 Then
                                If .Item(i, flxALCols.Behavior).ToString.ToUpper = "tds".ToUpper Then
                                    .Item(i, flxALCols.RateAmount) = TDSPerce
                                    Call CalculateAddLessValue(i)
                                    MessageBox.Show("Verify TDS Rate/Amount value.", My.Application.Info.Title & " - Check TDS Value", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                End If
                            End If

                        End If
                    Next
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetTDSPercentage")
        End Try
    End Sub

    Private Sub txt_Bill_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Bill.Validating
        ' SetBillStyleOrder returns ";"-separated parts, and the first two are joined and written
        ' back as the normalised challan text.
        Dim mBill As String() = Services.SetBillStyleOrder(txt_Bill.Text).Split(";")
        txt_Bill.Text = mBill(0) & mBill(1)
        If txt_Bill.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_Bill, "Invalid Challan reference." & vbNewLine & "Challan should be provided.")
            Exit Sub
        End If

        ' Looks for another billmaster row with the same account, challan text and menu type.
        ' Excluding the current TrnasID held in txt_Bill.Tag lets a saved bill be edited without
        ' flagging itself. The text is escaped before it is placed in the filter.
        If Services.EntryExist("billmaster", "AcTrnasID=" & Val(txt_Account.Tag) & " AND Bill='" & MySqlHelper.EscapeString(txt_Bill.Text) & "' AND MenuType=" & _mnuType & " AND TrnasID<>" & Val(txt_Bill.Tag)) Then
            ErrProvdr.SetError(txt_Bill, "Ambiguous Challan reference detected." & vbNewLine & "A Challan, with this reference already exist.")
            Exit Sub
        End If

        ErrProvdr.SetError(txt_Bill, "")
    End Sub

    Private Sub RefreshALDescriptionListToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RefreshALDescriptionListToolStripMenuItem.Click
        RefreshAllData(EumRefresh.EntryType)
    End Sub

    Private Sub RecalculateWithDefaultvaluesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RecalculateWithDefaultvaluesToolStripMenuItem.Click
        ' Data is refreshed before CalculateNETAmount(True), so the recalculation uses the
        ' reloaded entry-type values.
        RefreshAllData(EumRefresh.EntryType)
        Call CalculateNETAmount(True)
    End Sub

    Private Sub btn_Refresh_Click(sender As System.Object, e As System.EventArgs) Handles btn_Refresh.Click
        ' Builds a format mask with one zero for each company decimal place, so 3 decimals give
        ' "0.000" and 0 decimals give "0.".
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")
        RefreshAllData(EumRefresh.All)
        RefreshExistedBills()
    End Sub

    Private Sub flx_ItemList_Leave(sender As Object, e As System.EventArgs) Handles flx_ItemList.Leave
        ' Hides the item lister once focus leaves the item grid.
        ShowItemLister(False)
    End Sub

    ''' <summary>
    ''' Copies the selected flx_ItemList row into the current flx_Entry row, only for columns
    ''' flx_Entry actually has (matched by name, ignoring case), then hides the lister.
    ''' </summary>
    Private Sub SelectItem()

        Try
            With flx_ItemList
                ' Exits only when the item grid has no rows at all.
                If .Rows.Count < 1 Then Exit Sub
                For i As Integer = 0 To flx_Entry.Cols.Count - 1 Step 1
                    Select Case flx_Entry.Cols(i).Name.ToUpper
                        Case "desc1".ToUpper
                            txt_GrdEditor.Text = .Item(.Row, "ItemName")
                            flx_Entry.Item(flx_Entry.Row, "desc1") = .Item(.Row, "ItemName")
                        Case "ItemCode".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "ItemCode") = .Item(.Row, "TrnasID")
                        Case "desc2".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "desc2") = .Item(.Row, "Description")
                        Case "RateIncVat".ToUpper
                            ' RateIncVat becomes True for any nonzero RateIncOfVAT value.
                            flx_Entry.Item(flx_Entry.Row, "RateIncVat") = IIf(Val(flx_ItemList.Item(flx_ItemList.Row, "RateIncOfVAT")) = 0, False, True)
                        Case "VATPercentage".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "VATPercentage") = Format(.Item(.Row, "VATPerc"), "0.00")
                        Case "Rate".ToUpper
                            ' Rate and AcItemRate are filled from PurcRate only while they are
                            ' zero, so a rate the user has typed is kept.
                            If Val(flx_Entry.Item(flx_Entry.Row, "Rate")) = 0 Then
                                flx_Entry.Item(flx_Entry.Row, "Rate") = Format(.Item(.Row, "PurcRate"), "0.00")
                            End If
                        Case "AcItemRate".ToUpper
                            If Val(flx_Entry.Item(flx_Entry.Row, "AcItemRate")) = 0 Then
                                flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(.Item(.Row, "PurcRate"), "0.00")
                            End If
                        Case "cut".ToUpper
                            flx_Entry.Item(flx_Entry.Row, "cut") = .Item(.Row, "cut")
                        Case "per".ToUpper
                            ' Only the first character of the item's per value is stored.
                            flx_Entry.Item(flx_Entry.Row, "per") = Mid(.Item(.Row, "per"), 1, 1)
                    End Select
                Next
            End With
            Call ShowItemLister(False)
        Catch ex As Exception
            Exceptions(ex.Message, "SelectItem")
        End Try
    End Sub

End Class
