' Shows the rows of a caller-supplied sqlCursor in a read-only grid, lets the user jump to a row
' by typing the start of the sort column's value, and returns either one 1-based row number
' (nRetValue, with oCursor moved to it) or, when the first data column is named "X", the 1-based
' numbers of all checked rows (aRetList). The caller must set oCursor, nOrder, the size and
' caption fields, and any hidden-column, default-value or pre-check inputs before the form loads,
' because the Load handler calls LoadDetail and LoadDetail reads them once. LoadDetail binds one
' DataView to the grid through the BindingSource x. It keeps a second view over the same table for
' prefix filtering. Key presses build the search text in Label1 for FindValue, and header clicks
' change the sort column. Enter, double-click or Escape end the session, while RecSelected and
' TotRec keep the count label current.
Imports System.ComponentModel

Public Class NewSearchGrid
    ''' <summary>
    ''' oCursor is the caller's data source; LoadDetail copies it to oCursor1 and builds both views
    ''' and the BindingSource x over oCursor.DataTable.
    ''' </summary>
    Public oCursor As sqlCursor, oCursor1 As sqlCursor, myDS As DataSet = New DataSet, Dt As DataTable = New DataTable, _
           dView As DataView, dView2 As DataView, x As BindingSource = New BindingSource
    ''' <summary>
    ''' nRetValue is the 1-based grid row chosen in single-selection mode and 0 after Escape;
    ''' aRetList holds the 1-based numbers of checked rows in multi-selection mode and is cleared
    ''' before each fill.
    ''' </summary>
    Public nRetValue As Integer, nPrevRec As Integer, aRetList As New ArrayList
    ''' <summary>
    ''' nOrder is the 1-based key column, so nOrder - 1 indexes ColName and ColType; cDefValue is a
    ''' search value that FindValue uses once and then blanks.
    ''' </summary>
    Public nOrder As Integer, nOrgOrder As Integer, xWidth As Integer, xHeight As Integer, _
           cDefValue As String
    ''' <summary>
    ''' Set only when LoadDetail searches for cDefValue, so that FindValue clears the search label
    ''' afterwards and typing starts fresh.
    ''' </summary>
    Private lOnLine As Boolean = False
    ''' <summary>
    ''' xHidecol holds 1-based column numbers to hide, counted in the grid's original column order,
    ''' including X.
    ''' </summary>
    Public xHidecol As New ArrayList, xCaption As String
    ''' <summary>
    ''' Filled in LoadDetail with each cursor column name in brackets, in cursor column order.
    ''' </summary>
    Public aCol As New ArrayList
    ''' <summary>
    ''' aChkList holds comma-separated 1-based row numbers between a leading and a trailing
    ''' character, e.g. "(2,5)" pre-checks grid rows 1 and 4; lMultiSelection is set by LoadDetail
    ''' when the first column is named "X".
    ''' </summary>
    Public nColIndex As Integer, cFields As String, lReadOnly As Boolean = False, aChkList As String = "", lMultiSelection As Boolean = False
    ''' <summary>
    ''' Each ContentAlignment value is a single bit, so each mask ORs the three values of one column
    ''' or row of the alignment grid; the align helpers test membership with And, e.g. MiddleRight
    ''' And anyRight is nonzero.
    ''' </summary>
    Public Shared anyRight As ContentAlignment = ContentAlignment.TopRight Or ContentAlignment.MiddleRight Or ContentAlignment.BottomRight, anyTop As ContentAlignment = ContentAlignment.TopLeft Or ContentAlignment.TopCenter Or ContentAlignment.TopRight, _
                   anyBottom As ContentAlignment = ContentAlignment.BottomLeft Or ContentAlignment.BottomCenter Or ContentAlignment.BottomRight, _
                   anyCenter As ContentAlignment = ContentAlignment.TopCenter Or ContentAlignment.MiddleCenter Or ContentAlignment.BottomCenter, anyMiddle As ContentAlignment = ContentAlignment.MiddleLeft Or ContentAlignment.MiddleCenter Or ContentAlignment.MiddleRight

    Private Sub NewSearchGrid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataGrid1.RowHeadersVisible = False
        LoadDetail()
    End Sub
    Public Sub LoadDetail()
        Dim oDa As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter, oDc As DataColumn = New DataColumn
        ErrorProvider1.SetIconAlignment(Label2, ErrorIconAlignment.MiddleRight)

        DataGrid1.SelectionMode = DataGridViewSelectionMode.CellSelect

        oCursor1 = oCursor
        Me.Text = xCaption
        Me.Width = xWidth
        Me.Height = xHeight
        ' Centering comes after the size is set, so the final size is the one that gets centred.
        Me.CenterToParent()

        nPrevRec = 0


        With DataGrid1
            .BackgroundColor = Color.Lavender
            .BorderStyle = BorderStyle.None
            .Width = Me.Width
            ' The grid takes the full form width and leaves 80 pixels of the form height free for
            ' the other controls.
            .Height = xHeight - 80
            .ReadOnly = True
            ' FontStyle.Regular is zero, so this is plain bold; cell text gets its own 10-point
            ' regular font per column below.
            .Font = New Font("Microsoft Sans Serif", 9, FontStyle.Bold Or FontStyle.Regular, GraphicsUnit.Point)
        End With

        ' OriginalRows shows each row's original version, so rows added and not yet accepted are
        ' left out and edited rows show their old values.
        dView = New DataView(oCursor.DataTable, "", "", DataViewRowState.OriginalRows)
        ' FindValue filters this second view, so the rows shown through dView stay unfiltered.
        dView2 = New DataView(oCursor.DataTable, "", "", DataViewRowState.OriginalRows)
        dView.AllowDelete = False
        dView.AllowEdit = False
        dView.AllowNew = True
        ' Both views start sorted on the nOrder column; nOrder must be at least 1, or ColName
        ' receives -1.
        dView.Sort = oCursor.ColName(nOrder - 1)

        dView2.AllowDelete = False
        dView2.AllowEdit = False
        dView2.AllowNew = True
        dView2.Sort = oCursor.ColName(nOrder - 1)

        cFields = oCursor.ColName(nOrder - 1)

        ' Binding through x lets FindValue position the grid and the header-click handler re-sort
        ' it via the BindingSource.
        x.DataSource = dView
        DataGrid1.DataSource = x

        ' Grid columns line up by index with cursor columns here, because the X column has not
        ' been removed yet.
        For i As Integer = 0 To oCursor.ColCount - 1
            If i = 0 Then
                If Alltrim(DataGrid1.Columns(i).Name) = "X" Then
                    lMultiSelection = True
                End If
            End If
            DataGrid1.Columns(i).DefaultCellStyle.Font = New Font("Microsoft Sans Serif", 10, FontStyle.Regular, GraphicsUnit.Point)

            ' Width is ColumnWidth times 10 pixels, e.g. 12 gives 120; a product of 65536 or more,
            ' e.g. 7000 gives 70000, falls back to 50.
            If oCursor.ColumnWidth(i) * 10 >= 65536 Then
                DataGrid1.Columns(i).Width = 50
            Else
                DataGrid1.Columns(i).Width = oCursor.ColumnWidth(i) * 10
            End If
            ' A column that ends up 5 pixels wide is widened to 50.
            If DataGrid1.Columns(i).Width = 5 Then
                DataGrid1.Columns(i).Width = 50
            End If

            aCol.Insert(i, "[" & oCursor.ColName(i) & "]")
            oDc = dView.Table.Columns(i)
        Next

        Dim arr As Array = xHidecol.ToArray
        ' Entries are 1-based, hence the - 1; this runs before X is removed, so the numbers count
        ' X as column 1.
        For i As Integer = LBound(arr) To UBound(arr)
            DataGrid1.Columns.Item(arr(i) - 1).Visible = False
        Next

        ' In multi-selection mode the X column is replaced by a checkbox column, and the return
        ' list is reset.
        If lMultiSelection Then
            aRetList.Clear()
            DataGrid1.Columns.Remove("X")
            Dim oChk As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
            oChk.Name = "CheckBox"
            oChk.HeaderText = ""
            oChk.DataPropertyName = "CheckBox"
            oChk.Width = 30

            If lReadOnly Then
                oChk.ReadOnly = True
            Else
                oChk.ReadOnly = False
            End If

            DataGrid1.Columns.Add(oChk)

            ' The checkbox column is appended at the end of Columns but shown first, so data
            ' columns keep indexes 0 to n-2; the header-click handler depends on this.
            DataGrid1.Columns("CheckBox").DisplayIndex = 0

            ' Here 0 is taken as unset and moved to 1.
            If nColIndex = 0 Then
                nColIndex = 1
            End If


            ' When the data has a Boolean column, rows whose value equals "True" start checked and
            ' pink.
            If DataGrid1.Columns.Contains("Boolean") Then
                For i As Integer = 0 To DataGrid1.RowCount - 1
                    If DataGrid1.Item("Boolean", i).Value = "True" Then
                        DataGrid1.Item("CheckBox", i).Value = True
                        DataGrid1.Rows(i).DefaultCellStyle.BackColor = Color.LightPink
                    Else
                        DataGrid1.Item("CheckBox", i).Value = False
                    End If
                Next
            End If
            ' The first and last characters are stripped and the rest is split on commas; each
            ' number n checks grid row n - 1, e.g. "[1,3]" checks rows 0 and 2. The string is
            ' re-split for every row.
            If aChkList <> "" Then
                Dim nTemp As Double
                For i As Integer = 0 To DataGrid1.RowCount - 1
                    For j As Integer = 0 To aChkList.Substring(1, aChkList.Length - 2).Split(",").Length - 1
                        nTemp = aChkList.Substring(1, aChkList.Length - 2).Split(",")(j)
                        If i = nTemp - 1 Then
                            DataGrid1.Item("CheckBox", i).Value = True
                            DataGrid1.Rows(i).DefaultCellStyle.BackColor = Color.LightPink
                        End If
                    Next
                Next
            End If
        End If

        DataGrid1.Focus()
        ' AutoResizeColumns then sizes the columns to their content.
        DataGrid1.AutoResizeColumns()
        oDa.Dispose()

        ' Unless Empty reports cDefValue as empty, the grid is positioned on it at once; lOnLine
        ' makes FindValue clear the label after this first search.
        If Not Empty(cDefValue, "C") Then
            lOnLine = True
            FindValue()
        End If
        ' TotRec runs last, so the label starts with the total row count; in multi-selection mode
        ' it changes to the selected count once RecSelected runs.
        TotRec()
    End Sub

    Private Sub DataGrid1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid1.CellClick
        If lMultiSelection Then
            ' A blank value counts as unchecked, so the first click checks the row; after that
            ' each click toggles the value and switches the row colour between pink and white.
            If Alltrim(DataGrid1.CurrentRow.Cells("CheckBox").Value) = "" Then
                DataGrid1.CurrentRow.Cells("CheckBox").Value = True
                DataGrid1.CurrentRow.DefaultCellStyle.BackColor = Color.LightPink
            Else
                If Not DataGrid1.CurrentRow.Cells("CheckBox").Value Then
                    DataGrid1.CurrentRow.Cells("CheckBox").Value = True
                    DataGrid1.CurrentRow.DefaultCellStyle.BackColor = Color.LightPink
                ElseIf DataGrid1.CurrentRow.Cells("CheckBox").Value Then
                    DataGrid1.CurrentRow.Cells("CheckBox").Value = False
                    DataGrid1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                End If
            End If
        End If
    End Sub

    Private Sub DataGrid1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid1.CellDoubleClick
    End Sub

    Private Sub DataGrid1_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGrid1.CellPainting
    End Sub

    Private Sub DataGrid1_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGrid1.ColumnHeaderMouseClick
        ' e.ColumnIndex indexes Columns, not display order. With X removed, grid column k is
        ' cursor column k + 1, e.g. clicking grid column 0 sorts on cursor column 1 and sets
        ' nOrder to 2; clicks on the checkbox column are ignored.
        Dim nCol As Integer = e.ColumnIndex
        If lMultiSelection Then
            If DataGrid1.Columns(e.ColumnIndex).Name = "CheckBox" Then Return
            nCol += 1
        End If
        ' Only the displayed view is re-sorted; the search text is cleared because it was typed
        ' for the previous key column.
        x.Sort = oCursor.ColName(nCol)
        cFields = oCursor.ColName(nCol)
        nOrder = nCol + 1
        oCursor.OrderBy = nOrder
        Label1.Text = ""
    End Sub

    ''' <summary>
    ''' Collects the same result as Enter but hides the form, whereas Enter and Escape dispose it.
    ''' </summary>
    Private Sub DataGrid1_DoubleClick1(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.DoubleClick
        Dim j As Integer = 0
        aRetList.Clear()
        If lMultiSelection Then
            For j = 0 To DataGrid1.Rows.Count - 1
                If DataGrid1.Item("CheckBox", j).Value Then
                    aRetList.Add(j + 1)
                End If
            Next
        Else
            ' The 1-based current grid row goes to oCursor.MoveTo, so the grid's current sort
            ' order decides which record that is.
            nRetValue = DataGrid1.CurrentCell.RowIndex + 1
            oCursor.MoveTo(nRetValue)
        End If

        Me.Hide()
    End Sub

    Private Sub DataGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGrid1.KeyDown
        Dim i As Integer, nRow As Integer, j As Integer

        If lMultiSelection Then
            ' Ctrl+A checks and Ctrl+U unchecks every row; row colours and the count label are
            ' left as they were.
            If e.KeyCode = Keys.A And (e.Modifiers = Keys.Control) Then
                For i = 0 To DataGrid1.RowCount - 1
                    DataGrid1.Item("CheckBox", i).Value = True
                Next
            ElseIf e.KeyCode = Keys.U And _
                            (e.Modifiers = Keys.Control) Then
                For i = 0 To DataGrid1.RowCount - 1
                    DataGrid1.Item("CheckBox", i).Value = False
                Next
            End If

        End If

        nRow = DataGrid1.CurrentCell.RowIndex
        ' Enter collects the checked rows or the current row, then disposes the form.
        If e.KeyCode = Keys.Enter Then
            e.Handled = False
            aRetList.Clear()
            If lMultiSelection Then
                For j = 0 To DataGrid1.Rows.Count - 1
                    If DataGrid1.Item("CheckBox", j).Value Then
                        aRetList.Add(j + 1)
                    End If
                Next
            Else
                If Not IsDBNull(DataGrid1.CurrentCell.RowIndex) Then
                    nRetValue = DataGrid1.CurrentCell.RowIndex + 1
                    oCursor.MoveTo(nRetValue)
                End If
            End If
            MyBase.Dispose()
        End If
    End Sub

    Private Sub DataGrid1_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGrid1.KeyPress
        Dim lFound As Boolean, nRow As Integer

        lFound = False

        Dim oRow As DataGridViewRow = New DataGridViewRow

        ' Space toggles the current row as a click does and refreshes the count; in
        ' single-selection mode a space falls through to the search text instead.
        If Asc(e.KeyChar) = 32 And lMultiSelection Then
            If Alltrim(DataGrid1.CurrentRow.Cells("CheckBox").Value) = "" Then
                DataGrid1.CurrentRow.Cells("CheckBox").Value = True
                DataGrid1.CurrentRow.DefaultCellStyle.BackColor = Color.LightPink
            Else
                If Not DataGrid1.CurrentRow.Cells("CheckBox").Value Then
                    DataGrid1.CurrentRow.Cells("CheckBox").Value = True
                    DataGrid1.CurrentRow.DefaultCellStyle.BackColor = Color.LightPink
                ElseIf DataGrid1.CurrentRow.Cells("CheckBox").Value Then
                    DataGrid1.CurrentRow.Cells("CheckBox").Value = False
                    DataGrid1.CurrentRow.DefaultCellStyle.BackColor = Color.White
                End If
            End If
            RecSelected()
        ElseIf Asc(e.KeyChar) = 27 Then
            nRetValue = 0
            MyBase.Dispose()
        Else
            ' Backspace drops the last search character, the three rejected characters only show a
            ' message, and any other key is appended in upper case; FindValue runs after each of
            ' these cases.
            If Asc(e.KeyChar) = 8 Then
                If Len(Label1.Text) > 0 Then Label1.Text = UCase(Strings.Left(Label1.Text, Len(Label1.Text) - 1))
            ElseIf e.KeyChar = "-" Or e.KeyChar = "[" Or e.KeyChar = "]" Then
                MsgBox("'" & e.KeyChar & "' Is Reserved Keyword Do Not Use It", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
            Else
                Label1.Text = UCase(LTrim(Label1.Text))
                Label1.Text += UCase(e.KeyChar)
                cFields = Label1.Text
            End If
            FindValue()
        End If
    End Sub

    ''' <summary>
    ''' A pending cDefValue is copied into Label1 and blanked, so it applies only once; otherwise v
    ''' starts as the cursor's current key value.
    ''' </summary>
    Private Sub FindValue()
        Dim v As Object
        If Alltrim(cDefValue) <> "" Then
            v = Alltrim(cDefValue)
            cDefValue = ""
            Label1.Text = CStr(v)
        Else
            v = oCursor(nOrder - 1)
        End If

        ' String keys are searched with a LIKE prefix filter on dView2; other keys are matched
        ' exactly on Val of the text.
        If oCursor.ColType(nOrder - 1) = "System.String" Then
            If Alltrim(Label1.Text) <> "" Then
                ' Quotes are doubled and typed asterisks are put in brackets so they match
                ' literally, e.g. O'B* on column NAME gives NAME like 'O''B[*]%'.
                Dim xFilter As Object = oCursor.ColName(nOrder - 1) & " like '" & Replace(Label1.Text, "'", "''") & "%'"
                dView2.RowFilter = Replace(xFilter, "*", "[*]")

                ' The jump happens only for a table named _XXXX: the first row of dView2 that
                ' passes the filter supplies the key value, and x.Find locates that value in the
                ' displayed view.
                If Alltrim(dView2.Table.TableName) = "_XXXX" Then
                    If dView2.Count > 0 Then
                        v = dView2(0).Item(nOrder - 1)
                        x.Position = x.Find(oCursor.ColName(nOrder - 1), v)
                    Else
                        ' When nothing matches, SetError gets an empty message, which clears any
                        ' error icon beside Label2; the position stays where it was.
                        ErrorProvider1.SetError(Label2, "")
                    End If
                End If
            End If
        Else
            ' Val reads the leading number of the text, e.g. "12A" gives 12, and an empty label
            ' gives 0.
            x.Position = x.Find(oCursor.ColName(nOrder - 1), Val(Label1.Text))
        End If
        DataGrid1.Select()
        DataGrid1.Focus()
        If lOnLine Then
            Label1.Text = ""
            lOnLine = False
        End If
    End Sub

    Private Sub NewSearchGrid_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Only the width follows the form; the grid height keeps the value set in LoadDetail.
        DataGrid1.Width = Me.Width
    End Sub

    ''' <summary>
    ''' Draws image slice index (1-based, one obj.Width wide) into r, stretched; index 1 gives
    ''' sourceX 0. All margins are zero, so corner and edge pieces have no size and the middle or
    ''' filler piece does the visible drawing; the branch depends on whether r is taller than the
    ''' image and wider than the slice.
    ''' </summary>
    Private Sub TekenAchtergrond(ByVal g As Graphics, ByVal obj As Image, ByVal r As Rectangle, ByVal index As Integer)
        If obj Is Nothing Then
            Return
        End If

        'Constants
        Dim width As Integer = obj.Width
        Dim margins As Rectangle = Rectangle.FromLTRB(0, 0, 0, 0)
        Dim source As Rectangle
        Dim dest As Rectangle

        'Variables
        Dim sourceX As Integer = ((index - 1) * width)
        Dim sourceY As Integer = 0
        Dim destX As Integer = r.Left
        Dim destY As Integer = r.Top

        If r.Height > obj.Height AndAlso Not r.Width > width Then
            'Is the destination taller than the sourceimage and is the width smaller or equal?

            'Draw the top region
            source = New Rectangle(sourceX, sourceY, width, margins.Top)
            dest = New Rectangle(destX, destY, r.Width, margins.Top)
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

            'Draw the middle region
            source = New Rectangle(sourceX, sourceY + margins.Top, width, obj.Height - (margins.Top - margins.Bottom))
            dest = New Rectangle(destX, destY + margins.Top, r.Width, r.Height - (margins.Top - margins.Bottom))
            ' With no top or bottom margin the source loses one pixel row, e.g. a 20-pixel-high
            ' image samples rows 0 to 18 over r.Height.
            If (margins.Top + margins.Bottom) = 0 Then
                source.Height -= 1
            End If
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

            'Draw the bottom region
            source = New Rectangle(sourceX, sourceY + (obj.Height - margins.Bottom), width, margins.Bottom)
            dest = New Rectangle(destX, destY + (r.Height - margins.Bottom), r.Width, margins.Bottom)
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

        ElseIf r.Height <= obj.Height AndAlso r.Width > width Then
            'Draw the left region
            source = New Rectangle(sourceX, sourceY, margins.Left, obj.Height)
            dest = New Rectangle(destX, destY, margins.Left, r.Height)
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

            'Draw the middle region
            source = New Rectangle(sourceX + margins.Left, sourceY, width - (margins.Left - margins.Right), obj.Height)
            dest = New Rectangle(destX + margins.Left, destY, r.Width - (margins.Left - margins.Right), r.Height)
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

            'Draw the right region
            source = New Rectangle(sourceX + (width - margins.Right), sourceY, margins.Right, obj.Height)
            dest = New Rectangle(destX + (r.Width - margins.Right), destY, margins.Right, r.Height)
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

        ElseIf r.Height <= obj.Height AndAlso Not r.Width > width Then
            ' When r fits inside the image both ways, the whole slice minus its last pixel row is
            ' scaled into r.
            source = New Rectangle(((index - 1) * width), 0, width, (obj.Height - 1))
            g.DrawImage(obj, New Rectangle(destX, destY, r.Width, r.Height), source, GraphicsUnit.Pixel)

        ElseIf r.Height > obj.Height AndAlso r.Width > width Then
            'Constant width version
            'Draw topleft corner
            source = New Rectangle(sourceX, sourceY, margins.Left, margins.Top)
            dest = New Rectangle(destX, destY, margins.Left, margins.Top)
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

            'Draw bottomleft corner
            source = New Rectangle(sourceX, sourceY + (obj.Height - margins.Bottom), margins.Left, margins.Bottom)
            dest = New Rectangle(destX, destY + (r.Height - margins.Bottom), margins.Left, margins.Bottom)
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

            'Draw left stripe, right stripe will be drawn next
            source = New Rectangle(sourceX, sourceY + margins.Top, margins.Left, obj.Height - (margins.Top - margins.Bottom))
            dest = New Rectangle(destX, destY + margins.Top, margins.Left, r.Height - (margins.Top - margins.Bottom))
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

            'Draws the topstripe, bottom stripe will be drawn next
            source = New Rectangle(sourceX + margins.Left, sourceY, width - (margins.Left - margins.Right), margins.Top)
            dest = New Rectangle(destX + margins.Left, destY, r.Width - (margins.Left - margins.Right), margins.Top)
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

            'Draw topright corner
            source = New Rectangle(sourceX + (width - margins.Right), sourceY, margins.Right, margins.Top)
            dest = New Rectangle(destX + (r.Width - margins.Right), destY, margins.Right, margins.Top)
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

            'Draw the righstripe
            source = New Rectangle(sourceX + (width - margins.Right), sourceY + margins.Top, margins.Right, obj.Height - (margins.Top - margins.Bottom))
            dest = New Rectangle(destX + (r.Width - margins.Right), destY + margins.Top, margins.Right, r.Height - (margins.Top - margins.Bottom))
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

            'Draw the bottomright corner
            source = New Rectangle(sourceX + (width - margins.Right), sourceY + (obj.Height - margins.Bottom), margins.Right, margins.Bottom)
            dest = New Rectangle(destX + (r.Width - margins.Right), destY + (r.Height - margins.Bottom), margins.Right, margins.Bottom)
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

            'Draw the bottomstripe
            source = New Rectangle(sourceX + margins.Left, sourceY + (obj.Height - margins.Bottom), width - (margins.Left - margins.Right), margins.Bottom)
            dest = New Rectangle(destX + margins.Left, destY + (r.Height - margins.Bottom), r.Width - (margins.Left - margins.Right), margins.Bottom)
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

            'Draw the filler
            source = New Rectangle(sourceX + margins.Left, sourceY + margins.Top, width - (margins.Left - margins.Right), obj.Height - (margins.Top - margins.Bottom))
            dest = New Rectangle(destX + margins.Left, destY + margins.Top, r.Width - (margins.Left - margins.Right), r.Height - (margins.Top - margins.Bottom))
            g.DrawImage(obj, dest, source, GraphicsUnit.Pixel)

        End If
    End Sub

    ''' <summary>
    ''' Rectangle is a structure passed ByVal, so only the returned copy changes. Left alignments
    ''' keep X. The / is floating division, and adding it to the Integer X rounds to even, e.g. X
    ''' 10, width 100, size 40, centred: 10 + 30.5 = 40.5 becomes 40; right-aligned gives 70.
    ''' </summary>
    Private Function HAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As ContentAlignment) As Rectangle
        If (align And NewSearchGrid.anyRight) <> 0 Then
            withinThis.X += withinThis.Width - alignThis.Width
        ElseIf (align And NewSearchGrid.anyCenter) <> 0 Then
            withinThis.X += (withinThis.Width - alignThis.Width + 1) / 2
        End If

        ' All other alignments are default.
        ' The width is also unimportant in this calculation.
        withinThis.Width = alignThis.Width

        Return withinThis
    End Function

    ''' <summary>
    ''' Bottom alignments add Height - alignThis.Height, e.g. height 50 and size 20 gives Y + 30;
    ''' middle alignments add (50 - 20 + 1) / 2 = 15.5, which with Y 0 rounds to 16.
    ''' </summary>
    Private Function VAlignWithin(ByVal alignThis As Size, ByVal withinThis As Rectangle, ByVal align As ContentAlignment) As Rectangle
        If (align And NewSearchGrid.anyBottom) <> 0 Then
            withinThis.Y += withinThis.Height - alignThis.Height
        ElseIf (align And NewSearchGrid.anyMiddle) <> 0 Then
            withinThis.Y += (withinThis.Height - alignThis.Height + 1) / 2
        End If

        ' All other alignments are default.
        ' The height is also unimportant in this calculation.
        withinThis.Height = alignThis.Height

        Return withinThis
    End Function

    Private Sub DataGrid1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseClick
        If lMultiSelection Then
            ' Dragging over several cells checks every row that holds a selected cell; this path
            ' only checks rows and never unchecks them.
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso DataGrid1.SelectedCells.Count > 1 Then
                Dim nCount As Integer, xLoc As Integer
                xLoc = 0
                For nCount = 0 To DataGrid1.SelectedCells.Count - 1
                    xLoc = DataGrid1.SelectedCells.Item(nCount).RowIndex
                    DataGrid1.Item("CheckBox", xLoc).Value = True
                    DataGrid1.Rows(xLoc).DefaultCellStyle.BackColor = Color.LightPink
                Next
            End If
            RecSelected()
        End If
    End Sub

    ''' <summary>
    ''' Counts rows whose checkbox is True and shows "checked / total", e.g. "3 / 10", or "0 / 10"
    ''' when none are checked; lsel stops the zero text from overwriting once a checked row has been
    ''' seen.
    ''' </summary>
    Private Sub RecSelected()
        Dim i As Int32, nCnt As Int32, nTot As Int32, lsel As Int32
        Label3.Visible = True
        Label3.Text = "Records Selected"
        nCnt = 0
        lsel = 0
        nTot = DataGrid1.RowCount()
        For i = 0 To DataGrid1.RowCount - 1
            If DataGrid1.Item("CheckBox", i).Value = True Then
                lblSelected.Text = nCnt + 1 & " / " & nTot
                nCnt = nCnt + 1
                lsel = 1
            End If
            If lsel = 0 Then lblSelected.Text = nCnt & " / " & nTot
        Next
    End Sub
    ''' <summary>
    ''' Shows the grid's row count under the Total Records caption; LoadDetail calls it as its last
    ''' step.
    ''' </summary>
    Private Sub TotRec()
        Dim j As Integer = 0
        Label3.Visible = True
        Label3.Text = "Total Records"
        j = DataGrid1.RowCount

        lblSelected.Text = j
    End Sub
End Class
