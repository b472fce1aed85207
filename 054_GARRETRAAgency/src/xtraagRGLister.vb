' Shows a modal list of billmaster vouchers that still have pieces or amount left to dispatch,
' lets the user pick one, and hands that row back to the caller as a one-row DataTable. xShow
' stores the dispatch ID, fills the grid through LoadRG and GetRGPaidData, then blocks in
' ShowDialog. Every change in the search box re-runs the same query with the new voucher-number
' prefix. Enter, a double-click or the select button copy the current grid row into _dTble and
' close the form, while cancel or F9 set _dTble to Nothing. The caller therefore gets a filled
' table on selection, Nothing on cancel or on a failed copy, and an empty table when the form
' closes without a copy.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

Public Class xtraagRGLister

    ''' <summary>
    ''' _dTble is the result that xShow returns: empty until a row is copied into it, and Nothing
    ''' after cancel or a failed copy.
    ''' </summary>
    Dim _dTble As DataTable
    Dim _CONN As MySqlConnection
    Dim _CUSTID, _SUPPID, _DISPID, _COID As Integer
    Dim Service As RaldaDor.Services.Fetch

    ''' <summary>
    ''' The open connection is kept for every query; nothing in this form opens or closes it.
    ''' </summary>
    Public Sub New(ByVal conn As MySqlConnection)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Service = New RaldaDor.Services.Fetch("mysql")
        _dTble = New DataTable
        _CONN = conn
    End Sub

    Public Function xShow(ByVal parant As Form, ByVal SearchText As String, ByVal CustomerID As Integer, ByVal SupplierID As Integer, ByVal DispatchID As Integer, ByVal CompanyID As Integer) As DataTable

        _CUSTID = CustomerID
        _SUPPID = SupplierID
        ' _DISPID is read by the query in GetRGPaidData, where the records of this dispatch are
        ' left out of the balances.
        _DISPID = DispatchID
        _COID = CompanyID
        ' Loading before ShowDialog means the grid is already filled, with its first row selected,
        ' when the form first appears.
        LoadRG(SearchText)
        SetColWidth()
        Service.SetFlexGridAppearance(Me, Nothing)

        ' ShowDialog blocks here until one of the handlers closes the form, so _dTble is read only
        ' after a selection or a cancel has set it.
        Me.ShowDialog(parant)

        Return _dTble
    End Function

    Private Sub CloseMe()
        Try
            'disable all child membres..
            Service = Nothing

            'call dispose
            Me.Dispose(True)

            'send to GC
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns one row per billmaster voucher of menu type 10010 whose number starts with stxt,
    ''' with piece and amount totals and what is still open; on a database error the message is
    ''' shown and the table comes back empty.
    ''' </summary>
    Public Function GetRGPaidData(ByVal stxt As String) As DataTable
        Dim dst As New DataTable

        Dim strSQL As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor
            ' Dispatch totals come from a derived table grouped by RGVHID, so each bill joins a
            ' single summed row and the btrans SUM is not multiplied. Records of dispatch _DISPID
            ' are excluded, so that dispatch does not reduce its own balance. Example: 10 pieces
            ' with 4 dispatched and NETAMOUNT 500 with 500 paid gives BAL_PCS 6, RG_PAID 0 and
            ' CLEARED 6, so the row is kept. With takacleared '1', CLEARED is 0 and HAVING drops
            ' the row.
            strSQL = "SELECT IFNULL(companymaster.CoShtName,SPACE(1)) AS CO_SHRT," _
                    & "billmaster.TrnasID AS ID," _
                    & "concat(accountmaster.AcName,' [',accountmaster.accode,']') as SUPP," _
                    & "accountmaster.TrnasID as SUP_ID, " _
                    & "concat(CUST.AcName,' [',CUST.accode,']') as CUST," _
                    & "CUST.TrnasID as CUST_ID, " _
                    & "billmaster.VoucherNo AS VHNO," _
                    & "CAST(DATE_FORMAT(billmaster.BillDate,'%d/%m/%Y') AS CHAR) AS VDT," _
                    & "billmaster.LRNumber AS LRNO," _
                    & "billmaster.LRDate AS LRDT," _
                    & "ifnull(transportermaster.TrnsName,space(1)) AS TRANPRT," _
                    & "IFNULL(btrans.DESC1,SPACE(1)) AS ITEM," _
                    & "IFNULL(SUM(btrans.PCS),0) AS PCS," _
                    & "IFNULL(SUM(btrans.QTY),0) AS QTY," _
                    & "billmaster.`Remarks` AS REMARK," _
                    & "IFNULL(billmaster.`BRKCHLNID`,0) AS RGBID," _
                    & "IFNULL(RG.`Bill`,SPACE(1)) AS RGBILL," _
                    & "IFNULL(RG.RG_AMT,0) AS RGAMT," _
                    & "billmaster.NETAMOUNT AS AMT," _
                    & "(IFNULL(SUM(btrans.PCS),0)-IFNULL(DISPACTH.RPCS,0)) AS BAL_PCS," _
                    & "(billmaster.NETAMOUNT-IFNULL(DISPACTH.RRGP,0)) AS RG_PAID, " _
                    & "billmaster.`CoID` as CO_ID, " _
                    & "IFNULL(companymaster.`CoName`,SPACE(1)) as CO_NAME, " _
                    & "IFNULL(RG.NETAMOUNT,0) as BILLAMT, " _
                    & "(CASE WHEN billmaster.takacleared='1' THEN 0 " _
                    & "ELSE (IFNULL(SUM(btrans.PCS),0)-IFNULL(DISPACTH.RPCS,0))+(billmaster.NETAMOUNT-IFNULL(DISPACTH.RRGP,0)) " _
                    & "END) AS CLEARED " _
                    & "FROM billmaster " _
                    & "LEFT JOIN transportermaster ON (billmaster.TranportrCode = transportermaster.TrnasID) " _
                    & "LEFT JOIN billmaster RG ON (RG.`TrnasID`=billmaster.`BRKCHLNID` AND RG.`MenuType`=10001) " _
                    & "LEFT JOIN btrans ON (billmaster.TrnasID = `btrans`.BILLTRANSID) " _
                    & "LEFT JOIN companymaster ON (billmaster.`CoID` = `companymaster`.TrnasID) " _
                    & "LEFT JOIN accountmaster ON (billmaster.`mnuAcTransID` = `accountmaster`.TrnasID) " _
                    & "LEFT JOIN accountmaster CUST ON (billmaster.`AcTrnasID` = `CUST`.TrnasID) " _
                    & "LEFT JOIN (SELECT rg_dispatch.`RGVHID`, SUM(`rg_dispatch`.`PCS`) AS RPCS,SUM(rg_dispatch.`RGAMT`) AS RRGP FROM rg_dispatch " _
                    & "WHERE  (rg_dispatch.TRNASID<>" & _DISPID & ") GROUP BY rg_dispatch.`RGVHID`) DISPACTH ON (DISPACTH.RGVHID=billmaster.TrnasID) " _
                    & "WHERE (billmaster.MenuType = 10010)  AND (billmaster.VoucherNo LIKE CONCAT(@stxt,'%')) " _
                    & "GROUP BY billmaster.`TrnasID` " _
                    & "HAVING (CLEARED>0) " _
                    & "order by billmaster.BillDate;"

            ' The search text goes in as a parameter, and Nothing becomes an empty prefix that
            ' matches every voucher. The timeout is taken from the connection's setting.
            Using da As New MySqlDataAdapter(strSQL, _CONN)
                da.SelectCommand.Parameters.AddWithValue("@stxt", If(stxt, ""))
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.Fill(dst)
            End Using

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetRGPaidData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Return dst
    End Function

    ''' <summary>
    ''' Lets the user move through the grid with Up and Down while still typing in the search box.
    ''' </summary>
    Private Sub TXT_DD_SEARCH_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_RGNO_SEARCH.KeyDown
        'Down key
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = 40 Then
            ' At the last row Down is still marked handled so the text box ignores it. Row 1 is
            ' the first data row under the fixed header, so at that row Up is passed on to the
            ' text box.
            If flxLister.Row <> flxLister.Rows.Count - 1 Then
                flxLister.Row += 1
                e.Handled = True
            Else
                e.Handled = True
            End If
        End If

        'Up key
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = 38 Then
            If flxLister.Row <> 1 Then
                flxLister.Row -= 1
                e.Handled = True
            Else
                e.Handled = False
            End If
        End If

        'Enter key
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = 13 Then

            ' PerformClick raises Click only when the button is enabled, so Enter does nothing
            ' here while the list is empty.
            BTN_SELECT.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Each keystroke runs the full query again with the new prefix.
    ''' </summary>
    Private Sub TXT_DD_SEARCH_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_RGNO_SEARCH.TextChanged
        LoadRG(TXT_RGNO_SEARCH.Text)
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from GetRGPaidData, styles each column by its name, and enables selection
    ''' only when rows came back.
    ''' </summary>
    Private Sub LoadRG(ByVal SearchText As String)

        Dim i As Integer = 0

        Dim dst As New DataTable

        Try
            dst.Reset()

            dst = GetRGPaidData(SearchText)

            With flxLister
                ' Clearing the source and the columns first makes the grid rebuild its columns
                ' from the new table. Captions, widths and visibility from the previous load are
                ' not kept.
                .DataSource = Nothing
                .Cols.Count = 0
                .DataSource = dst

                For i = 0 To .Cols.Count - 1
                    ' Hidden columns stay in the grid, and SelectRGVoucher still copies them into
                    ' the result. Columns that match no case, such as CUST and CUST_ID, keep the
                    ' grid's defaults.
                    Select Case .Cols(i).Name.ToUpper
                        'hide columns
                        Case "ID", "ITEM", "PCS", "QTY", "CLEARED", "REMARK", "RGBID", "RGBILL", "BAL_PCS", "RG_PAID", "CO_ID", "CO_NAME", "SUP_ID", "BILLAMT"
                            .Cols(i).Visible = False
                        Case "SUPP"
                            .Cols(i).Caption = "SUPPLIER"
                            .Cols(i).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                            .Cols(i).Width = 120
                        Case "CO_SHRT"
                            .Cols(i).Caption = "COM"
                            .Cols(i).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                            .Cols(i).Width = 40
                        Case "VHNO"
                            .Cols(i).Caption = "VHNO"
                            .Cols(i).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                            .Cols(i).Width = 60
                        Case "VDT"
                            .Cols(i).Caption = "DATE"
                            .Cols(i).Width = 78
                        Case "LRNO"
                            .Cols(i).Caption = "LR NO"
                            .Cols(i).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                            .Cols(i).Width = 90
                        Case "LRDT"
                            .Cols(i).Caption = "LR DATE"
                            .Cols(i).Width = 78
                            .Cols(i).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                        Case "TRANPRT"
                            .Cols(i).Caption = "TRANSPORT"
                            .Cols(i).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                            .Cols(i).Width = 150
                        Case "RGAMT"
                            .Cols(i).Caption = "RG BAL"
                            .Cols(i).StyleNew.TextAlign = TextAlignEnum.RightCenter
                            .Cols(i).Format = "0.00"
                            .Cols(i).Width = 80

                        Case "AMT"
                            .Cols(i).Caption = "RG PAID"
                            .Cols(i).StyleNew.TextAlign = TextAlignEnum.RightCenter
                            .Cols(i).Format = "0.00"
                            .Cols(i).Width = 90
                    End Select
                Next

            End With

            If dst.Rows.Count > 0 Then
                BTN_SELECT.Enabled = True
                Me.lblMessage.Text = dst.Rows.Count.ToString & " item(s) found"

                ' Selecting row 1 picks the first match, so Enter or the select button take it
                ' without any further navigation.
                flxLister.Row = 1
            Else
                BTN_SELECT.Enabled = False
                Me.lblMessage.Text = "There are no items found !"
            End If

            SetColWidth()

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadRG]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SetColWidth()
        Dim i As Integer = 0

        Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub BTN_CANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CANCEL.Click
        ' Nothing, rather than an empty table, is how xShow's caller sees a cancel.
        _dTble = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the current grid row into _dTble as a one-row table. Its columns mirror every grid
    ''' column, hidden ones included, with their data types.
    ''' </summary>
    Private Sub SelectRGVoucher()
        Dim rw As DataRow
        Try
            ' Reset clears both columns and rows, so a second call does not fail on duplicate
            ' column names.
            _dTble.Reset()
            With flxLister
                ' With no row selected, the form still closes through Finally and leaves _dTble
                ' empty and without columns.
                If .Row <= 0 Then
                    MessageBox.Show("Invalid data selection or there is no DD.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                For i = 0 To .Cols.Count - 1
                    _dTble.Columns.Add(.Cols(i).Name, .Cols(i).DataType)
                Next

                rw = _dTble.NewRow

                For c = 0 To .Cols.Count - 1
                    ' Values are taken as the grid displays them, so formatted columns such as AMT
                    ' arrive in their displayed form.
                    ' An empty cell of a typed column such as the LR date stays empty, since its
                    ' empty display text cannot be stored there; text columns keep "".
                    If (.Item(.Row, c) Is Nothing OrElse IsDBNull(.Item(.Row, c))) AndAlso .Cols(c).DataType IsNot GetType(String) Then
                        rw(.Cols(c).Name) = DBNull.Value
                    Else
                        rw(.Cols(c).Name) = .GetDataDisplay(.Row, c)
                    End If
                Next

                _dTble.Rows.Add(rw)
            End With

        Catch ex As Exception
            ' A failed copy returns Nothing, the same as a cancel.
            _dTble = Nothing

            DevExpress.XtraEditors.XtraMessageBox.Show("[SelectRGVoucher]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            rw = Nothing
            ' Closing here ends ShowDialog in xShow on every path: success, no selection or error.
            Me.Close()
        End Try
    End Sub

    Private Sub BTN_SELECT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SELECT.Click
        SelectRGVoucher()
    End Sub

    Private Sub flxLister_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxLister.DoubleClick
        SelectRGVoucher()
    End Sub

    ''' <summary>
    ''' Enter on the grid calls SelectRGVoucher directly rather than through the select button, so
    ''' it runs even while that button is disabled.
    ''' </summary>
    Private Sub flxLister_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles flxLister.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SelectRGVoucher()
        End If
    End Sub

    ''' <summary>
    ''' Enter selects and F9 (key code 120) cancels. SuppressKeyPress stops the Enter from also
    ''' reaching the focused control as a key press.
    ''' </summary>
    Private Sub xtraagddlister_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        'Enter key
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = 13 Then

            BTN_SELECT.PerformClick()
            e.SuppressKeyPress = True
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = 120 Then

            BTN_CANCEL.PerformClick()
        End If
    End Sub

    Private Sub xtraagRGLister_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        SetColWidth()
    End Sub
End Class
