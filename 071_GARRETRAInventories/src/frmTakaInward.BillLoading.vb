' Runs an item look-up list for the grid's in-cell editor and loads an existing bill into the form
' for editing. Typing in txt_GrdEditor searches flx_ItemList as the user types, and the arrow,
' page and Enter keys steer that list. A voucher number goes to PrepareToLoadExistedBill, which
' checks whether another computer holds the bill. PrepareToLoadBill then runs the master, taka,
' transaction and add/less loaders in that order and stops at the first one that fails. The
' loaders write into controls and shared fields such as txt_Bill.Tag, _mnuType, NET_AMOUNT and
' flx_Entry.Tag, and later steps read those values.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Options.Interface
Imports GARRETRA.Common
Partial Public Class frmTakaInward
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Incremental search: each change opens the list if it is hidden, then searches one column of
    ''' flx_ItemList for the trimmed text.
    ''' </summary>
    Private Sub txt_GrdEditor_TextChanged(sender As System.Object, e As System.EventArgs) Handles txt_GrdEditor.TextChanged
        If txt_GrdEditor.Text.Trim.Length > 0 Then
            ' A leading comma switches the search to column 1, with the comma itself removed from
            ' the search text.
            If Mid(txt_GrdEditor.Text.Trim, 1, 1) = "," Then
                If Not flx_ItemList.Visible Then ShowItemLister(True)
                ' FindRow starts at row 1 and does a partial, case-insensitive search with no
                ' wrap, so -1 means no row matched.
                flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text.Trim.Replace(",", ""), 1, 1, False, False, False)
                If flx_ItemList.Row < 0 Then
                    ' Drops the last typed character when nothing matches. Setting Text raises
                    ' TextChanged again, so the shorter text is searched in turn until it matches
                    ' or becomes empty.
                    txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                    txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                Else
                    ' Scrolls so the matched row is the first one visible.
                    flx_ItemList.TopRow = flx_ItemList.Row
                End If
            Else
                If Not flx_ItemList.Visible Then ShowItemLister(True)
                ' Without a leading comma the untrimmed text is searched in column 0.
                flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, 0, False, False, False)
                If flx_ItemList.Row < 0 Then
                    txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                    txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                Else
                    flx_ItemList.TopRow = flx_ItemList.Row
                End If
            End If
        End If
    End Sub

    Private Sub txt_GrdEditor_Leave(sender As System.Object, e As System.EventArgs) Handles txt_GrdEditor.Leave
        ShowItemLister(False)
    End Sub

    ''' <summary>
    ''' Keys used while the editor has focus drive flx_ItemList's selection, so the list can be
    ''' browsed without leaving the text box.
    ''' </summary>
    Private Sub txt_GrdEditor_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_GrdEditor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                ' Row 1 is the lowest row reachable, matching the row the searches start from.
                If flx_ItemList.Row > 1 Then flx_ItemList.Row -= 1
            Case Keys.Down
                e.Handled = True
                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then flx_ItemList.Row += 1
            Case Keys.Enter
                ' Enter only acts when a list row beyond row 0 is selected.
                If flx_ItemList.Row > 0 Then
                    ' Enter is left unhandled here, so the key still reaches the text box after
                    ' SelectItem runs.
                    If txt_GrdEditor.Text.Trim.Length > 0 Or flx_ItemList.Visible Then
                        SelectItem()
                    ElseIf txt_GrdEditor.Text.Trim.Length = 0 Or Not flx_ItemList.Visible Then
                        e.Handled = True
                        ShowItemLister(True)
                    Else
                        e.Handled = True
                    End If
                End If
            ' PageDown and PageUp move the list's current column to its last or first column, not
            ' its row.
            Case Keys.PageDown
                e.Handled = True
                flx_ItemList.Col = flx_ItemList.Cols.Count - 1
            Case Keys.PageUp
                e.Handled = True
                flx_ItemList.Col = 0
            Case Keys.Escape
                ShowItemLister(False)
        End Select
    End Sub

    ''' <summary>
    ''' Reopens the list on re-entry only when the editor already holds text; an empty editor waits
    ''' for typing or Enter.
    ''' </summary>
    Private Sub txt_GrdEditor_Enter(sender As System.Object, e As System.EventArgs) Handles txt_GrdEditor.Enter
        If txt_GrdEditor.TextLength > 0 Then
            If Not flx_ItemList.Visible Then ShowItemLister(True)
        End If
    End Sub

    Private Sub txt_GrdEditor_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_GrdEditor.Validating
        If txt_GrdEditor.Text.Length = 0 Then
        ElseIf CheckItemQualityExistance(txt_GrdEditor.Text) = False Then
        End If
    End Sub

    ''''''''''''''''''''''''''''''' LOAD BILL '''''''''''''''''''''''''''''

    Private Sub txt_VucherNo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_VucherNo.KeyDown
        ' Up sends Shift+Tab to move focus back; Down and Enter send Tab to move it forward,
        ' following the form's tab order.
        Select Case e.KeyCode
            Case Keys.Up : SendKeys.Send("+{TAB}")
            Case Keys.Down, Keys.Enter : SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' Returns True only when the bill is found, is not held by another computer, and
    ''' PrepareToLoadBill succeeds.
    ''' </summary>
    Private Function PrepareToLoadExistedBill() As Boolean
        PrepareToLoadExistedBill = False
        Dim tblBill As New DataTable
        Dim rwBill As DataRow
        Try
            ' Each returned row carries the bill's ID and, in drvSerial, PCName and UserName, any
            ' current reservation.
            tblBill = Services.GetBillIDWithReservationStatus(txt_VucherNo.Text, _CompanyID, _mnuType, conn).Tables(0)
            If tblBill.Rows.Count > 0 Then
                For Each rwBill In tblBill.Rows
                    ' A non-null drvSerial means the bill is held elsewhere. If several rows come
                    ' back, the last row decides txt_Bill.Tag.
                    If IsDBNull(rwBill("drvSerial")) = False Then
                        ShowMessageIfReservered = False

                        Dim strMessage As String
                        strMessage = "The referred Bill is under editing on Computer " & _
                                        IIf(IsDBNull(rwBill("PCName")), "<UNKNOWN>", rwBill("PCName")) & vbCrLf & _
                                    "[Reference ID: " & rwBill("drvSerial") & "] by " & _
                                    IIf(IsDBNull(rwBill("UserName")), "<UNKNOWN>", rwBill("UserName")) & "." & vbCrLf & vbCrLf & _
                                    "You can not access this Bill at this time."
                        MessageBox.Show(strMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' Tag 0 keeps the load below from running, and the bill box goes back to
                        ' GeneratedBill.
                        txt_Bill.Tag = 0
                        txt_Bill.Text = GeneratedBill
                    Else
                        txt_Bill.Tag = rwBill("TrnasID")
                        ErrProvdr.SetError(txt_Account, "")
                    End If
                Next
            Else
                ShowMessageIfReservered = False
                MessageBox.Show("Referred Bill does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' Val turns a zero, empty or missing tag into 0, so only a real bill ID starts the
            ' load.
            If Val(txt_Bill.Tag) > 0 Then
                PrepareToLoadExistedBill = PrepareToLoadBill()
                If PrepareToLoadExistedBill = True Then
                    ' A successful load puts the form in update mode: Save becomes Update and
                    ' printing is allowed.
                    btn_Save.Text = "&Update [Ctrl+S]"
                    btn_Print.Enabled = True
                    EditMode = True
                    txt_Account.Focus()
                End If
            End If
        Catch Exp As Exception
            ' Exceptions are reported through Exceptions, and the function then returns False.
            Exceptions(Exp.Message, "PrepareToLoadExistedBill")
        Finally
            tblBill.Dispose()
            rwBill = Nothing
        End Try
    End Function

    Private Sub txt_Bill_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Bill.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : SendKeys.Send("+{TAB}")
            Case Keys.Down, Keys.Enter : SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' Loaders run strictly in sequence on txt_Bill.Tag; each failure shows a message naming the
    ''' step that failed.
    ''' </summary>
    Private Function PrepareToLoadBill() As Boolean
        PrepareToLoadBill = False

        Try
            Cursor = Cursors.WaitCursor
            ' Totals are cleared first so a failed load does not leave the previous bill's amounts
            ' on screen.
            NET_AMOUNT = 0 : ACTUAL_NET_AMOUNT = 0
            lbl_NetAmount.Text = "Amount : 0.00"

            ShowProcess(True, "Loading Bill...")
            If LoadBillMaster(txt_Bill.Tag) Then
                If LoadTakas(txt_Bill.Tag) Then


                    If LoadBillTransactions(txt_Bill.Tag) Then


                        If LoadBillAddLessTrasactions(txt_Bill.Tag) Then

                            ' Highlighting a lot only happens after all four loaders have filled
                            ' flx_Entry.
                            If Not LOT_LOCATOR.Trim.Length = 0 Then LocateLOT()
                            PrepareToLoadBill = True
                        Else
                            MessageBox.Show("Could not Load Bill Add/Less Transactions [LoadBillAddLessTrasactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    Else
                        MessageBox.Show("Could not Load Bill Transactions [LoadBillTransactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                Else
                    MessageBox.Show("Could not Load TAKA [LoadTakas].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                MessageBox.Show("Could not Load Bill Master Transactions." & vbCrLf & "Bill Voucher " & txt_Bill.Tag.ToString & " does not exist or invalid [LoadBillMaster].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch Exp As Exception
            PrepareToLoadBill = False
            Exceptions(Exp.Message, "PrepareToLoadBillInfo")
        Finally
            ' The progress display and cursor are restored even when a loader throws.
            ShowProcess(False, "")
            Cursor = Cursors.Default
        End Try
    End Function
    Private Sub LocateLOT()
        Try
            Dim CFIND As Integer
            With flx_Entry
                ' Full-match, case-insensitive search of the LOTNO column from row 1; 0 or -1
                ' means no data row matched.
                CFIND = .FindRow(LOT_LOCATOR, 1, .Cols("LOTNO").Index, False, True, False)
                If CFIND > 0 Then
                    .Row = CFIND : .TopRow = CFIND
                    ' StyleNew gives the found row its own style, so only that row turns red.
                    .GetCellRange(CFIND, 0, CFIND, .Cols.Count - 1).StyleNew.ForeColor = Color.Red
                End If
            End With
        Catch Exp As Exception
            Exceptions(Exp.Message, "LocateLOT")
        End Try
    End Sub
    Private Function LoadBillMaster(ByVal BillTransID As Integer) As Boolean
        LoadBillMaster = False
        Dim tblBillLoader As New DataSet
        ' This call sits outside the Try, so its exceptions reach PrepareToLoadBill's handler.
        tblBillLoader = Services.LoadBillMaster(BillTransID, _mnuType, conn)
        Dim tblMaster As New DataTable
        tblMaster = tblBillLoader.Tables(0)
        Dim rwMaster As DataRow
        Try
            ' Returns True only when at least one master row is read; each row overwrites the form
            ' fields.
            For Each rwMaster In tblMaster.Rows
                txt_VucherNo.Text = IIf(IsDBNull(rwMaster("VoucherNo")), 0, rwMaster("VoucherNo"))
                txt_MainAc.Text = IIf(IsDBNull(rwMaster("MnuAcName")), "", rwMaster("MnuAcName"))
                txt_MainAc.Tag = IIf(IsDBNull(rwMaster("mnuAcTransID")), 0, rwMaster("mnuAcTransID"))
                _mnuMasterAcID = txt_MainAc.Tag
                _mnuAccountName = txt_MainAc.Text
                ' _mnuType is replaced by the bill's stored menu type; the reservation call below
                ' uses this new value.
                _mnuType = IIf(IsDBNull(rwMaster("MenuType")), 0, rwMaster("MenuType"))
                txt_Account.Text = IIf(IsDBNull(rwMaster("AcName")), "", rwMaster("AcName"))
                txt_Account.Tag = IIf(IsDBNull(rwMaster("AcTrnasID")), 0, rwMaster("AcTrnasID"))


                txt_Bill.Text = IIf(IsDBNull(rwMaster("Bill")), "", rwMaster("Bill"))
                txt_Bill.Tag = IIf(IsDBNull(rwMaster("TrnasID")), 0, rwMaster("TrnasID"))
                txtmsk_Date.Text = IIf(IsDBNull(rwMaster("BillDate")), "", rwMaster("BillDate"))


                gpBx_Head_1.Tag = IIf(IsDBNull(rwMaster("accode")), "", rwMaster("accode"))

                txt_remarks.Text = IIf(IsDBNull(rwMaster("Remarks")), "", rwMaster("Remarks"))

                lbl_NetAmount.Text = "Amount : " & Format(Val(IIf(IsDBNull(rwMaster("NetAmount")), 0, rwMaster("NetAmount"))), "#0.00")

                ' Formatting to "#0.00" and reading it back with Val rounds to two places, e.g.
                ' 1234.567 becomes 1234.57. The pattern has no thousands separator, so Val reads
                ' the whole number.
                NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(rwMaster("NetAmount")), 0, rwMaster("NetAmount"))), "#0.00"))
                ACTUAL_NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(rwMaster("ActualNetAmount")), 0, rwMaster("ActualNetAmount"))), "#0.00"))


                LoadBillMaster = True
                ' Records an edit-mode reservation for this bill with this computer's name,
                ' _DSerial and _UserID; the result is kept in Me.Tag.
                Me.Tag = Services.AddEditModeResevation(txt_Bill.Tag, My.Computer.Name, _DSerial, _UserID, _mnuType, _CompanyID, Nothing)
                Me.Text = "Edit Sale Challan " & txt_Bill.Text & " [Voucher " & txt_VucherNo.Text & "]"
                GetBillBroker(txt_Bill.Tag)
            Next
        Catch Exp As Exception
            Exceptions(Exp.Message, "LoadBillMaster")
        Finally
            tblBillLoader.Dispose()
            tblMaster.Dispose()
            rwMaster = Nothing
        End Try
    End Function

    Private Sub GetBillBroker(ByVal BillTransID As Integer)
        Dim MISC_DEF As String = Services.GetBrokerOfABill(BillTransID, conn)
        ' The broker string is ';'-separated and its second part is shown, e.g. "A;B;C" gives "B".
        ' A string with no ';' makes ArrParties(1) throw, and the catch reports it.
        Dim ArrParties() As String = MISC_DEF.Split(";")
        Try
            flx_Misc_Defalt(0, 1) = ArrParties(1)
        Catch Exp As Exception
            Exceptions(Exp.Message, "GetBillBroker")
        End Try
    End Sub

    Private Function LoadBillTransactions(ByVal BillTransID As Integer) As Boolean
        LoadBillTransactions = False
        Dim tblBillLoader As New DataSet
        ' This call sits outside the Try, so its exceptions reach PrepareToLoadBill's handler.
        tblBillLoader = Services.LoadBillTransactions(BillTransID, conn, "")
        Dim tblProduct As New DataTable
        tblProduct = tblBillLoader.Tables(0) : Dim rwProduct As DataRow : Dim rwColumn As DataColumn
        Dim intRow, intCol As Integer : intRow = 0 : intCol = 0
        ' flx_Entry.Tag collects the positive takatransid values of the loaded rows, joined by
        ' '-'.
        flx_Entry.Tag = ""

        Try
            ShowProcess(True, "Loading Bill Transaction")
            With flx_Entry
                ' Keeps only row 0 before adding one grid row per data row. Redraw stays off until
                ' the fill is done.
                .Redraw = False : .Rows.Count = 1
                For Each rwProduct In tblProduct.Rows
                    .Rows.Add() : intRow += 1
                    For Each rwColumn In tblProduct.Columns
                        ' Data columns are matched to grid columns by name, ignoring case; columns
                        ' with no matching grid column are skipped.
                        intCol = CompareEPTColumns(flx_Entry, rwColumn.ColumnName)
                        If intCol < 0 Then Continue For
                        If TAKAWISE_ENTRY = False Then
                            'We will not load data for a takawise entry
                            If rwColumn.ColumnName.ToUpper = "takatransid".ToUpper Then
                                ' Ids 12 and 15 build "12-15-", and the trailing '-' is cut to
                                ' give "12-15".
                                If Not Val(rwProduct.Item(rwColumn.ColumnName)) <= 0 Then flx_Entry.Tag = flx_Entry.Tag.ToString & rwProduct.Item(rwColumn.ColumnName).ToString & "-"
                            End If
                        End If
                        If rwColumn.ColumnName.ToUpper = "SrNo".ToUpper Then
                            ' Serial numbers are shown two digits wide with a dot, e.g. 7 becomes
                            ' "07." and 12 becomes "12."; a null value becomes 0.
                            .Item(intRow, intCol) = If(IsDBNull(rwProduct.Item(rwColumn.ColumnName)), CObj(0), IIf(rwProduct.Item(rwColumn.ColumnName) < 10, "0" & rwProduct.Item(rwColumn.ColumnName) & ".", rwProduct.Item(rwColumn.ColumnName) & "."))
                        ElseIf rwColumn.DataType Is GetType(System.Int32) Then
                            ' Int32 values are shown with no decimals and Double values with
                            ' three, e.g. 2.5 becomes "2.500"; nulls become 0.
                            .Item(intRow, intCol) = Format(IIf(IsDBNull(rwProduct.Item(rwColumn.ColumnName)), 0, rwProduct.Item(rwColumn.ColumnName)), "0")
                        ElseIf rwColumn.DataType Is GetType(System.Double) Then
                            .Item(intRow, intCol) = Format(IIf(IsDBNull(rwProduct.Item(rwColumn.ColumnName)), 0, rwProduct.Item(rwColumn.ColumnName)), "0.000")
                        Else
                            ' Other types are copied as they are, and a null value here, even in a
                            ' text column, becomes 0.
                            .Item(intRow, intCol) = IIf(IsDBNull(rwProduct.Item(rwColumn.ColumnName)), 0, rwProduct.Item(rwColumn.ColumnName))
                        End If
                    Next
                Next
                'Clean up the String Tag
                If flx_Entry.Tag.ToString.Trim.Length > 0 Then flx_Entry.Tag = Mid(flx_Entry.Tag.ToString, 1, flx_Entry.Tag.ToString.Length - 1)
                .Redraw = True
                'Calculating the Totals 

                For I = 1 To .Rows.Count - 1
                    ' Recomputes formulas and totals row by row from row 1 once every row is
                    ' filled.
                    EvaluatateFormulaAndTotals(I, flx_Entry)

                Next

                LoadBillTransactions = True
            End With

        Catch Exp As Exception
            Exceptions(Exp.Message, "LoadBillTransactions")
        Finally
            ' Redraw is turned back on even if filling the grid threw.
            flx_Entry.Redraw = True
            ' Keeps the amount label right-aligned within the header group box.
            lbl_NetAmount.Left = Me.gpBx_Head_1.Width - lbl_NetAmount.Width

            tblBillLoader.Dispose() : tblProduct.Dispose() : rwProduct = Nothing

        End Try
    End Function

    ''' <summary>
    ''' Returns the index of the first grid column whose name equals ColumnName, ignoring case, or
    ''' -1 if none does; e.g. "lotno" finds "LOTNO".
    ''' </summary>
    Private Function CompareEPTColumns(ByVal FlxGrd As C1FlexGrid, ByVal ColumnName As String) As Integer
        CompareEPTColumns = -1
        Try
            With FlxGrd
                For I As Integer = 0 To .Cols.Count - 1
                    If ColumnName.ToUpper = .Cols(I).Name.ToUpper Then
                        CompareEPTColumns = I
                        Exit For
                    End If
                Next
            End With
        Catch Exp As Exception
            Exceptions(Exp.Message, "CompareEPTColumns")
        End Try
    End Function
End Class
