' Keeps a settings grid, where each row describes one report column, in step with a preview grid
' whose header row shows one caption per shown column. Edits in the settings grid add, remove,
' rename, resize or realign preview columns, and resizing or dragging in the preview writes width
' and position back. The two grids are linked only by caption text compared in upper case. Each
' settings row's ColumnNo holds the 1-based position of its caption in the preview, so
' SetColumnNumber must run after any add, remove or reorder to keep those numbers true.
Imports C1.Win.C1FlexGrid

Partial Public Class Designer
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Dispatches on the edited column. Caption edits are checked for duplicates and then pushed to
    ''' the preview. Width and alignment edits are copied to the matching preview columns. The two
    ''' suppress checks are kept mutually exclusive. ShowCol and Groups changes add or remove the
    ''' row in the preview or the group list.
    ''' </summary>
    Private Sub _flex_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _flex.AfterEdit
        With _flex
            If e.Col = FlxCols.ColumnText Then
                ' Compares against every other settings row, ignoring case and surrounding spaces,
                ' so "Qty" and " QTY" count as duplicates. Row 0 is the header row and is skipped.
                For J As Integer = 1 To .Rows.Count - 1
                    If J <> e.Row Then
                        If .Item(J, e.Col) <> "" Then
                            If .Item(e.Row, e.Col).ToString.ToUpper.Trim = .Item(J, e.Col).ToString.ToUpper.Trim Then
                                MessageBox.Show("Ambiguous Column Text detected. Refer another one.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                ' On a duplicate the row loses its preview column, its caption and
                                ' its ShowCol check. For example, ColumnNo 3 removes preview index
                                ' 2. The rows are then renumbered because the removal shifts later
                                ' preview columns left.
                                If .GetDataDisplay(e.Row, FlxCols.ColumnNo) <> "" Then
                                    flxPreview.Cols.Remove(CInt(.Item(e.Row, FlxCols.ColumnNo)) - 1)
                                    .Item(e.Row, FlxCols.ColumnNo) = ""
                                End If
                                .Item(e.Row, e.Col) = ""
                                .SetCellCheck(e.Row, FlxCols.ShowCol, CheckEnum.Unchecked)
                                Call SetColumnNumber()
                                .Col = e.Col
                                Exit Sub
                            End If
                        End If
                    End If
                Next

                'check preview 
                Try
                    ' Renames the row's existing preview header, found through its 1-based
                    ' ColumnNo, to the new caption in upper case. A row that was never added has
                    ' an empty ColumnNo and changes nothing here.
                    For J As Integer = 0 To flxPreview.Cols.Count - 1
                        If .GetDataDisplay(e.Row, FlxCols.ColumnNo) <> "" AndAlso .Item(e.Row, FlxCols.ColumnNo) = J + 1 Then
                            flxPreview.Item(0, J) = .Item(e.Row, FlxCols.ColumnText).ToString.ToUpper
                        End If
                    Next
                Catch ex As Exception
                    Exit Sub
                End Try
                ' Stores the caption upper-cased so later exact matches against preview headers,
                ' which are written in upper case, succeed.
                .Item(e.Row, FlxCols.ColumnText) = .Item(e.Row, FlxCols.ColumnText).ToString.ToUpper

                ' Clearing a caption unchecks ShowCol, Visible and Groups. A non-empty caption is
                ' shown at once, which appends a preview column unless one with that caption
                ' already exists.
                If .Item(e.Row, FlxCols.ColumnText) = "" Then
                    .SetCellCheck(e.Row, FlxCols.ShowCol, CheckEnum.Unchecked)
                    .SetCellCheck(e.Row, FlxCols.Visible, CheckEnum.Unchecked)
                    .SetCellCheck(e.Row, FlxCols.Groups, CheckEnum.Unchecked)
                Else
                    .SetCellCheck(e.Row, FlxCols.Visible, CheckEnum.Checked)
                    .SetCellCheck(e.Row, FlxCols.ShowCol, CheckEnum.Checked)
                    PerformShowCol(e.Row)
                End If

            ElseIf e.Col = FlxCols.ColWidth Then
                Try
                    'check preview
                    For K As Integer = 1 To .Rows.Count - 1
                        For J As Integer = 0 To flxPreview.Cols.Count - 1
                            If .Item(K, FlxCols.ColumnText) = flxPreview.Item(0, J) Then
                                flxPreview.Cols(J).Width = .Item(K, FlxCols.ColWidth)
                                Exit For
                            End If
                        Next
                    Next
                Catch ex As Exception
                    Exit Sub
                End Try
            ElseIf e.Col = FlxCols.AlignMent Then
                Try
                    'check preview
                    For K As Integer = 1 To .Rows.Count - 1
                        For J As Integer = 0 To flxPreview.Cols.Count - 1
                            If .Item(K, FlxCols.ColumnText) = flxPreview.Item(0, J) Then
                                'change column text alignment
                                Dim mText As String = .GetDataDisplay(K, FlxCols.AlignMent).ToUpper
                                Select Case mText
                                    Case "right".ToUpper
                                        CType(flxPreview.Cols(J), C1.Win.C1FlexGrid.RowCol).StyleFixedNew.TextAlign = TextAlignEnum.RightCenter
                                    Case "Center".ToUpper
                                        CType(flxPreview.Cols(J), C1.Win.C1FlexGrid.RowCol).StyleFixedNew.TextAlign = TextAlignEnum.CenterCenter
                                    Case Else
                                        CType(flxPreview.Cols(J), C1.Win.C1FlexGrid.RowCol).StyleFixedNew.TextAlign = TextAlignEnum.LeftCenter
                                End Select
                                Exit For
                            End If
                        Next
                    Next
                Catch ex As Exception
                    Exit Sub
                End Try
            ElseIf e.Col = FlxCols.supress1 Then
                ' Checking one suppress option clears the other. Unchecking leaves both off.
                If .GetCellCheck(e.Row, e.Col) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    .SetCellCheck(e.Row, FlxCols.supress2, CheckEnum.Unchecked)
                End If
            ElseIf e.Col = FlxCols.supress2 Then
                If .GetCellCheck(e.Row, e.Col) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    .SetCellCheck(e.Row, FlxCols.supress1, CheckEnum.Unchecked)
                End If
            ElseIf e.Col = FlxCols.Summary Then
            Else
                If e.Col = FlxCols.ShowCol Then
                    ' A shown column is printed, as when its caption is typed (Visible is not on the pad).
                    .SetCellCheck(e.Row, FlxCols.Visible, .GetCellCheck(e.Row, FlxCols.ShowCol))
                    Call PerformShowCol(e.Row)
                ElseIf e.Col = FlxCols.Groups Then
                    ' Checking Groups offers the row's caption in cmbGroup1, and unchecking
                    ' removes that caption from it.
                    If .GetCellCheck(e.Row, e.Col) = CheckEnum.Checked Then
                        cmbGroup1.Items.Add(.Item(e.Row, FlxCols.ColumnText))
                    Else
                        cmbGroup1.Items.Remove(.Item(e.Row, FlxCols.ColumnText))
                    End If
                End If
            End If
        End With


    End Sub


    ''' <summary>
    ''' Adds the row to the preview only when it has a formula or a field text. Otherwise ShowCol is
    ''' reset to "0" and the user is warned. Both accepted branches call AddColumnToPreview
    ''' identically, so the formula itself plays no part in the preview column.
    ''' </summary>
    Private Sub PerformShowCol(ByVal pRow As Integer)
        With _flex
            If .Item(pRow, FlxCols.Formula) <> "" Then
                AddColumnToPreview(pRow, FlxCols.ShowCol, .Item(pRow, FlxCols.ColumnText), CDbl(.Item(pRow, FlxCols.ColWidth)))

            ElseIf .Item(pRow, FlxCols.Formula) = "" And .Item(pRow, FlxCols.FieldText) <> "" Then
                AddColumnToPreview(pRow, FlxCols.ShowCol, .Item(pRow, FlxCols.ColumnText), CDbl(.Item(pRow, FlxCols.ColWidth)))

            Else
                .Item(pRow, FlxCols.ShowCol) = "0"
                MessageBox.Show("Invalid Expression Field. Please enter Formula for this field.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End With


    End Sub


    ''' <summary>
    ''' With ShowCol checked, appends a preview column at the right end, with width, header
    ''' alignment and upper-cased caption, unless that caption is already present. With ShowCol
    ''' unchecked, it clears ColumnNo and removes the caption's column. Other mCol values do
    ''' nothing. It returns False only for an empty caption; errors are reported through Exceptions
    ''' and still return True.
    ''' </summary>
    Private Function AddColumnToPreview(ByVal mRow As Integer, ByVal mCol As Integer, ByVal mCaption As String, ByVal mWidth As Double) As Boolean
        AddColumnToPreview = True
        Try
            With _flex
                If mCol = FlxCols.ShowCol Then
                    If .Item(mRow, FlxCols.ColumnText) = "" Then
                        .SetCellCheck(mRow, FlxCols.ShowCol, CheckEnum.Unchecked)
                        MsgBox("Invalid Column Text reference.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        AddColumnToPreview = False
                    End If
                    If AddColumnToPreview Then
                        If .GetCellCheck(mRow, mCol) = CheckEnum.Checked Then
                            If SearchColumnExisted(mCaption) = False Then
                                ' Growing Cols.Count by one makes the new column the last index,
                                ' Count - 1, which the following lines size, align and caption.
                                flxPreview.Cols.Count += 1
                                ' CInt rounds to the nearest integer, with halves going to the
                                ' even value, so 80.6 becomes 81 and 80.5 becomes 80.
                                flxPreview.Cols(flxPreview.Cols.Count - 1).Width = CInt(mWidth)
                                'change column text alignment
                                Dim mText As String = .GetDataDisplay(mRow, FlxCols.AlignMent).ToUpper
                                Select Case mText
                                    Case "right".ToUpper
                                        CType(flxPreview.Cols(flxPreview.Cols.Count - 1), C1.Win.C1FlexGrid.RowCol).StyleFixedNew.TextAlign = TextAlignEnum.RightCenter
                                    Case "Center".ToUpper
                                        CType(flxPreview.Cols(flxPreview.Cols.Count - 1), C1.Win.C1FlexGrid.RowCol).StyleFixedNew.TextAlign = TextAlignEnum.CenterCenter
                                    Case Else
                                        CType(flxPreview.Cols(flxPreview.Cols.Count - 1), C1.Win.C1FlexGrid.RowCol).StyleFixedNew.TextAlign = TextAlignEnum.LeftCenter
                                End Select
                                flxPreview.Item(0, flxPreview.Cols.Count - 1) = mCaption.ToUpper
                                Call SetColumnNumber()
                            End If
                        Else
                            ' Clears ColumnNo first, because SetColumnNumber only writes numbers
                            ' for captions it still finds in the preview and would otherwise leave
                            ' the old value.
                            .Item(mRow, FlxCols.ColumnNo) = ""
                            Call RemovePreviewHead(mCaption)
                            Call SetColumnNumber()
                        End If
                    End If
                End If
            End With


        Catch ex As Exception
            Call Exceptions(ex.Message, "AddColumnToPreview")
        End Try

    End Function

    ''' <summary>
    ''' Searches the preview header row ignoring case. If an error stops the scan, the function
    ''' exits with its default result of False.
    ''' </summary>
    Private Function SearchColumnExisted(ByVal mCaption As String) As Boolean
        Dim mStatus As Boolean = False
        Try
            For J As Integer = 0 To flxPreview.Cols.Count - 1
                If flxPreview.Item(0, J).ToString.ToUpper = mCaption.ToUpper Then
                    mStatus = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Exit Function
        End Try
        Return mStatus
    End Function

    ''' <summary>
    ''' For each preview column J and each settings row whose caption equals that header ignoring
    ''' case, writes J + 1 into ColumnNo. Rows whose caption is absent keep their old value. For
    ''' example, headers "QTY","PRICE" give the PRICE row ColumnNo 2.
    ''' </summary>
    Private Sub SetColumnNumber()
        With _flex
            For J As Integer = 0 To flxPreview.Cols.Count - 1
                For K As Integer = 1 To .Rows.Count - 1
                    If IsNothing(.Item(K, FlxCols.ColumnText)) = False Then
                        If flxPreview.Item(0, J).ToString.ToUpper = .Item(K, FlxCols.ColumnText).ToString.ToUpper Then
                            .Item(K, FlxCols.ColumnNo) = J + 1
                        End If
                    End If
                Next
            Next
        End With

    End Sub


    ''' <summary>
    ''' Removes only the first matching header. Exiting the loop at once also avoids walking indexes
    ''' that the removal has shifted.
    ''' </summary>
    Private Sub RemovePreviewHead(ByVal mCaption As String)
        Try
            With flxPreview
                For J As Integer = 0 To .Cols.Count - 1
                    If .Item(0, J).ToString.ToUpper = mCaption.ToUpper Then
                        .Cols.Remove(J)
                        Exit For
                    End If
                Next
            End With

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Dragging reorders preview columns, so every ColumnNo is rebuilt from the new header order.
    ''' </summary>
    Private Sub flxPreview_AfterDragColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles flxPreview.AfterDragColumn
        Dim mText As String = flxPreview.Item(0, e.Col)
        Call SetColumnNumber()
    End Sub

    ''' <summary>
    ''' Sends a width change back to the settings grid, using the resized column's header to find
    ''' the row.
    ''' </summary>
    Private Sub flxPreview_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxPreview.AfterResizeColumn
        Call SetColumnWidth(e.Col, flxPreview.Item(0, e.Col))
    End Sub


    Private Sub SetColumnWidth(ByVal mCol As Integer, ByVal mCaption As String)
        Try
            With _flex
                For K As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(K, FlxCols.ColumnText) <> "" Then
                        If flxPreview.GetDataDisplay(0, mCol).ToUpper = .GetDataDisplay(K, FlxCols.ColumnText).ToUpper Then
                            ' Only the first row whose caption matches receives the new width.
                            .Item(K, FlxCols.ColWidth) = flxPreview.Cols(mCol).Width
                            Exit For
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Every cell except the caption is locked while the caption is empty. Formula and ContSum are
    ''' editable only when InsertPress is "YES". FieldText is locked while InsertPress is Nothing.
    ''' Groups is editable only while ShowCol is checked. Other columns stay editable.
    ''' </summary>
    Private Sub _flex_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles _flex.BeforeEdit
        If e.Col = FlxCols.ColumnText Then
        Else
            With _flex
                If .GetDataDisplay(e.Row, FlxCols.ColumnText) = "" Then
                    e.Cancel = True
                Else
                    Select Case e.Col
                        Case FlxCols.Formula
                            If .Item(e.Row, FlxCols.InsertPress) = "YES" Then
                                e.Cancel = False
                            Else
                                e.Cancel = True
                            End If
                        Case FlxCols.FieldText
                            If .Item(e.Row, FlxCols.InsertPress) Is Nothing Then
                                e.Cancel = True
                            End If
                        Case FlxCols.Groups
                            If .GetCellCheck(e.Row, FlxCols.ShowCol) = CheckEnum.Unchecked Then
                                e.Cancel = True
                            End If
                        Case FlxCols.ContSum
                            If .Item(e.Row, FlxCols.InsertPress) = "YES" Then
                                e.Cancel = False
                            Else
                                e.Cancel = True
                            End If
                    End Select
                End If
            End With

        End If
    End Sub

End Class
