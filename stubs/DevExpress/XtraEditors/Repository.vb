' Stand-in for DevExpress (DevExpress.XtraEditors.Repository): the settings objects behind each editor.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.LookAndFeel

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>Settings shared by all editors; tells the owning editor when something that shows changes.</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initCount += 1
            BeginUpdate()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initCount = Math.Max(0, _initCount - 1)
            EndUpdate()
        End Sub
        Private _initCount As Integer
        ''' <summary>True between BeginInit and EndInit (the designer's setup): the editor raises no value events then.</summary>
        Public ReadOnly Property IsLoading As Boolean
            Get
                Return _initCount > 0
            End Get
        End Property
        Friend OwnerEdit As BaseEdit
        Private _lock As Integer
        Private _readOnly As Boolean
        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property Appearance As New AppearanceObject()
        Public Property AppearanceDisabled As New AppearanceObject()
        Public Property AppearanceFocused As New AppearanceObject()
        Public Property AppearanceReadOnly As New AppearanceObject()
        Public Property AllowFocused As Boolean = True
        Public Property AutoHeight As Boolean = True
        Public Property BorderStyle As BorderStyles
        Public Property LookAndFeel As New UserLookAndFeel()
        Public Property EditValueChangedFiringMode As EditValueChangedFiringMode
        Public Property AllowMouseWheel As Boolean = True
        Public Property DisplayFormat As New FormatInfo()
        Public Property EditFormat As New FormatInfo()
        Public Property AllowHtmlDraw As DefaultBoolean = DefaultBoolean.Default
        Public Property ExportMode As Integer
        Public Property ContextImage As Image
        Private _nullText As String = ""
        Public Property NullText As String
            Get
                Return _nullText
            End Get
            Set(value As String)
                _nullText = If(value, "")
                OnChanged()
            End Set
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
                OnChanged()
            End Set
        End Property

        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler
        Public Event Click As EventHandler
        Public Event Validating As CancelEventHandler

        Public Sub BeginUpdate()
            _lock += 1
        End Sub
        Public Sub EndUpdate()
            If _lock > 0 Then _lock -= 1
            OnChanged()
        End Sub
        Public Sub CancelUpdate()
            If _lock > 0 Then _lock -= 1
        End Sub
        Public ReadOnly Property IsLockUpdate As Boolean
            Get
                Return _lock > 0
            End Get
        End Property
        ''' <summary>Lets the owning editor bring its inner control up to date.</summary>
        Protected Friend Sub OnChanged()
            If _lock = 0 AndAlso OwnerEdit IsNot Nothing Then OwnerEdit.OnPropertiesChanged()
        End Sub
        ''' <summary>
        ''' This stub's Assign copies only the read-only flag, the null text and the main appearance
        ''' and ignores every other setting, while DevExpress's Assign copies the source item's
        ''' settings as a whole.
        ''' </summary>
        Public Overridable Sub Assign(item As RepositoryItem)
            If item Is Nothing Then Return
            _readOnly = item._readOnly : _nullText = item._nullText
            Appearance.Assign(item.Appearance)
        End Sub
        Friend Sub RaiseEditValueChanged(sender As Object, e As EventArgs)
            RaiseEvent EditValueChanged(sender, e)
        End Sub
        Friend Sub RaiseEditValueChanging(sender As Object, e As ChangingEventArgs)
            RaiseEvent EditValueChanging(sender, e)
        End Sub
        Friend Sub RaiseClick(sender As Object, e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub
        Public Overridable Function GetDisplayText(editValue As Object) As String
            Dim s = DisplayFormat.GetDisplayText(editValue)
            If s = "" AndAlso (editValue Is Nothing OrElse IsDBNull(editValue)) Then Return NullText
            Return s
        End Function
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Private _maxLength As Integer
        Private _casing As CharacterCasing = CharacterCasing.Normal
        Private _usePwd As Boolean
        Private _pwdChar As Char = ChrW(0)
        Public ReadOnly Property Mask As New MaskProperties()
        Public Property NullValuePrompt As String = ""
        Public Property NullValuePromptShowForEmptyValue As Boolean
        Public Property HideSelection As Boolean = True
        Public Property ValidateOnEnterKey As Boolean
        Public Property AllowNullInput As DefaultBoolean = DefaultBoolean.Default
        Public Property XlsExportNativeFormat As DefaultBoolean
        Public Sub New()
            AddHandler Mask.Changed, Sub(s, e) OnChanged()
        End Sub
        Public Property MaxLength As Integer
            Get
                Return _maxLength
            End Get
            Set(value As Integer)
                _maxLength = value : OnChanged()
            End Set
        End Property
        Public Property CharacterCasing As CharacterCasing
            Get
                Return _casing
            End Get
            Set(value As CharacterCasing)
                _casing = value : OnChanged()
            End Set
        End Property
        Public Property UseSystemPasswordChar As Boolean
            Get
                Return _usePwd
            End Get
            Set(value As Boolean)
                _usePwd = value : OnChanged()
            End Set
        End Property
        Public Property PasswordChar As Char
            Get
                Return _pwdChar
            End Get
            Set(value As Char)
                _pwdChar = value : OnChanged()
            End Set
        End Property
        Public Overrides Function GetDisplayText(editValue As Object) As String
            If Mask.MaskType <> MaskType.None AndAlso (DisplayFormat.FormatType = FormatType.None OrElse Mask.UseMaskAsDisplayFormat) Then
                Dim s = Mask.Format(editValue)
                If s = "" Then Return NullText
                Return s
            End If
            Return MyBase.GetDisplayText(editValue)
        End Function
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit
        Private _style As TextEditStyles
        Public ReadOnly Property Buttons As New EditorButtonCollection()
        Public Property ButtonsStyle As BorderStyles
        Public Event ButtonClick As ButtonPressedEventHandler
        Public Event ButtonPressed As ButtonPressedEventHandler
        ' Counts changes of the button list, so that editors rebuild their buttons only when it changed.
        Friend ButtonsVersion As Integer = 1
        Public Sub New()
            AddHandler Buttons.CollectionChanged, Sub(s, e)
                                                      ButtonsVersion += 1
                                                      OnChanged()
                                                  End Sub
        End Sub
        Public Property TextEditStyle As TextEditStyles
            Get
                Return _style
            End Get
            Set(value As TextEditStyles)
                _style = value : OnChanged()
            End Set
        End Property
        Friend Sub RaiseButtonClick(sender As Object, e As ButtonPressedEventArgs)
            RaiseEvent ButtonPressed(sender, e)
            RaiseEvent ButtonClick(sender, e)
        End Sub
    End Class

    Public Class RepositoryItemPopupBase
        Inherits RepositoryItemButtonEdit
        Public Property AppearanceDropDown As New AppearanceObject()
        Public Property ShowDropDown As ShowDropDown = ShowDropDown.SingleClick
        Public Property CloseUpKey As New KeyShortcut(Keys.F4)
        Public Property PopupSizeable As Boolean
        Public Property ShowPopupShadow As Boolean = True
        Public Property PopupFormSize As Size
        Public Property PopupFormMinSize As Size
        Public Property PopupWidthMode As PopupWidthMode
        Public Property ImmediatePopup As Boolean
        Public Property PopupBorderStyle As Integer
        Public Property HighlightedItemStyle As HighlightStyle
        Public Property UseCtrlScroll As Boolean
        Public Property CycleOnDblClick As Boolean = True
        Public Property ShowPopupCloseButton As Boolean = True
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemPopupBase
        Public ReadOnly Property Items As ComboBoxItemCollection
        Public Property DropDownRows As Integer = 7
        Public Property Sorted As Boolean
        Public Property AutoComplete As Boolean = True
        Public Property AppearanceItemDisabled As New AppearanceObject()
        Public Property AppearanceItemHighlight As New AppearanceObject()
        Public Property AppearanceItemSelected As New AppearanceObject()
        Public Property DropDownItemHeight As Integer
        Public Sub New()
            Me.New(New ComboBoxItemCollection())
        End Sub
        Protected Sub New(items As ComboBoxItemCollection)
            Me.Items = items
            AddHandler items.CollectionChanged, Sub(s, e) OnChanged()
        End Sub
    End Class

    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItemComboBox
        Public Property SmallImages As Object
        Public Property LargeImages As Object
        Public Property GlyphAlignment As HorzAlignment
        Public Sub New()
            MyBase.New(New ImageComboBoxItemCollection())
        End Sub
        Public Shadows ReadOnly Property Items As ImageComboBoxItemCollection
            Get
                Return DirectCast(MyBase.Items, ImageComboBoxItemCollection)
            End Get
        End Property
        Public Overrides Function GetDisplayText(editValue As Object) As String
            Dim it = Items.GetItem(editValue)
            If it IsNot Nothing Then Return it.Description
            Return MyBase.GetDisplayText(editValue)
        End Function
    End Class

    Public Class RepositoryItemMRUEdit
        Inherits RepositoryItemComboBox
    End Class

    Public Class RepositoryItemCheckedComboBoxEdit
        Inherits RepositoryItemPopupContainerEdit
        Private _ds As Object
        Private _display As String = ""
        Private _value As String = ""
        Public ReadOnly Property Items As New CheckedListBoxItemCollection()
        Public Property SeparatorChar As Char = ","c
        Public Property SynchronizeEditValueWithCheckedItems As Boolean = True
        Public Property SelectAllItemVisible As Boolean = True
        Public Property SelectAllItemCaption As String = "(Select All)"
        Public Property IncrementalSearch As Boolean
        Public Property DropDownRows As Integer = 7
        Public Property ShowButtons As Boolean = True
        Public Property AllowMultiSelect As Boolean
        Public Property EditValueType As Integer
        Friend Event ItemCheckChanged As EventHandler
        Public Sub New()
            AddHandler Items.CollectionChanged, Sub(s, e) OnChanged()
            AddHandler Items.ItemCheckChanged, Sub(s, e) RaiseEvent ItemCheckChanged(s, e)
        End Sub
        Public Property DataSource As Object
            Get
                Return _ds
            End Get
            Set(value As Object)
                _ds = value : FillFromDataSource()
            End Set
        End Property
        Public Property DisplayMember As String
            Get
                Return _display
            End Get
            Set(value As String)
                _display = If(value, "") : FillFromDataSource()
            End Set
        End Property
        Public Property ValueMember As String
            Get
                Return _value
            End Get
            Set(value As String)
                _value = If(value, "") : FillFromDataSource()
            End Set
        End Property
        ''' <summary>Builds the items from the bound list, keeping the checks of values still there.</summary>
        Friend Sub FillFromDataSource()
            If _ds Is Nothing Then Return
            Dim checkedValues = Items.GetCheckedValues()
            Items.BeginUpdate()
            Try
                Items.Clear()
                For Each row In DataRows.Enumerate(_ds)
                    Dim v = DataRows.GetField(row, _value)
                    Dim d = Convert.ToString(DataRows.GetField(row, If(_display = "", _value, _display)))
                    Dim it As New CheckedListBoxItem(v, d)
                    If checkedValues.Any(Function(c) ImageComboBoxItemCollection.ValuesEqual(c, v)) Then it.CheckState = CheckState.Checked
                    Items.Add(it)
                Next
            Finally
                Items.EndUpdate()
            End Try
        End Sub
        Public Function GetCheckedItems() As Object
            Return String.Join(SeparatorChar & " ", Items.GetCheckedValues().Select(Function(v) Convert.ToString(v)))
        End Function
    End Class

    ''' <summary>Reads rows and fields out of the data sources that editors are bound to.</summary>
    Friend NotInheritable Class DataRows
        Public Shared Iterator Function Enumerate(ds As Object) As IEnumerable(Of Object)
            If ds Is Nothing Then Return
            If TypeOf ds Is DataSet Then
                Dim set1 = DirectCast(ds, DataSet)
                If set1.Tables.Count = 0 Then Return
                ds = set1.Tables(0)
            End If
            If TypeOf ds Is DataTable Then ds = DirectCast(ds, DataTable).DefaultView
            If TypeOf ds Is BindingSource Then ds = DirectCast(ds, BindingSource).List
            If TypeOf ds Is IListSource Then ds = DirectCast(ds, IListSource).GetList()
            Dim en = TryCast(ds, IEnumerable)
            If en Is Nothing Then Return
            For Each o In en
                Yield o
            Next
        End Function
        Public Shared Function GetField(row As Object, member As String) As Object
            If row Is Nothing Then Return Nothing
            If String.IsNullOrEmpty(member) Then Return row
            Dim drv = TryCast(row, DataRowView)
            If drv IsNot Nothing Then
                If drv.Row.Table.Columns.Contains(member) Then Return drv(member)
                Return Nothing
            End If
            Dim dr = TryCast(row, DataRow)
            If dr IsNot Nothing Then
                If dr.Table.Columns.Contains(member) Then Return dr(member)
                Return Nothing
            End If
            Dim p = TypeDescriptor.GetProperties(row).Find(member, True)
            If p IsNot Nothing Then Return p.GetValue(row)
            Return Nothing
        End Function
        Public Shared Function MemberNames(ds As Object) As List(Of String)
            Dim list As New List(Of String)
            Dim dt As DataTable = TryCast(ds, DataTable)
            If dt Is Nothing AndAlso TypeOf ds Is DataView Then dt = DirectCast(ds, DataView).Table
            If dt Is Nothing AndAlso TypeOf ds Is DataSet AndAlso DirectCast(ds, DataSet).Tables.Count > 0 Then dt = DirectCast(ds, DataSet).Tables(0)
            If dt IsNot Nothing Then
                For Each c As DataColumn In dt.Columns
                    list.Add(c.ColumnName)
                Next
            End If
            Return list
        End Function
    End Class

    Public Class RepositoryItemLookUpEditBase
        Inherits RepositoryItemPopupBase
        Private _ds As Object
        Private _display As String = ""
        Private _value As String = ""
        Public Property BestFitMode As BestFitMode
        Public Property SearchMode As SearchMode = SearchMode.AutoComplete
        Public Property CaseSensitiveSearch As Boolean
        Public Property HeaderClickMode As HeaderClickMode
        Public Property HotTrackItems As Boolean = True
        Public Property DropDownRows As Integer = 7
        Public Property AppearanceDropDownHeader As New AppearanceObject()
        Public Property AutoSearchColumnIndex As Integer
        Public Property ShowFooter As Boolean = True
        Public Property ShowHeader As Boolean = True
        Public Property ShowLines As Boolean = True
        Public Property PopupWidth As Integer
        Public Property ShowClearButton As Boolean = True
        Public Property PopupFilterMode As PopupFilterMode
        Public Property DataSource As Object
            Get
                Return _ds
            End Get
            Set(value As Object)
                _ds = value : OnChanged()
            End Set
        End Property
        Public Property DisplayMember As String
            Get
                Return _display
            End Get
            Set(value As String)
                _display = If(value, "") : OnChanged()
            End Set
        End Property
        Public Property ValueMember As String
            Get
                Return _value
            End Get
            Set(value As String)
                _value = If(value, "") : OnChanged()
            End Set
        End Property
        ''' <summary>The bound row whose value member equals the value, or Nothing.</summary>
        Public Function GetDataSourceRowByKeyValue(keyValue As Object) As Object
            If keyValue Is Nothing OrElse IsDBNull(keyValue) Then Return Nothing
            For Each row In DataRows.Enumerate(_ds)
                If ImageComboBoxItemCollection.ValuesEqual(DataRows.GetField(row, _value), keyValue) Then Return row
            Next
            Return Nothing
        End Function
        Public Function GetDataSourceRowByDisplayValue(displayValue As Object) As Object
            For Each row In DataRows.Enumerate(_ds)
                If ImageComboBoxItemCollection.ValuesEqual(DataRows.GetField(row, DisplayField), displayValue) Then Return row
            Next
            Return Nothing
        End Function
        Public Function GetKeyValueByDisplayText(displayText As String) As Object
            Dim row = GetDataSourceRowByDisplayValue(displayText)
            Return If(row Is Nothing, Nothing, DataRows.GetField(row, _value))
        End Function
        Public Function GetDisplayValueByKeyValue(keyValue As Object) As Object
            Dim row = GetDataSourceRowByKeyValue(keyValue)
            Return If(row Is Nothing, Nothing, DataRows.GetField(row, DisplayField))
        End Function
        Friend ReadOnly Property DisplayField As String
            Get
                Return If(_display = "", _value, _display)
            End Get
        End Property
        Public Overrides Function GetDisplayText(editValue As Object) As String
            Dim d = GetDisplayValueByKeyValue(editValue)
            If d IsNot Nothing Then Return Convert.ToString(d)
            If editValue Is Nothing OrElse IsDBNull(editValue) Then Return NullText
            Return If(_ds Is Nothing, Convert.ToString(editValue), "")
        End Function
    End Class

    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItemLookUpEditBase
        Public ReadOnly Property Columns As New LookUpColumnInfoCollection()
        Public Sub PopulateColumns()
            Columns.Clear()
            For Each n In DataRows.MemberNames(DataSource)
                Columns.Add(New LookUpColumnInfo(n))
            Next
        End Sub
        ''' <summary>
        ''' The body is empty in this stub, so calling it changes nothing, unlike DevExpress, where
        ''' ForceInitialize completes the item's initialization.
        ''' </summary>
        Public Sub ForceInitialize()
        End Sub
    End Class

    Public Enum GridLookUpViewType
        [Default] = 0
        GridView = 1
        TileView = 2
        Tile = 2
    End Enum

    Public Class RepositoryItemGridLookUpEditBase
        Inherits RepositoryItemLookUpEditBase
        ''' <summary>The grid view shown in the popup (a stand-in grid view object).</summary>
        Public Property View As Object = New DevExpress.XtraGrid.Views.Grid.GridView()
        Public Property PopupView As Object
            Get
                Return View
            End Get
            Set(value As Object)
                View = value
            End Set
        End Property
        Public Property ViewType As GridLookUpViewType
        Public Property PopupFindMode As Integer
        Public Sub PopulateViewColumns()
            If View Is Nothing Then Return
            Try
                CallByName(View, "PopulateColumns", CallType.Method, DataSource)
            Catch ex As MissingMemberException
            End Try
        End Sub
    End Class

    Public Class RepositoryItemGridLookUpEdit
        Inherits RepositoryItemGridLookUpEditBase
    End Class

    Public Class RepositoryItemSearchLookUpEdit
        Inherits RepositoryItemGridLookUpEditBase
    End Class

    ''' <summary>Calendar appearances; stored only.</summary>
    Public Class CalendarAppearance
        Public Property Button As New AppearanceObject()
        Public Property ButtonHighlighted As New AppearanceObject()
        Public Property ButtonPressed As New AppearanceObject()
        Public Property CalendarHeader As New AppearanceObject()
        Public Property DayCell As New AppearanceObject()
        Public Property DayCellDisabled As New AppearanceObject()
        Public Property DayCellHighlighted As New AppearanceObject()
        Public Property DayCellHoliday As New AppearanceObject()
        Public Property DayCellInactive As New AppearanceObject()
        Public Property DayCellPressed As New AppearanceObject()
        Public Property DayCellSelected As New AppearanceObject()
        Public Property DayCellSpecial As New AppearanceObject()
        Public Property DayCellSpecialHighlighted As New AppearanceObject()
        Public Property DayCellSpecialPressed As New AppearanceObject()
        Public Property DayCellSpecialSelected As New AppearanceObject()
        Public Property DayCellToday As New AppearanceObject()
        Public Property Header As New AppearanceObject()
        Public Property HeaderHighlighted As New AppearanceObject()
        Public Property HeaderPressed As New AppearanceObject()
        Public Property WeekDay As New AppearanceObject()
        Public Property WeekNumber As New AppearanceObject()
    End Class

    Public Class RepositoryItemDateEdit
        Inherits RepositoryItemPopupBase
        Public Property CalendarTimeProperties As New RepositoryItemTimeEdit()
        Public Property AppearanceCalendar As New CalendarAppearance()
        Public Property NullDate As Object
        Public Property TodayDate As Date = Date.Today
        Public Property MinValue As Date = Date.MinValue
        Public Property MaxValue As Date = Date.MinValue
        Public Property ShowToday As Boolean = True
        Public Property ShowClear As Boolean = True
        Public Property VistaDisplayMode As DefaultBoolean
        Public Property VistaEditTime As DefaultBoolean
        Public Property CalendarView As Integer
        Public Property FirstDayOfWeek As DayOfWeek = DayOfWeek.Sunday
        Public Sub New()
            Mask.MaskType = MaskType.DateTime
            Mask.EditMask = "d"
        End Sub
    End Class

    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItemButtonEdit
        Public Property TimeEditStyle As Integer
        Public Sub New()
            Mask.MaskType = MaskType.DateTime
            Mask.EditMask = "T"
        End Sub
    End Class

    Public Class RepositoryItemSpinEdit
        Inherits RepositoryItemButtonEdit
        Public Property MinValue As Decimal
        Public Property MaxValue As Decimal
        Public Property Increment As Decimal = 1D
        Public Property IsFloatValue As Boolean = True
        Public Property SpinStyle As SpinStyles
        Public Property AllowNullInput2 As Boolean
        Public Sub New()
            Mask.MaskType = MaskType.Numeric
        End Sub
        ''' <summary>The value kept within MinValue..MaxValue when a range is set.</summary>
        Friend Function Clamp(v As Decimal) As Decimal
            If MinValue <> 0D OrElse MaxValue <> 0D Then
                If v < MinValue Then v = MinValue
                If v > MaxValue Then v = MaxValue
            End If
            If Not IsFloatValue Then v = Decimal.Truncate(v)
            Return v
        End Function
    End Class

    Public Class RepositoryItemCalcEdit
        Inherits RepositoryItemSpinEdit
    End Class

    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit
        Private _scroll As ScrollBars = ScrollBars.Vertical
        Public Property WordWrap As Boolean = True
        Public Property AcceptsReturn As Boolean = True
        Public Property AcceptsTab As Boolean
        Public Property LinesCount As Integer
        Public Property ScrollBars As ScrollBars
            Get
                Return _scroll
            End Get
            Set(value As ScrollBars)
                _scroll = value : OnChanged()
            End Set
        End Property
    End Class

    Public Class RepositoryItemMemoExEdit
        Inherits RepositoryItemMemoEdit
    End Class

    Public Class CheckBoxOptions
        Public Property Style As CheckBoxStyle
        Public Property SvgImageSize As Size
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
        Private _caption As String = "Check"
        Public Property CheckBoxOptions As New CheckBoxOptions()
        Public Property CheckStyle As CheckStyles
        Public Property ValueChecked As Object = True
        Public Property ValueUnchecked As Object = False
        Public Property ValueGrayed As Object
        Public Property DisplayValueChecked As String = ""
        Public Property DisplayValueUnchecked As String = ""
        Public Property DisplayValueGrayed As String = ""
        Public Property GlyphAlignment As HorzAlignment
        Public Property FullFocusRect As Boolean
        Public Property AllowGrayed As Boolean
        Public Property ImageOptions As New EditorButtonImageOptions()
        Public Event CheckedChanged As EventHandler
        Public Event CheckStateChanged As EventHandler
        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "") : OnChanged()
            End Set
        End Property
        Friend Sub RaiseCheckedChanged(sender As Object, e As EventArgs)
            RaiseEvent CheckedChanged(sender, e)
        End Sub
        Friend Sub RaiseCheckStateChanged(sender As Object, e As EventArgs)
            RaiseEvent CheckStateChanged(sender, e)
        End Sub
        ''' <summary>DisplayValueChecked / DisplayValueUnchecked, or the library's own Checked / Unchecked when they are empty.</summary>
        Public Overrides Function GetDisplayText(editValue As Object) As String
            If ImageComboBoxItemCollection.ValuesEqual(editValue, ValueChecked) Then Return If(DisplayValueChecked = "", "Checked", DisplayValueChecked)
            Return If(DisplayValueUnchecked = "", "Unchecked", DisplayValueUnchecked)
        End Function
    End Class

    Public Class RepositoryItemToggleSwitch
        Inherits RepositoryItemCheckEdit
        Public Property OnText As String = "On"
        Public Property OffText As String = "Off"
        Public Property ShowText As Boolean = True
    End Class

    Public Class RepositoryItemRadioGroup
        Inherits RepositoryItem
        Private _columns As Integer
        Public ReadOnly Property Items As New RadioGroupItemCollection()
        Public Property ColumnIndent As Integer
        Public Property GlyphAlignment As HorzAlignment
        Public Property ItemsLayout As Integer
        Public Property EnableFocusRect As Boolean
        Public Sub New()
            AddHandler Items.CollectionChanged, Sub(s, e) OnChanged()
        End Sub
        Public Property Columns As Integer
            Get
                Return _columns
            End Get
            Set(value As Integer)
                _columns = value : OnChanged()
            End Set
        End Property
    End Class

    Public Class PictureEditOptionsMask
        Public Property MaskType As PictureEditMaskType
    End Class

    Public Class RepositoryItemPictureEdit
        Inherits RepositoryItem
        Private _size As PictureSizeMode
        Public Property ShowMenu As Boolean = True
        Public Property ShowZoomSubMenu As DefaultBoolean
        Public Property ShowEditMenuItem As DefaultBoolean
        Public Property ShowCameraMenuItem As CameraMenuItemVisibility
        Public Property ShowScrollBars As Boolean
        Public Property ZoomAccelerationFactor As Double = 1
        Public Property PictureAlignment As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property PictureStoreMode As Integer
        Public Property OptionsMask As New PictureEditOptionsMask()
        Public Property SizeMode As PictureSizeMode
            Get
                Return _size
            End Get
            Set(value As PictureSizeMode)
                _size = value : OnChanged()
            End Set
        End Property
    End Class

    Public Class RepositoryItemImageEdit
        Inherits RepositoryItemPictureEdit
    End Class

    Public Class RepositoryItemBaseProgressBar
        Inherits RepositoryItem
        Public Property ProgressViewStyle As ProgressViewStyle
        Public Property EndColor As Color
        Public Property StartColor As Color
        Public Property ShowTitle As Boolean
        Public Property PercentView As Boolean = True
        Public Property FlowAnimationEnabled As Boolean
        Public Property FlowAnimationDuration As Integer
        Public Property ProgressKind As Integer
    End Class

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItemBaseProgressBar
        Private _min As Integer
        Private _max As Integer = 100
        Public Property [Step] As Integer = 10
        Public Property Minimum As Integer
            Get
                Return _min
            End Get
            Set(value As Integer)
                _min = value : OnChanged()
            End Set
        End Property
        Public Property Maximum As Integer
            Get
                Return _max
            End Get
            Set(value As Integer)
                _max = value : OnChanged()
            End Set
        End Property
    End Class

    Public Class RepositoryItemMarqueeProgressBar
        Inherits RepositoryItemBaseProgressBar
        Public Property MarqueeAnimationSpeed As Integer = 100
        Public Property Stopped As Boolean
    End Class

    Public Class RepositoryItemHyperLinkEdit
        Inherits RepositoryItemButtonEdit
        Public Property Image As Image
        Public Property ImageAlignment As HorzAlignment
        Public Property StartKey As KeyShortcut
        Public Property Caption As String = ""
        Public Property SingleClick As Boolean
        Public Event OpenLink As OpenLinkEventHandler
        Friend Sub RaiseOpenLink(sender As Object, e As OpenLinkEventArgs)
            RaiseEvent OpenLink(sender, e)
        End Sub
    End Class

    Public Class RepositoryItemZoomTrackBar
        Inherits RepositoryItem
        Public Property Alignment As Integer
        Public Property Minimum As Integer
        Public Property Maximum As Integer = 10
        Public Property Middle As Integer = 5
        Public Property SmallChange As Integer = 1
        Public Property LargeChange As Integer = 5
    End Class

    Public Class RepositoryItemTrackBar
        Inherits RepositoryItemZoomTrackBar
    End Class

    Public Class RepositoryItemSearchControl
        Inherits RepositoryItemPopupBase
        Public Property AllowAutoApply As Boolean = True
        Public Property FindDelay As Integer = 1000
        Public Property ShowSearchButton As Boolean = True
        Public Property ShowClearButton As Boolean = True
    End Class

    Public Class RepositoryItemColorEdit
        Inherits RepositoryItemPopupBase
    End Class

    ''' <summary>A clear button for search editors.</summary>
    Public Class ClearButton
        Inherits EditorButton
        Public Sub New()
            MyBase.New(ButtonPredefines.Clear)
        End Sub
    End Class

    Public Class SearchButton
        Inherits EditorButton
        Public Sub New()
            MyBase.New(ButtonPredefines.Search)
        End Sub
    End Class

    ''' <summary>Holds repository items shared by grids and bars.</summary>
    Public Class PersistentRepository
        Inherits Component
        Public ReadOnly Property Items As New List(Of RepositoryItem)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
    End Class

End Namespace
