' Fills the sale return form's pick lists and grid cells from service queries: the item lister
' grid, the Add/Less description combo, the transporter and haste combos, and the account's misc
' info. Add/Less lookup is a two-step path: LoadAddLessDescriptionsToGrd fills the form-level
' AddLessDSet, and SearchAddLessDescription later queries it after CheckDuplicateALDesc passes.
' SetAccountMiscInfo copies account fields into flx_Misc and flx_Misc_Defalt and pushes the TDS
' rate into Add/Less rows through SetTDSPercentage. It then calls LoadAccountBroker from its
' Finally block. Most methods show a wait cursor and progress text, and reset both in Finally.
' Errors go to Exceptions, tagged with the method's name.
Imports C1.Win.C1FlexGrid
Imports System.ComponentModel
Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

#Region "-Variables-"
#End Region

#Region "- Grid Data Refersing -"

    ''' <summary>
    ''' Rebuilds flx_ItemList from the item master lister query, sizes and captions the known
    ''' columns, and stretches ItemName to fill the rest of the grid width.
    ''' </summary>
    Private Sub RefreshItemList()
        Dim _ItemList As New DataTable
        Dim ItmLstCollWidth As Integer = 0

#Region "- Key difinations -"
        Const ITM_Code As String = "Code"
        Const ITM_ItmName As String = "ItemName"
        Const ITM_VATPERC As String = "vatperc"
        Const ITM_SaleRate As String = "SaleRate"
        Const ITM_HSNCODE As String = "hsncode"
        Const ITM_Stock As String = "Stock"
