' Stand-in for DevExpress (DevExpress.XtraEditors): data editors built on the matching WinForms controls.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    ''' <summary>Something that lends editors a common look (a StyleController or a LayoutControl).</summary>
    Public Interface IStyleController
        ReadOnly Property Appearance As AppearanceObject
        ReadOnly Property LookAndFeel As UserLookAndFeel
    End Interface

    ''' <summary>Base of DevExpress controls: a WinForms control with look-and-feel and tool-tip settings.</summary>
    Public Class BaseControl
        Inherits Control
        Implements ISupportInitialize
        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Private _toolTip As String = ""
        ''' <summary>
        ''' StyleController and LookAndFeel are only stored in this stub and do not change how the
        ''' hosted WinForms control looks. In DevExpress they decide the skin and appearance the
        ''' editor paints with.
        ''' </summary>
        Public Property StyleController As IStyleController
        Public Property LookAndFeel As New UserLookAndFeel()
        ''' <summary>
        ''' SuperTip, ToolTipTitle, ToolTipIconType and ToolTipController are only stored in this
        ''' stub; only the plain ToolTip text reaches a WinForms ToolTip. DevExpress uses these
        ''' settings to build the tool tip it shows, including a title, an icon or a super tip.
        ''' </summary>
        Public Property SuperTip As SuperToolTip
        Public Property ToolTipTitle As String = ""
        Public Property ToolTipIconType As ToolTipIconType
        Public Property ToolTipController As ToolTipController
        ''' <summary>
        ''' MenuManager is only stored here, and text editors keep the default WinForms context
        ''' menu. In DevExpress the menu manager supplies the skinned context menu of text editors.
        ''' </summary>
        Public Property MenuManager As Object
        Public Property AllowHtmlTextInToolTip As DefaultBoolean
        Private Shared ReadOnly _tips As New ToolTip()
        Public Property ToolTip As String
            Get
                Return _toolTip
            End Get
            Set(value As String)
                _toolTip = If(value, "")
                _tips.SetToolTip(Me, _toolTip)
                For Each c As Control In Controls
                    _tips.SetToolTip(c, _toolTip)
                Next
            End Set
        End Property
    End Class

    ''' <summary>Base of controls with one appearance.</summary>
    Public Class BaseStyleControl
        Inherits BaseControl
        ''' <summary>
        ''' The appearance is only stored in this stub and never painted. A DevExpress control draws
        ''' with its colors, font and text options.
        ''' </summary>
        Public Property Appearance As New AppearanceObject()
    End Class

    ''' <summary>
    ''' Base of all data editors: holds EditValue, raises EditValueChanged, and forwards the keyboard, mouse and
    ''' focus events of the WinForms control it hosts, so that handlers on the editor see them.
    ''' </summary>
    Public Class BaseEdit
        Inherits BaseControl
        Private ReadOnly _props As RepositoryItem
        Private _editValue As Object
        Protected Friend Inner As Control
        Public Property EnterMoveNextControl As Boolean
        Public Property IsModified As Boolean
        Public Property InplaceType As Integer
        Public Property CausesValidation2 As Boolean
        Private _errorText As String = ""
        Private Shared ReadOnly _errors As New ErrorProvider() With {.BlinkStyle = ErrorBlinkStyle.NeverBlink}

        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler
        Public Event CustomDisplayText As CustomDisplayTextEventHandler
        ''' <summary>
        ''' Modified is declared but never raised in this stub. DevExpress raises it when the user
        ''' first changes the value after it was last validated.
        ''' </summary>
        Public Event Modified As EventHandler

        Public Sub New()
            _props = CreateRepositoryItem()
            _props.OwnerEdit = Me
            SetStyle(ControlStyles.Selectable, False)
        End Sub

        Protected Overridable Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItem()
        End Function

        Public ReadOnly Property Properties As RepositoryItem
            Get
                Return _props
            End Get
        End Property

        Public Overridable ReadOnly Property EditorTypeName As String
            Get
                Return [GetType]().Name
            End Get
        End Property

        ''' <summary>Places the hosted control and passes its events on to this editor.</summary>
        Protected Sub HostInner(c As Control)
            Inner = c
            c.Dock = DockStyle.Fill
            Controls.Add(c)
            AddHandler c.KeyDown, AddressOf InnerKeyDown
            AddHandler c.KeyPress, Sub(s, e) OnKeyPress(e)
            AddHandler c.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler c.Click, Sub(s, e) OnClick(e)
            AddHandler c.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler c.MouseDown, Sub(s, e) OnMouseDown(e)
            AddHandler c.MouseUp, Sub(s, e) OnMouseUp(e)
            AddHandler c.MouseMove, Sub(s, e) OnMouseMove(e)
            AddHandler c.MouseWheel, Sub(s, e) OnMouseWheel(e)
            AddHandler c.GotFocus, Sub(s, e) OnGotFocus(e)
            AddHandler c.LostFocus, Sub(s, e) OnLostFocus(e)
        End Sub

        Private Sub InnerKeyDown(sender As Object, e As KeyEventArgs)
            OnKeyDown(e)
            If e.Handled Then Return
            If e.KeyCode = Keys.Enter AndAlso Not e.Control AndAlso Not e.Alt AndAlso EnterMoveNextControl AndAlso Not AcceptsEnter() Then
                e.SuppressKeyPress = True
                e.Handled = True
                MoveToNextControl(Not e.Shift)
                ' the library moves on and still raises the editor's KeyPress for Enter
                OnKeyPress(New KeyPressEventArgs(ChrW(13)))
            End If
        End Sub

        ''' <summary>Whether Enter is taken by the editor itself (a multi-line memo).</summary>
        Protected Overridable Function AcceptsEnter() As Boolean
            Return False
        End Function

        Protected Sub MoveToNextControl(forward As Boolean)
            Dim start As Control = If(Inner, CType(Me, Control))
            Dim host As Control = FindForm()
            If host Is Nothing Then host = Parent
            If host IsNot Nothing Then host.SelectNextControl(start, forward, True, True, True)
        End Sub

        Public Overridable Property EditValue As Object
            Get
                Return _editValue
            End Get
            Set(value As Object)
                SetEditValueCore(value, True)
            End Set
        End Property

        ''' <summary>Stores a new edit value, raising EditValueChanging/EditValueChanged; optionally shows it.</summary>
        Protected Function SetEditValueCore(value As Object, showIt As Boolean) As Boolean
            If SameValue(_editValue, value) Then
                _editValue = value
                If showIt Then UpdateDisplay()
                Return False
            End If
            Dim args As New ChangingEventArgs(_editValue, value)
            RaiseEvent EditValueChanging(Me, args)
            _props.RaiseEditValueChanging(Me, args)
            If args.Cancel Then
                UpdateDisplay()
                Return False
            End If
            _editValue = args.NewValue
            IsModified = True
            If showIt Then UpdateDisplay()
            OnEditValueChanged()
            Return True
        End Function

        Friend Shared Function SameValue(a As Object, b As Object) As Boolean
            If a Is Nothing Then Return b Is Nothing
            If b Is Nothing Then Return False
            If a.GetType() IsNot b.GetType() Then Return False
            Return a.Equals(b)
        End Function

        Protected Overridable Sub OnEditValueChanged()
            If _props.IsLoading Then Return
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            _props.RaiseEditValueChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Shows the current edit value in the hosted control.</summary>
        Protected Overridable Sub UpdateDisplay()
        End Sub

        ''' <summary>Called when a repository setting that shows has changed.</summary>
        Protected Friend Overridable Sub OnPropertiesChanged()
            If Inner IsNot Nothing Then Inner.Enabled = True
        End Sub

        ''' <summary>Text shown for a value, after CustomDisplayText handlers.</summary>
        Protected Function DisplayTextOf(value As Object) As String
            Dim s = _props.GetDisplayText(value)
            Dim args As New CustomDisplayTextEventArgs(value, s)
            RaiseEvent CustomDisplayText(Me, args)
            Return args.DisplayText
        End Function

        Public Overridable Property [ReadOnly] As Boolean
            Get
                Return _props.ReadOnly
            End Get
            Set(value As Boolean)
                _props.ReadOnly = value
            End Set
        End Property

        Public Property ErrorText As String
            Get
                Return _errorText
            End Get
            Set(value As String)
                _errorText = If(value, "")
                _errors.SetError(Me, _errorText)
            End Set
        End Property

        ''' <summary>
        ''' In this stub this gives the current edit value, the same as EditValue. DevExpress's
        ''' OldEditValue gives the value the editor held before the current edit began.
        ''' </summary>
        Public ReadOnly Property OldEditValue As Object
            Get
                Return _editValue
            End Get
        End Property

        Public Overridable Sub Reset()
            EditValue = Nothing
        End Sub

        Public Function DoValidate() As Boolean
            Dim e As New CancelEventArgs()
            OnValidating(e)
            If Not e.Cancel Then OnValidated(EventArgs.Empty)
            Return Not e.Cancel
        End Function

        Public Shadows Function Focus() As Boolean
            If Inner IsNot Nothing AndAlso Inner.Visible AndAlso Inner.Enabled Then Return Inner.Focus()
            Return MyBase.Focus()
        End Function

        Public Overrides ReadOnly Property Focused As Boolean
            Get
                Return MyBase.Focused OrElse (Inner IsNot Nothing AndAlso Inner.Focused)
            End Get
        End Property

        Protected Overrides Sub [Select](directed As Boolean, forward As Boolean)
            If Inner IsNot Nothing Then
                Inner.Select()
            Else
                MyBase.[Select](directed, forward)
            End If
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            If Inner IsNot Nothing AndAlso Not Inner.Focused AndAlso Inner.CanFocus Then
                Inner.Focus()
                Return
            End If
            MyBase.OnGotFocus(e)
        End Sub

        Public Shadows Property TabStop As Boolean
            Get
                Return MyBase.TabStop
            End Get
            Set(value As Boolean)
                MyBase.TabStop = value
                If Inner IsNot Nothing Then Inner.TabStop = value
            End Set
        End Property

        Public Overrides Property BackColor As Color
            Get
                Return MyBase.BackColor
            End Get
            Set(value As Color)
                MyBase.BackColor = value
                If Inner IsNot Nothing AndAlso Not value.IsEmpty AndAlso value.A = 255 Then Inner.BackColor = value
            End Set
        End Property

        Public Overrides Property ForeColor As Color
            Get
                Return MyBase.ForeColor
            End Get
            Set(value As Color)
                MyBase.ForeColor = value
                If Inner IsNot Nothing Then Inner.ForeColor = value
            End Set
        End Property

        Public Sub SendKey(e As KeyEventArgs)
            If Inner IsNot Nothing Then InnerKeyDown(Inner, e)
        End Sub
    End Class

    ''' <summary>A single-line text editor on a WinForms TextBox, with masks for numbers and dates.</summary>
    Public Class TextEdit
        Inherits BaseEdit
        Private _updating As Boolean

        Public Sub New()
            HostInner(CreateInner())
            AddHandler Inner.TextChanged, AddressOf InnerTextChanged
            AddHandler Inner.KeyPress, AddressOf InnerKeyPressMask
            AddHandler Inner.Leave, Sub(s, e) ShowValueAfterEdit()
            AddHandler Inner.KeyDown, Sub(s, e)
                                          If Combo IsNot Nothing AndAlso (e.KeyCode = Keys.Delete) AndAlso (IsTextLocked() OrElse Properties.ReadOnly) Then e.Handled = True : e.SuppressKeyPress = True
                                      End Sub
            AddHandler Inner.MouseDown, Sub(s, e)
                                            Dim cb = Combo
                                            If cb IsNot Nothing AndAlso e.Button = MouseButtons.Left AndAlso IsTextLocked() AndAlso Not Properties.ReadOnly AndAlso Not cb.DroppedDown Then cb.DroppedDown = True
                                        End Sub
            Size = New Size(100, 20)
            OnPropertiesChanged()
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemTextEdit()
        End Function

        Protected Overridable Function CreateInner() As Control
            Return New TextBoxMaskBox() With {.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle}
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemTextEdit)
            End Get
        End Property

        Public ReadOnly Property MaskBox As TextBoxMaskBox
            Get
                Return TryCast(Inner, TextBoxMaskBox)
            End Get
        End Property

        Protected ReadOnly Property Box As TextBoxBase
            Get
                Return TryCast(Inner, TextBoxBase)
            End Get
        End Property

        Protected ReadOnly Property Combo As ComboBox
            Get
                Return TryCast(Inner, ComboBox)
            End Get
        End Property

        Public Overrides Property Text As String
            Get
                If Inner Is Nothing Then Return MyBase.Text
                Return Inner.Text
            End Get
            Set(value As String)
                If Inner Is Nothing Then
                    MyBase.Text = value
                Else
                    Inner.Text = value
                End If
            End Set
        End Property

        ''' <summary>Runs an update of the inner control without taking it as typing.</summary>
        Protected Sub Quietly(action As Action)
            Dim was = _updating
            _updating = True
            Try
                action()
            Finally
                _updating = was
            End Try
        End Sub

        Protected ReadOnly Property IsUpdating As Boolean
            Get
                Return _updating
            End Get
        End Property

        Protected Overrides Sub UpdateDisplay()
            If Inner Is Nothing Then Return
            Dim s = DisplayTextOf(EditValue)
            If Inner.Text <> s Then Quietly(Sub() Inner.Text = s)
        End Sub

        ''' <summary>Typed text becomes the edit value (parsed by the mask); the text itself is left as typed.</summary>
        Private Sub InnerTextChanged(sender As Object, e As EventArgs)
            If Not _updating Then OnTextTyped(Inner.Text)
            If Not MyBase.Properties.IsLoading Then OnTextChanged(e)
        End Sub

        Protected Overridable Sub OnTextTyped(text As String)
            Dim v As Object = Nothing
            If Properties.Mask.Parse(text, v) Then SetEditValueCore(v, False)
        End Sub

        ''' <summary>After editing, the text is shown in the format of its value.</summary>
        Protected Overridable Sub ShowValueAfterEdit()
            If Properties.Mask.MaskType = MaskType.Numeric OrElse Properties.Mask.MaskType = MaskType.DateTime OrElse Properties.Mask.MaskType = MaskType.DateTimeAdvancingCaret OrElse Properties.DisplayFormat.FormatType <> FormatType.None Then UpdateDisplay()
        End Sub

        Private Sub InnerKeyPressMask(sender As Object, e As KeyPressEventArgs)
            If e.Handled Then Return
            If Combo IsNot Nothing AndAlso (IsTextLocked() OrElse Properties.ReadOnly) Then
                ' The list's text box takes no typing when the text editor is disabled.
                If e.KeyChar <> ControlChars.Tab AndAlso e.KeyChar <> ControlChars.Cr AndAlso e.KeyChar <> ChrW(27) Then e.Handled = True
                Return
            End If
            If Combo IsNot Nothing Then
                Select Case Properties.CharacterCasing
                    Case CharacterCasing.Upper : e.KeyChar = Char.ToUpper(e.KeyChar)
                    Case CharacterCasing.Lower : e.KeyChar = Char.ToLower(e.KeyChar)
                End Select
            End If
            If Not Properties.Mask.AcceptsChar(e.KeyChar) Then
                e.Handled = True
                Return
            End If
            If Properties.Mask.MaskType = MaskType.Simple AndAlso Box IsNot Nothing AndAlso Not Char.IsControl(e.KeyChar) Then TypeIntoSimpleMask(e)
        End Sub

        ''' <summary>Simple masks ("99/99/9999"): literals are put in as the user types, and input stops at the mask's length.</summary>
        Private Sub TypeIntoSimpleMask(e As KeyPressEventArgs)
            Dim mask = Properties.Mask.EditMask
            If String.IsNullOrEmpty(mask) Then Return
            Const placeholders As String = "09#LlAaCc&?"
            Dim pos = Box.SelectionStart
            If Box.SelectionLength = 0 AndAlso Box.TextLength >= mask.Length Then
                e.Handled = True
                Return
            End If
            Dim literal = ""
            While pos + literal.Length < mask.Length AndAlso placeholders.IndexOf(mask(pos + literal.Length)) < 0 AndAlso mask(pos + literal.Length) <> e.KeyChar
                literal &= mask(pos + literal.Length)
            End While
            If literal <> "" Then Box.SelectedText = literal
        End Sub

        Protected Friend Overrides Sub OnPropertiesChanged()
            Dim p = TryCast(MyBase.Properties, RepositoryItemTextEdit)
            If p Is Nothing OrElse Inner Is Nothing Then Return
            Dim tb = TryCast(Inner, TextBox)
            If tb IsNot Nothing Then
                tb.ReadOnly = p.ReadOnly OrElse IsTextLocked()
                ' A MaxLength of zero caps the text box at 32767 characters here. In DevExpress
                ' zero means no limit on the text length.
                tb.MaxLength = If(p.MaxLength > 0, p.MaxLength, 32767)
                tb.CharacterCasing = p.CharacterCasing
                tb.UseSystemPasswordChar = p.UseSystemPasswordChar
                tb.PasswordChar = p.PasswordChar
                tb.TextAlign = If(p.Appearance.TextOptions.HAlignment = HorzAlignment.Far, HorizontalAlignment.Right, If(p.Appearance.TextOptions.HAlignment = HorzAlignment.Center, HorizontalAlignment.Center, HorizontalAlignment.Left))
            End If
            Dim cb = TryCast(Inner, ComboBox)
            If cb IsNot Nothing Then
                cb.MaxLength = If(p.MaxLength > 0, p.MaxLength, 0)
                cb.Enabled = True
            End If
            UpdateDisplay()
        End Sub

        ''' <summary>Whether the text may not be typed (set by button editors' TextEditStyle).</summary>
        Protected Overridable Function IsTextLocked() As Boolean
            Return False
        End Function

        Public Sub SelectAll()
            If Box IsNot Nothing Then Box.SelectAll()
            If Combo IsNot Nothing Then Combo.SelectAll()
        End Sub
        Public Sub DeselectAll()
            If Box IsNot Nothing Then Box.DeselectAll()
        End Sub
        Public Property SelectionStart As Integer
            Get
                If Box IsNot Nothing Then Return Box.SelectionStart
                If Combo IsNot Nothing Then Return Combo.SelectionStart
                Return 0
            End Get
            Set(value As Integer)
                If Box IsNot Nothing Then Box.SelectionStart = value
                If Combo IsNot Nothing Then Combo.SelectionStart = value
            End Set
        End Property
        Public Property SelectionLength As Integer
            Get
                If Box IsNot Nothing Then Return Box.SelectionLength
                If Combo IsNot Nothing Then Return Combo.SelectionLength
                Return 0
            End Get
            Set(value As Integer)
                If Box IsNot Nothing Then Box.SelectionLength = value
                If Combo IsNot Nothing Then Combo.SelectionLength = value
            End Set
        End Property
        Public Property SelectedText As String
            Get
                If Box IsNot Nothing Then Return Box.SelectedText
                If Combo IsNot Nothing Then Return Combo.SelectedText
                Return ""
            End Get
            Set(value As String)
                If Box IsNot Nothing Then Box.SelectedText = value
                If Combo IsNot Nothing Then Combo.SelectedText = value
            End Set
        End Property
        Public Overloads Sub [Select](start As Integer, length As Integer)
            If Box IsNot Nothing Then Box.Select(start, length)
            If Combo IsNot Nothing Then Combo.Select(start, length)
        End Sub
        ''' <summary>
        ''' Cut, Copy, Paste, ScrollToCaret and DeselectAll act only when the inner control is a
        ''' text box, so in the combo-based editors of this stub (ComboBoxEdit, the look-up editors)
        ''' they do nothing. In DevExpress those editors are text editors and these calls work on
        ''' their text.
        ''' </summary>
        Public Sub Cut()
            If Box IsNot Nothing Then Box.Cut()
        End Sub
        Public Sub Copy()
            If Box IsNot Nothing Then Box.Copy()
        End Sub
        Public Sub Paste()
            If Box IsNot Nothing Then Box.Paste()
        End Sub
        Public Sub ScrollToCaret()
            If Box IsNot Nothing Then Box.ScrollToCaret()
        End Sub
        Public ReadOnly Property TextLength As Integer
            Get
                Return Text.Length
            End Get
        End Property
    End Class

    ''' <summary>A text editor with buttons; a button click raises ButtonClick with the pressed button.</summary>
    Public Class ButtonEdit
        Inherits TextEdit
        Private ReadOnly _buttonControls As New List(Of Control)
        Private _builtVersion As Integer
        Public Event ButtonClick As ButtonPressedEventHandler
        Public Event ButtonPressed As ButtonPressedEventHandler

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemButtonEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemButtonEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemButtonEdit)
            End Get
        End Property

        Protected Overrides Function IsTextLocked() As Boolean
            Dim p = TryCast(MyBase.Properties, RepositoryItemButtonEdit)
            Return p IsNot Nothing AndAlso p.TextEditStyle <> TextEditStyles.Standard
        End Function

        ''' <summary>Whether the hosted control already draws this button (a ComboBox draws its own arrow).</summary>
        Protected Overridable Function ButtonIsBuiltIn(b As EditorButton) As Boolean
            Return Combo IsNot Nothing AndAlso (b.Kind = ButtonPredefines.Combo OrElse b.Kind = ButtonPredefines.DropDown)
        End Function

        Protected Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            BuildButtons()
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            BuildButtons()
        End Sub

        Private Sub BuildButtons()
            Dim p = TryCast(MyBase.Properties, RepositoryItemButtonEdit)
            If p Is Nothing OrElse Inner Is Nothing OrElse _buttonControls Is Nothing Then Return
            If p.ButtonsVersion = _builtVersion Then Return
            _builtVersion = p.ButtonsVersion
            SuspendLayout()
            For Each c In _buttonControls
                Controls.Remove(c)
                c.Dispose()
            Next
            _buttonControls.Clear()
            Dim shown As IEnumerable(Of EditorButton) = p.Buttons
            If p.Buttons.Count = 0 AndAlso DefaultButton() IsNot Nothing Then shown = {DefaultButton()}
            For Each eb In shown
                If Not eb.Visible OrElse ButtonIsBuiltIn(eb) Then Continue For
                Dim b As New Button() With {
                    .Text = eb.DisplayText(), .Image = If(eb.Image, eb.ImageOptions.Image), .TabStop = False,
                    .Enabled = eb.Enabled, .Width = If(eb.Width > 0, eb.Width, If(String.IsNullOrEmpty(eb.Caption), 20, Math.Max(24, TextRenderer.MeasureText(eb.Caption, Font).Width + 8))),
                    .Dock = If(eb.IsLeft, DockStyle.Left, DockStyle.Right), .FlatStyle = FlatStyle.Flat, .Tag = eb}
                b.FlatAppearance.BorderSize = 1
                AddHandler b.Click, Sub(s, e) PerformButtonClick(DirectCast(DirectCast(s, Button).Tag, EditorButton))
                ' Mono's Button draws no caption taller than its room (4 px each side): the glyph is drawn here then
                AddHandler b.Paint, Sub(s, pe)
                                        Dim bt = DirectCast(s, Button)
                                        If bt.Image Is Nothing AndAlso bt.Font.Height > bt.ClientSize.Height - 8 Then TextRenderer.DrawText(pe.Graphics, bt.Text, bt.Font, bt.ClientRectangle, If(bt.Enabled, bt.ForeColor, SystemColors.GrayText), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPadding)
                                    End Sub
                _buttonControls.Add(b)
                Controls.Add(b)
            Next
            Inner.BringToFront()
            ResumeLayout()
        End Sub

        ''' <summary>The button the editor shows when its properties list none (as the library's default button).</summary>
        Protected Overridable Function DefaultButton() As EditorButton
            Return Nothing
        End Function

        ''' <summary>Acts on a pressed button: popup editors open their list; every button raises ButtonClick.</summary>
        Public Overridable Sub PerformButtonClick(button As EditorButton)
            If button Is Nothing OrElse Not Enabled Then Return
            If Inner IsNot Nothing AndAlso Inner.CanFocus AndAlso Not Inner.Focused Then Inner.Focus()
            Dim e As New ButtonPressedEventArgs(button)
            RaiseEvent ButtonPressed(Me, e)
            RaiseEvent ButtonClick(Me, e)
            Properties.RaiseButtonClick(Me, e)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse Properties Is Nothing Then Return
            For Each eb In Properties.Buttons
                If eb.Shortcut IsNot Nothing AndAlso eb.Shortcut.IsExist AndAlso eb.Shortcut.Key = e.KeyData Then
                    e.Handled = True
                    PerformButtonClick(eb)
                    Return
                End If
            Next
        End Sub
    End Class

    ''' <summary>Base of editors with a drop-down: raises QueryPopup/Popup and QueryCloseUp/CloseUp/Closed.</summary>
    Public Class PopupBaseEdit
        Inherits ButtonEdit
        Private _drop As ToolStripDropDown
        Private _closeMode As PopupCloseMode
        Public Event QueryPopUp As CancelEventHandler
        Public Event Popup As EventHandler
        Public Event QueryCloseUp As CancelEventHandler
        Public Event CloseUp As CloseUpEventHandler
        Public Event Closed As ClosedEventHandler
        Public Event BeforePopup As EventHandler

        Public Sub New()
            Dim cb = Combo
            If cb IsNot Nothing Then
                AddHandler cb.DropDown, Sub(s, e)
                                            RaiseEvent BeforePopup(Me, EventArgs.Empty)
                                            OnComboDropDown()
                                            RaiseEvent Popup(Me, EventArgs.Empty)
                                        End Sub
                AddHandler cb.DropDownClosed, Sub(s, e)
                                                  RaiseEvent QueryCloseUp(Me, New CancelEventArgs())
                                                  RaiseEvent CloseUp(Me, New CloseUpEventArgs(EditValue, True, PopupCloseMode.Normal))
                                                  RaiseEvent Closed(Me, New ClosedEventArgs(PopupCloseMode.Normal))
                                              End Sub
            End If
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemPopupBase()
        End Function

        Private ReadOnly _comboButton As New EditorButton(ButtonPredefines.Combo)
        ''' <summary>A popup editor has its Combo button also when the designer lists no buttons.</summary>
        Protected Overrides Function DefaultButton() As EditorButton
            Return _comboButton
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemPopupBase
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemPopupBase)
            End Get
        End Property

        ''' <summary>Brings the list of a combo up to date before it drops down.</summary>
        Protected Overridable Sub OnComboDropDown()
        End Sub

        ''' <summary>The control shown in the drop-down of a text-box popup editor.</summary>
        Protected Overridable Function CreatePopupControl() As Control
            Return Nothing
        End Function

        ''' <summary>Takes the value chosen in the drop-down.</summary>
        Protected Overridable Sub AcceptPopupValue(popup As Control)
        End Sub

        Public ReadOnly Property IsPopupOpen As Boolean
            Get
                If Combo IsNot Nothing Then Return Combo.DroppedDown
                Return _drop IsNot Nothing AndAlso _drop.Visible
            End Get
        End Property

        Public Overridable Sub ShowPopup()
            If Properties.ReadOnly OrElse Not Enabled Then Return
            If Combo IsNot Nothing Then
                Combo.DroppedDown = True
                Return
            End If
            Dim q As New CancelEventArgs()
            RaiseEvent QueryPopUp(Me, q)
            If q.Cancel Then Return
            Dim content = CreatePopupControl()
            If content Is Nothing Then Return
            RaiseEvent BeforePopup(Me, EventArgs.Empty)
            _closeMode = PopupCloseMode.Normal
            Dim host As New ToolStripControlHost(content) With {.AutoSize = False, .Size = content.Size, .Margin = Padding.Empty, .Padding = Padding.Empty}
            _drop = New ToolStripDropDown() With {.Padding = Padding.Empty, .AutoClose = True}
            _drop.Items.Add(host)
            AddHandler _drop.Closing, Sub(s, e)
                                          If _closeMode = PopupCloseMode.Cancel Then Return
                                          Dim c As New CancelEventArgs()
                                          RaiseEvent QueryCloseUp(Me, c)
                                          If c.Cancel Then e.Cancel = True
                                      End Sub
            AddHandler _drop.Closed, Sub(s, e)
                                         If _closeMode <> PopupCloseMode.Cancel Then AcceptPopupValue(content)
                                         RaiseEvent CloseUp(Me, New CloseUpEventArgs(EditValue, _closeMode <> PopupCloseMode.Cancel, _closeMode))
                                         RaiseEvent Closed(Me, New ClosedEventArgs(_closeMode))
                                         If Inner IsNot Nothing AndAlso Inner.CanFocus Then Inner.Focus()
                                     End Sub
            _drop.Show(Me, New Point(0, Height))
            content.Focus()
            RaiseEvent Popup(Me, EventArgs.Empty)
        End Sub

        Public Sub ClosePopup()
            If Combo IsNot Nothing Then
                Combo.DroppedDown = False
            ElseIf _drop IsNot Nothing AndAlso _drop.Visible Then
                _drop.Close(ToolStripDropDownCloseReason.CloseCalled)
            End If
        End Sub

        Public Sub CancelPopup()
            _closeMode = PopupCloseMode.Cancel
            ClosePopup()
        End Sub

        Public Overrides Sub PerformButtonClick(button As EditorButton)
            If button IsNot Nothing AndAlso (button.Kind = ButtonPredefines.Combo OrElse button.Kind = ButtonPredefines.DropDown) Then
                If IsPopupOpen Then ClosePopup() Else ShowPopup()
                Return
            End If
            MyBase.PerformButtonClick(button)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse Combo IsNot Nothing Then Return
            If e.KeyCode = Keys.F4 OrElse (e.Alt AndAlso e.KeyCode = Keys.Down) Then
                e.Handled = True
                ShowPopup()
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If Combo Is Nothing AndAlso IsTextLocked() AndAlso Properties.ShowDropDown = ShowDropDown.SingleClick AndAlso e.Button = MouseButtons.Left AndAlso Not IsPopupOpen Then ShowPopup()
        End Sub
    End Class

    ''' <summary>A combo box: Properties.Items fill the list; EditValue is the chosen item or typed text.</summary>
    Public Class ComboBoxEdit
        Inherits PopupBaseEdit
        Private _lastIndex As Integer = -1
        Private _lastItem As Object
        Public Event SelectedIndexChanged As EventHandler
        Public Event SelectedValueChanged As EventHandler

        Public Sub New()
            AddHandler Combo.SelectedIndexChanged, AddressOf ComboIndexChanged
            AddHandler Combo.SelectionChangeCommitted, AddressOf ComboPicked
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemComboBox()
        End Function

        Protected Overrides Function CreateInner() As Control
            Return New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDown, .IntegralHeight = False}
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemComboBox
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemComboBox)
            End Get
        End Property

        ''' <summary>The value an item stands for (the item itself in a plain combo).</summary>
        Protected Overridable Function ItemValue(item As Object) As Object
            Return item
        End Function

        Protected Function IndexOfValue(value As Object) As Integer
            Dim items = TryCast(MyBase.Properties, RepositoryItemComboBox)?.Items
            If items Is Nothing OrElse value Is Nothing OrElse IsDBNull(value) Then Return -1
            For i = 0 To items.Count - 1
                If Object.Equals(ItemValue(items(i)), value) Then Return i
            Next
            For i = 0 To items.Count - 1
                If ImageComboBoxItemCollection.ValuesEqual(ItemValue(items(i)), value) Then Return i
            Next
            Return -1
        End Function

        Protected Friend Overrides Sub OnPropertiesChanged()
            Dim p = TryCast(MyBase.Properties, RepositoryItemComboBox)
            Dim cb = Combo
            If p IsNot Nothing AndAlso cb IsNot Nothing Then
                Dim n = p.Items.Count
                If Not p.Sorted AndAlso n > 1 AndAlso cb.Items.Count = n - 1 AndAlso Object.Equals(cb.Items(n - 2), If(p.Items(n - 2), "")) Then
                    ' One item added at the end (the usual fill loop): append it rather than refill the list.
                    Quietly(Sub() cb.Items.Add(If(p.Items(n - 1), "")))
                Else
                    Quietly(Sub()
                                cb.BeginUpdate()
                                cb.Items.Clear()
                                For Each it In p.Items
                                    cb.Items.Add(If(it, ""))
                                Next
                                cb.Sorted = p.Sorted
                                cb.EndUpdate()
                            End Sub)
                End If
                cb.MaxDropDownItems = Math.Max(1, p.DropDownRows)
            End If
            MyBase.OnPropertiesChanged()
        End Sub

        Protected Overrides Sub UpdateDisplay()
            Dim cb = Combo
            If cb Is Nothing Then Return
            Dim idx = IndexOfValue(EditValue)
            ' A sorted list shows the items in another order than Properties.Items holds them.
            If idx >= 0 AndAlso cb.Sorted Then idx = cb.Items.IndexOf(If(Properties.Items(idx), ""))
            Quietly(Sub()
                        If idx >= 0 AndAlso idx < cb.Items.Count Then
                            If cb.SelectedIndex <> idx Then cb.SelectedIndex = idx
                            ' A text set over the item keeps the list's index: the item is shown again.
                            If cb.Text <> cb.GetItemText(cb.Items(idx)) Then cb.Text = cb.GetItemText(cb.Items(idx))
                        Else
                            If cb.SelectedIndex <> -1 Then cb.SelectedIndex = -1
                            Dim shown = DisplayTextOf(EditValue)
                            If cb.DropDownStyle <> ComboBoxStyle.DropDownList AndAlso cb.Text <> shown Then cb.Text = shown
                        End If
                    End Sub)
        End Sub

        Private Sub ComboIndexChanged(sender As Object, e As EventArgs)
            If IsUpdating Then Return
            If Properties.ReadOnly Then UpdateDisplay() : Return
            Dim idx = Combo.SelectedIndex
            If idx >= 0 AndAlso Combo.Sorted Then idx = Properties.Items.IndexOf(Combo.SelectedItem)
            If idx >= 0 AndAlso idx < Properties.Items.Count Then SetEditValueCore(ItemValue(Properties.Items(idx)), False)
        End Sub

        ''' <summary>An item picked in the list is the edit value, also the one the list still held under a text set over it.</summary>
        Private Sub ComboPicked(sender As Object, e As EventArgs)
            If IsUpdating OrElse Properties.ReadOnly Then Return
            Dim idx = Combo.SelectedIndex
            If idx >= 0 AndAlso Combo.Sorted Then idx = Properties.Items.IndexOf(Combo.SelectedItem)
            If idx >= 0 AndAlso idx < Properties.Items.Count AndAlso IndexOfValue(EditValue) <> idx Then SetEditValueCore(ItemValue(Properties.Items(idx)), True)
        End Sub

        Protected Overrides Sub OnTextTyped(text As String)
            If Properties.ReadOnly Then UpdateDisplay() : Return
            If Combo.SelectedIndex >= 0 AndAlso Combo.SelectedIndex < Properties.Items.Count AndAlso Convert.ToString(Properties.Items(Combo.SelectedIndex)) = text Then Return
            SetEditValueCore(ValueForText(text), False)
        End Sub

        ''' <summary>Typed text stands for the item that shows it, else for itself.</summary>
        Protected Overridable Function ValueForText(text As String) As Object
            For Each it In Properties.Items
                If String.Equals(Convert.ToString(it), text) Then Return ItemValue(it)
            Next
            If String.IsNullOrEmpty(text) AndAlso EditValue Is Nothing Then Return Nothing
            Return text
        End Function

        Protected Overrides Sub OnEditValueChanged()
            MyBase.OnEditValueChanged()
            CheckIndexChanged()
        End Sub

        ''' <summary>As DevExpress, raised when the edit value changes to another item (not when the items change).</summary>
        Private Sub CheckIndexChanged()
            Dim idx = SelectedIndex
            Dim item = If(idx >= 0, Properties.Items(idx), Nothing)
            If idx <> _lastIndex OrElse item IsNot _lastItem Then
                _lastIndex = idx
                _lastItem = item
                If Properties.IsLoading Then Return
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
                RaiseEvent SelectedValueChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Public Property SelectedIndex As Integer
            Get
                Return IndexOfValue(EditValue)
            End Get
            Set(value As Integer)
                If value >= 0 AndAlso value < Properties.Items.Count Then
                    EditValue = ItemValue(Properties.Items(value))
                ElseIf value = -1 Then
                    EditValue = Nothing
                End If
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Dim i = SelectedIndex
                Return If(i >= 0, Properties.Items(i), EditValue)
            End Get
            Set(value As Object)
                Dim i = Properties.Items.IndexOf(value)
                If i >= 0 Then SelectedIndex = i Else EditValue = value
            End Set
        End Property

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
        End Sub

        Public Overrides Sub Refresh()
            MyBase.Refresh()
        End Sub
    End Class

    ''' <summary>A combo whose items carry a value, a description and an image index.</summary>
    Public Class ImageComboBoxEdit
        Inherits ComboBoxEdit
        ''' <summary>
        ''' The list shows only each item's text. DevExpress's ImageComboBoxEdit also draws each
        ''' item's image from its image list, by ImageIndex.
        ''' </summary>
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemImageComboBox()
        End Function
        Public Shadows ReadOnly Property Properties As RepositoryItemImageComboBox
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemImageComboBox)
            End Get
        End Property
        Protected Overrides Function ItemValue(item As Object) As Object
            Dim it = TryCast(item, ImageComboBoxItem)
            Return If(it Is Nothing, item, it.Value)
        End Function
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            Combo.DropDownStyle = ComboBoxStyle.DropDownList
        End Sub
    End Class

    ''' <summary>
    ''' Adds nothing to ComboBoxEdit in this stub, so text the user types is never added to the
    ''' list. DevExpress's MRUEdit adds newly entered values to its items.
    ''' </summary>
    Public Class MRUEdit
        Inherits ComboBoxEdit
    End Class

    ''' <summary>A drop-down of check boxes; EditValue lists the checked values joined by SeparatorChar.</summary>
    Public Class CheckedComboBoxEdit
        Inherits PopupBaseEdit
        Private _applying As Boolean

        Public Sub New()
            AddHandler Properties.ItemCheckChanged, Sub(s, e) If Not _applying AndAlso Properties.SynchronizeEditValueWithCheckedItems Then RefreshEditValue()
            Properties.TextEditStyle = TextEditStyles.DisableTextEditor
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemCheckedComboBoxEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemCheckedComboBoxEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemCheckedComboBoxEdit)
            End Get
        End Property

        Private ReadOnly Property Separator As String
            Get
                Return Properties.SeparatorChar & " "
            End Get
        End Property

        Public Overrides Property EditValue As Object
            Get
                Return MyBase.EditValue
            End Get
            Set(value As Object)
                MyBase.EditValue = value
                ApplyEditValueToItems()
                UpdateDisplay()
            End Set
        End Property

        ''' <summary>Checks the items whose values the edit value lists.</summary>
        Private Sub ApplyEditValueToItems()
            Dim p = TryCast(MyBase.Properties, RepositoryItemCheckedComboBoxEdit)
            If p Is Nothing OrElse Not p.SynchronizeEditValueWithCheckedItems Then Return
            Dim parts = SplitValue(EditValue)
            _applying = True
            Try
                For Each it In p.Items
                    Dim v = Convert.ToString(it.Value).Trim()
                    it.CheckState = If(parts.Contains(v), CheckState.Checked, CheckState.Unchecked)
                Next
            Finally
                _applying = False
            End Try
        End Sub

        Private Function SplitValue(value As Object) As HashSet(Of String)
            Dim setOf As New HashSet(Of String)
            If value Is Nothing OrElse IsDBNull(value) Then Return setOf
            Dim p = TryCast(MyBase.Properties, RepositoryItemCheckedComboBoxEdit)
            Dim sep = If(p Is Nothing, ","c, p.SeparatorChar)
            If TypeOf value Is IEnumerable AndAlso Not TypeOf value Is String Then
                For Each o In DirectCast(value, IEnumerable)
                    setOf.Add(Convert.ToString(o).Trim())
                Next
                Return setOf
            End If
            For Each s In Convert.ToString(value).Split(sep)
                If s.Trim() <> "" Then setOf.Add(s.Trim())
            Next
            Return setOf
        End Function

        ''' <summary>Sets EditValue from the checked items.</summary>
        Public Sub RefreshEditValue()
            Dim v = String.Join(Separator, Properties.Items.Where(Function(i) i.CheckState = CheckState.Checked).Select(Function(i) Convert.ToString(i.Value)))
            SetEditValueCore(v, True)
        End Sub

        Public Sub SetEditValue(value As Object)
            EditValue = value
        End Sub

        Public Sub CheckAll()
            _applying = True
            For Each it In Properties.Items
                If it.Enabled Then it.CheckState = CheckState.Checked
            Next
            _applying = False
            RefreshEditValue()
        End Sub

        Public Sub UnCheckAll()
            _applying = True
            For Each it In Properties.Items
                it.CheckState = CheckState.Unchecked
            Next
            _applying = False
            RefreshEditValue()
        End Sub

        Protected Overrides Sub UpdateDisplay()
            If Inner Is Nothing Then Return
            Dim p = TryCast(MyBase.Properties, RepositoryItemCheckedComboBoxEdit)
            Dim s As String
            Dim checkedItems = If(p Is Nothing, New List(Of CheckedListBoxItem), p.Items.Where(Function(i) i.CheckState = CheckState.Checked).ToList())
            If checkedItems.Count > 0 Then
                s = String.Join(Separator, checkedItems.Select(Function(i) i.ToString()))
            Else
                s = If(EditValue Is Nothing OrElse IsDBNull(EditValue), "", Convert.ToString(EditValue))
            End If
            If Inner.Text <> s Then Quietly(Sub() Inner.Text = s)
        End Sub

        Protected Overrides Sub OnTextTyped(text As String)
            SetEditValueCore(text, False)
            ApplyEditValueToItems()
        End Sub

        ' With the edit value synchronized, an editor that has none takes it from its items ("" when none is checked).
        Protected Friend Overrides Sub OnPropertiesChanged()
            If Not _applying Then
                If EditValue Is Nothing AndAlso Properties.SynchronizeEditValueWithCheckedItems Then RefreshEditValue() Else ApplyEditValueToItems()
            End If
            MyBase.OnPropertiesChanged()
        End Sub

        Protected Overrides Function CreatePopupControl() As Control
            Dim list As New CheckedListBox() With {.CheckOnClick = True, .IntegralHeight = False, .BorderStyle = System.Windows.Forms.BorderStyle.None}
            Dim p = Properties
            If p.DataSource IsNot Nothing Then p.FillFromDataSource()
            If p.SelectAllItemVisible AndAlso p.Items.Count > 0 Then list.Items.Add(p.SelectAllItemCaption, p.Items.All(Function(i) i.CheckState = CheckState.Checked))
            For Each it In p.Items
                list.Items.Add(it, it.CheckState)
            Next
            If p.SelectAllItemVisible AndAlso p.Items.Count > 0 Then
                AddHandler list.ItemCheck, Sub(s, e)
                                               If e.Index = 0 Then
                                                   For i = 1 To list.Items.Count - 1
                                                       list.SetItemChecked(i, e.NewValue = CheckState.Checked)
                                                   Next
                                               End If
                                           End Sub
            End If
            Dim rows = Math.Min(Math.Max(1, list.Items.Count), Math.Max(p.DropDownRows, 7))
            list.Size = New Size(Math.Max(Width, 150), rows * list.ItemHeight + 6)
            AddHandler list.KeyDown, Sub(s, e)
                                         If e.KeyCode = Keys.Enter Then ClosePopup()
                                         If e.KeyCode = Keys.Escape Then CancelPopup()
                                     End Sub
            Return list
        End Function

        Protected Overrides Sub AcceptPopupValue(popup As Control)
            Dim list = TryCast(popup, CheckedListBox)
            If list Is Nothing Then Return
            _applying = True
            Try
                For i = 0 To list.Items.Count - 1
                    Dim it = TryCast(list.Items(i), CheckedListBoxItem)
                    If it IsNot Nothing AndAlso it.Enabled Then it.CheckState = list.GetItemCheckState(i)
                Next
            Finally
                _applying = False
            End Try
            RefreshEditValue()
        End Sub
    End Class

    ''' <summary>Base of look-up editors: a list of rows from DataSource; EditValue is the ValueMember of the chosen row.</summary>
    Public Class LookUpEditBase
        Inherits PopupBaseEdit
        Private _rows As New List(Of Object)
        Public Property IsDisplayTextValid As Boolean = True
        ''' <summary>
        ''' ProcessNewValue is declared but never raised in this stub. Typed text that matches no
        ''' row only leaves IsDisplayTextValid false, and the text is reset when the editor is left.
        ''' DevExpress raises this event so that a handler can add the new value to the data source.
        ''' </summary>
        Public Event ProcessNewValue As EventHandler

        Public Sub New()
            AddHandler Combo.SelectedIndexChanged, AddressOf ComboIndexChanged
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemLookUpEdit()
        End Function

        Protected Overrides Function CreateInner() As Control
            Return New ComboBox() With {.DropDownStyle = ComboBoxStyle.DropDown, .IntegralHeight = False, .AutoCompleteMode = AutoCompleteMode.SuggestAppend, .AutoCompleteSource = AutoCompleteSource.ListItems}
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemLookUpEditBase
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemLookUpEditBase)
            End Get
        End Property

        ''' <summary>Reloads the list from the data source (it may have been refilled since).</summary>
        Protected Sub ReloadRows()
            Dim p = TryCast(MyBase.Properties, RepositoryItemLookUpEditBase)
            Dim cb = Combo
            If p Is Nothing OrElse cb Is Nothing OrElse _rows Is Nothing Then Return
            _rows = DataRowsOf(p.DataSource)
            Quietly(Sub()
                        cb.BeginUpdate()
                        cb.Items.Clear()
                        For Each r In _rows
                            ' Each list entry is the DisplayField text of one row, so the
                            ' drop-down shows a single column. DevExpress's LookUpEdit shows its
                            ' Columns side by side in the popup, with headers.
                            cb.Items.Add(Convert.ToString(FieldOf(r, p.DisplayField)))
                        Next
                        cb.MaxDropDownItems = Math.Max(1, p.DropDownRows)
                        cb.EndUpdate()
                    End Sub)
        End Sub

        Private Shared Function DataRowsOf(ds As Object) As List(Of Object)
            Dim list As New List(Of Object)
            If ds Is Nothing Then Return list
            If TypeOf ds Is DataSet Then ds = If(DirectCast(ds, DataSet).Tables.Count > 0, DirectCast(ds, DataSet).Tables(0), Nothing)
            If TypeOf ds Is DataTable Then ds = DirectCast(ds, DataTable).DefaultView
            If TypeOf ds Is IListSource Then ds = DirectCast(ds, IListSource).GetList()
            Dim en = TryCast(ds, IEnumerable)
            If en IsNot Nothing Then
                For Each o In en
                    list.Add(o)
                Next
            End If
            Return list
        End Function

        Private Shared Function FieldOf(row As Object, member As String) As Object
            If row Is Nothing Then Return Nothing
            If String.IsNullOrEmpty(member) Then Return row
            Dim drv = TryCast(row, DataRowView)
            If drv IsNot Nothing Then Return If(drv.Row.Table.Columns.Contains(member), drv(member), Nothing)
            Dim p = TypeDescriptor.GetProperties(row).Find(member, True)
            Return If(p Is Nothing, Nothing, p.GetValue(row))
        End Function

        Private Function IndexOfValue(value As Object) As Integer
            If value Is Nothing OrElse IsDBNull(value) Then Return -1
            For i = 0 To _rows.Count - 1
                If ImageComboBoxItemCollection.ValuesEqual(FieldOf(_rows(i), Properties.ValueMember), value) Then Return i
            Next
            Return -1
        End Function

        Protected Friend Overrides Sub OnPropertiesChanged()
            ReloadRows()
            MyBase.OnPropertiesChanged()
        End Sub

        Protected Overrides Sub OnComboDropDown()
            ReloadRows()
            UpdateDisplay()
        End Sub

        Protected Overrides Sub UpdateDisplay()
            Dim cb = Combo
            If cb Is Nothing OrElse _rows Is Nothing Then Return
            Dim idx = IndexOfValue(EditValue)
            If idx < 0 AndAlso EditValue IsNot Nothing AndAlso Not IsDBNull(EditValue) Then
                ReloadRows()
                idx = IndexOfValue(EditValue)
            End If
            IsDisplayTextValid = True
            Quietly(Sub()
                        If idx >= 0 AndAlso idx < cb.Items.Count Then
                            If cb.SelectedIndex <> idx Then cb.SelectedIndex = idx
                        Else
                            If cb.SelectedIndex <> -1 Then cb.SelectedIndex = -1
                            If cb.DropDownStyle <> ComboBoxStyle.DropDownList AndAlso cb.Text <> "" Then cb.Text = ""
                        End If
                    End Sub)
        End Sub

        Private Sub ComboIndexChanged(sender As Object, e As EventArgs)
            If IsUpdating Then Return
            If Properties.ReadOnly Then UpdateDisplay() : Return
            Dim idx = Combo.SelectedIndex
            If idx >= 0 AndAlso idx < _rows.Count Then
                IsDisplayTextValid = True
                SetEditValueCore(FieldOf(_rows(idx), Properties.ValueMember), False)
            End If
        End Sub

        Protected Overrides Sub OnTextTyped(text As String)
            If Properties.ReadOnly Then UpdateDisplay() : Return
            For i = 0 To _rows.Count - 1
                If String.Equals(Convert.ToString(FieldOf(_rows(i), Properties.DisplayField)), text, StringComparison.CurrentCultureIgnoreCase) Then
                    IsDisplayTextValid = True
                    SetEditValueCore(FieldOf(_rows(i), Properties.ValueMember), False)
                    Return
                End If
            Next
            IsDisplayTextValid = String.IsNullOrEmpty(text)
            If String.IsNullOrEmpty(text) Then SetEditValueCore(Nothing, False)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            If Not IsDisplayTextValid Then UpdateDisplay()
            MyBase.OnLeave(e)
        End Sub

        ''' <summary>The bound row (a DataRowView for tables) of the current value.</summary>
        Public Function GetSelectedDataRow() As Object
            Dim idx = IndexOfValue(EditValue)
            Return If(idx >= 0, _rows(idx), Nothing)
        End Function

        Public Function GetColumnValue(fieldName As String) As Object
            Return FieldOf(GetSelectedDataRow(), fieldName)
        End Function

        Public Property ItemIndex As Integer
            Get
                Return IndexOfValue(EditValue)
            End Get
            Set(value As Integer)
                If value >= 0 AndAlso value < _rows.Count Then EditValue = FieldOf(_rows(value), Properties.ValueMember) Else EditValue = Nothing
            End Set
        End Property
    End Class

    Public Class LookUpEdit
        Inherits LookUpEditBase
        Public Shadows ReadOnly Property Properties As RepositoryItemLookUpEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemLookUpEdit)
            End Get
        End Property
    End Class

    Public Class GridLookUpEditBase
        Inherits LookUpEditBase
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemGridLookUpEdit()
        End Function
        Public Shadows ReadOnly Property Properties As RepositoryItemGridLookUpEditBase
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemGridLookUpEditBase)
            End Get
        End Property
        ''' <summary>The form that holds the drop-down list (the stand-in drops its list from the editor's own form).</summary>
        Public Function GetPopupEditForm() As Form
            Return FindForm()
        End Function
    End Class

    ''' <summary>
    ''' Drops the same one-column text list as LookUpEdit in this stub. DevExpress's GridLookUpEdit
    ''' shows a grid view in its popup.
    ''' </summary>
    Public Class GridLookUpEdit
        Inherits GridLookUpEditBase
        Public Shadows ReadOnly Property Properties As RepositoryItemGridLookUpEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemGridLookUpEdit)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Drops the same one-column text list as LookUpEdit, with the combo's auto-complete as its
    ''' only search. DevExpress's SearchLookUpEdit has a find panel above a grid in its popup.
    ''' </summary>
    Public Class SearchLookUpEdit
        Inherits GridLookUpEditBase
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemSearchLookUpEdit()
        End Function
        Public Shadows ReadOnly Property Properties As RepositoryItemSearchLookUpEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemSearchLookUpEdit)
            End Get
        End Property
    End Class

    ''' <summary>A date editor: typed text or the drop-down calendar give a DateTime EditValue.</summary>
    Public Class DateEdit
        Inherits PopupBaseEdit
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemDateEdit()
        End Function
        Public Shadows ReadOnly Property Properties As RepositoryItemDateEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemDateEdit)
            End Get
        End Property
        Public Property DateTime As Date
            Get
                If TypeOf EditValue Is Date Then Return CDate(EditValue)
                Return Date.MinValue
            End Get
            Set(value As Date)
                EditValue = value
            End Set
        End Property
        Public Property DateOnly As Date
            Get
                Return DateTime.Date
            End Get
            Set(value As Date)
                EditValue = value.Date
            End Set
        End Property
        Public Overrides Property EditValue As Object
            Get
                Return MyBase.EditValue
            End Get
            Set(value As Object)
                If TypeOf value Is String Then
                    Dim v As Object = Nothing
                    If Properties.Mask.Parse(CStr(value), v) Then value = v
                End If
                MyBase.EditValue = value
            End Set
        End Property
        Protected Overrides Function CreatePopupControl() As Control
            Dim cal As New MonthCalendar() With {.MaxSelectionCount = 1}
            If TypeOf EditValue Is Date Then cal.SetDate(CDate(EditValue))
            AddHandler cal.DateSelected, Sub(s, e) ClosePopup()
            AddHandler cal.KeyDown, Sub(s, e)
                                        If e.KeyCode = Keys.Enter Then ClosePopup()
                                        If e.KeyCode = Keys.Escape Then CancelPopup()
                                    End Sub
            Return cal
        End Function
        Protected Overrides Sub AcceptPopupValue(popup As Control)
            Dim cal = TryCast(popup, MonthCalendar)
            If cal Is Nothing Then Return
            Dim d = cal.SelectionStart.Date
            If TypeOf EditValue Is Date Then d = d.Add(CDate(EditValue).TimeOfDay)
            EditValue = d
        End Sub
    End Class

    ''' <summary>
    ''' In this stub the editor has no spin buttons and the arrow keys do not step the time.
    ''' DevExpress's TimeEdit is a spin editor whose buttons and keys change the part of the time
    ''' under the caret.
    ''' </summary>
    Public Class TimeEdit
        Inherits ButtonEdit
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemTimeEdit()
        End Function
        Public Property Time As Date
            Get
                Return If(TypeOf EditValue Is Date, CDate(EditValue), Date.MinValue)
            End Get
            Set(value As Date)
                EditValue = value
            End Set
        End Property
    End Class

    ''' <summary>A numeric editor with up/down buttons and keys; Value and EditValue are Decimal.</summary>
    Public Class SpinEdit
        Inherits ButtonEdit
        Public Sub New()
            Properties.Buttons.Add(New EditorButton(ButtonPredefines.SpinDown))
            Properties.Buttons.Add(New EditorButton(ButtonPredefines.SpinUp))
            EditValue = 0D
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemSpinEdit()
        End Function
        Public Shadows ReadOnly Property Properties As RepositoryItemSpinEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemSpinEdit)
            End Get
        End Property
        Public Property Value As Decimal
            Get
                Dim v = EditValue
                If v Is Nothing OrElse IsDBNull(v) Then Return 0D
                Dim d As Decimal
                If Decimal.TryParse(Convert.ToString(v), d) Then Return d
                Return 0D
            End Get
            Set(value As Decimal)
                EditValue = Properties.Clamp(value)
            End Set
        End Property
        Public Overrides Property EditValue As Object
            Get
                Return MyBase.EditValue
            End Get
            Set(value As Object)
                If value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso Not TypeOf value Is Decimal Then
                    Dim d As Decimal
                    If Decimal.TryParse(Convert.ToString(value), d) Then value = d
                End If
                MyBase.EditValue = value
            End Set
        End Property
        Public Overrides Sub PerformButtonClick(button As EditorButton)
            If button IsNot Nothing AndAlso Not Properties.ReadOnly Then
                If button.Kind = ButtonPredefines.SpinUp OrElse button.Kind = ButtonPredefines.Up Then Value += Properties.Increment : Return
                If button.Kind = ButtonPredefines.SpinDown OrElse button.Kind = ButtonPredefines.Down Then Value -= Properties.Increment : Return
            End If
            MyBase.PerformButtonClick(button)
        End Sub
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse Properties.ReadOnly Then Return
            If e.KeyCode = Keys.Up Then Value += Properties.Increment : e.Handled = True
            If e.KeyCode = Keys.Down Then Value -= Properties.Increment : e.Handled = True
        End Sub
        Protected Overrides Sub ShowValueAfterEdit()
            If EditValue IsNot Nothing Then Value = Value
            UpdateDisplay()
        End Sub
        Protected Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            Dim p = TryCast(MyBase.Properties, RepositoryItemSpinEdit)
            If p Is Nothing Then Return
            For Each c As Control In Controls
                Dim eb = TryCast(c.Tag, EditorButton)
                If eb IsNot Nothing AndAlso (eb.Kind = ButtonPredefines.SpinUp OrElse eb.Kind = ButtonPredefines.SpinDown) Then c.Visible = p.SpinStyle <> SpinStyles.None
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Behaves as SpinEdit here, with spin buttons and no calculator. DevExpress's CalcEdit is a
    ''' popup editor that drops down a calculator.
    ''' </summary>
    Public Class CalcEdit
        Inherits SpinEdit
    End Class

    ''' <summary>A multi-line text editor.</summary>
    Public Class MemoEdit
        Inherits TextEdit
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemMemoEdit()
        End Function
        Protected Overrides Function CreateInner() As Control
            Return New TextBoxMaskBox() With {.Multiline = True, .AcceptsReturn = True, .ScrollBars = ScrollBars.Vertical, .WordWrap = True, .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle}
        End Function
        Public Shadows ReadOnly Property Properties As RepositoryItemMemoEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemMemoEdit)
            End Get
        End Property
        Protected Overrides Function AcceptsEnter() As Boolean
            Return True
        End Function
        Protected Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            Dim p = TryCast(MyBase.Properties, RepositoryItemMemoEdit)
            Dim tb = TryCast(Inner, TextBox)
            If p Is Nothing OrElse tb Is Nothing Then Return
            tb.ScrollBars = p.ScrollBars
            tb.WordWrap = p.WordWrap
            tb.AcceptsTab = p.AcceptsTab
        End Sub
        Public Property Lines As String()
            Get
                Return DirectCast(Inner, TextBox).Lines
            End Get
            Set(value As String())
                DirectCast(Inner, TextBox).Lines = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' In this stub this is the same in-place multi-line memo as MemoEdit. DevExpress's MemoExEdit
    ''' is a single-line popup editor that shows the full memo in a drop-down window.
    ''' </summary>
    Public Class MemoExEdit
        Inherits MemoEdit
    End Class

    ''' <summary>A text editor showing a link; Ctrl+click or double click raises OpenLink, then opens it unless handled.</summary>
    Public Class HyperLinkEdit
        Inherits ButtonEdit
        Public Event OpenLink As OpenLinkEventHandler
        Public Sub New()
            Inner.ForeColor = Color.Blue
            Inner.Font = New Font(Inner.Font, FontStyle.Underline)
            AddHandler Inner.DoubleClick, Sub(s, e) ShowBrowser()
            AddHandler Inner.MouseUp, Sub(s, e)
                                          If e.Button = MouseButtons.Left AndAlso (Properties.SingleClick OrElse ModifierKeys = Keys.Control) Then ShowBrowser()
                                      End Sub
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemHyperLinkEdit()
        End Function
        Public Shadows ReadOnly Property Properties As RepositoryItemHyperLinkEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemHyperLinkEdit)
            End Get
        End Property
        Public Sub ShowBrowser()
            Dim e As New OpenLinkEventArgs(If(EditValue, Text))
            RaiseEvent OpenLink(Me, e)
            Properties.RaiseOpenLink(Me, e)
            If e.Handled Then Return
            Dim link = Convert.ToString(e.EditValue)
            If String.IsNullOrWhiteSpace(link) Then Return
            Try
                Process.Start(link)
            Catch ex As Exception
            End Try
        End Sub
        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If Not e.Handled AndAlso Properties.StartKey IsNot Nothing AndAlso Properties.StartKey.IsExist AndAlso e.KeyData = Properties.StartKey.Key Then
                e.Handled = True
                ShowBrowser()
            End If
        End Sub
    End Class

    ''' <summary>A check box editor; Checked follows EditValue (ValueChecked/ValueUnchecked).</summary>
    Public Class CheckEdit
        Inherits BaseEdit
        Private _sync As Boolean
        Public Event CheckedChanged As EventHandler
        Public Event CheckStateChanged As EventHandler

        Public Sub New()
            Dim cb As New CheckBox() With {.AutoSize = False, .Text = Properties.Caption}
            HostInner(cb)
            AddHandler cb.CheckStateChanged, AddressOf BoxCheckStateChanged
            Size = New Size(75, 19)
            MyBase.EditValue = False
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemCheckEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemCheckEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemCheckEdit)
            End Get
        End Property

        Private ReadOnly Property Box As CheckBox
            Get
                Return DirectCast(Inner, CheckBox)
            End Get
        End Property

        Public Overrides Property Text As String
            Get
                If MyBase.Properties Is Nothing Then Return MyBase.Text
                Return Properties.Caption
            End Get
            Set(value As String)
                If MyBase.Properties Is Nothing Then
                    MyBase.Text = value
                Else
                    Properties.Caption = value
                End If
            End Set
        End Property

        Private Sub BoxCheckStateChanged(sender As Object, e As EventArgs)
            If _sync Then Return
            If Properties.ReadOnly Then
                _sync = True
                Box.CheckState = StateOf(EditValue)
                _sync = False
                Return
            End If
            SetEditValueCore(ValueOf(Box.CheckState), False)
        End Sub

        Private Function ValueOf(state As CheckState) As Object
            Select Case state
                Case CheckState.Checked : Return Properties.ValueChecked
                Case CheckState.Unchecked : Return Properties.ValueUnchecked
                Case Else : Return Properties.ValueGrayed
            End Select
        End Function

        Private Function StateOf(value As Object) As CheckState
            If ImageComboBoxItemCollection.ValuesEqual(value, Properties.ValueChecked) Then Return CheckState.Checked
            If TypeOf Properties.ValueChecked Is Boolean AndAlso value IsNot Nothing AndAlso Not IsDBNull(value) Then
                Dim b As Boolean
                If TypeOf value Is String AndAlso Boolean.TryParse(CStr(value), b) Then Return If(b = CBool(Properties.ValueChecked), CheckState.Checked, CheckState.Unchecked)
                If IsNumeric(value) Then Return If((CDec(value) <> 0) = CBool(Properties.ValueChecked), CheckState.Checked, CheckState.Unchecked)
            End If
            If ImageComboBoxItemCollection.ValuesEqual(value, Properties.ValueUnchecked) Then Return CheckState.Unchecked
            If Properties.AllowGrayed AndAlso (value Is Nothing OrElse IsDBNull(value)) Then Return CheckState.Indeterminate
            Return CheckState.Unchecked
        End Function

        Protected Overrides Sub UpdateDisplay()
            If Inner Is Nothing Then Return
            Dim st = StateOf(EditValue)
            If Box.CheckState <> st Then
                _sync = True
                Box.CheckState = st
                _sync = False
            End If
        End Sub

        Private _lastState As CheckState = CheckState.Unchecked
        Protected Overrides Sub OnEditValueChanged()
            MyBase.OnEditValueChanged()
            Dim st = StateOf(EditValue)
            If st <> _lastState Then
                _lastState = st
                If Properties.IsLoading Then Return
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
                RaiseEvent CheckStateChanged(Me, EventArgs.Empty)
                Properties.RaiseCheckedChanged(Me, EventArgs.Empty)
                Properties.RaiseCheckStateChanged(Me, EventArgs.Empty)
                OnToggled()
            End If
        End Sub

        Protected Overridable Sub OnToggled()
        End Sub

        Public Property Checked As Boolean
            Get
                Return StateOf(EditValue) = CheckState.Checked
            End Get
            Set(value As Boolean)
                EditValue = If(value, Properties.ValueChecked, Properties.ValueUnchecked)
            End Set
        End Property

        Public Property CheckState As CheckState
            Get
                Return StateOf(EditValue)
            End Get
            Set(value As CheckState)
                EditValue = ValueOf(value)
            End Set
        End Property

        Protected Friend Overrides Sub OnPropertiesChanged()
            If Inner Is Nothing Then Return
            Box.Text = CaptionText()
            Box.AutoCheck = True
            UpdateDisplay()
        End Sub

        Protected Overridable Function CaptionText() As String
            Return Properties.Caption
        End Function
    End Class

    ''' <summary>An on/off switch; IsOn follows EditValue and Toggled is raised on change.</summary>
    Public Class ToggleSwitch
        Inherits CheckEdit
        Public Event Toggled As EventHandler
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemToggleSwitch() With {.Caption = ""}
        End Function
        Public Shadows ReadOnly Property Properties As RepositoryItemToggleSwitch
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemToggleSwitch)
            End Get
        End Property
        Public Property IsOn As Boolean
            Get
                Return Checked
            End Get
            Set(value As Boolean)
                Checked = value
            End Set
        End Property
        Protected Overrides Sub OnToggled()
            OnPropertiesChanged()
            RaiseEvent Toggled(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Function CaptionText() As String
            Dim p = TryCast(MyBase.Properties, RepositoryItemToggleSwitch)
            If p Is Nothing OrElse Not p.ShowText Then Return p?.Caption
            Return If(Checked, p.OnText, p.OffText)
        End Function
    End Class

    ''' <summary>A group of radio buttons built from Properties.Items; EditValue is the chosen item's value.</summary>
    Public Class RadioGroup
        Inherits BaseEdit
        Private ReadOnly _panel As Panel
        Private _buttons As New List(Of RadioButton)
        Private _sync As Boolean
        Private _lastIndex As Integer = -1
        Private _index As Integer = -1
        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            _panel = New Panel()
            HostInner(_panel)
            AddHandler _panel.Resize, Sub(s, e) ArrangeButtons()
            Size = New Size(100, 96)
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemRadioGroup()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemRadioGroup
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemRadioGroup)
            End Get
        End Property

        Protected Friend Overrides Sub OnPropertiesChanged()
            If _panel Is Nothing OrElse _buttons Is Nothing Then Return
            _panel.SuspendLayout()
            For Each b In _buttons
                _panel.Controls.Remove(b)
                b.Dispose()
            Next
            _buttons.Clear()
            For i = 0 To Properties.Items.Count - 1
                Dim it = Properties.Items(i)
                ' Not AutoCheck: a WinForms radio button checks itself when it takes the focus; a click picks it.
                Dim rb As New RadioButton() With {.Text = it.Description, .Enabled = it.Enabled AndAlso Not Properties.ReadOnly, .Tag = i, .AutoSize = False, .TabStop = i = 0, .AutoCheck = False}
                AddHandler rb.CheckedChanged, AddressOf ButtonCheckedChanged
                AddHandler rb.KeyDown, Sub(s, e) OnKeyDown(e)
                AddHandler rb.KeyPress, Sub(s, e) OnKeyPress(e)
                AddHandler rb.Click, Sub(s, e)
                                         SelectedIndex = CInt(DirectCast(s, RadioButton).Tag)
                                         OnClick(e)
                                     End Sub
                _buttons.Add(rb)
                _panel.Controls.Add(rb)
            Next
            ArrangeButtons()
            _panel.ResumeLayout()
            UpdateDisplay()
        End Sub

        Private Sub ArrangeButtons()
            If _buttons Is Nothing OrElse _buttons.Count = 0 Then Return
            Dim n = _buttons.Count
            Dim cols = If(Properties.Columns > 0, Math.Min(Properties.Columns, n), n)
            Dim rows = CInt(Math.Ceiling(n / cols))
            Dim w = Math.Max(1, _panel.ClientSize.Width \ cols)
            Dim h = Math.Max(1, _panel.ClientSize.Height \ rows)
            For i = 0 To n - 1
                _buttons(i).SetBounds((i Mod cols) * w + 2, (i \ cols) * h, w - 2, Math.Min(h, Math.Max(h, 17)))
            Next
        End Sub

        Private Sub ButtonCheckedChanged(sender As Object, e As EventArgs)
            If _sync Then Return
            Dim rb = DirectCast(sender, RadioButton)
            If Not rb.Checked Then Return
            SelectedIndex = CInt(rb.Tag)
        End Sub

        Protected Overrides Sub UpdateDisplay()
            If _buttons Is Nothing Then Return
            Dim idx = SelectedIndex
            _sync = True
            For i = 0 To _buttons.Count - 1
                _buttons(i).Checked = (i = idx)
                _buttons(i).TabStop = (i = Math.Max(idx, 0))
            Next
            _sync = False
        End Sub

        Protected Overrides Sub OnEditValueChanged()
            MyBase.OnEditValueChanged()
            CheckIndexChanged()
        End Sub

        Private Sub CheckIndexChanged()
            Dim idx = SelectedIndex
            If idx <> _lastIndex Then
                _lastIndex = idx
                If Properties.IsLoading Then Return
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End If
        End Sub

        ''' <summary>The chosen item. As in DevExpress it is kept while its value is the edit value, so
        ''' items sharing a value stay apart; a new edit value picks the first item holding it.</summary>
        Public Property SelectedIndex As Integer
            Get
                Dim items = Properties.Items
                If _index < 0 OrElse _index >= items.Count OrElse Not ImageComboBoxItemCollection.ValuesEqual(items(_index).Value, EditValue) Then _index = items.GetItemIndexByValue(EditValue)
                Return _index
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Properties.Items.Count Then value = -1
                _index = value
                If Not SetEditValueCore(If(value < 0, Nothing, Properties.Items(value).Value), True) Then CheckIndexChanged()
            End Set
        End Property
    End Class

    ''' <summary>Shows an image; EditValue is the image (or its bytes).</summary>
    Public Class PictureEdit
        Inherits BaseEdit
        Private ReadOnly _box As PictureBox

        Public Sub New()
            _box = New PictureBox() With {.SizeMode = PictureBoxSizeMode.Normal}
            HostInner(_box)
            ' The menu offers Load, Save, Copy, Paste and Delete with fixed English captions.
            ' DevExpress's picture menu also has Cut, and its captions are localizable.
            Dim menu As New ContextMenuStrip()
            menu.Items.Add("Load...", Nothing, Sub(s, e) LoadImage())
            menu.Items.Add("Save...", Nothing, Sub(s, e) SaveImage())
            menu.Items.Add("Copy", Nothing, Sub(s, e) If Image IsNot Nothing Then Clipboard.SetImage(Image))
            menu.Items.Add("Paste", Nothing, Sub(s, e) If Clipboard.ContainsImage() Then EditValue = Clipboard.GetImage())
            menu.Items.Add("Delete", Nothing, Sub(s, e) EditValue = Nothing)
            AddHandler menu.Opening, Sub(s, e) e.Cancel = Not Properties.ShowMenu
            _box.ContextMenuStrip = menu
            Size = New Size(100, 96)
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemPictureEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemPictureEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemPictureEdit)
            End Get
        End Property

        Public Property Image As Image
            Get
                Return _box.Image
            End Get
            Set(value As Image)
                EditValue = value
            End Set
        End Property

        Protected Overrides Sub UpdateDisplay()
            If _box Is Nothing Then Return
            Dim v = EditValue
            If TypeOf v Is Image Then
                _box.Image = DirectCast(v, Image)
            ElseIf TypeOf v Is Byte() AndAlso DirectCast(v, Byte()).Length > 0 Then
                Try
                    _box.Image = Image.FromStream(New IO.MemoryStream(DirectCast(v, Byte())))
                Catch ex As ArgumentException
                    _box.Image = Nothing
                End Try
            Else
                _box.Image = Nothing
            End If
        End Sub

        Protected Friend Overrides Sub OnPropertiesChanged()
            If _box Is Nothing Then Return
            Select Case Properties.SizeMode
                ' Squeeze is drawn as Zoom here, so small images are enlarged to fill the box. In
                ' DevExpress Squeeze shows an image at its own size when it fits and only shrinks
                ' larger ones.
                Case PictureSizeMode.Zoom, PictureSizeMode.Squeeze : _box.SizeMode = PictureBoxSizeMode.Zoom
                ' StretchHorizontal and StretchVertical stretch the image both ways in this stub.
                ' In DevExpress each of them stretches in one direction only.
                Case PictureSizeMode.Stretch, PictureSizeMode.StretchHorizontal, PictureSizeMode.StretchVertical : _box.SizeMode = PictureBoxSizeMode.StretchImage
                Case Else : _box.SizeMode = PictureBoxSizeMode.Normal
            End Select
        End Sub

        Public Sub LoadImage()
            Using dlg As New OpenFileDialog() With {.Filter = "Images|*.bmp;*.jpg;*.jpeg;*.png;*.gif|All files|*.*"}
                If dlg.ShowDialog(FindForm()) = DialogResult.OK Then EditValue = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(dlg.FileName)))
            End Using
        End Sub

        Public Sub SaveImage()
            If Image Is Nothing Then Return
            Using dlg As New SaveFileDialog() With {.Filter = "PNG|*.png|JPEG|*.jpg|Bitmap|*.bmp"}
                If dlg.ShowDialog(FindForm()) = DialogResult.OK Then Image.Save(dlg.FileName)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' Behaves as an in-place PictureEdit here. DevExpress's ImageEdit is a popup editor that shows
    ''' the image in a drop-down window.
    ''' </summary>
    Public Class ImageEdit
        Inherits PictureEdit
    End Class

    ''' <summary>A progress bar; Position and EditValue are the current value.</summary>
    Public Class ProgressBarControl
        Inherits BaseEdit
        Private ReadOnly _bar As ProgressBar

        Public Sub New()
            _bar = New ProgressBar()
            HostInner(_bar)
            Size = New Size(150, 18)
            MyBase.EditValue = 0
            OnPropertiesChanged()
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemProgressBar()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemProgressBar
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemProgressBar)
            End Get
        End Property

        Public Property Position As Integer
            Get
                Dim v = EditValue
                If v Is Nothing OrElse IsDBNull(v) OrElse Not IsNumeric(v) Then Return Properties.Minimum
                Return CInt(v)
            End Get
            Set(value As Integer)
                EditValue = value
            End Set
        End Property

        Public Overrides Property EditValue As Object
            Get
                Return MyBase.EditValue
            End Get
            Set(value As Object)
                If value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso IsNumeric(value) Then
                    Dim p = Properties
                    value = Math.Max(p.Minimum, Math.Min(p.Maximum, CInt(value)))
                End If
                MyBase.EditValue = value
            End Set
        End Property

        Public Sub PerformStep()
            Position = Math.Min(Properties.Maximum, Position + Properties.Step)
        End Sub

        Public Sub Increment(value As Integer)
            Position = Math.Min(Properties.Maximum, Position + value)
        End Sub

        Public Sub Decrement(value As Integer)
            Position = Math.Max(Properties.Minimum, Position - value)
        End Sub

        Protected Overrides Sub UpdateDisplay()
            If _bar Is Nothing Then Return
            _bar.Value = Math.Max(_bar.Minimum, Math.Min(_bar.Maximum, Position))
        End Sub

        Protected Friend Overrides Sub OnPropertiesChanged()
            If _bar Is Nothing Then Return
            Dim p = Properties
            _bar.Minimum = Math.Min(p.Minimum, p.Maximum)
            _bar.Maximum = Math.Max(p.Minimum, p.Maximum)
            _bar.Step = p.Step
            UpdateDisplay()
        End Sub
    End Class

    ''' <summary>A progress bar that runs continuously while not stopped.</summary>
    Public Class MarqueeProgressBarControl
        Inherits BaseEdit
        Private ReadOnly _bar As ProgressBar
        Public Sub New()
            _bar = New ProgressBar() With {.Style = ProgressBarStyle.Marquee, .MarqueeAnimationSpeed = 100}
            HostInner(_bar)
            Size = New Size(150, 18)
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemMarqueeProgressBar()
        End Function
        Public Shadows ReadOnly Property Properties As RepositoryItemMarqueeProgressBar
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemMarqueeProgressBar)
            End Get
        End Property
        Public Overrides Sub Reset()
            If _bar Is Nothing Then Return
            _bar.Style = ProgressBarStyle.Blocks
            _bar.Value = 0
            OnPropertiesChanged()
        End Sub
        Protected Friend Overrides Sub OnPropertiesChanged()
            If _bar Is Nothing Then Return
            Dim p = Properties
            _bar.Style = If(p.Stopped, ProgressBarStyle.Blocks, ProgressBarStyle.Marquee)
            _bar.MarqueeAnimationSpeed = If(p.Stopped, 0, Math.Max(1, p.MarqueeAnimationSpeed))
        End Sub
    End Class

    ''' <summary>A search box: a text editor whose text is the search string.</summary>
    Public Class SearchControl
        Inherits ButtonEdit
        ''' <summary>
        ''' Client is only stored in this stub; typing, ClearFilter and the Clear button change only
        ''' the text. In DevExpress the search control filters its client control as the text
        ''' changes, and clearing the text removes that filter.
        ''' </summary>
        Public Property Client As Object
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemSearchControl()
        End Function
        Public Shadows ReadOnly Property Properties As RepositoryItemSearchControl
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemSearchControl)
            End Get
        End Property
        Public Overrides Sub PerformButtonClick(button As EditorButton)
            If button IsNot Nothing AndAlso button.Kind = ButtonPredefines.Clear Then
                Text = ""
                Return
            End If
            MyBase.PerformButtonClick(button)
        End Sub
        Public Sub ClearFilter()
            Text = ""
        End Sub
    End Class

End Namespace
