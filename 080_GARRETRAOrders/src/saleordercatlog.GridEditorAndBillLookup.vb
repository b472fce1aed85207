' Drives the sale-order screen's in-grid item editor and its pop-up item lister, and loads an
' existing bill by voucher number. Typing in txt_GrdEditor searches flx_ItemList in a mode chosen
' by APP_OPTIONS, BARCODE_ENTRY and the first typed character. The key handlers move the lister's
' selection, and Enter hands the choice to SelectItem. Loading a bill runs in two stages.
' PrepareToLoadExistedBill first resolves the voucher to a transaction ID in txt_Bill.Tag and
' refuses bills reserved by another computer. Only then does PrepareToLoadBill read the master,
' the lines and the add/less entries in that order, and success switches the form into edit mode.
Imports GARRETRA.Options
Imports GARRETRA.Listers
Imports GARRETRA.Listers.AccountLister
Imports MySql.Data.MySqlClient
Imports GARRETRA.Printing
Imports GARRETRA.Users
Imports GARRETRA.Listers.ItemDesignSearchLister
Imports GARRETRA.Listers.QualitySearchLister
Imports GARRETRA.Listers.DesignSearchLister
Imports GARRETRA.Listers.ProductSearchLister

Partial Public Class saleordercatlog
    Inherits System.Windows.Forms.Form

    Private Sub txt_GrdEditor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.TextChanged
        ' In DEFAULT lister mode the list is refreshed on every change of text, before any of the
        ' searching below.
        If LISTERTYPE = "DEFAULT" Then
            RefreshItemList()
        End If


        ' The searches below run only for non-empty text and only when the item-group lister
        ' option is "0".
        If txt_GrdEditor.Text.Length > 0 Then
            'Handle loose searching....
            If APP_OPTIONS.CO_ITMGRP_LISTER = "0" Then
                ' In barcode mode the whole text is looked up in the lister's "code" column. A
                ' miss rejects the scan outright instead of narrowing the text.
                If BARCODE_ENTRY Then
                    'load the selected row....
                    flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, flx_ItemList.Cols("code").Index, False, False, False)
                    ' A negative row means FindRow found no match.
                    If flx_ItemList.Row < 0 Then
                        If flx_ItemList.Visible Then ShowItemLister(False)
                        MessageBox.Show("Item/Quality does not exist. [Item code : " + txt_GrdEditor.Text + "]", My.Application.Info.Title, _
                                                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        txt_GrdEditor.Clear()
                        ' Sends the entry grid back to its itcode column, so the next scan lands
                        ' on the item code.
                        flx_Entry.Col = flx_Entry.Cols("itcode").Index
                    Else
                        If flx_ItemList.Visible = False Then ShowItemLister(True)
                    End If
                Else
                    ' A leading comma switches the search to lister column 1, with commas stripped
                    ' from the text. For example, ",shi" searches column 1 for "shi".
                    If Mid(txt_GrdEditor.Text.Trim, 1, 1) = "," Then
                        If flx_ItemList.Visible = False Then ShowItemLister(True)
                        flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text.Trim.Replace(",", ""), _
                                          1, 1, False, False, False)
                        If flx_ItemList.Row < 0 Then
                            ' Dropping the last character changes Text, which raises TextChanged
                            ' again, so the search reruns on the shorter text. If "ABX" finds no
                            ' row, the editor falls back to "AB" and keeps shortening until
                            ' something matches or the text is empty. The caret is then put back
                            ' at the end.
                            txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                            txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                        Else
                            flx_ItemList.TopRow = flx_ItemList.Row
                        End If

                    ElseIf Mid(txt_GrdEditor.Text.Trim, 1, 1) = "*" Then
                        ' A leading asterisk only opens the lister and runs no search.
                        If flx_ItemList.Visible = False Then ShowItemLister(True)
                    Else
                        If flx_ItemList.Visible = False Then ShowItemLister(True)
                        ' With option "0", search is on column 0 and unmatched characters are
                        ' rejected as above. Any other value takes the Else branch, which only
                        ' moves the lister's row and never trims the text, so codes that are not
                        ' in the list can be typed.
                        If APP_OPTIONS.CO_ADD_NW_ITM_SALE_ENT = "0" Then
                            flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, _
                                                   1, 0, False, False, False)
                            ' When the current entry row already holds a positive ITEMCODE, no
                            ' character is removed and the list is not scrolled.
                            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) > 0 Then
                                'Check if this is New Item
                                'so no need to continue checking and matching;
                            Else
                                If flx_ItemList.Row < 0 Then
                                    txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                                    txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                                Else
                                    ' Scrolls so the matched row becomes the top visible row of
                                    ' the lister.
                                    flx_ItemList.TopRow = flx_ItemList.Row
                                End If
                            End If
                        Else
                            'This option allows people to enter new items directly into the sale grid;
                            'by not automatically showing what you type in the itemlister;
                            flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, _
                                                   1, 0, False, True, False)
                        End If


                    End If

                End If
            End If
        End If
    End Sub

    Private Sub txt_GrdEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Leave
        ' Leaving the editor always hides the lister, whatever mode is active.
        ShowItemLister(False)
    End Sub

    Private Sub txt_GrdEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_GrdEditor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Move to the previous Rown....
                e.Handled = True

                ' Up stops at row 1 and Down stops at the last row. Handled keeps the arrow keys
                ' from acting on the editor itself.
                If flx_ItemList.Row > 1 Then
                    flx_ItemList.Row = flx_ItemList.Row - 1
                    If LISTERTYPE = "ITEM AND DESIGN" Then
                        If BARCODE_ENTRY = True Then
                        Else

                        End If
                    Else

                    End If
                End If

            Case Keys.Down
                'Move to the next row....
                e.Handled = True

                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then
                    flx_ItemList.Row = flx_ItemList.Row + 1
                    If LISTERTYPE = "ITEM AND DESIGN" Then

                        If BARCODE_ENTRY = True Then
                        Else
                        End If
                    Else

                    End If
                End If
            Case Keys.Enter
                ' Enter selects when there is text or the lister is showing. With empty text and a
                ' hidden lister, the key is swallowed and the lister opened, so a first Enter
                ' opens it and a second one chooses.
                If (txt_GrdEditor.Text.Trim.Length > 0) Or flx_ItemList.Visible = True Then
                    SelectItem()
                ElseIf txt_GrdEditor.Text.Trim.Length = 0 Or flx_ItemList.Visible = False Then
                    e.Handled = True
                    ShowItemLister(True)
                Else
                    e.Handled = True
                End If


            Case Keys.PageDown
                'Move to the end of the row....
                e.Handled = True
                ' PageDown and PageUp jump the lister's current column to the last and the first
                ' column.
                flx_ItemList.Col = flx_ItemList.Cols.Count - 1
            Case Keys.PageUp
                e.Handled = True
                flx_ItemList.Col = 0
            Case Keys.Escape
                ' Escape hides the lister without setting Handled, so the key still reaches later
                ' handlers.
                ShowItemLister(False)
        End Select

    End Sub

    Private Sub txt_GrdEditor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Enter
        ' DEFAULT mode always opens the lister on entry. Other modes open it only when the editor
        ' already holds text.
        Select Case LISTERTYPE.ToUpper
            Case "DEFAULT"
                ShowItemLister(True)
                Return ' Exit Sub
            Case Else

        End Select

        If txt_GrdEditor.TextLength > 0 Then
            If flx_ItemList.Visible = False Then ShowItemLister(True)
        End If
    End Sub
    Private Sub txt_GrdEditor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_GrdEditor.Validating
        ' In DEFAULT mode no existence check runs on validation.
        Select Case LISTERTYPE.ToUpper
            Case "DEFAULT"
                Return ' Exit Sub
            Case Else

        End Select

        If txt_GrdEditor.Text.Length = 0 Then
        Else
            ' e.Cancel is never set here, so validation never holds focus in the editor.
            If CheckItemQualityExistance(txt_GrdEditor.Text) = False Then

            End If
        End If

    End Sub
    ''' <summary>
    ''' Up becomes Shift+Tab and Enter or Down become Tab through SendKeys, moving focus along the
    ''' form's tab order.
    ''' </summary>
    Private Sub txt_VucherNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VucherNo.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Move to the previous Rown....
                System.Windows.Forms.SendKeys.Send("+{TAB}")
            Case Keys.Enter, Keys.Down
                'Move to the next row....
                System.Windows.Forms.SendKeys.Send("{TAB}")
        End Select
    End Sub


    Private Function PrepareToLoadExistedBill() As Boolean
        ' Stays False unless the bill is found, is not reserved and fully loads.
        PrepareToLoadExistedBill = False
        '' Load: Check If the previous day bill is Reserved...
        Dim ResultTable As New DataTable
        Dim row As DataRow
        Try
            ' CInt raises on non-numeric voucher text. The Catch then reports it and the function
            ' returns False.
            ResultTable = Services.GetBillIDWithReservationStatus(CInt(txt_VucherNo.Text), Me._CompanyID, Me._mnuType, conn).Tables(0)
            If ResultTable.Rows.Count > 0 Then
                ' Every returned row is processed, so with several rows txt_Bill.Tag ends up set
                ' from the last one.
                For Each row In ResultTable.Rows
                    ' A non-null drvSerial marks the bill as reserved by another session. Null PC
                    ' or user names are shown as <UNKNOWN>.
                    If IsDBNull(row("drvSerial")) = False Then
                        'ALREADY RESERVED BILL....
                        Me.ShowMessageIfReservered = False
                        MessageBox.Show("The referred Bill is under editing on Computer " & IIf(IsDBNull(row("PCName")), "<UNKNOWN>", row("PCName")) & vbNewLine & _
                        "[Reference ID: " & row("drvSerial") & "] by " & IIf(IsDBNull(row("UserName")), "<UNKNOWN>", row("UserName")) & "." & vbNewLine & _
                        vbNewLine & "You can not access this Bill at this time.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' Tag 0 blocks the load below, and the bill box gets GeneratedBill back.
                        txt_Bill.Tag = 0
                        txt_Bill.Text = GeneratedBill
                    Else
                        ' TrnasID becomes the key that PrepareToLoadBill passes to each loader.
                        txt_Bill.Tag = row.Item("TrnasID")
                        Me.ErrProvdr.SetError(txt_Account, "")
                    End If


                Next
            Else
                'Encounted problems in retrieving the Bill according to the given voucher number....
                If Me.LOADING = False Then
                    ' While LOADING is set, the missing-challan warning is suppressed.
                    Me.ShowMessageIfReservered = False
                    MessageBox.Show("Referred Challan does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If

            '' Load: Check If the previous day bill is Reserved....(END HERE).
            If Val(txt_Bill.Tag) <> 0 Then
                ' Only a nonzero Tag triggers the load. Only a complete load relabels Save as
                ' Update, enables Print and sets EditMode.
                PrepareToLoadExistedBill = PrepareToLoadBill()
                If PrepareToLoadExistedBill Then
                    btn_Save.Text = "&Update [Ctrl+S]"
                    btn_Print.Enabled = True
                    Me.EditMode = True
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToLoadExistedBill")
        Finally
            ' Disposes the table returned by the service, which replaced the initial empty one
            ' unless that call threw.
            ResultTable.Dispose()
            row = Nothing
        End Try

    End Function

    Private Sub txt_Bill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Bill.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                'Move to the previous Rown....
                System.Windows.Forms.SendKeys.Send("+{TAB}")
            Case Keys.Enter, Keys.Down
                'Move to the next row....
                System.Windows.Forms.SendKeys.Send("{TAB}")
        End Select
    End Sub
    Private Function PrepareToLoadBill() As Boolean
        ''Load BillMaster,BillTransactions and BillAddLessTransactions;
        PrepareToLoadBill = False
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Totals and the amount label are zeroed before loading, so the screen starts from
            ' 0.00 whether or not the load succeeds.
            NET_AMOUNT = 0
            ACTUAL_NET_AMOUNT = 0
            lbl_NetAmount.Text = "Amount : 0.00"
            Me.ShowProcess(True, "Loading Bill...")
            ' The three loads run in a fixed order, and each runs only after the previous one
            ' returns True. The first failure shows a message naming that loader and leaves the
            ' result False.
            If LoadBillMaster(txt_Bill.Tag) = True Then
                If LoadBillTransactions(txt_Bill.Tag) = True Then
                    If LoadBillAddLessTrasactions(txt_Bill.Tag) = True Then
                        PrepareToLoadBill = True
                    Else
                        MessageBox.Show("Could not Load Bill Add/Less Transactions [LoadBillAddLessTrasactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    MessageBox.Show("Could not Load Bill Transactions [LoadBillTransactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                MessageBox.Show("Could not Load Bill Master Transactions." & vbNewLine & _
                                "Bill Voucher " & txt_Bill.Tag.ToString & " does not exist or invalid [LoadBillMaster].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            PrepareToLoadBill = False
            Exceptions(ex.Message, "PrepareToLoadBillInfo")
        Finally
            ' Finally always re-enables Save and clears the progress display and wait cursor, even
            ' after an exception.
            btn_Save.Enabled = True
            Me.ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try

    End Function

End Class
