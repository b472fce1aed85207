' Stand-in for Infragistics (Infragistics.Win.UltraWinEditors): text editor with right-hand editor
' buttons, picture box and calculator, written on System.Windows.Forms.
Imports System.ComponentModel

Namespace Infragistics.Win.UltraWinEditors

    Public Class EditorButton
        Friend ButtonControl As Button
        Private mText As String = ""
        Private mEnabled As Boolean = True

        ''' <summary>
        ''' Appearance and ButtonStyle only hold their values in this stub and nothing reads them,
        ''' so the button looks the same whatever they are set to, unlike Infragistics, where they
        ''' set how the editor button is drawn.
        ''' </summary>
        Public Property Appearance As Appearance
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property Key As String = ""

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(ByVal value As String)
                mText = value
                If ButtonControl IsNot Nothing Then ButtonControl.Text = value
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(ByVal value As Boolean)
                mEnabled = value
                If ButtonControl IsNot Nothing Then ButtonControl.Enabled = value
            End Set
        End Property
    End Class

    Public Class EditorButtonEventArgs
        Inherits EventArgs

        Private ReadOnly mButton As EditorButton

        Public Sub New(ByVal button As EditorButton)
            mButton = button
        End Sub

        Public ReadOnly Property Button As EditorButton
            Get
                Return mButton
            End Get
        End Property
    End Class

    Public Class EditorButtonsCollection
        Implements IEnumerable

        Private ReadOnly mOwner As UltraTextEditor
        Private ReadOnly mList As New List(Of EditorButton)

        Friend Sub New(ByVal owner As UltraTextEditor)
            mOwner = owner
        End Sub

        Public Sub Add(ByVal button As EditorButton)
            mList.Add(button)
            mOwner.AttachButton(button)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As EditorButton
            Get
                Return mList(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' A text box whose editor buttons sit inside its right edge; clicking one raises
    ''' EditorButtonClick. NullText is shown as a grey hint while the box is empty and unfocused.
    ''' </summary>
    Public Class UltraTextEditor
        Inherits TextBox
        Implements ISupportInitialize

        Public Event EditorButtonClick(ByVal sender As Object, ByVal e As EditorButtonEventArgs)

        Private ReadOnly mButtonsRight As EditorButtonsCollection

        ''' <summary>
        ''' DisplayStyle, Nullable, Appearance and BorderStyle are stored but never read in this
        ''' stub, so none of them changes the box, unlike Infragistics, where they set the editor's
        ''' look and whether it accepts a null value.
        ''' </summary>
        Public Property DisplayStyle As EmbeddableElementDisplayStyle
        Public Property Nullable As Boolean = True
        Public Property NullText As String = ""
        Public Property Appearance As Appearance
        Public Shadows Property BorderStyle As UIElementBorderStyle

        Public Sub New()
            mButtonsRight = New EditorButtonsCollection(Me)
        End Sub

        Public ReadOnly Property ButtonsRight As EditorButtonsCollection
            Get
                Return mButtonsRight
            End Get
        End Property

        Public Property Scrollbars As ScrollBars
            Get
                Return MyBase.ScrollBars
            End Get
            Set(ByVal value As ScrollBars)
                MyBase.ScrollBars = value
            End Set
        End Property

        Friend Sub AttachButton(ByVal eb As EditorButton)
            Dim b As New Button()
            b.Text = eb.Text
            b.Enabled = eb.Enabled
            b.Dock = DockStyle.Right
            b.Cursor = Cursors.Default
            b.AutoSize = True
            eb.ButtonControl = b
            AddHandler b.Click, Sub(s, e) RaiseEvent EditorButtonClick(Me, New EditorButtonEventArgs(eb))
            Controls.Add(b)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If TextLength = 0 AndAlso Not Focused AndAlso NullText.Length > 0 Then
                TextRenderer.DrawText(e.Graphics, NullText, Font, ClientRectangle, SystemColors.GrayText, TextFormatFlags.Left)
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class UltraPictureBox
        Inherits PictureBox

        ''' <summary>
        ''' BorderShadowColor is kept but never drawn in this stub, unlike Infragistics, where it
        ''' colours the shadow of the picture box border.
        ''' </summary>
        Public Property BorderShadowColor As Color

        Public Sub New()
            SizeMode = PictureBoxSizeMode.Zoom
        End Sub
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinEditors.UltraWinCalc

    ''' <summary>
    ''' A four-function calculator: digit, point, operator, equals, clear and backspace keys and the
    ''' same keys typed on the keyboard. Text holds what the display shows.
    ''' </summary>
    Public Class UltraCalculator
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly mDisplay As New Label()
        Private mAccumulator As Double
        Private mPending As String = ""
        Private mEntering As Boolean

        ''' <summary>
        ''' Appearance is stored but never applied to the display or the keys in this stub, unlike
        ''' Infragistics, where it sets the calculator's look.
        ''' </summary>
        Public Property Appearance As Appearance

        Public Sub New()
            Dim grid As New TableLayoutPanel()
            grid.Dock = DockStyle.Fill
            grid.ColumnCount = 4
            grid.RowCount = 5
            For i As Integer = 0 To 3
                grid.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 25))
            Next
            For i As Integer = 0 To 4
                grid.RowStyles.Add(New RowStyle(SizeType.Percent, 20))
            Next
            Dim keys As String() = {"C", "CE", "<", "/", "7", "8", "9", "*", "4", "5", "6", "-", "1", "2", "3", "+", "0", ".", "±", "="}
            For Each k As String In keys
                Dim b As New Button()
                b.Text = k
                b.Dock = DockStyle.Fill
                b.TabStop = False
                AddHandler b.Click, Sub(s, e) Press(DirectCast(s, Button).Text)
                grid.Controls.Add(b)
            Next
            mDisplay.Dock = DockStyle.Top
            mDisplay.Height = 32
            mDisplay.TextAlign = ContentAlignment.MiddleRight
            mDisplay.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
            mDisplay.Font = New Font("Tahoma", 14)
            mDisplay.Text = "0."
            Controls.Add(grid)
            Controls.Add(mDisplay)
        End Sub

        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return mDisplay.Text
            End Get
            Set(ByVal value As String)
                mDisplay.Text = value
                mEntering = False
            End Set
        End Property

        Private ReadOnly Property DisplayValue As Double
            Get
                Return Val(mDisplay.Text)
            End Get
        End Property

        Private Sub Show(ByVal v As Double)
            Dim s As String = v.ToString(Globalization.CultureInfo.InvariantCulture)
            If s.IndexOf("."c) < 0 AndAlso s.IndexOf("E"c) < 0 AndAlso Not Double.IsNaN(v) AndAlso Not Double.IsInfinity(v) Then s &= "."
            mDisplay.Text = s
        End Sub

        ''' <summary>Digits typed so far; the display adds a trailing point while the entry has none.</summary>
        Private mEntry As String = ""

        Private Sub ShowEntry()
            If mEntry.Length = 0 Then mDisplay.Text = "0." : Return
            mDisplay.Text = If(mEntry.Contains("."), mEntry, mEntry & ".")
        End Sub

        Private Sub Press(ByVal k As String)
            Select Case k
                Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
                    If Not mEntering Then mEntry = "" : mEntering = True
                    If mEntry = "0" Then mEntry = ""
                    mEntry &= k
                    ShowEntry()
                Case "."
                    If Not mEntering Then mEntry = "" : mEntering = True
                    If Not mEntry.Contains(".") Then mEntry = If(mEntry.Length = 0, "0.", mEntry & ".")
                    ShowEntry()
                Case "+", "-", "*", "/"
                    If mEntering OrElse mPending.Length = 0 Then Compute()
                    mPending = k
                    mEntering = False
                Case "="
                    Compute()
                    mPending = ""
                    mEntering = False
                Case "C"
                    mAccumulator = 0 : mPending = "" : mEntering = False : mEntry = ""
                    ShowEntry()
                Case "CE"
                    mEntering = True : mEntry = ""
                    ShowEntry()
                Case "<"
                    If Not mEntering OrElse mEntry.Length = 0 Then Return
                    mEntry = mEntry.Substring(0, mEntry.Length - 1)
                    ShowEntry()
                Case "±"
                    Show(-DisplayValue)
                    mEntry = mDisplay.Text.TrimEnd("."c)
            End Select
        End Sub

        Private Sub Compute()
            Dim v As Double = DisplayValue
            Select Case mPending
                Case "+" : mAccumulator += v
                Case "-" : mAccumulator -= v
                Case "*" : mAccumulator *= v
                Case "/" : mAccumulator /= v
                Case Else : mAccumulator = v
            End Select
            Show(mAccumulator)
        End Sub

        Protected Overrides Function ProcessDialogChar(ByVal charCode As Char) As Boolean
            Dim k As String = charCode.ToString()
            If "0123456789.+-*/=".Contains(k) Then Press(k) : Return True
            If charCode = ChrW(13) Then Press("=") : Return True
            If charCode = ChrW(8) Then Press("<") : Return True
            If charCode = ChrW(27) Then Press("C") : Return True
            Return MyBase.ProcessDialogChar(charCode)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
