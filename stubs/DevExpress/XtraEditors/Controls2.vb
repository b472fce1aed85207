' Stand-in for DevExpress (DevExpress.XtraEditors): forms, labels, buttons, panels, list boxes, message box and dialogs on System.Windows.Forms.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors

    ''' <summary>
    ''' IconOptions.Image and SvgImage are only stored here and never reach the form, while in
    ''' DevExpress either one becomes the form's icon; only Icon and ShowIcon pass through to the
    ''' WinForms form.
    ''' </summary>
    Public Class FormIconOptions
        Private ReadOnly _form As Form
        Friend Sub New(form As Form)
            _form = form
        End Sub
        Public Property Icon As Icon
            Get
                Return _form.Icon
            End Get
            Set(value As Icon)
                If value IsNot Nothing Then _form.Icon = value
            End Set
        End Property
        Public Property Image As Image
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
        Public Property ShowIcon As Boolean
            Get
                Return _form.ShowIcon
            End Get
            Set(value As Boolean)
                _form.ShowIcon = value
            End Set
        End Property
    End Class

    ''' <summary>A WinForms form with DevExpress appearance settings.</summary>
    Public Class XtraForm
        Inherits Form
        Public Sub New()
            IconOptions = New FormIconOptions(Me)
        End Sub
        Public Property Appearance As New AppearanceObject()
        Public Property CloseBox As Boolean
            Get
                Return ControlBox
            End Get
            Set(value As Boolean)
                ControlBox = value
            End Set
        End Property
        Public ReadOnly Property IconOptions As FormIconOptions
        Public Property LookAndFeel As New UserLookAndFeel()
        Public Property FormBorderEffect As Integer
        Public Property AllowFormSkin As Boolean = True
        Public Property AllowMdiBar As Boolean
        Public Property ShowMdiChildCaptionInParentTitle As Boolean
        ''' <summary>
        ''' HtmlText is copied into the plain WinForms Text, so a tag such as &lt;b&gt; shows as
        ''' literal characters in the caption, whereas DevExpress renders the HTML formatting.
        ''' </summary>
        Public Property HtmlText As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property
    End Class

    Public Class XtraUserControl
        Inherits UserControl
        Public Property Appearance As New AppearanceObject()
        Public Property LookAndFeel As New UserLookAndFeel()
    End Class

    Public Class XtraScrollableControl
        Inherits ScrollableControl
        Public Property Appearance As New AppearanceObject()
        Public Property LookAndFeel As New UserLookAndFeel()
        Public Sub New()
            AutoScroll = True
        End Sub
    End Class

    ''' <summary>Shows a real MessageBox and returns the user's answer.</summary>
    Public NotInheritable Class XtraMessageBox
        ''' <summary>
        ''' These three settings are stored and never read by any Show overload in this stub, while
        ''' DevExpress uses them to skin the box, wrap long lines and render HTML tags.
        ''' </summary>
        Public Shared Property AllowCustomLookAndFeel As Boolean
        Public Shared Property SmartTextWrap As Boolean
        Public Shared Property AllowHtmlText As Boolean

        Private Shared Function Plain(text As String) As String
            Return If(text, "")
        End Function

        Public Shared Function Show(text As String) As DialogResult
            Return MessageBox.Show(Plain(text))
        End Function
        Public Shared Function Show(text As String, caption As String) As DialogResult
            Return MessageBox.Show(Plain(text), caption)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(Plain(text), caption, buttons)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(Plain(text), caption, buttons, icon)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(Plain(text), caption, buttons, icon, defaultButton)
        End Function
        ''' <summary>
        ''' allowHtml is ignored and the text goes to the plain MessageBox unchanged, so HTML tags
        ''' show as written, unlike DevExpress, which formats them when allowHtml is True.
        ''' </summary>
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, allowHtml As DefaultBoolean) As DialogResult
            Return MessageBox.Show(Plain(text), caption, buttons, icon)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton, allowHtml As DefaultBoolean) As DialogResult
            Return MessageBox.Show(Plain(text), caption, buttons, icon, defaultButton)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String) As DialogResult
            Return MessageBox.Show(owner, Plain(text))
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String) As DialogResult
            Return MessageBox.Show(owner, Plain(text), caption)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(owner, Plain(text), caption, buttons)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(owner, Plain(text), caption, buttons, icon)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(owner, Plain(text), caption, buttons, icon, defaultButton)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton, allowHtml As DefaultBoolean) As DialogResult
            Return MessageBox.Show(owner, Plain(text), caption, buttons, icon, defaultButton)
        End Function
        ''' <summary>
        ''' lookAndFeel is ignored and the standard Windows box is shown, while DevExpress paints
        ''' the box with the skin of the given look-and-feel.
        ''' </summary>
        Public Shared Function Show(lookAndFeel As UserLookAndFeel, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(Plain(text), caption, buttons, icon)
        End Function
        ''' <summary>
        ''' Only a few button sets survive: for example, {Yes, No, Cancel} gives YesNoCancel,
        ''' {Retry, Abort} gives RetryCancel, and {Abort, Ignore} falls back to a single OK. The
        ''' order of the array, DefaultButtonIndex and AutoCloseOptions are ignored. DevExpress
        ''' shows each button in the array in its order, selects the default button by index and
        ''' closes the box after the delay.
        ''' </summary>
        Public Shared Function Show(args As XtraMessageBoxArgs) As DialogResult
            Dim buttons = MessageBoxButtons.OK
            If args.Buttons IsNot Nothing Then
                Dim b = args.Buttons
                If b.Contains(DialogResult.Yes) AndAlso b.Contains(DialogResult.No) Then
                    buttons = If(b.Contains(DialogResult.Cancel), MessageBoxButtons.YesNoCancel, MessageBoxButtons.YesNo)
                ElseIf b.Contains(DialogResult.Retry) Then
                    buttons = MessageBoxButtons.RetryCancel
                ElseIf b.Contains(DialogResult.Cancel) Then
                    buttons = MessageBoxButtons.OKCancel
                End If
            End If
            Return If(args.Owner Is Nothing, MessageBox.Show(Plain(args.Text), args.Caption, buttons), MessageBox.Show(args.Owner, Plain(args.Text), args.Caption, buttons))
        End Function
    End Class

    Public Class XtraMessageBoxArgs
        Public Property Owner As IWin32Window
        Public Property Text As String = ""
        Public Property Caption As String = ""
        Public Property Buttons As DialogResult()
        Public Property DefaultButtonIndex As Integer
        Public Property AutoCloseOptions As New AutoCloseOptions()
        Public Sub New()
        End Sub
        Public Sub New(owner As IWin32Window, text As String, caption As String)
            Me.Owner = owner : Me.Text = text : Me.Caption = caption
        End Sub
    End Class

    Public Class AutoCloseOptions
        Public Property Delay As Integer
        Public Property ShowTimerOnDefaultButton As Boolean
    End Class

    ''' <summary>Asks the user for a line of text.</summary>
    Public NotInheritable Class XtraInputBox
        Public Shared Function Show(prompt As String, title As String, defaultResponse As String) As String
            Return Microsoft.VisualBasic.Interaction.InputBox(prompt, title, defaultResponse)
        End Function
    End Class

    ''' <summary>Common look for a set of editors (stored).</summary>
    Public Class StyleController
        Inherits Component
        Implements IStyleController
        Implements ISupportInitialize
        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private ReadOnly _appearance As New AppearanceObject()
        Private ReadOnly _laf As New UserLookAndFeel()
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public ReadOnly Property Appearance As AppearanceObject Implements IStyleController.Appearance
            Get
                Return _appearance
            End Get
        End Property
        Public ReadOnly Property LookAndFeel As UserLookAndFeel Implements IStyleController.LookAndFeel
            Get
                Return _laf
            End Get
        End Property
        Public Property AppearanceDisabled As New AppearanceObject()
        Public Property AppearanceDropDown As New AppearanceObject()
        Public Property AppearanceDropDownHeader As New AppearanceObject()
        Public Property AppearanceFocused As New AppearanceObject()
        Public Property AppearanceReadOnly As New AppearanceObject()
        Public Property BorderStyle As BorderStyles
        Public Property ButtonsStyle As BorderStyles
        Public Property PopupBorderStyle As Integer
    End Class

    Public Class LabelControlImageOptions
        Public Property Alignment As ContentAlignment = ContentAlignment.MiddleLeft
        Public Property Image As Image
        Public Property DisabledImage As Image
        Public Property Images As Object
        Public Property ImageIndex As Integer = -1
        Public Property DisabledImageIndex As Integer = -1
        Public Property HoveredImageIndex As Integer = -1
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
    End Class

    ''' <summary>A label; sizes itself to its text unless AutoSizeMode says otherwise.</summary>
    Public Class LabelControl
        Inherits Label
        Implements ISupportInitialize
        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private _mode As LabelAutoSizeMode
        Public Sub New()
            AutoSize = True
        End Sub
        Public Property Appearance As New AppearanceObject()
        Public Property AppearanceDisabled As New AppearanceObject()
        Public Property AppearanceHovered As New AppearanceObject()
        Public Property AppearancePressed As New AppearanceObject()
        Public Property StyleController As IStyleController
        Public Property LookAndFeel As New UserLookAndFeel()
        Public Property ImageOptions As New LabelControlImageOptions()
        Public Property ImageAlignToText As ImageAlignToText
        Public Property LineVisible As Boolean
        Public Property LineColor As Color
        Public Property LineLocation As LineLocation
        Public Property LineOrientation As LabelLineOrientation
        Public Property LineStyle As Drawing2D.DashStyle
        Public Property ShowLineShadow As Boolean
        Public Property AllowHtmlString As Boolean
        Public Property ToolTip As String = ""
        Public Property SuperTip As SuperToolTip
        Public Shadows Property BorderStyle As BorderStyles
        ''' <summary>
        ''' Vertical and None both turn AutoSize off here, so a Vertical label keeps its height and
        ''' does not wrap. In DevExpress, Vertical wraps the text to the label's width and grows its
        ''' height to fit.
        ''' </summary>
        Public Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return _mode
            End Get
            Set(value As LabelAutoSizeMode)
                _mode = value
                AutoSize = (value = LabelAutoSizeMode.Default OrElse value = LabelAutoSizeMode.Horizontal)
            End Set
        End Property
    End Class

    ''' <summary>A label that acts as a link: hand cursor, link colour, Click.</summary>
    Public Class HyperlinkLabelControl
        Inherits LabelControl
        Public Sub New()
            Cursor = Cursors.Hand
            ForeColor = Color.Blue
        End Sub
        Public Property LinkVisited As Boolean
        Protected Overrides Sub OnClick(e As EventArgs)
            LinkVisited = True
            MyBase.OnClick(e)
        End Sub
    End Class

    Public Class SimpleButtonImageOptions
        Private ReadOnly _button As Button
        Friend Sub New(button As Button)
            _button = button
        End Sub
        Public Property Image As Image
            Get
                Return _button.Image
            End Get
            Set(value As Image)
                _button.Image = value
            End Set
        End Property
        Public Property ImageList As Object
            Get
                Return _button.ImageList
            End Get
            Set(value As Object)
                Dim il = TryCast(value, ImageList)
                If il Is Nothing AndAlso TypeOf value Is ImageCollection Then il = DirectCast(value, ImageCollection).ToImageList()
                _button.ImageList = il
            End Set
        End Property
        Public Property ImageIndex As Integer
            Get
                Return _button.ImageIndex
            End Get
            Set(value As Integer)
                If _button.ImageList IsNot Nothing Then _button.ImageIndex = value
            End Set
        End Property
        ''' <summary>
        ''' Besides Image, ImageList and ImageIndex, which go to the inner button, these image
        ''' settings are only stored, so Location and ImageToTextAlignment do not move the picture
        ''' as they do in DevExpress.
        ''' </summary>
        Public Property ImageToTextAlignment As ImageAlignToText
        Public Property ImageToTextIndent As Integer
        Public Property Location As ImageLocation
        Public Property SvgImage As DevExpress.Utils.Svg.SvgImage
        Public Property SvgImageSize As Size
    End Class

    ''' <summary>The WinForms button inside a SimpleButton. It draws its caption itself, centred in the button as
    ''' DevExpress does: Mono's Button draws none when the caption is taller than the room inside its border
    ''' (a 9.75 pt caption in a 23 px button).</summary>
    Friend Class CaptionButton
        Inherits Button
        Private _painting As Boolean
        Public Overrides Property Text As String
            Get
                Return If(_painting, "", MyBase.Text)
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            _painting = True
            Try
                MyBase.OnPaint(e)
            Finally
                _painting = False
            End Try
            If String.IsNullOrEmpty(MyBase.Text) Then Return
            Dim r = ClientRectangle
            r.Inflate(-3, -2)
            If r.Height < Font.Height Then r = New Rectangle(r.X, (ClientSize.Height - Font.Height) \ 2, r.Width, Font.Height)
            Using sf As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center,
                                                  .FormatFlags = StringFormatFlags.NoWrap, .HotkeyPrefix = Global.System.Drawing.Text.HotkeyPrefix.Show}
                ' a caption wider than the button shows its start
                If e.Graphics.MeasureString(MyBase.Text, Font, PointF.Empty, sf).Width > r.Width Then sf.Alignment = StringAlignment.Near
                Using b As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText))
                    e.Graphics.DrawString(MyBase.Text, Font, b, r, sf)
                End Using
            End Using
        End Sub
    End Class

    ''' <summary>A push button: a WinForms Button inside a BaseStyleControl; Click, DialogResult and AcceptButton work as usual.</summary>
    Public Class SimpleButton
        Inherits BaseStyleControl
        Implements IButtonControl
        Private ReadOnly _button As Button
        Private _dialogResult As DialogResult
        Public Sub New()
            _button = New CaptionButton() With {.Dock = DockStyle.Fill, .UseVisualStyleBackColor = True}
            SetStyle(ControlStyles.Selectable, False)
            Controls.Add(_button)
            ImageOptions = New SimpleButtonImageOptions(_button)
            AddHandler _button.Click, Sub(s, e) OnClick(e)
            AddHandler _button.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler _button.KeyPress, Sub(s, e) OnKeyPress(e)
            AddHandler _button.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler _button.MouseDown, Sub(s, e) OnMouseDown(e)
            AddHandler _button.MouseUp, Sub(s, e) OnMouseUp(e)
            AddHandler _button.MouseMove, Sub(s, e) OnMouseMove(e)
            AddHandler _button.GotFocus, Sub(s, e) OnGotFocus(e)
            AddHandler _button.LostFocus, Sub(s, e) OnLostFocus(e)
            Size = New Size(75, 23)
        End Sub
        Protected ReadOnly Property InnerButton As Button
            Get
                Return _button
            End Get
        End Property
        Public ReadOnly Property ImageOptions As SimpleButtonImageOptions
        Public Property AppearanceDisabled As New AppearanceObject()
        Public Property AppearanceHovered As New AppearanceObject()
        Public Property AppearancePressed As New AppearanceObject()
        Public Property ButtonStyle As BorderStyles
        Public Property ShowFocusRectangle As DefaultBoolean
        Public Property AllowFocus As Boolean = True
        Public Property AutoWidthInLayoutControl As Boolean
        Public Property PaintStyle As Integer
        Public Property AllowHtmlDraw As DefaultBoolean
        Public Property Image As Image
            Get
                Return ImageOptions.Image
            End Get
            Set(value As Image)
                ImageOptions.Image = value
            End Set
        End Property
        Public Overrides Property Text As String
            Get
                If _button Is Nothing Then Return MyBase.Text
                Return _button.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                If _button IsNot Nothing Then _button.Text = value
            End Set
        End Property
        Public Property DialogResult As DialogResult Implements IButtonControl.DialogResult
            Get
                Return _dialogResult
            End Get
            Set(value As DialogResult)
                _dialogResult = value
            End Set
        End Property
        Public Sub NotifyDefault(value As Boolean) Implements IButtonControl.NotifyDefault
            _button.NotifyDefault(value)
        End Sub
        Public Sub PerformClick() Implements IButtonControl.PerformClick
            _button.PerformClick()
        End Sub
        ''' <summary>As in WinForms, Click runs before a modal form closes with the button's DialogResult (Mono's
        ''' Form closes as soon as DialogResult is set, so it is set after Click, unless the handler closed the form or set one).</summary>
        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If _dialogResult <> DialogResult.None Then
                Dim f = FindForm()
                If f IsNot Nothing AndAlso Not f.IsDisposed AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then f.DialogResult = _dialogResult
            End If
        End Sub
        Public Shadows Function Focus() As Boolean
            Return _button.Focus()
        End Function
        Protected Overrides Sub OnGotFocus(e As EventArgs)
            If _button IsNot Nothing AndAlso Not _button.Focused AndAlso _button.CanFocus Then
                _button.Focus()
                Return
            End If
            MyBase.OnGotFocus(e)
        End Sub
        Protected Overrides Sub [Select](directed As Boolean, forward As Boolean)
            _button.Select()
        End Sub
        Public Overrides ReadOnly Property Focused As Boolean
            Get
                Return MyBase.Focused OrElse (_button IsNot Nothing AndAlso _button.Focused)
            End Get
        End Property
        Public Shadows Property TabStop As Boolean
            Get
                Return MyBase.TabStop
            End Get
            Set(value As Boolean)
                MyBase.TabStop = value
                If _button IsNot Nothing Then _button.TabStop = value
            End Set
        End Property
    End Class

    Public Class DropDownButton
        Inherits SimpleButton
        Public Property DropDownControl As Object
    End Class

    Public Class CheckButton
        Inherits SimpleButton
        Private _checked As Boolean
        Public Event CheckedChanged As EventHandler
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(value As Boolean)
                If _checked = value Then Return
                _checked = value
                InnerButton.FlatStyle = If(value, FlatStyle.Flat, FlatStyle.Standard)
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Protected Overrides Sub OnClick(e As EventArgs)
            Checked = Not Checked
            MyBase.OnClick(e)
        End Sub
    End Class

    ''' <summary>A panel; BorderStyle takes DevExpress border styles.</summary>
    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize
        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private _border As BorderStyles
        Public Property Appearance As New AppearanceObject()
        Public Property LookAndFeel As New UserLookAndFeel()
        Public Property ContentImage As Image
        Public Property ContentImageAlignment As ContentAlignment
        Public Property AllowTouchScroll As Boolean
        Public Property ToolTip As String = ""
        ''' <summary>
        ''' Every DevExpress style other than NoBorder, such as Style3D or HotFlat, collapses to the
        ''' same WinForms single-line border. DevExpress draws each of these styles differently.
        ''' </summary>
        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _border
            End Get
            Set(value As BorderStyles)
                _border = value
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property
        Public Sub New()
            MyBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        End Sub
    End Class

    ''' <summary>A panel with a caption drawn along its top.</summary>
    Public Class GroupControl
        Inherits PanelControl
        Private _showCaption As Boolean = True
        Private Const CaptionHeight As Integer = 20
        Public Property AppearanceCaption As New AppearanceObject()
        ''' <summary>
        ''' CaptionLocation, GroupStyle, CaptionImageOptions and CustomHeaderButtons are stored
        ''' only. OnPaint always draws a plain text caption along the top, while DevExpress can
        ''' place the caption on any side and shows the header image and buttons.
        ''' </summary>
        Public Property CaptionLocation As Locations
        Public Property GroupStyle As GroupStyle
        Public Property CaptionImageOptions As New LabelControlImageOptions()
        Public ReadOnly Property CustomHeaderButtons As New List(Of Object)
        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
            Padding = New Padding(2, CaptionHeight + 2, 2, 2)
        End Sub
        Public Property ShowCaption As Boolean
            Get
                Return _showCaption
            End Get
            Set(value As Boolean)
                _showCaption = value
                Padding = If(value, New Padding(2, CaptionHeight + 2, 2, 2), New Padding(2))
                Invalidate()
            End Set
        End Property
        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                Invalidate()
            End Set
        End Property
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If _showCaption Then
                Dim r As New Rectangle(0, 0, ClientSize.Width, CaptionHeight)
                Using b As New SolidBrush(SystemColors.ControlLight)
                    e.Graphics.FillRectangle(b, r)
                End Using
                TextRenderer.DrawText(e.Graphics, Text, If(AppearanceCaption.Options.UseFont, AppearanceCaption.Font, Font), New Rectangle(4, 0, r.Width - 8, r.Height), If(AppearanceCaption.ForeColor.IsEmpty, ForeColor, AppearanceCaption.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            End If
            MyBase.OnPaint(e)
        End Sub
    End Class

    ''' <summary>A list box.</summary>
    Public Class ListBoxControl
        Inherits ListBox
        Implements ISupportInitialize
        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private _sort As SortOrder
        Public Property Appearance As New AppearanceObject()
        Public Property AppearanceDisabled As New AppearanceObject()
        Public Property AppearanceHighlight As New AppearanceObject()
        Public Property AppearanceSelected As New AppearanceObject()
        Public Property StyleController As IStyleController
        Public Property LookAndFeel As New UserLookAndFeel()
        Public Property HighlightedItemStyle As HighlightStyle
        Public Property HotTrackItems As Boolean
        Public Property IncrementalSearch As Boolean
        ''' <summary>
        ''' WinForms Sorted only sorts ascending, so Descending gives the same order as Ascending
        ''' here. DevExpress sorts Descending from last to first.
        ''' </summary>
        Public Property SortOrder As SortOrder
            Get
                Return _sort
            End Get
            Set(value As SortOrder)
                _sort = value
                Sorted = value <> SortOrder.None
            End Set
        End Property
        Public ReadOnly Property ItemCount As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Public Function GetItemValue(index As Integer) As Object
            If index < 0 OrElse index >= Items.Count Then Return Nothing
            If String.IsNullOrEmpty(ValueMember) Then Return Items(index)
            Return FilterItemOnProperty(Items(index), ValueMember)
        End Function
    End Class

    Public Class ImageListBoxControl
        Inherits ListBoxControl
        ''' <summary>
        ''' The image list is only stored, and the items are drawn as plain text with no pictures,
        ''' unlike the DevExpress control, which shows each item's image.
        ''' </summary>
        Public Property ImageList As Object
    End Class

    ''' <summary>A list of check boxes over a CheckedListBoxItem collection.</summary>
    Public Class CheckedListBoxControl
        Inherits BaseControl
        Private ReadOnly _list As New CheckedListBox() With {.Dock = DockStyle.Fill, .IntegralHeight = False}
        Private _sync As Boolean
        Private _ds As Object
        Private _display As String = ""
        Private _value As String = ""
        Public ReadOnly Property Items As New CheckedListBoxItemCollection()
        Public Property Appearance As New AppearanceObject()
        Public Property AppearanceDisabled As New AppearanceObject()
        Public Property AppearanceHighlight As New AppearanceObject()
        Public Property AppearanceSelected As New AppearanceObject()
        Public Property CheckStyle As CheckStyles
        Public Property HighlightedItemStyle As HighlightStyle
        Public Property IncrementalSearch As Boolean
        Public Property ShowFocusRect As Boolean
        Public Event ItemCheck As ItemCheckEventHandler
        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            Controls.Add(_list)
            Size = New Size(120, 95)
            AddHandler Items.CollectionChanged, Sub(s, e) Rebuild()
            AddHandler Items.ItemCheckChanged, Sub(s, e)
                                                   If _sync Then Return
                                                   Dim i = Items.IndexOf(DirectCast(s, CheckedListBoxItem))
                                                   If i >= 0 Then
                                                       _sync = True
                                                       _list.SetItemCheckState(i, Items(i).CheckState)
                                                       _sync = False
                                                   End If
                                               End Sub
            AddHandler _list.ItemCheck, Sub(s, e)
                                            If _sync Then Return
                                            If Not Items(e.Index).Enabled Then e.NewValue = e.CurrentValue : Return
                                            _sync = True
                                            Items(e.Index).CheckState = e.NewValue
                                            _sync = False
                                            RaiseEvent ItemCheck(Me, e)
                                        End Sub
            AddHandler _list.SelectedIndexChanged, Sub(s, e) RaiseEvent SelectedIndexChanged(Me, e)
            AddHandler _list.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler _list.Click, Sub(s, e) OnClick(e)
            AddHandler _list.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler _list.KeyPress, Sub(s, e) OnKeyPress(e)
        End Sub

        Private Sub Rebuild()
            _sync = True
            _list.BeginUpdate()
            _list.Items.Clear()
            For Each it In Items
                _list.Items.Add(it, it.CheckState)
            Next
            _list.EndUpdate()
            _sync = False
        End Sub

        Public Sub BeginUpdate()
            Items.BeginUpdate()
        End Sub
        Public Sub EndUpdate()
            Items.EndUpdate()
        End Sub
        Public Property CheckOnClick As Boolean
            Get
                Return _list.CheckOnClick
            End Get
            Set(value As Boolean)
                _list.CheckOnClick = value
            End Set
        End Property
        Public ReadOnly Property CheckedItemsCount As Integer
            Get
                Return Items.Where(Function(i) i.CheckState = CheckState.Checked).Count()
            End Get
        End Property
        Public ReadOnly Property CheckedItems As List(Of CheckedListBoxItem)
            Get
                Return Items.Where(Function(i) i.CheckState = CheckState.Checked).ToList()
            End Get
        End Property
        Public ReadOnly Property ItemCount As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Public Property SelectedIndex As Integer
            Get
                Return _list.SelectedIndex
            End Get
            Set(value As Integer)
                _list.SelectedIndex = value
            End Set
        End Property
        Public ReadOnly Property SelectedItem As Object
            Get
                Return _list.SelectedItem
            End Get
        End Property
        Public ReadOnly Property SelectedValue As Object
            Get
                Dim i = _list.SelectedIndex
                Return If(i >= 0 AndAlso i < Items.Count, Items(i).Value, Nothing)
            End Get
        End Property
        Public Function GetItemValue(index As Integer) As Object
            Return If(index >= 0 AndAlso index < Items.Count, Items(index).Value, Nothing)
        End Function
        Public Function GetItemText(index As Integer) As String
            Return If(index >= 0 AndAlso index < Items.Count, Items(index).ToString(), "")
        End Function
        Public Function GetItemChecked(index As Integer) As Boolean
            Return Items(index).CheckState = CheckState.Checked
        End Function
        Public Function GetItemCheckState(index As Integer) As CheckState
            Return Items(index).CheckState
        End Function
        Public Sub SetItemChecked(index As Integer, value As Boolean)
            Items(index).CheckState = If(value, CheckState.Checked, CheckState.Unchecked)
        End Sub
        Public Sub SetItemCheckState(index As Integer, value As CheckState)
            Items(index).CheckState = value
        End Sub
        Public Sub CheckAll()
            For Each it In Items
                If it.Enabled Then it.CheckState = CheckState.Checked
            Next
        End Sub
        Public Sub UnCheckAll()
            For Each it In Items
                it.CheckState = CheckState.Unchecked
            Next
        End Sub
        Public Function FindString(s As String) As Integer
            Return _list.FindString(s)
        End Function
        ''' <summary>
        ''' upDown is ignored and the WinForms search always runs forward from the item after
        ''' startIndex, while DevExpress uses upDown to choose the direction of the search.
        ''' </summary>
        Public Function FindString(s As String, startIndex As Integer, upDown As Boolean) As Integer
            Return _list.FindString(s, startIndex)
        End Function
        Public Property DataSource As Object
            Get
                Return _ds
            End Get
            Set(value As Object)
                _ds = value : FillFromSource()
            End Set
        End Property
        Public Property DisplayMember As String
            Get
                Return _display
            End Get
            Set(value As String)
                _display = If(value, "") : FillFromSource()
            End Set
        End Property
        Public Property ValueMember As String
            Get
                Return _value
            End Get
            Set(value As String)
                _value = If(value, "") : FillFromSource()
            End Set
        End Property
        Private Sub FillFromSource()
            If _ds Is Nothing Then Return
            Dim src As Object = _ds
            If TypeOf src Is DataTable Then src = DirectCast(src, DataTable).DefaultView
            Dim en = TryCast(src, IEnumerable)
            If en Is Nothing Then Return
            Items.BeginUpdate()
            Items.Clear()
            For Each row In en
                Dim v = FieldOf(row, _value)
                Items.Add(New CheckedListBoxItem(v, Convert.ToString(FieldOf(row, If(_display = "", _value, _display)))))
            Next
            Items.EndUpdate()
        End Sub
        Private Shared Function FieldOf(row As Object, member As String) As Object
            If String.IsNullOrEmpty(member) Then Return row
            Dim drv = TryCast(row, DataRowView)
            If drv IsNot Nothing Then Return If(drv.Row.Table.Columns.Contains(member), drv(member), Nothing)
            Dim p = TypeDescriptor.GetProperties(row).Find(member, True)
            Return If(p Is Nothing, Nothing, p.GetValue(row))
        End Function
        Public Shadows Function Focus() As Boolean
            Return _list.Focus()
        End Function
        Protected Overrides Sub [Select](directed As Boolean, forward As Boolean)
            _list.Select()
        End Sub
    End Class

    ''' <summary>Shows the text of a bar code (drawing the bars is left to the printing stand-in).</summary>
    Public Class BarCodeControl
        Inherits BaseControl
        Public Property Symbology As Object
        Public Property ShowText As Boolean = True
        Public Property AutoModule As Boolean
        Public Property [Module] As Double = 2
        Public Property Appearance As New AppearanceObject()
        Public Property BinaryData As Byte()
        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If ShowText Then TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, ForeColor, TextFormatFlags.Bottom Or TextFormatFlags.HorizontalCenter)
        End Sub
    End Class

    Public Enum FileDialogViewMode
        [Default] = 0
        List = 1
        Details = 2
        Tiles = 3
        Icons = 4
    End Enum

    ''' <summary>An open-file dialog on the WinForms one.</summary>
    Public Class XtraOpenFileDialog
        Inherits Component
        Private ReadOnly _dlg As New OpenFileDialog()
        Public Property DefaultViewMode As Object
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Property FileName As String
            Get
                Return _dlg.FileName
            End Get
            Set(value As String)
                _dlg.FileName = value
            End Set
        End Property
        Public ReadOnly Property FileNames As String()
            Get
                Return _dlg.FileNames
            End Get
        End Property
        Public Property Filter As String
            Get
                Return _dlg.Filter
            End Get
            Set(value As String)
                _dlg.Filter = value
            End Set
        End Property
        Public Property FilterIndex As Integer
            Get
                Return _dlg.FilterIndex
            End Get
            Set(value As Integer)
                _dlg.FilterIndex = value
            End Set
        End Property
        Public Property InitialDirectory As String
            Get
                Return _dlg.InitialDirectory
            End Get
            Set(value As String)
                _dlg.InitialDirectory = value
            End Set
        End Property
        Public Property Multiselect As Boolean
            Get
                Return _dlg.Multiselect
            End Get
            Set(value As Boolean)
                _dlg.Multiselect = value
            End Set
        End Property
        Public Property RestoreDirectory As Boolean
            Get
                Return _dlg.RestoreDirectory
            End Get
            Set(value As Boolean)
                _dlg.RestoreDirectory = value
            End Set
        End Property
        Public Property Title As String
            Get
                Return _dlg.Title
            End Get
            Set(value As String)
                _dlg.Title = value
            End Set
        End Property
        Public Property DefaultExt As String
            Get
                Return _dlg.DefaultExt
            End Get
            Set(value As String)
                _dlg.DefaultExt = value
            End Set
        End Property
        Public Property CheckFileExists As Boolean
            Get
                Return _dlg.CheckFileExists
            End Get
            Set(value As Boolean)
                _dlg.CheckFileExists = value
            End Set
        End Property
        Public Function ShowDialog() As DialogResult
            Return _dlg.ShowDialog()
        End Function
        Public Function ShowDialog(owner As IWin32Window) As DialogResult
            Return _dlg.ShowDialog(owner)
        End Function
    End Class

    ''' <summary>A save-file dialog on the WinForms one.</summary>
    Public Class XtraSaveFileDialog
        Inherits Component
        Private ReadOnly _dlg As New SaveFileDialog()
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Property FileName As String
            Get
                Return _dlg.FileName
            End Get
            Set(value As String)
                _dlg.FileName = value
            End Set
        End Property
        Public Property Filter As String
            Get
                Return _dlg.Filter
            End Get
            Set(value As String)
                _dlg.Filter = value
            End Set
        End Property
        Public Property FilterIndex As Integer
            Get
                Return _dlg.FilterIndex
            End Get
            Set(value As Integer)
                _dlg.FilterIndex = value
            End Set
        End Property
        Public Property InitialDirectory As String
            Get
                Return _dlg.InitialDirectory
            End Get
            Set(value As String)
                _dlg.InitialDirectory = value
            End Set
        End Property
        Public Property Title As String
            Get
                Return _dlg.Title
            End Get
            Set(value As String)
                _dlg.Title = value
            End Set
        End Property
        Public Property DefaultExt As String
            Get
                Return _dlg.DefaultExt
            End Get
            Set(value As String)
                _dlg.DefaultExt = value
            End Set
        End Property
        Public Property RestoreDirectory As Boolean
            Get
                Return _dlg.RestoreDirectory
            End Get
            Set(value As Boolean)
                _dlg.RestoreDirectory = value
            End Set
        End Property
        Public Function ShowDialog() As DialogResult
            Return _dlg.ShowDialog()
        End Function
        Public Function ShowDialog(owner As IWin32Window) As DialogResult
            Return _dlg.ShowDialog(owner)
        End Function
    End Class

    ''' <summary>A folder dialog on the WinForms one.</summary>
    Public Class XtraFolderBrowserDialog
        Inherits Component
        Private ReadOnly _dlg As New FolderBrowserDialog()
        ''' <summary>
        ''' DialogStyle and Title never reach the WinForms dialog, so the dialog always uses its
        ''' standard style and caption. In DevExpress, Title sets the dialog's caption and
        ''' DialogStyle chooses its appearance.
        ''' </summary>
        Public Property DialogStyle As DevExpress.Utils.CommonDialogs.FolderBrowserDialogStyle
        Public Property UseParentFormIcon As Boolean
        Public Property Title As String
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Property Description As String
            Get
                Return _dlg.Description
            End Get
            Set(value As String)
                _dlg.Description = value
            End Set
        End Property
        Public Property RootFolder As Environment.SpecialFolder
            Get
                Return _dlg.RootFolder
            End Get
            Set(value As Environment.SpecialFolder)
                _dlg.RootFolder = value
            End Set
        End Property
        Public Property SelectedPath As String
            Get
                Return _dlg.SelectedPath
            End Get
            Set(value As String)
                _dlg.SelectedPath = value
            End Set
        End Property
        Public Property ShowNewFolderButton As Boolean
            Get
                Return _dlg.ShowNewFolderButton
            End Get
            Set(value As Boolean)
                _dlg.ShowNewFolderButton = value
            End Set
        End Property
        Public Function ShowDialog() As DialogResult
            Return _dlg.ShowDialog()
        End Function
        Public Function ShowDialog(owner As IWin32Window) As DialogResult
            Return _dlg.ShowDialog(owner)
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors.DXErrorProvider
    Public Enum ErrorType
        None = 0
        [Default] = 1
        Information = 2
        Warning = 3
        Critical = 4
        User1 = 5
    End Enum

    ''' <summary>Error icons next to controls, on the WinForms ErrorProvider.</summary>
    Public Class DXErrorProvider
        Inherits Component
        Private ReadOnly _p As New ErrorProvider()
        Private ReadOnly _errors As New Dictionary(Of Control, String)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub
        Public Property ContainerControl As ContainerControl
            Get
                Return _p.ContainerControl
            End Get
            Set(value As ContainerControl)
                _p.ContainerControl = value
            End Set
        End Property
        Public Sub SetError(control As Control, errorText As String)
            SetError(control, errorText, ErrorType.Default)
        End Sub
        ''' <summary>
        ''' errorType is ignored, so each error shows the same WinForms icon, while DevExpress picks
        ''' a different icon for Information, Warning, Critical and the other types.
        ''' </summary>
        Public Sub SetError(control As Control, errorText As String, errorType As ErrorType)
            If control Is Nothing Then Return
            _p.SetError(control, If(errorText, ""))
            If String.IsNullOrEmpty(errorText) Then _errors.Remove(control) Else _errors(control) = errorText
        End Sub
        Public Function GetError(control As Control) As String
            Return _p.GetError(control)
        End Function
        Public ReadOnly Property HasErrors As Boolean
            Get
                Return _errors.Count > 0
            End Get
        End Property
        Public Sub ClearErrors()
            For Each c In _errors.Keys.ToList()
                _p.SetError(c, "")
            Next
            _errors.Clear()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Camera
    ''' <summary>A camera view. No capture device is reachable from this stand-in, so it shows DeviceNotFoundString.</summary>
    Public Class CameraControl
        Inherits Control
        Public Property DeviceNotFoundString As String = "No camera found"
        Public Property ShowSettingsButton As Boolean
        Public Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            TextRenderer.DrawText(e.Graphics, DeviceNotFoundString, Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub
        ''' <summary>The current frame; Nothing when no device is running.</summary>
        Public Function TakeSnapshot() As Bitmap
            Return Nothing
        End Function
        Public Sub ShowSettingsForm()
            MessageBox.Show(FindForm(), DeviceNotFoundString)
        End Sub
        Public Sub Start()
        End Sub
        Public Sub [Stop]()
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.ButtonPanel
    Public Interface IBaseButton
        Property Caption As String
        Property Tag As Object
        Property Enabled As Boolean
        Property Visible As Boolean
    End Interface
End Namespace

Namespace DevExpress.XtraEditors.TableLayout
    Public Enum TableDefinitionLengthType
        Star = 0
        Pixel = 1
    End Enum
    Public Class TableDefinitionLength
        Public Property Value As Double = 1
        Public Property Type As TableDefinitionLengthType
    End Class
    Public Class TableRowDefinition
        Public Property Length As New TableDefinitionLength()
        Public Property PaddingTop As Integer
        Public Property PaddingBottom As Integer
    End Class
    Public Class TableColumnDefinition
        Public Property Length As New TableDefinitionLength()
        Public Property PaddingLeft As Integer
        Public Property PaddingRight As Integer
    End Class
End Namespace
