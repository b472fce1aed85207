' Item entry and bill loading for the sale return form. As the user types in the grid's cell
' editor, the text drives a lookup in the item lister grid, which is shown, scrolled or hidden
' depending on the item-group-lister, barcode and add-new-item options. Arrow, page, Enter and
' Escape keys on the editor steer that lister and pick an item. The voucher field feeds
' PrepareToLoadExistedBill, which refuses bills reserved by another session. Otherwise it calls
' PrepareToLoadBill, which fills master, item and add/less data in that order before the form
' switches to edit mode.
Imports GARRETRA.CommonClass
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports Tax_Calculation

Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

#Region "Class Declarations"


#End Region

#Region "Form Level Declarations"

#End Region


    ''' <summary>
    ''' Runs on every keystroke, and again when the handler shortens the text itself, since
    ''' assigning Text raises this event once more. Lookup only happens while the item-group lister
    ''' option is "0".
    ''' </summary>
    Private Sub txt_GrdEditor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.TextChanged
        RefreshItemList()
        If txt_GrdEditor.Text.Length > 0 Then
            If (APP_OPTIONS.CO_ITMGRP_LISTER = "0") Then
                If (BARCODE_ENTRY = True) Then
                    ' A barcode must match the "code" column; FindRow returns -1 when nothing
                    ' matches, which leaves the lister with no current row.
                    flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, flx_ItemList.Cols("code").Index, False, False, False)
                    ' An unknown code is rejected outright: the lister is hidden, the editor
                    ' cleared and the entry grid sent back to the item code column, so the next
                    ' scan starts fresh.
                    If flx_ItemList.Row < 0 Then
                        If flx_ItemList.Visible = True Then ShowItemLister(False)
                        MessageBox.Show("Item/Quality does not exist. [Item code : " & txt_GrdEditor.Text & "]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txt_GrdEditor.Clear()
                        flx_Entry.Col = flx_Entry.Cols("itcode").Index
                    Else
                        If flx_ItemList.Visible = False Then ShowItemLister(True)
                    End If
                Else
                    ' A leading comma switches the search to lister column 1, with the commas
                    ' stripped from the search text.
                    If Mid(txt_GrdEditor.Text.Trim, 1, 1) = "," Then
                        If flx_ItemList.Visible = False Then ShowItemLister(True)
                        flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text.Trim.Replace(",", ""), 1, 1, False, False, False)
                        If flx_ItemList.Row < 0 Then
                            ' Dropping the last typed character means the text can only grow while
                            ' it still matches a row. For example, typing "ABX" where only "AB..."
                            ' rows exist turns the text back into "AB", and the repeated
                            ' TextChanged then finds a match.
                            txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                            txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                        Else
                            flx_ItemList.TopRow = flx_ItemList.Row
                        End If
                    Else
                        If flx_ItemList.Visible = False Then ShowItemLister(True)
                        ' With option "0" unmatched keystrokes are trimmed off as above, but only
                        ' while the current entry row has no item code yet.
                        If APP_OPTIONS.CO_ADD_NW_ITM_SALE_ENT = "0" Then
                            flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, 0, False, False, False)
                            If (Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) > 0) Then
                            Else
                                If flx_ItemList.Row < 0 Then
                                    txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                                    txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                                Else
                                    flx_ItemList.TopRow = flx_ItemList.Row
                                End If

                            End If
                        Else
                            ' When new items are allowed, the text is kept as typed and a row is
                            ' selected only on a full match, so free text for a new item survives.
                            flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, 0, False, True, False)
                        End If

                    End If
                End If

            End If
        End If
    End Sub

    Private Sub txt_GrdEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Leave
        ShowItemLister(False)
    End Sub

    ''' <summary>
    ''' The editor keeps focus while these keys move the lister's selection, so the user never
    ''' leaves the cell to choose an item.
    ''' </summary>
    Private Sub txt_GrdEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_GrdEditor.KeyDown
        Select Case e.KeyCode
            Case Keys.Down
                e.Handled = True
                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then
                    flx_ItemList.Row = flx_ItemList.Row + 1
                End If
            Case Keys.Up
                e.Handled = True
                ' Stops at row 1, keeping the selection off row 0.
                If flx_ItemList.Row > 1 Then
                    flx_ItemList.Row = flx_ItemList.Row - 1
                End If

            Case Keys.Enter
                ' Enter acts only when the lister has a selected row. With typed text or a visible
                ' lister it picks that item; with an empty editor and a hidden lister the first
                ' Enter only opens the lister.
                If flx_ItemList.Row > 0 Then
                    If txt_GrdEditor.Text.Trim.Length > 0 Or flx_ItemList.Visible = True Then
                        SelectItem()

                    ElseIf txt_GrdEditor.Text.Trim.Length = 0 Or flx_ItemList.Visible = False Then
                        e.Handled = True
                        ShowItemLister(True)
                    Else
                        e.Handled = True
                    End If


                End If

            ' PageDown and PageUp jump the lister's current column to its last or first column.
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
    ''' The lister pops up on entering the editor unless the item-group lister option is "1".
    ''' </summary>
    Private Sub txt_GrdEditor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Enter
        If (APP_OPTIONS.CO_ITMGRP_LISTER = "1") Then Exit Sub
        ShowItemLister(True)
    End Sub

    Private Sub txt_GrdEditor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_GrdEditor.Validating
        ' Nothing is checked in group-lister mode or for an empty editor.
        If (APP_OPTIONS.CO_ITMGRP_LISTER = "1") Then Exit Sub
        If txt_GrdEditor.Text.Length = 0 Then
            Exit Sub
        End If

        If CheckItemQualityExistance(txt_GrdEditor.Text) = False Then
        End If
    End Sub
    ''' <summary>
    ''' Up moves focus to the previous control and Down or Enter to the next, by sending Shift+Tab
    ''' or Tab.
    ''' </summary>
    Private Sub txt_VucherNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VucherNo.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SendKeys.Send("+{TAB}")
            Case Keys.Down, Keys.Enter
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' Returns True only when the bill behind the voucher number is free and fully loaded.
    ''' txt_Bill.Tag carries the transaction id into PrepareToLoadBill; 0 there means nothing is
    ''' loaded.
    ''' </summary>
    Private Function PrepareToLoadExistedBill() As Boolean
        PrepareToLoadExistedBill = False
        Dim dTbl As DataTable = New DataTable
        Dim rw As DataRow
        Try
            ' CInt throws on a non-numeric voucher number; the Catch below logs it and the
            ' function returns False.
            dTbl = Services.GetBillIDWithReservationStatus(CInt(txt_VucherNo.Text), _CompanyID, _mnuType, conn).Tables(0)
            If dTbl.Rows.Count > 0 Then
                For Each rw In dTbl.Rows
                    ' A non-null drvSerial marks the bill as reserved by another session. The tag
                    ' is reset to 0 and the bill box gets GeneratedBill back, so the load below is
                    ' skipped. When several rows come back, the last one decides the tag.
                    If Not IsDBNull(rw.Item("drvSerial")) Then
                        ShowMessageIfReservered = False
                        Dim msg As String = "The referred Bill is under editing on Computer " & IIf(IsDBNull(rw.Item("PCName")) = True, "<UNKNOWN>", rw.Item("PCName")) & vbCrLf & "[Reference ID: " & rw.Item("drvSerial") & "] by " & IIf(IsDBNull(rw.Item("UserName")) = True, "<UNKNOWN>", rw.Item("UserName")) & "." & vbCrLf & vbCrLf & "You can not access this Bill at this time."
                        MessageBox.Show(msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txt_Bill.Tag = 0
                        txt_Bill.Text = GeneratedBill
                    Else
                        txt_Bill.Tag = rw.Item("TrnasID")
                        ErrProvdr.SetError(txt_Account, "")
                    End If
                Next
            Else
                ShowMessageIfReservered = False
                MessageBox.Show("Referred Bill does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Edit mode is entered only after a successful load: the Save caption changes to
            ' Update and printing becomes possible.
            If Val(txt_Bill.Tag) > 0 Then
                PrepareToLoadExistedBill = PrepareToLoadBill()
                If PrepareToLoadExistedBill = True Then
                    btn_Save.Text = "&Update [Ctrl+S]"
                    btn_Print.Enabled = True
                    EditMode = True
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToLoadExistedBill")
        Finally
            dTbl.Dispose() : rw = Nothing
        End Try
    End Function

    Private Sub txt_Bill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Bill.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SendKeys.Send("+{TAB}")
            Case Keys.Down, Keys.Enter
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' Loads master, item lines and add/less lines in that order, each step only if the one before
    ''' returned True. The net amount is recalculated only after all three succeed, and any failure
    ''' names the step that failed and returns False.
    ''' </summary>
    Private Function PrepareToLoadBill() As Boolean
        PrepareToLoadBill = False
        Try
            Cursor = Cursors.WaitCursor
            ' Totals and their labels are cleared first, so a failed load leaves no amounts from
            ' the previous bill on screen.
            NET_AMOUNT = 0 : ACTUAL_NET_AMOUNT = 0 : lbl_NetAmount.Text = "Amount : 0.00" : LBL_TDSLESSAMT.Text = "After TDS: 0.00"
            ShowProcess(True, "Loading Bill...")
            '-- Master Fields
            If LoadBillMaster(CInt(txt_Bill.Tag)) = True Then
                If LoadBillTransactions(CInt(txt_Bill.Tag)) = True Then
                    If LoadBillAddLessTrasactions(CInt(txt_Bill.Tag)) = True Then
                        CalculateNETAmount(False)
                        btnEData.Visible = True
                        PrepareToLoadBill = True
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
            PrepareToLoadBill = False
            Exceptions(ex.Message, "PrepareToLoadBillInfo")
        Finally
            ' These steps run on success and failure alike, so Save is re-enabled and the progress
            ' display and wait cursor are always removed.
            txt_Challan.Focus()
            btn_Save.Enabled = True
            ShowProcess(False, "")
            Cursor = Cursors.Default
        End Try

    End Function

End Class
