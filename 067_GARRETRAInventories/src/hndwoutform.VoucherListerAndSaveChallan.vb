' Builds and drives a floating pending-voucher lister for the outward challan form.
' SetVoucherLister lays out a voucher grid and an item grid that copies the entry grid's columns.
' ShowVoucherLister fills the voucher grid from the database for the reference accounts, ticking a
' voucher pulls its items in through GetVoucherItems, and SelectVhItems copies the ticked items
' into flx_Entry. The same class loads a design's master data into an entry row, reloads a saved
' challan, flags header errors through ErrProvdr, and saves the header and rows in one MySQL
' transaction. Several members share txt_bill.Tag, the TrnasID being edited (0 when new):
' ExistsInMenu uses it to skip the challan's own row, and SaveChallan uses it to pick insert or
' update and writes it back after commit.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

''' <summary>
''' Members of hndwoutform that its other files call but the checkout lacks: the pending voucher
''' lister of the reference (inward) accounts, the design loading of design-wise entry, bill
''' loading, header validation, saving, and the handlers named in EVENTS.md.
''' </summary>
Partial Public Class hndwoutform

#Region "Pending voucher lister"
    ''' <summary>
    ''' Lays out the pending voucher lister (flx_inw_vhers, one row per inward voucher, indexes in
    ''' grdcol) and the item lister (flx_inw_items: Sr No, Select, then the entry grid's columns and
    ''' the source voucher's keys), so SEL is column 1 of both grids.
    ''' </summary>
    Private Sub SetVoucherLister()
        Try
            With grdcol
                ' These indexes must follow the order of the captions array below, because
                ' ShowVoucherLister and the lister's event handlers read and write cells only
                ' through grdcol.
                .SRNO = 0 : .SEL = 1 : .CHDATE = 2 : .CHALLNNO = 3 : .VOUHCER = 4 : .DESIGN = 5
                .ITEMS = 6 : .PATYNAME = 7 : .MENU = 8 : .BILL_ID = 9 : .ACTRANSID = 10
            End With
            With flx_inw_vhers
                .SelectionMode = SelectionModeEnum.Row
                ' Eleven columns to match the eleven captions and widths; Cols.Fixed = 1 makes Sr
                ' No a fixed row-header column.
                .Rows.Count = 1 : .Rows.Fixed = 1 : .Cols.Count = 11 : .Cols.Fixed = 1
                Dim captions() As String = {"Sr No", "Select", "Date", "Bill/Challan", "Voucher", "Design", "Items", "Party Name", "Menu", "BILLID", "ACTRANSID"}
                Dim widths() As Integer = {45, 40, 80, 80, 70, 90, 150, 200, 120, 10, 10}
                ' Captions and widths are paired by index, so adding a column means extending both
                ' arrays and Cols.Count together, or the loop goes out of range.
                For c As Integer = 0 To captions.Length - 1
                    .Item(0, c) = captions(c) : .Cols(c).Width = widths(c)
                Next
                ' A Boolean column draws as a checkbox, and the AfterEdit handler reads its tick
                ' by grdcol.SEL.
                .Cols(grdcol.SEL).DataType = GetType(Boolean)
                ' The hidden ids still hold values: AfterEdit passes BILL_ID to GetVoucherItems
                ' and RemovevhListerItems.
                .Cols(grdcol.BILL_ID).Visible = False
                .Cols(grdcol.ACTRANSID).Visible = False
            End With
            With flx_inw_items
                ' ListBox mode lets several item rows be selected at once.
                .SelectionMode = SelectionModeEnum.ListBox
                .Rows.Count = 1 : .Rows.Fixed = 1 : .Cols.Count = 2 : .Cols.Fixed = 1
                .Cols(0).Name = "SRNO" : .Item(0, 0) = "Sr No" : .Cols(0).Width = 45
                .Cols(1).Name = "SEL" : .Item(0, 1) = "Select" : .Cols(1).Width = 45 : .Cols(1).DataType = GetType(Boolean)
                ' Starts at 1 to skip the entry grid's column 0. Each copy keeps the entry
                ' column's name, which is what lets SelectVhItems map values back through
                ' SearchColumns and FindColumn.
                For c As Integer = 1 To flx_Entry.Cols.Count - 1
                    Dim ix As Integer = .Cols.Add.Index
                    .Cols(ix).Name = flx_Entry.Cols(c).Name
                    .Cols(ix).DataType = flx_Entry.Cols(c).DataType
                    .Cols(ix).Visible = flx_Entry.Cols(c).Visible
                    .Cols(ix).Width = flx_Entry.Cols(c).Width
                    .Item(0, ix) = flx_Entry.Item(0, c)
                Next
                ' Source keys are appended only when no column of that name already exists
                ' (IndexOf < 0), so there are never duplicates. PARTY, VOUCHER and JCHALLAN show;
                ' PUR_BILL_ID and UID stay hidden.
                For Each key As String In New String() {"PUR_BILL_ID", "UID", "PARTY", "VOUCHER", "JCHALLAN"}
                    If .Cols.IndexOf(key) < 0 Then
                        Dim ix As Integer = .Cols.Add.Index
                        .Cols(ix).Name = key : .Item(0, ix) = key
                        .Cols(ix).Visible = (key = "PARTY" OrElse key = "VOUCHER" OrElse key = "JCHALLAN")
                    End If
                Next
            End With
        Catch ex As Exception
            ' On failure the layout stops at the step that threw, and the message is reported with
            ' this method's name.
            Exceptions(ex.Message, "SetVoucherLister")
        End Try
    End Sub

    ''' <summary>The account ids ticked in the reference account box (else REF_ACCOUNT).</summary>
    Private Function GetRefAccountIDs() As List(Of Integer)
        ' Example: EditValue "3, 7,3,x" splits into 3, 7, 3 and x; the second 3 is skipped as a
        ' duplicate and x gives 0, so the result is {3, 7} in first-seen order. An empty box uses
        ' REF_ACCOUNT, which is split the same way.
        Dim ids As New List(Of Integer)
        Dim v As String = If(CMB_REF_AC.EditValue Is Nothing, "", CMB_REF_AC.EditValue.ToString)
        If v.Trim.Length = 0 Then v = REF_ACCOUNT
        For Each part As String In v.Split(","c)
            ' Val skips leading spaces and stops at the first non-numeric character, so zero or
            ' non-numeric parts are dropped.
            If Val(part) > 0 AndAlso Not ids.Contains(CInt(Val(part))) Then ids.Add(CInt(Val(part)))
        Next
        Return ids
    End Function

    ''' <summary>
    ''' Shows (filled with the pending vouchers of the reference accounts) or hides the voucher
    ''' lister. A voucher number given loads that voucher's pending items at once, ticked.
    ''' </summary>
    Private Sub ShowVoucherLister(ByVal pShow As Boolean, ByVal pVoucherNo As Integer)
        Try
            If pShow Then
                ' Both grids are emptied first so refilling never doubles rows, and ll_select
                ' stays disabled until an item is ticked.
                flx_inw_vhers.Rows.Count = 1 : flx_inw_items.Rows.Count = 1
                ll_select.Enabled = False
                Dim ids As List(Of Integer) = GetRefAccountIDs()
                ' With no accounts the method returns before the panel is shown and before the
                ' group-enabling loop, so only the two emptied grids change.
                If ids.Count = 0 Then Exit Sub
                Dim dt As New DataTable
                Using cmd As New MySqlCommand("", CONN)
                    Dim names As New List(Of String)
                    ' Each account gets its own parameter (@a0, @a1, …). Only these names are
                    ' joined into the IN list, and the ids are bound as values.
                    For i As Integer = 0 To ids.Count - 1
                        names.Add("@a" & i) : cmd.Parameters.AddWithValue("@a" & i, ids(i))
                    Next
                    ' "CCARD" reads the cutting table rows with flg=0, gives MENU as blank and
                    ' uses partyid as ACTRANSID. Otherwise billmaster is joined to _READ_TABLE,
                    ' its item rows are counted as ITEMS, and results are limited to this company
                    ' and takacleared other than '1'. Both queries use the same aliases, so one
                    ' fill loop serves either.
                    If listerType = "CCARD" Then
                        cmd.CommandText = "SELECT cutting.trnasid AS BILL_ID, cutting.dates AS CHDATE, cutting.cardno AS CHALLNNO, cutting.vhno AS VOUCHER, cutting.design AS DESIGN, itemmaster.itemname AS ITEMS, accountmaster.acname AS PARTY, '' AS MENU, cutting.partyid AS ACTRANSID FROM cutting LEFT JOIN accountmaster ON (accountmaster.trnasid=cutting.partyid) LEFT JOIN itemmaster ON (itemmaster.trnasid=cutting.itmid) WHERE (cutting.flg=0) AND (cutting.partyid IN (" & String.Join(",", names) & "))" &
                                          If(pVoucherNo > 0, " AND (cutting.vhno=@vh)", "") & " ORDER BY cutting.dates, cutting.vhno;"
                    Else
                        cmd.CommandText = "SELECT billmaster.TrnasID AS BILL_ID, billmaster.BillDate AS CHDATE, billmaster.Bill AS CHALLNNO, billmaster.VoucherNo AS VOUCHER, billmaster.lotno AS DESIGN, COUNT(T.TRNASID) AS ITEMS, accountmaster.AcName AS PARTY, IFNULL(menumaster.menudesc,'') AS MENU, billmaster.AcTrnasID AS ACTRANSID FROM billmaster INNER JOIN " & _READ_TABLE & " T ON (T.BILLTRANSID=billmaster.TrnasID) INNER JOIN accountmaster ON (accountmaster.TrnasID=billmaster.AcTrnasID) LEFT JOIN menumaster ON (menumaster.menutype=billmaster.MenuType) WHERE (billmaster.CoID=@co) AND (billmaster.takacleared<>'1') AND (billmaster.AcTrnasID IN (" & String.Join(",", names) & "))" &
                                          If(pVoucherNo > 0, " AND (billmaster.VoucherNo=@vh)", "") & " GROUP BY billmaster.TrnasID ORDER BY billmaster.BillDate, billmaster.VoucherNo;"
                    End If
                    ' Both parameters are always added; the query text decides whether @co or @vh
                    ' is referenced.
                    cmd.Parameters.AddWithValue("@co", COMPANY_ID)
                    cmd.Parameters.AddWithValue("@vh", pVoucherNo)
                    Using da As New MySqlDataAdapter(cmd)
                        da.Fill(dt)
                    End Using
                End Using
                With flx_inw_vhers
                    For Each dr As DataRow In dt.Rows
                        ' SRNO equals the grid row index, so the first data row is numbered 1.
                        Dim r As Integer = .Rows.Add.Index
                        .Item(r, grdcol.SRNO) = r
                        .Item(r, grdcol.SEL) = False
                        ' A NULL date shows as empty; otherwise it is formatted dd/MM/yyyy.
                        .Item(r, grdcol.CHDATE) = If(IsDBNull(dr("CHDATE")), "", Format(CDate(dr("CHDATE")), "dd/MM/yyyy"))
                        .Item(r, grdcol.CHALLNNO) = dr("CHALLNNO").ToString
                        .Item(r, grdcol.VOUHCER) = dr("VOUCHER").ToString
                        .Item(r, grdcol.DESIGN) = dr("DESIGN").ToString
                        .Item(r, grdcol.ITEMS) = dr("ITEMS").ToString
                        .Item(r, grdcol.PATYNAME) = dr("PARTY").ToString
                        .Item(r, grdcol.MENU) = dr("MENU").ToString
                        ' The raw ids are stored, not strings, so AfterEdit can turn them back
                        ' into integers with Val.
                        .Item(r, grdcol.BILL_ID) = dr("BILL_ID")
                        .Item(r, grdcol.ACTRANSID) = dr("ACTRANSID")
                    Next
                End With
                ' A voucher number typed in: its rows come ticked into the item lister.
                If pVoucherNo > 0 Then
                    ' The query was already limited to this voucher number, so every listed row
                    ' belongs to it and is ticked, with its items loaded. Here GetVoucherItems
                    ' also gets the voucher number, unlike the one-argument call in AfterEdit.
                    For r As Integer = 1 To flx_inw_vhers.Rows.Count - 1
                        flx_inw_vhers.Item(r, grdcol.SEL) = True
                        GetVoucherItems(CInt(flx_inw_vhers.Item(r, grdcol.BILL_ID)), pVoucherNo)
                    Next
                    ll_select.Enabled = IsItemSelected()
                End If
                ' BringToFront comes before showing, so the panel overlays the entry groups.
                gp_vhlister.BringToFront()
                gp_vhlister.Visible = True
                flx_inw_vhers.Focus()
            Else
                gp_vhlister.Visible = False
                gp_vhlister.SendToBack()
            End If
            ' Runs for both branches: a shown lister disables the seven groups, and a hidden one
            ' re-enables them. For example, ll_cancel hides the panel and so unlocks the form
            ' again.
            For Each g As Control In New Control() {gp_pro, gp_vhr, gp_chlan, gp_entry, gp_ref_vhers, gp_ctrls, gp_others}
                g.Enabled = Not gp_vhlister.Visible
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "ShowVoucherLister")
        End Try
    End Sub

    ''' <summary>
    ''' Appends the ticked items of the item lister to the entry grid (after its filled rows), the
    ''' pending pcs/qty as the outward quantities, and closes the lister.
    ''' </summary>
    Private Sub SelectVhItems()
        Try
            ' With nothing ticked, nothing changes and the lister stays open.
            If Not IsItemSelected() Then Exit Sub
            Dim vouchers As New List(Of String)
            With flx_Entry
                ' A trailing empty row (no item) is reused rather than left in the middle.
                Do While .Rows.Count > 1 AndAlso Val(.GetDataDisplay(.Rows.Count - 1, "itemcode")) = 0
                    .Rows.Remove(.Rows.Count - 1)
                Loop
                For i As Integer = 1 To flx_inw_items.Rows.Count - 1
                    ' Only the Checked state counts, and the Select column is found by its name.
                    If flx_inw_items.GetCellCheck(i, flx_inw_items.Cols("SEL").Index) <> CheckEnum.Checked Then Continue For
                    Dim r As Integer = .Rows.Add.Index
                    ' Starts at 2 to skip Sr No and Select. A value is copied only where flx_Entry
                    ' has a column of the same name, so key columns like PUR_BILL_ID reach the
                    ' entry grid only if it has one.
                    For c As Integer = 2 To flx_inw_items.Cols.Count - 1
                        Dim nm As String = flx_inw_items.Cols(c).Name
                        If SearchColumns(nm) Then .Item(r, FindColumn(nm)) = flx_inw_items.Item(i, c)
                    Next
                    Dim vh As String = flx_inw_items.GetDataDisplay(i, "VOUCHER")
                    ' Collects distinct voucher numbers in the order first seen, for the label.
                    If vh.Length > 0 AndAlso Not vouchers.Contains(vh) Then vouchers.Add(vh)
                    ' Formulas and totals are evaluated once the row's cells are all copied.
                    EvaluatateFormulaAndTotals(r)
                Next
                SetGrdSrNos(flx_Entry)
            End With
            ' The label is replaced only when some copied row had a voucher; otherwise its earlier
            ' text stays.
            If vouchers.Count > 0 Then Lbl_InwVouchers.Text = "Inward Vouchers: " & String.Join(", ", vouchers)
            ShowVoucherLister(False, 0)
            flx_Entry.Focus()
        Catch ex As Exception
            Exceptions(ex.Message, "SelectVhItems")
        End Try
    End Sub

    ''' <summary>Only the Select column of the voucher lister is editable.</summary>
    Private Sub flx_inw_vhers_BeforeEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_inw_vhers.BeforeEdit
        ' Cancelling every edit outside SEL leaves the checkbox as the only editable cell.
        e.Cancel = (e.Col <> grdcol.SEL)
    End Sub

    ''' <summary>A voucher ticked brings its pending items into the item lister; unticked removes them.</summary>
    Private Sub flx_inw_vhers_AfterEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles flx_inw_vhers.AfterEdit
        If e.Col <> grdcol.SEL Then Exit Sub
        ' Val turns an empty cell into 0 instead of throwing.
        Dim billid As Integer = CInt(Val(flx_inw_vhers.Item(e.Row, grdcol.BILL_ID)))
        Dim v As Object = flx_inw_vhers.Item(e.Row, grdcol.SEL)
        ' Before the first tick the cell may hold Nothing or DBNull; both count as unticked, so
        ' that voucher's items are removed.
        If v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso CBool(v) Then
            GetVoucherItems(billid)
        Else
            RemovevhListerItems(billid)
        End If
        ll_select.Enabled = IsItemSelected()
    End Sub

    ''' <summary>The lister's title names the party of the current voucher.</summary>
    Private Sub flx_inw_vhers_AfterRowColChange(ByVal sender As Object, ByVal e As RangeEventArgs) Handles flx_inw_vhers.AfterRowColChange
        ' Guards against the header row or a row beyond the grid, for example after the grid is
        ' cut back to its header.
        If e.NewRange.r1 >= flx_inw_vhers.Rows.Fixed AndAlso e.NewRange.r1 < flx_inw_vhers.Rows.Count Then
            gp_vhlister.Text = "Pending Voucher Lister of " & flx_inw_vhers.GetDataDisplay(e.NewRange.r1, grdcol.PATYNAME)
        End If
    End Sub

    Private Sub ll_select_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles ll_select.LinkClicked
        SelectVhItems()
    End Sub

    Private Sub ll_cancel_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles ll_cancel.LinkClicked
        ShowVoucherLister(False, 0)
    End Sub

    ''' <summary>
    ''' No voucher number is passed, so the lister opens with nothing ticked.
    ''' </summary>
    Private Sub ll_ref_vh_lister_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles ll_ref_vh_lister.LinkClicked
        ShowVoucherLister(True, 0)
    End Sub

    ''' <summary>The lister can be dragged by its frame.</summary>
    Private Sub gp_vhlister_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gp_vhlister.MouseDown
        ' The pointer's offset inside the panel is kept, so the panel moves without jumping to the
        ' cursor.
        _mousedown = True
        _mousepos = New Point(e.X, e.Y)
    End Sub

    Private Sub gp_vhlister_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gp_vhlister.MouseMove
        ' Example: grabbed at (10,5) with the mouse now at (30,12), the point (20,7) in panel
        ' coordinates is taken to screen and back to form-client coordinates. That is the old
        ' location moved 20 right and 7 down.
        If _mousedown Then gp_vhlister.Location = Me.PointToClient(gp_vhlister.PointToScreen(New Point(e.X - _mousepos.X, e.Y - _mousepos.Y)))
    End Sub

    Private Sub gp_vhlister_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles gp_vhlister.MouseUp
        _mousedown = False
    End Sub
#End Region

#Region "Design-wise entry"
    ''' <summary>
    ''' Fills the entry row with the design's master data (quality item, handwork cost as rate,
    ''' cut, per) and shows its image: the current grid row when pInGrid, else the last row (a new
    ''' one when the last is filled). False, with a message, when the design is not in the master.
    ''' </summary>
    Private Function LoadDesignData(ByVal pDesign As String, ByVal pPartyID As Integer, ByVal pInGrid As Boolean) As Boolean
        ' The table is disposed in Finally, whatever the outcome.
        Dim dt As New DataTable
        Try
            ' LIMIT 1 takes the first matching design. The LEFT JOIN still loads a design whose
            ' qualityid matches no item, and designmaster.quality then serves as the item name.
            Using da As New MySqlDataAdapter("SELECT designmaster.*, IFNULL(itemmaster.itemname, designmaster.quality) AS ITEMNAME FROM designmaster LEFT JOIN itemmaster ON (itemmaster.trnasid=designmaster.qualityid) WHERE (designmaster.design=@d) LIMIT 1;", CONN)
                da.SelectCommand.Parameters.AddWithValue("@d", pDesign.Trim)
                da.Fill(dt)
            End Using
            ' For an unknown design the grid is left untouched and False is returned.
            If dt.Rows.Count = 0 Then
                MessageBox.Show("Design " & pDesign & " not found in the design master.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            Dim d As DataRow = dt.Rows(0)
            With flx_Entry
                Dim r As Integer
                ' The current row is used only when pInGrid is set and the cursor is on a data
                ' row, not the header.
                If pInGrid AndAlso .Row >= .Rows.Fixed Then
                    r = .Row
                Else
                    ' Example: a header-only grid or a last row with itemcode 12 gets a new row,
                    ' while a last row with no item is reused.
                    If .Rows.Count <= 1 OrElse Val(.GetDataDisplay(.Rows.Count - 1, "itemcode")) > 0 Then InsertNewRowAtLast()
                    r = .Rows.Count - 1
                    .Row = r
                End If
                ' Each field is written only if the entry grid has that column.
                If SearchColumns("desg") Then .Item(r, FindColumn("desg")) = pDesign.Trim
                If SearchColumns("itemcode") Then .Item(r, FindColumn("itemcode")) = d("qualityid")
                If SearchColumns("desc1") Then .Item(r, FindColumn("desc1")) = d("ITEMNAME").ToString
                If SearchColumns("cut") Then .Item(r, FindColumn("cut")) = d("cut")
                If SearchColumns("per") Then .Item(r, FindColumn("per")) = d("per").ToString
                ' A positive hndwk_cost is used; zero or a non-numeric cost falls back to the
                ' design's rate.
                If SearchColumns("rate") Then .Item(r, FindColumn("rate")) = If(Val(d("hndwk_cost")) > 0, d("hndwk_cost"), d("rate"))
                EvaluatateFormulaAndTotals(r)
            End With
            Dim img As String = d("image").ToString
            ' The image shows only when the path names an existing file; otherwise it is cleared.
            ' Image.FromFile keeps the file open while the image is in use.
            PIC_DESG.Image = If(img.Length > 0 AndAlso IO.File.Exists(img), Image.FromFile(img), Nothing)
            Return True
        Catch ex As Exception
            Exceptions(ex.Message, "LoadDesignData")
            Return False
        Finally
            dt.Dispose()
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Loads the challan whose TrnasID is in txt_bill.Tag (header and items) for editing; the
    ''' copy button shows.
    ''' </summary>
    Private Sub PrepareToLoadBill()
        ' txt_bill.Tag holds the TrnasID; a missing or non-positive value loads nothing.
        Dim id As Integer = CInt(Val(txt_bill.Tag))
        If id <= 0 Then Exit Sub
        ' LOADING is reset in Finally, so a failed load never leaves it set.
        LOADING = True
        Try
            flx_Entry.Rows.Count = 1
            ' Transactions load only if the master loaded, and edit mode is set only when both
            ' succeed. If the master loads but the rows fail, the grid may be partly filled
            ' without edit mode.
            If LoadBillMaster(id) AndAlso LoadBillTransactions(id) Then
                EDIT_MODE = True
                btn_copybill.Visible = True
                Me.Tag = id
                ManagePreNextButns()
            End If
        Finally
            LOADING = False
        End Try
    End Sub

#Region "Header validation (also run by ValidateChallan with Nothing arguments)"
    Private Sub txt_MainAc_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_MainAc.Validating
        ' Both the text and a non-zero Tag are needed, so a typed name with no chosen account
        ' still errors. e.Cancel is never set, so focus can leave and the error shows as an icon.
        If txt_MainAc.Text.Trim.Length = 0 OrElse Val(txt_MainAc.Tag) = 0 Then
            ErrProvdr.SetError(txt_MainAc, "Menu account can't be blank.")
        Else
            ErrProvdr.SetError(txt_MainAc, "")
        End If
    End Sub

    Private Sub txt_Account_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Account.Validating
        If txt_Account.Text.Trim.Length = 0 OrElse Val(txt_Account.Tag) = 0 Then
            ErrProvdr.SetError(txt_Account, "Handwork account can't be blank.")
        Else
            ErrProvdr.SetError(txt_Account, "")
        End If
    End Sub

    ''' <summary>The voucher number is numeric and no other voucher of the menu holds it.</summary>
    Private Sub txt_VucherNo_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_VucherNo.Validating
        ' Val reads "12A" as 12, which passes, and "A12" as 0, which fails.
        If Val(txt_VucherNo.Text) <= 0 Then
            ErrProvdr.SetError(txt_VucherNo, "Voucher number should be provided.")
        ElseIf ExistsInMenu("VoucherNo", txt_VucherNo.Text.Trim) Then
            ErrProvdr.SetError(txt_VucherNo, "A voucher with this number already exist.")
        Else
            ErrProvdr.SetError(txt_VucherNo, "")
        End If
    End Sub

    Private Sub txt_Bill_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_bill.Validating
        If txt_bill.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txt_bill, "Challan Number should be provided.")
        ElseIf ExistsInMenu("Bill", txt_bill.Text.Trim.ToUpper) Then
            ErrProvdr.SetError(txt_bill, "A challan with this number already exist.")
        Else
            ErrProvdr.SetError(txt_bill, "")
        End If
    End Sub

    Private Sub txtmsk_Date_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtmsk_Date.Validating
        If Not VALIDATOR.ValidateTrasactionDate(txtmsk_Date.Text, COMPANY_ID, CONN, MENU_TYPE, True, False, False) Then
            ErrProvdr.SetError(txtmsk_Date, "Invalid Date.")
        Else
            ErrProvdr.SetError(txtmsk_Date, "")
        End If
    End Sub

    ''' <summary>True when another challan of this company and menu has pValue in pField (VoucherNo or Bill).</summary>
    Private Function ExistsInMenu(ByVal pField As String, ByVal pValue As String) As Boolean
        ' pField is joined into the SQL, and the callers shown pass only "VoucherNo" or "Bill".
        ' For a new challan the Tag is 0, so TrnasID<>0 compares against every existing row. The
        ' command runs on CONN as is.
        Using cmd As New MySqlCommand("SELECT COUNT(*) FROM billmaster WHERE " & pField & "=@v AND CoID=@co AND MenuType=@mt AND TrnasID<>@id", CONN)
            cmd.Parameters.AddWithValue("@v", pValue)
            cmd.Parameters.AddWithValue("@co", COMPANY_ID)
            cmd.Parameters.AddWithValue("@mt", MENU_TYPE)
            cmd.Parameters.AddWithValue("@id", CInt(Val(txt_bill.Tag)))
            Return CInt(cmd.ExecuteScalar()) > 0
        End Using
    End Function
#End Region

#Region "Saving"
    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click
        ' Order: validate the header, refuse a challan whose total pcs plus qty is zero or less,
        ' then save.
        If Not ValidateChallan() Then Exit Sub
        If GetTotalPCS() + GetTotalQTY() <= 0 Then
            MessageBox.Show("There is no item to save in this challan.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' SaveChallan returns 0 on failure, so the entered data stays on the form; success resets
        ' the form through PrepareToNewBill.
        If SaveChallan() > 0 Then PrepareToNewBill(REPEAT_PARTY_ACCOUNT)
    End Sub

    ''' <summary>
    ''' Writes the challan in one transaction: the header through Insert_Bill_Master (new) or
    ''' Update_Bill_Master (edit) plus its reference account, lot and due date, then the item rows
    ''' (replaced) into the write table (btrans or ctrans) as outward quantities (SPCS/SQTY); the
    ''' source vouchers' clearance is set afterwards. Returns the TrnasID, 0 when nothing was saved.
    ''' </summary>
    Private Function SaveChallan() As Integer
        Dim id As Integer = CInt(Val(txt_bill.Tag))
        Dim isNew As Boolean = (id <= 0)
        Dim trn As MySqlTransaction = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            ' A new id is taken from GetMaxNo before the transaction begins.
            If isNew Then id = CInt(Services.GetMaxNo("billmaster", "TrnasID", "", CONN))
            ' This one formatted date serves as BillDate, pchdt, pcheckdt and every row's BILLDT.
            Dim billDate As String = VALIDATOR.GetValidFormattedDate(txtmsk_Date.Text)
            trn = CONN.BeginTransaction
            Using cmd As New MySqlCommand(If(isNew, "Insert_Bill_Master", "Update_Bill_Master"), CONN, trn)
                cmd.CommandType = CommandType.StoredProcedure
                ' Keys are case-insensitive. pBill and pChalln both get the upper-cased challan
                ' text, and the net amount feeds four amount parameters.
                Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase) From {
                    {"pTrnasID", id}, {"pVoucherNo", txt_VucherNo.Text.Trim}, {"pCoID", COMPANY_ID}, {"pMenuType", MENU_TYPE},
                    {"pAcTrnasID", CInt(Val(txt_Account.Tag))}, {"pGCODE", Services.GetAccountPartyGroupID(CInt(Val(txt_Account.Tag)), CONN)},
                    {"pmnuAcTransID", CInt(Val(txt_MainAc.Tag))}, {"pBill", txt_bill.Text.Trim.ToUpper}, {"pChalln", txt_bill.Text.Trim.ToUpper},
                    {"pBillDate", billDate}, {"pBrokerCode", CInt(Val(txtBroker.Tag))}, {"pTranportrCode", CmbTransport.Text.Trim},
                    {"pLRNumber", TxtLRNO.Text.Trim}, {"pLRDate", VALIDATOR.GetValidFormattedDate(Convert.ToString(TxtLrDate.Text))},
                    {"pCaseNo", TxtCaseNO.Text.Trim}, {"pNoOfCases", TxtCases.Text.Trim}, {"pWeight", Val(TxtWeight.Text)}, {"pFreight", Val(TxtFreight.Text)},
                    {"pRemarks", txt_remarks.Text.Trim}, {"pNetAmount", GetNETAMOUNT()}, {"pActualNetAmount", GetNETAMOUNT()}, {"pGAmt", GetNETAMOUNT()},
                    {"pact_recamt", GetNETAMOUNT()}, {"pUserID", USER_ID}, {"pUpdatedUser", USER_ID}, {"pCreatedOn", Now}, {"pUpdatedOn", Now},
                    {"pOrderDate", Now.Date}, {"pEPTID", EPT_ID}, {"pDelivery", CInt(Val(txt_DevlTo.Tag))},
                    {"pduedate", VALIDATOR.GetValidFormattedDate(TXT_DUE_DATE.Text)}, {"pbillno", GetNumeralBillNo()},
                    {"pchdt", billDate}, {"pcheckdt", billDate}, {"plotno", CMB_LOT_DESG.Text.Trim},
                    {"ptot_pcs", GetTotalPCS()}, {"ptot_qty", GetTotalQTY()}}
                RaldaDor.Services.Fetch.AddProcedureParameters(cmd, values)
                cmd.ExecuteNonQuery()
            End Using
            ' This runs in the same transaction, so it commits or rolls back together with the
            ' header.
            Using cmd As New MySqlCommand("UPDATE billmaster SET refacid=@ref, rmvtime=@rt, lotno=@lot WHERE TrnasID=@id", CONN, trn)
                ' refacid holds one account (the loader reads it back as REF_ACCOUNT): the first ticked, else 0.
                cmd.Parameters.AddWithValue("@ref", GetRefAccountIDs().DefaultIfEmpty(0).First())
                ' The revaluation time is shown as "dd/MM/yyyy hh:mm tt"; text that is no time saves now.
                Dim rt As DateTime
                ' Text in the exact "dd/MM/yyyy hh:mm tt" pattern is parsed first, then any form
                ' the current culture accepts; if both fail, the current time is saved.
                If Not DateTime.TryParseExact(TXT_REVAL_DT.Text.Trim, "dd/MM/yyyy hh:mm tt", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, rt) AndAlso
                   Not DateTime.TryParse(TXT_REVAL_DT.Text.Trim, rt) Then rt = Now
                cmd.Parameters.AddWithValue("@rt", rt)
                cmd.Parameters.AddWithValue("@lot", CMB_LOT_DESG.Text.Trim)
                cmd.Parameters.AddWithValue("@id", id)
                cmd.ExecuteNonQuery()
            End Using
            ' _WRITE_TABLE "CTRANS" selects ctrans, and any other value selects btrans; the same
            ' choice picks the insert procedure below.
            Dim table As String = If(_WRITE_TABLE = "CTRANS", "ctrans", "btrans")
            ' Existing rows of this bill are deleted and all rows reinserted; for a new bill
            ' nothing is deleted.
            Using cmd As New MySqlCommand("DELETE FROM " & table & " WHERE billtransid=@id", CONN, trn)
                cmd.Parameters.AddWithValue("@id", id)
                cmd.ExecuteNonQuery()
            End Using
            Dim srno As Integer = 0
            ' The next id is read once, and rows are numbered from it: with nextTrans 500 and
            ' three item rows, TrnasIDs are 500, 501 and 502.
            Dim nextTrans As Long = Services.GetMaxNo(table, "TrnasID", "", CONN)
            For r As Integer = 1 To flx_Entry.Rows.Count - 1
                ' Rows with no item are skipped and use no srno, so saved SRNOs run 1, 2, 3
                ' without gaps.
                If Val(flx_Entry.GetDataDisplay(r, "itemcode")) <= 0 Then Continue For
                srno += 1
                Dim values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For c As Integer = 1 To flx_Entry.Cols.Count - 1
                    Dim v As Object = flx_Entry.Item(r, c)
                    ' Each non-empty cell becomes parameter "p" plus its column name, so entry
                    ' column names must match the procedure's parameter names. Empty cells are
                    ' left out.
                    If v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso v.ToString.Length > 0 Then values("p" & flx_Entry.Cols(c).Name.Trim) = v
                Next
                Dim pcs As Double = Val(flx_Entry.GetDataDisplay(r, "pcs")), qty As Double = Val(flx_Entry.GetDataDisplay(r, "qty"))
                ' SPCS and SQTY fall back to the row's pcs and qty when the grid gives no value
                ' for them.
                If Not values.ContainsKey("pSPCS") Then values("pSPCS") = pcs
                If Not values.ContainsKey("pSQTY") Then values("pSQTY") = qty
                ' These fixed keys are set last, so they override any grid column of the same
                ' name.
                values("pTRNASID") = nextTrans + srno - 1
                values("pBILLTRANSID") = id : values("pCOMPANYID") = COMPANY_ID : values("pMENU_TYPE") = MENU_TYPE
                values("pBILLDT") = billDate : values("pSRNO") = srno
                values("pPARTY_ID") = CInt(Val(txt_Account.Tag))
                Using cmd As New MySqlCommand(If(table = "ctrans", "Insert_ctrans", "Insert_BillTransaction"), CONN, trn)
                    cmd.CommandType = CommandType.StoredProcedure
                    RaldaDor.Services.Fetch.AddProcedureParameters(cmd, values)
                    cmd.ExecuteNonQuery()
                End Using
            Next
            ' trn is cleared after commit, so the Catch never tries to roll back a committed
            ' transaction.
            trn.Commit() : trn = Nothing
            ' With the Tag set, later saves and the clearance step work on this id.
            txt_bill.Tag = id
            ' Clearance runs after commit, outside the transaction.
            SetVoucherClearance(False)
            If isNew Then common.WriteActionLog(Me.MdiParent, COMPANY_ID, USER_ID, id, MENU_TYPE, GARRETRA.Common.Enumerations.LogActions.Add, CONN, "")
            Return id
        Catch ex As Exception
            ' The rollback undoes the header and all rows. The Tag was never set, so a new bill
            ' stays new.
            If trn IsNot Nothing Then trn.Rollback()
            Exceptions(ex.Message, "SaveChallan")
            Return 0
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
#End Region

#Region "Handlers named in EVENTS.md"
    ''' <summary>The entry grid always offers a row to type in, starting on the item column.</summary>
    Private Sub flx_Entry_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles flx_Entry.Enter
        ' At least one data row is ensured, and the cursor goes to row 1 if it sits on the header.
        If flx_Entry.Rows.Count <= 1 Then InsertNewRowAtLast()
        If flx_Entry.Row < 1 Then flx_Entry.Row = 1
    End Sub

    Private Sub flx_Entry_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles flx_Entry.Leave
        ' The item lister stays open when focus moves to the item list or the grid editor, which
        ' work with the entry grid.
        If Not flx_ItemList.Focused AndAlso Not txt_GrdEditor.Focused Then ShowItemLister(False)
    End Sub

    ''' <summary>Enter moves on to the next field; Delete/Backspace in a party box drops its account.</summary>
    Private Sub txt_NextOnEnter_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TXT_REVAL_DT.KeyPress, txtBroker.KeyPress, txt_DevlTo.KeyPress, txt_remarks.KeyPress
        ' Return is swallowed and focus moves forward in tab order, including nested controls and
        ' wrapping at the end.
        If e.KeyChar = ChrW(Keys.Return) Then
            e.Handled = True
            Me.SelectNextControl(CType(sender, Control), True, True, True, True)
        ElseIf (sender Is txtBroker OrElse sender Is txt_DevlTo) AndAlso (e.KeyChar = ChrW(Keys.Back) OrElse e.KeyChar = ChrW(127)) Then
            e.Handled = True
            CType(sender, Control).Text = "" : CType(sender, Control).Tag = 0
        End If
    End Sub
#End Region
End Class

''' <summary>
''' The print path reads the parts of a split string with .Item(i), as on a list; arrays give no
''' Item member, so this supplies it.
''' </summary>
Friend Module ArrayItemAccess
    ''' <summary>
    ''' Example: "A,B".Split(","c).Item(1) returns "B"; an out-of-range index throws, just like
    ''' plain array access.
    ''' </summary>
    <Extension()>
    Friend Function Item(Of T)(ByVal arr As T(), ByVal index As Integer) As T
        Return arr(index)
    End Function
End Module
