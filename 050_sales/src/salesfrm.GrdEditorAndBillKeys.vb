' Looks up the last sale rate of an item for the selected account, drives the item lister popup
' from the grid's inline editor text box, and loads an existing bill by its voucher number. As the
' user types in txt_GrdEditor, flx_ItemList is searched and shown or hidden through
' ShowItemLister, and Enter hands the choice to SelectItem. Loading a bill is a two-step path:
' PrepareToLoadExistedBill checks the reservation status and sets txt_Bill.Tag, then
' PrepareToLoadBill loads the bill from that Tag. While _BATCHLIST is set, the editor's
' TextChanged, Leave, KeyDown and Enter handlers do nothing.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Enums
Imports GARRETRA.Listers
Imports AccountLister

Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the rate from the latest bill (by billdate) with menutype 201 to 299 for this item
    ''' and the account in txt_Account.Tag, or currentrate if none is found. For example, with item
    ''' 15 and no matching row this year but a previous-year row at 120.5, it returns 120.5.
    ''' </summary>
    Private Function GetLastRate(ByVal itemcode As Integer, ByVal currentrate As Double) As Double
        Dim ReturnRate As Double : ReturnRate = currentrate
        Dim dt3 As New DataTable, Query As String = ""
        Dim strdbase As String = ""
        Try
            ' When CO_SALE_RATE_FRM_MST is "1", no query runs and the caller's rate comes back
            ' unchanged.
            If Not APP_OPTIONS.CO_SALE_RATE_FRM_MST = "1" Then
                Query = "select btrans.rate from billmaster " &
                                 "left join btrans on (btrans.billtransid=billmaster.trnasid) " &
                                 "where (btrans.itemcode=" & itemcode & ") " &
                                 "and (billmaster.menutype between 201 and 299) " &
                                 "and (billmaster.actrnasid=" & Val(txt_Account.Tag) & ") " &
                                 "order by billmaster.billdate desc limit 1;"
                dt3 = Services.ExecuteQuery(Query, conn).Tables(0)
                If dt3.Rows.Count > 0 Then
                    ReturnRate = dt3.Rows(0)("RATE")
                Else
                    ' Falls back to the previous year's database and prefixes both table names
                    ' with it. Only one earlier year is tried.
                    strdbase = _ComnFunc.GetPreviousYearDatabase(conn.Database, conn)
                    Query = "select btrans.rate from " & strdbase & ".billmaster " &
                              "left join " & strdbase & ".btrans on (btrans.billtransid=billmaster.trnasid) " &
                              "where (btrans.itemcode=" & itemcode & ") " &
                              "and (billmaster.menutype between 201 and 299) " &
                              "and (billmaster.actrnasid=" & Val(txt_Account.Tag) & ") " &
                              "order by billmaster.billdate desc limit 1;"
                    dt3 = Services.ExecuteQuery(Query, conn).Tables(0)
                    If dt3.Rows.Count > 0 Then
                        ReturnRate = dt3.Rows(0)("RATE")
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are reported, not rethrown, so the caller still gets currentrate or any rate
            ' already found.
            Exceptions(ex.Message, "GetLastRate")
        Finally
            If Not IsNothing(dt3) Then dt3.Dispose()
        End Try
        Return ReturnRate
    End Function

#Region "ItemList"
    Private Sub txt_GrdEditor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.TextChanged
        If _BATCHLIST Then Exit Sub

        ' The plain "DEFAULT" check here is case-sensitive, unlike the ToUpper checks in Enter and
        ' Validating.
        If LISTERTYPE = "DEFAULT" Then RefreshItemList()
        If txt_GrdEditor.Text.Length > 0 Then
            ' All searching below runs only when CO_ITMGRP_LISTER is "0".
            If APP_OPTIONS.CO_ITMGRP_LISTER = "0" Then
                ' In barcode mode the text is looked up in the "code" column from row 1. A
                ' negative Row means no match, so the lister is hidden, the text is cleared and
                ' the entry grid goes back to the itcode column.
                If BARCODE_ENTRY Then
                    flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, flx_ItemList.Cols.Item("code").Index, False, False, False)
                    If flx_ItemList.Row < 0 Then
                        If flx_ItemList.Visible Then ShowItemLister(False)
                        MessageBox.Show("Item/Quality does not exist. [Item code : " & txt_GrdEditor.Text & "]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txt_GrdEditor.Clear()
                        flx_Entry.Col = flx_Entry.Cols.Item("itcode").Index
                    Else
                        If Not flx_ItemList.Visible Then ShowItemLister(True)
                    End If
                ElseIf Mid(txt_GrdEditor.Text.Trim, 1, 1) = "," Then
                    If Not flx_ItemList.Visible Then ShowItemLister(True)
                    flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text.Trim.Replace(",", ""), 1, 1, False, False, False)
                    If flx_ItemList.Row < 0 Then
                        ' On no match the last typed character is dropped, so the text always
                        ' stays matchable. For example, ",AB" matches but ",ABX" does not, so the
                        ' text reverts to ",AB" with the caret at the end.
                        txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                        txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                    Else
                        ' Scrolls so the found row sits at the top of the lister.
                        flx_ItemList.TopRow = flx_ItemList.Row
                    End If
                ElseIf Mid(txt_GrdEditor.Text.Trim, 1, 1) = "*" Then
                    If Not flx_ItemList.Visible Then ShowItemLister(True)
                Else
                    If Not flx_ItemList.Visible Then ShowItemLister(True)
                    ' When new items may not be added during sale entry, column 0 is searched. If
                    ' the current entry row already holds an ITEMCODE above zero, the text is left
                    ' as typed; otherwise an unmatched last character is trimmed.
                    If APP_OPTIONS.CO_ADD_NW_ITM_SALE_ENT = "0" Then
                        flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, 0, False, False, False)
                        If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) > 0 Then
                        Else
                            If flx_ItemList.Row < 0 Then
                                txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                                txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                            Else
                                flx_ItemList.TopRow = flx_ItemList.Row
                            End If
                        End If
                    Else
                        ' When new items are allowed, the search only positions the lister row and
                        ' never trims the text.
                        flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, 0, False, False, False)
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub txt_GrdEditor_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Leave
        If _BATCHLIST Then Exit Sub
        ShowItemLister(False)
    End Sub

    ''' <summary>
    ''' Up and Down move the lister selection within rows 1 to Count-1 and mark the key handled, so
    ''' the caret in the text box does not move.
    ''' </summary>
    Private Sub txt_GrdEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_GrdEditor.KeyDown
        If _BATCHLIST Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                If flx_ItemList.Row > 1 Then
                    flx_ItemList.Row -= 1
                End If
            Case Keys.Down
                e.Handled = True
                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then
                    flx_ItemList.Row += 1
                End If
            Case Keys.Enter
                ' Enter picks the item when there is text or the lister is open; otherwise the key
                ' is consumed and the lister is opened.
                If txt_GrdEditor.Text.Trim.Length > 0 Or flx_ItemList.Visible Then
                    SelectItem()
                ElseIf txt_GrdEditor.Text.Trim.Length = 0 Or Not flx_ItemList.Visible Then
                    e.Handled = True : ShowItemLister(True)
                Else
                    e.Handled = True
                End If
            ' PageDown and PageUp jump the lister to its last or first column.
            Case Keys.PageDown
                e.Handled = True
                flx_ItemList.Col = flx_ItemList.Cols.Count - 1
            Case Keys.PageUp
                e.Handled = True
                flx_ItemList.Col = 0
            ' Escape hides the lister without marking the key handled.
            Case Keys.Escape
                ShowItemLister(False)
        End Select
    End Sub
    ''' <summary>
    ''' A "DEFAULT" lister opens as soon as the editor gets focus; other lister types open only if
    ''' text is already present.
    ''' </summary>
    Private Sub txt_GrdEditor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_GrdEditor.Enter
        If _BATCHLIST Then Exit Sub
        Select Case LISTERTYPE.ToUpper
            Case "DEFAULT"
                ShowItemLister(True)
                Exit Sub
        End Select

        If txt_GrdEditor.TextLength > 0 Then
            If Not flx_ItemList.Visible Then
                ShowItemLister(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Skipped for the "DEFAULT" lister. For non-empty text the existence check runs, but this
    ''' handler never sets e.Cancel.
    ''' </summary>
    Private Sub txt_GrdEditor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_GrdEditor.Validating
        Select Case LISTERTYPE.ToUpper
            Case "DEFAULT"
                Exit Sub
        End Select
        If txt_GrdEditor.Text.Length = 0 Then
        Else
            If Not CheckItemQualityExistance(txt_GrdEditor.Text) Then
            End If
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Up moves focus back with Shift+Tab, and Down or Return moves it forward, giving arrow-key
    ''' field navigation.
    ''' </summary>
    Private Sub txt_VucherNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VucherNo.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SendKeys.Send("+{TAB}")
            Case Keys.Down, Keys.Return
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' Returns True only when the bill was found, is not reserved, and PrepareToLoadBill succeeded.
    ''' </summary>
    Private Function PrepareToLoadExistedBill() As Boolean
        Dim ReturnValue As Boolean
        Dim dtblTrnas As New DataTable
        Dim drw As DataRow
        Try
            ' Rows come from the voucher number, company and menu type.
            dtblTrnas = Services.GetBillIDWithReservationStatus(Me.txt_VucherNo.Text, _CompanyID, _mnuType, conn).Tables(0)
            If dtblTrnas.Rows.Count > 0 Then
                For Each drw In dtblTrnas.Rows
                    ' A non-null drvSerial means another session has the bill reserved. The PC
                    ' name and user are shown, or "<UNKNOWN>" when null, and the Tag is reset to 0
                    ' so nothing loads.
                    If Not IsDBNull(drw("drvSerial")) = True Then
                        ShowMessageIfReservered = False
                        Dim MessageMsg As String = "The referred Bill is under editing on Computer " & IIf(IsDBNull(drw("PCName")) = True, "<UNKNOWN>", drw("PCName")) & vbCrLf & "[Reference ID: " & drw("drvSerial") & "] by " & IIf(IsDBNull(drw("username")) = True, "<UNKNOWN>", drw("username")) & "." & vbCrLf & vbCrLf & "You can not access this Bill at this time."
                        MessageBox.Show(MessageMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Me.txt_Bill.Tag = 0
                        Me.txt_Bill.Text = GeneratedBill
                    Else
                        ' With several rows, the last row processed decides the Tag.
                        Me.txt_Bill.Tag = drw("TrnasID")
                        ErrProvdr.SetError(txt_Account, "")
                    End If
                Next
            ElseIf LOADING = False Then
                ShowMessageIfReservered = False
                MessageBox.Show("Referred Bill does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' EditMode mirrors whether the load succeeded.
            If Val(txt_Bill.Tag) > 0 Then
                ReturnValue = PrepareToLoadBill()
                EditMode = ReturnValue
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToLoadExistedBill")
        Finally
            dtblTrnas.Dispose() : drw = Nothing
        End Try

        Return ReturnValue
    End Function

    Private Sub txt_Bill_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Bill.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                SendKeys.Send("+{TAB}")
            Case Keys.Down, Keys.Return
                SendKeys.Send("{TAB}")
        End Select

    End Sub

    ''' <summary>
    ''' The steps run in order: reset the totals and labels, load the bill master, then its
    ''' transactions, then its add/less rows. Each step runs only if the one before returned True,
    ''' and a failure message names the stage that failed.
    ''' </summary>
    Private Function PrepareToLoadBill() As Boolean
        Dim ReturnValue As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.ErrProvdr.SetError(Me.txt_Account, "")
            ' The design sublist table is cleared only for the DesignSubList entry style, and it
            ' is reloaded at the end.
            Select Case EPT_STYLE_ENUM
                Case salesfrm.EnumEPTStyle.DesignSubList
                    DTBLE_DSUBLIST.Clear()
            End Select

            ' Totals are zeroed first so no earlier bill's amounts remain. The label prefix
            ' follows the dealing currency when the exchange dialog option is "1".
            Me.TXT_EX_AL.Text = 0 : Me.NET_AMOUNT = 0 : Me.ACTUAL_NET_AMOUNT = 0
            If APP_OPTIONS.CO_SALE_ENBL_EXCNG_DLG = "1" Then
                Select Case APP_OPTIONS.CO_CURRENCY_DEALING
                    Case "INDIAN RUPEE"
                        Me.lbl_NetAmount.Text = "RS. : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
                    Case "UAE DIRHAM"
                        Me.lbl_NetAmount.Text = "DHRS: " & 0.ToString(COMPANY_DESIMALS_FORMAT)
                    Case Else
                        Me.lbl_NetAmount.Text = "USD : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
                End Select
            Else
                Me.lbl_NetAmount.Text = "Amount : " & 0.ToString(COMPANY_DESIMALS_FORMAT)
            End If

            LRNO_PRESENT_FOR_SMS = ""

            ShowProcess(True, "Loading Bill...")
            If LoadBillMaster(Me.txt_Bill.Tag) = True Then
                If LoadBillTransactions(Me.txt_Bill.Tag) = True Then
                    If LoadBillAddLessTrasactions(Me.txt_Bill.Tag) = True Then

                        Me.CalculateNETAmount(False)

                        Select Case EPT_STYLE_ENUM
                            Case salesfrm.EnumEPTStyle.DesignSubList
                                LoadSubLists(Me.txt_Bill.Tag)
                        End Select

                        Me.btn_copybill.Visible = True
                        Me.BTN_EWAY.Visible = True
                        Me.btnEData.Visible = True
                        ' The e-way button is enabled unless _ewaygen is "0".
                        Me.BTN_EWAY.Enabled = _ewaygen <> "0"
                        Me.btnWhatApp.Visible = True
                        Me.btnWhatApp.Enabled = True
                        If _ComnFunc.IsBillAutoGenerated(Val(txt_Bill.Tag), conn) Then
                            Me.btn_copybill.Text = "Bill Generated"
                        Else
                            Me.btn_copybill.Text = "Copy &Bill [Ctrl+Ins]"
                        End If

                        ' Starts at 1, which skips grid row 0. Each row's formulas and totals are
                        ' evaluated both before and after its items are highlighted by UID.
                        For ICount As Integer = 1 To Me.flx_Entry.Rows.Count - 1
                            Me.EvaluatateFormulaAndTotals(ICount)
                            Me.HeighlightItems(Me.flx_Entry.GetDataDisplay(ICount, "UID"), ICount)
                            Me.EvaluatateFormulaAndTotals(ICount)
                        Next
                        ' The net amount is recalculated again after the per-row totals change.
                        Me.CalculateNETAmount(False)

                        Me.btn_Next.Enabled = True : Me.btn_Print.Enabled = True : Me.btn_Close.Text = "&Cancel [F9]"
                        Me.btn_Print.Select()
                        ReturnValue = True
                    Else
                        MessageBox.Show("Could not Load Bill Add/Less Transactions [LoadBillAddLessTrasactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    MessageBox.Show("Could not Load Bill Transactions [LoadBillTransactions].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                MessageBox.Show("Could not Load Bill Master Transactions." & vbCrLf & "Bill Voucher " & Me.txt_Bill.Tag.ToString & " does not exist or invalid [LoadBillMaster].", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            ReturnValue = False
            Exceptions(ex.Message, "PrepareToLoadBillInfo")
        Finally
            ' Runs whether or not the load succeeded, so Save is always re-enabled, the progress
            ' display is hidden and the cursor is restored.
            Me.btn_Save.Enabled = True
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return ReturnValue
    End Function

End Class
