' Lets DataGridView cells be edited through a masked text box or a date picker. The grid creates
' the control named by a cell's EditType and loads it through InitializeEditingControl or the
' formatted-value setter. It reads the edit back through the formatted-value members. Each control
' tells the grid the cell is dirty so the edit gets committed. CalendarEditingControl and
' DateColumn report on every text or date change, while MaskEditingControl, used by MaskCell,
' writes its whole text into the current cell when focus leaves and then empties itself.
Imports Microsoft.VisualBasic.DateAndTime

''' <summary>
''' Masked text box that edits a cell as digits in a ##/##/#### pattern. The grid talks to it only
''' through the IDataGridViewEditingControl members below, which keep the grid reference, row index
''' and changed flag in the fields here.
''' </summary>
Friend Class CalendarEditingControl
    Inherits MaskedTextBox
    Implements IDataGridViewEditingControl
    Private dataGridViewControl As DataGridView
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer

    Public Sub New()
        ' Each # accepts a digit or a space and the slashes are fixed literals, so typing 01022020
        ' shows 01/02/2020.
        Me.Mask = "##/##/####"
        ' Overwrite mode makes each typed digit replace the placeholder under the caret instead of
        ' pushing later characters to the right.
        Me.InsertKeyMode = Windows.Forms.InsertKeyMode.Overwrite
        AddHandler Me.GotFocus, AddressOf Me.MaskGotFocus
    End Sub

    Public Sub MaskGotFocus(ByVal sender As Object, ByVal e As EventArgs)

        Me.BackColor = Color.Aqua
        ' Queues a Home key press so the caret lands on the first mask position on entry, ready to
        ' overwrite from the start.
        SendKeys.Send("{HOME}")

    End Sub

    Public Property EditingControlFormattedValue() As Object _
        Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            ' The text includes the slash literals, so the cell receives a string such as
            ' 01/02/2020.
            Return Me.Text
        End Get
        Set(ByVal value As Object)
            ' Values that are not strings are ignored and leave the current text in place.
            If TypeOf value Is String Then
                Me.Text = CStr(value)
            End If
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object _
        Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Me.Text
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) _
        Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        ' Only font and text colour come from the cell style; the background keeps the colour set
        ' by the focus handler.
        Me.Font = dataGridViewCellStyle.Font
        Me.ForeColor = dataGridViewCellStyle.ForeColor
    End Sub

    Public Property EditingControlRowIndex() As Integer _
        Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return Me.rowIndexNum
        End Get
        Set(ByVal value As Integer)
            Me.rowIndexNum = value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal key As System.Windows.Forms.Keys, _
        ByVal dataGridViewWantsInputKey As Boolean) As Boolean _
        Implements IDataGridViewEditingControl.EditingControlWantsInputKey

        ' Let the editing control handle the keys listed.
        Select Case key And Keys.KeyCode
            ' Masking with Keys.KeyCode drops the Shift, Ctrl and Alt bits, so Shift+Left matches
            ' too. Returning True keeps these navigation keys inside the box for moving the caret,
            ' and any other key is left for the grid to process.
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        ' No preparation needs to be done.
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
        Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            ' False tells the grid not to move or resize the control when its value changes.
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As DataGridView _
        Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return Me.dataGridViewControl
        End Get
        Set(ByVal value As DataGridView)
            Me.dataGridViewControl = value
        End Set
    End Property

    ''' <summary>
    ''' This setter changes the flag, and OnTextChanged sets it when the text is edited.
    ''' </summary>
    Public Property EditingControlValueChanged() As Boolean _
        Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return Me.valueIsChanged
        End Get
        Set(ByVal value As Boolean)
            Me.valueIsChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor _
        Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            ' The panel hosting the control shows the control's own cursor.
            Return MyBase.Cursor
        End Get
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        ' Notify the DataGridView that the contents of the cell have changed.
        valueIsChanged = True
        ' The grid reference is only present once the grid hosts the control, so text changes made
        ' before that skip the notification.
        If Me.dataGridViewControl IsNot Nothing Then
            Me.dataGridViewControl.NotifyCurrentCellDirty(True)
        End If
        ' The base call raises TextChanged for other handlers after the grid has been told the
        ' cell is dirty.
        MyBase.OnTextChanged(e)
    End Sub

