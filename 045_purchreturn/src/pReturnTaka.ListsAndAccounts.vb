' Fills drop-down lists in the misc grids from transporter and haste datasets, copies add/less
' master entries into the add/less grid, and handles the account, main account and bill boxes of
' the purchase return form. Typing the first character of an account opens a lister. For a new
' entry, the picked account then feeds SetAccountMiscInfo, which writes default grid cells, pushes
' its TDS rate into TDS rows through SetTDSPercentage and then loads the broker. Add/less lookups
' reject a description already used on another row before copying master fields. The form-level
' _TDSPercentage and _SDays values are shared between the account handlers and the add/less
' lookup.
Imports RaldaDor
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports accountLister
Partial Public Class pReturnTaka
    Inherits System.Windows.Forms.Form



    ''==========================================================================================================
    ' Local Declaration


    '============Menu Specific Declaration


    Private Function LoadTransporterToGrd() As String

        Dim TemComboList As String = ""
        Dim ds As New DataSet
        Dim dTable As New DataTable
        Dim dRow As DataRow
        ' The range is the single cell (0,7) of flx_Misc; giving its style a ComboList turns that
        ' cell into a drop-down.
        Dim CellStyleRange As CellRange = flx_Misc.GetCellRange(0, 7)
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Transporters")
            ' The list is cleared before the service call, so if loading fails the cell ends with
            ' no choices rather than the previous ones.
            CellStyleRange.StyleNew.ComboList = ""

            ds = Services.GetTransporterMaster(conn)
            For Each dTable In ds.Tables
                If dTable.Rows.Count > 0 Then
                    For Each dRow In dTable.Rows
                        ' Lets the form process pending window messages while a long list is
                        ' built.
                        Application.DoEvents()
                        ' Builds a pipe-separated list with a trailing pipe, e.g. transporters A
                        ' and B give "A|B|".
                        TemComboList = TemComboList & dRow.Item("TrnsName") & "|"
                    Next
                Else

                End If
            Next
            CellStyleRange.StyleNew.ComboList = TemComboList

        Catch ex As Exception
            Exceptions(ex.Message, "LoadTransporterToGrd")
        Finally
            ds.Dispose()

            dTable.Dispose()
            dRow = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        ' The same string is returned; after an exception it is whatever was built before the
        ' failure, or empty.
        Return TemComboList
    End Function

    Private Function LoadHasteToGrd() As String

        Dim TemComboList As String = ""
        Dim ds As New DataSet
        Dim dTable As New DataTable
        Dim dRow As DataRow
        ' Same pattern as LoadTransporterToGrd, but it targets cell (1,1) of flx_Misc_Defalt and
        ' reads the HasteDesc column.
        Dim CellStyleRange As CellRange = flx_Misc_Defalt.GetCellRange(1, 1)
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Haste")
            CellStyleRange.StyleNew.ComboList = ""
            Me.Cursor = Cursors.WaitCursor
            ds = Services.GetHaste(conn)
            For Each dTable In ds.Tables
                If dTable.Rows.Count > 0 Then
                    For Each dRow In dTable.Rows
                        TemComboList = TemComboList & dRow.Item("HasteDesc") & "|"
                    Next
                Else

                End If
            Next
            CellStyleRange.StyleNew.ComboList = TemComboList

        Catch ex As Exception
            Exceptions(ex.Message, "LoadHasteToGrd")
        Finally
            ds.Dispose()

            dTable.Dispose()
            dRow = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return TemComboList
    End Function

    ''' <summary>
    ''' Scans data rows from 1 upward, skips empty description cells and the row being edited, and
    ''' compares case-insensitively. For example, "Freight" on row 2 makes "FREIGHT" typed on row 4
    ''' return True and show the message once.
    ''' </summary>
    Private Function CheckDuplicateALDesc(ByVal mDescription As String, ByVal mRow As Integer) As Boolean
        Dim Exist As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                Dim LCount As Integer = 0

                For LCount = 1 To .Rows.Count - 1
                    If Not IsNothing(.Item(LCount, flxALCols.Description)) Then
                        If LCount <> mRow AndAlso .Item(LCount, flxALCols.Description).ToString.ToUpper = mDescription.ToUpper Then
                            Exist = True
                            MsgBox(mDescription.ToUpper & " has alredy referred. You can not add it again.", MsgBoxStyle.Information, My.Application.Info.Title)
                            Exit For
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "CheckDuplicateALDesc")
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return Exist
    End Function

    Private Sub SearchAddLessDescription(ByVal ALDescription As String, ByVal mRow As Integer)

        ' A duplicate clears the description just typed and nothing else is filled in.
        If CheckDuplicateALDesc(ALDescription, mRow) Then
            ClearCellData(flx_AddLess, mRow, flxALCols.Description)
            Exit Sub
        End If

        Dim rsAL As DataRow()
        Dim ds As New DataSet, TemComboList As String = ""
        Dim dTable As DataTable = Nothing


        ' Defines the two named styles that the code below looks up by name; NonEditable uses the
        ' form's _bckColor background.
        Dim cstyleRow As C1.Win.C1FlexGrid.CellStyle = Me.flx_AddLess.Styles.Add("NonEditable")
        cstyleRow.BackColor = _bckColor
        cstyleRow.ForeColor = Color.Black

        Dim cstyleRow_1 As C1.Win.C1FlexGrid.CellStyle = Me.flx_AddLess.Styles.Add("Editable")
        cstyleRow_1.BackColor = Color.White
        cstyleRow_1.ForeColor = Color.Black


        Try

            Me.Cursor = Cursors.WaitCursor

            ShowProcess(True, "Searching AL Descrptn....")

            ' Single quotes are doubled so that a description containing an apostrophe still forms
            ' a valid filter expression; only the first matching master row is used.
            rsAL = AddLessDSet.Tables(0).Select("ALDescptn='" & Replace(ALDescription, "'", "''") & "'")
            If rsAL.Length > 0 Then
                With flx_AddLess

                    .Item(mRow, flxALCols.TransID) = rsAL(0).Item("TrnasID")
                    .Item(mRow, flxALCols.Description) = rsAL(0).Item("ALDescptn")
                    .Item(mRow, flxALCols.Behavior) = rsAL(0).Item("ALBehavior")
                    .Item(mRow, flxALCols.Expression) = rsAL(0).Item("ALFormula")
                    .Item(mRow, flxALCols.SourceVal) = rsAL(0).Item("ALSourceVal")

                    Dim CellRange As CellRange

                    ' ALFormula is semicolon-separated. Only its first token decides the OnAmount
                    ' cell's style, e.g. "onamount;..." gives the Editable style and anything else
                    ' gives NonEditable.
                    Dim Expression() As String = rsAL(0).Item("ALFormula").ToString.Split(";")

                    If Expression(0).ToUpper = "OnAmount".ToUpper Then
                        CellRange = .GetCellRange(mRow, flxALCols.OnAmount)
                        CellRange.Style = .Styles("Editable")
                    Else
                        CellRange = .GetCellRange(mRow, flxALCols.OnAmount)
                        CellRange.Style = .Styles("NonEditable")
                    End If

                    ' TDS rows take the rate held for the selected account, and all other rows
                    ' take the master's RateAmount.
                    If rsAL(0).Item("ALBehavior").ToString.ToUpper = "TDS".ToUpper Then
                        .Item(mRow, flxALCols.RateAmount) = _TDSPercentage
                    Else
                        .Item(mRow, flxALCols.RateAmount) = rsAL(0).Item("RateAmount")
                    End If

                    .Item(mRow, flxALCols.Remarks) = rsAL(0).Item("ALRemark")
                    .Item(mRow, flxALCols.ACTransID) = rsAL(0).Item("AcTrnasID")
                    .Item(mRow, flxALCols.Kind) = rsAL(0).Item("ALOutput")

                    ' For non-TDS rows, ALAcPosting "1" both checks the PostInAC box and gives it
                    ' the Editable style. TDS rows always get NonEditable, though their checkbox
                    ' still follows ALAcPosting.
                    CellRange = .GetCellRange(mRow, flxALCols.PostInAC)
                    If rsAL(0).Item("ALBehavior").ToString.ToUpper <> "TDS".ToUpper Then
                        If rsAL(0).Item("ALAcPosting") = "1" Then
                            CellRange.Style = .Styles("Editable")
                            CellRange.Checkbox = C1.Win.C1FlexGrid.CheckEnum.Checked
                        Else
                            CellRange.Style = .Styles("NonEditable")
                            CellRange.Checkbox = C1.Win.C1FlexGrid.CheckEnum.None
                        End If
                    Else
                        CellRange.Style = .Styles("NonEditable")
                        If rsAL(0).Item("ALAcPosting") = "1" Then
                            CellRange.Checkbox = C1.Win.C1FlexGrid.CheckEnum.Checked
                        Else
                            CellRange.Checkbox = C1.Win.C1FlexGrid.CheckEnum.None
                        End If
                    End If


                    CellRange = .GetCellRange(mRow, flxALCols.OutPut)
                    CellRange.Style = .Styles("NonEditable")

                    .Item(mRow, flxALCols.CalWithBill) = rsAL(0).Item("ALCalWithBillAmt")

                    ' Styles the whole ALAmount column, not just this row.
                    .Cols(flxALCols.ALAmount).Style = .Styles("NonEditable")


                    CellRange = Nothing
                End With

            Else
                ' With no match, the row keeps the typed description and none of the other cells
                ' change.
                MessageBox.Show("Referred Add/Less Description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "SearchAddLessDescription")
        Finally
            rsAL = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' A Tag of 0 means no account was picked from the lister. The handler only sets or clears the
    ''' error icon and leaves e.Cancel untouched, so focus can still move on.
    ''' </summary>
    Private Sub txt_MainAc_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If sender.Tag = 0 Then
            ErrProvdr.SetError(sender, "Invalid reference of Account. Account key is empty.")
        Else
            ErrProvdr.SetError(sender, "")
        End If
    End Sub
    Private Sub txt_Account_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If sender.Tag = 0 Then
            ErrProvdr.SetError(sender, "Invalid reference of Account. Account key is empty.")
        Else
            ErrProvdr.SetError(sender, "")
        End If
    End Sub

    ''' <summary>
    ''' Case-insensitive search of the ItemName column over data rows, stopping at the first match.
    ''' Unlike CheckDuplicateALDesc, it shows no message.
    ''' </summary>
    Private Function CheckItemQualityExistance(ByVal ItemName As String) As Boolean

        Dim Exist As Boolean = False
        Try

            With flx_ItemList
                Dim LCount As Integer

                For LCount = 1 To .Rows.Count - 1
                    If Not IsNothing(.Item(LCount, "ItemName")) AndAlso .Item(LCount, "ItemName").ToString.ToUpper = ItemName.ToUpper Then
                        Exist = True
                        Exit For
                    End If
                Next
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "CheckItemQualityExistance")
        End Try
        Return Exist
    End Function


    ''' <summary>
    ''' GetAccountMiscInfo returns one semicolon-separated string, read by position. Field 0 goes to
    ''' the transporter cell, 1 to the haste cell, 4 is the TDS rate, 5 the days value, and 8 the
    ''' credit days.
    ''' </summary>
    Private Sub SetAccountMiscInfo(ByVal MAccountID As Integer)


        Dim PPrice() As String = Services.GetAccountMiscInfo(MAccountID, _CompanyID, conn).Split(";")
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The guard checks for only two fields. If the string is shorter than nine fields,
            ' reading index 4, 5 or 8 throws after the earlier cells have already been written,
            ' and control passes to the handler.
            If PPrice.Length > 1 Then
                With flx_Misc
                    .Item(0, 7) = PPrice(0).ToUpper


                End With
                flx_Misc_Defalt.Item(1, 1) = PPrice(1).ToUpper


                ' Pushes the account's TDS rate into any TDS rows already in the add/less grid
                ' before the days values are set.
                SetTDSPercentage(Val(PPrice(4)))
                _SDays = Int(PPrice(5))
                flx_Misc_Defalt.Item(3, 1) = _SDays
                flx_Misc_Defalt.Item(2, 1) = PPrice(8) 'credit days

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetAccountMiscInfo")
        Finally
            ' The broker is loaded in Finally, so it runs even when parsing the misc string fails.
            Call LoadAccountBroker(MAccountID)
            PPrice = Nothing
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Touches only rows whose TransID is above zero and whose behavior is TDS. Each such row gets
    ''' the new rate, is recalculated and triggers its own warning message, so two TDS rows give two
    ''' messages.
    ''' </summary>
    Private Sub SetTDSPercentage(ByVal TDSPerce As Double)
        Try
            With Me.flx_AddLess
                If .Rows.Count > 1 Then
                    For LCount As Integer = 1 To .Rows.Count - 1
                        If Not (IsNothing(.Item(LCount, flxALCols.TransID))) Then
                            If Val(.Item(LCount, flxALCols.TransID)) > 0 Then
                                If .Item(LCount, flxALCols.Behavior).ToString.ToUpper = "tds".ToUpper Then
                                    .Item(LCount, flxALCols.RateAmount) = TDSPerce
                                    CalculateAddLessValue(LCount)
                                    MessageBox.Show("Verify TDS Rate/Amount value.", My.Application.Info.Title & " - Check TDS Value", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                                End If
                            End If
                        End If
                    Next
                End If
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "SetTDSPercentage")
        Finally

        End Try

    End Sub


    ''' <summary>
    ''' SetBillStyleOrder returns two semicolon-separated parts, which are joined back into the box
    ''' before checking.
    ''' </summary>
    Private Sub txt_Bill_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs)
        Dim NewParams() As String = Services.SetBillStyleOrder(txt_Bill.Text).Split(";")

        txt_Bill.Text = NewParams(0) & NewParams(1)
        If txt_Bill.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_Bill, "Invalid Challan reference." & vbCrLf & "Challan should be provided.")
        ElseIf Services.EntryExist("billmaster", "Bill='" & MySqlHelper.EscapeString(txt_Bill.Text) & "' AND CoID=" & _CompanyID & " AND MenuType=" & _mnuType & " AND TrnasID<>" & Val(txt_Bill.Tag), Nothing, False) <> 0 Then
            ErrProvdr.SetError(txt_Bill, "Ambiguous Challan reference detected." & vbCrLf & "A Challan, with this reference already exist.")
        Else
            ErrProvdr.SetError(txt_Bill, "")

        End If
    End Sub

    Private Sub RefreshALDescriptionListToolStripMenuItem_Click(sender As Object, e As System.EventArgs)
        Call RefreshAllData(EumRefresh.EntryType)
    End Sub

    ''' <summary>
    ''' Reloads the entry-type data first, so the net amount is recalculated from fresh defaults.
    ''' </summary>
    Private Sub RecalculateWithDefaultvaluesToolStripMenuItem_Click(sender As Object, e As System.EventArgs)
        Call RefreshAllData(EumRefresh.EntryType)
        CalculateNETAmount(True)
    End Sub
    Private Sub btn_Refresh_Click(sender As System.Object, e As System.EventArgs)
        ' Builds a format of "0." followed by one zero per company decimal, e.g. 2 decimals give
        ' "0.00".
        COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")

        RefreshAllData(EumRefresh.All)
        RefreshExistedBills()

    End Sub
    Private Sub txt_Account_TextChanged(sender As System.Object, e As System.EventArgs)
        Dim dt As New DataTable
        Try
            ' Clearing the box also resets the account-derived TDS rate and days, so stale values
            ' are not applied to the next account.
            If txt_Account.Text.Length = 0 Then
                txt_Account.Tag = 0
                _TDSPercentage = 0
                _SDays = 0
            ElseIf txt_Account.Text.Length = 1 Then

                ' The lister fires only when the text is exactly one character long. Setting Text
                ' to the chosen account name below raises this event again, but with a longer text
                ' nothing more happens. The main account's Tag is passed along with the typed
                ' character.
                dt = (New listerfrm).LoadLister(Me.MdiParent, 0, txt_Account.Text, "0", _CompanyID, conn, 0, Val(txt_MainAc.Tag))

                If dt.Rows.Count > 0 Then
                    txt_Account.Tag = dt.Rows(0).Item("TrnasID")
                    txt_Account.Text = dt.Rows(0).Item("Account")
                    ' Focus skips the voucher box when it is read-only and goes straight to the
                    ' bill.
                    If txt_VucherNo.ReadOnly Then
                        txt_Bill.Focus()
                    Else
                        txt_VucherNo.Focus()
                    End If

                    ' Defaults are pulled only for new entries, so editing an existing voucher
                    ' keeps its saved values. SetAccountMiscInfo then overwrites _SDays from the
                    ' misc info string.
                    If EditMode = False Then
                        _TDSPercentage = Val(dt.Rows(0).Item("TDSPER"))
                        _SDays = Val(dt.Rows(0).Item("SDAYS"))
                        flx_Misc_Defalt.Item(4, 1) = dt.Rows(0).Item("Account")
                        If ALLOW_DESPATCH_DETAILS Then flx_Misc.Item(1, 7) = dt.Rows(0).Item("CityName")
                        Call SetAccountMiscInfo(txt_Account.Tag)
                    End If
                Else
                    txt_Account.Tag = 0
                End If

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            dt.Dispose()
        End Try
    End Sub
    Private Sub txt_MainAc_TextChanged(sender As System.Object, e As System.EventArgs)
        Dim dt As New DataTable
        Try
            If txt_MainAc.Text.Length = 0 Then
                txt_MainAc.Tag = 0

            ElseIf txt_MainAc.Text.Length = 1 Then
                ' Mirrors the account lister, passing the selected account's Tag instead.
                dt = (New listerfrm).LoadLister(Me.MdiParent, 0, txt_MainAc.Text, "0", _CompanyID, conn, 0, Val(txt_Account.Tag))

                If dt.Rows.Count > 0 Then
                    txt_MainAc.Tag = dt.Rows(0).Item("TrnasID")
                    txt_MainAc.Text = dt.Rows(0).Item("Account")
                    ' The chosen main account is kept in the form-level fields and shown in the
                    ' window title.
                    _mnuMasterAcID = txt_MainAc.Tag
                    _mnuAccountName = txt_MainAc.Text
                    If EditMode = False Then
                        Me.Text = "New Sale Entry of " & txt_MainAc.Text & " [Voucher " & txt_VucherNo.Text & "]"
                    Else
                        Me.Text = "Sale Entry Edit of Voucher [" & txt_VucherNo.Text & "]"
                    End If

                    txt_Account.Focus()

                Else
                    txt_MainAc.Tag = 0
                End If

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            dt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Hides the item lister whenever the item grid loses focus.
    ''' </summary>
    Private Sub flx_ItemList_Leave(sender As Object, e As System.EventArgs)
        ShowItemLister(False)

    End Sub

End Class
