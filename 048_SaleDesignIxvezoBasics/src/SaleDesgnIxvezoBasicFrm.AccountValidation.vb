' Handles the add/less grid and the account, bill and design checks of the sale form. When a
' description is entered in the add/less grid, SearchAddLessDescription first rejects a duplicate
' through CheckDuplicateALDesc. It then copies the matching row of AddLessDSet's first table into
' the grid row and sets which of its cells are editable. Account text boxes filter the flx_AccList
' lister as the user types, and their Validating handlers report through ErrProvdr whether the Tag
' holds a key and the name exists. Loading an account's misc info pushes its TDS rate into each
' filled TDS row and recalculates it; bill validation normalises the number and checks billmaster
' for another bill with the same reference.
Imports C1.Win.C1FlexGrid
Imports System.Math

Partial Public Class SaleDesgnIxvezoBasicFrm
    Inherits System.Windows.Forms.Form

#Region "Add-Less  Subroutines/Functions"

    ''' <summary>
    ''' Scans each data row of flx_AddLess, from row 1 since row 0 is the header, for a
    ''' case-insensitive match of the description. It returns True at the first match after showing
    ''' a message; an exception is reported and leaves the result False.
    ''' </summary>
    Private Function CheckDuplicateALDesc(ByVal mDescription As String, ByVal mRow As Integer) As Boolean
        Dim exists As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            For I As Integer = 1 To flx_AddLess.Rows.Count - 1
                If Not IsNothing(flx_AddLess(I, flxALCols.Description)) Then
                    ' Skipping the row being edited means re-entering the same description in
                    ' place is not counted as a duplicate.
                    If I = mRow Then Continue For
                    If flx_AddLess(I, flxALCols.Description).ToString.ToUpper = mDescription.ToUpper Then
                        exists = True
                        MsgBox(mDescription.ToUpper & " has alredy referred. You can not add it again.", MsgBoxStyle.Information, My.Application.Info.Title)
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "CheckDuplicateALDesc")
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return exists
    End Function

    'LOADS ADD/LESS DESCRIPTION INTO A GRID
    Private Sub SearchAddLessDescription(ByVal ALDescription As String, ByVal mRow As Integer)
        ' On a duplicate the description cell is cleared and no lookup is made.
        If CheckDuplicateALDesc(ALDescription, mRow) Then
            ClearCellData(flx_AddLess, mRow, flxALCols.Description) : Exit Sub
        End If
        Dim DRow() As DataRow = Nothing
        Dim Ds As New DataSet
        Dim findStr As String = ""
        Dim Dt As DataTable = Nothing
        ' NonEditable (the form's background colour) and Editable (white) are used below to mark
        ' cells, and both are added to the grid's styles on every call.
        Dim mStyle As CellStyle = Me.flx_AddLess.Styles.Add("NonEditable")
        mStyle.BackColor = _bckColor
        mStyle.ForeColor = Color.Black
        Dim mStyle0 As CellStyle = Me.flx_AddLess.Styles.Add("Editable")
        mStyle0.BackColor = Color.White
        mStyle0.ForeColor = Color.Black
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Searching AL Descrptn....")
            ' Single quotes are doubled so the description can sit inside the DataTable.Select
            ' filter, e.g. O'Brien becomes 'O''Brien'. Only the first matching row is used.
            DRow = AddLessDSet.Tables(0).Select("ALDescptn='" & Replace(ALDescription, "'", "''") & "'")
            If DRow.Length > 0 Then
                With Me.flx_AddLess
                    .Item(mRow, flxALCols.TransID) = DRow(0)("TrnasID")
                    .Item(mRow, flxALCols.Description) = DRow(0)("ALDescptn")
                    .Item(mRow, flxALCols.Behavior) = DRow(0)("ALBehavior")
                    .Item(mRow, flxALCols.Expression) = DRow(0)("ALFormula")
                    .Item(mRow, flxALCols.SourceVal) = DRow(0)("ALSourceVal")
                    ' The formula is a semicolon-separated string whose first segment decides
                    ' whether OnAmount is editable: "OnAmount;..." gives a white OnAmount cell,
                    ' any other first segment greys it.
                    Dim ALFBehavior() As String = DRow(0)("ALFormula").ToString.Split(";")
                    Dim rSpan As C1.Win.C1FlexGrid.CellRange
                    If ALFBehavior(0).ToUpper = "OnAmount".ToUpper Then
                        rSpan = .GetCellRange(mRow, flxALCols.OnAmount) : rSpan.Style = .Styles("Editable")
                    Else
                        rSpan = .GetCellRange(mRow, flxALCols.OnAmount) : rSpan.Style = .Styles("NonEditable")
                    End If


                    ' TDS rows take the rate held in _TDSPercentage, which follows the chosen
                    ' account's rate, instead of the rate stored with the description.
                    If DRow(0)("ALBehavior").ToString.ToUpper = "TDS".ToUpper Then
                        .Item(mRow, flxALCols.RateAmount) = _TDSPercentage
                    Else
                        .Item(mRow, flxALCols.RateAmount) = DRow(0)("RateAmount")
                    End If
                    .Item(mRow, flxALCols.Remarks) = DRow(0)("ALRemark")
                    .Item(mRow, flxALCols.ACTransID) = DRow(0)("AcTrnasID")
                    .Item(mRow, flxALCols.Kind) = DRow(0)("ALOutput")
                    rSpan = .GetCellRange(mRow, flxALCols.PostInAC)
                    ' For non-TDS rows an ALAcPosting of "1" makes the PostInAC checkbox checked
                    ' and editable. TDS rows always get a non-editable checkbox that only mirrors
                    ' the flag.
                    If DRow(0)("ALBehavior").ToString.ToUpper <> "TDS".ToUpper Then
                        If DRow(0)("ALAcPosting") = "1" Then
                            rSpan.Style = .Styles("Editable") : rSpan.Checkbox = CheckEnum.Checked
                        Else
                            rSpan.Style = .Styles("NonEditable") : rSpan.Checkbox = CheckEnum.None
                        End If
                    Else
                        rSpan.Style = .Styles("NonEditable")
                        If DRow(0)("ALAcPosting") = "1" Then
                            rSpan.Checkbox = CheckEnum.Checked
                        Else
                            rSpan.Checkbox = CheckEnum.None
                        End If
                    End If
                    rSpan = .GetCellRange(mRow, flxALCols.OutPut) : rSpan.Style = .Styles("NonEditable")
                    .Item(mRow, flxALCols.CalWithBill) = DRow(0)("ALCalWithBillAmt")
                    ' The whole ALAmount column is styled NonEditable, not just this row.
                    .Cols(flxALCols.ALAmount).Style = .Styles("NonEditable")
                    rSpan = Nothing
                    ALFBehavior = Nothing
                End With
            Else
                ' With no match, the row's cells are left as they were.
                MessageBox.Show("Referred Add/Less Description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SearchAddLessDescription")
        Finally
            DRow = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ShowCurrentBalances(ByVal AcTransID As Integer, ByVal PartyAccount As Boolean)
    End Sub
#End Region

#Region "Account text box validating events"

    Private Sub txt_MainAc_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_MainAc.Validating

        ' Tag holds the selected account's key, and 0 (set when the box is emptied) means no
        ' account was picked. When ACCOUNT_AUTO_CASTING is True, the existence check passes
        ' because CheckAccountExistance returns 0 when Check is False.
        If sender.Tag = 0 Then
            ErrProvdr.SetError(sender, "Invalid reference of Account. Account key is empty.")
        ElseIf CheckAccountExistance(sender.text, Not ACCOUNT_AUTO_CASTING) < 0 Then
            ErrProvdr.SetError(sender, "Invalid reference of Account. Referred Account does not exist.")
        Else
            ErrProvdr.SetError(sender, "")
        End If
    End Sub

    Private Sub txt_Account_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Account.Validating
        If sender.Tag = 0 Then
            ErrProvdr.SetError(sender, "Invalid reference of Account. Account key is empty.")
        ElseIf CheckAccountExistance(sender.text, True) < 0 Then
            ErrProvdr.SetError(sender, "Invalid reference of Account. Referred Account does not exist.")
        Else
            ErrProvdr.SetError(sender, "")
        End If
    End Sub
    ''' <summary>
    ''' Returns the flx_AccList row whose Reference column equals AcName, searched from row 1
    ''' without case sensitivity, with full match and no wrap. It returns -1 when there is no match
    ''' or an error occurs, and 0 when Check is False, which callers read as found.
    ''' </summary>
    Private Function CheckAccountExistance(ByVal AcName As String, ByVal Check As Boolean) As Integer
        Dim index As Integer = -1
        If Check = False Then
            index = 0
        Else
            Try
                With flx_AccList
                    index = .FindRow(AcName, 1, .Cols("Reference").Index, False, True, False)
                End With
            Catch ex As Exception
                Exceptions(ex.Message, "CheckAccountExistance")
            End Try
        End If
        Return index
    End Function

    ''' <summary>
    ''' Compares ItemName case-insensitively against every row of flx_designList. Convert.ToString
    ''' turns an empty cell into an empty string, so blank rows do not throw.
    ''' </summary>
    Private Function CheckItemQualityExistance(ByVal ItemName As String) As Boolean
        Dim exists As Boolean = False
        Try
            With flx_designList
                For I As Integer = 1 To .Rows.Count - 1
                    If Convert.ToString(.Item(I, "ItemName")).ToUpper = ItemName.ToUpper Then
                        exists = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CheckItemQualityExistance")
        End Try
        Return exists
    End Function

    Private Sub SetAccountMiscInfo(ByVal MAccountID As Integer)
        ' The service returns a semicolon-separated record. Field 0 goes to misc header column 7,
        ' field 1 to default row 1, field 4 sets the TDS rate, field 5 goes to _SDays and default
        ' row 3, and field 8 goes to default row 2. A record of two to eight fields throws
        ' partway, after the earlier assignments, and the exception is reported.
        Dim s() As String = Services.GetAccountMiscInfo(MAccountID, _CompanyID, conn).Split(";")
        Try
            Me.Cursor = Cursors.WaitCursor
            If s.Length > 1 Then
                With flx_Misc
                    .Item(0, 7) = s(0).ToUpper : flx_Misc_Defalt(1, 1) = s(1).ToUpper
                    SetTDSPercentage(Val(s(4))) : _SDays = Int(s(5)) : flx_Misc_Defalt(3, 1) = _SDays : flx_Misc_Defalt(2, 1) = s(8)
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetAccountMiscInfo")
        Finally
            ' Brokers are loaded in Finally, so they load for the account even when parsing fails.
            LoadAccountBroker(MAccountID)
            s = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub SetTDSPercentage(ByVal TDSPerce As Double)
        Try
            With flx_AddLess
                ' A grid with only its header row has no add/less rows to update.
                If .Rows.Count <= 1 Then Exit Sub
                For I As Integer = 1 To .Rows.Count - 1
                    If Not IsNothing(.Item(I, flxALCols.TransID)) Then
                        ' Rows whose TransID is 0 or blank have not been filled from a description
                        ' and are skipped.
                        If Val(.Item(I, flxALCols.TransID)) > 0 Then
                            If .Item(I, flxALCols.Behavior).ToString.ToUpper = "tds".ToUpper Then
                                .Item(I, flxALCols.RateAmount) = TDSPerce
                                ' Each updated TDS row is recalculated and a prompt is shown, so
                                ' several TDS rows mean several prompts.
                                Call CalculateAddLessValue(I)
                                MessageBox.Show("Verify TDS Rate/Amount value.", My.Application.Info.Title & " - Check TDS Value", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SetTDSPercentage")
        End Try
    End Sub

    Private Sub txt_Bill_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Bill.Validating
        ' SetBillStyleOrder returns semicolon-separated parts, and the first two joined form the
        ' normalised bill number.
        Dim s() As String = Services.SetBillStyleOrder(txt_Bill.Text).Split(";")
        txt_Bill.Text = s.GetValue(0) & s.GetValue(1)

        If txt_Bill.Text.Length = 0 Then
            ErrProvdr.SetError(txt_Bill, "Invalid Bill Number reference." & ControlChars.NewLine & "Bill Number should be provided.")
        ElseIf Services.EntryExist("billmaster", "Bill='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_Bill.Text) & "' AND CoID=" & _CompanyID & " AND MenuType=" & _mnuType & " AND TrnasID<>" & Val(txt_Bill.Tag), conn, False) Then
            ErrProvdr.SetError(txt_Bill, "Ambiguous Bill reference detected." & ControlChars.NewLine & "A Bill, with this reference already exist.")
        Else
            ' A blank challan number defaults to the bill number.
            If txt_Challan.Text.Trim.Length = 0 Then txt_Challan.Text = txt_Bill.Text.Trim
            ErrProvdr.SetError(txt_Bill, "")
            ' The accepted bill is mirrored into the misc grid header at column 5.
            flx_Misc(0, 5) = txt_Bill.Text
        End If
    End Sub

    'CONTEXTUAL MENU EVENTS
    Private Sub RefreshALDescriptionListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshALDescriptionListToolStripMenuItem.Click
        RefreshAllData(EumRefresh.EntryType)
    End Sub

    Private Sub RecalculateWithDefaultvaluesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecalculateWithDefaultvaluesToolStripMenuItem.Click
        ' Add/less data is reloaded before the net amount is recalculated with default values.
        RefreshAllData(EumRefresh.EntryType)
        CalculateNETAmount(True)
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        ' Builds the amount format from the company's decimal count, e.g. 2 gives Space(2), whose
        ' spaces become "00", so the format is "0.00".
        Me.COMPANY_DESIMALS_FORMAT = ("0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0"))
        RefreshAllData(EumRefresh.All)
        RefreshExistedBills()
    End Sub

    Private Sub txt_Account_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Account.TextChanged, txt_MainAc.TextChanged
        ' Nothing happens while the first-run flag is set.
        If Not FirstRun_for_textChange_AccountList Then
            If sender.TextLength > 0 Then
                If Not flx_AccList.Visible Then Call ShowAccountLister(True, False)
                ' A leading comma searches column 1 with the commas removed; otherwise column 0 is
                ' searched with the text as typed. Both use partial matches. When nothing matches,
                ' the last typed character is dropped and the caret moves to the end, so the box
                ' keeps only text that matches an entry. Dropping it raises TextChanged again, and
                ' a found row is scrolled to the top.
                If Mid(sender.Text.ToString.Trim, 1, 1) = "," Then
                    flx_AccList.Row = flx_AccList.FindRow(sender.Text.ToString.Trim.Replace(",", ""), 1, 1, False, False, False)
                    If flx_AccList.Row < 0 Then
                        sender.Text = Mid(sender.Text, 1, sender.Text.Length - 1)
                        sender.SelectionStart = sender.Text.Length
                    Else
                        flx_AccList.TopRow = flx_AccList.Row
                    End If
                Else
                    flx_AccList.Row = flx_AccList.FindRow(sender.Text, 1, 0, False, False, False)
                    If flx_AccList.Row < 0 Then
                        sender.Text = Mid(sender.Text, 1, sender.Text.Length - 1)
                        sender.SelectionStart = sender.Text.Length
                    Else
                        flx_AccList.TopRow = flx_AccList.Row
                    End If
                End If
            Else
                ' Emptying the box resets Tag to 0, which validation reports as an empty account
                ' key.
                sender.tag = 0
            End If
        End If
    End Sub

    Private Sub flx_ItemList_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_designList.Leave
        ' The design lister is hidden as soon as the design grid loses focus.
        ShowDesignLister(False)
    End Sub

#End Region

End Class