End Class

''' <summary>
''' Text cell that stores its value as the masked string and is edited through MaskEditingControl; a
''' new row starts with an empty string.
''' </summary>
Public Class MaskCell
    Inherits DataGridViewTextBoxCell

    Private mMask As String

    Public Sub New()
        ' Copied onto the editing control every time editing starts, so it overrides the control's
        ' own mMask.
        Me.mMask = "##/##/####"
    End Sub

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        ' Runs before the mask and text are set here, so these two assignments are what the
        ' control ends up with.
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)

        ' CType throws InvalidCastException unless the grid's editing control is a
        ' MaskEditingControl; EditType below is what makes the grid create one.
        Dim ctl As MaskEditingControl = CType(DataGridView.EditingControl, MaskEditingControl)
        ctl.Mask = Me.mMask
        ' CStr of Nothing gives an empty string, so a cell with no value opens an empty mask. The
        ' raw Value is used here, not initialFormattedValue.
        ctl.Text = CStr(Me.Value)

    End Sub

    Public Overrides ReadOnly Property EditType() As Type
        Get
            Return GetType(MaskEditingControl)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As Type
        Get
            Return GetType(String)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            Return ""
        End Get
    End Property
End Class

''' <summary>
''' Masked text box used by MaskCell. It does not mark the cell dirty on each keystroke; it copies
''' its whole text into the grid's current cell when focus leaves.
''' </summary>
Friend Class MaskEditingControl
    Inherits MaskedTextBox
    Implements IDataGridViewEditingControl
    Private dataGridViewControl As DataGridView
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer
    ''' <summary>
    ''' Field initializers run right after MyBase.New, so the constructor below already sees this
    ''' pattern when it assigns Me.Mask.
    ''' </summary>
    Public mMask As String = "##/##/####"

    Public Sub New()
        MyBase.New()
        Me.Mask = mMask
        Me.InsertKeyMode = Windows.Forms.InsertKeyMode.Overwrite
    End Sub

    Public Property EditingControlFormattedValue() As Object _
        Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Me.Text
        End Get
        Set(ByVal value As Object)
            If TypeOf value Is String Then
                Me.Text = CStr(value)
            End If
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object _
        Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Me.Text
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) _
        Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Me.Font = dataGridViewCellStyle.Font
        Me.ForeColor = dataGridViewCellStyle.ForeColor
    End Sub

    Public Property EditingControlRowIndex() As Integer _
        Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return Me.rowIndexNum
        End Get
        Set(ByVal value As Integer)
            Me.rowIndexNum = value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal key As System.Windows.Forms.Keys, _
        ByVal dataGridViewWantsInputKey As Boolean) As Boolean _
        Implements IDataGridViewEditingControl.EditingControlWantsInputKey

        ' Let the editing control handle the keys listed.
        Select Case key And Keys.KeyCode
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp

                Return True

            Case Else
                Return False
        End Select
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        ' No preparation needs to be done.
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
        Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As DataGridView _
        Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return Me.dataGridViewControl
        End Get
        Set(ByVal value As DataGridView)
            Me.dataGridViewControl = value
        End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean _
        Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return Me.valueIsChanged
        End Get
        Set(ByVal value As Boolean)
            Me.valueIsChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor _
        Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)

        ' Puts the caret at the first mask position on entry and highlights the box with an aqua
        ' background.
        Me.SelectionStart = 0
        Me.BackColor = Color.Aqua
        MyBase.OnGotFocus(e)

    End Sub

    Protected Overrides Sub OnLeave(ByVal e As EventArgs)

        ' Leaving commits the edit. The flag and the dirty notice tell the grid an edit is
        ' pending, and the text is written straight into CurrentCell rather than waiting for the
        ' grid to read it.
        valueIsChanged = True
        ' Relies on the grid reference and a current cell being present whenever focus leaves the
        ' control.
        Me.EditingControlDataGridView.CurrentCell.Value = MyBase.Text
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        ' Emptying the text leaves the control blank for the next cell it edits;
        ' InitializeEditingControl reloads the text from the cell when editing starts again.
        MyBase.Text = ""
        MyBase.OnLeave(e)

    End Sub
