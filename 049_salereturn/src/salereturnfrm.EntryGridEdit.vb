' Handles the sale return entry grid's editing and navigation. SetItemCodeList and GetColCmbList
' build pipe-separated combo lists, and SetGrdColDataType sets column types, formats and alignment
' from type names. BeforeEdit decides which cells may be edited and records the row's Rate, which
' AfterEdit compares against after the edit. AfterEdit fills the row from the item group lister,
' the party lister or the sublist quantity functions, then moves to the next cell or row. Every
' AfterEdit ends by renumbering rows and recalculating formulas, totals and the net amount.
' BARCODE_ENTRY switches both the editing rules and the navigation path.
Imports GARRETRA.Common.comfunc
Imports GARRETRA.Listers
Imports GARRETRA.Options
Imports GARRETRA.Printing
Imports GARRETRA.Masters
Imports GARRETRA.Enums
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Printing.CrystalReport
Imports GARRETRA.Listers.Product
Imports GARRETRA.Users.Enums
Imports GARRETRA.Options.Enums
Imports GARRETRA.Options.Interfaces.Flex


Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads every ITEMMASTER code, in code order, into the ITCODE column's combo list, for example
    ''' codes A1 and B2 give "|A1|B2"; nothing happens when the grid has no ITCODE column.
    ''' </summary>
    Private Sub SetItemCodeList()
        Dim listStr As String = "|"
        Dim dt As New DataTable
        With flx_Entry
            Try
                If FindColumn("ITCODE") >= 0 Then
                    dt = Services.ExecuteQuery("SELECT ITCODE FROM ITEMMASTER ORDER BY ITCODE;", conn).Tables(0)
                    For Each row As DataRow In dt.Rows
                        listStr = listStr & row("ITCODE") & "|"
                    Next
                    ' Drops the trailing pipe; with no item codes the list "|" becomes an empty
                    ' string.
                    listStr = Mid(listStr, 1, listStr.Length - 1)
                    .Cols("ITCODE").ComboList = listStr
                End If
            Catch ex As Exception
                Exceptions(ex.Message, "SetItemCodeList")
            Finally
                ' Runs on success and on failure, so the query's table is always disposed.
                dt.Dispose()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Returns the field's combo values for this menu type with a leading and trailing pipe, for
    ''' example "|X|Y|"; if the lookup throws, the error is reported and the partly built list (at
    ''' least "|") is still returned.
    ''' </summary>
    Private Function GetColCmbList(ByVal pfldName As String) As String
        Dim listStr As String = "|"
        Try
            For Each row As DataRow In Services.GetColComboList("btrans", pfldName, conn, _mnuType).Rows
                listStr = listStr & row(pfldName).ToString() & "|"
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetColCmbList")
        End Try
        Return listStr
    End Function

    ''' <summary>
    ''' Matches column names ignoring case and surrounding spaces; callers use it to write to
    ''' optional columns only when the grid has them.
    ''' </summary>
    Private Function SearchColumns(ByVal fldName As String) As Boolean
        Dim funcret As Boolean = False
        For Cols As Integer = 0 To flx_Entry.Cols.Count - 1
            If flx_Entry.Cols(Cols).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                funcret = True
                Exit For
            End If
        Next
        Return funcret
    End Function

    ''' <summary>
    ''' Only the first three letters of the type name count: "int…" becomes Int32 with format "0",
    ''' "dou…" becomes Double with pDecimals zeros (2 gives "0.00"), "tin…" becomes a centred
    ''' Boolean, and anything else becomes left-aligned text.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(System.Int32)
                    .Cols(mCol).Format = "0"
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(System.Double)
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter
                Case "tin".ToUpper
                    .Cols(mCol).DataType = GetType(System.Boolean)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).DataType = GetType(System.String)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Keeps the totals grid's column the same width as the resized entry column; this relies on
    ''' both grids using the same column indices.
    ''' </summary>
    Private Sub flx_Entry_AfterResizeColumn(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterResizeColumn
        Try
            flx_ETotals.Cols.Item(e.Col).Width = flx_Entry.Cols.Item(e.Col).Width
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the cursor on desc1 in normal entry, or on itcode in barcode entry, falling back to
    ''' column 1 when there is no itcode column.
    ''' </summary>
    Private Sub FocusToColumn()
        With flx_Entry
            .Select()
            .Focus()
            If BARCODE_ENTRY = False Then
                .Col = FindColumn("desc1")
            Else
                .Col = IIf(FindColumn("itcode") < 0, 1, FindColumn("itcode"))
            End If
        End With
    End Sub

    Private Sub flx_Entry_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.BeforeEdit
        Try
            ' Row 0 is the header row, so it gets no edit rules.
            If e.Row = 0 Then Exit Sub
            With flx_Entry
                ' Saves the Rate before editing; AfterEdit copies Rate into AcItemRate only when
                ' the value differs from this saved one.
                RateColEditValue = .Item(e.Row, "Rate")
                ' In normal entry, itcode and columns painted with _bckColor are locked and all
                ' other columns are open. In barcode entry, itcode is always open and other
                ' columns stay locked until the row has an itcode and a non-zero ItemCode.
                If BARCODE_ENTRY = False Then
                    If .Cols(e.Col).Name.Trim.ToUpper <> "Desc1".ToUpper Then
                        If .Cols(e.Col).Name.Trim.ToUpper = "itcode".ToUpper Then
                            e.Cancel = True
                        ElseIf .Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
                            e.Cancel = True
                        ElseIf .Cols("Desc1").Item(e.Row) = "" Or Val(.Cols("ItemCode").Item(e.Row)) = 0 Then
                            e.Cancel = False
                        Else
                            e.Cancel = False
                        End If
                    Else
                        If .Item(e.Row, e.Col) = "" Then
                        End If
                    End If
                Else
                    If Not .Cols(e.Col).Name.Trim.ToUpper = "itcode".ToUpper Then
                        If .Cols(e.Col).StyleDisplay.BackColor = _bckColor Then
                            e.Cancel = True
                        ElseIf .Cols("itcode").Item(e.Row) = "" Or Val(.Cols("ItemCode").Item(e.Row)) = 0 Then
                            e.Cancel = True
                        Else
                            e.Cancel = False
                        End If
                    Else
                        If .Item(e.Row, e.Col) = "" Then
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fEntry # BE")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Applies the edited value to the rest of the row and then moves the cursor. The Finally block
    ''' recalculates even when an early Exit Sub skips the navigation.
    ''' </summary>
    Private Sub flx_Entry_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_Entry.AfterEdit
        Try
            With flx_Entry
                If .Cols(e.Col).Name.Trim.ToUpper = "DESC1".ToUpper Then
                    ' With the group lister option set to "1", editing desc1 opens the lister
                    ' using the typed text, and the first returned row fills the item, rate, group
                    ' and tax fields.
                    If APP_OPTIONS.CO_ITMGRP_LISTER = "1" Then
                        Dim tbl As New DataTable
                        Try
                            Dim oItem As New GARRETRA.Listers.xtraGrpLister
                            tbl = oItem.xShow(Me.MdiParent, _mnuType, conn, flx_Entry.Item(flx_Entry.Row, "desc1"), False, False, PACK_RATE)
                            If Not IsNothing(tbl) Then
                                ' An empty lister result jumps to LoadForm, so the column checks
                                ' and navigation below still run for this edit.
                                If tbl.Rows.Count > 0 Then
                                    flx_Entry.Item(flx_Entry.Row, "itemcode") = tbl.Rows(0)("itemcode")
                                    flx_Entry.Item(flx_Entry.Row, "desc1") = tbl.Rows(0)("desc1")
                                    flx_Entry.Item(flx_Entry.Row, "ACITEMRATE") = tbl.Rows(0)("RATE")
                                    flx_Entry.Item(flx_Entry.Row, "rate") = tbl.Rows(0)("RATE")
                                    ' Keeps only the first letter of PER, upper-cased, so "pcs" is
                                    ' stored as "P"; navigation later checks this letter.
                                    flx_Entry.Item(flx_Entry.Row, "per") = Mid(tbl.Rows(0)("PER").ToString.ToUpper, 1, 1)
                                    flx_Entry.Item(flx_Entry.Row, "GRPNAME") = tbl.Rows(0)("GROUPS")
                                    flx_Entry.Item(flx_Entry.Row, "ITM_SUB_GRP") = tbl.Rows(0)("ITM_SUB_GRP")
                                    flx_Entry.Item(flx_Entry.Row, "GRPCODE") = tbl.Rows(0)("CODE")
                                    ' A zero or non-numeric ITEMVATPER is stored as 5; any other
                                    ' value is copied as it is.
                                    If Val(tbl.Rows(0)("ITEMVATPER")) = 0 Then
                                        flx_Entry.Item(flx_Entry.Row, "VATPERCENTAGE") = 5
                                    Else
                                        flx_Entry.Item(flx_Entry.Row, "VATPERCENTAGE") = tbl.Rows(0)("ITEMVATPER")
                                    End If
                                    If SearchColumns("HSNCODE") Then
                                        flx_Entry.Item(flx_Entry.Row, "HSNCODE") = tbl.Rows(0).Item("HSNCODE")
                                    End If
                                    txt_GrdEditor.Text = tbl.Rows(0)("desc1")
                                    ' Moves one column right after a successful pick.
                                    .Col += 1
                                Else : GoTo LoadForm
                                End If
                            End If
                        Catch exp As Exception
                            MessageBox.Show("Item Select" & vbCrLf & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Finally
                            tbl = Nothing
                        End Try
                    End If
                End If
' Both the normal flow and the empty-lister jump resume here.
LoadForm:
                If .Cols(e.Col).Name.Trim.ToUpper = "Rate".ToUpper Then
                    ' For example, if Rate was 100 and is confirmed again as 100, AcItemRate keeps
                    ' its earlier value, such as a rate set by the lister.
                    If RateColEditValue <> Val(.Item(e.Row, "Rate")) Then
                        .Item(e.Row, "AcItemRate") = .Item(e.Row, "Rate")
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "PARTY".ToUpper Then
                    Dim tbl As New DataTable
                    Try
                        ' Searches accounts with the displayed text; the first match sets
                        ' PARTY_ID, replaces the typed text with the account name, and fills
                        ' PARTY_GROUP when that column exists.
                        tbl = ShowPartyLister(.GetDataDisplay(e.Row, e.Col), False)
                        If tbl.Rows.Count > 0 Then
                            .Item(e.Row, "PARTY_ID") = tbl.Rows(0)("TrnasID")
                            .Item(e.Row, e.Col) = tbl.Rows(0)("Account")
                            If SearchColumns("PARTY_GROUP") Then
                                .Item(e.Row, "PARTY_GROUP") = tbl.Rows(0)("GRPAccount")
                            End If
                        End If
                    Catch exp As Exception
                        Exceptions(exp.Message, "flx_Entry_AfterEdit : ShowPartyLister")
                    Finally
                        tbl.Dispose()
                    End Try
                ' Clearing VAT to 0 on a row linked to an account (AL_AC_ID > 0) wipes the link
                ' fields and sets POST and CAL_BILL_AMT to "0". As the message says, the link
                ' returns only when the item is selected again.
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "VATPERCENTAGE" Then
                    If (Val(.GetDataDisplay(e.Row, (e.Col))) = 0) And (Val(.GetDataDisplay(e.Row, "AL_AC_ID")) > 0) Then
                        MessageBox.Show("VAT percentage has been changed to 0 (Zero)." & vbCrLf & vbCrLf & "It won't be posted to account and its references will be cleared." & vbCrLf & "If you want to revise it again, you have to reselect the Item/Quality again.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        .Item(e.Row, "VATPERCENTAGE") = 0.0
                        .Item(e.Row, "AL_ID") = 0
                        .Item(e.Row, "AL_AC_ID") = 0
                        .Item(e.Row, "AL_DESC") = ""
                        .Item(e.Row, "POST") = "0"
                        .Item(e.Row, "CAL_BILL_AMT") = "0"
                        .Item(e.Row, "KIND") = ""
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "DESG" Then
                    ' Design data is fetched only in the DesignSubList style and when DESG has a
                    ' combo list; a False result leaves the cursor where it is.
                    If EPT_STYLE_ENUM = EnumEPTStyle.DesignSubList Then
                        If .Cols("DESG").ComboList.Length > 0 Then
                            If GeDesignData(e.Row) = False Then
                                Exit Sub
                            End If
                        End If
                    End If
                ElseIf .Cols(e.Col).Name.Trim.ToUpper = "DSUBLST" Then
                    ' When a sublist mode is set and DSUBLST is not blank, pcs, qty and gqty are
                    ' calculated from the sublist text; qty and gqty receive the same value.
                    If Not SUBLISTMODE = "NONE" Then
                        If (.GetDataDisplay(e.Row, e.Col).Trim.Length > 0) Then
                            If .GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then
                                ' Using disposes the comfunc helper as soon as the quantities are
                                ' set.
                                Using GetItemsListQty As GARRETRA.Common.comfunc = New GARRETRA.Common.comfunc(_CompanyID, _AcYear, conn)
                                    If SearchColumns("pcs") = True Then
                                        .Item(e.Row, "pcs") = GetItemsListQty.GetSubListPieces(.GetDataDisplay(e.Row, "DSUBLST"), SUBLISTMODE, SUBLISTCALCULATIONMODE)
                                    End If
                                    If SearchColumns("qty") = True Then
                                        .Item(e.Row, "qty") = GetItemsListQty.GetSubListQty(.GetDataDisplay(e.Row, "DSUBLST"), SUBLISTMODE, SUBLISTCALCULATIONMODE)
                                    End If
                                    If SearchColumns("gqty") = True Then
                                        .Item(e.Row, "gqty") = GetItemsListQty.GetSubListQty(.GetDataDisplay(e.Row, "DSUBLST"), SUBLISTMODE, SUBLISTCALCULATIONMODE)
                                    End If
                                End Using
                                ' After a sublist entry the cursor goes to FOLD, or else to CUT,
                                ' or else to RATE. Exit Sub then skips the general navigation
                                ' below.
                                If SearchColumns("FOLD") = True Then
                                    .Col = .Cols("FOLD").Index
                                ElseIf SearchColumns("CUT") = True Then
                                    .Col = .Cols("CUT").Index
                                Else : .Col = .Cols("RATE").Index
                                End If
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                ' In barcode entry, the cursor moves to the next column while it is visible.
                ' Otherwise it moves to the next row, but stays on the row when MergeRows returns
                ' True. On the last row, a new row is added only if ValidateRow accepts the
                ' current one.
                If BARCODE_ENTRY Then
                    If e.Col < .Cols.Count - 1 Then
                        If .Cols(e.Col + 1).Visible Then
                            .Col = e.Col + 1
                        Else
                            If e.Row < .Rows.Count - 1 Then
                                If Not MergeRows(e.Row) Then .Row = e.Row + 1
                                FocusToColumn()
                            Else
                                If ValidateRow(flx_Entry) Then
                                    MergeRows(e.Row)
                                    .Rows.Add()
                                    .Row = .Rows.Count - 1
                                    FocusToColumn()
                                End If
                            End If
                        End If
                    Else
                        If e.Row < .Rows.Count - 1 Then
                            If Not MergeRows(e.Row) Then .Row = e.Row + 1
                            FocusToColumn()
                        Else
                            If ValidateRow(flx_Entry) Then
                                MergeRows(e.Row)
                                .Rows.Add()
                                .Row = .Rows.Count - 1
                                FocusToColumn()
                            End If
                        End If
                    End If
                Else
                    ' MoveToNextCol returns a column index or a negative code: -1 and -2 append a
                    ' row at the end, and -3 moves down one row.
                    Dim nextCol As Integer = MoveToNextCol(e.Row, e.Col)
                    Select Case nextCol
                        Case -1
                            InsertNewRowAtLast(flx_Entry)
                        Case -2
                            InsertNewRowAtLast(flx_Entry)
                        Case -3
                            .Row = e.Row + 1
                        Case Else
                            ' When the grid has GRPCODE and the next column is DSUBLST, rows whose
                            ' PER starts with "P" skip to the column after DSUBLST. Without a PER
                            ' column the cursor is not moved.
                            If SearchColumns("GRPCODE") Then
                                If .Cols(nextCol).Name.ToUpper = "DSUBLST" Then
                                    If SearchColumns("per") Then
                                        If Mid(.GetDataDisplay(e.Row, "per").ToUpper, 1, 1) = "P" Then
                                            .Col = nextCol + 1
                                        Else
                                            .Col = nextCol
                                        End If
                                    End If
                                Else
                                    .Col = nextCol
                                End If
                            Else
                                .Col = nextCol
                            End If
                    End Select
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "fEntry # AE")
        Finally
            ' Runs on every path, including Exit Sub and caught errors, so serial numbers, row
            ' formulas, totals and the net amount always reflect the edit.
            SetGrdSrNos(flx_Entry)
            EvaluatateFormulaAndTotals(e.Row)
            CalculateNETAmount(True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a wait cursor while the accounts lister is filtered by pPartyName, with BrokerOnly
    ''' passed through. The lister is disposed and the cursor restored in Finally; if loading
    ''' throws, the initial empty table is returned.
    ''' </summary>
    Private Function ShowPartyLister(ByVal pPartyName As String, ByVal BrokerOnly As Boolean) As DataTable
        Dim mDTbl As New DataTable
        Dim newPartyLister As New accountLister.listerfrm
        Try
            Cursor = Cursors.WaitCursor
            With newPartyLister
                mDTbl = .LoadLister(MdiParent, accountLister.listerfrm.ListerEnum.Accounts, pPartyName, COMPANY_DESIMALS_FORMAT, _CompanyID, conn, Nothing, "", Nothing, "", Nothing, Nothing, False, _AcYear, BrokerOnly, True, False)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "ShowPartyLister")
        Finally
            newPartyLister.Dispose()
            Cursor = Cursors.Default
        End Try
        Return mDTbl
    End Function

End Class
