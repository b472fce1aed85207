' Stand-in for ComponentOne C1Input (C1.Win.C1Input): text, date and number editors built on the
' Windows Forms TextBox. Each holds a typed Value, shows it with its display format and, while it
' has the focus, with its edit format.
Imports System.ComponentModel
Imports System.Globalization

Namespace C1.Win.C1Input

    ''' <summary>
    ''' Each editor keeps its typed value in _value and the text on screen in the base TextBox.
    ''' Setting a format, a null text or a value calls RefreshText, which writes the text under the
    ''' _settingText guard so that the Text override does not read it back. Reading Value first
    ''' calls CommitText, which converts the current text with ConvertValue and keeps the old value
    ''' when the text cannot be read. OnEnter and OnLeave switch the text between the edit and the
    ''' display format. C1DropDownControl adds the buttons and the F4 or Alt+Down key, and the date
    ''' and number boxes supply the drop-down and the spin steps.
    ''' </summary>
    Public Enum FormatTypeEnum
        DefaultFormat = 0
        UseEvent = 1
        CustomFormat = 2
        GeneralNumber = 3
        Currency = 4
        FixedPoint = 5
        StandardNumber = 6
        Percent = 7
        Scientific = 8
        YesNo = 9
        TrueFalse = 10
        OnOff = 11
        [Integer] = 12
        Hexadecimal = 13
        NumericPositive = 14
        GeneralDate = 15
        LongDate = 16
        DateMedium = 17
        ShortDate = 18
        LongTime = 19
        MediumTime = 20
        ShortTime = 21
        LongDateShortTime = 22
        LongDateTime = 23
        ShortDateShortTime = 24
        DateTimeHourMinute = 25
        RegionDate = 26
    End Enum

    <Flags>
    Public Enum FormatInfoInheritFlags
        None = 0
        FormatType = 1
        CustomFormat = 2
        NullText = 4
        EmptyAsNull = 8
        TrimStart = 16
        TrimEnd = 32
        CaseSensitive = 64
        MaxLength = 128
        CalendarType = 256
        All = 511
    End Enum

    <Flags>
    Public Enum DropDownControlButtonFlags
        None = 0
        UpDown = 1
        DropDown = 2
        Modal = 4
        Custom = 8
    End Enum

    Public Enum DropDownFormAlignmentEnum
        Left = 0
        Center = 1
        Right = 2
    End Enum

    ''' <summary>Holds C1Input's VisualStyle. Being a module member, it is reached as C1.Win.C1Input.VisualStyle,
    ''' while a file that imports both C1.Win.C1FlexGrid and C1.Win.C1Input reads a bare VisualStyle as
    ''' the grid's, as the callers expect.</summary>
    <HideModuleName>
    Public Module InputStyles
        Public Enum VisualStyle
            Custom = 0
            System = 1
            Office2007Blue = 2
            Office2007Silver = 3
            Office2007Black = 4
            Office2010Blue = 5
            Office2010Silver = 6
            Office2010Black = 7
        End Enum
    End Module

    Public Enum InitialSelectionEnum
        SelectAll = 0
        CaretAtStart = 1
        CaretAtEnd = 2
    End Enum

    ''' <summary>How a value is turned into text: a standard or custom format, and the text for no value.</summary>
    Public Class FormatInfo
        Private ReadOnly _owner As C1TextBox
        Friend Sub New(owner As C1TextBox)
            _owner = owner
        End Sub
        Private _formatType As FormatTypeEnum = FormatTypeEnum.DefaultFormat
        Private _customFormat As String = ""
        Private _nullText As String = ""
        Public Property FormatType As FormatTypeEnum
            Get
                Return _formatType
            End Get
            Set(value As FormatTypeEnum)
                _formatType = value
                _owner.RefreshText()
            End Set
        End Property
        Public Property CustomFormat As String
            Get
                Return _customFormat
            End Get
            Set(value As String)
                _customFormat = If(value, "")
                _owner.RefreshText()
            End Set
        End Property
        Public Property NullText As String
            Get
                Return _nullText
            End Get
            Set(value As String)
                _nullText = If(value, "")
                _owner.RefreshText()
            End Set
        End Property
        Public Property Inherit As FormatInfoInheritFlags = FormatInfoInheritFlags.All
        ''' <summary>
        ''' EmptyAsNull, TrimStart and TrimEnd are only stored here and nothing in this stub reads
        ''' them. In the library, the active format's trim settings remove leading and trailing
        ''' spaces from the edited text.
        ''' </summary>
        Public Property EmptyAsNull As Boolean = True
        Public Property TrimStart As Boolean = True
        Public Property TrimEnd As Boolean = True

        ''' <summary>The .NET format string this format stands for ("" for plain ToString).</summary>
        Friend Function Pattern(ownerFormat As FormatTypeEnum, ownerCustom As String) As String
            Dim ft = If((Inherit And FormatInfoInheritFlags.FormatType) <> 0 AndAlso _formatType = FormatTypeEnum.DefaultFormat, ownerFormat, _formatType)
            Dim cf = If((Inherit And FormatInfoInheritFlags.CustomFormat) <> 0 AndAlso _customFormat = "", ownerCustom, _customFormat)
            Dim dtf = CultureInfo.CurrentCulture.DateTimeFormat
            Select Case ft
                Case FormatTypeEnum.CustomFormat : Return cf
                Case FormatTypeEnum.GeneralNumber : Return "G"
                Case FormatTypeEnum.Currency : Return "C"
                Case FormatTypeEnum.FixedPoint : Return "F2"
                Case FormatTypeEnum.StandardNumber : Return "N2"
                Case FormatTypeEnum.Percent : Return "P"
                Case FormatTypeEnum.Scientific : Return "E"
                Case FormatTypeEnum.Integer : Return "0"
                Case FormatTypeEnum.NumericPositive : Return "0.##########"
                Case FormatTypeEnum.GeneralDate : Return "g"
                Case FormatTypeEnum.LongDate : Return dtf.LongDatePattern
                Case FormatTypeEnum.DateMedium : Return "dd-MMM-yy"
                Case FormatTypeEnum.ShortDate, FormatTypeEnum.RegionDate : Return dtf.ShortDatePattern
                Case FormatTypeEnum.LongTime : Return dtf.LongTimePattern
                Case FormatTypeEnum.MediumTime, FormatTypeEnum.ShortTime : Return dtf.ShortTimePattern
                Case FormatTypeEnum.LongDateShortTime : Return dtf.LongDatePattern & " " & dtf.ShortTimePattern
                Case FormatTypeEnum.LongDateTime : Return dtf.LongDatePattern & " " & dtf.LongTimePattern
                Case FormatTypeEnum.ShortDateShortTime, FormatTypeEnum.DateTimeHourMinute : Return dtf.ShortDatePattern & " HH:mm"
            End Select
            ' UseEvent, YesNo, TrueFalse, OnOff and Hexadecimal have no case above, so this stub
            ' falls back to the custom format, or to "" for plain ToString. In the library these
            ' give their own output: text raised through the formatting event, Yes/No, True/False
            ' or On/Off text, and hexadecimal digits.
            Return cf
        End Function

        Friend Function EffectiveNullText(ownerNull As String) As String
            If (Inherit And FormatInfoInheritFlags.NullText) <> 0 AndAlso _nullText = "" Then Return ownerNull
            Return _nullText
        End Function
    End Class

    ''' <summary>A text box holding a typed Value.</summary>
    Public Class C1TextBox
        Inherits TextBox
        Implements ISupportInitialize
        Private _value As Object = DBNull.Value
        Private _dataType As Type
        Private _settingText As Boolean
        Private _customFormat As String = ""
        Private _formatType As FormatTypeEnum = FormatTypeEnum.DefaultFormat
        Private _nullText As String = ""
        Private ReadOnly _displayFormat As FormatInfo
        Private ReadOnly _editFormat As FormatInfo

        Public Event ValueChanged As EventHandler

        Public Sub New()
            _displayFormat = New FormatInfo(Me)
            _editFormat = New FormatInfo(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            RefreshText()
        End Sub

        Protected Overridable ReadOnly Property DefaultDataType As Type
            Get
                Return GetType(String)
            End Get
        End Property

        Public Property DataType As Type
            Get
                Return If(_dataType, DefaultDataType)
            End Get
            Set(value As Type)
                _dataType = value
            End Set
        End Property

        Public ReadOnly Property DisplayFormat As FormatInfo
            Get
                Return _displayFormat
            End Get
        End Property
        Public ReadOnly Property EditFormat As FormatInfo
            Get
                Return _editFormat
            End Get
        End Property
        Public Property FormatType As FormatTypeEnum
            Get
                Return _formatType
            End Get
            Set(value As FormatTypeEnum)
                _formatType = value
                RefreshText()
            End Set
        End Property
        Public Property CustomFormat As String
            Get
                Return _customFormat
            End Get
            Set(value As String)
                _customFormat = If(value, "")
                RefreshText()
            End Set
        End Property
        Public Property NullText As String
            Get
                Return _nullText
            End Get
            Set(value As String)
                _nullText = If(value, "")
                RefreshText()
            End Set
        End Property
        Public Property EmptyAsNull As Boolean = True
        ''' <summary>
        ''' VisualStyle and ShowContextMenu are only stored in this stub. Setting ShowContextMenu to
        ''' False leaves the standard TextBox context menu in place here, while the library hides
        ''' its menu.
        ''' </summary>
        Public Property VisualStyle As VisualStyle = VisualStyle.Custom
        Public Property InitialSelection As InitialSelectionEnum = InitialSelectionEnum.SelectAll
        Public Property ShowContextMenu As Boolean = True
        Public Property Label As Control
        Public Property ErrorInfo As Object

        ''' <summary>The typed value: the text read with the DataType, DBNull when empty.</summary>
        <Bindable(True)>
        Public Property Value As Object
            Get
                CommitText()
                Return _value
            End Get
            Set(v As Object)
                If v Is Nothing OrElse ("".Equals(v) AndAlso EmptyAsNull AndAlso (DataType IsNot GetType(String) OrElse _dataType IsNot Nothing)) Then v = DBNull.Value
                If _dataType Is Nothing AndAlso Not TypeOf v Is DBNull AndAlso DefaultDataType Is GetType(String) AndAlso Not TypeOf v Is String Then
                    _dataType = v.GetType()
                End If
                Dim conv As Object = Nothing
                If Not TypeOf v Is DBNull AndAlso Not ConvertValue(v, conv) Then
                    Throw New FormatException("The value '" & Convert.ToString(v) & "' can't be read as " & DataType.Name & ".")
                End If
                SetValueCore(If(TypeOf v Is DBNull, v, conv))
            End Set
        End Property

        Public ReadOnly Property ValueIsDbNull As Boolean
            Get
                Return TypeOf Value Is DBNull
            End Get
        End Property

        Private Sub SetValueCore(v As Object)
            Dim changed = Not Object.Equals(v, _value)
            _value = v
            RefreshText()
            If changed Then OnValueChanged(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnValueChanged(e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        ''' <summary>Reads text or any value as the DataType.</summary>
        Protected Friend Overridable Function ConvertValue(v As Object, ByRef result As Object) As Boolean
            result = v
            Dim t = DataType
            If t Is GetType(Object) OrElse t.IsInstanceOfType(v) Then Return True
            If t Is GetType(String) Then result = Convert.ToString(v, CultureInfo.CurrentCulture) : Return True
            Dim s = TryCast(v, String)
            If s IsNot Nothing Then
                s = s.Trim()
                If t Is GetType(DateTime) Then
                    Dim d As DateTime
                    If TryParseDate(s, d) Then result = d : Return True
                    Return False
                End If
                If Global.C1.Win.C1FlexGrid.C1FlexGridBase.IsNumericType(t) Then
                    Dim dec As Decimal
                    If Not Decimal.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, dec) Then
                        If Not Decimal.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, dec) Then Return False
                    End If
                    Try
                        If t Is GetType(Decimal) Then
                            result = dec
                        ElseIf t Is GetType(Double) OrElse t Is GetType(Single) Then
                            result = Convert.ChangeType(CDbl(dec), t)
                        Else
                            result = Convert.ChangeType(Math.Round(dec), t)
                        End If
                        Return True
                    Catch ex As OverflowException
                        Return False
                    End Try
                End If
            End If
            Try
                result = Convert.ChangeType(v, t, CultureInfo.CurrentCulture)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Private Function TryParseDate(s As String, ByRef d As DateTime) As Boolean
            Dim fmt = DisplayFormat.Pattern(_formatType, _customFormat)
            If fmt.Length > 1 AndAlso DateTime.TryParseExact(s, fmt, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return True
            Dim efmt = EditFormat.Pattern(_formatType, _customFormat)
            If efmt.Length > 1 AndAlso DateTime.TryParseExact(s, efmt, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return True
            Dim common = {"dd/MM/yyyy", "d/M/yyyy", "dd-MM-yyyy", "d-M-yyyy", "dd.MM.yyyy", "dd/MM/yy", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss",
                          "dd/MM/yyyy HH:mm", "dd/MM/yyyy HH:mm:ss", "dd-MMM-yyyy", "dd-MMM-yy", "dd MMM yyyy"}
            If DateTime.TryParseExact(s, common, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return True
            Return DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d)
        End Function

        ''' <summary>The value as text in the display format, or in the edit format while the box has the focus.</summary>
        Protected Friend Function FormatValue(v As Object, forEdit As Boolean) As String
            Dim fi = If(forEdit, _editFormat, _displayFormat)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return If(forEdit, "", fi.EffectiveNullText(_nullText))
            Dim pattern = fi.Pattern(_formatType, _customFormat)
            ' GeneralDate (as the library shows it): the date and short time, the date alone when it has no time
            If pattern = "g" AndAlso TypeOf v Is DateTime AndAlso CDate(v).TimeOfDay = TimeSpan.Zero Then pattern = "d"
            If pattern <> "" AndAlso TypeOf v Is IFormattable AndAlso Not TypeOf v Is String Then
                Try
                    Return CType(v, IFormattable).ToString(pattern, CultureInfo.CurrentCulture)
                Catch ex As FormatException
                End Try
            End If
            If TypeOf v Is DateTime Then
                Dim d = CDate(v)
                Return d.ToString(CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
            End If
            Return Convert.ToString(v, CultureInfo.CurrentCulture)
        End Function

        Friend Sub RefreshText()
            If _displayFormat Is Nothing OrElse _editFormat Is Nothing Then Return
            _settingText = True
            Try
                If DataType Is GetType(String) AndAlso Not TypeOf _value Is DBNull Then
                    MyBase.Text = Convert.ToString(_value)
                Else
                    MyBase.Text = FormatValue(_value, Focused)
                End If
            Finally
                _settingText = False
            End Try
        End Sub

        ''' <summary>Reads the typed text into Value (text that doesn't read as the DataType keeps the old value).</summary>
        Private Sub CommitText()
            If _settingText Then Return
            Dim s = MyBase.Text
            If DataType Is GetType(String) Then
                Dim nv As Object = If(s = "" AndAlso EmptyAsNull AndAlso _dataType IsNot Nothing, CObj(DBNull.Value), s)
                If Not Object.Equals(nv, _value) Then _value = nv : OnValueChanged(EventArgs.Empty)
                Return
            End If
            If s.Trim() = "" OrElse (Not Focused AndAlso s = _displayFormat.EffectiveNullText(_nullText) AndAlso TypeOf _value Is DBNull) Then
                If Not TypeOf _value Is DBNull Then _value = DBNull.Value : OnValueChanged(EventArgs.Empty)
                Return
            End If
            If s = FormatValue(_value, Focused) Then Return
            Dim conv As Object = Nothing
            If ConvertValue(s, conv) AndAlso Not Object.Equals(conv, _value) Then
                _value = conv
                OnValueChanged(EventArgs.Empty)
            End If
        End Sub

        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                If Not _settingText AndAlso Not Focused AndAlso DataType IsNot GetType(String) Then
                    CommitText()
                End If
            End Set
        End Property

        Protected Overrides Sub OnEnter(e As EventArgs)
            CommitText()
            MyBase.OnEnter(e)
            If DataType IsNot GetType(String) Then
                _settingText = True
                MyBase.Text = FormatValue(_value, True)
                _settingText = False
            End If
            Select Case InitialSelection
                Case InitialSelectionEnum.SelectAll : SelectAll()
                Case InitialSelectionEnum.CaretAtStart : SelectionStart = 0
                Case InitialSelectionEnum.CaretAtEnd : SelectionStart = TextLength
            End Select
        End Sub

        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            MyBase.OnValidating(e)
            If e.Cancel Then Return
            CommitText()
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            CommitText()
            MyBase.OnLeave(e)
            If DataType IsNot GetType(String) Then
                _settingText = True
                MyBase.Text = FormatValue(_value, False)
                _settingText = False
            End If
        End Sub
    End Class

    ''' <summary>A C1TextBox with drop-down / spin buttons at its right edge.</summary>
    Public Class C1DropDownControl
        Inherits C1TextBox
        Private _visibleButtons As DropDownControlButtonFlags = DropDownControlButtonFlags.DropDown
        Protected ReadOnly ButtonHost As New Panel()
        Private ReadOnly _dropButton As New Button()
        Private ReadOnly _upButton As New Button()
        Private ReadOnly _downButton As New Button()

        Public Sub New()
            ButtonHost.Dock = DockStyle.Right
            ButtonHost.Width = 0
            ButtonHost.Cursor = Cursors.Default
            For Each b In {_dropButton, _upButton, _downButton}
                b.TabStop = False
                b.FlatStyle = FlatStyle.System
                b.Dock = DockStyle.Right
                b.Width = 16
                b.Font = New Font(FontFamily.GenericSansSerif, 6)
                ButtonHost.Controls.Add(b)
            Next
            _dropButton.Text = ChrW(&H25BC)
            _upButton.Text = ChrW(&H25B2)
            _downButton.Text = ChrW(&H25BC)
            AddHandler _dropButton.Click, Sub() OpenDropDown()
            AddHandler _upButton.Click, Sub() UpDownClick(1)
            AddHandler _downButton.Click, Sub() UpDownClick(-1)
            Controls.Add(ButtonHost)
            LayoutButtons()
        End Sub

        Public Property VisibleButtons As DropDownControlButtonFlags
            Get
                Return _visibleButtons
            End Get
            Set(value As DropDownControlButtonFlags)
                _visibleButtons = value
                LayoutButtons()
            End Set
        End Property
        ''' <summary>
        ''' ImagePadding and AllowSpinLoop are stored but never read in this stub, and the spin
        ''' buttons have no range limits. In the library, AllowSpinLoop makes spinning wrap around
        ''' at the ends of the allowed range.
        ''' </summary>
        Public Property ImagePadding As Padding
        Public Property DropDownFormAlign As DropDownFormAlignmentEnum = DropDownFormAlignmentEnum.Left
        Public Property AllowSpinLoop As Boolean

        Private Sub LayoutButtons()
            _dropButton.Visible = (_visibleButtons And DropDownControlButtonFlags.DropDown) <> 0
            _upButton.Visible = (_visibleButtons And DropDownControlButtonFlags.UpDown) <> 0
            _downButton.Visible = _upButton.Visible
            ButtonHost.Width = If(_dropButton.Visible, 16, 0) + If(_upButton.Visible, 32, 0)
            ButtonHost.Visible = ButtonHost.Width > 0
        End Sub

        ''' <summary>Shows the drop-down part (a calendar, a calculator...).</summary>
        Public Overridable Sub OpenDropDown()
        End Sub

        Protected Overridable Sub UpDownClick(direction As Integer)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            If (e.KeyCode = Keys.F4 OrElse (e.Alt AndAlso e.KeyCode = Keys.Down)) AndAlso (_visibleButtons And DropDownControlButtonFlags.DropDown) <> 0 Then
                OpenDropDown()
                e.Handled = True
            End If
        End Sub

        Protected Function DropDownLocation(width As Integer) As Point
            Dim x = 0
            Select Case DropDownFormAlign
                Case DropDownFormAlignmentEnum.Center : x = (Me.Width - width) \ 2
                Case DropDownFormAlignmentEnum.Right : x = Me.Width - width
            End Select
            Return New Point(x, Me.Height)
        End Function
    End Class

    ''' <summary>
    ''' Only ShowToday, MinDate, MaxDate and Font reach the standard MonthCalendar that
    ''' C1DateEdit.OpenDropDown builds. DayNameLength, TitleFont, DayNamesFont and VisualStyle are
    ''' stored and ignored in this stub, while the library's drop-down calendar applies them to its
    ''' appearance.
    ''' </summary>
    Public Class DateEditCalendar
        Public Property DayNameLength As Integer
        Public Property Font As Font
        Public Property TitleFont As Font
        Public Property DayNamesFont As Font
        Public Property ShowToday As Boolean = True
        Public Property MinDate As DateTime = New DateTime(1753, 1, 1)
        Public Property MaxDate As DateTime = New DateTime(9998, 12, 31)
        Public Property VisualStyle As VisualStyle
    End Class

    ''' <summary>A date box: Value is a DateTime (DBNull when empty); the drop-down shows a month calendar.</summary>
    Public Class C1DateEdit
        Inherits C1DropDownControl
        Private ReadOnly _calendar As New DateEditCalendar()

        Public Sub New()
            FormatType = FormatTypeEnum.ShortDate
        End Sub

        Protected Overrides ReadOnly Property DefaultDataType As Type
            Get
                Return GetType(DateTime)
            End Get
        End Property

        Public ReadOnly Property Calendar As DateEditCalendar
            Get
                Return _calendar
            End Get
        End Property

        Public Overrides Sub OpenDropDown()
            Dim cal As New MonthCalendar() With {.MaxSelectionCount = 1, .ShowToday = _calendar.ShowToday}
            Try
                cal.MinDate = _calendar.MinDate
                cal.MaxDate = _calendar.MaxDate
            Catch ex As ArgumentException
            End Try
            If _calendar.Font IsNot Nothing Then cal.Font = _calendar.Font
            Dim current = Value
            If TypeOf current Is DateTime Then
                Dim d = CDate(current)
                If d >= cal.MinDate AndAlso d <= cal.MaxDate Then cal.SetDate(d)
            End If
            Dim host As New ToolStripControlHost(cal) With {.Margin = Padding.Empty, .Padding = Padding.Empty, .AutoSize = False, .Size = cal.Size}
            Dim dd As New ToolStripDropDown() With {.Padding = Padding.Empty}
            dd.Items.Add(host)
            AddHandler cal.DateSelected, Sub(s, e)
                                             Value = e.Start.Date
                                             dd.Close()
                                             Focus()
                                         End Sub
            AddHandler cal.KeyDown, Sub(s, e)
                                        If e.KeyCode = Keys.Enter Then
                                            Value = cal.SelectionStart.Date
                                            dd.Close()
                                            Focus()
                                        ElseIf e.KeyCode = Keys.Escape Then
                                            dd.Close()
                                        End If
                                    End Sub
            dd.Show(Me, DropDownLocation(cal.Width))
            cal.Focus()
        End Sub

        Protected Overrides Sub UpDownClick(direction As Integer)
            Dim v = Value
            Value = If(TypeOf v Is DateTime, CDate(v), DateTime.Today).AddDays(direction)
        End Sub
    End Class

    Public Class CalculatorSettings
        Public Property Font As Font
    End Class

    ''' <summary>A number box: Value is a number of DataType (Decimal unless set); only numeric keys are taken.</summary>
    Public Class C1NumericEdit
        Inherits C1DropDownControl
        Private ReadOnly _calculator As New CalculatorSettings()

        Public Sub New()
            FormatType = FormatTypeEnum.GeneralNumber
            TextAlign = HorizontalAlignment.Right
        End Sub

        Protected Overrides ReadOnly Property DefaultDataType As Type
            Get
                Return GetType(Decimal)
            End Get
        End Property

        Public ReadOnly Property Calculator As CalculatorSettings
            Get
                Return _calculator
            End Get
        End Property

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) OrElse Me.ReadOnly Then Return
            Dim nf = CultureInfo.CurrentCulture.NumberFormat
            Dim ch = e.KeyChar.ToString()
            If ch = nf.NumberDecimalSeparator AndAlso Not Text.Contains(nf.NumberDecimalSeparator) Then Return
            If ch = nf.NegativeSign AndAlso SelectionStart = 0 AndAlso Not Text.Contains(nf.NegativeSign) Then Return
            e.Handled = True
        End Sub

        ''' <summary>The drop-down calculator: a line where a sum like 12*3+4 is typed; Enter puts its result in Value.</summary>
        Public Overrides Sub OpenDropDown()
            ' The library's numeric drop-down is a calculator with buttons. This stub shows only a
            ' single text line, and on Enter it evaluates the line with DataTable.Compute.
            Dim line As New TextBox() With {.Width = Math.Max(120, Width), .TextAlign = HorizontalAlignment.Right}
            If _calculator.Font IsNot Nothing Then line.Font = _calculator.Font
            Dim v = Value
            line.Text = If(TypeOf v Is DBNull, "", Convert.ToString(v, CultureInfo.InvariantCulture))
            Dim host As New ToolStripControlHost(line) With {.Margin = Padding.Empty, .Padding = Padding.Empty, .AutoSize = False, .Size = line.Size}
            Dim dd As New ToolStripDropDown() With {.Padding = Padding.Empty}
            dd.Items.Add(host)
            AddHandler line.KeyDown, Sub(s, e)
                                         If e.KeyCode = Keys.Enter Then
                                             Try
                                                 Dim result = New DataTable().Compute(line.Text, "")
                                                 If result IsNot Nothing AndAlso Not TypeOf result Is DBNull Then Value = Convert.ChangeType(result, DataType, CultureInfo.InvariantCulture)
                                                 dd.Close()
                                                 Focus()
                                             Catch ex As Exception
                                                 Media.SystemSounds.Beep.Play()
                                             End Try
                                             e.SuppressKeyPress = True
                                         ElseIf e.KeyCode = Keys.Escape Then
                                             dd.Close()
                                         End If
                                     End Sub
            dd.Show(Me, DropDownLocation(line.Width))
            line.Focus()
        End Sub

        Protected Overrides Sub UpDownClick(direction As Integer)
            Dim v = Value
            Dim d = If(TypeOf v Is DBNull, 0D, Convert.ToDecimal(v))
            Value = Convert.ChangeType(d + direction, DataType)
        End Sub
    End Class
End Namespace