End Class

''' <summary>
''' DateTimePicker used as a cell editor. It exchanges values with the grid as short-date strings
''' and marks the cell dirty whenever the picked date changes.
''' </summary>
Friend Class DateColumn
    Inherits DateTimePicker
    Implements IDataGridViewEditingControl
    Private dataGridViewControl As DataGridView
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' MyClass.New runs this class's parameterless constructor so the short format is applied.
        ' The container then holds the control and disposes it along with itself.
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are disposed only on an explicit Dispose, not during finalization; the base
        ' call releases the picker itself.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

    Public Sub New()
        MyBase.New()
        ' Short format shows only the date, in the current culture's short pattern, with no time
        ' part.
        MyBase.Format = Windows.Forms.DateTimePickerFormat.Short
    End Sub

    Public Property EditingControlFormattedValue() As Object _
        Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            ' ToShortDateString follows the current culture, so the same date can read 02/01/2020
            ' or 1/2/2020 depending on system settings.
            Return Me.Value.ToShortDateString()
        End Get
        Set(ByVal value As Object)
            If TypeOf value Is String Then
                ' DateTime.Parse also follows the current culture and throws FormatException on
                ' text it cannot read. The picker throws ArgumentOutOfRangeException for dates
                ' outside its MinDate to MaxDate range, and values that are not strings are
                ' ignored.
                Me.Value = DateTime.Parse(CStr(value))
            End If
        End Set
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As DataGridViewDataErrorContexts) As Object _
        Implements IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Me.Value.ToShortDateString()
    End Function

    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As DataGridViewCellStyle) _
        Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Me.Font = dataGridViewCellStyle.Font
        ' The cell's colours are applied to the drop-down calendar.
        Me.CalendarForeColor = dataGridViewCellStyle.ForeColor
        Me.CalendarMonthBackground = dataGridViewCellStyle.BackColor
    End Sub

    Public Property EditingControlRowIndex() As Integer _
        Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return Me.rowIndexNum
        End Get
        Set(ByVal value As Integer)
            Me.rowIndexNum = value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal key As System.Windows.Forms.Keys, _
        ByVal dataGridViewWantsInputKey As Boolean) As Boolean _
        Implements IDataGridViewEditingControl.EditingControlWantsInputKey

        ' Let the DateTimePicker handle the keys listed.
        Select Case key And Keys.KeyCode
            ' Arrows, Home, End and the paging keys stay with the picker for moving between date
            ' parts and changing them; all other keys are left for the grid.
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp

                Return True

            Case Else
                Return False
        End Select
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        ' No preparation needs to be done.
    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
        Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Public Property EditingControlDataGridView() As DataGridView _
        Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return Me.dataGridViewControl
        End Get
        Set(ByVal value As DataGridView)
            Me.dataGridViewControl = value
        End Set
    End Property

    Public Property EditingControlValueChanged() As Boolean _
        Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return Me.valueIsChanged
        End Get
        Set(ByVal value As Boolean)
            Me.valueIsChanged = value
        End Set
    End Property

    Public ReadOnly Property EditingPanelCursor() As Cursor _
        Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return MyBase.Cursor
        End Get
    End Property

    Protected Overrides Sub OnValueChanged(ByVal eventargs As EventArgs)
        ' Notify the DataGridView that the contents of the cell have changed.
        valueIsChanged = True
        ' Relies on the grid having attached itself before the picked date changes.
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(eventargs)
    End Sub

End Class
