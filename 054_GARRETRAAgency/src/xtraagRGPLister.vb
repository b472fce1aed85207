' Implements a modal picker that lists one customer's bills from one supplier that still have an
' unpaid balance, and hands the chosen row back to the caller. xShow stores the filter IDs in
' fields and fills the grid, either by calling LoadRG directly or by setting the search box text,
' whose TextChanged handler calls LoadRG. It then blocks in ShowDialog. Every keystroke in the
' search box reruns the query through LoadRG and GetRGPaidData. SelectDD copies the current grid
' row into _dTble and closes the form, so xShow returns a one-row table, or Nothing after cancel
' or a failed selection.
Imports MySql.Data.MySqlClient

Public Class xtraagRGPLister
    ''' <summary>
    ''' Result handed back by xShow: rebuilt by SelectDD and set to Nothing on cancel or failure, so
    ''' callers must test for Nothing.
    ''' </summary>
    Dim _dTble As DataTable
    Dim _CONN As MySqlConnection
    ''' <summary>
    ''' These filter values are read by GetRGPaidData, so xShow must set them before anything
    ''' triggers LoadRG.
    ''' </summary>
    Dim _CUSTID As Integer
    Dim _SUPPID As Integer
    Dim _RGPID As Integer
    Dim _COID As Integer

    Dim Service As RaldaDor.Services.Fetch


    Public Sub New(ByVal conn As MySqlConnection)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Service = New RaldaDor.Services.Fetch("mysql")
        _dTble = New DataTable
        ' The caller keeps ownership of the connection; this code never opens or closes it, and
        ' the adapter's Fill opens it when closed and restores its state afterwards.
        _CONN = conn
    End Sub

    Public Function xShow(ByVal parant As Form, ByVal SearchText As String, ByVal CustomerID As Integer, ByVal SupplierID As Integer, ByVal DispatchID As Integer, ByVal CompanyID As Integer) As DataTable
        _CUSTID = CustomerID
        _SUPPID = SupplierID
        _RGPID = DispatchID
        _COID = CompanyID

        Service.SetFlexGridAppearance(Me)
        ' Assigning the text raises TextChanged, which runs LoadRG with the trimmed text, so the
        ' grid is filled once on either branch before the dialog appears.
        If SearchText.Trim.Length > 0 Then
            TXT_RGNO_SEARCH.Text = SearchText.Trim
        Else
            LoadRG("")
        End If

        ' Blocks until SelectDD or the cancel button calls Close; _dTble is read only after that.
        ShowDialog(parant)
        Return _dTble
    End Function

    ''' <summary>
    ''' Drops the Service reference and disposes the form; any exception during disposal is
    ''' swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Service = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns bills matching the stored customer and supplier whose voucher number starts with
    ''' stxt. Paid is the absolute difference of summed debits and credits, and zero when nothing
    ''' joins. For example, NetAmount 1000 with credits of 400 and no debits gives RGP 400 and
    ''' RGPBAL 600. HAVING keeps only rows with a positive balance, so fully paid bills never
    ''' appear.
    ''' </summary>
    Public Function GetRGPaidData(ByVal stxt As String) As DataTable
        Dim dt As New DataTable
        Dim sSQL As String = ""
        Try
            Cursor = Cursors.WaitCursor

            ' The join skips payment rows whose RGPVHID equals _RGPID, so that voucher's own
            ' payments are not counted as paid.
            sSQL = "SELECT" & _
                        " `billmaster`.TrnasID AS ID," & _
                        "`billmaster`.VoucherNo AS VHNO," & _
                        "`billmaster`.BillDate AS RGDT," & _
                        "SUPP.AcName as SUP," & _
                        "SUPPGRP.AcName AS SUP_GRP," & _
                        "`billmaster`.NetAmount AS AMT," & _
                        "ABS(IFNULL(SUM(`recdtrn_trans_ag`.DrAmount)-SUM(`recdtrn_trans_ag`.CrAmount),0)) AS RGP," & _
                        "(`billmaster`.NetAmount-ABS(IFNULL(SUM(`recdtrn_trans_ag`.DrAmount)-SUM(`recdtrn_trans_ag`.CrAmount),0))) AS RGPBAL," & _
                        " billmaster.LRNumber as LRNO,CAST(ifnull(DATE_FORMAT(billmaster.LRDate,'%d/%m/%Y'),space(1)) AS CHAR) as LRDATE," & _
                        "IFNULL(transportermaster.TrnsName,SPACE(1)) AS TRANSPORT," & _
                        "billmaster.TranportrCode as TRNSPID," & _
                        "billmaster.Remarks AS REMARK" & _
                        " FROM" & _
                        " `billmaster`" & _
                        " LEFT JOIN `accountmaster` SUPP ON (`billmaster`.mnuAcTransID = SUPP.TrnasID)" & _
                        " LEFT JOIN `accountmaster` SUPPGRP ON (SUPP.AcGrpID = SUPPGRP.TrnasID)" & _
                        " LEFT JOIN `recdtrn_trans_ag` ON (`billmaster`.TrnasID = `recdtrn_trans_ag`.RGPVHID and `recdtrn_trans_ag`.RGPVHID<>" & _RGPID & ")" & _
                        " LEFT JOIN transportermaster ON (transportermaster.TrnasID =billmaster.TranportrCode )" & _
                        " WHERE (`billmaster`.MenuType = 10010)" & _
                        " AND (billmaster.`AcTrnasID`=" & _CUSTID & ")" & _
                        " AND (billmaster.`mnuAcTransID`=" & _SUPPID & ")" & _
                        " and (`billmaster`.VoucherNo like @stxt)" & _
                        " GROUP BY billmaster.`TrnasID`" & _
                        " HAVING (RGPBAL>0)" & _
                        " ORDER BY billmaster.`VoucherNo`,billmaster.`BillDate`;"

            Using da As New MySqlDataAdapter(sSQL, _CONN)
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                ' The "%" makes this a prefix match: typing "12" matches vouchers "12", "120" and
                ' "12A". Empty text matches every voucher.
                da.SelectCommand.Parameters.AddWithValue("@stxt", stxt & "%")
                da.Fill(dt)
            End Using
        Catch ex As Exception
            ' On failure the error is shown and the empty or partly filled table is still
            ' returned.
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetRGPaidData]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
        Return dt
    End Function

    Private Sub TXT_DD_SEARCH_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_RGNO_SEARCH.KeyDown
        ' Down moves the grid selection while the caret stays in the search box, and stops at the
        ' last row.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Down Then
                If flxLister.Row <> flxLister.Rows.Count - 1 Then
                    flxLister.Row += 1
                    e.Handled = True
                Else
                    e.Handled = True
                End If
            End If
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Up Then
                ' At the first data row, Up is left unhandled so the text box receives the key
                ' itself.
                If flxLister.Row <> 1 Then
                    flxLister.Row -= 1
                    e.Handled = True
                Else
                    e.Handled = False
                End If
            End If
        End If

        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Enter Then
                BTN_SELECT.PerformClick()
            End If
        End If
    End Sub

    Private Sub TXT_DD_SEARCH_TextChanged(sender As System.Object, e As System.EventArgs) Handles TXT_RGNO_SEARCH.TextChanged
        LoadRG(TXT_RGNO_SEARCH.Text)

    End Sub
    Private Sub LoadRG(ByVal SearchText As String)
        Dim iRow As Integer = 0
        Dim dt As New DataTable
        Try
            With dt
                .Reset()
            End With

            dt = GetRGPaidData(SearchText)

            With flxLister
                ' Clearing the source and columns first makes the grid rebuild its columns from
                ' the new table, so the settings below apply to a fresh set.
                .DataSource = Nothing
                .Cols.Count = 0
                .DataSource = dt
                ' iRow walks column indexes here, not rows.
                For iRow = 0 To .Cols.Count - 1
                    Select Case .Cols(iRow).Name.ToUpper
                        ' Hidden columns stay in the grid, so SelectDD still copies them into the
                        ' result.
                        Case "ID", "REMARK", "LRDATE", "LRNO", "TRANSPORT", "TRNSPID"
                            .Cols(iRow).Visible = False
                        Case "VHNO"
                            .Cols(iRow).Caption = "VOUCHER"
                            .Cols(iRow).StyleNew.TextAlign = 1
                            .Cols(iRow).Width = 65
                        Case "RGDT"
                            .Cols(iRow).Caption = "DATE"
                            .Cols(iRow).Width = 80
                        Case "SUP"
                            .Cols(iRow).Caption = "SUPPLIER"
                            .Cols(iRow).StyleNew.TextAlign = 1
                            .Cols(iRow).Width = 190
                        Case "SUP_GRP"
                            .Cols(iRow).Caption = "SUPPLIER GROUP"
                            .Cols(iRow).Width = 190
                        Case "AMT"
                            .Cols(iRow).Caption = "AMOUNT"
                            .Cols(iRow).StyleNew.TextAlign = 7
                            .Cols(iRow).Format = "0.00"
                            .Cols(iRow).Width = 90
                        Case "RGP"
                            .Cols(iRow).Caption = "PAID"
                            .Cols(iRow).StyleNew.TextAlign = 7
                            .Cols(iRow).Format = "0.00"
                            .Cols(iRow).Width = 80
                        Case "RGPBAL"
                            .Cols(iRow).Caption = "BALANCE"
                            .Cols(iRow).StyleNew.TextAlign = 7
                            .Cols(iRow).Format = "0.00"
                            .Cols(iRow).Width = 80
                    End Select
                Next
            End With
            If dt.Rows.Count > 0 Then
                BTN_SELECT.Enabled = True
                lblMessage.Text = dt.Rows.Count.ToString & " item(s) found"
                ' Row 0 is not treated as data (SelectDD rejects it), so the first result row is
                ' selected.
                flxLister.Row = 1
            Else
                BTN_SELECT.Enabled = False
                lblMessage.Text = "There are no items found !"
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadRG]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub BTN_CANCEL_Click(sender As System.Object, e As System.EventArgs) Handles BTN_CANCEL.Click
        ' Nothing tells xShow's caller that the user cancelled.
        _dTble = Nothing
        Close()
    End Sub

    Private Sub SelectDD()
        Dim newRow As DataRow
        Try
            With _dTble
                ' Reset drops the previous columns and rows, so a repeated selection does not add
                ' duplicate columns.
                .Reset()
            End With
            With flxLister
                If .Row > 0 Then
                    Dim iRow As Integer = 0
                    For iRow = 0 To .Cols.Count - 1
                        ' Every grid column is copied, hidden ones included, using each column's
                        ' data type.
                        _dTble.Columns.Add(.Cols(iRow).Name, flxLister.Cols.Item(iRow).DataType)
                    Next
                    newRow = _dTble.NewRow

                    For iRow = 0 To .Cols.Count - 1
                        ' GetDataDisplay gives the formatted cell text, so AMT 1500 arrives as
                        ' "1500.00" rather than the raw value.
                        newRow.Item(.Cols(iRow).Name) = .GetDataDisplay(.Row, iRow)
                    Next
                    _dTble.Rows.Add(newRow)
                Else
                    ' Exit Sub still runs the Finally block, so the dialog closes and xShow
                    ' returns Nothing.
                    _dTble = Nothing
                    MessageBox.Show("Invalid data selection or there is no DD.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End With
        Catch ex As Exception
            _dTble = Nothing
            DevExpress.XtraEditors.XtraMessageBox.Show("[SelectDD]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            newRow = Nothing
            ' Closing in Finally ends the dialog on every path: success, invalid selection and
            ' error.
            Close()
        End Try
    End Sub
    Private Sub BTN_SELECT_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SELECT.Click
        SelectDD()
    End Sub

    Private Sub flxLister_DoubleClick(sender As Object, e As System.EventArgs) Handles flxLister.DoubleClick
        SelectDD()
    End Sub

    Private Sub flxLister_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles flxLister.KeyPress
        ' The Enter character has code 13, which equals Keys.Return, so Enter in the grid selects
        ' the row.
        If Asc(e.KeyChar) = Keys.Return Then
            SelectDD()
        End If
    End Sub

    Private Sub xtraagddlister_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Enter Then
                BTN_SELECT.PerformClick()
                ' Suppressing the key press stops the same Enter from also raising KeyPress.
                e.SuppressKeyPress = True
            End If
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            ' F9 acts as cancel, making xShow return Nothing.
            If e.KeyCode = Keys.F9 Then
                BTN_CANCEL.PerformClick()
            End If
        End If
    End Sub

End Class
