' Handles the purchase-entry grid and bill loading. It merges a new grid row into an earlier row
' with the same item, finds grid columns by name, and drives the item lister popup from the grid
' editor text box. Bills are loaded from a voucher number or from a barcode typed as "*value".
' Both routes fill txt_VucherNo and then call PrepareToLoadExistedBill. That method checks whether
' another computer holds the bill, stores the bill id in txt_Bill.Tag, and then calls
' PrepareToLoadBill, which loads the bill master, its transactions and its add/less rows, in that
' order.
Imports MySql.Data.MySqlClient
Imports GARRETRA
Imports GARRETRA.Sales
Imports GARRETRA.Common.ModPublicSubs
Imports GARRETRA.CFunctions.MyFunctions
Imports GARRETRA.Common.CommonConstants
Imports GARRETRA.Printing.ModPrint
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Partial Public Class purchasefrm
    Inherits System.Windows.Forms.Form

    'new - 180609
    'new - 180609

    'new  - 140610
    'new  - 140610

    Private Function MergeRows(ByVal pCurrentRow As Integer) As Boolean
        ' Result flag: set only when the current row was folded into another row, and the row
        ' removal below depends on it.
        Dim bVal As Boolean = False
        Dim rowIndex As Integer = 0
        Dim ItemCode As Integer = 0
        Dim Pcs As Integer = 0
        Dim Qty As Double = 0.0
        Dim rate As Double = 0.0
        Dim rowFirstMatchingIndex As Integer = 0
        Dim desc2 As String = ""

        Dim rowCount As Integer = 0
        Dim pack As Integer = 0

        ' When merging is switched off the function leaves before bVal is assigned to the result,
        ' so it returns False.
        If MERGE_SIMILAR_ENTRIES = False Then Exit Function

        Try
            With Me.flx_Entry
                ' Rows.Count - 1 is the index of the last row, because row 0 holds the headings; a
                ' value below 2 means fewer than two data rows, so nothing can repeat.
                rowCount = .Rows.Count - 1

                'there is no rows with values so there will nt be any repeats
                If rowCount < 2 Then Exit Function

                'first col to cur row
                ItemCode = .Item(pCurrentRow, "ItemCode")
                ' Item code, pack and rate of the current row form the match key; Qty is the
                ' amount that will be added to the matching row.
                pack = .Item(pCurrentRow, "Pack")
                Qty = .Item(pCurrentRow, "Qty")
                rate = .Item(pCurrentRow, "Rate")


                ' Pcs and Desc2 are optional columns; FindColumn returns -1 when a grid lacks
                ' them, so Pcs defaults to 0 and desc2 to empty.
                If Me.FindColumn("Pcs") < 0 Then
                    Pcs = 0
                Else
                    Pcs = .Item(pCurrentRow, "Pcs")
                End If
                If Me.FindColumn("Desc2") < 0 Then
                    desc2 = ""
                Else
                    desc2 = .Item(pCurrentRow, "Desc2")
                End If

                'check for duplicate rows
                For rowIndex = 1 To rowCount
                    'compare if its not the current row
                    If rowIndex <> pCurrentRow Then

                        ' Rows match on equal ItemCode, Pack and Rate, and also on Desc2 only when
                        ' the current row has a non-empty Desc2.
                        If Not IsNothing(.Item(pCurrentRow, "ItemCode")) Then
                            If .Item(rowIndex, "ItemCode") = ItemCode Then
                                If .Item(rowIndex, "Pack") = pack Then
                                    If .Item(rowIndex, "Rate") = rate Then
                                        If desc2.Length > 0 Then
                                            If .Item(rowIndex, "desc2") = desc2 Then
                                                ' The loop exits on the first match, so the merge
                                                ' target is the lowest-numbered matching row other
                                                ' than the current one.
                                                If rowFirstMatchingIndex = 0 Then rowFirstMatchingIndex = rowIndex
                                                ' Example: current row 4 has Qty 5 and Pcs 2, and
                                                ' row 1 matches with Qty 10 and Pcs 3. Row 1 becomes
                                                ' Qty 15 and Pcs 5, then row 4 is removed. Pcs is
                                                ' added only when the current row's Pcs is above
                                                ' zero.
                                                If Pcs > 0 Then .Item(rowFirstMatchingIndex, "Pcs") = .Item(rowIndex, "Pcs") + Pcs
                                                .Item(rowFirstMatchingIndex, "Qty") = .Item(rowIndex, "Qty") + Qty
                                                bVal = True
                                                Exit For
                                            End If
                                        Else
                                            ' Same merge as above for rows that carry no Desc2
                                            ' value, where ItemCode, Pack and Rate alone decide
                                            ' the match.
                                            If rowFirstMatchingIndex = 0 Then rowFirstMatchingIndex = rowIndex
                                            If Pcs > 0 Then .Item(rowFirstMatchingIndex, "Pcs") = .Item(rowIndex, "Pcs") + Pcs
                                            .Item(rowFirstMatchingIndex, "Qty") = .Item(rowIndex, "Qty") + Qty
                                            bVal = True
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next

                'remove selected row as it been merged to other row
                If bVal Then
                    ' The current row is deleted only after its quantities were added to the
                    ' matching row, so no amount is lost.
                    RemoveSelectedRows(Me.flx_Entry, pCurrentRow)
                End If
            End With

        Catch ex As Exception
            ' An exception is reported and the function still returns whatever bVal held at that
            ' point.
            Exceptions(ex.Message, "MergeRows")
        End Try

        MergeRows = bVal
    End Function

    ''' <summary>
    ''' Compares column names without regard to case, so "desc2" finds a column named "Desc2";
    ''' returns the first match, or -1 when none matches or an error occurs.
    ''' </summary>
    Private Function FindColumn(ByVal sColName As String) As Integer
        FindColumn = -1

        Try
            With Me.flx_Entry
                For ColumnIndex As Integer = 0 To .Cols.Count - 1
                    If .Cols(ColumnIndex).Name.ToUpper = sColName.ToUpper Then
                        FindColumn = ColumnIndex
                        Exit For
                    End If
                Next
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "FindColumn")
        End Try
    End Function

    ''' <summary>
    ''' Runs on every keystroke in the grid editor and positions the item lister on the row matching
    ''' the typed text.
    ''' </summary>
    Private Sub txt_GrdEditor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.TextChanged
        ' The DEFAULT lister is rebuilt on each change, before any searching below.
        If LISTERTYPE = "DEFAULT" Then Call RefreshItemList()

        If txt_GrdEditor.Text.Length > 0 Then
            ' All the searching below happens only when the item-group lister option is "0" and
            ' some text is present.
            If APP_OPTIONS.CO_ITMGRP_LISTER = "0" Then
                'new - 180609
                If BARCODE_ENTRY = True Then 'if barcode entry enabled means to show item lister all the time.
                    'Find text in row and ignore other parameters
                    'first col is serial number(1) and below cols all are hidden cols ( Qty,iCode )
                    'desc will show actually desc2 col.
                    'this is for forced react. to activate for evry key pres. in text box
                    flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, flx_ItemList.Cols("code").Index, False, False, False)
                    ' FindRow searches the "code" column from row 1; a negative row means no such
                    ' item, so the lister is hidden, a warning shown, the text cleared and the
                    ' entry grid moved back to the itcode column.
                    If flx_ItemList.Row < 0 Then
                        If flx_ItemList.Visible Then Me.ShowItemLister(False)
                        System.Windows.Forms.MessageBox.Show("Item/Quality does not exist. [Item code : " & txt_GrdEditor.Text & "]", My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                        txt_GrdEditor.Clear()
                        flx_Entry.Col = flx_Entry.Cols.Item("itcode").Index
                    Else
                        If Not flx_ItemList.Visible Then Me.ShowItemLister(True)
                    End If
                Else
                    'new - 180609
                    If Mid(txt_GrdEditor.Text.Trim, 1, 1) = "," Then
                        If Not flx_ItemList.Visible Then Me.ShowItemLister(True)
                        'ci1=Name
                        flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text.Trim.Replace(",", ""), 1, 1, False, False, False)
                        If flx_ItemList.Row < 0 Then
                            ' When nothing matches, the last typed character is dropped and the
                            ' caret moved to the end. Example: "ab" matches but "abx" does not, so
                            ' the text returns to "ab" and only matching prefixes can be typed.
                            txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                            txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                        Else
                            ' Scrolls so the matched row is the first visible row of the lister.
                            flx_ItemList.TopRow = flx_ItemList.Row
                        End If
                        'item and design
                    ElseIf Mid(txt_GrdEditor.Text.Trim, 1, 1) = "*" Then
                        ' A leading "*" only opens the lister; no search is made here.
                        If Not flx_ItemList.Visible Then Me.ShowItemLister(True)
                    Else
                        If Not flx_ItemList.Visible Then Me.ShowItemLister(True)
                        ' With option "0" the text is searched in lister column 0, and typing is
                        ' trimmed only while the current entry row has no positive item code.
                        If APP_OPTIONS.CO_ADD_NW_ITM_PUR_ENT = "0" Then
                            'Find text in row and ignore other parameters
                            'first col is serial number(1) and below cols all are hidden cols ( Qty,iCode )
                            'desc will show actually desc2 col.
                            'this is for forced react. to activate for evry key pres. in text box
                            flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, 0, False, False, False)
                            'new add
                            If Not (Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) > 0) Then
                                If flx_ItemList.Row < 0 Then
                                    txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                                    txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                                Else
                                    flx_ItemList.TopRow = flx_ItemList.Row
                                End If
                            End If
                        Else
                            ' Here the typed text is never trimmed, even when FindRow finds
                            ' nothing.
                            flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, 0, False, True, False)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the lister whenever focus leaves the grid editor.
    ''' </summary>
    Private Sub txt_GrdEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Leave
        'remove from here and keep it as conditional whether to display or not in sub.
        'or do not leave the text box. connect it to the item list
        ShowItemLister(False)
    End Sub

    Private Sub txt_GrdEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_GrdEditor.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                ' Up is marked handled so the text box does not act on it; the lister selection
                ' stops at row 1 because row 0 holds the headings.
                e.Handled = True
                '^the row value index starts from zero, row 0 will be headings
                'so the value of row index must be grater that 1 
                If flx_ItemList.Row > 1 Then
                    flx_ItemList.Row -= 1
                    'new - 180609
                    If LISTERTYPE = "ITEM AND DESIGN" Then
                        If BARCODE_ENTRY = False Then
                        End If
                    Else
                    End If
                End If

            Case Windows.Forms.Keys.Down
                e.Handled = True
                ' Down moves the lister selection but never past its last row.
                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then
                    flx_ItemList.Row += 1
                    If LISTERTYPE = "ITEM AND DESIGN" Then
                        If BARCODE_ENTRY = False Then
                        End If

                    Else
                    End If
                End If

            Case Windows.Forms.Keys.Enter
                ' Enter with typed text or an open lister hands over to SelectItem; with empty
                ' text and a hidden lister it opens the lister instead.
                If txt_GrdEditor.Text.Trim.Length > 0 Or flx_ItemList.Visible = True Then
                    'just update here and not terminate
                    Call SelectItem()
                ElseIf txt_GrdEditor.Text.Trim.Length = 0 Or flx_ItemList.Visible = False Then

                    e.Handled = True
                    ShowItemLister(True)

                Else
                    e.Handled = True
                End If

            ' PageDown and PageUp move the lister's current column to its last or first column.
            Case Windows.Forms.Keys.PageDown
                e.Handled = True
                'Last col 
                flx_ItemList.Col = flx_ItemList.Cols.Count - 1


            Case Windows.Forms.Keys.PageUp
                e.Handled = True
                'first col 
                flx_ItemList.Col = 0

            ' Escape closes the lister without marking the key handled.
            Case Windows.Forms.Keys.Escape
                ShowItemLister(False)
        End Select
    End Sub

    Private Sub txt_GrdEditor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Enter
        ' The DEFAULT lister opens on entry even when empty; other lister types open only when the
        ' editor already holds text.
        Select Case LISTERTYPE.ToUpper
            Case "DEFAULT"
                ShowItemLister(True)
            Case Else
                If txt_GrdEditor.TextLength > 0 Then
                    If Not flx_ItemList.Visible Then ShowItemLister(True)
                End If
        End Select
    End Sub

    Private Sub txt_GrdEditor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_GrdEditor.Validating
        Select Case LISTERTYPE.ToUpper
            Case "DEFAULT"

            Case Else
                If txt_GrdEditor.Text.Length = 0 Then
                ElseIf Not CheckItemQualityExistance(txt_GrdEditor.Text) Then
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Up moves focus to the previous control, and Enter or Down to the next, by sending Shift+Tab
    ''' or Tab.
    ''' </summary>
    Private Sub txt_VucherNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VucherNo.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                SendKeys.Send("+{TAB}")
            Case Windows.Forms.Keys.Enter, Windows.Forms.Keys.Down
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' Returns True only when the bill was found, no other computer holds it, and PrepareToLoadBill
    ''' succeeded; a non-numeric voucher number makes CInt throw, which is reported and gives False.
    ''' </summary>
    Private Function PrepareToLoadExistedBill() As Boolean
        Dim lSuccess As Boolean = False
        Dim dt As New DataTable
        Dim hRow As DataRow

        Try
            Me.lbl_TDS_msg.Visible = False 'hide msg if already displayed
            'get Bill id
            dt = Services.GetBillIDWithReservationStatus(CInt(txt_VucherNo.Text), _CompanyID, _mnuType, conn).Tables(0)
            ' A row with a non-null drvSerial means the bill is reserved elsewhere, so the Tag is
            ' reset to 0 and the bill number restored; otherwise the Tag takes the bill id from
            ' TrnasID.
            If dt.Rows.Count > 0 Then
                For Each hRow In dt.Rows
                    If Not IsDBNull(hRow("drvSerial")) Then
                        ShowMessageIfReservered = False
                        'hRow("drvSerial") contains the serial numbr of reserved bill 
                        Dim tMessage As String = "The referred Bill is under editing on Computer " & IIf(IsDBNull(hRow("PCName")), "<UNKNOWN>", hRow("PCName")) & vbNewLine & _
                                                 "[Reference ID: " & hRow("drvSerial") & "] by " & IIf(IsDBNull(hRow("UserName")), "<UNKNOWN>", hRow("UserName")) & "." & vbNewLine & vbNewLine & _
                                                 "You can not access this Bill at this time."

                        MessageBox.Show(tMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txt_Bill.Tag = 0
                        txt_Bill.Text = GeneratedBill
                    Else
                        txt_Bill.Tag = hRow("TrnasID")
                        ErrProvdr.SetError(txt_Account, "")
                    End If
                Next
            Else
                ShowMessageIfReservered = False
                ' With no rows the Tag is left as it was and only the message is shown.
                MessageBox.Show("Referred Bill does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If


            ' Val of the Tag decides whether to load: a reserved bill was set to 0 above and is
            ' skipped.
            If Val(txt_Bill.Tag) > 0.0 Then
                lSuccess = PrepareToLoadBill()
                If lSuccess Then
                    ' After a successful load the form switches to update mode: the Save caption
                    ' changes, printing is enabled and EditMode is set.
                    btn_Save.Text = "&Update [Ctrl+S]"
                    btn_Print.Enabled = True 'print not permitted until bill generated

                    EditMode = True
                End If
            End If



        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToLoadExistedBill")
        Finally
            ' The Finally block runs on success or error, so the table is always disposed.
            dt.Dispose()
            hRow = Nothing
        End Try
        Return lSuccess
    End Function

    Private Sub txt_Bill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Bill.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Up
                SendKeys.Send("+{TAB}")
            Case Windows.Forms.Keys.Enter, Windows.Forms.Keys.Down
                SendKeys.Send("{TAB}")
        End Select

        ' The barcode search runs only on a plain Enter with no Shift, Ctrl or Alt, and only when
        ' the text starts with "*"; the Tab sent above is queued before the search runs.
        If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            If Mid(txt_Bill.Text, 1, 1).ToUpper = "*" Then
                GetBarcodeDataToSearch()
            End If
        End If
    End Sub

    Private Function GetBarcodeDataToSearch() As Boolean
        Dim lSuccess As Boolean = False
        Dim strSQL As String = ""
        Dim dtParty As New DataTable


        Dim VoucherId As Integer = 0
        Dim VoucherNo As Integer = 0
        ' Takes the part after the first "*", so "*1234" gives "1234"; the caller already checked
        ' for the leading "*", so the split always has a second element.
        Dim ubarValue As String = txt_Bill.Text.Trim.ToUpper.Split("*"c)(1)
        Dim ubarNumber As Decimal

        Try
            ' Parsed with the invariant culture allowing only a sign and a decimal point: "12.5"
            ' passes, while "1,200" fails and returns False without querying.
            If Not Decimal.TryParse(ubarValue, Globalization.NumberStyles.AllowLeadingSign Or Globalization.NumberStyles.AllowDecimalPoint, Globalization.CultureInfo.InvariantCulture, ubarNumber) Then Return lSuccess

            ' Finds the bill whose transaction ubar equals the number, within menu types 101 to
            ' 199 or exactly -100 and the current company; the number is formatted with the
            ' invariant culture so the decimal point stays a dot.
            strSQL = "select billmaster.trnasid as id,billmaster.voucherno as vhno " & _
                     "from billmaster left join btrans on (btrans.billtransid=billmaster.trnasid) " & _
                     "where (btrans.ubar=" & ubarNumber.ToString(Globalization.CultureInfo.InvariantCulture) & ") " & _
                     "and ((billmaster.menutype between 101 and 199) or (billmaster.menutype between -100 and -100)) " & _
                     "and (billmaster.coid=" & _CompanyID & ");"
            dtParty = _ComnFunc.GetData(strSQL, conn, False)
            ' Only the first matching bill is used; its voucher number is put into txt_VucherNo
            ' because PrepareToLoadExistedBill reads it from there.
            If dtParty.Rows.Count > 0 Then
                VoucherId = dtParty.Rows(0)("id")
                VoucherNo = dtParty.Rows(0)("vhno")
                txt_VucherNo.Text = VoucherNo

                lSuccess = PrepareToLoadExistedBill()
            End If


        Catch ex As Exception
            Exceptions(ex.Message, "GetBarcodeDataToSearch")
        Finally
            ' Disposes the table on every path, including a failed query.
            If Not IsNothing(dtParty) Then dtParty.Dispose()
        End Try
        Return lSuccess
    End Function

    Private Function PrepareToLoadBill() As Boolean
        Dim Cans As Boolean = False

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Totals and the amount label are reset to zero first, so a failed load does not leave
            ' the previous bill's amount displayed.
            NET_AMOUNT = 0.0
            ACTUAL_NET_AMOUNT = 0.0

            ' When the exchange dialog option is on, the label prefix follows the dealing
            ' currency, with USD as the fallback for any other value.
            If APP_OPTIONS.CO_ENBL_EXCNG_DLG = "1" Then
                Select Case APP_OPTIONS.CO_CURRENCY_DEALING
                    Case "INDIAN RUPEE"
                        lbl_NetAmount.Text = "RS. : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
                    Case "UAE DIRHAM"
                        lbl_NetAmount.Text = "DHRS: " & 0.ToString(COMPANY_DESIMALS_FORMAT)
                    Case Else
                        lbl_NetAmount.Text = "USD : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
                End Select
            Else
                lbl_NetAmount.Text = "Amount : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
            End If

            ' The three loads that follow use the bill id in txt_Bill.Tag, and each runs only if
            ' the previous one succeeded; the message names the step that failed.
            ShowProcess(True, "Loading Bill...")

            'Load Bill Master Details
            If LoadBillMaster(txt_Bill.Tag) Then
                'load transactions
                If LoadBillTransactions(txt_Bill.Tag) Then
                    'load Bill Add/Less Rows
                    If LoadBillAddLessTrasactions(txt_Bill.Tag) Then
                        'calc total amount on load so that all trans sum +/- worked out
                        'so that if touch edit then accurate
                        CalculateNETAmount(False)

                        ' The net amount is computed only after the add/less rows are loaded, so
                        ' the total includes them; the copy-bill button appears only after a full
                        ' load.
                        btn_copybill.Visible = True

                        Cans = True
                    Else
                        MessageBox.Show("Could not Load Bill Add/Less Transactions [LoadBillAddLessTrasactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                Else
                    MessageBox.Show("Could not Load Bill Transactions [LoadBillTransactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                MessageBox.Show("Could not Load Bill Master Transactions." & vbCrLf & "Bill Voucher " & txt_Bill.Tag.ToString & " does not exist or invalid [LoadBillMaster].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception

            ' Any exception makes the load count as failed.
            Cans = False
            Exceptions(ex.Message, "PrepareToLoadBillInfo")
        Finally
            ' Focus moves to the challan field, Save is re-enabled and the progress display and
            ' cursor are restored whether the load succeeded or not.
            txt_Challan.Focus()
            btn_Save.Enabled = True
            ShowProcess(False, "")

            Me.Cursor = Cursors.Default
        End Try
        Return Cans

    End Function

End Class
