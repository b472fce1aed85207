' Lets the user pick items for a sale challan from a separate item list grid while typing in the
' entry grid's cell editor, and reopens a saved challan from its voucher number. As the user
' types, the list is searched and scrolled. Arrow and page keys move the list's selection, Enter
' hands over to SelectItem, and leaving the editor or pressing Escape hides the list. LISTERTYPE,
' BARCODE_ENTRY and APP_OPTIONS decide which search runs. PrepareToLoadExistedBill puts the chosen
' bill id into txt_Bill.Tag, and PrepareToLoadBill reads it from there to load the master, the
' transactions and the add/less rows in that order.
Imports GARRETRA.Common
Partial Public Class SaleChallanForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every change to the editor text, including the change made inside the comma branch
    ''' below, so that branch re-enters this handler each time it trims a character.
    ''' </summary>
    Private Sub txt_GrdEditor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.TextChanged

        '** PURPOSE: Locate records in the item list as the user types.
        '** COMMENTS: If the user types a comma (,) character first, then exclude the character and search the item list with the rest of the text.
        '**          : If the user types an asterisk (*) character as the first character, then show the item list.
        If LISTERTYPE = "DEFAULT" Then RefreshItemList()

        ' With empty text only the DEFAULT refresh above happens; no search runs.
        If txt_GrdEditor.Text.Length > 0 Then

            ' Every search below runs only when this option is "0"; any other value leaves the
            ' list untouched.
            If APP_OPTIONS.CO_ITMGRP_LISTER = "0" Then 'APP_OPTIONS.CO_ITMGRP_LISTER shows whether options has been set to switch Item/Group Lister

                If BARCODE_ENTRY Then

                    ' In barcode mode the typed text is searched in the list's "code" column,
                    ' starting at row 1; a negative Row means no match.
                    flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, flx_ItemList.Cols("code").Index, False, False, False)

                    If flx_ItemList.Row < 0 Then '** No Item Available in the flx_ItemList

                        If flx_ItemList.Visible Then ShowItemLister(False)

                        ' On a miss the text is cleared and the entry grid goes back to the itcode
                        ' column, so the user must scan or type the code again.
                        MessageBox.Show("Item/Quality does not exist. [Item code : " & txt_GrdEditor.Text & "]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                        txt_GrdEditor.Clear()

                        flx_Entry.Col = flx_Entry.Cols("itcode").Index

                    Else

                        If Not flx_ItemList.Visible Then ShowItemLister(True)

                    End If


                ElseIf Mid(txt_GrdEditor.Text.Trim, 1, 1) = "," Then

                    If Not flx_ItemList.Visible Then ShowItemLister(True) '** This condition added at the end
                    ' All commas are stripped before searching column 1, so ",12" searches for
                    ' "12".
                    flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text.Trim.Replace(",", ""), 1, 1, False, False, False)

                    If flx_ItemList.Row < 0 Then

                        ' Drops the last typed character when nothing matches. Setting Text raises
                        ' TextChanged again, so the shorter text is searched at once, e.g. ",12x"
                        ' then ",12".
                        txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                        txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length

                    Else

                        ' Scrolls the list so the found row is shown first.
                        flx_ItemList.TopRow = flx_ItemList.Row

                    End If


                ElseIf Mid(txt_GrdEditor.Text.Trim, 1, 1) = "*" Then

                    ' A leading asterisk only opens the list; nothing is searched.
                    If Not flx_ItemList.Visible Then ShowItemLister(True)

                Else

                    If Not flx_ItemList.Visible Then ShowItemLister(True)

                    If APP_OPTIONS.CO_ADD_NW_ITM_SALECH_ENT = "0" Then

                        ' FindDataRow returns 0 when nothing is found, so it is mapped to -1 to
                        ' match the FindRow convention that a negative Row means no match.
                        Dim dataRow As Integer = FindDataRow(txt_GrdEditor.Text)
                        flx_ItemList.Row = If(dataRow > 0, dataRow, -1)

                        ' If the current entry row already holds a nonzero ITEMCODE, the list is
                        ' not scrolled to the match.
                        If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) > 0 Then

                        Else

                            If flx_ItemList.Row < 0 Then


                            Else
                                flx_ItemList.TopRow = flx_ItemList.Row

                            End If

                        End If
                    Else

                        ' With the other option, column 0 is searched with FindRow, and its fifth
                        ' argument is True here, unlike the other searches in this handler.
                        flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, 0, False, True, False)

                    End If


                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' Scans rows 1 to the last row (row 0 is skipped) for the first whose column 0 display text
    ''' contains the given text, compared case-sensitively. Rows "XAB" then "AB" with text "AB"
    ''' return the "XAB" row. Any exception is swallowed and the row found so far, or 0, is
    ''' returned.
    ''' </summary>
    Private Function FindDataRow(ByVal text As String) As Integer

        FindDataRow = 0
        Try
            For n As Integer = 1 To flx_ItemList.Rows.Count - 1
                If flx_ItemList.GetDataDisplay(n, 0).Contains(text) Then
                    FindDataRow = n

                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try

    End Function

    Private Sub txt_GrdEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Leave

        ShowItemLister(False)

    End Sub

    ''' <summary>
    ''' Up and Down are marked handled so the caret stays put in the editor while the list's
    ''' selection moves instead; the checks keep Row between 1 and the last row.
    ''' </summary>
    Private Sub txt_GrdEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_GrdEditor.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                e.Handled = True

                If flx_ItemList.Row > 1 Then

                    flx_ItemList.Row -= 1

                    If LISTERTYPE = "ITEM AND DESIGN" Then

                        If BARCODE_ENTRY Then

                        Else

                        End If

                    Else

                    End If

                End If

            Case Keys.Down

                e.Handled = True

                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then

                    flx_ItemList.Row += 1

                    If LISTERTYPE = "ITEM AND DESIGN" Then

                        If BARCODE_ENTRY Then

                        Else

                        End If

                    Else

                    End If

                End If

            Case Keys.Enter, Keys.Return

                ' Enter selects when there is text or the list is open. With empty text and a
                ' hidden list, the key is consumed and the list is opened instead.
                If txt_GrdEditor.Text.Trim.Length > 0 Or flx_ItemList.Visible Then

                    SelectItem()

                ElseIf txt_GrdEditor.Text.Trim.Length = 0 Or Not flx_ItemList.Visible Then

                    e.Handled = True

                    ShowItemLister(True)

                Else

                    e.Handled = True

                End If

            Case Keys.PageDown

                e.Handled = True

                ' PageDown and PageUp move the list's current column to its last or first column.
                flx_ItemList.Col = flx_ItemList.Cols.Count - 1

            Case Keys.PageUp

                e.Handled = True

                flx_ItemList.Col = 0

            Case Keys.Escape

                ShowItemLister(False)

        End Select

    End Sub
    ''' <summary>
    ''' For DEFAULT the list always opens on focus; for other lister types it opens only if the
    ''' editor already holds text.
    ''' </summary>
    Private Sub txt_GrdEditor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Enter

        Select Case LISTERTYPE.ToUpper
            Case "DEFAULT"
                ShowItemLister(True)
            Case Else

                If txt_GrdEditor.TextLength > 0 Then

                    If Not flx_ItemList.Visible Then ShowItemLister(True)

                End If

        End Select

    End Sub
    ''' <summary>
    ''' For DEFAULT nothing is validated. For other types, non-empty text is passed to
    ''' CheckItemQualityExistance, but e.Cancel is never set, so focus always leaves.
    ''' </summary>
    Private Sub txt_GrdEditor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_GrdEditor.Validating

        Select Case LISTERTYPE.ToUpper
            Case "DEFAULT"

                Exit Sub

            Case Else
        End Select

        If txt_GrdEditor.Text.Length = 0 Then
        ElseIf Not CheckItemQualityExistance(txt_GrdEditor.Text) Then
        End If

    End Sub

    ''' <summary>
    ''' "+{TAB}" sends Shift+Tab to move focus backward; Down and Enter send Tab.
    ''' </summary>
    Private Sub txt_VucherNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VucherNo.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                '** Go to previous text box
                SendKeys.Send("+{TAB}")

            Case Keys.Down, Keys.Enter, Keys.Return
                '** Jump to next text box
                SendKeys.Send("{TAB}")
        End Select
    End Sub
    ''' <summary>
    ''' Returns True only when a bill was found, is not locked elsewhere, and PrepareToLoadBill
    ''' succeeded. A non-numeric voucher number or Tag makes CInt throw; the Catch reports it and
    ''' False is returned.
    ''' </summary>
    Private Function PrepareToLoadExistedBill() As Boolean
        Dim result As Boolean = False
        Dim dt As New DataTable
        Dim dr As DataRow
        Try
            ErrProvdr.SetError(txt_Account, "")

            With _ComnFunc

                ' Navigates to the typed voucher number before any reservation is released or
                ' queried.
                Call .MoveBetweenVouchers(Nothing, _
                                         GARRETRA.Common.comfunc.MoveTo.VouchNo, _
                                         CInt(txt_VucherNo.Text), _
                                         _mnuType,
                                         _CompanyID,
                                         CInt(Tag), _
                                         _DSerial, _
                                         conn, _
                                         btn_Previous, _
                                         btn_Next, _
                                         Nothing, _
                                         Nothing)


            End With

            '** Releese the Reservation of the Company if done before
            Services.ReleaseVoucherReservation(CInt(Tag), _DSerial, conn)

            '** Release the reservations done by the User/Computer with the BillID if the Bill is in the Edit phase previously
            Services.ReleaseEditModeReserveations(CInt(Tag), _DSerial, _mnuType, conn)

            '** Retrieve the BillID only. The Reservation status of the Bill is taken under consideration to filter the result set.
            dt = Services.GetBillIDWithReservationStatus(CInt(txt_VucherNo.Text), _CompanyID, _mnuType, conn).Tables(0)

            ' Every returned row is processed and each one overwrites txt_Bill.Tag, so the last
            ' row decides. With rows [locked, free] the free id is loaded; with [free, locked] Tag
            ' ends at 0 and nothing loads.
            If dt.Rows.Count > 0 Then

                '** Check each Bill ID for a lock by another User/Computer.
                For Each dr In dt.Rows

                    If Not IsDBNull(dr("drvSerial")) Then

                        ShowMessageIfReservered = False

                        Dim msg As String = "The referred Bill is under editing on Computer " & _
                            IIf(IsDBNull(dr("PCName")), "<UNKNOWN>", dr("PCName")) & vbNewLine & _
                            "[Reference ID: " & dr("drvSerial") & "] by " & _
                            IIf(IsDBNull(dr("UserName")), "<UNKNOWN>", dr("UserName")) & "." & vbNewLine & _
                            vbNewLine & _
                            "You can not access this Bill at this time."

                        MessageBox.Show(msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' A Tag of 0 blocks the load below, and the bill box goes back to
                        ' GeneratedBill.
                        txt_Bill.Tag = 0
                        txt_Bill.Text = GeneratedBill

                    Else

                        txt_Bill.Tag = dr("TrnasID")
                        ErrProvdr.SetError(txt_Account, "")

                    End If

                Next

            Else
                '** No Vouchers exist with the given Voucher No
                '** Show a warning message only if the form has finished loading

                If Not LOADING Then
                    ' The message is suppressed while LOADING so startup shows no warning.
                    ShowMessageIfReservered = False
                    MessageBox.Show("Referred Challan does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End If

            End If

            ' EditMode follows the load result, so a failed load leaves the form out of edit mode.
            If Val(txt_Bill.Tag) > 0 Then

                result = PrepareToLoadBill()
                EditMode = result

            End If

        Catch ex As Exception
            Call Exceptions(ex.Message, "PrepareToLoadExistedBill")
        Finally

            ' Runs even after an exception; if the query threw, dt is still the empty table
            ' created above.
            dt.Dispose()
            dr = Nothing

        End Try
        Return result
    End Function

    Private Sub txt_Bill_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Bill.KeyDown

        Select Case e.KeyCode

            Case Keys.Up

                '** Go to previous text box
                SendKeys.Send("+{TAB}")

            Case Keys.Down, Keys.Return, Keys.Enter

                '** Jump to next text box
                SendKeys.Send("{TAB}")
        End Select

    End Sub

    ''' <summary>
    ''' Totals and the amount label are reset first, so a failed load shows 0.00. Each loader runs
    ''' only if the previous one succeeded, and a failure shows a message naming that step. On
    ''' success Print is enabled and focused, and Close becomes Cancel.
    ''' </summary>
    Private Function PrepareToLoadBill() As Boolean

        PrepareToLoadBill = False

        Try

            Me.Cursor = Cursors.WaitCursor

            ErrProvdr.SetError(txt_Account, "")

            NET_AMOUNT = 0.0
            ACTUAL_NET_AMOUNT = 0.0
            lbl_NetAmount.Text = "Amount : 0.00"

            Call ShowProcess(True, "Loading Bill...")

            '** Load Bill Master information
            If LoadBillMaster(CInt(txt_Bill.Tag)) Then

                '** Load Bill Transactions
                If LoadBillTransactions(CInt(txt_Bill.Tag)) Then

                    If LoadBillAddLessTrasactions(CInt(txt_Bill.Tag)) Then

                        btn_Print.Enabled = True

                        btn_Close.Text = "&Cancel [F9]"

                        btn_Print.Select()

                        PrepareToLoadBill = True

                    Else

                        MessageBox.Show("Could not Load Bill Add/Less Transactions [LoadBillAddLessTrasactions].", _
                                        My.Application.Info.Title, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Exclamation)

                    End If

                Else

                    MessageBox.Show("Could not Load Bill Transactions [LoadBillTransactions].", _
                                    My.Application.Info.Title, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)

                End If

            Else

                MessageBox.Show("Could not Load Bill Master Transactions." & vbNewLine & _
                                "Bill Voucher " & txt_Bill.Tag.ToString & " does not exist or invalid [LoadBillMaster].", _
                                My.Application.Info.Title, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)

            End If

        Catch ex As Exception

            ' Any exception makes the function return False after it is reported.
            PrepareToLoadBill = False
            Call Exceptions(ex.Message, "PrepareToLoadBillInfo")

        Finally

            ' Save is enabled, the progress display is hidden and the cursor is restored whether
            ' the load succeeded, failed or threw.
            btn_Save.Enabled = True

            Call ShowProcess(False, "")

            Me.Cursor = Cursors.Default

        End Try

    End Function

End Class
