' Stand-in for DevExpress (DevExpress.Utils): appearance, format and tool-tip helpers on System.Windows.Forms.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [True] = 0
        [False] = 1
        [Default] = 2
    End Enum

    Public Enum HorzAlignment
        [Default] = 0
        Near = 1
        Center = 2
        Far = 3
    End Enum

    Public Enum VertAlignment
        [Default] = 0
        Top = 1
        Center = 2
        Bottom = 3
    End Enum

    Public Enum WordWrap
        [Default] = 0
        Wrap = 1
        NoWrap = 2
    End Enum

    Public Enum Trimming
        [Default] = 0
        None = 1
        Character = 2
        Word = 3
        EllipsisCharacter = 4
        EllipsisWord = 5
        EllipsisPath = 6
    End Enum

    Public Enum FormatType
        None = 0
        Numeric = 1
        DateTime = 2
        Custom = 3
    End Enum

    Public Enum GroupStyle
        [Default] = 0
        Title = 1
        Inherited = 2
        Light = 3
        Card = 4
    End Enum

    Public Enum GroupElementLocation
        [Default] = 0
        BeforeText = 1
        AfterText = 2
    End Enum

    Public Enum Locations
        [Default] = 0
        Left = 1
        Top = 2
        Right = 3
        Bottom = 4
    End Enum

    Public Enum ToolTipIconType
        None = 0
        Application = 1
        Asterisk = 2
        [Error] = 3
        Exclamation = 4
        Hand = 5
        Information = 6
        Question = 7
        Warning = 8
        WindLogo = 9
    End Enum

    Public Enum ToolTipLocation
        [Default] = 0
        BottomLeft = 1
        BottomCenter = 2
        BottomRight = 3
        TopLeft = 4
        TopCenter = 5
        TopRight = 6
    End Enum

    Public Enum ToolTipType
        [Default] = 0
        Standard = 1
        SuperTip = 2
        Flyout = 3
    End Enum

    Public Enum EditorShowMode
        [Default] = 0
        MouseDown = 1
        MouseUp = 2
        Click = 3
        MouseDownFocused = 4
    End Enum

    ''' <summary>Which parts of an appearance are in force.</summary>
    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseBorderColor As Boolean
        Public Property UseTextOptions As Boolean
        Public Property UseImage As Boolean
        Public Property UseImageAlign As Boolean
        Public Property UseImageIndex As Boolean
        Public Property UseImageList As Boolean
        Public Property UseLinkColor As Boolean
        Public Property UsePressedColor As Boolean
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
        Public Property VAlignment As VertAlignment
        Public Property WordWrap As WordWrap
        Public Property Trimming As Trimming
        Public Property HotkeyPrefix As Integer
    End Class

    ''' <summary>Stored look of an element: font, colours, text options.</summary>
    Public Class AppearanceObject
        Private Shared _defaultFont As Font = SystemFonts.DefaultFont
        Public Shared Property DefaultFont As Font
            Get
                Return _defaultFont
            End Get
            Set(value As Font)
                If value IsNot Nothing Then _defaultFont = value
            End Set
        End Property
        Public Shared Property DefaultMenuFont As Font

        Private _font As Font
        Public Property Font As Font
            Get
                Return If(_font, _defaultFont)
            End Get
            Set(value As Font)
                _font = value
                Options.UseFont = value IsNot Nothing
            End Set
        End Property
        ''' <summary>
        ''' In DevExpress, setting a colour also turns on its Use option, such as UseForeColor or
        ''' UseBackColor. Here only the Font setter updates Options.
        ''' </summary>
        Public Property ForeColor As Color = Color.Empty
        Public Property BackColor As Color = Color.Empty
        Public Property BackColor2 As Color = Color.Empty
        Public Property BorderColor As Color = Color.Empty
        Public Property LinkColor As Color = Color.Empty
        Public Property PressedColor As Color = Color.Empty
        Public Property GradientMode As System.Drawing.Drawing2D.LinearGradientMode
        Public Property Image As Image
        Public Property ImageAlign As ContentAlignment
        Public Property ImageIndex As Integer = -1
        Public Property ImageList As Object
        Public Property Options As New AppearanceOptions()
        Public Property TextOptions As New TextOptions()

        ''' <summary>
        ''' Copies only the font and the fore and back colours; DevExpress Assign copies every
        ''' appearance setting, options and text options included.
        ''' </summary>
        Public Sub Assign(source As AppearanceObject)
            If source Is Nothing Then Return
            _font = source._font : ForeColor = source.ForeColor : BackColor = source.BackColor
        End Sub
        ''' <summary>
        ''' Likewise clears only the font and the two colours, where DevExpress resets all settings.
        ''' </summary>
        Public Sub Reset()
            _font = Nothing : ForeColor = Color.Empty : BackColor = Color.Empty
        End Sub
    End Class

    ''' <summary>Normal/hovered/pressed/disabled appearances of one element.</summary>
    Public Class StateAppearances
        Public Property Normal As New AppearanceObject()
        Public Property Hovered As New AppearanceObject()
        Public Property Pressed As New AppearanceObject()
        Public Property Disabled As New AppearanceObject()
    End Class

    ''' <summary>How a value is turned into display text.</summary>
    Public Class FormatInfo
        Public Property FormatType As FormatType
        Public Property FormatString As String = ""
        Public Property Format As IFormatProvider

        ''' <summary>
        ''' The Format provider is never used here, so text follows the current culture; DevExpress
        ''' formats with that provider.
        ''' </summary>
        Public Function GetDisplayText(value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If FormatType = FormatType.None OrElse String.IsNullOrEmpty(FormatString) Then Return Convert.ToString(value)
            Dim f = TryCast(value, IFormattable)
            Try
                If f IsNot Nothing Then
                    If FormatString.Contains("{") Then Return String.Format(FormatString, value)
                    Return f.ToString(FormatString, Nothing)
                End If
                If FormatString.Contains("{") Then Return String.Format(FormatString, value)
            Catch ex As FormatException
            End Try
            Return Convert.ToString(value)
        End Function
    End Class

    ''' <summary>A keyboard shortcut made of a key and its modifiers.</summary>
    Public Class KeyShortcut
        Public Shared ReadOnly Empty As New KeyShortcut(Keys.None)
        Public ReadOnly Property Key As Keys
        Public Sub New(key As Keys)
            Me.Key = key
        End Sub
        Public ReadOnly Property IsExist As Boolean
            Get
                Return Key <> Keys.None
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return If(Key = Keys.None, "", New KeysConverter().ConvertToString(Key))
        End Function
    End Class

    <Serializable>
    Public Structure PointFloat
        Public Property X As Single
        Public Property Y As Single
        Public Sub New(x As Single, y As Single)
            Me.X = x : Me.Y = y
        End Sub
        Public Shared ReadOnly Property Empty As PointFloat
            Get
                Return New PointFloat(0, 0)
            End Get
        End Property
        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return X = 0 AndAlso Y = 0
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return String.Format("{0}, {1}", X, Y)
        End Function
    End Structure

    Public Class BaseToolTipItem
        Public Property Text As String = ""
        Public Property Image As Image
        Public Property LeftIndent As Integer
        Public Property Appearance As New AppearanceObject()
        Public Property AllowHtmlText As DefaultBoolean = DefaultBoolean.Default
    End Class

    Public Class ToolTipItem
        Inherits BaseToolTipItem
    End Class

    Public Class ToolTipTitleItem
        Inherits BaseToolTipItem
    End Class

    Public Class ToolTipSeparatorItem
        Inherits BaseToolTipItem
    End Class

    ''' <summary>A tool-tip made of title and text items; shown as their joined text.</summary>
    Public Class SuperToolTip
        Public ReadOnly Property Items As New List(Of BaseToolTipItem)
        Public Property AllowHtmlText As DefaultBoolean = DefaultBoolean.Default
        Public Function ToText() As String
            Return String.Join(Environment.NewLine, Items.Where(Function(i) Not String.IsNullOrEmpty(i.Text)).Select(Function(i) i.Text))
        End Function
        Public Overrides Function ToString() As String
            Return ToText()
        End Function
    End Class

    ''' <summary>Tool-tips for controls, shown through a WinForms ToolTip.</summary>
    Public Class ToolTipController
        Inherits Component
        Implements ISupportInitialize
        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private ReadOnly _tip As New ToolTip()
        Private ReadOnly _titles As New Dictionary(Of Control, String)
        Public Property Appearance As New AppearanceObject()
        Public Property AppearanceTitle As New AppearanceObject()
        Public Property ToolTipLocation As ToolTipLocation
        Public Property ToolTipType As ToolTipType
        Public Property Rounded As Boolean
        Public Property AllowHtmlText As Boolean
        Public Property AutoPopDelay As Integer
            Get
                Return _tip.AutoPopDelay
            End Get
            Set(value As Integer)
                _tip.AutoPopDelay = value
            End Set
        End Property
        Public Property InitialDelay As Integer
            Get
                Return _tip.InitialDelay
            End Get
            Set(value As Integer)
                _tip.InitialDelay = value
            End Set
        End Property
        Public Shared ReadOnly Property DefaultController As New ToolTipController()
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Sub SetToolTip(control As Control, text As String)
            If control Is Nothing Then Return
            _tip.SetToolTip(control, text)
        End Sub
        ''' <summary>
        ''' The title is kept in _titles but is also set on the one shared ToolTip. The last title
        ''' set therefore shows for every control, whereas DevExpress keeps a title for each
        ''' control.
        ''' </summary>
        Public Sub SetTitle(control As Control, title As String)
            If control Is Nothing Then Return
            _titles(control) = title
            _tip.ToolTipTitle = title
        End Sub
        Public Function GetToolTip(control As Control) As String
            Return _tip.GetToolTip(control)
        End Function
        ''' <summary>
        ''' The icon is likewise set on the shared ToolTip for all controls, where DevExpress sets
        ''' it for each control. Types other than error, hand, warning, exclamation and none all
        ''' show the information icon.
        ''' </summary>
        Public Sub SetToolTipIconType(control As Control, type As ToolTipIconType)
            Select Case type
                Case ToolTipIconType.Error, ToolTipIconType.Hand : _tip.ToolTipIcon = ToolTipIcon.Error
                Case ToolTipIconType.Warning, ToolTipIconType.Exclamation : _tip.ToolTipIcon = ToolTipIcon.Warning
                Case ToolTipIconType.None : _tip.ToolTipIcon = ToolTipIcon.None
                Case Else : _tip.ToolTipIcon = ToolTipIcon.Info
            End Select
        End Sub
        ''' <summary>
        ''' RemoveAll drops the tool-tip text of every control, so none shows again until it is set
        ''' anew; DevExpress HideHint only closes the hint now shown.
        ''' </summary>
        Public Sub HideHint()
            _tip.RemoveAll()
        End Sub
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>Stream of images kept by designers; holds what it was given.</summary>
    <Serializable>
    Public Class ImageCollectionStreamer
        Public Property Data As Object
    End Class

    Public Class DPIAwareImageCollectionStreamer
        Inherits ImageCollectionStreamer
    End Class

    Public Class ImageCollectionImages
        Inherits List(Of Image)
        Private ReadOnly _keys As New Dictionary(Of Integer, String)
        ''' <summary>Names the image at index. A designer names the images of its ImageStream; where the
        ''' stream brought none (the resource sets hold no image data), the named place gets a blank image.</summary>
        Public Sub SetKeyName(index As Integer, name As String)
            While Count <= index
                Add(New Bitmap(16, 16))
            End While
            _keys(index) = name
        End Sub
        Public Overloads ReadOnly Property Item(name As String) As Image
            Get
                For Each kv In _keys
                    If String.Equals(kv.Value, name, StringComparison.OrdinalIgnoreCase) AndAlso kv.Key < Count Then Return Me(kv.Key)
                Next
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property Keys As IEnumerable(Of String)
            Get
                Return _keys.Values
            End Get
        End Property
        ''' <summary>Images a designer names by locator; each is kept under its locator's name.</summary>
        Public Overloads Sub AddRange(images As DefaultImage())
            For Each d In images
                Add(d.Image)
                Dim loc = TryCast(d.Locator, LocalImageLocator)
                If loc IsNot Nothing Then SetKeyName(Count - 1, loc.Name)
            Next
        End Sub
    End Class

    ''' <summary>A list of images for buttons and items; also serves as a WinForms ImageList.</summary>
    Public Class ImageCollection
        Inherits Component
        Implements ISupportInitialize
        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public ReadOnly Property Images As New ImageCollectionImages()
        Public Property ImageSize As Size = New Size(16, 16)
        ''' <summary>
        ''' Stored only: no images are read from it, while in DevExpress the streamer carries the
        ''' collection's serialized images.
        ''' </summary>
        Public Property ImageStream As ImageCollectionStreamer
        Public Property TransparentColor As Color
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Sub AddImage(image As Image)
            Images.Add(image)
        End Sub
        Public Sub AddImage(image As Image, name As String)
            Images.Add(image)
            Images.SetKeyName(Images.Count - 1, name)
        End Sub
        Public Sub InsertImage(image As Object, name As String, type As Type, index As Integer)
            InsertImage(TryCast(image, Image), name, index)
        End Sub
        Public Sub InsertImage(image As Image, name As String, index As Integer)
            Dim img As Image = If(image, New Bitmap(ImageSize.Width, ImageSize.Height))
            If index < 0 OrElse index > Images.Count Then index = Images.Count
            Images.Insert(index, img)
            Images.SetKeyName(index, name)
        End Sub
        Public Sub InsertGalleryImage(name As String, galleryName As String, image As Image, index As Integer)
            InsertImage(image, name, index)
        End Sub
        Public Function ToImageList() As ImageList
            Dim il As New ImageList() With {.ImageSize = ImageSize}
            For Each img In Images
                If img IsNot Nothing Then il.Images.Add(img)
            Next
            Return il
        End Function
    End Class

    Public Class DPIAwareImageCollection
        Inherits ImageCollection
        Public Property Stream As DPIAwareImageCollectionStreamer
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    ''' <summary>An image looked up by name where a designer names one.</summary>
    Public Class DefaultImage
        Public ReadOnly Property Locator As Object
        Public Property Image As Image
        Public Sub New(locator As Object)
            Me.Locator = locator
        End Sub
    End Class

    Public Class LocalImageLocator
        Public ReadOnly Property Name As String
        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class


End Namespace

Namespace DevExpress.Utils.Svg
    ''' <summary>An SVG image; kept as the data it was made from.</summary>
    Public Class SvgImage
        ''' <summary>
        ''' Holds the raw bytes only; nothing is parsed or drawn here, unlike DevExpress, which
        ''' reads the SVG into a drawable image.
        ''' </summary>
        Public Property Data As Byte()
        Public Sub New()
        End Sub
        Public Sub New(stream As IO.Stream)
            Using ms As New IO.MemoryStream()
                stream.CopyTo(ms)
                Data = ms.ToArray()
            End Using
        End Sub
        Public Shared Function FromFile(path As String) As SvgImage
            Return New SvgImage() With {.Data = IO.File.ReadAllBytes(path)}
        End Function
        Public Shared Function FromStream(stream As IO.Stream) As SvgImage
            Return New SvgImage(stream)
        End Function
    End Class

    Public Class SvgImageCollection
        Inherits List(Of SvgImage)
    End Class
