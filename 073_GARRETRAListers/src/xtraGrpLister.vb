' A modal product picker and rate list that loads item master rows into a grid and hands back the
' chosen row. xShow stores the connection, menu type, retail flag and pack rate, then calls
' GetMasterData, then shows the dialog, then returns _datatable. GetMasterData builds the query,
' binds the grid and copies the result columns into _datatable. The OK button, Enter and
' double-click all copy the focused row into _datatable and close the form. The Close button and
' F9 set _datatable to Nothing. Closing by any route disposes the grid and the form.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports DevExpress
Imports DevExpress.XtraEditors
Public Class xtraGrpLister
    ''' <summary>
    ''' Result handed back by xShow. Its columns mirror the query's columns. If the window is closed
    ''' without OK or Close, the caller gets a table with those columns and zero rows.
    ''' </summary>
    Private _datatable As New DataTable
    Private _CONN As MySqlConnection
    Private _MenuType As Integer
    Private _ShowRetail As Boolean
    ''' <summary>
    ''' Only whether this is zero matters. A nonzero value selects the queries that add 10% to RATE;
    ''' the amount itself is never used in the SQL.
    ''' </summary>
    Private _PACKRATE As Double = 0.0
    Private _ADDNEW As Boolean
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' The fields must be assigned before GetMasterData runs, because it reads them to pick the
    ''' query. ShowOnly changes only the caption. The return comes after ShowDialog ends, so the
    ''' result reflects the user's action.
    ''' </summary>
    Public Function xShow(ByVal parant As Form, ByVal MenuType As Integer, ByVal mysqlconn As MySqlConnection, ByVal sText As String, ByVal ShowOnly As Boolean, ByVal ShowRetailRate As Boolean, ByVal PACKRATE As Double) As DataTable
        If ShowOnly = False Then
            Me.Text = "Select Product"
        Else
            Me.Text = "Product Rate List"
        End If
        _ShowRetail = ShowRetailRate
        Me._CONN = mysqlconn
        Me._MenuType = MenuType
        Me._PACKRATE = PACKRATE
        GetMasterData(sText)
        Me.ShowDialog(parant)
        Return _datatable
    End Function
    Private Sub GetMasterData(ByVal stext As String)
        Dim dt As New DataTable
        Dim sqlStr As String = ""
        Try
            ' In VB, AndAlso binds tighter than OrElse, so this tests two ranges: 201 to 299 and
            ' 701 to 799. These ranges price from ITEMSALERATE and add each item's own VAT percent
            ' to RRATE. Other menu types use ITEMRATE, a fixed 5% in RRATE, and also return
            ' rlperc.
            If _MenuType >= 201 AndAlso _MenuType <= 299 OrElse _MenuType >= 701 AndAlso _MenuType <= 799 Then
                If _PACKRATE = 0 Then
                    ' RRATE example: RL_02 100 with itemvatper 12 gives round(100 + 1200/100) =
                    ' 112.
                    sqlStr = "SELECT IFNULL(subitemgrp.GCODE,SPACE(1)) AS CODE,ifnull(subitemgrp.GPNAME,space(1)) as GROUPS, itemmaster.ITEMNAME AS DESC1,round(itemmaster.RL_02+((itemmaster.RL_02*itemmaster.itemvatper)/100)) AS RRATE,itemmaster.ITEMSALERATE AS RATE,itemmaster.per AS PER,itemmaster.ITCODE,itemmaster.TRNASID AS ITEMCODE,itemmaster.SUBGRPID AS ITM_SUB_GRP,itemmaster.HSNCODE,itemmaster.GST_SGR,itemmaster.ITEMVATPER FROM itemmaster LEFT JOIN `subitemgrp` ON (`itemmaster`.SUBGRPID = `subitemgrp`.TrnasID) ORDER BY CODE,DESC1;"
                Else
                    ' RATE example: ITEMSALERATE 250 gives 250 + round(2500/100) = 275.
                    sqlStr = "SELECT IFNULL(subitemgrp.GCODE,SPACE(1)) AS CODE,ifnull(subitemgrp.GPNAME,space(1)) as GROUPS, itemmaster.ITEMNAME AS DESC1,round(itemmaster.RL_02+((itemmaster.RL_02*itemmaster.itemvatper)/100)) AS RRATE,itemmaster.ITEMSALERATE+round((itemmaster.ITEMSALERATE*10)/100) AS RATE,itemmaster.per AS PER,itemmaster.ITCODE,itemmaster.TRNASID AS ITEMCODE,itemmaster.SUBGRPID AS ITM_SUB_GRP,itemmaster.HSNCODE,itemmaster.GST_SGR,itemmaster.ITEMVATPER FROM `itemmaster` LEFT JOIN `subitemgrp` ON (`itemmaster`.SUBGRPID = `subitemgrp`.TrnasID) ORDER BY CODE,DESC1;"
                End If
            Else
                If _PACKRATE = 0 Then
                    ' RRATE example: RL_02 100 gives round(100 + 500/100) = 105, whatever the
                    ' item's VAT percent is.
                    sqlStr = "SELECT IFNULL(subitemgrp.GCODE,SPACE(1)) AS CODE,ifnull(subitemgrp.GPNAME,space(1)) as GROUPS, itemmaster.ITEMNAME AS DESC1,round(itemmaster.RL_02+((itemmaster.RL_02*5)/100)) AS RRATE,itemmaster.ITEMRATE AS RATE,itemmaster.per AS PER,itemmaster.ITCODE,itemmaster.TRNASID AS ITEMCODE,itemmaster.SUBGRPID AS ITM_SUB_GRP,itemmaster.HSNCODE,itemmaster.GST_SGR,itemmaster.ITEMVATPER,itemmaster.rlperc FROM itemmaster LEFT JOIN subitemgrp ON (itemmaster.SUBGRPID = subitemgrp.TrnasID) ORDER BY CODE,DESC1;"
                Else
                    sqlStr = "SELECT IFNULL(subitemgrp.GCODE,SPACE(1)) AS CODE,ifnull(subitemgrp.GPNAME,space(1)) as GROUPS, itemmaster.ITEMNAME AS DESC1,round(itemmaster.RL_02+((itemmaster.RL_02*5)/100)) AS RRATE,itemmaster.ITEMRATE+round((itemmaster.ITEMRATE*10)/100) AS RATE,itemmaster.per AS PER,itemmaster.ITCODE,itemmaster.TRNASID AS ITEMCODE,itemmaster.SUBGRPID AS ITM_SUB_GRP,itemmaster.HSNCODE,itemmaster.GST_SGR,itemmaster.ITEMVATPER,itemmaster.rlperc FROM itemmaster LEFT JOIN subitemgrp ON (itemmaster.SUBGRPID = subitemgrp.TrnasID) ORDER BY CODE,DESC1;"
                End If
            End If

            Me.Cursor = Cursors.WaitCursor
            ' The adapter opens the connection for the fill if it is closed, and returns it to its
            ' prior state afterwards.
            Using sqlda As New MySqlDataAdapter(sqlStr, _CONN)
                sqlda.Fill(dt)
            End Using
            With grcCtrl
                ' Clearing the source before rebinding makes the grid rebuild its columns from the
                ' new table. ForceInitialize makes GridView1.Columns exist before the loop below
                ' indexes it by name.
                .DataSource = Nothing
                .BeginUpdate()
                .DataSource = dt
                .EndUpdate()
                .ForceInitialize()
            End With
            GridView1.OptionsBehavior.Editable = False
            GridView1.OptionsView.ColumnAutoWidth = True
            GridView1.OptionsView.ShowGroupPanel = False
            GridView1.OptionsView.ShowAutoFilterRow = True
            GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
            GridView1.BestFitColumns()
            ' Copying each column's name and type lets BTN_OK_Click fill _datatable by grid
            ' FieldName. Hidden columns are still copied, so codes and tax fields reach the
            ' caller.
            For Each col As DataColumn In dt.Columns
                _datatable.Columns.Add(col.ColumnName, col.DataType)
                Select Case col.ColumnName
                    ' Both spellings are listed because only the non-sales queries return this
                    ' column, and they return it in lowercase.
                    Case "ITEMCODE", "ITM_SUB_GRP", "ITCODE", "HSNCODE", "GST_SGR", "ITEMVATPER", "RLPERC", "rlperc"
                        GridView1.Columns(col.ColumnName).Visible = False
                    ' RATE and RRATE are shown as opposites: exactly one of them is visible,
                    ' depending on _ShowRetail.
                    Case "RATE"
                        If _ShowRetail = True Then
                            GridView1.Columns(col.ColumnName).Visible = False
                        Else
                            GridView1.Columns(col.ColumnName).Visible = True
                        End If
                    Case "RRATE"
                        GridView1.Columns(col.ColumnName).Visible = _ShowRetail
                End Select
            Next

            ' Focus goes to the auto-filter row, so setting its cells filters the grid. A leading
            ' "+" searches by description. For example, "+bolt" filters DESC1 on "bolt". Every "+"
            ' is removed, not only the first.
            GridView1.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
            If Mid(stext, 1, 1) = "+" Then
                GridView1.FocusedColumn = GridView1.Columns("DESC1")
                GridView1.SetRowCellValue(GridView1.FocusedRowHandle, GridView1.FocusedColumn, stext.Replace("+", ""))
            Else
                GridView1.FocusedColumn = GridView1.Columns("CODE")
                GridView1.SetRowCellValue(GridView1.FocusedRowHandle, GridView1.FocusedColumn, stext)
                ' If the code filter matches nothing, both filters are cleared so the full list
                ' shows. Otherwise only the description filter is reset.
                If GridView1.RowCount = 0 Then
                    GridView1.FocusedColumn = GridView1.Columns("CODE")
                    GridView1.SetRowCellValue(GridView1.FocusedRowHandle, GridView1.FocusedColumn, "")
                    GridView1.FocusedColumn = GridView1.Columns("DESC1")
                    GridView1.SetRowCellValue(GridView1.FocusedRowHandle, GridView1.FocusedColumn, "")
                Else
                    GridView1.FocusedColumn = GridView1.Columns("DESC1")
                    GridView1.SetRowCellValue(GridView1.FocusedRowHandle, GridView1.FocusedColumn, "")
                End If
            End If

        Catch ex As Exception
            ' After an error the dialog still opens, showing whatever was bound before the
            ' failure.
            XtraMessageBox.Show("[GetMasterData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Runs from FormClosing on every close path. Any exception during disposal is swallowed, so
    ''' closing always proceeds.
    ''' </summary>
    Private Sub CloseMe()
        Try
            grcCtrl.Dispose()
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        ' Nothing signals cancel to the caller of xShow.
        _datatable = Nothing
        Me.Close()
    End Sub
    Private Sub xtraGrpLister_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        Dim row As DataRow
        Try
            With GridView1
                ' A negative handle means the auto-filter row still has focus. In that case the
                ' first visible row is taken, if any rows pass the filter.
                If .FocusedRowHandle >= 0 Then
                    row = _datatable.NewRow
                    For col As Integer = 0 To .Columns.Count - 1
                        ' Values are display text and are converted to each column's type on
                        ' assignment. A failed conversion ends in the Catch below, and the form
                        ' stays open.
                        row(.Columns(col).FieldName) = .GetRowCellDisplayText(.FocusedRowHandle, .Columns(col).FieldName)
                    Next
                    _datatable.Rows.Add(row)
                    Me.Close()
                Else
                    If GridView1.RowCount > 0 Then
                        .FocusedRowHandle = 0
                        row = _datatable.NewRow
                        For col As Integer = 0 To .Columns.Count - 1
                            row(.Columns(col).FieldName) = .GetRowCellDisplayText(.FocusedRowHandle, .Columns(col).FieldName)
                        Next
                        _datatable.Rows.Add(row)
                        Me.Close()
                    Else
                        XtraMessageBox.Show("Invalid item row.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[Select]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            row = Nothing
        End Try
    End Sub

    Private Sub grcCtrl_DoubleClick(sender As Object, e As EventArgs) Handles grcCtrl.DoubleClick
        ' Double-click selects the same way as the OK button.
        Call BTN_OK.PerformClick()
    End Sub

    Private Sub grcCtrl_KeyDown(sender As Object, e As KeyEventArgs) Handles grcCtrl.KeyDown
        ' Only a plain Enter with no modifier keys selects the row.
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Enter Then
                Call BTN_OK.PerformClick()
            End If
        End If
    End Sub

    Private Sub xtraGrpLister_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            ' A plain F9 cancels exactly like the Close button, so the caller receives Nothing.
            If e.KeyCode = Keys.F9 Then
                Call BTN_CLOSE.PerformClick()
            End If
        End If
    End Sub
End Class
