' Modal dialog that lists the remaining stock lots of one product for one company and reference
' account, lets the user tick lots and lower their pieces or quantity, and returns the ticked
' rows. XShow calls SetControls, which copies the caller's grid layout and then has SetStockData
' fill the grid from a grouped query. The dialog is shown only if that succeeds. While it is open,
' AfterEdit checks edits against the hidden original balances and keeps the select button enabled
' only while some row is ticked. SelectProducts turns the ticked rows into the table that XShow
' returns; any other way out returns Nothing.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid

Public Class XtraProStockLister
    Private garretraComon As GARRETRA.Common.comfunc
    Private services As RaldaDor.Services.Fetch
    Private mysqlConn As MySql.Data.MySqlClient.MySqlConnection
    Private outputDataTable As System.Data.DataTable
    ''' <summary>
    ''' Filters for the stock query: bill company, bill reference account and the parent row's item
    ''' code.
    ''' </summary>
    Private companyId, refereceId, itemId As Integer
    ''' <summary>
    ''' Table names joined directly into the SQL text; the child table must have uid, pcs and qty
    ''' columns.
    ''' </summary>
    Private parentTable, childTable As String
    Private edtId As Integer
    Private editorGrid As C1FlexGrid
    ''' <summary>
    ''' Marker colour: any column whose display back colour equals this is not editable in
    ''' BeforeEdit and is skipped by MoveToNextColumn.
    ''' </summary>
    Private readOnlyColor As System.Drawing.Color
    ''' <summary>
    ''' Only stores the connection, ids and caller grid; nothing is queried until XShow runs.
    ''' </summary>
    Public Sub New(ByVal mysqlconection As MySql.Data.MySqlClient.MySqlConnection, _
                   ByVal entrygrid As C1.Win.C1FlexGrid.C1FlexGrid, _
                   ByVal comid As Integer, ByVal refacid As Integer, _
                   ByVal productid As Integer, ByVal entrrypadid As Integer)
        InitializeComponent()
        garretraComon = New GARRETRA.Common.comfunc
        mysqlConn = mysqlconection
        companyId = comid
        refereceId = refacid
        itemId = productid
        edtId = entrrypadid
        editorGrid = entrygrid
        outputDataTable = Nothing
    End Sub
    ''' <summary>
    ''' ShowDialog blocks until the form closes, so the return value is whatever SelectProducts or
    ''' BtnCancel last left in outputDataTable. If setup fails, the dialog is never shown and
    ''' Nothing is returned.
    ''' </summary>
    Public Function XShow(parent As System.Windows.Forms.Form, itemname As String, dataparenttable As String, datachildtable As String) As System.Data.DataTable
        Me.Text = "Product stock lister"
        LblProName.Text = itemname.ToUpper
        parentTable = dataparenttable
        childTable = datachildtable
        If SetControls() Then
            MyBase.ShowDialog(parent)
        Else
            outputDataTable = Nothing
        End If
        Return outputDataTable
    End Function
    ''' <summary>
    ''' Runs from the Closing handler, so the form is disposed on every close and cannot be shown
    ''' again; XShow still reads the field after ShowDialog returns.
    ''' </summary>
    Private Sub CloseMe()
        garretraComon = Nothing
        Me.Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub
    Private Sub XtraProStockLister_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        CloseMe()
    End Sub
    Private Sub BtnCancel_Click(sender As System.Object, e As System.EventArgs) Handles BtnCancel.Click
        outputDataTable = Nothing
        Me.Close()
    End Sub
    Private Sub XtraProStockLister_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Shortcuts: Ctrl+Enter selects, plain Escape cancels, and Ctrl+A flips the select-all
        ' box, whose CheckedChanged handler then ticks or clears every row.
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then BtnSelect.PerformClick()
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Escape Then BtnCancel.PerformClick()
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.A Then ChkSelectAll.Checked = Not ChkSelectAll.Checked
    End Sub
    ''' <summary>
    ''' Succeeds only when the reference id is positive, the grid layout is copied and at least one
    ''' stock row loads; the select button stays off until a row is ticked.
    ''' </summary>
    Private Function SetControls() As Boolean
        SetControls = False
        BtnSelect.Enabled = False
        If refereceId > 0 Then
            services = New RaldaDor.Services.Fetch("mysql")
            services.SetFlexGridAppearance(Me, readOnlyColor)
            If garretraComon.SetChildGridFromParentGrid(editorGrid, flxData, "desc1", readOnlyColor) Then
                SetControls = SetStockData()
            End If
            services = Nothing
        Else
            MessageBox.Show("Reference account not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Function
    Private Function SetStockData() As Boolean
        SetStockData = False
        Dim sq As String = ""
        Dim rowcount As Integer = 0
        Dim dataTable As System.Data.DataTable = New System.Data.DataTable
        Try
            ' Keeps only the header row, so data row n goes in grid row n.
            flxData.Rows.Count = 1
            flxData.BeginUpdate()
            ' The child table is summed per uid in a subquery first, so the join adds at most one
            ' child row per parent lot. Pcs and xpcs hold the same balance: pcs can be edited, and
            ' xpcs keeps the limit for AfterEdit (same for qty and xqty). For example, parent pcs
            ' 10 and qty 50.5 with child sums 4 and 20 give pcs 6, qty 30.5 and pcs_qty_bal 36.5.
            ' Lots with a combined balance of zero or less are dropped by HAVING.
            sq = "select billmaster.bill as jchallan,billmaster.trnasid as pur_bill_id," & _
                "parent.trnasid as uid,ifnull(sum(child.pcs),0) as dpcs,ifnull(sum(child.qty),0) as dqty," & _
                "sum(parent.pcs)-ifnull(sum(child.pcs),0) as pcs,sum(parent.pcs)-ifnull(sum(child.pcs),0) as xpcs," & _
                "sum(parent.qty)-ifnull(sum(child.qty),0) as qty,sum(parent.qty)-ifnull(sum(child.qty),0) as xqty," & _
                "(sum(parent.pcs)+sum(parent.qty))-(ifnull(sum(child.pcs),0)+ifnull(sum(child.qty),0)) as pcs_qty_bal,parent.* from " & parentTable & " parent " & _
                "left join billmaster on (billmaster.trnasid=parent.billtransid) " & _
                "left join (select chld.uid,sum(chld.pcs) as pcs, sum(chld.qty) as qty from " & childTable & " chld group by chld.uid) as child on " & _
                "(child.uid=parent.trnasid) where (billmaster.mnuactransid=" & refereceId & ") and " & _
                "(billmaster.coid=" & companyId & ") and (parent.itemcode=" & itemId & ") group by parent.trnasid having (pcs_qty_bal>0);"
            dataTable = garretraComon.GetData(sq, mysqlConn, False)
            If dataTable.Rows.Count > 0 Then
                flxData.Rows.Count = dataTable.Rows.Count + 1
                For Each row As DataRow In dataTable.Rows
                    rowcount += 1
                    ' Every loaded row starts unticked.
                    flxData.SetCellCheck(rowcount, flxData.Cols("selcheck").Index, CheckEnum.Unchecked)
                    For Each col As DataColumn In dataTable.Columns
                        ' Only query columns that also exist in the grid are copied, so the extra
                        ' parent.* fields are ignored.
                        If garretraComon.IsGridColumnExist(flxData, col.ColumnName) Then
                            flxData.Item(rowcount, col.ColumnName.ToUpper) = row.Item(col.ColumnName)
                        End If
                    Next
                Next
                SetStockData = True
            Else
                XtraMessageBox.Show("There is no stock of product " & LblProName.Text & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            SetStockData = False
            XtraMessageBox.Show("[SetStockData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            flxData.EndUpdate()
            If Not IsNothing(dataTable) Then dataTable.Dispose()
        End Try
    End Function
    Private Sub flxData_BeforeEdit(ByVal sender As Object, _
                                   ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxData.BeforeEdit
        ' Blocks editing of columns marked with the read-only colour.
        If flxData.Cols(e.Col).StyleDisplay.BackColor = readOnlyColor Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' Checks edited pieces or quantity against the stored balance. A value below zero or above the
    ''' balance is replaced with the full balance, not the previous entry: with xpcs 6, typing 8
    ''' shows an error and sets the cell to 6. Pieces are parsed with Val into an Integer, so
    ''' non-numeric text becomes 0 and fractions are rounded before the check.
    ''' </summary>
    Private Sub flxData_AfterEdit(ByVal sender As Object, _
                                  ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxData.AfterEdit
        Dim dpcs, xdpcs As Integer
        Dim dqty, xdqty As Double
        Select Case flxData.Cols(e.Col).Name.ToLower
            Case "pcs"
                dpcs = Val(flxData.GetDataDisplay(e.Row, e.Col))
                xdpcs = Val(flxData.GetDataDisplay(e.Row, "xpcs"))
                If dpcs < 0 Then
                    MessageBox.Show("Invalid piece. Piece can't be a negative value.", _
                                    My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    flxData.Item(e.Row, e.Col) = xdpcs
                ElseIf dpcs > xdpcs Then
                    MessageBox.Show("Invalid piece. Piece must be <= " & xdpcs.ToString & ".", _
                                    My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    flxData.Item(e.Row, e.Col) = xdpcs
                Else
                    MoveToNextColumn("selcheck", e.Row, e.Col)
                End If
            Case "qty"
                dqty = Val(flxData.GetDataDisplay(e.Row, e.Col))
                xdqty = Val(flxData.GetDataDisplay(e.Row, "xqty"))
                If dqty < 0 Then
                    MessageBox.Show("Invalid meter. Meter can't be a negative value.", _
                                    My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    flxData.Item(e.Row, e.Col) = xdqty
                ElseIf dqty > xdqty Then
                    MessageBox.Show("Invalid meter. Meter must be <= " & xdqty.ToString & ".", _
                                    My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    flxData.Item(e.Row, e.Col) = xdqty
                Else
                    MoveToNextColumn("selcheck", e.Row, e.Col)
                End If
            Case Else
                MoveToNextColumn("selcheck", e.Row, e.Col)
        End Select
        ' Rechecked after every edit, including ticking the selcheck box.
        BtnSelect.Enabled = IsAnyProductSelected()
    End Sub
    ''' <summary>
    ''' Moves the current cell to the first visible, editable column right of the edited one. When
    ''' the scan reaches the last column, it goes to the first column of the next row instead, or on
    ''' the last row focuses Select (or Cancel when Select is off). The last column itself never
    ''' becomes the target.
    ''' </summary>
    Private Sub MoveToNextColumn(ByVal fistcolumn As String, ByVal flxrow As Integer, ByVal flxcol As Integer)
        Try
            With flxData
                .Focus()
                For c As Integer = (flxcol + 1) To (.Cols.Count - 1)
                    If c = (.Cols.Count - 1) Then
                        If flxrow = (.Rows.Count - 1) Then
                            If BtnSelect.Enabled Then
                                BtnSelect.Select()
                            Else
                                BtnCancel.Select()
                            End If
                        Else
                            .Row = flxrow + 1
                            .Col = .Cols(fistcolumn).Index
                        End If
                    Else
                        If .Cols(c).Visible Then
                            ' A read-only column restarts the scan just past it by recursion.
                            If .Cols(c).StyleDisplay.BackColor = readOnlyColor Then
                                flxcol = c
                                MoveToNextColumn(fistcolumn, flxrow, flxcol)
                            Else
                                .Col = c
                                Exit For
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[MoveToNextColumn]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Ticks or clears the selcheck cell of every data row, then updates the select button to
    ''' match.
    ''' </summary>
    Private Sub SelectAll(ByVal selectall As Boolean)
        Try
            With flxData
                For r As Integer = 1 To (.Rows.Count - 1)
                    If selectall Then
                        .SetCellCheck(r, flxData.Cols("selcheck").Index, CheckEnum.Checked)
                    Else
                        .SetCellCheck(r, flxData.Cols("selcheck").Index, CheckEnum.Unchecked)
                    End If
                Next
            End With
            BtnSelect.Enabled = IsAnyProductSelected()
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAll]" & vbCrLf & ex.Message, _
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Stops at the first ticked row. Returns False for an empty grid or when the selcheck lookup
    ''' fails.
    ''' </summary>
    Private Function IsAnyProductSelected() As Boolean
        IsAnyProductSelected = False
        Try
            With flxData
                For r As Integer = 1 To (.Rows.Count - 1)
                    If (.GetCellCheck(r, flxData.Cols("selcheck").Index) = CheckEnum.Checked) Then
                        IsAnyProductSelected = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsAnyProductSelected]" & vbCrLf & ex.Message, _
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub ChkSelectAll_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSelectAll.CheckedChanged
        SelectAll(ChkSelectAll.Checked)
    End Sub
    Private Sub BtnSelect_Click(sender As System.Object, e As System.EventArgs) Handles BtnSelect.Click
        If SelectProducts() Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the output table on each call, so repeated clicks do not stack rows. It has one
    ''' column for each grid column after column 0, typed from the grid column or as String when the
    ''' grid gives no type, and it holds only the ticked rows.
    ''' </summary>
    Private Function SelectProducts() As Boolean
        SelectProducts = False
        Dim dr As DataRow = Nothing
        Try
            outputDataTable = New DataTable
            With flxData
                For c As Integer = 1 To (.Cols.Count - 1)
                    If Not IsNothing(flxData.Cols(c).DataType) Then
                        outputDataTable.Columns.Add(.Cols(c).Name, flxData.Cols(c).DataType)
                    Else
                        outputDataTable.Columns.Add(.Cols(c).Name, GetType(String))
                    End If
                Next
                For r As Integer = 1 To (.Rows.Count - 1)
                    If (.GetCellCheck(r, flxData.Cols("selcheck").Index) = CheckEnum.Checked) Then
                        dr = outputDataTable.NewRow
                        For c As Integer = 1 To (.Cols.Count - 1)
                            ' Values are copied as display text and converted by the DataTable to
                            ' the column type. Text that cannot be converted throws, which clears
                            ' the output and keeps the dialog open.
                            dr(.Cols(c).Name) = .GetDataDisplay(r, .Cols(c).Name)
                        Next
                        outputDataTable.Rows.Add(dr)
                    End If
                Next
            End With
            SelectProducts = True
        Catch ex As Exception
            outputDataTable = Nothing
            XtraMessageBox.Show("[SelectProducts]" & vbCrLf & ex.Message, _
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dr = Nothing
        End Try
    End Function
End Class