End Namespace

Namespace DevExpress.Utils.Drawing
    Public Enum GlyphBackgroundType
        None = 0
        Ellipse = 1
        Rectangle = 2
    End Enum
    Public Enum ImageLayoutMode
        [Default] = 0
        Squeeze = 1
        Stretch = 2
        ZoomInside = 3
    End Enum
    Public Enum GlyphTextSymbolCount
        [Default] = 0
        [Single] = 1
        Two = 2
    End Enum
    Public Enum GlyphColorMode
        [Default] = 0
        InvertAllColors = 1
    End Enum
End Namespace

Namespace DevExpress.Utils.Animation
    Public MustInherit Class BaseTransition
        ''' <summary>
        ''' Stored only; no transition animates in this stub, while DevExpress plays these effects
        ''' with the given parameters.
        ''' </summary>
        Public Property Parameters As New TransitionParameters()
    End Class
    Public Class TransitionParameters
        Public Property Duration As Integer
        Public Property EffectOptions As Integer
    End Class
    Public Class PushTransition
        Inherits BaseTransition
    End Class
    Public Class SlideFadeTransition
        Inherits BaseTransition
    End Class
    Public Class ZoomTransition
        Inherits BaseTransition
    End Class
    Public Class FadeTransition
        Inherits BaseTransition
    End Class
End Namespace

Namespace DevExpress.Utils.CommonDialogs
    Public Enum FolderBrowserDialogStyle
        [Default] = 0
        Compact = 1
        Wide = 2
    End Enum
End Namespace

Namespace DevExpress.Data.Utils
    Public Enum EasingMode
        EaseIn = 0
        EaseOut = 1
        EaseInOut = 2
    End Enum
End Namespace
