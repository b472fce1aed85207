' Fills the pending-items grid flx_inw_items from a referenced voucher, tracks which of its rows
' are ticked, and updates clearance flags on the source vouchers from the PUR_BILL_ID values in
' flx_Entry. In CCARD mode the source is the cutting tables; otherwise it is _READ_TABLE, with
' quantities already recorded in _WRITE_TABLE subtracted. Printing follows the TR_JOB_PRINT_MODE
' option, using either a Windows preview dialog or a settings-driven format printer. Copying a
' bill hands flx_Entry to a new instance of this form through ITEM_GRID, and PrepareBillCopy
' rebuilds the entry rows from that grid.
Imports GARRETRA.Listers.Hand
Imports GARRETRA.Common.GlobalFunctions
Imports GARRETRA.Common
Imports GARRETRA.Common.classviewsetting
Imports GARRETRA.Common.ApplicationSpace
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Options
Imports MySql.Data.MySqlClient
Imports GARRETRA.Printing
Imports GARRETRA.Users
Imports GARRETRA.AccountSelector
Imports GARRETRA.SearchLister
Imports Infragistics.Win
Imports C1.Win.C1FlexGrid


Partial Public Class hndwoutform : Inherits System.Windows.Forms.Form


#Region "PROTECTED FUNCTIONS"

    ''' <summary>
    ''' Appends the items of bill billid to flx_inw_items and returns True only when the query
    ''' returned at least one row. A billid of 0 runs no query and returns False. A vhno above 0
    ''' makes every appended row ticked, otherwise unticked. Existing grid rows are kept, so the
    ''' rows of several referenced vouchers can build up.
    ''' </summary>
    Private Function GetVoucherItems(ByVal billid As Integer, Optional ByVal vhno As Integer = 0) As Boolean
        Dim _retval As Boolean = False
        Dim _qry As String = ""
        Dim _dt As New DataTable
        ' This starting value is never read, because each appended row replaces ix with its own
        ' index.
        Dim ix As Integer = flx_inw_items.Rows.Count - 1
        Try
            If billid <> 0 Then
                Me.Cursor = Cursors.WaitCursor
                ' In CCARD mode the query returns one summed row per cutting record, with fixed
                ' rate, amount, pack and vatpercentage values.
                If listerType = "CCARD" Then
                    _qry = "select cutting_trans.trnasid as uid,sum(cutting_trans.pcs) as pcs,sum(cutting_trans.fmtrs) as qty,cutting_trans.bilid as pur_bill_id,accountmaster.acname as party,cutting.vhno as voucher,cutting.cardno as jchallan,itemmaster.itemname as desc1,itemmaster.trnasid as itemcode,cutting.design as desg_desc,space(1) as hsncode,5 as vatpercentage,0 as rate,0 as amount,cutting.cut,itemmaster.itcode,0 as pack from cutting left join cutting_trans on (cutting_trans.bilid=cutting.trnasid) left join accountmaster on (accountmaster.trnasid=cutting.partyid) left join itemmaster on (itemmaster.trnasid=cutting.itmid) where(cutting.trnasid = " & billid & ") group by cutting.trnasid;"
                Else
                    ' Remaining quantity is the parent quantity minus what other bills have
                    ' already taken, matched on UID and ITEMCODE. The current bill (txt_bill.Tag)
                    ' is excluded, so editing a saved bill still shows its own quantities as
                    ' available. Example: PPCS 10 and PQTY 50, with other bills taking SPCS 4 and
                    ' SQTY 20, gives PCS 6 and QTY 30, and the row is kept because 6+30>0.
                    _qry = "Select (PARENT_TRANS.`PPCS` - IFNULL(SUM(CHLD.`SPCS`),0)) AS PCS, (PARENT_TRANS.`PQTY` - IFNULL(SUM(CHLD.`SQTY`),0)) AS QTY,PARENT_TRANS.TRNASID AS UID,PARENT_TRANS.BILLTRANSID AS PUR_BILL_ID, PARENT_TRANS.*,accountmaster.AcName AS PARTY,billmaster.VoucherNo AS VOUCHER, billmaster.Bill as JCHALLAN FROM " & _READ_TABLE & " PARENT_TRANS LEFT OUTER JOIN " & _WRITE_TABLE & " CHLD ON (PARENT_TRANS.TRNASID = CHLD.UID AND CHLD.BILLTRANSID<>" & Val(txt_bill.Tag) & ") AND (PARENT_TRANS.ITEMCODE = CHLD.ITEMCODE) INNER JOIN billmaster ON (PARENT_TRANS.BILLTRANSID = billmaster.TrnasID) INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) WHERE (PARENT_TRANS.BILLTRANSID =" & billid & ") GROUP BY PARENT_TRANS.TRNASID HAVING ((PCS+QTY)>0) ORDER BY PARENT_TRANS.SRNO;"
                End If

                Using _DA As New MySqlDataAdapter(_qry, CONN)
                    _DA.Fill(_dt)
                End Using
                If _dt.Rows.Count > 0 Then
                    With flx_inw_items
                        .Redraw = False
                        For Each _dr As DataRow In _dt.Rows
                            ix = .Rows.Add.Index
                            For ctr As Integer = 0 To .Cols.Count - 1
                                ' Only srno and sel are handled specially. Every other grid column
                                ' is filled from a query column of the same name and left empty
                                ' when no such column exists.
                                Select Case .Cols(ctr).Name.ToUpper
                                    Case "srno".ToUpper
                                        ' Gives a three-digit number (row 7 gives "007"). This is
                                        ' provisional, since the grid is sorted and renumbered
                                        ' after the loop.
                                        .Item(ix, ctr) = Format(ix, "000")
                                    Case "sel".ToUpper
                                        If vhno > 0 Then
                                            ' Rows from a voucher number typed by the user are
                                            ' pre-ticked.
                                            .SetCellCheck(ix, .Cols("sel").Index, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                        Else
                                            .SetCellCheck(ix, .Cols("sel").Index, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                                        End If
                                    Case Else
                                        If _dt.Columns.Contains(.Cols(ctr).Name) Then
                                            .Item(ix, ctr) = _dr(.Cols(ctr).Name)
                                        End If
                                End Select
                            Next
                        Next

                        ' Sorting on PUR_BILL_ID keeps the rows of each referenced bill together
                        ' when several vouchers have been appended.
                        .Sort(SortFlags.Ascending, .Cols("PUR_BILL_ID").Index)
                        SetGrdSrNos(flx_inw_items)

                        .Redraw = True

                    End With
                    _retval = True
                Else
                    ' Also reached when every parent row is fully consumed, because the HAVING
                    ' clause drops rows with no balance.
                    MessageBox.Show("There are no Items in this referred voucher.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            _retval = False
            Exceptions(ex.Message, "GetVoucherItems")
        Finally
            ' Redraw is restored here as well, so a failure part-way through filling does not
            ' leave the grid frozen.
            flx_inw_items.Redraw = True
            _dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return _retval
    End Function

    ''' <summary>
    ''' Collects the distinct PUR_BILL_ID values in flx_Entry and updates clearance flags on those
    ''' source bills. In CCARD mode only cutting.flg is set, to 1 when remove is False and to 0 when
    ''' it is True. Nothing is written when flx_Entry has no data rows.
    ''' </summary>
    Private Sub SetVoucherClearance(ByVal remove As Boolean)
        Dim _qry As String = ""
        Dim _arrlist As New ArrayList
        Dim _item_id As Integer = 0
        Dim _str As String = ""
        Dim dt As New DataTable
        Try

            If listerType = "CCARD" Then
                With flx_Entry
                    For ix As Integer = 1 To .Rows.Count - 1
                        _item_id = Val(.GetDataDisplay(ix, "PUR_BILL_ID"))
                        ' Duplicates are skipped, so each source bill appears once in the IN list.
                        If Not _arrlist.Contains(_item_id) Then
                            _arrlist.Add(_item_id)
                        End If
                    Next
                End With
                If _arrlist.Count > 0 Then

                    For I As Integer = 0 To _arrlist.Count - 1
                        _str = _str & _arrlist.Item(I).ToString & ","
                    Next
                    ' Strips the trailing comma, so ids 12 and 15 go from "12,15," to "12,15".
                    _str = Mid(_str, 1, _str.Length - 1)
                    If remove = False Then
                        _qry = "update cutting set flg=1 where (trnasid in (" & _str & "));"
                    Else
                        _qry = "update cutting set flg=0 where (trnasid in (" & _str & "));"
                    End If

                    common.ExecuteQry(_qry, CONN)
                End If
            Else

                With flx_Entry
                    For ix As Integer = 1 To .Rows.Count - 1
                        _item_id = Val(.GetDataDisplay(ix, "PUR_BILL_ID"))
                        If Not _arrlist.Contains(_item_id) Then
                            _arrlist.Add(_item_id)
                        End If
                    Next
                End With

                If _arrlist.Count > 0 Then

                    For I As Integer = 0 To _arrlist.Count - 1
                        _str = _str & _arrlist.Item(I).ToString & ","
                    Next
                    'remove last comma
                    _str = Mid(_str, 1, _str.Length - 1)
                    ' BAL adds the remaining pieces to the remaining quantity for each source
                    ' bill. The outward sums include every _WRITE_TABLE row for that bill, so the
                    ' result depends on whether the current bill's rows are already stored when
                    ' this runs. Example: PPCS 10 and PQTY 100, with outward SPCS 10 and SQTY 100,
                    ' gives BAL 0, so the bill is marked cleared.
                    _qry = "SELECT (SUM(PURCHASES.PPCS)-IFNULL(OUTWARD.SPCS,0)) + (SUM(PURCHASES.PQTY)-IFNULL(OUTWARD.SQTY,0)) AS BAL, PURCHASES.`BILLTRANSID` AS BILL_ID FROM " & _READ_TABLE & " PURCHASES LEFT JOIN (SELECT SUM(SPCS) SPCS, SUM(SQTY) SQTY, PUR_BILL_ID, ITEMCODE FROM " & _WRITE_TABLE & " WHERE PUR_BILL_ID IN (" & _str & ") GROUP BY PUR_BILL_ID ) OUTWARD  ON (OUTWARD.PUR_BILL_ID = PURCHASES.BILLTRANSID) AND OUTWARD.`ITEMCODE` = PURCHASES.`ITEMCODE` WHERE (PURCHASES.BILLTRANSID IN (" & _str & ")) GROUP BY PURCHASES.BILLTRANSID;"
                    Using DA As New MySqlDataAdapter(_qry, CONN)
                        DA.Fill(dt)
                    End Using

                    For Each dr As DataRow In dt.Rows
                        ' takacleared comes only from the recomputed balance; the remove flag
                        ' plays no part in it.
                        If (Val(dr.Item("BAL")) <= 0) Then
                            _qry = "UPDATE billmaster SET takacleared='1' WHERE TrnasID=" & dr!BILL_ID & ";"
                        Else
                            _qry = "UPDATE billmaster SET takacleared='0' WHERE TrnasID=" & dr!BILL_ID & ";"
                        End If
                        Services.ExecuteQuery(_qry, True, CONN)
                    Next

                    ' The remove flag decides only the ctrans.cqty value written for all collected
                    ' bills.
                    If remove = False Then
                        _qry = "update ctrans set cqty=1 where (billtransid in (" & _str & ")); commit;"
                    Else
                        _qry = "update ctrans set cqty=0 where (billtransid in (" & _str & ")); commit;"
                    End If
                    Services.ExecuteQuery(_qry, True, CONN)


                End If
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "SetVoucherClearance")
        Finally
            dt.Dispose()
            _arrlist = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Removes from flx_inw_items every row whose PUR_BILL_ID equals pbillid. Matching rows are
    ''' selected and all others deselected first, so only rows from that bill are removed.
    ''' </summary>
    Private Sub RemovevhListerItems(ByVal pbillid As Integer)
        Try
            With flx_inw_items
                For I As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(I, "PUR_BILL_ID")) = pbillid Then
                        .Rows.Item(I).Selected = True
                    Else
                        .Rows.Item(I).Selected = False
                    End If
                Next

                Dim r As Row
                For Each r In .Rows.Selected
                    .Rows.Remove(r)
                Next

                ' Once only the header row is left, there is nothing to pick, so ll_select is
                ' disabled.
                If .Rows.Count <= 1 Then
                    ll_select.Enabled = False
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "RemovevhListerItems")
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Stops at the first ticked row in the SEL column. An error is reported and treated as nothing
    ''' selected.
    ''' </summary>
    Private Function IsItemSelected() As Boolean
        Dim _retval As Boolean = False
        Try
            With flx_inw_items
                For I As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(I, .Cols("SEL").Index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        _retval = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            _retval = False
            Exceptions(ex.Message, "IsItemSelected")
        End Try
        Return _retval
    End Function

    ''' <summary>
    ''' Counts every ticked row in the SEL column, checking all data rows. Returns 0 after an error.
    ''' </summary>
    Private Function GetToatlItemSelected() As Integer
        Dim _retval As Integer = 0
        Try
            With flx_inw_items
                For I As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(I, .Cols("SEL").Index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        _retval += 1
                    End If
                Next
            End With
        Catch ex As Exception
            _retval = 0
            Exceptions(ex.Message, "GetToatlItemSelected")
        End Try
        Return _retval
    End Function

    Private Sub flx_inw_items_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_inw_items.AfterEdit
        With flx_inw_items
            ' Only edits to the selection column change whether ll_select is available.
            If e.Col = grdcol.SEL Then
                ll_select.Enabled = IsItemSelected()
            End If
        End With
    End Sub

    Private Sub txt_ref_vhno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_ref_vhno.KeyPress
        ' Enter is turned into Tab so that focus leaves the box, which raises the Validating
        ' handler below.
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt_ref_vhno_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_ref_vhno.Validating
        ' Val gives 0 for empty or non-numeric text, so nothing is opened in that case.
        If Val(txt_ref_vhno.Text) > 0 Then
            ShowVoucherLister(True, Val(txt_ref_vhno.Text))
        End If
    End Sub

    Private Sub btn_Print_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        PrintCall(txt_bill.Tag, False)
    End Sub

    ''' <summary>
    ''' Prints bill pbillid and does nothing when the id is 0 or negative. The GetOption mode
    ''' decides the route: WINDOWS uses the pre-print dialog and frmPreview, while DOS uses format
    ''' rows from the settings table. Any other mode value prints nothing.
    ''' </summary>
    Private Sub PrintCall(ByVal pbillid As Integer, ByVal saving As Boolean)
        Dim _dt As New DataTable
        Dim _FORMAT_NOT_VALID As Boolean = False
        Dim _copies As Integer = 0
        Dim _format As String = ""
        Try
            If pbillid > 0 Then
                Using gs As New GetOption(COMPANY_ID, AC_YEAR, CONN)
                    If (gs.TR_JOB_PRINT_MODE.ToUpper = "WINDOWS") Then
                        Me.Cursor = Cursors.WaitCursor
                        Using PrePrintDlg As New printddialogfrm(PRINTMODEL.BILLLAYOUTSII)
                            PrePrintDlg.ShowMeNow(Me.MdiParent, MENU_TYPE, COMPANY_ID, AC_YEAR)
                            ' A cancelled dialog skips printing; the cursor is still reset below.
                            If Not PrePrintDlg.Cancelled Then
                                Dim PrintDlg As New frmPreview(Services.GetDBPrefix)

                                If gs.CO_PRNT_SHW_BAR_COD = "1" Then
                                    ' The barcode joins bill id, voucher number, bill text, menu
                                    ' type and company id with hyphens, for example 25, 14, A7, 3
                                    ' and 1 giving "25-14-A7-3-1".
                                    PrintDlg.BarCodeValue = pbillid.ToString & "-" & txt_VucherNo.Text & "-" & txt_bill.Text & "-" & MENU_TYPE.ToString & "-" & COMPANY_ID.ToString
                                Else
                                    PrintDlg.BarCodeValue = ""
                                End If

                                PrintDlg.CompanyID = COMPANY_ID

                                PrintDlg.PrintPreview = PrePrintDlg.PrintPreview
                                PrintDlg.TransactionID = pbillid
                                PrintDlg.NetAmount = Val(txt_netamt.Text)
                                PrintDlg.ReportLayout = PrePrintDlg.ReportLayOut
                                PrintDlg.Copies = PrePrintDlg.Copies
                                PrintDlg.InvoiceCaption = "JOBWORK OUTWARD CHALLAN"
                                PrintDlg.PrinterName = PrePrintDlg.PrinterName
                                ' The result of Print is not acted on.
                                If PrintDlg.Print(Me.MdiParent, PRINTMODEL.BILLLAYOUTSII, PRINTOPTION.ALL, CONN, Nothing, "", 0, 0, 0, False, _WRITE_TABLE) Then
                                End If
                            End If
                            Me.Cursor = Cursors.Default
                        End Using
                    ElseIf (gs.TR_JOB_PRINT_MODE.ToUpper = "DOS") Then
                        ' Rows stored with companyId 0 are matched together with the current
                        ' company's rows. The menu name is passed as a parameter, while the
                        ' company id is concatenated into the text.
                        Using DA As New MySqlDataAdapter(" Select * from settings where menu_descr = @menu_descr  and companyId  in ( " & COMPANY_ID.ToString & ", 0 ) ", CONN)
                            DA.SelectCommand.Parameters.AddWithValue("@menu_descr", MENU_NAME.ToUpper)
                            DA.Fill(_dt)
                        End Using

                        If _dt.Rows.Count > 0 Then
                            Using PDialog As New PrintDialog.dialogfrm
                                PDialog.ShowPrintDialog(Me.MdiParent, MENU_TYPE, COMPANY_ID, _dt)
                                _copies = PDialog.GetCopies
                                _format = PDialog.GetFormat
                                ' Zero copies ends without printing and without a message.
                                If _copies > 0 Then

                                    If Not _format = "" Then
                                        For I As Integer = 1 To _copies
                                            Using prnsample As New PrintSample.PrintSamples(Services.GetConnectedDatabaseName)
                                                prnsample.nTransid = pbillid
                                                ' A format is expected in the form "NAME(ARG)". For
                                                ' "INV(A4)", the first argument becomes "A4" (the
                                                ' text after "(" minus its last character) and the
                                                ' second becomes "INV". A format without "(" prints
                                                ' nothing for that copy and shows no message.
                                                If _format.ToString.Split("(").Length > 1 Then
                                                    prnsample.ShowMe(_format.ToString.Split("(").Item(1).Substring(0, _format.ToString.Split("(").Item(1).Length - 1), _format.ToString.Split("(").Item(0), "", 0, 1, True)
                                                End If
                                            End Using
                                        Next
                                    Else
                                        ' An empty format, and no settings rows for this menu
                                        ' (below), both lead to the same information message.
                                        _FORMAT_NOT_VALID = True

                                    End If

                                End If
                            End Using

                        Else

                            _FORMAT_NOT_VALID = True

                        End If
                        If _FORMAT_NOT_VALID Then
                            MessageBox.Show("Print format not valid or not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                    End If

                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "PrintCall")
        Finally
            Me.Cursor = Cursors.Default
            _dt.Dispose()
        End Try
    End Sub

    Private Sub btn_copybill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_copybill.Click
        Me.Cursor = Cursors.WaitCursor
        ' The new form is opened with the same database, company, year, user and account context
        ' as this one.
        Dim bpf As New hndwoutform(Me.MdiParent, Services.GetConnectedDatabaseName, COMPANY_ID, AC_YEAR, USER_ID, EPT_ID, REF_ACCOUNT)
        ' The live flx_Entry grid is assigned to the new form before it is shown, and only then is
        ' this form closed.
        bpf.ITEM_GRID = flx_Entry

        bpf.ShowMeNow(MENU_NAME, Val(txt_MainAc.Tag), MENU_TYPE, txt_MainAc.Text, _DESIGNWISE, _parantMenu)
        Me.Close()
        Me.Cursor = Cursors.Default
    End Sub

    Public Property ITEM_GRID() As C1.Win.C1FlexGrid.C1FlexGrid
        Get
            Return COPY_GRD
        End Get
        Set(ByVal value As C1.Win.C1FlexGrid.C1FlexGrid)
            COPY_GRD = value
        End Set
    End Property

    ''' <summary>
    ''' Replaces every row of flx_Entry with the rows of COPY_GRD and does nothing when no grid was
    ''' supplied. Cells are matched by column name and take the display text of the source cell.
    ''' EvaluatateFormulaAndTotals runs on each new row so that its derived values are recalculated.
    ''' </summary>
    Private Sub PrepareBillCopy()
        If Not IsNothing(COPY_GRD) Then
            Dim _rix As Integer = 0
            With flx_Entry
                ' Setting the count to 1 keeps only the header row and drops any existing entries
                ' before the copy.
                .Rows.Count = 1
                With COPY_GRD
                    For rix As Integer = 1 To .Rows.Count - 1
                        _rix = flx_Entry.Rows.Add.Index
                        For ctr As Integer = 0 To .Cols.Count - 1
                            flx_Entry(_rix, .Cols(ctr).Name) = .GetDataDisplay(rix, .Cols(ctr).Name)
                        Next
                        EvaluatateFormulaAndTotals(_rix)
                    Next
                End With
            End With
        End If
    End Sub

    Private Sub CMB_LOT_DESG_KeyDown(sender As Object, e As KeyEventArgs) Handles CMB_LOT_DESG.KeyDown
        ' Handles only a plain Enter; Enter combined with Ctrl, Shift or Alt is ignored.
        If Not e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.Enter Then
                Dim _stk As Integer = 0
                ' In design-wise mode, Enter loads the design and moves focus into the grid.
                ' Otherwise Enter just acts as Tab.
                If _DESIGNWISE Then
                    If CMB_LOT_DESG.Text.Trim.Length > 0 Then
                        If LoadDesignData(CMB_LOT_DESG.Text, 0, False) Then
                            _stk = common.FlashDesignStockFromMaster(CMB_LOT_DESG.Text, CONN)
                            ' Stock is shown only when it is positive; zero or a negative value
                            ' clears the label.
                            If _stk > 0 Then
                                LBL_STOK.Text = "STOCK: " & _stk.ToString
                            Else
                                LBL_STOK.Text = ""
                            End If
                            flx_Entry.Select()
                            flx_Entry.Focus()
                            ' The cursor lands on dsublst when that column exists and on pcs
                            ' otherwise.
                            If SearchColumns("dsublst") Then
                                flx_Entry.Col = flx_Entry.Cols("dsublst").Index
                            Else
                                flx_Entry.Col = flx_Entry.Cols("pcs").Index
                            End If
                        End If
                    Else
                        MessageBox.Show("Design can not leave blank.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    SendKeys.Send("{TAB}")
                End If
            End If
        End If

    End Sub

End Class