#End Region


        Try
            ' Exit Sub sits inside the Try, so the Finally block still runs ShowProcess(False) and
            ' resets the cursor.
            If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Item List")
            Dim item As String
            ' When the editor is empty and the current row is below row 1, the previous row's
            ' desc1 becomes the filter, minus its last three characters. For example, "WIDGET-AB"
            ' (9 chars) gives Mid(...,1,6) = "WIDGET". The length > 2 test keeps Length - 3 from
            ' going below zero.
            If (flx_Entry.Row > 1 AndAlso txt_GrdEditor.Text.Trim.Length = 0 AndAlso flx_Entry.GetDataDisplay(flx_Entry.Row - 1,
                                       "desc1").Trim.Length > 2) Then
                item = Mid(flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1"), 1, flx_Entry.GetDataDisplay(flx_Entry.Row - 1, "desc1").Length - 3)
                _ItemList = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, Me.BARCODE_ENTRY, conn, False, "", "", item).Tables(0)
            Else
                _ItemList = Services.GetItemMasterForLister(_CompanyID, txtmsk_Date.Text, Me.BARCODE_ENTRY, conn, False, "", "", txt_GrdEditor.Text).Tables(0)
            End If

            pnl_ItemList.Width = 900
            With flx_ItemList
                ' The old table is detached before the new one is bound. BeginUpdate holds
                ' repainting until EndUpdate, after the column layout is set.
                .DataSource = Nothing
                .BeginUpdate()
                .DataSource = _ItemList
                ' Names are compared in upper case, so the case of the returned column names does
                ' not matter. Any column other than the six named keys is hidden. The HSN and GST
                ' cases use literals equal to the upper-cased constants.
                For cCtr As Integer = 0 To .Cols.Count - 1
                    Select Case .Cols(cCtr).Name.ToUpper
                        Case ITM_Code.ToUpper
                            .Cols(ITM_Code).Width = 100
                        Case ITM_ItmName.ToUpper
                            .Cols(ITM_ItmName).Width = 300
                        Case ITM_SaleRate.ToUpper
                            .Cols(ITM_SaleRate).Width = 80
                            .Cols(ITM_SaleRate).Format = "0.000"
                        Case "HSNCODE"
                            .Cols(ITM_HSNCODE).Caption = "HSN"
                            .Cols(ITM_HSNCODE).Width = 80
                        Case "VATPERC"
                            .Cols(ITM_VATPERC).Caption = "GST%"
                            .Cols(ITM_VATPERC).Width = 50
                        Case ITM_Stock.ToUpper
                            .Cols(ITM_Stock).Width = 80
                            .Cols(ITM_Stock).Format = "0.000"
                        Case Else
                            .Cols(cCtr).Visible = False
                    End Select
                Next
                .EndUpdate()
                ' Sums the widths of the visible columns other than ItemName, and gives ItemName
                ' the grid width minus that sum minus 20. The assignment runs on every pass, so
                ' the value left after the last column uses the full sum. Example: Code 100 +
                ' SaleRate 80 + HSN 80 + GST 50 + Stock 80 = 390. On an 880-wide grid, ItemName
                ' gets 880 - 390 - 20 = 470.
                For I As Integer = 0 To .Cols.Count - 1
                    If .Cols(I).Visible = True Then
                        If I <> .Cols(ITM_ItmName).Index Then
                            ItmLstCollWidth = ItmLstCollWidth + .Cols(I).Width
                        End If
                    End If
                    .Cols(ITM_ItmName).Width = .Width - ItmLstCollWidth - 20
                Next
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "RefreshItemList")
        Finally
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Reloads AddLessDSet and joins every ALDescptn from all its tables, upper-cased and
    ''' pipe-terminated, into the Description combo list. It also returns that string. Example: rows
    ''' "Freight" and "Disc" give "FREIGHT|DISC|".
    ''' </summary>
    Private Function LoadAddLessDescriptionsToGrd() As String
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim AddLessList As String = ""
        Try : Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Entry Types")
            ' The combo is emptied first, so if the load throws, the column is left with an empty
            ' list rather than the previous one.
            flx_AddLess.Cols(flxALCols.Description).ComboList = ""
            AddLessDSet.Clear()

            AddLessDSet = Services.GetAddLessDescriptionInfo(_CompanyID, False, conn)
            For Each dt In AddLessDSet.Tables
                If dt.Rows.Count > 0 Then
                    For Each dr In dt.Rows
                        AddLessList = AddLessList & dr("ALDescptn").ToString.ToUpper & "|"
                    Next
                Else
                End If
            Next
            flx_AddLess.Cols(flxALCols.Description).ComboList = AddLessList
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAddLessDescriptionsToGrd")
        Finally
            dt.Dispose()
            dr = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return AddLessList
    End Function

#End Region

    ''' <summary>
    ''' Splits the broker service result on ';' and writes the second field, upper-cased, into cell
    ''' (0,1) of flx_Misc_Defalt. With fewer than two fields nothing is written. The service call
    ''' sits before the Try, so a failure there is not caught by this handler.
    ''' </summary>
    Private Sub LoadAccountBroker(ByVal AccTransID As Integer)
        Dim MiscInfo() As String = Services.GetBrokerOfAnAccount(AccTransID, conn).Split(";"c)
        Try
            If MiscInfo.Length > 1 Then
                With flx_Misc_Defalt
                    .Item(0, 1) = MiscInfo(1).ToUpper
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "LoadAccountBroker")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the Add/Less loader, but for transporter names. The list starts with "|"
    ''' rather than empty, and names are not upper-cased. Example: names A and B give "|A|B|".
    ''' </summary>
    Private Function LoadTransporterToGrd() As String
        Dim Ds As New DataSet
        Dim TrnsList As String = "|"
        Dim dt As New DataTable
        Dim dr As DataRow
        ' StyleNew gives the single cell (0,7) its own style, so this combo list applies only
        ' there. That is the cell SetAccountMiscInfo fills with the account's transporter.
        Dim cellRange As CellRange = flx_Misc.GetCellRange(0, 7)
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Refreshing Transporters")
            cellRange.StyleNew.ComboList = ""
            Ds = Services.GetTransporterMaster(conn)
            For Each dt In Ds.Tables
                If dt.Rows.Count > 0 Then
                    For Each dr In dt.Rows()
                        ' DoEvents lets the form process pending messages on each row while a long
                        ' list is built. Other UI events can therefore run mid-loop.
                        System.Windows.Forms.Application.DoEvents()
                        TrnsList = TrnsList & dr("TrnsName") & "|"
                    Next
                Else
                End If
            Next
            cellRange.StyleNew.ComboList = TrnsList
        Catch ex As Exception
            Exceptions(ex.Message, "LoadTransporterToGrd")
        Finally
            Ds.Dispose()
            dt.Dispose()
            dr = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return TrnsList
    End Function

    ''' <summary>
    ''' Builds the pipe-terminated haste description list into the combo of cell (1,1) of
    ''' flx_Misc_Defalt, unmodified in case, and returns it.
    ''' </summary>
    Private Function LoadHasteToGrd() As String
        Dim Ds As New DataSet
        Dim HasteList As String = ""
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim cellRange As CellRange = flx_Misc_Defalt.GetCellRange(1, 1)
        Try
            Me.Cursor = Cursors.WaitCursor

            ShowProcess(True, "Refreshing Haste")
            cellRange.StyleNew.ComboList = ""
            Me.Cursor = Cursors.WaitCursor
            Ds = Services.GetHaste(conn)
            For Each dt In Ds.Tables
                If dt.Rows.Count > 0 Then
                    For Each dr In dt.Rows()
                        HasteList = HasteList & dr("HasteDesc") & "|"
                    Next
                Else
                End If
            Next
            cellRange.StyleNew.ComboList = HasteList
        Catch ex As Exception
            Exceptions(ex.Message, "LoadHasteToGrd")
        Finally
            Ds.Dispose()
            dt.Dispose()
            dr = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return HasteList
    End Function

    ''' <summary>
    ''' Scans the Add/Less data rows (from 1, past the header) for the description,
    ''' case-insensitively. Empty cells are skipped, and so is mRow itself, so a row's own value
    ''' never counts as a duplicate. It warns and stops at the first match, returning True.
    ''' </summary>
    Private Function CheckDuplicateALDesc(ByVal mDescription As String, ByVal mRow As Integer) As Boolean
        Dim CheckDuplicate As Boolean = False
        Try : Me.Cursor = Cursors.WaitCursor
            With flx_AddLess
                For I As Integer = 1 To .Rows.Count - 1
                    If Not IsNothing(.Item(I, flxALCols.Description)) Then
                        If I <> mRow AndAlso .Item(I, flxALCols.Description).ToString.ToUpper = mDescription.ToUpper Then
                            CheckDuplicate = True
                            MsgBox((mDescription.ToUpper & " has alredy referred. You can not add it again."), MsgBoxStyle.Information, My.Application.Info.Title)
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
        Return CheckDuplicate
    End Function

    Private Sub SearchAddLessDescription(ByVal ALDescription As String, ByVal mRow As Integer)
        Dim foundRows() As DataRow
        Dim AddLessDs As New DataSet
        Dim AddLessList As String = ""
        Dim dt As DataTable = Nothing
        Dim dr As DataRow

        ' A duplicate clears the entered cell and leaves before any style is created or the cursor
        ' changes.
        If CheckDuplicateALDesc(ALDescription, mRow) = True Then ClearCellData(flx_AddLess, mRow, flxALCols.Description) : Exit Sub

        ' Named styles are fetched later with .Styles("Editable") and .Styles("NonEditable").
        ' Editable is white, NonEditable uses the form's _bckColor background.
        Dim NonEditableStyle As CellStyle = flx_AddLess.Styles.Add("NonEditable")
        With NonEditableStyle
            .BackColor = _bckColor
            .ForeColor = Color.Black
        End With
        Dim EditableStyle As CellStyle = flx_AddLess.Styles.Add("Editable")
        With EditableStyle
            .BackColor = Color.White
            .ForeColor = Color.Black
        End With

        Try : Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Searching AL Descrptn....")

            ' Single quotes are doubled so a description such as O'BRIEN still forms a valid
            ' DataTable.Select literal. Only the first table of AddLessDSet is searched.
            foundRows = AddLessDSet.Tables(0).Select("ALDescptn='" & Replace(ALDescription, "'", "''") & "'")

            If foundRows.Length > 0 Then
                With flx_AddLess
                    ' The row is filled only when ValidateGSTAddLessType accepts the behavior for
                    ' this company and the account key in txt_Account.Tag. Otherwise the row is
                    ' left as it was, and this method shows no message.
                    If _ComnFunc.ValidateGSTAddLessType(DirectCast(foundRows(0), DataRow)("ALBehavior"), _CompanyID, Val(txt_Account.Tag), conn) = True Then
                        .Item(mRow, flxALCols.TransID) = foundRows(0)("TrnasID")
                        .Item(mRow, flxALCols.Description) = foundRows(0)("ALDescptn")
                        .Item(mRow, flxALCols.Behavior) = foundRows(0)("ALBehavior")
                        .Item(mRow, flxALCols.Expression) = foundRows(0)("ALFormula")
                        .Item(mRow, flxALCols.SourceVal) = foundRows(0)("ALSourceVal")
                        ' ALFormula is split on ';'. A first segment equal to "OnAmount" in any
                        ' case gives the OnAmount cell the editable style; anything else gives it
                        ' the non-editable style.
                        Dim FORMULA() As String = foundRows(0)("ALFormula").ToString.Split(";"c)
                        Dim crg As CellRange
                        If FORMULA(0).ToUpper = "OnAmount".ToUpper Then
                            crg = .GetCellRange(mRow, flxALCols.OnAmount)
                            crg.Style = .Styles("Editable")
                        Else
                            crg = .GetCellRange(mRow, flxALCols.OnAmount)
                            crg.Style = .Styles("NonEditable")
                        End If
                        ' Rate precedence: TDS behavior takes _TDSPercentage; otherwise a
                        ' description containing "DISC" takes _DISC_PERC; otherwise the master
                        ' RateAmount is used only if the row's rate is 0, so a rate already typed
                        ' is kept. Example: "CASH DISC" gets _DISC_PERC.
                        If foundRows(0)("ALBehavior").ToString.ToUpper = "TDS".ToUpper Then
                            .Item(mRow, flxALCols.RateAmount) = _TDSPercentage
                        ElseIf ALDescription.ToUpper.Contains("DISC") Then
                            .Item(mRow, flxALCols.RateAmount) = _DISC_PERC
                        Else
                            If Val(.Item(mRow, flxALCols.RateAmount)) = 0 Then
                                .Item(mRow, flxALCols.RateAmount) = foundRows(0)("RateAmount")
                            End If
                        End If
                        .Item(mRow, flxALCols.Remarks) = foundRows(0)("ALRemark")
                        .Item(mRow, flxALCols.ACTransID) = foundRows(0)("AcTrnasID")
                        .Item(mRow, flxALCols.Kind) = foundRows(0)("ALOutput")
                        ' The PostInAC checkbox follows ALAcPosting = "1" in both branches. TDS
                        ' rows always get the non-editable style; other rows are editable only
                        ' when posting is on.
                        crg = .GetCellRange(mRow, flxALCols.PostInAC)
                        If foundRows(0)("ALBehavior").ToString.ToUpper <> "TDS".ToUpper Then
                            If foundRows(0)("ALAcPosting") = "1" Then
                                crg.Style = .Styles("Editable")
                                crg.Checkbox = CheckEnum.Checked
                            Else
                                crg.Style = .Styles("NonEditable")
                                crg.Checkbox = CheckEnum.None
                            End If
                        Else
                            crg.Style = .Styles("NonEditable")
                            If foundRows(0)("ALAcPosting") = "1" Then
                                crg.Checkbox = CheckEnum.Checked
                            Else
                                crg.Checkbox = CheckEnum.None
                            End If
                        End If
                        crg = .GetCellRange(mRow, flxALCols.OutPut)
                        crg.Style = .Styles("NonEditable")
                        ' When the RCM box is ticked, behaviors whose text contains "GST"
                        ' (case-sensitive) get CalWithBill 0 instead of the master
                        ' ALCalWithBillAmt.
                        If (RcmCheckBox.Checked = True) Then
                            If foundRows(0)("ALBehavior").ToString.Contains("GST") Then

                                .Item(mRow, flxALCols.CalWithBill) = 0
                            Else
                                .Item(mRow, flxALCols.CalWithBill) = foundRows(0)("ALCalWithBillAmt")
                            End If
                        Else
                            .Item(mRow, flxALCols.CalWithBill) = foundRows(0)("ALCalWithBillAmt")
                        End If

                        ' Styles the whole ALAmount column as non-editable, not just this row.
                        .Cols(flxALCols.ALAmount).Style = .Styles("NonEditable")
                        crg = Nothing
                        FORMULA = Nothing
                    End If
                End With
            Else
                MessageBox.Show("Referred Add/Less Description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "SearchAddLessDescription")
        Finally
            foundRows = Nothing
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Tag holds the account key, and 0 shows the error icon. e.Cancel is never set, so focus can
    ''' still leave the box. Tag is compared through late binding on the Object sender.
    ''' </summary>
    Private Sub txt_MainAc_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_MainAc.Validating
        If sender.Tag = 0 Then
            ErrProvdr.SetError(sender, "Invalid reference of Account. Account key is empty.")
        Else
            ErrProvdr.SetError(sender, "")
        End If
    End Sub


    ''' <summary>
    ''' Same check for txt_Account, whose Tag is also the account key passed to
    ''' ValidateGSTAddLessType.
    ''' </summary>
    Private Sub txt_Account_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Account.Validating
        If sender.Tag = 0 Then
            ErrProvdr.SetError(sender, "Invalid reference of Account. Account key is empty.")
        Else
            ErrProvdr.SetError(sender, "")
        End If
    End Sub

    ''' <summary>
    ''' Case-insensitive match on the ItemName column of the item lister rows, from row 1.
    ''' Convert.ToString turns an empty cell into "" so it compares without throwing.
    ''' </summary>
    Private Function CheckItemQualityExistance(ByVal ItemName As String) As Boolean
        Dim Exist As Boolean = False
        Try
            With flx_ItemList
                For I As Integer = 1 To .Rows.Count - 1
                    If Convert.ToString(.Item(I, "ItemName")).ToUpper = ItemName.ToUpper Then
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
    ''' Fields are read by position after splitting on ';': 0 is the transporter, 1 the broker, 4
    ''' the TDS rate, 5 the credit days and 8 the remarks. Only Length &gt; 1 is checked. A shorter
    ''' result raises an index error into Catch after the earlier cells are already written.
    ''' </summary>
    Private Sub SetAccountMiscInfo(ByVal MAccountID As Integer)
        Dim MiscInfo() As String = Services.GetAccountMiscInfo(MAccountID, _CompanyID, conn).Split(";"c)
        Try
            Me.Cursor = Cursors.WaitCursor
            If MiscInfo.Length > 1 Then
                With flx_Misc
                    .Item(0, 7) = MiscInfo(0).ToUpper ' Trns
                    flx_Misc_Defalt.Item(1, 1) = MiscInfo(1).ToUpper ' Broker
                    SetTDSPercentage(Val(MiscInfo(4))) ' TDS Perce
                    ' Int rounds the credit-days text down, e.g. "30.5" gives 30. The value is
                    ' kept in _SDays and shown in cell (3,1).
                    _SDays = Int((MiscInfo(5))) ' Credit Days
                    flx_Misc_Defalt.Item(3, 1) = _SDays ' Credit Days
                    flx_Misc_Defalt.Item(2, 1) = MiscInfo(8) ' Remarks
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SetAccountMiscInfo")
        Finally
            ' Runs in Finally, so the broker lookup happens even when the misc info step failed.
            ' It writes to cell (0,1) when the broker service returns two or more fields.
            LoadAccountBroker(MAccountID)
            MiscInfo = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' For each Add/Less row with a TransID above 0 and behavior "TDS" (any case), this sets the
    ''' rate, recalculates through CalculateAddLessValue, and shows a verify message. The message
    ''' therefore appears once per TDS row.
    ''' </summary>
    Private Sub SetTDSPercentage(ByVal TDSPerce As Double)
        Try

            With flx_AddLess
                If .Rows.Count > 1 Then
                    For I As Integer = 1 To .Rows.Count - 1
                        If Not IsNothing(.Item(I, flxALCols.TransID)) Then
                            If Val(.Item(I, flxALCols.TransID)) > 0 Then
                                If .Item(I, flxALCols.Behavior).ToString.ToUpper = "tds".ToUpper Then
                                    .Item(I, flxALCols.RateAmount) = TDSPerce
                                    CalculateAddLessValue(I)
                                    MessageBox.Show("Verify TDS Rate/Amount value.", My.Application.Info.Title + " - Check TDS Value", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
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


#Region "-Properties-"


#End Region

#Region "-Events-"

#End Region

End Class
