' Drives two parts of a purchase-return entry form: an in-grid item editor and the loading of an
' existing bill. Typing in txt_GrdEditor searches the flx_ItemList grid, and the key handlers move
' through that list; SelectItem then copies the chosen item into the current row of flx_Entry and
' closes the lister. To load a bill, PrepareToLoadExistedBill looks up the voucher's bill and
' whether it is reserved, and stores the bill id in txt_Bill.Tag. If that id is positive it calls
' PrepareToLoadBill, which runs four loaders in a fixed order, each one only after the previous
' one succeeds.
Imports System
Imports System.Math
Imports System.ComponentModel
Imports System.Data
Imports MySql.Data.MySqlClient
Imports printdilog.PrintSample
Partial Public Class pReturnTaka
    Inherits System.Windows.Forms.Form

#Region "Global Services Object"
#End Region

#Region "Special Controls"
    ''' <summary>
    ''' Walks flx_Entry's columns by upper-cased name and fills only the ones the entry grid has,
    ''' reading from the selected row of flx_ItemList; several source columns have other names, e.g.
    ''' TrnasID goes to ItemCode and PurcRate goes to Rate.
    ''' </summary>
    Private Sub SelectItem()
        Try
            Dim flx As C1.Win.C1FlexGrid.C1FlexGrid
            flx = flx_ItemList
            ' With an empty item list nothing is copied and the lister is left as it is.
            If flx.Rows.Count < 1 Then Exit Sub
            For colNo As Int32 = 0 To flx_Entry.Cols.Count - 1
                Select Case flx_Entry.Cols(colNo).Name.ToUpper
                    Case "desc1".ToUpper
                        txt_GrdEditor.Text = flx.Item(flx.Row, "ItemName")
                        flx_Entry.Item(flx_Entry.Row, "desc1") = flx.Item(flx.Row, "ItemName")
                    Case "ItemCode".ToUpper
                        flx_Entry.Item(flx_Entry.Row, "ItemCode") = flx.Item(flx.Row, "TrnasID")
                    Case "desc2".ToUpper
                        flx_Entry.Item(flx_Entry.Row, "desc2") = flx.Item(flx.Row, "Description")
                    Case "RateIncVat".ToUpper
                        ' Any nonzero value becomes True, e.g. "1" gives True, while "0" or a
                        ' blank gives Val 0 and so False.
                        flx_Entry.Item(flx_Entry.Row, "RateIncVat") = IIf(Val(flx_ItemList.Item(flx_ItemList.Row, "RateIncOfVAT")) = 0, False, True)
                    Case "VATPercentage".ToUpper
                        flx_Entry.Item(flx_Entry.Row, "VATPercentage") = Format(flx.Item(flx.Row, "VATPerc"), "0.00")
                    Case "Rate".ToUpper
                        ' Rate is filled only when the row's current rate is zero or blank, so a
                        ' rate the user typed is kept; a blank rate with PurcRate 100 becomes
                        ' "100.00".
                        If Val(flx_Entry.Item(flx_Entry.Row, "Rate")) = 0 Then flx_Entry.Item(flx_Entry.Row, "Rate") = Format(flx.Item(flx.Row, "PurcRate"), "0.00")
                    Case "AcItemRate".ToUpper
                        If Val(flx_Entry.Item(flx_Entry.Row, "AcItemRate")) = 0 Then flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(flx.Item(flx.Row, "PurcRate"), "0.00")
                    Case "cut".ToUpper
                        flx_Entry.Item(flx_Entry.Row, "cut") = flx.Item(flx.Row, "cut")
                    Case "per".ToUpper
                        ' Only the first character is kept, e.g. "Meter" becomes "M".
                        flx_Entry.Item(flx_Entry.Row, "per") = Mid(flx.Item(flx.Row, "per"), 1, 1)
                    ' These cases use literal upper-case names; they match because the column name
                    ' was upper-cased before the comparison.
                    Case "GRPNAME"
                        flx_Entry.Item(flx_Entry.Row, "GRPNAME") = flx.Item(flx.Row, "grpname")
                    Case "DESIGN_IMG"
                        flx_Entry.Item(flx_Entry.Row, "DESIGN_IMG") = flx.Item(flx.Row, "design_img")
                    Case "QNAME"
                        flx_Entry.Item(flx_Entry.Row, "QNAME") = flx.Item(flx.Row, "QNAME")
                    Case "DESG"
                        flx_Entry.Item(flx_Entry.Row, "DESG") = flx.Item(flx.Row, "DESG")
                End Select
            Next
            flx = Nothing
            ShowItemLister(False)
        Catch ex As Exception
            ' Errors are reported under the current method's name, and the lister is then not
            ' closed.
            Exceptions(ex.Message, System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
    ''' <summary>
    ''' Incremental search: a leading comma searches column 1 with all commas removed, otherwise
    ''' column 0 is searched, in both cases case-insensitive, partial-match and from row 1.
    ''' </summary>
    Private Sub txt_GrdEditor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If txt_GrdEditor.Text.Trim.Length > 0 Then
            If Mid(txt_GrdEditor.Text.Trim, 1, 1) = "," Then
                If flx_ItemList.Visible = False Then ShowItemLister(True)
                ' FindRow returns -1 when nothing matches, which sends the code to the trimming
                ' branch below.
                flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text.Trim.Replace(",", ""), 1, 1, False, False, False)
                If flx_ItemList.Row < 0 Then
                    ' Dropping the last character raises TextChanged again, so the text shrinks
                    ' until it matches or is empty; ",abx" with only "ab" in the list becomes
                    ' ",ab" and then finds its row.
                    txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                    txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                Else
                    ' Scrolls the list so the matched row sits at the top.
                    flx_ItemList.TopRow = flx_ItemList.Row
                End If
            Else
                If flx_ItemList.Visible = False Then ShowItemLister(True)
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
    Private Sub txt_GrdEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ShowItemLister(False)
    End Sub
    Private Sub txt_GrdEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                ' Up never moves above row 1, and Down never moves past the last row; e.Handled
                ' keeps the caret in the text box where it is.
                If flx_ItemList.Row > 1 Then
                    flx_ItemList.Row = flx_ItemList.Row - 1
                End If
            Case Keys.Down
                e.Handled = True
                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then flx_ItemList.Row = flx_ItemList.Row + 1
            Case Keys.Enter
                ' Enter does nothing unless a list row is selected; with text typed or the list
                ' open it picks the item, otherwise it opens the list.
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
            Case Keys.PageDown
                e.Handled = True
                ' PageDown and PageUp jump the list's column cursor to the last and first columns.
                flx_ItemList.Col = flx_ItemList.Cols.Count - 1
            Case Keys.PageUp
                e.Handled = True
                flx_ItemList.Col = 0
            Case Keys.Escape
                ShowItemLister(False)
        End Select
    End Sub
    Private Sub txt_GrdEditor_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Re-entering the editor reopens the lister only when the editor already holds text.
        If txt_GrdEditor.TextLength > 0 Then
            If flx_ItemList.Visible = False Then ShowItemLister(True)
        End If
    End Sub
    Private Sub txt_GrdEditor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If txt_GrdEditor.Text.Length = 0 Then
        ElseIf CheckItemQualityExistance(txt_GrdEditor.Text) = False Then
        End If
    End Sub
#End Region

#Region "Global Forms Controls[General]"
    ''' <summary>
    ''' Up sends Shift+Tab and Down or Enter sends Tab, so these keys move focus through the form
    ''' like Tab.
    ''' </summary>
    Private Sub txt_VucherNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                SendKeys.Send("+{TAB}")
            Case Keys.Down, Keys.Enter, Keys.Return
                SendKeys.Send("{TAB}")
        End Select
    End Sub
    ''' <summary>
    ''' Returns True only when the bill exists, no row marks it reserved, and PrepareToLoadBill
    ''' succeeds.
    ''' </summary>
    Private Function PrepareToLoadExistedBill() As Boolean
        PrepareToLoadExistedBill = False
        Dim dt As New DataTable
        Dim row As DataRow
        Try
            ' The taka panels are hidden and the three grids are cut back to their first row, so
            ' data from an earlier bill does not remain.
            ShowTakaEntry(False, "", 0, "")
            ShowTakaManul(False, 0)
            flx_p_vhers.Rows.Count = 1
            flx_dout_takas.Rows.Count = 1
            flx_taka_Entry.Rows.Count = 1

            ' The lookup is keyed by voucher number, company id and menu type.
            dt = Services.GetBillIDWithReservationStatus(txt_VucherNo.Text, _CompanyID, _mnuType, conn).Tables(0)
            If dt.Rows.Count > 0 Then
                For Each row In dt.Rows
                    ' A non-null drvSerial means another PC holds the bill; Tag is set to 0 and
                    ' the bill text goes back to GeneratedBill. Each row overwrites Tag, so the
                    ' last row decides whether loading goes ahead.
                    If IsDBNull(row("drvSerial")) = False Then
                        ShowMessageIfReservered = False
                        Dim str As String = "The referred Bill is under editing on Computer " & IIf(IsDBNull(row("PCName")), "<UNKNOWN>", row("PCName")) & vbNewLine & "You can not access this Bill at this time."
                        MessageBox.Show(str, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txt_Bill.Tag = 0
                        txt_Bill.Text = GeneratedBill
                    Else
                        txt_Bill.Tag = row("TrnasID")
                        ErrProvdr.SetError(txt_Account, "")
                    End If
                Next
            Else
                ShowMessageIfReservered = False
                MessageBox.Show("Referred Bill does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt_Bill.Tag = 0
            End If
            ' A Tag of 0 from either refusal path skips loading and leaves the result False.
            If Val(txt_Bill.Tag) > 0 Then
                PrepareToLoadExistedBill = PrepareToLoadBill()
                If PrepareToLoadExistedBill Then
                    ' The form switches to edit mode only after a successful load: the Save
                    ' caption becomes Update and printing is enabled.
                    btn_Save.Text = "&Update [Ctrl+S]"
                    btn_Print.Enabled = True
                    EditMode = True
                    txt_Account.Focus()
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, System.Reflection.MethodBase.GetCurrentMethod().Name)
        Finally
            ' Runs even after an exception, so the lookup table is always disposed.
            dt.Dispose()
            row = Nothing
        End Try
    End Function
#End Region

#Region "Prepare to Create New Bill"
    Private Sub txt_Bill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Up
                SendKeys.Send("+{TAB}")
            Case Keys.Down, Keys.Enter, Keys.Return
                SendKeys.Send("{TAB}")
        End Select
    End Sub
    ''' <summary>
    ''' Loads the master, then the takas, then the transactions, then the add/less entries; the
    ''' first loader that returns False shows a message naming it, and the later loaders do not run.
    ''' </summary>
    Private Function PrepareToLoadBill() As Boolean
        PrepareToLoadBill = False
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The totals and the amount label are reset to zero before loading starts.
            NET_AMOUNT = 0.0
            ACTUAL_NET_AMOUNT = 0.0
            lbl_NetAmount.Text = "Amount : " & "0.00"

            ShowProcess(True, "Loading Bill...")
            If LoadBillMaster(txt_Bill.Tag) Then
                If LoadTakas(txt_Bill.Tag) Then
                    If LoadBillTransactions(txt_Bill.Tag) Then
                        If LoadBillAddLessTrasactions(txt_Bill.Tag) Then
                            PrepareToLoadBill = True
                        Else
                            MessageBox.Show("Could not Load Bill Add/Less Transactions [LoadBillAddLessTrasactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    Else
                        MessageBox.Show("Could not Load Bill Transactions [LoadBillTransactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    MessageBox.Show("Could not Load Taka Transactions [LoadTakas].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                MessageBox.Show("Could not Load Bill Master Transactions." & vbNewLine & "Bill Voucher " & txt_Bill.Tag.ToString & " does not exist or invalid [LoadBillMaster].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ' An exception gives False and is reported under the fixed name
            ' "PrepareToLoadBillInfo".
            PrepareToLoadBill = False
            Exceptions(ex.Message, "PrepareToLoadBillInfo")
        Finally
            ' The progress display is hidden and the cursor restored whether the loaders succeed,
            ' fail or throw.
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Function
#End Region

End Class
