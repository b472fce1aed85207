' Stand-in for DevExpress (DevExpress.XtraEditors.Controls): editor buttons, item collections, enums and event arguments.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.XtraEditors.Controls

    Public Enum BorderStyles
        [Default] = 0
        NoBorder = 1
        Simple = 2
        Flat = 3
        HotFlat = 4
        UltraFlat = 5
        Style3D = 6
        Office2003 = 7
    End Enum

    Public Enum TextEditStyles
        Standard = 0
        DisableTextEditor = 1
        HideTextEditor = 2
    End Enum

    Public Enum ButtonPredefines
        Glyph = 0
        Close = 1
        Right = 2
        Left = 3
        Up = 4
        Down = 5
        OK = 6
        Plus = 7
        Minus = 8
        Undo = 9
        Redo = 10
        Delete = 11
        Ellipsis = 12
        Combo = 13
        DropDown = 14
        SpinUp = 15
        SpinDown = 16
        SpinLeft = 17
        SpinRight = 18
        Search = 19
        Clear = 20
        Separator = 21
    End Enum

    Public Enum ShowDropDown
        Never = 0
        SingleClick = 1
        DoubleClick = 2
    End Enum

    Public Enum ProgressViewStyle
        [Default] = 0
        Solid = 1
        Broken = 2
    End Enum

    Public Enum CheckBoxStyle
        [Default] = 0
        CheckBox = 1
        CheckBox1 = 2
        CheckBox2 = 3
        CheckBox3 = 4
        CheckBox4 = 5
        Radio = 6
        Custom = 7
        SvgCheckBox1 = 8
        SvgToggle1 = 9
        SvgToggle2 = 10
        SvgToggleSwitch = 11
        SvgToggleSwitch1 = 12
        SvgLock = 13
    End Enum

    Public Enum CheckStyles
        Standard = 0
        Radio = 1
        CheckBox16x16Style2 = 2
        CheckBox16x16Style3 = 3
    End Enum

    Public Enum PictureSizeMode
        Clip = 0
        Stretch = 1
        Zoom = 2
        StretchHorizontal = 3
        StretchVertical = 4
        Squeeze = 5
    End Enum

    Public Enum PictureEditMaskType
        None = 0
        Circle = 1
        RoundedRect = 2
    End Enum

    Public Enum BestFitMode
        None = 0
        BestFit = 1
        BestFitResizePopup = 2
    End Enum

    Public Enum SpinStyles
        Vertical = 0
        Horizontal = 1
        None = 2
    End Enum

    Public Enum SearchMode
        OnlyInPopup = 0
        AutoComplete = 1
        AutoFilter = 2
        AutoSearch = 3
    End Enum

    Public Enum HeaderClickMode
        ColumnSorting = 0
        AutoSearch = 1
    End Enum

    Public Enum EditValueChangedFiringMode
        [Default] = 0
        Buffered = 1
    End Enum

    Public Enum CameraMenuItemVisibility
        Auto = 0
        Always = 1
        Never = 2
    End Enum

    ''' <summary>A button shown inside a ButtonEdit.</summary>
    Public Class EditorButton
        Private _caption As String = ""
        Private _visible As Boolean = True
        Private _enabled As Boolean = True
        Public Property Kind As ButtonPredefines = ButtonPredefines.Ellipsis
        Public Property Tag As Object
        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                Collection?.Touch()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Collection?.Touch()
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                Collection?.Touch()
            End Set
        End Property
        Public Property IsLeft As Boolean
        Public Property Width As Integer = -1
        Public Property ToolTip As String = ""
        Public Property Image As Image
        Public Property ImageOptions As New EditorButtonImageOptions()
        Public Property Appearance As New AppearanceObject()
        Public Property Shortcut As KeyShortcut
        Public Property SuperTip As SuperToolTip
        Public Property IsDefaultButton As Boolean
        Public Property ImageLocation As ImageLocation
        Friend Collection As EditorButtonCollection

        Public Sub New()
        End Sub
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
        Public Sub New(image As Image)
            Me.Kind = ButtonPredefines.Glyph : Me.Image = image
        End Sub
        Public Sub New(kind As ButtonPredefines, caption As String, width As Integer, enabled As Boolean, visible As Boolean, isLeft As Boolean, imageLocation As ImageLocation, image As Image)
            ' The imageLocation argument is never stored, so ImageLocation keeps its default in
            ' this stub, while DevExpress sets the button's ImageLocation from it.
            Me.Kind = kind : Me.Caption = caption : Me.Width = width : Me.Enabled = enabled : Me.Visible = visible : Me.IsLeft = isLeft : Me.Image = image
        End Sub
        ''' <summary>
        ''' The imageOptions argument is ignored here, so ImageOptions stays a fresh empty instance,
        ''' whereas DevExpress applies the given options to the button.
        ''' </summary>
        Public Sub New(kind As ButtonPredefines, caption As String, width As Integer, enabled As Boolean, visible As Boolean, isLeft As Boolean, imageOptions As Object, shortcut As KeyShortcut, superTip As SuperToolTip, tag As Object, toolTip As String)
            Me.Kind = kind : Me.Caption = caption : Me.Width = width : Me.Enabled = enabled : Me.Visible = visible : Me.IsLeft = isLeft
            Me.Shortcut = shortcut : Me.SuperTip = superTip : Me.Tag = tag : Me.ToolTip = toolTip
        End Sub
        Public ReadOnly Property Index As Integer
            Get
                Return If(Collection Is Nothing, -1, Collection.IndexOf(Me))
            End Get
        End Property
        ''' <summary>The text a stand-in button shows for its kind.</summary>
        Friend Function DisplayText() As String
            ' DevExpress draws a skin glyph for each predefined button kind; this stub shows only
            ' a text character, or the caption when one is set.
            If Not String.IsNullOrEmpty(Caption) Then Return Caption
            Select Case Kind
                Case ButtonPredefines.Combo, ButtonPredefines.DropDown, ButtonPredefines.Down, ButtonPredefines.SpinDown : Return "▼"
                Case ButtonPredefines.Up, ButtonPredefines.SpinUp : Return "▲"
                Case ButtonPredefines.Left, ButtonPredefines.SpinLeft : Return "◄"
                Case ButtonPredefines.Right, ButtonPredefines.SpinRight : Return "►"
                Case ButtonPredefines.Plus : Return "+"
                Case ButtonPredefines.Minus : Return "-"
                Case ButtonPredefines.Close, ButtonPredefines.Delete, ButtonPredefines.Clear : Return "×"
                Case ButtonPredefines.OK : Return "OK"
                Case ButtonPredefines.Search : Return "?"
                Case ButtonPredefines.Glyph : Return ""
                Case Else : Return "…"
            End Select
        End Function
    End Class

    Public Class EditorButtonImageOptions
        Public Property Image As Image
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
        Public Property Location As ImageLocation
        Public Property ImageList As Object
        Public Property ImageIndex As Integer = -1
    End Class

    Public Class EditorButtonCollection
        Inherits System.Collections.ObjectModel.Collection(Of EditorButton)
        Public Event CollectionChanged As EventHandler
        Public Overloads Sub AddRange(buttons As EditorButton())
            For Each b In buttons
                Add(b)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As EditorButton)
            item.Collection = Me
            MyBase.InsertItem(index, item)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As EditorButton)
            item.Collection = Me
            MyBase.SetItem(index, item)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        ''' <summary>Tells the owner that a button changed (caption, visibility, enabled).</summary>
        Friend Sub Touch()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Public ReadOnly Property VisibleCount As Integer
            Get
                Return Me.Where(Function(b) b.Visible).Count()
            End Get
        End Property
    End Class

    Public Class ButtonPressedEventArgs
        Inherits EventArgs
        Public ReadOnly Property Button As EditorButton
        Public Sub New(button As EditorButton)
            Me.Button = button
        End Sub
    End Class
    Public Delegate Sub ButtonPressedEventHandler(sender As Object, e As ButtonPressedEventArgs)

    Public Class OpenLinkEventArgs
        Inherits EventArgs
        Public Property EditValue As Object
        Public Property Handled As Boolean
        Public Sub New(editValue As Object)
            Me.EditValue = editValue
        End Sub
    End Class
    Public Delegate Sub OpenLinkEventHandler(sender As Object, e As OpenLinkEventArgs)

    Public Enum PopupCloseMode
        Normal = 0
        Cancel = 1
        Immediate = 2
        CloseUpKey = 3
        ButtonClick = 4
    End Enum

    Public Class ClosedEventArgs
        Inherits EventArgs
        Public ReadOnly Property CloseMode As PopupCloseMode
        Public Sub New(closeMode As PopupCloseMode)
            Me.CloseMode = closeMode
        End Sub
    End Class
    Public Delegate Sub ClosedEventHandler(sender As Object, e As ClosedEventArgs)

    Public Class CloseUpEventArgs
        Inherits EventArgs
        Public Property Value As Object
        Public Property AcceptValue As Boolean
        Public ReadOnly Property CloseMode As PopupCloseMode
        Public Sub New(value As Object, acceptValue As Boolean, closeMode As PopupCloseMode)
            Me.Value = value : Me.AcceptValue = acceptValue : Me.CloseMode = closeMode
        End Sub
    End Class
    Public Delegate Sub CloseUpEventHandler(sender As Object, e As CloseUpEventArgs)

    Public Class ChangingEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property OldValue As Object
        Public Property NewValue As Object
        Public Sub New(oldValue As Object, newValue As Object)
            Me.OldValue = oldValue : Me.NewValue = newValue
        End Sub
    End Class
    Public Delegate Sub ChangingEventHandler(sender As Object, e As ChangingEventArgs)

    Public Class BaseContainerValidateEditorEventArgs
        Inherits EventArgs
        Public Property Value As Object
        Public Property Valid As Boolean = True
        Public Property ErrorText As String = ""
        Public Sub New(value As Object)
            Me.Value = value
        End Sub
    End Class
    Public Delegate Sub BaseContainerValidateEditorEventHandler(sender As Object, e As BaseContainerValidateEditorEventArgs)

    Public Class CustomDisplayTextEventArgs
        Inherits EventArgs
        Public Property Value As Object
        Public Property DisplayText As String
        Public Sub New(value As Object, displayText As String)
            Me.Value = value : Me.DisplayText = displayText
        End Sub
    End Class
    Public Delegate Sub CustomDisplayTextEventHandler(sender As Object, e As CustomDisplayTextEventArgs)

    ''' <summary>The list of a combo box; tells its owner when it changes.</summary>
    Public Class ComboBoxItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of Object)
        Public Shadows Function Add(item As Object) As Integer
            MyBase.Add(item)
            Return Count - 1
        End Function
        Private _lock As Integer
        Public Event CollectionChanged As EventHandler
        Public Sub BeginUpdate()
            _lock += 1
        End Sub
        Public Sub EndUpdate()
            If _lock > 0 Then _lock -= 1
            If _lock = 0 Then RaiseChanged()
        End Sub
        Public Overloads Sub AddRange(items As IEnumerable)
            BeginUpdate()
            Try
                For Each o In items
                    Add(o)
                Next
            Finally
                EndUpdate()
            End Try
        End Sub
        Protected Sub RaiseChanged()
            If _lock = 0 Then RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As Object)
            MyBase.InsertItem(index, item)
            RaiseChanged()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseChanged()
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As Object)
            MyBase.SetItem(index, item)
            RaiseChanged()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseChanged()
        End Sub
        Public Overloads Function Contains(item As Object) As Boolean
            For Each o In Me
                If Object.Equals(o, item) OrElse (o IsNot Nothing AndAlso item IsNot Nothing AndAlso String.Equals(o.ToString(), item.ToString())) Then Return True
            Next
            Return False
        End Function
    End Class

    Public Class ImageComboBoxItem
        Public Property Description As String = ""
        Public Property Value As Object
        Public Property ImageIndex As Integer = -1
        Public Sub New()
        End Sub
        Public Sub New(description As String)
            Me.Description = description : Me.Value = description
        End Sub
        Public Sub New(description As String, value As Object)
            Me.Description = description : Me.Value = value
        End Sub
        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description : Me.Value = value : Me.ImageIndex = imageIndex
        End Sub
        Public Sub New(value As Object, imageIndex As Integer)
            Me.Value = value : Me.Description = Convert.ToString(value) : Me.ImageIndex = imageIndex
        End Sub
        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class

    Public Class ImageComboBoxItemCollection
        Inherits ComboBoxItemCollection
        Public Overloads Sub Add(description As String, value As Object, imageIndex As Integer)
            Add(New ImageComboBoxItem(description, value, imageIndex))
        End Sub
        Public Function GetItem(value As Object) As ImageComboBoxItem
            For Each o In Me
                Dim it = TryCast(o, ImageComboBoxItem)
                If it IsNot Nothing AndAlso ValuesEqual(it.Value, value) Then Return it
            Next
            Return Nothing
        End Function
        Friend Shared Function ValuesEqual(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse IsDBNull(a) Then Return b Is Nothing OrElse IsDBNull(b)
            If b Is Nothing OrElse IsDBNull(b) Then Return False
            If a.Equals(b) Then Return True
            Return String.Equals(a.ToString(), b.ToString())
        End Function
    End Class

    ''' <summary>One item of a checked list: value, text and check state.</summary>
    Public Class CheckedListBoxItem
        Friend Owner As CheckedListBoxItemCollection
        Private _state As CheckState
        Public Property Value As Object
        Public Property Description As String
        Public Property CheckState As CheckState
            Get
                Return _state
            End Get
            Set(value As CheckState)
                If _state = value Then Return
                _state = value
                If Owner IsNot Nothing Then Owner.OnItemCheckChanged(Me)
            End Set
        End Property
        Public Property Enabled As Boolean = True
        Public Property Tag As Object
        Public Sub New()
        End Sub
        Public Sub New(value As Object)
            Me.Value = value
        End Sub
        Public Sub New(value As Object, isChecked As Boolean)
            Me.Value = value : Me.CheckState = If(isChecked, CheckState.Checked, CheckState.Unchecked)
        End Sub
        Public Sub New(value As Object, description As String)
            Me.Value = value : Me.Description = description
        End Sub
        Public Sub New(value As Object, description As String, checkState As CheckState)
            Me.Value = value : Me.Description = description : Me.CheckState = checkState
        End Sub
        Public Sub New(value As Object, description As String, checkState As CheckState, enabled As Boolean)
            Me.Value = value : Me.Description = description : Me.CheckState = checkState : Me.Enabled = enabled
        End Sub
        Public Sub New(value As Object, checkState As CheckState)
            Me.Value = value : Me.CheckState = checkState
        End Sub
        Public Sub New(value As Object, checkState As CheckState, enabled As Boolean)
            Me.Value = value : Me.CheckState = checkState : Me.Enabled = enabled
        End Sub
        Public Property Checked As Boolean
            Get
                Return CheckState = CheckState.Checked
            End Get
            Set(value As Boolean)
                CheckState = If(value, CheckState.Checked, CheckState.Unchecked)
            End Set
        End Property
        Public Overrides Function ToString() As String
            If Description IsNot Nothing Then Return Description
            Return Convert.ToString(Value)
        End Function
    End Class

    Public Class CheckedListBoxItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of CheckedListBoxItem)
        Private _lock As Integer
        Public Event CollectionChanged As EventHandler
        Public Sub BeginUpdate()
            _lock += 1
        End Sub
        Public Sub EndUpdate()
            If _lock > 0 Then _lock -= 1
            RaiseChanged()
        End Sub
        Private Sub RaiseChanged()
            If _lock = 0 Then RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        ' Raised when an item's check state changes (by the user or by code).
        Public Event ItemCheckChanged As EventHandler
        Friend Sub OnItemCheckChanged(item As CheckedListBoxItem)
            If _lock = 0 Then RaiseEvent ItemCheckChanged(item, EventArgs.Empty)
        End Sub
        Public Overloads Function Add(value As Object) As Integer
            Dim it = TryCast(value, CheckedListBoxItem)
            If it Is Nothing Then it = New CheckedListBoxItem(value)
            MyBase.Add(it)
            Return Count - 1
        End Function
        Public Overloads Function Add(value As Object, isChecked As Boolean) As Integer
            MyBase.Add(New CheckedListBoxItem(value, isChecked))
            Return Count - 1
        End Function
        Public Overloads Function Add(value As Object, description As String) As Integer
            MyBase.Add(New CheckedListBoxItem(value, description))
            Return Count - 1
        End Function
        Public Overloads Function Add(value As Object, checkState As CheckState, enabled As Boolean) As Integer
            MyBase.Add(New CheckedListBoxItem(value, checkState, enabled))
            Return Count - 1
        End Function
        Public Overloads Function Add(value As Object, description As String, checkState As CheckState, enabled As Boolean) As Integer
            MyBase.Add(New CheckedListBoxItem(value, description, checkState, enabled))
            Return Count - 1
        End Function
        Public Sub AddRange(items As IEnumerable)
            BeginUpdate()
            Try
                For Each o In items
                    Add(o)
                Next
            Finally
                EndUpdate()
            End Try
        End Sub
        Default Public Overloads Property Item(index As Integer) As CheckedListBoxItem
            Get
                Return MyBase.Item(index)
            End Get
            Set(value As CheckedListBoxItem)
                MyBase.Item(index) = value
            End Set
        End Property
        Default Public Overloads ReadOnly Property Item(itemValue As Object) As CheckedListBoxItem
            Get
                For Each it In Me
                    If ImageComboBoxItemCollection.ValuesEqual(it.Value, itemValue) Then Return it
                Next
                Return Nothing
            End Get
        End Property
        Public Function GetCheckedValues() As List(Of Object)
            Return Me.Where(Function(i) i.CheckState = CheckState.Checked).Select(Function(i) i.Value).ToList()
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As CheckedListBoxItem)
            item.Owner = Me
            MyBase.InsertItem(index, item)
            RaiseChanged()
            ' An item added already checked counts as a check, so an owner that keeps its value in
            ' step with the checked items (CheckedComboBoxEdit) sees it.
            If item.CheckState = CheckState.Checked Then OnItemCheckChanged(item)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseChanged()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseChanged()
        End Sub
    End Class

    Public Class RadioGroupItem
        Friend Owner As RadioGroupItemCollection
        Private _enabled As Boolean = True
        Private _description As String = ""
        Public Property Value As Object
        Public Property Tag As Object
        Public Property Description As String
            Get
                Return _description
            End Get
            Set(value As String)
                _description = If(value, "")
                Owner?.OnItemChanged()
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                Owner?.OnItemChanged()
            End Set
        End Property
        Public Sub New()
        End Sub
        Public Sub New(value As Object, description As String)
            Me.Value = value : Me.Description = description
        End Sub
        Public Sub New(value As Object, description As String, enabled As Boolean)
            Me.Value = value : Me.Description = description : Me.Enabled = enabled
        End Sub
        Public Sub New(value As Object, description As String, enabled As Boolean, tag As Object)
            Me.Value = value : Me.Description = description : Me.Enabled = enabled : Me.Tag = tag
        End Sub
        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class

    Public Class RadioGroupItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of RadioGroupItem)
        Public Event CollectionChanged As EventHandler
        Public Sub AddRange(items As RadioGroupItem())
            For Each it In items
                Add(it)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As RadioGroupItem)
            item.Owner = Me
            MyBase.InsertItem(index, item)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Friend Sub OnItemChanged()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Public Function GetItemIndexByValue(value As Object) As Integer
            For i = 0 To Count - 1
                If ImageComboBoxItemCollection.ValuesEqual(Me(i).Value, value) Then Return i
            Next
            Return -1
        End Function
    End Class

    Public Class LookUpColumnInfo
        Public Property FieldName As String = ""
        Public Property Caption As String = ""
        Public Property Width As Integer
        Public Property Visible As Boolean = True
        Public Property FormatString As String = ""
        Public Property FormatType As FormatType
        Public Property Alignment As HorzAlignment
        Public Sub New()
        End Sub
        Public Sub New(fieldName As String)
            Me.FieldName = fieldName : Me.Caption = fieldName
        End Sub
        Public Sub New(fieldName As String, caption As String)
            Me.FieldName = fieldName : Me.Caption = caption
        End Sub
        Public Sub New(fieldName As String, width As Integer)
            Me.FieldName = fieldName : Me.Caption = fieldName : Me.Width = width
        End Sub
        Public Sub New(fieldName As String, caption As String, width As Integer)
            Me.FieldName = fieldName : Me.Caption = caption : Me.Width = width
        End Sub
    End Class

    Public Class LookUpColumnInfoCollection
        Inherits System.Collections.ObjectModel.Collection(Of LookUpColumnInfo)
        Public Sub AddRange(items As LookUpColumnInfo())
            For Each it In items
                Add(it)
            Next
        End Sub
        Default Public Overloads ReadOnly Property Item(fieldName As String) As LookUpColumnInfo
            Get
                Return Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class ImageListBoxItem
        Public Property Value As Object
        Public Property Description As String
        Public Property ImageIndex As Integer = -1
        Public Sub New()
        End Sub
        Public Sub New(value As Object)
            Me.Value = value
        End Sub
        Public Sub New(value As Object, imageIndex As Integer)
            Me.Value = value : Me.ImageIndex = imageIndex
        End Sub
        Public Sub New(value As Object, description As String, imageIndex As Integer)
            Me.Value = value : Me.Description = description : Me.ImageIndex = imageIndex
        End Sub
        Public Overrides Function ToString() As String
            Return If(Description, Convert.ToString(Value))
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    Public Enum ImageLocation
        [Default] = 0
        TopCenter = 1
        TopLeft = 2
        TopRight = 3
        MiddleCenter = 4
        MiddleLeft = 5
        MiddleRight = 6
        BottomCenter = 7
        BottomLeft = 8
        BottomRight = 9
    End Enum

    Public Enum ImageAlignToText
        None = 0
        LeftTop = 1
        LeftCenter = 2
        LeftBottom = 3
        RightTop = 4
        RightCenter = 5
        RightBottom = 6
        TopLeft = 7
        TopCenter = 8
        TopRight = 9
        BottomLeft = 10
        BottomCenter = 11
        BottomRight = 12
    End Enum

    Public Enum HighlightStyle
        [Default] = 0
        Standard = 1
        Skinned = 2
        Standalone = 3
    End Enum

    Public Enum LabelAutoSizeMode
        [Default] = 0
        None = 1
        Horizontal = 2
        Vertical = 3
    End Enum

    Public Enum LineLocation
        [Default] = 0
        Top = 1
        Bottom = 2
        Left = 3
        Right = 4
        Center = 5
    End Enum

    Public Enum LabelLineOrientation
        [Default] = 0
        Horizontal = 1
        Vertical = 2
    End Enum

    Public Enum TileItemContentAlignment
        [Default] = 0
        TopLeft = 1
        TopCenter = 2
        TopRight = 3
        MiddleLeft = 4
        MiddleCenter = 5
        MiddleRight = 6
        BottomLeft = 7
        BottomCenter = 8
        BottomRight = 9
        Manual = 10
    End Enum

    Public Enum TileItemImageScaleMode
        [Default] = 0
        NoScale = 1
        Stretch = 2
        StretchHorizontal = 3
        StretchVertical = 4
        ZoomInside = 5
        ZoomOutside = 6
        Squeeze = 7
    End Enum

    Public Enum FindPanelBehavior
        [Default] = 0
        Filter = 1
        Search = 2
    End Enum

    Public Enum PopupFilterMode
        [Default] = 0
        StartsWith = 1
        Contains = 2
    End Enum

    Public Enum PopupWidthMode
        [Default] = 0
        ContentWidth = 1
        UseEditorWidth = 2
    End Enum

End Namespace

Namespace DevExpress.XtraEditors.Mask

    Public Enum MaskType
        None = 0
        DateTime = 1
        DateTimeAdvancingCaret = 2
        Numeric = 3
        RegEx = 4
        Regular = 5
        Simple = 6
        TimeSpan = 7
        Custom = 8
    End Enum

    Public Enum AutoCompleteType
        [Default] = 0
        None = 1
        Strong = 2
        Optimistic = 3
    End Enum

    ''' <summary>The mask of a text editor: how typed text becomes the edit value.</summary>
    Public Class MaskProperties
        Friend Event Changed As EventHandler
        Private _type As MaskType
        Private _mask As String = ""
        Public Property MaskType As MaskType
            Get
                Return _type
            End Get
            Set(value As MaskType)
                _type = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property EditMask As String
            Get
                Return _mask
            End Get
            Set(value As String)
                _mask = If(value, "")
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property UseMaskAsDisplayFormat As Boolean
        Public Property BeepOnError As Boolean
        Public Property IgnoreMaskBlank As Boolean = True
        Public Property SaveLiteral As Boolean = True
        Public Property ShowPlaceHolders As Boolean = True
        Public Property PlaceHolder As Char = "_"c
        Public Property AutoComplete As AutoCompleteType
        Public Property Culture As Globalization.CultureInfo

        Friend ReadOnly Property Culture_ As Globalization.CultureInfo
            Get
                Return If(Culture, Globalization.CultureInfo.CurrentCulture)
            End Get
        End Property

        ''' <summary>Text shown for a value under this mask.</summary>
        Friend Function Format(value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Select Case _type
                Case MaskType.Numeric
                    Dim d As Decimal
                    If Decimal.TryParse(Convert.ToString(value, Culture_), Globalization.NumberStyles.Any, Culture_, d) Then
                        If _mask = "" Then Return d.ToString(Culture_)
                        Try
                            Return d.ToString(NumericFormat(), Culture_)
                        Catch ex As FormatException
                            Return d.ToString(Culture_)
                        End Try
                    End If
                Case MaskType.DateTime, MaskType.DateTimeAdvancingCaret
                    If TypeOf value Is Date Then
                        Try
                            Return CDate(value).ToString(If(_mask = "", "d", _mask), Culture_)
                        Catch ex As FormatException
                            Return CDate(value).ToString(Culture_)
                        End Try
                    End If
            End Select
            ' Regular, RegEx, Simple and other mask types are shown as the plain string of the
            ' value here, without DevExpress's mask formatting.
            Return Convert.ToString(value)
        End Function

        Private Function NumericFormat() As String
            ' DevExpress numeric masks are .NET format strings, sometimes with a trailing "%" or a grouping pattern.
            Return _mask
        End Function

        ''' <summary>The value that typed text stands for under this mask.</summary>
        Friend Function Parse(text As String, ByRef result As Object) As Boolean
            Select Case _type
                Case MaskType.Numeric
                    If String.IsNullOrWhiteSpace(text) Then result = Nothing : Return True
                    Dim clean = text.Trim()
                    Dim d As Decimal
                    If Decimal.TryParse(clean, Globalization.NumberStyles.Any, Culture_, d) Then result = d : Return True
                    Return False
                Case MaskType.DateTime, MaskType.DateTimeAdvancingCaret
                    If String.IsNullOrWhiteSpace(text) Then result = Nothing : Return True
                    Dim dt As Date
                    If _mask <> "" AndAlso Date.TryParseExact(text.Trim(), _mask, Culture_, Globalization.DateTimeStyles.AllowWhiteSpaces, dt) Then result = dt : Return True
                    If Date.TryParse(text.Trim(), Culture_, Globalization.DateTimeStyles.AllowWhiteSpaces, dt) Then result = dt : Return True
                    Return False
                ' Regular, RegEx, Simple and other mask types hand back the typed text unchanged
                ' and always succeed here, unlike DevExpress, which checks the text against the
                ' mask pattern.
                Case Else
                    result = text
                    Return True
            End Select
        End Function

        ''' <summary>Whether a typed character may enter a box under this mask.</summary>
        Friend Function AcceptsChar(c As Char) As Boolean
            If Char.IsControl(c) Then Return True
            Select Case _type
                Case MaskType.Numeric
                    Dim nf = Culture_.NumberFormat
                    Return Char.IsDigit(c) OrElse nf.NumberDecimalSeparator.Contains(c) OrElse nf.NegativeSign.Contains(c) OrElse c = "."c
                Case MaskType.Simple
                    If _mask <> "" AndAlso _mask.Replace("9", "").Replace("0", "").Replace("#", "").Trim() <> _mask.Trim() AndAlso Not _mask.Any(Function(m) Char.IsLetter(m) AndAlso m <> "L"c AndAlso m <> "A"c AndAlso m <> "a"c AndAlso m <> "C"c) Then
                        Return Char.IsDigit(c) OrElse _mask.Contains(c)
                    End If
            End Select
            ' Characters for RegEx, Regular, date and most Simple masks are let through here,
            ' whereas DevExpress restricts typed input to what the mask allows.
            Return True
        End Function
    End Class

    ''' <summary>The text box inside a text editor.</summary>
    Public Class TextBoxMaskBox
        Inherits TextBox
        Public ReadOnly Property OwnerEdit As TextEdit
            Get
                Return TryCast(Parent, TextEdit)
            End Get
        End Property
        Public Property MaskBoxText As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property
    End Class

End Namespace
