' Edits two SMS message templates, purchase ("AGPUR") and payment ("AGPAY"), each held as rows in
' its own grid. A row holds leading text, a data field, trailing text and a new-line flag. xShow
' points the shared connection at the given database, then builds both grids' columns and loads
' the saved rows from smsfrm before showing the dialog; closing switches the connection back to
' "defaultsas". _CONN must be set before SetGrdCols, because SetPurchaseFileds queries the
' connection to build the field list. Saving hands each filled row, numbered in order, to
' DataSaver.SaveSMSFormat.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Public Class xtraSMSFormat

    ''' <summary>
    ''' Column indexes for the four template columns, set to 0 to 3 in SetGrdCols; every grid access
    ''' goes through them, so both grids share one layout.
    ''' </summary>
    Private Structure fCols
        Dim text1 As Integer
        Dim field As Integer
        Dim text2 As Integer
        Dim lfeed As Integer
    End Structure

    ''' <summary>
    ''' Read by the edit, load and save code, so SetGrdCols must run before any grid is filled or
    ''' edited.
    ''' </summary>
    Private _fCols As fCols
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Shared by both save methods and released in CloseMe.
    ''' </summary>
    Private _DATASAVER As DataSaver

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        _DATASAVER = New DataSaver
    End Sub

    ''' <summary>
    ''' The connection stays switched to databaseName for as long as the dialog is open, and CloseMe
    ''' restores it. If both flags are False, the user is told and the dialog never opens.
    ''' </summary>
    Public Sub xShow(parant As Form, CONN As MySqlConnection, PAY_ENBLED As Boolean, PUR_ENBLD As Boolean, databaseName As String)
        _CONN = CONN
        _CONN.ChangeDatabase(databaseName)

        Me.Text = "SMS Format"

        ' Either flag is enough to open the dialog. The page for a disabled kind is still loaded
        ' but cannot be selected.
        If PAY_ENBLED Or PUR_ENBLD Then
            ' If grid setup fails, the form is disposed without ever being shown.
            If SetGrdCols() Then
                TPAGE_PUR.PageEnabled = PUR_ENBLD
                TPAGE_PAY.PageEnabled = PAY_ENBLED

                ' Loading must follow SetGrdCols, because it overwrites the row count of 2 that
                ' SetGrdCols sets when saved rows exist.
                LoadPurchaseData()
                LoadPaymentData()

                Me.ShowDialog(parant)
            Else
                CloseMe()
            End If
        Else
            XtraMessageBox.Show("Please enable Purchase SMS or Payment SMS option.", My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
            CloseMe()
        End If
    End Sub

    Private Function SetGrdCols() As Boolean
        SetGrdCols = False

        Try
            With _fCols
                .text1 = 0
                .field = 1
                .text2 = 2
                .lfeed = 3

                With FLX_PUR
                    ' One header row plus one blank row, so an empty template still gives the user
                    ' a row to type into.
                    .Rows.Count = 2
                    .Rows.Fixed = 1
                    .Cols.Count = 4
                    .Cols.Fixed = 0

                    .Cols(_fCols.text1).Caption = "Text Field"
                    .Cols(_fCols.field).Caption = "Data Field"
                    .Cols(_fCols.text2).Caption = "Text Field"
                    .Cols(_fCols.lfeed).Caption = "New Line"

                    .Cols(_fCols.text1).Width = 165
                    .Cols(_fCols.field).Width = 130
                    .Cols(_fCols.text2).Width = 165
                    .Cols(_fCols.lfeed).Width = 90

                    ' The new-line column only offers YES or NO, matching how the load code maps
                    ' LFEED.
                    .Cols(_fCols.lfeed).ComboList = "YES|NO"

                    .Cols(_fCols.text1).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Cols(_fCols.field).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Cols(_fCols.text2).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                    .Cols(_fCols.lfeed).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                End With

                With FLX_PAY
                    ' FLX_PAY copies FLX_PUR's row and column counts, captions, widths and
                    ' alignment column by column; the combo lists are not copied.
                    .Rows.Count = FLX_PUR.Rows.Count
                    .Rows.Fixed = FLX_PUR.Rows.Fixed
                    .Cols.Count = FLX_PUR.Cols.Count
                    .Cols.Fixed = FLX_PUR.Cols.Fixed

                    For iCol As Integer = 0 To .Cols.Count - 1
                        .Cols(iCol).Caption = FLX_PUR.Cols(iCol).Caption
                        .Cols(iCol).Width = FLX_PUR.Cols(iCol).Width
                        .Cols(iCol).StyleNew.TextAlign = FLX_PUR.Cols(iCol).TextAlign
                    Next
                End With

                ' The field list built here is applied only to FLX_PUR's data field column.
                SetPurchaseFileds()

                SetGrdCols = True
            End With
        Catch ex As Exception
            SetGrdCols = False

            XtraMessageBox.Show("[SetGrdCols]" & vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Disposes the form and swallows any error. The Finally block switches the database back to
    ''' "defaultsas" even when disposal throws. Called from FormClosing and from the paths in xShow
    ''' that never open the dialog.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _DATASAVER = Nothing

            MyBase.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            _CONN.ChangeDatabase("defaultsas")
        End Try
    End Sub

    Private Sub xtraSMSFormat_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Both the Close button and F9 go through Me.Close, so they reach this handler.
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub xtraSMSFormat_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F9 with no modifier keys acts as the Close button.
        If e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If

        ' Ctrl+S saves the selected tab: index 0 counts as purchase and any other index as
        ' payment. Unlike the save buttons, no success message is shown.
        If e.Control = True And e.Alt = False And e.Shift = False And e.KeyCode = Keys.S Then
            If TAB_CTRL.SelectedTabPageIndex = 0 Then
                SavePurchaseData()
            Else
                SavePaymentData()
            End If
        End If
    End Sub

    Private Sub SetPurchaseFileds()
        Dim dt As New DataTable
        ' The list starts with NONE so a row can pick no field. For example, result columns A and
        ' B give "NONE|A|B|".
        Dim fieldList = "NONE|"

        Try
            ' The stored procedure is passed "where 1=-1", which matches no row, so only the
            ' result's column schema comes back, and those column names become the dropdown
            ' choices.
            Using da As New MySqlDataAdapter("AG_DISPTCH_LETTER", _CONN)
                da.SelectCommand.CommandType = CommandType.StoredProcedure
                da.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                da.SelectCommand.Parameters.AddWithValue("ST_WHERE", "where 1=-1")
                da.Fill(dt)
            End Using

            For Each col As DataColumn In dt.Columns
                fieldList &= col.ColumnName & "|"
            Next

            FLX_PUR.Cols(_fCols.field).StyleNew.ComboList = fieldList
        Catch ex As Exception
            XtraMessageBox.Show("[SetPurchaseFileds]" & vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Serves both grids. After an edit, the cursor moves one column to the right. After the
    ''' new-line column it moves to the first column of the next row, adding a row when the edit was
    ''' on the last one. For example, with Rows.Count 2, finishing row 1 adds row 2 and selects it.
    ''' </summary>
    Private Sub FLX_PUR_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_PUR.AfterEdit,
    FLX_PAY.AfterEdit
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = DirectCast(sender, C1.Win.C1FlexGrid.C1FlexGrid)

        Try
            Select Case e.Col
                Case _fCols.text1
                    g.Col = _fCols.field
                Case _fCols.field
                    g.Col = _fCols.text2
                Case _fCols.text2
                    g.Col = _fCols.lfeed
                Case _fCols.lfeed
                    If Not e.Row = g.Rows.Count - 1 Then
                        g.Row = e.Row + 1
                        g.Col = _fCols.text1
                    Else
                        Dim idx = g.Rows.Add().Index
                        g.Row = idx
                        g.Col = _fCols.text1
                    End If
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub BTN_SAVE_PUR_Click(sender As Object, e As EventArgs) Handles BTN_SAVE_PUR.Click
        If SavePurchaseData() Then
            XtraMessageBox.Show("Data have been saved successfully.", My.Application.Info.Title,
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BTN_SAVE_PAY_Click(sender As Object, e As EventArgs) Handles BTN_SAVE_PAY.Click
        If SavePaymentData() Then
            XtraMessageBox.Show("Data have been saved successfully.", My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Walks the rows from 1 to skip the header. Rows whose data field text is blank are skipped
    ''' and use no order number, so filled rows 1 and 3 are saved with orders 1 and 2. A row showing
    ''' NONE is not blank, so it is saved. The new-line flag is passed as its display text, YES or
    ''' NO.
    ''' </summary>
    Private Function SavePurchaseData() As Boolean
        SavePurchaseData = False
        Dim OrderNo = 0

        Try
            With FLX_PUR
                For Row As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(Row, _fCols.field).Trim.Length > 0 Then
                        OrderNo += 1

                        If Not _DATASAVER.SaveSMSFormat("AGPUR", .GetDataDisplay(Row, _fCols.text1), .GetDataDisplay(Row, _fCols.field),
                            .GetDataDisplay(Row, _fCols.text2), .GetDataDisplay(Row, _fCols.lfeed), _CONN, OrderNo) Then
                            ' Stops at the first row that SaveSMSFormat reports as failed. Rows
                            ' saved before it stay saved, and the result remains True if any
                            ' earlier row succeeded.
                            Exit For
                        End If
                        ' Becomes True after the first successful row; with no filled rows the
                        ' result stays False and no message appears.
                        SavePurchaseData = True
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SavePurchaseData]" & vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same as SavePurchaseData, but for the payment grid under "AGPAY".
    ''' </summary>
    Private Function SavePaymentData() As Boolean
        SavePaymentData = False
        Dim OrderNo = 0

        Try
            With FLX_PAY
                For Row As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(Row, _fCols.field).Trim.Length > 0 Then
                        OrderNo += 1

                        If Not _DATASAVER.SaveSMSFormat("AGPAY", .GetDataDisplay(Row, _fCols.text1), .GetDataDisplay(Row, _fCols.field),
                            .GetDataDisplay(Row, _fCols.text2), .GetDataDisplay(Row, _fCols.lfeed), _CONN, OrderNo) Then
                            Exit For
                        End If
                        SavePaymentData = True
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SavePaymentData]" & vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Fills FLX_PUR with the saved "AGPUR" rows in the order the query returns them. The row count
    ''' is set to the number of records plus 1 for the header; when there are none, the blank row
    ''' from SetGrdCols is left as it is.
    ''' </summary>
    Private Sub LoadPurchaseData()
        Dim iRow = 0
        Dim ST = ""
        Dim dt As New DataTable

        Try
            ST = "select * from smsfrm where (DTYPE='AGPUR');"

            Using DA As New MySqlDataAdapter(ST, _CONN)
                DA.Fill(dt)
            End Using

            If dt.Rows.Count > 0 Then
                With FLX_PUR
                    .Rows.Count = dt.Rows.Count + 1

                    ' Repainting is suspended while the cells are filled.
                    .BeginUpdate()
                    For Each DR As DataRow In dt.Rows
                        iRow += 1

                        .Item(iRow, _fCols.text1) = DR("TEXT1")
                        .Item(iRow, _fCols.field) = DR("DCOL")
                        .Item(iRow, _fCols.text2) = DR("TEXT2")
                        ' An LFEED value of 1 shows YES; any other numeric value shows NO.
                        .Item(iRow, _fCols.lfeed) = IIf(Val(DR("LFEED")) = 1, "YES", "NO")
                    Next
                    .EndUpdate()
                End With
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadPurchaseData]" & vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same as LoadPurchaseData, but fills FLX_PAY with the "AGPAY" rows.
    ''' </summary>
    Private Sub LoadPaymentData()
        Dim iRow = 0
        Dim ST = ""
        Dim dt As New DataTable

        Try
            ST = "select * from smsfrm where (DTYPE='AGPAY');"

            Using DA As New MySqlDataAdapter(ST, _CONN)
                DA.Fill(dt)
            End Using

            If dt.Rows.Count > 0 Then
                With FLX_PAY
                    .Rows.Count = dt.Rows.Count + 1

                    .BeginUpdate()
                    For Each DR As DataRow In dt.Rows
                        iRow += 1

                        .Item(iRow, _fCols.text1) = DR("TEXT1")
                        .Item(iRow, _fCols.field) = DR("DCOL")
                        .Item(iRow, _fCols.text2) = DR("TEXT2")
                        .Item(iRow, _fCols.lfeed) = IIf(Val(DR("LFEED")) = 1, "YES", "NO")
                    Next
                    .EndUpdate()
                End With
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadPaymentData]" & vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Row 0 is the header and is never removed. The confirmation defaults to No, so pressing Enter
    ''' keeps the row.
    ''' </summary>
    Private Sub RemoveRow(flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, iRow As Integer)
        Try
            If iRow > 0 Then
                With flxGrd
                    If XtraMessageBox.Show("Are you sure you want to delete this row?", My.Application.Info.Title,
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        .Rows.Remove(iRow)
                    End If
                End With
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[RemoveRow]" & vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a blank row at iRow, which pushes the current row down.
    ''' </summary>
    Private Sub InsertRow(flxGrd As C1.Win.C1FlexGrid.C1FlexGrid, iRow As Integer)
        Try
            With flxGrd
                .Rows.Insert(iRow)
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[InsertRow]" & vbNewLine &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub FLX_PAY_KeyDown(sender As Object, e As KeyEventArgs) Handles FLX_PAY.KeyDown, FLX_PUR.KeyDown
        Dim g As C1.Win.C1FlexGrid.C1FlexGrid = DirectCast(sender, C1.Win.C1FlexGrid.C1FlexGrid)

        ' Ctrl+Insert adds a blank row above the current one, and Ctrl+Delete removes the current
        ' row after confirmation; both work in either grid.
        If e.Control And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Insert Then
            InsertRow(g, g.Row)
        End If

        If e.Control And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Delete Then
            RemoveRow(g, g.Row)
        End If
    End Sub

End Class
