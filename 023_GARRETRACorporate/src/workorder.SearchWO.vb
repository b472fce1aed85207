' Part of the work order form that finds orders by number prefix as the user types and lists them
' in a popup under the order number box. It also adds rows to the main grid and works out service
' numbers. Each text change runs SearchWO, which fills FLX_LISTER and shows or hides the popup
' through ShowWOList. TXT_ORDERNO_KeyDown then moves the popup selection and passes the chosen or
' typed number to LoadWOData. Both the search and the add-row shortcut depend on the shared
' edit_mode flag.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.FUNC
Imports GARRETRA.Lists

Partial Public Class workorder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "STRUCTURES AND VARIABLES"
    ''' <summary>
    ''' Fields name grid column positions; GetServiceNo reads serno as a column index.
    ''' </summary>
    Private Structure fcol_items
        Dim srno As Integer                 'FLX_ITEMDIS
        Dim acod As Integer
        Dim dis As Integer
        Dim unit As Integer
        Dim qty As Integer
        Dim rate As Integer
        Dim amt As Integer
        Dim itemid As Integer
        Dim wo_shrt_id As Integer

        Dim id As Integer
        Dim ok As Integer
        Dim chkbox As Integer 'Delete Code
        Dim serno As Integer
    End Structure
    Private Structure fcol_sdis
        Dim srno As Integer                 'FLX_SHORTDIS
        Dim dis As Integer
        Dim unit As Integer
        Dim qty As Integer
        Dim rate As Integer
        Dim amt As Integer
        Dim gst_slab As Integer
        Dim hsnc As Integer
        Dim id As Integer
        Dim ok As Integer
        Dim serno As Integer
    End Structure

    ''' <summary>
    ''' Row 1's serno cell sets the step: if it reads 10, row 3 gives 30, otherwise row 3 gives 3. A
    ''' negative row or any error gives 0.
    ''' </summary>
    Private Function GetServiceNo(ByVal rowindex As Integer, Optional ByVal SubItemGrid As Boolean = True) As Integer
        GetServiceNo = 0
        Try
            If rowindex < 0 Then Exit Function
            Dim grid As C1FlexGrid = If(SubItemGrid, FLX_ITEMDIS, FLX_SHORTDIS)
            With grid
                Dim v As Double = Val(.GetDataDisplay(1, _fcol_items.serno))
                If v = 10 Then
                    Return (10 * rowindex)
                Else
                    Return rowindex
                End If
            End With
        Catch ex As Exception
            GetServiceNo = 0
            XtraMessageBox.Show("[GetServiceNo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

#Region "EVENTS"
    Private Sub AddNewMainRow()
        ' Row 0 is the header, so validation runs only when a current data row exists.
        If FLX_SHORTDIS.Rows.Count > 1 Then
            If ValidateMainRow(FLX_SHORTDIS.Row) = True Then
                AddMainNewRow()
            End If
        Else
            AddMainNewRow()
        End If
    End Sub

    Private Sub HLINK_ADDNEW_OpenLink(sender As Object, e As Controls.OpenLinkEventArgs) Handles HLINK_ADDNEW.OpenLink
        AddNewMainRow()
    End Sub

    Private Sub HLINK_ADDNEW_KeyDown(sender As Object, e As KeyEventArgs) Handles HLINK_ADDNEW.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Enter Then
                ' In edit mode Enter moves focus on with a TAB instead of adding a row.
                If edit_mode = False Then
                    AddNewMainRow()
                Else
                    SendKeys.Send("{TAB}")
                End If
            End If
        End If
    End Sub
#End Region

#Region "NEW BLOCK"
    Private Sub FLX_SHORTDIS_AfterRowColChange(sender As Object, e As RangeEventArgs) Handles FLX_SHORTDIS.AfterRowColChange
        ' Only a move to a different data row clears the item grid down to its header, so
        ' sub-items of the previous main row are no longer shown.
        If e.NewRange.r1 > 0 AndAlso e.NewRange.r1 <> e.OldRange.r1 Then
            FLX_ITEMDIS.Rows.Count = 1
        End If
    End Sub

#End Region


#Region "FIND ORDER"

    Private Sub ShowWOList(ByVal s As Boolean)
        If s = True Then
            PNL_LISTER.Left = TXT_ORDERNO.Left
            PNL_LISTER.Top = TXT_ORDERNO.Top + TXT_ORDERNO.Height + 3
            ' The list column is kept 20 pixels narrower than the grid.
            FLX_LISTER.Cols(0).Width = FLX_LISTER.Width - 20
        Else
            ' Hiding the list also drops its rows, so the Rows.Count > 1 test in
            ' TXT_ORDERNO_KeyDown then reads as no list.
            FLX_LISTER.Rows.Count = 1
        End If
        PNL_LISTER.Enabled = s
        PNL_LISTER.Visible = s
    End Sub

    Private Sub SearchWO(ByVal key_string As String)
        Dim _stmt As String = ""
        Dim _dt As New DataTable
        Dim _row As Integer = 0
        Try
            PBAR.EditValue = 0
            ' While editing, typing in the order box must not pop up the search list.
            If edit_mode = True Then ' do not call during edit
                Exit Sub
            End If

            ' Matches order numbers that start with the trimmed, escaped text, so blank text
            ' matches every order.
            _stmt = "select wo_no,dep_name from defaultsas.cor_wo where (wo_no like '" & MySqlHelper.EscapeString(key_string.Trim) & "%') order by wo_no;"
            _dt = comon_func.GetData(_stmt, mysql_conn, False)
            PBAR.Properties.Maximum = _dt.Rows.Count
            ' One extra row for the header, e.g. 4 results give 5 rows.
            FLX_LISTER.Rows.Count = _dt.Rows.Count + 1
            If _dt.Rows.Count > 0 Then
                With FLX_LISTER
                    .BeginUpdate()
                    For Each _dtr As DataRow In _dt.Rows
                        _row += 1
                        ' Column 0 shows number and department on two lines; column 1 keeps the
                        ' bare number that Enter loads.
                        .Item(_row, 0) = _dtr.Item("wo_no") & vbNewLine & _dtr.Item("dep_name")
                        .Item(_row, 1) = _dtr.Item("wo_no")
                        .AutoSizeRow(_row)
                        PBAR.PerformStep()
                        ' Lets the progress bar repaint during the fill loop.
                        Application.DoEvents()
                    Next
                    .EndUpdate()
                End With
                ' Leaves no data row selected, so Enter loads the typed text until the user picks
                ' an entry.
                FLX_LISTER.Row = 0
                ShowWOList(True)
            Else
                ShowWOList(False)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SearchWO]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The bar is reset whether the search succeeds or fails.
            PBAR.EditValue = 0
            If Not IsNothing(_dt) Then
                _dt.Dispose()
            End If
        End Try
    End Sub

    Private Sub TXT_ORDERNO_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_ORDERNO.KeyDown
        If e.Shift = False And e.Control = False And e.Alt = False Then
            If FLX_LISTER.Rows.Count > 1 Then
                Select Case e.KeyCode
                    Case Keys.Up
                        ' Up stops at row 1, so the header row can't be selected again.
                        If FLX_LISTER.Row > 1 And FLX_LISTER.Row <= FLX_LISTER.Rows.Count - 1 Then
                            e.Handled = True
                            With FLX_LISTER
                                .Row -= 1
                            End With
                        End If
                    Case Keys.Down
                        If FLX_LISTER.Row < FLX_LISTER.Rows.Count - 1 Then
                            e.Handled = True
                            With FLX_LISTER
                                .Row += 1
                            End With
                        End If
                    Case Keys.Enter
                        ' Row 0 means nothing picked, so the trimmed typed text is used.
                        LoadWOData(If(FLX_LISTER.Row > 0, FLX_LISTER.GetDataDisplay(FLX_LISTER.Row, 1), TXT_ORDERNO.Text.Trim))
                    Case Else
                        ' Any other key hides the list; TextChanged then searches again and
                        ' reopens it if anything matches.
                        ShowWOList(False)
                End Select
            Else
                Select Case e.KeyCode
                    ' Without a list, Enter moves on to the client box.
                    Case Keys.Enter
                        CMB_CLIENTS.Select()
                        CMB_CLIENTS.Focus()
                End Select
            End If
        End If

    End Sub

    Private Sub TXT_ORDERNO_Leave(sender As Object, e As EventArgs) Handles TXT_ORDERNO.Leave
        ShowWOList(False)
    End Sub

    Private Sub TXT_ORDERNO_TextChanged(sender As Object, e As EventArgs) Handles TXT_ORDERNO.TextChanged
        ' Runs a database query on every change of the text.
        SearchWO(TXT_ORDERNO.Text)
    End Sub
#End Region


End Class
