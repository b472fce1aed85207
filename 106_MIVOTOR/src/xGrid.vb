''' <summary>
''' A user control that wraps a DataGridView (oGrid) with a parallel footer grid (oFooter) and an
''' overlay text box (TextBox1) for keyed entry. AddColumn adds matching columns to both grids and
''' records each column's format, type code ("C", "N", "D" or "L"), read-only flag, header text and
''' index in aColumn. Later handlers look up aColumn by grid column index, so columns are expected
''' to be added only through AddColumn and in display order. Typed characters are filtered by type
''' code, committed cells are reformatted by SetFormat using the shared nColIndex and nRowIndex, and
''' cursor movement is driven by queued SendKeys keystrokes. Inner grid events are re-raised as
''' x-prefixed events for the host form.
''' </summary>
Public Class xGrid
    ''' <summary>
    ''' Shared by every data column, the footer columns and the column headers.
    ''' </summary>
    Dim cFont As New Font("Verdana", 7.5, FontStyle.Regular, GraphicsUnit.Point)
    ''' <summary>
    ''' One entry per AddColumn call, holding {format, type code, read-only flag as "True"/"False",
    ''' header text, index as text}, so the numeric and Boolean values are stored as strings.
    ''' </summary>
    Dim aColumn()() As String
    ''' <summary>
    ''' Running count of added columns, kept as text and converted to a number wherever it is used;
    ''' it is the aColumn slot for the next column.
    ''' </summary>
    Dim nCounter As String
    Public lRetValue As Boolean = True
    ''' <summary>
    ''' Position of the cell being validated or keyed; set by CellValidating and KeyDown, then read
    ''' by SetFormat and the TextBox1 handlers.
    ''' </summary>
    Public nColIndex, nRowIndex As Integer

    ''' <summary>
    ''' Host forms subscribe to these x-prefixed events, which pass the inner grid's sender and
    ''' arguments unchanged.
    ''' </summary>
    Public Event xCellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Public Event xKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    Public Event xCellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs)
    Public Event xRowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Public Event xRowValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    Public Event xRowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs)

    ''' <summary>
    ''' nColWidth is scaled by 10 into pixels, so a width of 12 gives 120 pixels in both grids;
    ''' cList is used only for "L" (list) columns.
    ''' </summary>
    Public Sub AddColumn(ByVal cColumnName As String, ByVal cColHeaderTxt As String, ByVal nColWidth As Double, Optional ByVal cCellType As String = "C", Optional ByVal cFormat As String = " ", Optional ByVal lVisible As Boolean = True, Optional ByVal lReadOnly As Boolean = False, Optional ByVal cList As String = "")
        If cCellType = "L" Then
            Dim PopulateComboBoxIsEditableAutoCompleteColumn As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn()
            Dim key As Integer
            Dim Item As String
            Dim aComboBox As BindingSource = New BindingSource()
            ' A blank item always heads the list, giving the user an empty choice.
            Item = ""
            aComboBox.Add(Item)
            ' Characters accumulate until a '#' closes an item, so "A#B#" yields "", "A", "B";
            ' text after the last '#' is not added, meaning "A#B" yields only "" and "A".
            For key = 0 To Len(cList) - 1
                If CType(cList(key), String) <> "#" Then
                    Item = Item & cList(key)

                Else
                    aComboBox.Add(Item)
                    Item = ""
                End If
            Next
            PopulateComboBoxIsEditableAutoCompleteColumn.DataSource = aComboBox
            PopulateComboBoxIsEditableAutoCompleteColumn.HeaderText = cColHeaderTxt

            ' The combo column is added without a Name, so ColumnIndex, Column and Fields find it
            ' through its header text instead.
            Me.oGrid.Columns.Add(PopulateComboBoxIsEditableAutoCompleteColumn)
            PopulateComboBoxIsEditableAutoCompleteColumn.Width = nColWidth * 10
            PopulateComboBoxIsEditableAutoCompleteColumn.Visible = lVisible
            PopulateComboBoxIsEditableAutoCompleteColumn.DefaultCellStyle.Font = cFont
            PopulateComboBoxIsEditableAutoCompleteColumn.ReadOnly = lReadOnly
            PopulateComboBoxIsEditableAutoCompleteColumn.AutoComplete = True
            PopulateComboBoxIsEditableAutoCompleteColumn.FlatStyle = FlatStyle.Flat
            ' Hides the drop-down arrow while the cell is not being edited.
            PopulateComboBoxIsEditableAutoCompleteColumn.DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing

            ' The footer column gets the same name, width and visibility so footer totals line up
            ' under their data columns.
            oFooter.Columns.Add(cColumnName, "")
            oFooter.Columns(cColumnName).Width = nColWidth * 10
            oFooter.Columns(cColumnName).Visible = lVisible
            oFooter.Columns(cColumnName).DefaultCellStyle.Font = cFont

        Else

            Me.oGrid.Columns.Add(cColumnName, cColHeaderTxt)
            oGrid.Columns(cColumnName).Width = nColWidth * 10
            Me.oGrid.Columns(cColumnName).Visible = lVisible
            oGrid.Columns(cColumnName).DefaultCellStyle.Font = cFont
            Me.oGrid.Columns(cColumnName).ReadOnly = lReadOnly

            oFooter.Columns.Add(cColumnName, "")
            oFooter.Columns(cColumnName).Width = nColWidth * 10
            oFooter.Columns(cColumnName).Visible = lVisible
            oFooter.Columns(cColumnName).DefaultCellStyle.Font = cFont

        End If
        ' Apply formatting styles to the columns.
        If cCellType <> "L" Then

            ' Replaces the cell template with a plain text box cell before the format is applied.
            Dim PopulateTextIsPasswordChar As DataGridViewCell = New DataGridViewTextBoxCell()
            Me.oGrid.Columns(cColumnName).CellTemplate = PopulateTextIsPasswordChar

            Me.oGrid.Columns(cColumnName).DefaultCellStyle.Format = cFormat
        End If
        ' End formatting styles.

        Dim nIndex As Integer
        ' The aColumn slot equals the grid column index as long as every column is added here, in
        ' order.
        nIndex = CType(nCounter, Integer)
        ReDim Preserve aColumn(CType(nCounter, Integer)) ' store attributes of columns
        aColumn(CType(nCounter, Integer)) = New String() {cFormat, cCellType, lReadOnly, cColHeaderTxt, nIndex}
        oGrid.ColumnHeadersDefaultCellStyle.Font = cFont
        If cCellType = "N" Then
            ' Reads row 0, so a numeric column expects the grid to already have a row; an empty
            ' value goes through Val as 0 and, with format "0.00", shows "0.00".
            oGrid.Item(cColumnName, 0).Value = Format(Val(oGrid.Item(cColumnName, 0).Value), aColumn(CType(nCounter, Integer))(0))
            oGrid.Columns(cColumnName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Declaring Double lets the grid treat this column's values as numbers.
            oGrid.Columns(cColumnName).ValueType = System.Type.GetType("System.Double")
        End If
        ' Advances the counter so the next AddColumn writes the next aColumn slot.
        nCounter = CType(nCounter, Double) + 1
    End Sub

    Private Sub oGrid_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles oGrid.CellBeginEdit
    End Sub

    ''' <summary>
    ''' Reformats only the cell at nColIndex/nRowIndex using that column's stored format; the loop
    ''' stops at the matching column, and nothing changes when the format is blank.
    ''' </summary>
    Private Sub SetFormat()
        Dim nColn, cCounter As Integer
        Dim cString As String
        Dim cVal As String
        For nColn = 0 To oGrid.ColumnCount - 1 'run thru the columns in the grid to check for Date datatype
            If nColn = nColIndex Then
                If Alltrim(aColumn(nColn)(0)) <> "" Then
                    ' Date columns accept digits only (see oGrid_KeyPress), so slashes are
                    ' inserted before the third and fifth characters: "12052024" becomes
                    ' "12/05/2024".
                    If aColumn(nColn)(1) = "D" Then 'beautify the date format(if it is a date datatype), store in cString
                        cString = ""
                        cVal = Alltrim(oGrid.Item(nColIndex, nRowIndex).Value)
                        For cCounter = 0 To Len(cVal) - 1
                            If cCounter = 2 Then
                                cString = cString & "/"
                            ElseIf cCounter = 4 Then
                                cString = cString & "/"

                            End If
                            cString = cString & cVal(cCounter)
                        Next
                        ' The slashed text is parsed under the current culture; if it is not a
                        ' valid date the cell keeps what was typed.
                        If IsDate(cString) = True Then
                            oGrid.Item(nColIndex, nRowIndex).Value = Format(CType(cString, Date), aColumn(nColn)(0))

                        End If
                    ElseIf aColumn(nColn)(1) = "N" Then
                        ' Val takes the leading numeric part, so "12.5" with format "#,##0.00"
                        ' becomes "12.50" and non-numeric text becomes 0 formatted.
                        oGrid.Item(nColIndex, nRowIndex).Value = Format(Val(oGrid.Item(nColIndex, nRowIndex).Value), aColumn(nColn)(0))

                    End If
                End If
                Exit For
            End If
        Next
    End Sub

    Private Sub xGrid_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts aColumn numbering at zero; cells enter edit mode on a keystroke or F2 rather than
        ' on click.
        nCounter = 0
        oGrid.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
    End Sub

    ''' <summary>
    ''' Setting toggles the whole grid's read-only state, then re-marks columns registered as
    ''' read-only and shades them gray whatever the value; the getter reports the grid-level flag
    ''' only.
    ''' </summary>
    Public Property Enable() As Boolean
        Set(value As Boolean)
            oGrid.ReadOnly = Not value
            Dim nCol As Integer
            For nCol = 0 To oGrid.ColumnCount - 1
                ' The stored "True"/"False" text is converted implicitly to Boolean here.
                If Alltrim(aColumn(nCol)(2)) Then
                    oGrid.Columns(nCol).ReadOnly = True
                    oGrid.Columns(nCol).DefaultCellStyle.BackColor = Color.LightGray
                End If
            Next
        End Set
        Get
            Return Not oGrid.ReadOnly
        End Get

    End Property

    ''' <summary>
    ''' Leaves exactly one blank row so code that reads row 0 still has a row to work on.
    ''' </summary>
    Public Sub ClearGrid()
        oGrid.Rows.Clear()
        oGrid.Rows.Add(1)
    End Sub

    ''' <summary>
    ''' Default property: returns the upper-cased column name, or for combo columns, which have no
    ''' name, the upper-cased header text.
    ''' </summary>
    Default Public ReadOnly Property Column(ByVal nColIndex As Integer) As String
        Get
            Dim cColumnName As String

            If TypeName(oGrid.Columns(nColIndex)) = "DataGridViewComboBoxColumn" Then
                Dim cCBColumn As New DataGridViewComboBoxColumn
                cCBColumn = oGrid.Columns(nColIndex)
                cColumnName = UCase(cCBColumn.HeaderText)
                cCBColumn = Nothing
            Else
                cColumnName = UCase(oGrid.Columns(nColIndex).Name)
            End If
            Return cColumnName
        End Get
    End Property
    ''' <summary>
    ''' Looks up by name first; when no column has that name it searches header texts
    ''' case-insensitively and returns -1 if none match.
    ''' </summary>
    Public ReadOnly Property ColumnIndex(ByVal cColName As String) As Integer
        Get
            Dim nIndex As Integer
            If TypeName(oGrid.Columns((cColName))) = "DataGridViewComboBoxColumn" Then
                Dim cCBColumn As New DataGridViewComboBoxColumn
                cCBColumn = oGrid.Columns(cColName)
                nIndex = cCBColumn.Index
                cCBColumn = Nothing
            ElseIf oGrid.Columns(cColName) Is Nothing Then
                nIndex = -1
                For Each oCol As DataGridViewColumn In oGrid.Columns
                    If UCase(oCol.HeaderText) = UCase(cColName) Then
                        nIndex = oCol.Index
                        Exit For
                    End If
                Next
            Else
                nIndex = oGrid.Columns(cColName).Index
            End If
            Return nIndex
        End Get
    End Property

    ''' <summary>
    ''' Only forwards the event; rowIndex and columnIndex are local and not used further.
    ''' </summary>
    Private Sub oGrid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles oGrid.CellEndEdit
        Dim rowIndex As Integer = e.RowIndex
        Dim columnIndex As Integer = e.ColumnIndex
        RaiseEvent xCellEndEdit(sender, e)
    End Sub

    ''' <summary>
    ''' Records the cell, lets the host validate through xCellValidating, and only if the host
    ''' leaves e.Cancel False does it format the cell and queue cursor keys.
    ''' </summary>
    Private Sub oGrid_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles oGrid.CellValidating
        Dim lIsEnd As Boolean = True
        nRowIndex = e.RowIndex
        nColIndex = e.ColumnIndex
        If oGrid.Item(nColIndex, nRowIndex).IsInEditMode Then
            RaiseEvent xCellValidating(sender, e)
            If Not e.Cancel Then
                SetFormat()

                If oGrid.CurrentCell.IsInEditMode Then
                    Dim nNext As Integer
                    ' The condition depends only on nColIndex, so lIsEnd ends True when the column
                    ' after the current one is missing or visible and False when it is hidden.
                    For nNext = nColIndex To oGrid.Columns.Count - 1
                        If oGrid.Columns.GetNextColumn(oGrid.Columns(nColIndex), DataGridViewElementStates.None, DataGridViewElementStates.None) Is Nothing OrElse oGrid.Columns.GetNextColumn(oGrid.Columns(nColIndex), DataGridViewElementStates.None, DataGridViewElementStates.None).Visible Then 'check if next column in the grid is visible
                            lIsEnd = True
                        Else
                            lIsEnd = False
                        End If
                    Next
                    ' SendKeys only queues keystrokes; Up then Right are processed after this
                    ' handler returns, and an extra Enter is queued when lIsEnd is True.
                    System.Windows.Forms.SendKeys.Send("{UP}")
                    System.Windows.Forms.SendKeys.Send("{RIGHT}")
                    If lIsEnd Then
                        System.Windows.Forms.SendKeys.Send("{ENTER}")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Colors the editor and routes its KeyPress to oGrid_KeyPress so characters are filtered while
    ''' a cell is edited; removing before adding keeps a single subscription when the editing
    ''' control is shown again.
    ''' </summary>
    Private Sub oGrid_EditingControlShowing1(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles oGrid.EditingControlShowing
        e.Control.BackColor = Color.Aqua
        RemoveHandler e.Control.KeyPress, AddressOf oGrid_KeyPress
        AddHandler e.Control.KeyPress, AddressOf oGrid_KeyPress
    End Sub

    ''' <summary>
    ''' The host sees every key through xKeyDown before Enter is handled here.
    ''' </summary>
    Private Sub oGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles oGrid.KeyDown
        nColIndex = oGrid.CurrentCell.ColumnIndex
        nRowIndex = oGrid.CurrentCell.RowIndex
        RaiseEvent xKeyDown(sender, e)
        ' On Enter the cell is formatted, Right and Up are queued, and TextBox1 is laid over the
        ' cell with its current value so the entry continues in the overlay.
        If e.KeyCode = Keys.Enter Then
            e.Handled = False
            SetFormat()
            System.Windows.Forms.SendKeys.Send("{RIGHT}")
            System.Windows.Forms.SendKeys.Send("{UP}")
            oGrid.Refresh()

            TextBox1.Top = oGrid.GetCellDisplayRectangle(nColIndex, nRowIndex, True).Y + oGrid.ColumnHeadersHeight - 3 'up position of the textbox
            TextBox1.Left = oGrid.GetCellDisplayRectangle(nColIndex, nRowIndex, True).X + 2 'left position of the textbox
            TextBox1.Width = oGrid.Columns(nColIndex).Width 'width position of the textbox
            TextBox1.Visible = True  'show the textbox(which serves a s simulation for the grid to input data)
            TextBox1.Text = oGrid.Item(nColIndex, nRowIndex).Value 'store the value of the current grid cell to the textbox, just in case if we want to alter the current value stored in the cell
            TextBox1.Focus() 'focus at the textbox
        End If
    End Sub

    ''' <summary>
    ''' Calls RemoveAt directly, so the confirmation in oGrid_UserDeletingRow, which the grid raises
    ''' only for deletions made by the user, is not shown.
    ''' </summary>
    Public Sub DeleteRow(ByVal RowIndex As Integer)
        oGrid.Rows.RemoveAt(RowIndex)
    End Sub

    ''' <summary>
    ''' Reads or writes a cell by column name; names not found among the grid's columns are matched
    ''' against stored header texts, as combo columns have none.
    ''' </summary>
    Public Shadows Property Fields(ByVal cColumnName As String, ByVal nRowIndx As Integer) As Object
        Get
            Dim nIndex, [cType] As Integer
            If TypeName(oGrid.Columns(cColumnName)) = "Nothing" Then
                For nIndex = 0 To UBound(aColumn)
                    ' The header text is upper-cased but cColumnName is not, so callers pass the
                    ' header in upper case; with no match cType stays 0 and column 0 is read.
                    If UCase(aColumn(nIndex)(3)) = cColumnName Then
                        [cType] = nIndex
                        Exit For
                    End If
                Next
                Dim cCBColumn As New DataGridViewComboBoxColumn
                cCBColumn = oGrid.Columns([cType])
                Return cCBColumn.DataGridView([cType], nRowIndx).Value
            ElseIf TypeName(oGrid.Columns(cColumnName)) = "DataGridViewTextBoxColumn" Then
                ' Numeric columns return a Double through Val, e.g. "12.50" gives 12.5; other text
                ' columns return the raw cell value.
                If aColumn(oGrid.Columns(cColumnName).Index)(1) = "N" Then
                    Return Val(oGrid.Item(cColumnName, nRowIndx).Value)
                Else
                    Return oGrid.Item(cColumnName, nRowIndx).Value
                End If
            Else

                Return Nothing
            End If

        End Get
        Set(ByVal value As Object)
            Dim nIndex, [cType] As Integer
            Try
                If TypeName(oGrid.Columns(cColumnName)) = "Nothing" Then
                    For nIndex = 0 To UBound(aColumn)
                        ' This comparison is case-sensitive, unlike the getter's.
                        If aColumn(nIndex)(3) = cColumnName Then
                            [cType] = nIndex
                            Exit For
                        End If
                    Next
                    Dim cCBColumn As New DataGridViewComboBoxColumn
                    cCBColumn = oGrid.Columns([cType])
                    cCBColumn.DataGridView([cType], nRowIndx).Value = value
                    cCBColumn = Nothing
                Else
                    ' Numeric columns store Val(value) so the cell holds a number.
                    If aColumn(oGrid.Columns(cColumnName).Index)(1) = "N" Then
                        oGrid.Item(cColumnName, nRowIndx).Value = Val(value)
                    Else
                        oGrid.Item(cColumnName, nRowIndx).Value = value
                    End If

                End If
            Catch ex As Exception
                MsgBox("Invalid Column Name [" & cColumnName & "]", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Also attached to the editing control by EditingControlShowing, so it filters characters
    ''' typed into a cell being edited.
    ''' </summary>
    Private Sub oGrid_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles oGrid.KeyPress
        If oGrid.CurrentCell.IsInEditMode Then
            If Asc(e.KeyChar) = 27 Then
                e.KeyChar = ""
            End If
            'validate datatype
            If aColumn(oGrid.CurrentCell.ColumnIndex)(1) = "N" Then
                If InStr("0123456789.", e.KeyChar) = 0 Then
                    If Asc(e.KeyChar) <> 8 Then
                        e.Handled = True
                    End If
                End If
            ElseIf aColumn(oGrid.CurrentCell.ColumnIndex)(1) = "C" Then
                e.KeyChar = UCase(e.KeyChar)
            ElseIf aColumn(oGrid.CurrentCell.ColumnIndex)(1) = "D" Then
                If InStr("0123456789", e.KeyChar) = 0 Then
                    If Asc(e.KeyChar) <> 8 Then
                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forwards the inner grid's RowLeave unchanged to the host.
    ''' </summary>
    Private Sub oGrid_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles oGrid.RowLeave
        RaiseEvent xRowLeave(sender, e)
    End Sub

    Private Sub oGrid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles oGrid.RowsAdded
        RaiseEvent xRowsAdded(sender, e)
    End Sub

    Private Sub oGrid_RowValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles oGrid.RowValidated
        RaiseEvent xRowValidated(sender, e)
    End Sub

    Public ReadOnly Property GetTotalRows() As Integer
        Get
            ' Counts every row the grid holds, including blank rows added by ClearGrid or AddRow.
            Return oGrid.RowCount
        End Get
    End Property

    ''' <summary>
    ''' Appends nRows blank rows.
    ''' </summary>
    Public Sub AddRow(Optional ByVal nRows As Integer = 1)
        oGrid.Rows.Add(nRows)
    End Sub
    Public Sub RefreshGrid()
        oGrid.Refresh()
    End Sub

    ''' <summary>
    ''' Finds the grid column by its Name and writes the text into the header of the footer column
    ''' at the same index, which relies on both grids having parallel columns.
    ''' </summary>
    Public Sub SetFooter(ByVal cColumnName As String, ByVal cText As String)
        oFooter.Columns(oGrid.Columns(cColumnName).Index).HeaderText = cText
    End Sub
    ''' <summary>
    ''' Keeps the footer scrolled horizontally in step with the data grid.
    ''' </summary>
    Private Sub oGrid_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles oGrid.Scroll
        If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
            oFooter.HorizontalScrollingOffset = oGrid.HorizontalScrollingOffset
        End If
    End Sub
    ''' <summary>
    ''' Uses the SendKeys repeat form {RIGHT n} to move the cursor nCol columns right.
    ''' </summary>
    Public Sub GridCursorMove(Optional ByVal nCol As Integer = 1)
        System.Windows.Forms.SendKeys.Send("{RIGHT " & Str(nCol, 14, 0) & "}")
    End Sub

    ''' <summary>
    ''' Only deletions started by the user reach this handler; answering No cancels the deletion.
    ''' </summary>
    Private Sub oGrid_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles oGrid.UserDeletingRow
        If MsgBox("Are you sure to delete this record", MessageBoxButtons.YesNo, "GARRETRA", MessageBoxIcon.Information) = MsgBoxResult.Yes Then
            e.Cancel = False

        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' One-based position of the current row, so row index 0 reports 1.
    ''' </summary>
    ReadOnly Property RecNo() As Integer
        Get
            RecNo = oGrid.CurrentRow.Index + 1
        End Get
    End Property

    ''' <summary>
    ''' End then Shift+Home selects the whole text so typing replaces it.
    ''' </summary>
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        TextBox1.BackColor = Color.LightBlue
        System.Windows.Forms.SendKeys.Send("{END}")
        System.Windows.Forms.SendKeys.Send("+{HOME}") 'hightlight and select all existing values in the textbox
    End Sub

    ''' <summary>
    ''' Escape hides the overlay without writing back; Enter queues Tab and returns focus to the
    ''' grid, and leaving the box runs Validating, which stores the text in the cell.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Escape Then
            TextBox1.Visible = False
        ElseIf e.KeyCode = Keys.Enter Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
            oGrid.Columns.GetNextColumn(oGrid.Columns(nColIndex), DataGridViewElementStates.None, DataGridViewElementStates.None)
            oGrid.Focus()
            ' An Up is queued on every row except the last.
            If nRowIndex <> oGrid.RowCount - 1 Then
                System.Windows.Forms.SendKeys.Send("{UP}")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Numeric columns allow digits, '.' and backspace; every other type, dates included, is
    ''' upper-cased.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If Alltrim(aColumn(nColIndex)(1)) = "N" Then
            If InStr("0123456789.", e.KeyChar) = 0 Then
                If Asc(e.KeyChar) <> 8 Then
                    e.Handled = True
                End If
            End If
        Else
            e.KeyChar = UCase(e.KeyChar)
        End If
    End Sub

    ''' <summary>
    ''' Hides the overlay whenever focus leaves it.
    ''' </summary>
    Private Sub TextBox1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Leave
        TextBox1.Visible = False
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        TextBox1.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Writes to nColIndex/nRowIndex as captured by KeyDown, so the value lands in the cell the
    ''' overlay was opened on.
    ''' </summary>
    Private Sub TextBox1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBox1.Validating
        ' When a format is set, numeric columns are formatted from TextBox1 and other columns
        ' store the text and are then formatted by SetFormat. When no format is set, the raw text is stored.
        If Alltrim(aColumn(nColIndex)(0)) <> "" Then
            If Alltrim(aColumn(nColIndex)(1)) = "N" Then
                oGrid.Item(nColIndex, nRowIndex).Value = Format(Val(TextBox1.Text), aColumn(nColIndex)(0))
            Else
                oGrid.Item(nColIndex, nRowIndex).Value = TextBox1.Text
                SetFormat()
            End If
        Else
            oGrid.Item(nColIndex, nRowIndex).Value = TextBox1.Text
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub oGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles oGrid.CellContentClick

    End Sub
End Class
