' Handles several parts of the purchase bill form: the column-width and totals helpers for the
' entry grids, keyboard shortcuts, saving with validation, and the size/MRP generator panel.
' Saving runs CalculateNETAmount, then ValidateEntries, then a chain of master, line, add/less and
' barcode saves that stops at the first failure. LoadSizes fills flx_MRP from the size master,
' overlays any sizes saved on the entry row through SetSavedSizeDesc, and opens the panel with
' ShowMRPGenerator. ShowMRPGenerator locks the save and navigation buttons while the panel is
' open, so the generator must be closed before a bill can be saved.
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports GARRETRA.Options.Interface
Imports DevExpress.XtraGrid
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.Data.SqlClient

Partial Public Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaration and function for Column Resizing flx_cloth"
    ''' <summary>
    ''' Adds up the pcs column over the entry rows whose DESC1 cell is not blank, skipping row 0,
    ''' the header. It returns 0 when the grid has no pcs column. Val turns a blank or non-numeric
    ''' cell into 0, so such cells add nothing.
    ''' </summary>
    Private Function GetTotalPcs() As Integer
        Dim mRet As Integer = 0
        Dim oRow As Integer = 0

        Try

            If FindColumn("pcs") < 0 Then
                Exit Function
            End If
            With flx_Entry
                For oRow = 1 To .Rows.Count - 1
                    If .GetDataDisplay(oRow, "DESC1").Trim.Length > 0 Then
                        ' Val stops reading at the first non-numeric character, so "12 pcs" counts
                        ' as 12. The result of the Double addition is converted back into the
                        ' Integer total.
                        mRet += Val(.GetDataDisplay(oRow, "pcs"))
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetTotalPcs]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return mRet
    End Function
    ''' <summary>
    ''' Works like GetTotalPcs but sums the qty column as a Double, so fractional quantities are
    ''' kept. It returns 0 when there is no qty column or no described rows.
    ''' </summary>
    Private Function GetTotalQty() As Double
        Dim mRet As Double = 0
        Dim oRow As Integer = 0

        Try

            If FindColumn("qty") < 0 Then
                Exit Function
            End If
            With flx_Entry
                For oRow = 1 To .Rows.Count - 1
                    If .GetDataDisplay(oRow, "DESC1").Trim.Length > 0 Then
                        mRet += Val(.GetDataDisplay(oRow, "qty"))
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetTotalQty]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return mRet
    End Function
    ''' <summary>
    ''' Stretches the description column of each of the three grids so that the visible columns fill
    ''' the control's width. For flx_Entry it also copies every column's width and visibility to
    ''' flx_ETotals, so the totals line stays aligned under the entry columns. flx_ETotals needs at
    ''' least as many columns as flx_Entry; if it has fewer, the index error lands in the Catch and
    ''' is shown as a message.
    ''' </summary>
    Private Sub ResizeColumns()
        Dim mWd As Integer = 0
        Try
            With flx_Entry
                ' Returns before any resizing when flx_Entry has no desc1 column yet. The add/less
                ' and MRP grids are then also left alone.
                If SearchColumns("desc1") = False Then Exit Sub
                For mcol As Integer = 0 To .Cols.Count - 1

                    flx_ETotals.Cols(mcol).Width = .Cols(mcol).Width
                    flx_ETotals.Cols(mcol).Visible = .Cols(mcol).Visible

                    ' Only visible columns other than desc1 count toward the width that desc1 must
                    ' leave free.
                    If .Cols(mcol).Visible Then
                        If .Cols("desc1").Index <> mcol Then mWd += .Cols(mcol).Width
                    End If
                Next
                ' Example: grid width 1000 and the other visible columns adding up to 600 gives
                ' desc1 1000 - 600 - 20 = 380. The extra 20 leaves room for the grid's border or
                ' scrollbar. If the other columns are wider than the grid, the result comes out
                ' negative.
                .Cols("desc1").Width = .Width - mWd - 20
                flx_ETotals.Cols("desc1").Width = .Cols("desc1").Width
            End With

            mWd = 0
            ' Same calculation for the add/less grid, where the Description column absorbs the
            ' spare width.
            With flx_AddLess
                For mcol As Integer = 0 To .Cols.Count - 1
                    If .Cols(mcol).Visible Then
                        If .Cols("Description").Index <> mcol Then mWd += .Cols(mcol).Width
                    End If
                Next
                .Cols("Description").Width = .Width - mWd - 20
            End With

            mWd = 0
            ' Same calculation for the MRP grid, where the ITEM column absorbs the spare width.
            With flx_MRP
                For mcol As Integer = 0 To .Cols.Count - 1
                    If .Cols(mcol).Visible Then
                        If .Cols(mrpcol.ITEM).Index <> mcol Then mWd += .Cols(mcol).Width
                    End If
                Next
                .Cols(mrpcol.ITEM).Width = .Width - mWd - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ResizeColumns]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Form-level shortcuts, each requiring exact modifier states. F9 closes the form and F5
    ''' refreshes the item list. Ctrl+S saves and Ctrl+P runs barcode printing. Ctrl+PageUp triggers
    ''' Next and Ctrl+PageDown triggers Previous. Alt+Shift+Delete removes the bill.
    ''' </summary>
    Private Sub Purchasefrm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False _
            And e.Shift = False And e.KeyCode = Keys.F9 Then
            ' PerformClick routes the key through the button's own Click handler, so a disabled
            ' button does nothing. This is how ShowMRPGenerator blocks Save, Next, Previous and
            ' Barcode while the generator is open.
            btnClose.PerformClick()
        End If
        If e.Control = False _
            And e.Shift = False And e.KeyCode = Keys.F5 Then
            RefreshItemList()
        End If
        If e.Control = True _
            And e.Shift = False And e.KeyCode = Keys.S Then
            btnSave.PerformClick()
        End If
        If e.Control = True _
          And e.Shift = False And e.KeyCode = Keys.P Then
            btnBarcode.PerformClick()
        End If
        If e.Control = True _
           And e.Shift = False And e.KeyCode = Keys.PageUp Then
            btnNext.PerformClick()
        End If

        If e.Control = True _
        And e.Shift = False And e.KeyCode = Keys.PageDown Then
            btnPrevious.PerformClick()
        End If
        If e.Alt = True _
               And e.Shift = True And e.KeyCode = Keys.Delete Then
            RemoveBill()
        End If
    End Sub

    Private Sub Purchasefrm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ResizeColumns()
    End Sub

    Private Sub txtRemarks_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRemarks.KeyPress
        ' Pressing Enter in the remarks box moves focus to the Save button without saving the
        ' bill.
        If Asc(e.KeyChar) = Keys.Enter Then btnSave.Focus()
    End Sub

    ''' <summary>
    ''' Escape on a blank Description cell moves focus on to the LR number box. Insert appends a new
    ''' row, and Shift with Delete removes the selected rows. Any exception is swallowed, so a
    ''' failed key action gives no message.
    ''' </summary>
    Private Sub flx_AddLess_KeyDown(sender As Object, e As KeyEventArgs) Handles flx_AddLess.KeyDown
        Try
            With flx_AddLess
                Select Case e.KeyCode
                    Case Keys.Escape
                        If .Col = flxALCols.Description Then
                            If .Item(.Row, flxALCols.Description) = "" Then txtLRNO.Focus()
                        End If
                    Case Keys.Insert : Call InsertNewRowAtLast(flx_AddLess)
                    Case Keys.Delete And e.Shift : Call RemoveSelectedRows(flx_AddLess, 0)
                End Select
            End With
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the party, account and agent lookups. When the typed text matches no list entry,
    ''' the value is reset to 0. ValidateEntries treats 0 as "not valid" for party and account, so
    ''' the save is stopped there.
    ''' </summary>
    Private Sub lueParty_LostFocus(sender As Object, e As EventArgs) Handles lueParty.LostFocus, lueAccount.LostFocus, luAgent.LostFocus
        Dim luval As LookUpEdit = CType(sender, LookUpEdit)
        If luval.IsDisplayTextValid = False Then
            luval.ClosePopup()
            luval.EditValue = 0
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' The party id is read before the save runs, because SaveNormalBarcode needs it later.
        ' CInt raises an error if the lookup holds nothing convertible.
        Dim mID As Integer = 0, mPartyID As Integer = CInt(lueParty.EditValue)
        ' Recalculates the totals first, so the NET_AMOUNT check inside ValidateEntries sees
        ' current figures.
        CalculateNETAmount(True)
        If ValidateEntries() = False Then Exit Sub
        ' A Tag of 0 marks a bill not yet stored. After an insert the bill id is known from
        ' SaveInBillMaster, and an existing bill keeps its id in the Tag.
        If Val(txtBNO.Tag) = 0 Then 'insert
            mID = SaveInBillMaster()
            ' AndAlso stops at the first save that fails, and the barcode steps run only when all
            ' four succeed. The saves are separate calls, so a failure part-way leaves the earlier
            ' saves in place.
            If mID > 0 AndAlso SaveBillTransactions(mID, 0, 0, 0) = True AndAlso
                SaveBillAddLessTransactions(mID, 0) = True AndAlso SaveGARRETRABillTransactions(mID, "@") AndAlso SaveGARRETRAAddLessTransactions(mID) = True Then
                'save barcode tag
                Call _COMNFUNC.SaveUniqBarcodeTag(mID, _COMPANYID, _CONN)
                If _DATASERVER.SaveNormalBarcode(txtBNO.Text, mID, flx_Entry, mPartyID, _COMPANYID, _ACYEAR, _CONN, False, False, False) = True Then
                    rbgrp_purchases.SelectedIndex = 0
                    ' Only a new bill is printed and the form reset for the next entry.
                    ' REPEAT_PARTY_ACCOUNT is passed on to PrepareToNewBill.
                    PrintCall(mID)
                    Call ManagePreNextButns()
                    Call PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
                End If
            End If
        Else 'Update
            mID = Val(txtBNO.Tag)
            ' The update path runs the same save chain against the existing id but neither prints
            ' nor clears the form.
            If UpdateBillMaster(mID) = True AndAlso
                SaveBillTransactions(mID, 0, 0, 0) = True AndAlso
                SaveBillAddLessTransactions(mID, 0) = True AndAlso SaveGARRETRABillTransactions(mID, "@") AndAlso
                SaveGARRETRAAddLessTransactions(mID) = True Then
                'save barcode tag
                Call _COMNFUNC.SaveUniqBarcodeTag(mID, _COMPANYID, _CONN)
                If _DATASERVER.SaveNormalBarcode(txtBNO.Text, mID, flx_Entry, mPartyID, _COMPANYID, _ACYEAR, _CONN, False, False, False) = True Then
                    rbgrp_purchases.SelectedIndex = 0
                    Call ManagePreNextButns()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the bill in a fixed order. At the first failure it shows a message, focuses the
    ''' offending control and returns False. It returns True only when every check passes, and any
    ''' exception also returns False.
    ''' </summary>
    Public Function ValidateEntries() As Boolean
        Dim mRet As Boolean = False
        Try
            ' Voucher numbers must be unique per company and menu type. TrnasID<>Tag leaves the
            ' bill being edited out of the search, so it does not clash with its own saved row.
            ' For a new bill the Tag is 0, which is compared as the id.
            If _Services.EntryExist("billmaster", "VoucherNo=" & Val(txtVHNO.Text) & " AND CoID=" & _COMPANYID & " AND MenuType=" & _MENU_TYPE &
                                   " AND TrnasID<>" & Val(txtBNO.Tag), _CONN, False) > 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Voucher number already exist.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtVHNO.Focus() : Exit Function
            ElseIf txtBNO.Text.Trim.Length = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Purchase Bill not valid.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtBNO.Focus() : Exit Function
            ElseIf _Services.EntryExist("billmaster", "Bill='" & MySqlHelper.EscapeString(txtBNO.Text) & "' AND MENUTYPE=" & _MENU_TYPE & " AND AcTrnasID=" & Val(lueParty.EditValue) &
                                              " AND TrnasID<>" & Val(txtBNO.Tag), _CONN, False) > 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Purchase Bill number of this Party already exist.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtBNO.Focus() : Exit Function
            ElseIf VALIDATOR.ValidateTrasactionDate(txtBDT.Text, _COMPANYID, _CONN, _MENU_TYPE, True, False, True) = False Then
                txtBDT.Select() : Exit Function
            ElseIf Val(lueAccount.EditValue) = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Purchase Account not valid.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                lueAccount.Focus() : Exit Function
            ElseIf Val(lueParty.EditValue) = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Party Account not valid.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                lueParty.Focus() : Exit Function
            ElseIf NET_AMOUNT = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid Amount of Bill.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                flx_Entry.Focus() : Exit Function
            Else
                mRet = True
            End If

        Catch ex As Exception
            mRet = False
            XtraMessageBox.Show("[ValidateEntries]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return mRet
    End Function

#Region "MRP Generator"
    ''' <summary>
    ''' Builds the MRP generator rows for one entry line. It makes one row per size of group
    ''' pSizeCode, or one per size in the master when pSizeCode is 0. Each row carries the line's
    ''' item, quantity, rate and amount, with MRP and sale rate starting at 0. When N_A is True a
    ''' single "N/A" row with zero adjustments is made instead. mRow is the flx_Entry row whose
    ''' saved SIZEDESC is restored.
    ''' </summary>
    Private Sub LoadSizes(ByVal pItem As String, ByVal pQty As Double, ByVal pRate As Double, ByVal pSizeCode As Integer,
                          ByVal itemid As Integer, ByVal amt As Double, ByVal pSize As String, ByVal N_A As Boolean, ByVal mRow As Integer)
        ' lpad(SIZE,5,'0') makes numeric sizes sort by value: "8" becomes "00008" and sorts before
        ' "00010", where plain text order would put "10" first.
        Dim mTable As New DataTable, mQuery As String = "SELECT * FROM sizemst where GPID=" & pSizeCode & " order by lpad(SIZE,5,'0');", oRow As Integer = 0, mSSQ As String = ""

        If pSizeCode = 0 Then
            mQuery = "SELECT * FROM sizemst order by lpad(SIZE,5,'0');"
        Else
            mQuery = "SELECT * FROM sizemst where GPID=" & pSizeCode & " order by lpad(SIZE,5,'0');"
        End If
        Try
            Using da As New MySqlDataAdapter(mQuery, _CONN)
                da.Fill(mTable)
            End Using
            ' Keeps only the header row, so earlier rows are cleared even when the size master
            ' turns out to be empty.
            flx_MRP.Rows.Count = 1
            If mTable.Rows.Count > 0 Then
                With flx_MRP
                    ' Redraw is switched off while the cells are filled and turned back on at the
                    ' end, so the grid is painted once.
                    .Redraw = False
                    If N_A = False Then

                        .Rows.Count = mTable.Rows.Count + 1

                        For Each sizeRow As DataRow In mTable.Rows
                            oRow += 1
                            ' The serial number is padded to two digits: row 1 shows "01" and row
                            ' 12 shows "12".
                            .Item(oRow, mrpcol.srno) = oRow.ToString("00")
                            .Item(oRow, mrpcol.SIZEID) = sizeRow("TrnasID")
                            .Item(oRow, mrpcol.SIZE) = sizeRow("SIZE")
                            .Item(oRow, mrpcol.ADD1) = sizeRow("ADD1")
                            .Item(oRow, mrpcol.LES1) = sizeRow("LES1")
                            .Item(oRow, mrpcol.ADD1P) = sizeRow("ADD1P")
                            .Item(oRow, mrpcol.ADD2P) = sizeRow("ADD2P")
                            .Item(oRow, mrpcol.ADD3P) = sizeRow("ADD3P")
                            .Item(oRow, mrpcol.LES1P) = sizeRow("LES1P")
                            .Item(oRow, mrpcol.LES2P) = sizeRow("LES2P")
                            .Item(oRow, mrpcol.LES3P) = sizeRow("LES3P")

                            .Item(oRow, mrpcol.MRP) = 0
                            .Item(oRow, mrpcol.SRATE) = 0
                            .Item(oRow, mrpcol.REMARK) = ""
                            .Item(oRow, mrpcol.QTY) = pQty
                            .Item(oRow, mrpcol.PRATE) = pRate
                            .Item(oRow, mrpcol.ITEM) = pItem
                            .Item(oRow, mrpcol.ITEMID) = itemid
                            .Item(oRow, mrpcol.ITMSUBGRPID) = pSizeCode
                            .Item(oRow, mrpcol.ITMAMT) = amt
                        Next
                    Else
                        ' The N/A row is built even when the query returned sizes. The size master
                        ' must still hold at least one row, though, or the "empty" message appears
                        ' instead.
                        .Rows.Count = 2
                        oRow = 1
                        .Item(oRow, mrpcol.srno) = oRow.ToString("00")
                        .Item(oRow, mrpcol.SIZEID) = 0
                        .Item(oRow, mrpcol.SIZE) = "N/A"
                        .Item(oRow, mrpcol.ADD1) = 0
                        .Item(oRow, mrpcol.LES1) = 0
                        .Item(oRow, mrpcol.ADD1P) = 0
                        .Item(oRow, mrpcol.ADD2P) = 0
                        .Item(oRow, mrpcol.ADD3P) = 0
                        .Item(oRow, mrpcol.LES1P) = 0
                        .Item(oRow, mrpcol.LES2P) = 0
                        .Item(oRow, mrpcol.LES3P) = 0

                        .Item(oRow, mrpcol.MRP) = 0
                        .Item(oRow, mrpcol.SRATE) = 0
                        .Item(oRow, mrpcol.REMARK) = ""
                        .Item(oRow, mrpcol.QTY) = pQty
                        .Item(oRow, mrpcol.PRATE) = pRate
                        .Item(oRow, mrpcol.ITEM) = pItem
                        .Item(oRow, mrpcol.ITEMID) = itemid
                        .Item(oRow, mrpcol.ITMSUBGRPID) = pSizeCode
                        .Item(oRow, mrpcol.ITMAMT) = amt
                    End If
                    .Redraw = True
                End With

                With flx_Entry
                    ' A non-blank SIZEDESC means values were saved earlier for this line. It is
                    ' split on ";" and written over the matching size row.
                    mSSQ = .GetDataDisplay(mRow, "SIZEDESC")
                    If mSSQ.Trim.Length > 0 Then
                        Dim msizeAry() As String = mSSQ.Split(";")
                        Call SetSavedSizeDesc(msizeAry, pRate, pQty, amt, itemid)
                    End If
                End With
                Call ShowMRPGenerator(True)
                ' Selects the row whose SIZE equals pSize. FindRow returns -1 when nothing
                ' matches, and the next line falls back to the first data row.
                flx_MRP.Row = flx_MRP.FindRow(pSize, 1, mrpcol.SIZE, False, True, False)
                If flx_MRP.Row <= 0 Then flx_MRP.Row = 1
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Size Master is empty.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadSizes]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            mTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one saved size description back into flx_MRP. Element 2 of the array is matched
    ''' against the SIZE column. The quantity, rate, item id and amount columns take the values
    ''' passed in. Every other column from index 1 on takes the array element one position lower:
    ''' column 5 reads element 4.
    ''' </summary>
    Private Sub SetSavedSizeDesc(ByVal SizeAry() As String, ByVal pRate As Double, ByVal pQry As Double, ByVal pAmt As Double, ByVal pitmID As Integer)
        Dim mRow As Integer = 0
        Try
            With flx_MRP
                ' When no row has this size, mRow is not positive and nothing is written.
                mRow = .FindRow(SizeAry(2), 1, mrpcol.SIZE, False, True, False)
                If mRow > 0 Then
                    For oCol As Integer = 1 To .Cols.Count - 1
                        Select Case oCol
                            Case Is = mrpcol.QTY
                                .Item(mRow, oCol) = pQry
                            Case Is = mrpcol.PRATE
                                .Item(mRow, oCol) = pRate
                            Case Is = mrpcol.ITEMID
                                .Item(mRow, oCol) = pitmID
                            Case Is = mrpcol.ITMAMT
                                .Item(mRow, oCol) = pAmt
                            Case Else
                                ' The array must have at least as many elements as the grid has
                                ' columns minus one. A shorter array raises an index error, which
                                ' is shown as a message and ends the copy part-way.
                                .Item(mRow, oCol) = SizeAry(oCol - 1)
                        End Select
                    Next
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetSavedSizeDesc]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the lower area between the add/less panel and the MRP generator, showing one and
    ''' collapsing the other. Opening the generator puts the cursor on the first row's sel column.
    ''' </summary>
    Private Sub ShowMRPGenerator(ByVal mShow As Boolean)
        Try
            If mShow = True Then
                ADDLESS_GRP.Expanded = False
                ADDLESS_GRP.TextVisible = False
                MRP_GROUP.Enabled = True
                MRP_GROUP.TextVisible = True
                MRP_GROUP.Expanded = True
                flx_MRP.Col = mrpcol.sel
                flx_MRP.Row = 1
                flx_MRP.Focus()
            Else
                MRP_GROUP.Expanded = False
                MRP_GROUP.TextVisible = False
                MRP_GROUP.Enabled = False
                ADDLESS_GRP.Expanded = True
                ADDLESS_GRP.TextVisible = True
            End If
            ' While the generator is open, Save, Next, Previous, Barcode and the selection
            ' checkbox are disabled. Calling with False enables them again.
            btnPrevious.Enabled = Not mShow
            btnNext.Enabled = Not mShow
            btnBarcode.Enabled = Not mShow
            btnSave.Enabled = Not mShow
            chkbxSelMve.Enabled = Not mShow
        Catch ex As Exception
            XtraMessageBox.Show("[ShowMRPGenerator]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
#End Region

End Class
