' A modal picker dialog that lists bills from billmaster whose bill value starts with the typed
' text, and returns the chosen bill as a one-row DataTable. xShow stores the caller's company,
' party ids, payment date, already chosen bills and mode flags in fields, sets the search text and
' shows itself modally. Each change of the search text runs Loadbills, which uses _BillLister to
' pick one of the two queries, binds the result to flxLister, hides or formats columns by their
' SQL alias, and lets SetCols size the wide columns. OK, Enter or a double-click makes SelectBill
' copy the current grid row into _dTble and close; cancelling leaves _dTble without rows.
Imports GARRETRA.BaseTypes.AccountType
Imports System.ComponentModel
Imports GARRETRA.Common
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid

Public Class xtraagbillister
    ''' <summary>
    ''' Result returned by xShow. It starts with no columns or rows, and SelectBill refills it with
    ''' one row.
    ''' </summary>
    Private _dTble As DataTable
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _CUSTOMER As Integer
    Private _SUPPLIER As Integer
    Private _COID As Integer
    Private _PAYDATE As DateTime
    Private _EDITMODE As Boolean
    ''' <summary>
    ''' Bill values pasted into the HAVING ... NOT IN clause of the pending query so those bills are
    ''' not offered again.
    ''' </summary>
    Private _SELECTEDBILLS As String
    ''' <summary>
    ''' When set, the supplier id is replaced by the group ids from GetPartyGroupIDs, the company
    ''' filter is dropped, and SUP_GRP becomes the stretched column.
    ''' </summary>
    Private _SUPP_GRPWISE As Boolean
    Private _CUSTMR_GRPWISE As Boolean
    Private _COMON As GARRETRA.Common.comfunc
    Private Service As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Picks GetBillLister instead of GetAgencyPendingBills and changes the title and the visible
    ''' columns.
    ''' </summary>
    Private _BillLister As Boolean = False
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _COMON = New GARRETRA.Common.comfunc
        Service = New RaldaDor.Services.Fetch("mysql")
        _dTble = New DataTable
        _SELECTEDBILLS = ""
        _EDITMODE = False
        _SUPP_GRPWISE = False
        _CUSTMR_GRPWISE = False
    End Sub
    ''' <summary>
    ''' Caller entry point. It blocks in ShowDialog and then returns _dTble, which holds one row
    ''' after a pick and no rows after a cancel.
    ''' </summary>
    Public Function xShow(parant As Form, sbill As String, companyid As Integer, pcustid As Integer, psuppid As Integer, paymenydt As DateTime, conn As MySql.Data.MySqlClient.MySqlConnection, btext As String, selectedbills As String, editmode As Boolean, SupplierGroupwise As Boolean, CustomerGroupWise As Boolean, Optional BillLister As Boolean = False) As DataTable
        ' OK stays disabled until Loadbills finds at least one row.
        btnOK.Enabled = False
        _CONN = conn
        _COID = companyid
        _CUSTOMER = pcustid
        _SUPPLIER = psuppid
        _PAYDATE = paymenydt
        _SELECTEDBILLS = selectedbills
        _EDITMODE = editmode
        _BillLister = BillLister
        _SUPP_GRPWISE = SupplierGroupwise
        _CUSTMR_GRPWISE = CustomerGroupWise
        If _BillLister Then
            Me.Text = "Select Bill"
        Else
            Me.Text = "Select Pending Bill"
        End If
        ' Changing the text raises TextChanged, which loads the grid before the dialog appears.
        txtSearch.Text = btext
        Service.SetFlexGridAppearance(Me, Nothing)
        ' Returns only after the form closes, by which time SelectBill may have filled _dTble.
        Me.ShowDialog(parant)
        Return _dTble
    End Function
    ''' <summary>
    ''' Runs from FormClosing. It drops the helper objects and disposes the form, and any exception
    ''' here is ignored.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _COMON = Nothing
            Service = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try

    End Sub
    Private Sub Loadbills(ByVal SearchText As String)
        Dim cnt As Integer = 0
        Dim table As New DataTable
        Try
            table.Reset()

            ' A blank list becomes the SQL literal '' so the NOT IN (...) clause still parses. The
            ' field keeps this value for later loads.
            If _SELECTEDBILLS.Trim().Length = 0 Then
                _SELECTEDBILLS = "''"
            End If

            If Not _BillLister Then
                table = GetAgencyPendingBills(SearchText.Trim)
            Else
                table = GetBillLister(SearchText.Trim)
            End If
            With flxLister
                .BeginUpdate()
                ' Clearing the columns before rebinding drops the settings from the previous load,
                ' so the loop below formats freshly created columns.
                .DataSource = Nothing
                .Cols.Count = 0
                .DataSource = table
                ' Cases match the aliases used in both queries. For example, B_DATE gets the
                ' caption "B Date" (underscore to space, then proper case) and NET_AMT gets "Net
                ' Amt". Any alias not listed keeps the grid defaults.
                For cnt = 0 To .Cols.Count - 1
                    Select Case .Cols.Item(cnt).Name.ToUpper
                        Case "BILLID", "BAL", "BILLRMK", "TOT_PCS", "TERMS", "TOT_QTY", "CO_NAME", "CO_ID", "SUP_ID", "CUST_ID", "TAXBLE_AMT", "GST", "DCNOTE", "DHARA", "RD_AMT", "BRK_AMT", "TDS_AMT", "DISC_AMT"
                            .Cols.Item(cnt).Visible = False
                        Case "BILL", "B_DATE"
                            .Cols.Item(cnt).Caption = StrConv(.Cols.Item(cnt).Name.Replace("_", " "), VbStrConv.ProperCase)
                            .Cols.Item(cnt).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                            .Cols.Item(cnt).Width = 80
                        ' Amount columns are shown with two decimals only in pending-bill mode and
                        ' are hidden in lister mode.
                        Case "NET_AMT", "RG_AMT", "RG_PAID", "PAID"
                            If Not _BillLister Then
                                .Cols.Item(cnt).Caption = StrConv(.Cols.Item(cnt).Name.Replace("_", " "), VbStrConv.ProperCase)
                                .Cols.Item(cnt).DataType = GetType(Double)
                                .Cols.Item(cnt).Format = "0.00"
                                .Cols.Item(cnt).Width = 90
                            Else
                                .Cols.Item(cnt).Visible = False
                            End If
                        Case "SUP_GRP"
                            If _SUPP_GRPWISE Then
                                .Cols.Item(cnt).Caption = "Supplier"
                                .Cols.Item(cnt).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                                .Cols.Item(cnt).Width = 100
                            Else
                                .Cols.Item(cnt).Visible = False
                            End If
                        ' The bill terms column is shown only in pending mode without supplier
                        ' grouping, where SetCols stretches it to fill the grid.
                        Case "BILL_TERMS"
                            If Not _BillLister Then
                                If _SUPP_GRPWISE Then
                                    .Cols.Item(cnt).Visible = False
                                Else
                                    .Cols.Item(cnt).Caption = StrConv(.Cols.Item(cnt).Name.Replace("_", " "), VbStrConv.ProperCase)
                                    .Cols.Item(cnt).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                                    .Cols.Item(cnt).Width = 80
                                End If
                            Else
                                .Cols.Item(cnt).Visible = False
                            End If
                        ' SUPPLIER and CUSTOMER from the lister query land here, and SetCols sizes
                        ' them.
                        Case Else
                    End Select
                Next
                .EndUpdate()
            End With

            If table.Rows.Count > 0 Then
                btnOK.Enabled = True
                lblMessage.Text = table.Rows.Count.ToString + " item(s) found"
                ' Row 0 is the header row, so row 1 is the first bill. SelectBill and the
                ' arrow-key handling rely on this.
                flxLister.Row = 1
            Else
                btnOK.Enabled = False
                lblMessage.Text = "There are no items found !"
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[Loadbills]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs even after a failed load. TextChanged also calls it again after Loadbills.
            SetCols()
        End Try
    End Sub
    ''' <summary>
    ''' In pending mode, adds up the widths of the visible columns other than the fill column and
    ''' gives the fill column the remainder less 20. Example: grid width 700, with Bill 80, B Date
    ''' 80 and four amount columns of 90 each, gives 520, so BILL_TERMS gets 700 - 520 - 20 = 160.
    ''' In lister mode, SUPPLIER and CUSTOMER are both set to 270.
    ''' </summary>
    Private Sub SetCols()
        Dim cnt As Integer = 0
        Dim totwidth As Integer = 0
        Try
            With flxLister
                If Not _BillLister Then
                    Dim i As Integer = 0
                    For i = 0 To .Cols.Count - 1
                        If .Cols(i).Visible Then
                            If Not _SUPP_GRPWISE Then
                                If .Cols.Item(i).Name.ToUpper <> "BILL_TERMS" Then totwidth += .Cols(i).Width
                            Else
                                If .Cols.Item(i).Name.ToUpper <> "SUP_GRP" Then totwidth += .Cols(i).Width
                            End If
                        End If
                    Next
                    If Not _SUPP_GRPWISE Then
                        .Cols("BILL_TERMS").Width = .Width - totwidth - 20
                    Else
                        .Cols("SUP_GRP").Width = .Width - totwidth - 20
                    End If
                Else
                    For cnt = 0 To .Cols.Count - 1
                        If .Cols(cnt).Visible Then
                            If .Cols.Item(cnt).Name.ToUpper <> "SUPPLIER" And .Cols.Item(cnt).Name.ToUpper <> "CUSTOMER" Then
                                totwidth += .Cols(cnt).Width
                            End If
                        End If
                    Next
                    totwidth = CInt(totwidth / 2)
                    .Cols("SUPPLIER").Width = 270
                    .Cols("CUSTOMER").Width = 270
                End If

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetCols]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
    ''' <summary>
    ''' Returns the unsettled bills dated on or before the payment date for the customer and
    ''' supplier, or for their groups. It fills the table with an error message and returns it empty
    ''' if the query fails, so Loadbills then reports that no items were found.
    ''' </summary>
    Private Function GetAgencyPendingBills(ByVal SearchText As String) As DataTable
        Dim Tbl As New DataTable
        Dim sql As String = ""
        ' Held as strings because, in group-wise mode, they become comma-separated id lists placed
        ' in the IN clauses.
        Dim Supp As String = _SUPPLIER
        Dim Cust As String = _CUSTOMER
        Try
            If _SUPP_GRPWISE Then
                Supp = _COMON.GetPartyGroupIDs(_SUPPLIER, _CONN)
            End If
            If _CUSTMR_GRPWISE Then
                Cust = _COMON.GetPartyGroupIDs(_CUSTOMER, _CONN)
            End If
            ' BAL is NetAmount minus RecPayAmount, so a bill of 1000 with 400 received shows 600.
            ' Upd is filtered to '0' unless in edit mode, and GROUP BY TrnasID keeps one row per
            ' bill before HAVING removes the already chosen bills.
            sql = "SELECT billmaster.TrnasID AS BILLID,billmaster.Bill AS BILL,billmaster.BillDate AS B_DATE," +
                                  "billmaster.NetAmount AS NET_AMT,billmaster.RG_AMT, billmaster.RG_PAID,billmaster.RecPayAmount AS PAID, (billmaster.NetAmount-billmaster.RecPayAmount) AS BAL,billmaster.Remarks AS BILLRMK," +
                                  "CONCAT(accountmaster.acname,  ' [',accountmaster.accode,']' )  as SUP_GRP,billmaster.terms as BILL_TERMS, accountmaster.remark AS TERMS,billmaster.tot_pcs AS TOT_PCS,billmaster.tot_qty AS TOT_QTY, " +
                                  "ifnull(companymaster.CoName,space(1)) as CO_NAME,billmaster.CoID AS CO_ID,accountmaster.TrnasID as SUP_ID,billmaster.TAXBLE_AMT,(billmaster.IGST_AMT+billmaster.CGST_AMT+billmaster.SGST_AMT) as GST,billmaster.Dhara,billmaster.DCNOTE," +
                                  "billmaster.MUKADAMI as RD_AMT,billmaster.POSTAGE AS BRK_AMT,billmaster.OTHERS AS TDS_AMT,billmaster.DISC AS DISC_AMT " +
                                  "FROM billmaster INNER JOIN accountmaster ON (billmaster.mnuAcTransID = accountmaster.TrnasID) " +
                                  "INNER JOIN companymaster ON (billmaster.CoID = companymaster.TrnasID) " +
                                  "WHERE (billmaster.Bill like @SearchText) and (billmaster.MenuType=10001) AND (billmaster.BillDate <= '" + Format(_PAYDATE, "yyyy/MM/dd") + "') " + _
                                  IIf(_SUPP_GRPWISE, "", " AND (billmaster.CoID=" & _COID & ")") + " AND " + _
                                   IIf(_EDITMODE, "", "(billmaster.Upd LIKE '0') And ") + _
                                  "(billmaster.AcTrnasID in (" & Cust & ")) AND (billmaster.mnuAcTransID in (" & Supp & ")) " &
                                  "GROUP BY billmaster.TrnasID HAVING (billmaster.BILL NOT IN (" & _SELECTEDBILLS & ")) " &
                                  "ORDER BY billmaster.BillDate,billmaster.VoucherNo;"
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(sql, _CONN)
                ' Uses the connection's timeout as the command timeout.
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                ' Appending % turns the search into a prefix match. "AB" matches "AB12", and empty
                ' text matches every bill.
                da.SelectCommand.Parameters.AddWithValue("@SearchText", SearchText & "%")
                da.Fill(Tbl)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetAgencyPendingBills]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Tbl
    End Function
    ''' <summary>
    ''' Lists the company's bills with Upd '0', with no date, party or already-chosen filter. It
    ''' joins accountmaster twice, as SUPP and CUST, to show both names as "name [code]".
    ''' </summary>
    Private Function GetBillLister(ByVal SearchText As String) As DataTable
        Dim Tbl As New DataTable
        Dim sql As String = ""

        Try
            sql = "SELECT billmaster.TrnasID AS BILLID,billmaster.Bill AS BILL,billmaster.BillDate AS B_DATE," +
                                  "billmaster.NetAmount AS NET_AMT,billmaster.RG_AMT, " +
                                  "SUPP.TrnasID as SUP_ID, concat(SUPP.ACNAME, ' [',SUPP.accode,']') as SUPPLIER, " +
                                  "CUST.TrnasID as CUST_ID, concat(CUST.ACNAME, ' [',CUST.accode,']') as CUSTOMER, " +
                                  "billmaster.RG_PAID,billmaster.RecPayAmount AS PAID, (billmaster.NetAmount-billmaster.RecPayAmount) AS BAL,billmaster.Remarks AS BILLRMK,billmaster.terms as BILL_TERMS, " +
                                  "SUPP.remark AS TERMS,billmaster.tot_pcs AS TOT_PCS,billmaster.tot_qty AS TOT_QTY, " +
                                  "ifnull(companymaster.CoName,space(1)) as CO_NAME,billmaster.CoID AS CO_ID, billmaster.TAXBLE_AMT,(billmaster.IGST_AMT+billmaster.CGST_AMT+billmaster.SGST_AMT) as GST,billmaster.DCNOTE, " +
                                  "billmaster.MUKADAMI as RD_AMT,billmaster.POSTAGE AS BRK_AMT,billmaster.OTHERS AS TDS_AMT,billmaster.DISC AS DISC_AMT " +
                                  "FROM billmaster INNER JOIN accountmaster SUPP ON (billmaster.mnuAcTransID = SUPP.TrnasID) " +
                                  "INNER JOIN accountmaster CUST ON (billmaster.AcTrnasID = CUST.TrnasID) " +
                                  "INNER JOIN companymaster ON (billmaster.CoID = companymaster.TrnasID) " +
                                  "WHERE (billmaster.Bill like @SearchText) and (billmaster.MenuType=10001) " +
                                  "AND (billmaster.Upd='0') and (billmaster.CoID=" & _COID & ") " +
                                  "ORDER BY billmaster.BillDate,billmaster.VoucherNo;"

            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(sql, _CONN)
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.Parameters.AddWithValue("@SearchText", SearchText & "%")
                da.Fill(Tbl)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetBillLister]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Tbl
    End Function

    ''' <summary>
    ''' Rebuilds _dTble with one column per grid column, hidden ones included, and copies the
    ''' current row's displayed cell values into a single row. It then closes the form so that xShow
    ''' returns that row.
    ''' </summary>
    Private Sub SelectBill()
        Dim rowDest As DataRow
        Try
            ' Reset removes the earlier columns, so a second call does not fail on duplicate
            ' column names.
            _dTble.Reset()
            With flxLister
                ' Row 0 is the header, so only a data row counts as a selection.
                If .Row > 0 Then
                    Dim main As Integer = 0
                    For main = 0 To .Cols.Count - 1
                        _dTble.Columns.Add(.Cols(main).Name, .Cols(main).DataType)
                    Next
                    rowDest = _dTble.NewRow()
                    For main = 0 To .Cols.Count - 1
                        rowDest.Item(.Cols(main).Name) = .GetDataDisplay(.Row, main)
                    Next
                    _dTble.Rows.Add(rowDest)
                    Me.Close()
                Else
                    MessageBox.Show("Invalid data selection or there is no bill.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SelectBill]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            rowDest = Nothing
        End Try
    End Sub

    Private Sub xtraagbillister_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Moves the caret to the end so that typing adds to the prefilled search text instead of
    ''' replacing it.
    ''' </summary>
    Private Sub txtSearch_Enter(sender As Object, e As EventArgs) Handles txtSearch.Enter
        SendKeys.Send("{END}")
    End Sub

    ''' <summary>
    ''' Requeries the database on every keystroke.
    ''' </summary>
    Private Sub txt_search_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        Loadbills(txtSearch.Text)
        SetCols()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Plain Escape cancels and plain Enter confirms. Suppressing the key stops the Enter from
    ''' reaching the focused control as well.
    ''' </summary>
    Private Sub xtraagbillister_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then
            btnCancel.PerformClick()
        End If
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then
            btnOK.PerformClick()
            e.SuppressKeyPress = True
        End If
    End Sub

    ''' <summary>
    ''' Up and Down move the grid selection while focus stays in the search box, kept between row 1
    ''' and the last row. Handled stops the caret from moving.
    ''' </summary>
    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            If flxLister.Row > 1 Then
                flxLister.Row -= 1
            End If
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Down Then
            If flxLister.Row < flxLister.Rows.Count - 1 Then
                flxLister.Row += 1
            End If
            e.Handled = True
        ElseIf e.KeyCode = System.Windows.Forms.Keys.Enter Then
            btnOK.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' A double-click confirms the row under the selection, just as OK does.
    ''' </summary>
    Private Sub flxLister_DoubleClick(sender As Object, e As EventArgs) Handles flxLister.DoubleClick
        btnOK.PerformClick()
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        SelectBill()
    End Sub
End Class
