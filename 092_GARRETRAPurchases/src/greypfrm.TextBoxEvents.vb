' Handles typing and key events on a purchase-entry form. Two account boxes open an account lister
' as soon as their first character is typed, fill in the chosen name and keep its ID in the box's
' Tag. An inline grid editor drives a pop-up item list that follows the typed text, and its
' selection is copied into the current entry row. A voucher lookup loads a saved bill unless
' another computer has reserved it. The handlers share the Tag IDs and EditMode, which
' PrepareToLoadExistedBill sets only after the bill loads and which decides whether account
' defaults overwrite fields.
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports GARRETRA.Options.Interface
Imports System.ComponentModel
Imports accountLister
Imports GARRETRA.Common
Imports constants
Partial Public Class greypfrm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing runs while an order is loading. Clearing the box resets the account ID, TDS
    ''' percentage and settlement days. Typing the first character opens the lister with that
    ''' character, filtered by the main account ID in txt_MainAc.Tag. Writing the picked name back
    ''' raises this event again, but a name longer than one character matches neither branch.
    ''' </summary>
    Private Sub txt_Account_TextChanged(sender As Object, e As EventArgs) Handles txt_Account.TextChanged
        If LOADING_ORDER = True Then Return
        Dim d_Clt_Dtls As New DataTable
        Try
            If txt_Account.Text.Length = 0 Then
                ' Tag holds the selected account ID; 0 means no account is chosen.
                txt_Account.Tag = 0
                _TDSPercentage = 0
                _SDays = 0
            ElseIf txt_Account.Text.Length = 1 Then
                Dim ObjAcLister As New accountLister.listerfrm
                d_Clt_Dtls = ObjAcLister.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.All, txt_Account.Text, "0", _CompanyID, conn, , Val(txt_MainAc.Tag))
                If d_Clt_Dtls.Rows.Count > 0 Then
                    ' "TrnasID" is spelled the way the lister's result table names it.
                    txt_Account.Tag = d_Clt_Dtls.Rows(0).Item("TrnasID")
                    txt_Account.Text = d_Clt_Dtls.Rows(0).Item("Account")
                    ' When voucher numbers cannot be edited, focus skips to the bill box;
                    ' otherwise it goes to the voucher box.
                    If txt_VucherNo.ReadOnly = True Then
                        txt_Bill.Focus()
                    Else
                        txt_VucherNo.Focus()
                    End If
                    ' A new bill takes every party default: broker, TDS percentage, settlement
                    ' days, discount, and the city when despatch details are enabled. In edit mode
                    ' only the broker is filled, and only when row 0 has no broker ID yet, so
                    ' saved values are kept.
                    If EditMode = False Then
                        flx_Misc_Defalt.Item(0, 1) = d_Clt_Dtls.Rows(0).Item("Broker")
                        ' The broker ID is kept in the row's UserData, while cell (0,1) shows the
                        ' broker's name.
                        flx_Misc_Defalt.Rows(0).UserData = Val(d_Clt_Dtls.Rows(0).Item("BROKER_ID"))
                        _TDSPercentage = Val(d_Clt_Dtls.Rows(0).Item("TDSPER"))
                        _SDays = Val(d_Clt_Dtls.Rows(0).Item("SDAYS"))
                        _DISC_PERC = Val(d_Clt_Dtls.Rows(0).Item("PDISC"))
                        If ALLOW_DESPATCH_DETAILS = True Then flx_Misc.Item(1, 7) = d_Clt_Dtls.Rows(0).Item("CityName")
                        SetAccountMiscInfo(CInt(txt_Account.Tag))
                    Else
                        If Val(flx_Misc_Defalt.Rows(0).UserData) = 0 Then
                            flx_Misc_Defalt.Item(0, 1) = d_Clt_Dtls.Rows(0).Item("Broker")
                            flx_Misc_Defalt.Rows(0).UserData = Val(d_Clt_Dtls.Rows(0).Item("BROKER_ID"))
                        End If
                    End If

                Else
                    ' An empty lister result leaves the typed character in place with no account
                    ' ID.
                    txt_Account.Tag = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            ' The table is disposed whether the lookup succeeded or failed.
            d_Clt_Dtls.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same first-character lookup as txt_Account, filtered by txt_Account.Tag, but
    ''' without the LOADING_ORDER guard. The chosen master account ID and name are also stored in
    ''' form fields and used in the window title.
    ''' </summary>
    Private Sub txt_MainAc_TextChanged(sender As Object, e As EventArgs) Handles txt_MainAc.TextChanged
        Dim d_Clt_Dtls As New DataTable
        Try
            If txt_MainAc.Text.Length = 0 Then
                txt_MainAc.Tag = 0
            ElseIf txt_MainAc.Text.Length = 1 Then
                Dim ObjAcLister As New accountLister.listerfrm
                d_Clt_Dtls = ObjAcLister.LoadLister(Me.MdiParent, accountLister.listerfrm.ListerEnum.All, txt_MainAc.Text, "0", _CompanyID, conn, , Val(txt_Account.Tag))
                If d_Clt_Dtls.Rows.Count > 0 Then
                    txt_MainAc.Tag = d_Clt_Dtls.Rows(0).Item("TrnasID")
                    txt_MainAc.Text = d_Clt_Dtls.Rows(0).Item("Account")
                    _mnuMasterAcID = CInt(txt_MainAc.Tag)
                    _mnuAccountName = txt_MainAc.Text

                    If EditMode = False Then
                        ' For example, main account "ABC" and voucher 15 give "New Gray Purchase
                        ' of ABC [Voucher 15]".
                        Me.Text = "New Gray Purchase of " & txt_MainAc.Text & " [Voucher " & txt_VucherNo.Text & "]"
                    Else
                        Me.Text = "Gray Purchase Edit of Voucher [" & txt_VucherNo.Text & "]"
                    End If
                    ' Focus moves to the party account so it is picked next.
                    txt_Account.Focus()
                Else
                    txt_MainAc.Tag = 0
                End If

            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            d_Clt_Dtls.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The item list is hidden as soon as focus leaves it.
    ''' </summary>
    Private Sub flx_ItemList_Leave(sender As Object, e As EventArgs) Handles flx_ItemList.Leave
        ShowItemLister(False)
    End Sub

    ''' <summary>
    ''' Copies the highlighted row of flx_ItemList into the current row of flx_Entry by walking
    ''' flx_Entry's columns. Columns the entry grid lacks are skipped, so the grid layout decides
    ''' which fields get filled. Grid column names are upper-cased before matching, so the literals
    ''' must be upper case too.
    ''' </summary>
    Private Sub SelectItem()
        Dim IMasterID As Integer = 0, strItemName As String = ""
        Dim ctlItemList As C1.Win.C1FlexGrid.C1FlexGrid = flx_ItemList
        Try
            ' An empty item list leaves the entry row untouched.
            If ctlItemList.Rows.Count < 1 Then Exit Sub
            Dim intCols As Integer = flx_Entry.Cols.Count - 1
            For i As Integer = 0 To intCols
                Select Case flx_Entry.Cols.Item(i).Name.ToUpper
                    Case "desc1".ToUpper
                        txt_GrdEditor.Text = ctlItemList.Item(ctlItemList.Row, "ItemName")
                        flx_Entry.Item(flx_Entry.Row, "desc1") = ctlItemList.Item(ctlItemList.Row, "ItemName")
                        strItemName = ctlItemList.Item(ctlItemList.Row, "ItemName")

                    Case "ItemCode".ToUpper
                        flx_Entry.Item(flx_Entry.Row, "ItemCode") = ctlItemList.Item(ctlItemList.Row, "TrnasID")
                        IMasterID = ctlItemList.Item(ctlItemList.Row, "TrnasID")

                    Case "desc2".ToUpper
                        flx_Entry.Item(flx_Entry.Row, "desc2") = ctlItemList.Item(ctlItemList.Row, "Description")

                    Case "RateIncVat".ToUpper
                        ' Stored as a Boolean: any non-zero RateIncOfVAT gives True.
                        flx_Entry.Item(flx_Entry.Row, "RateIncVat") = IIf(Val(flx_ItemList.Item(flx_ItemList.Row, "RateIncOfVAT")) = 0, False, True)
                    Case "VATPercentage".ToUpper
                        ' A VAT rate of 5 is written as "5.00".
                        flx_Entry.Item(flx_Entry.Row, "VATPercentage") = Format(ctlItemList.Item(ctlItemList.Row, "VATPerc"), "0.00")

                    Case "Rate".ToUpper
                        ' Rate and AcItemRate take the item's purchase rate only when they are
                        ' zero or blank, so a rate already typed is kept.
                        If Val(flx_Entry.Item(flx_Entry.Row, "Rate")) = 0 Then flx_Entry.Item(flx_Entry.Row, "Rate") = Format(ctlItemList.Item(ctlItemList.Row, "PurcRate"), "0.00")

                    Case "AcItemRate".ToUpper
                        If Val(flx_Entry.Item(flx_Entry.Row, "AcItemRate")) = 0 Then flx_Entry.Item(flx_Entry.Row, "AcItemRate") = Format(ctlItemList.Item(ctlItemList.Row, "PurcRate"), "0.00")
                    Case "cut".ToUpper
                        flx_Entry.Item(flx_Entry.Row, "cut") = ctlItemList.Item(ctlItemList.Row, "cut")
                    Case "per".ToUpper
                        ' Only the first character of "per" is kept.
                        flx_Entry.Item(flx_Entry.Row, "per") = Mid(CStr(ctlItemList.Item(ctlItemList.Row, "per")), 1, 1)
                    Case "GRPNAME"
                        flx_Entry.Item(flx_Entry.Row, "GRPNAME") = ctlItemList.Item(ctlItemList.Row, "grpname")
                    Case "DESIGN_IMG"
                        flx_Entry.Item(flx_Entry.Row, "DESIGN_IMG") = ctlItemList.Item(ctlItemList.Row, "design_img")
                    Case "QNAME"
                        flx_Entry.Item(flx_Entry.Row, "QNAME") = ctlItemList.Item(ctlItemList.Row, "QNAME")
                    Case "DESG"
                        flx_Entry.Item(flx_Entry.Row, "DESG") = ctlItemList.Item(ctlItemList.Row, "DESG")
                    Case "HSNCODE"
                        flx_Entry.Item(flx_Entry.Row, "HSNCODE") = ctlItemList.Item(ctlItemList.Row, "HSNCODE")

                End Select
            Next
            ' With takawise purchase on, the taka table is refreshed for this row using its TAKA
            ' value now that the item is known.
            If TAKAWISE_PURCHASE_ENABLED = True Then UpdateTakaTable(flx_Entry.Item(flx_Entry.Row, "TAKA"), flx_Entry.Row)
            ctlItemList = Nothing
            ShowItemLister(False)
            ' In weight-calculating style, numedt_we.Tag remembers which item the weight came
            ' from. For the first item it records the ID and fills the weight from GetPartyWeight
            ' only if no weight is entered. When a different item is picked later, the user is
            ' asked (default No) whether to reload the weight. Picking the same item again changes
            ' nothing.
            If ENUMEPTSTYLE = EPTStyleEnum.CalWeight Then
                If Val(numedt_we.Tag) = 0 Then
                    numedt_we.Tag = IMasterID
                    If Val(numedt_we.Text) = 0 Then
                        Dim MyGsm = GetPartyWeight()
                        numedt_we.Text = MyGsm
                    End If
                Else
                    If IMasterID = Val(numedt_we.Tag) Then

                    Else
                        numedt_we.Tag = IMasterID
                        If MessageBox.Show("Item has changed. Do you want to change weight?" & vbCrLf & "If yes, you have to update taka details also.", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            Dim MyGsm = GetPartyWeight()

                            numedt_we.Text = MyGsm
                        End If

                    End If

                End If
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "SelectItem")
        End Try


    End Sub
    ''' <summary>
    ''' While text is present, the list is shown and moves to the first row that partly matches the
    ''' text in column 0, searching from row 1 without case or wrap. If the entry row already has an
    ''' item code, the search result stops here. Otherwise an unmatched last character is removed
    ''' and the event fires again, so the text only keeps prefixes that exist: "Cottx" with no match
    ''' becomes "Cottx" minus "x".
    ''' </summary>
    Private Sub txt_GrdEditor_TextChanged(sender As Object, e As EventArgs) Handles txt_GrdEditor.TextChanged
        If txt_GrdEditor.Text.Trim.Length > 0 Then
            If flx_ItemList.Visible = False Then ShowItemLister(True)
            flx_ItemList.Row = flx_ItemList.FindRow(txt_GrdEditor.Text, 1, 0, False, False, False)
            If Val(flx_Entry.GetDataDisplay(flx_Entry.Row, "ITEMCODE")) > 0 Then
                Exit Sub
            Else
                If flx_ItemList.Row < 0 Then
                    txt_GrdEditor.Text = Mid(txt_GrdEditor.Text, 1, txt_GrdEditor.Text.Length - 1)
                    txt_GrdEditor.SelectionStart = txt_GrdEditor.Text.Length
                Else
                    ' The found row is scrolled to the top of the visible list.
                    flx_ItemList.TopRow = flx_ItemList.Row
                End If

            End If
        End If
    End Sub

    Private Sub txt_GrdEditor_Leave(sender As Object, e As EventArgs) Handles txt_GrdEditor.Leave
        ShowItemLister(False)

    End Sub

    ''' <summary>
    ''' Up and Down move the list selection without leaving the editor; Up stops at row 1 because
    ''' row 0 is the header. Return picks the highlighted item when there is text or the list is
    ''' showing; otherwise Return is consumed and opens the list.
    ''' </summary>
    Private Sub txt_GrdEditor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_GrdEditor.KeyDown
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                If flx_ItemList.Row > 1 Then flx_ItemList.Row = flx_ItemList.Row - 1
            Case Keys.Down
                e.Handled = True
                If flx_ItemList.Row < flx_ItemList.Rows.Count - 1 Then flx_ItemList.Row = flx_ItemList.Row + 1
            Case Keys.Return
                If flx_ItemList.Row > 0 Then
                    If txt_GrdEditor.Text.Trim.Length > 0 Or flx_ItemList.Visible = True Then
                        SelectItem()
                    Else
                        If txt_GrdEditor.Text.Trim.Length = 0 Or flx_ItemList.Visible = False Then
                            e.Handled = True
                            ShowItemLister(True)
                        Else
                            e.Handled = True
                        End If
                    End If
                End If
            Case Keys.PageDown
                e.Handled = True
                ' PageDown and PageUp move the list's current column to the last and first column.
                flx_ItemList.Col = flx_ItemList.Cols.Count - 1
            Case Keys.PageUp
                e.Handled = True
                flx_ItemList.Col = 0
            Case Keys.Escape
                ShowItemLister(False)
        End Select
    End Sub

    ''' <summary>
    ''' Returning to an editor that already has text reopens the list.
    ''' </summary>
    Private Sub txt_GrdEditor_Enter(sender As Object, e As EventArgs) Handles txt_GrdEditor.Enter
        If txt_GrdEditor.TextLength > 0 Then
            If flx_ItemList.Visible = False Then ShowItemLister(True)
        End If
    End Sub

    Private Sub txt_GrdEditor_Validating(sender As Object, e As CancelEventArgs) Handles txt_GrdEditor.Validating
        If txt_GrdEditor.Text.Length = 0 Then
        ElseIf CheckItemQualityExistance(txt_GrdEditor.Text) = False Then
        End If

    End Sub

    ''' <summary>
    ''' Up moves focus back and Down or Enter moves it forward, by sending Shift+Tab or Tab.
    ''' </summary>
    Private Sub txt_VucherNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VucherNo.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : SendKeys.Send("+{TAB}")
            Case Keys.Down, Keys.Enter : SendKeys.Send("{TAB}")
        End Select

    End Sub
    ''' <summary>
    ''' Returns True only when the voucher number in txt_VucherNo finds a bill that is not reserved
    ''' and PrepareToLoadBill then succeeds.
    ''' </summary>
    Private Function PrepareToLoadExistedBill() As Boolean
        ' if the referred bill is active then get Bill ID
        ' If the referred bill is deleted / reserved show bill no and deleted / referred state
        PrepareToLoadExistedBill = False
        Dim d_SearchedBill As New DataTable
        Try
            lbl_TDS_msg.Visible = False
            d_SearchedBill = Services.GetBillIDWithReservationStatus(txt_VucherNo.Text, _CompanyID, _mnuType, conn).Tables(0)

            ' A non-null drvSerial marks a bill reserved by another session. The user is warned
            ' with the computer and user name, and the bill box is reset to the generated number
            ' with ID 0. If several rows come back, the last row decides txt_Bill.Tag.
            If d_SearchedBill.Rows.Count > 0 Then ' Referred Bill exist. So get Bill ID
                For Each drow As DataRow In d_SearchedBill.Rows
                    If Not IsDBNull(drow.Item("drvSerial")) Then
                        ShowMessageIfReservered = False
                        Dim Msg As String = "The referred Bill is under editing on Computer " & IIf(IsDBNull(drow.Item("PCName")), "<UNKNOWN>", drow.Item("PCName")) & vbCrLf &
                            "[Reference ID: " & drow.Item("drvSerial") & "] by " & IIf(IsDBNull(drow.Item("UserName")), "<UNKNOWN>", drow.Item("UserName")) & "." & vbCrLf & vbCrLf &
                            "You can not access this Bill at this time."
                        MessageBox.Show(Msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        txt_Bill.Tag = 0
                        txt_Bill.Text = GeneratedBill
                    Else
                        txt_Bill.Tag = drow.Item("TrnasID")
                        ErrProvdr.SetError(txt_Account, "")
                    End If
                Next
            Else
                ' ShowMessageIfReservered is cleared before either warning is shown.
                ShowMessageIfReservered = False
                MessageBox.Show("Referred Bill does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            ' The form switches to update mode only after the bill loads: the button caption
            ' changes, printing is enabled and EditMode is set, which later stops the account
            ' handler from overwriting defaults.
            If Val(txt_Bill.Tag) > 0 Then
                PrepareToLoadExistedBill = PrepareToLoadBill()
                If PrepareToLoadExistedBill = True Then
                    btn_Save.Text = "&Update [Ctrl+S]"
                    btn_Print.Enabled = True
                    EditMode = True
                    txt_Account.Focus()
                End If
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "PrepareToLoadExistedBill")
        Finally
            d_SearchedBill.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Uses the same arrow and Enter focus movement as the voucher box.
    ''' </summary>
    Private Sub txt_Bill_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Bill.KeyDown
        Select Case e.KeyCode
            Case Keys.Up : SendKeys.Send("+{TAB}")
            Case Keys.Down, Keys.Enter : SendKeys.Send("{TAB}")
        End Select

    End Sub

End Class
