Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Public Class TextGet
    'Default set of colors when Enabled=False.
    Private mclrBackColorDisabled As Color = Color.Gainsboro
    Private mclrForeColorDisabled As Color = SystemColors.ControlText
    Public Event xValidating(sender As Object, e As CancelEventArgs)
    Public Event xGotFocus(sender As Object, e As EventArgs)
    Public Event xLostFocus()
    Public Event xKeydown(sender As Object, e As KeyEventArgs)
    Dim MyLabelText As String = "..."

    Dim mForeColor As Color
    ''' <summary> Defines the allowed keys and masking for the control when specified. </summary>
    Public Enum AllowedKeys
        Uppercase = 1
        Lowercase = 2
        NUMBERS = 3
        DDATE = 4
        CUSTOMMASK = 5
    End Enum
    Public Enum DATATYPES
        NUMERIC = 1
        CHARACTER = 2
        DATETIME = 3
    End Enum

    Public Enum DateConfig
        DefaultDate = 1
        SystemDate = 2
        ServerDate = 3
    End Enum

    ''' <summary> Gets or sets the condition of the control to allow various types of input.  </summary>
    Public mAllowedKeys As AllowedKeys = AllowedKeys.Uppercase
    Public mDateConfig As DateConfig = DateConfig.SystemDate


    Private mFont As Font

    ''' <summary> Gets or sets the condition of the control to allow various types of input.  </summary>
    Public Property DateSetting() As DateConfig
        Get
            Return mDateConfig
        End Get
        Set(ByVal value As DateConfig)
            mDateConfig = value
        End Set
    End Property

    ''' <summary> Gets or sets the condition of the control to allow various types of input.  </summary>
    Public Property AllowKeys() As AllowedKeys
        Get
            Return mAllowedKeys
        End Get
        Set(ByVal value As AllowedKeys)
            ' These settings stay on the box until something else changes them.
            If value = AllowedKeys.NUMBERS Then
                MaskBox.TextAlign = HorizontalAlignment.Right
            ElseIf value = AllowedKeys.DDATE Then
                ' Width 73 fits the ten-character date mask in the 8-point Verdana set in Load.
                MaskBox.Mask = "##/##/####"
                MaskBox.PromptChar = " "
                MaskBox.Width = 73
            ElseIf value = AllowedKeys.CUSTOMMASK Then
                ' This uses mMask as it is right now. If SetMask is assigned later, it reapplies
                ' the mask itself.
                MaskBox.Mask = mMask
                MaskBox.PromptChar = " "
            End If
            mAllowedKeys = value
        End Set
    End Property
    Private Sub TextGet_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        MaskBox.Select()
        RaiseEvent xGotFocus(sender, e)
    End Sub
    Private Sub UserControl1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Font = New Font("Verdana", 8, FontStyle.Regular)
        MaskBox.InsertKeyMode = InsertKeyMode.Overwrite
        If mAllowedKeys = AllowedKeys.DDATE Then
            ' ChangeCulture switches the current thread's culture, so every control on that thread
            ' parses and formats by en-GB from here on, not only this one.
            My.Application.ChangeCulture("en-GB")
        End If

        ' The initial text is formatted once the culture and mask are in place.
        Call SetFormat()

        Label1.BackColor = Color.Transparent
        Me.BackColor = Color.Transparent

    End Sub


    'Font
    ''' <summary> Gets or sets the font to change the text content.  </summary>
    Public Overrides Property Font As Font
        Get
            Return MyBase.Font
        End Get
        Set(ByVal Value As Font)
            MyBase.Font = Value
        End Set

    End Property

    'Variables
    Dim mOldCursor As Cursor
    Dim mPos As Point

    Private Sub TextGet_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Dim ctrl As Control = DirectCast(sender, Control)

        'Store current cursor and control position.
        mOldCursor = ctrl.Cursor
        ' The grab point is kept so the moved control stays at the same offset under the cursor.
        mPos = New Point(e.X, e.Y)

        'Change cursor only if CTRL key is down.
        If Control.ModifierKeys = Keys.Control Then ctrl.Cursor = Cursors.SizeAll
    End Sub

    Private Sub TextGet_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If Control.ModifierKeys = Keys.Control Then
            If e.Button = MouseButtons.Left Then
                Dim ctrl As Control = DirectCast(sender, Control)
                ctrl.Cursor = Cursors.SizeAll

                Dim x, y As Integer
                Dim maxX As Integer = ctrl.Parent.ClientSize.Width - ctrl.Width
                Dim maxY As Integer = ctrl.Parent.ClientSize.Height - ctrl.Height

                x = ctrl.Left + (e.X - mPos.X)
                If x < 0 Then x = 0
                If x > maxX Then x = maxX
                y = ctrl.Top + (e.Y - mPos.Y)
                If y < 0 Then y = 0
                If y > maxY Then y = maxY

                ctrl.Left = x
                ctrl.Top = y
                ctrl.BringToFront()

                Me.Text = "Left: " & x.ToString() & "; " & "Top: " & y.ToString()
            End If
        End If
    End Sub

    Private Sub TextGet_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Dim ctrl As Control = DirectCast(sender, Control)

        'Restore current cursor.
        ctrl.Cursor = mOldCursor
    End Sub

    Private Sub UserControl1_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Call MyRefresh()
    End Sub

    ''' <summary>
    ''' Puts the splitter just past the label and keeps the control one text line tall.
    ''' </summary>
    Sub MyRefresh()
        SplitContainer1.SplitterDistance = 0
        SplitContainer1.SplitterDistance = Label1.Width + 1

        SplitContainer1.Width = Me.Width
        SplitContainer1.Height = MaskBox.Height

        ' Setting Height here raises Resize again only when the height actually changes, so the
        ' second pass finds nothing to do and stops.
        Me.Height = MaskBox.Height
    End Sub
    'LabelText
    ''' <summary> Gets or sets the label text for depicting the content of control.  </summary>
    Public Property LabelText() As String
        Get
            Return MyLabelText
        End Get
        Set(ByVal Value As String)
            MyLabelText = Value
            Label1.Text = MyLabelText
            ' Relayout is needed because the label width, and so the splitter, follows the new
            ' text.
            Call MyRefresh()

        End Set
    End Property
    ''' <summary>
    ''' When the box is disabled, focus goes to the label so the split container does not keep it.
    ''' </summary>
    Private Sub SplitContainer1_GotFocus(sender As Object, e As EventArgs) Handles SplitContainer1.GotFocus
        If MaskBox.Enabled Then
            MaskBox.Select()
        Else
            Label1.Focus()
        End If
    End Sub
    ' Property myfont
    ''' <summary> Gets or sets the font to change the text content.  </summary>
    Public Property SetTextFont() As Font
        Get
            mFont = MaskBox.Font
            Return mFont
        End Get
        Set(ByVal Value As Font)
            mFont = Value
            MaskBox.Font = mFont

        End Set
    End Property

    Public Property SetLblFont() As Font
        Get
            Return Label1.Font
        End Get
        Set(ByVal Value As Font)
            Label1.Font = Value
        End Set
    End Property


    ' Property myForecolor
    ''' <summary> Gets or sets the color for the text displayed within the control.  </summary>
    Public Property SetTextColor() As Color
        Get
            mForeColor = Me.ForeColor
            Return mForeColor
        End Get
        Set(ByVal Value As Color)
            mForeColor = Value
            MaskBox.ForeColor = Value
            ' The label is always reset to black here. Set SetLblColor after SetTextColor if the
            ' label needs another color.
            Label1.ForeColor = Color.Black
            Me.ForeColor = Value
        End Set

    End Property

    ''' <summary> Gets or sets the text color for the associated label.  </summary>
    Public Property SetLblColor() As Color
        Get
            Return Label1.ForeColor
        End Get
        Set(ByVal Value As Color)
            Label1.ForeColor = Value
        End Set
    End Property

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Dim nDecLength As Integer = 0
    ''' <summary> Gets or sets the iteration of valid decimal values to accept when the input is specific to numeric values.  </summary>
    Public Property DecimalLength() As Integer
        Get
            Return nDecLength
        End Get
        Set(ByVal Value As Integer)
            nDecLength = Value
        End Set
    End Property

    Dim mMask As String
    ''' <summary> Gets or sets the format how the course content should be while browsing or editing.  </summary>
    Public Property SetMask() As String
        Get
            Return mMask
        End Get
        Set(ByVal Value As String)
            mMask = Value
            If mAllowedKeys = AllowedKeys.CUSTOMMASK Then MaskBox.Mask = mMask
            Call SetFormat()
        End Set
    End Property
    ''' <summary>  Gets or sets  the initial value of the text content.  </summary>
    Public Property Value() As Object
        Get
            If AllowKeys = AllowedKeys.NUMBERS Then
                ' Val returns a Double. An empty or non-numeric box gives 0.
                Return Val(MaskBox.Text)
            ElseIf AllowKeys = AllowedKeys.DDATE Or AllowKeys = AllowedKeys.CUSTOMMASK Then
                Return MaskBox.Text
            Else
                Return MaskBox.Text
            End If
        End Get
        Set(ByVal value As Object)
            If AllowKeys = AllowedKeys.NUMBERS Then
                ' Val drops whatever follows the leading number, so only the number reaches the
                ' box.
                MaskBox.Text = Val(value)
            ElseIf AllowKeys = AllowedKeys.DDATE Then
                MaskBox.Text = value
            Else
                MaskBox.Text = value
            End If
        End Set
    End Property

    ''' <summary> Gets or sets the supplied value containing the string of character.  </summary>
    Public Property SetValue() As Object
        Get
            Return MaskBox.Text
        End Get
        Set(ByVal Value As Object)
            ' Option Strict is off, so any object is converted to text on assignment, and then
            ' reformatted to the field's type.
            MaskBox.Text = Value
            Call SetFormat()

        End Set

    End Property
    ''' <summary> Reconfigures the control with the appropriate display or content format.  </summary>
    Sub SetFormat()
        ' Date and custom-mask fields are left alone because their mask already fixes the layout.
        ' Number fields go through Val first, so "12.5kg" becomes 12.5, and with mMask "0.00" that
        ' shows as "12.50".
        If AllowKeys <> AllowedKeys.DDATE And AllowKeys <> AllowedKeys.CUSTOMMASK Then MaskBox.Text = Format(IIf(mAllowedKeys = AllowedKeys.NUMBERS, Val(MaskBox.Text), MaskBox.Text), mMask)
    End Sub
    Dim lLostFocus As Boolean = False
    ''' <summary>
    ''' Focus handler for the inner box. lLostFocus is set only by Enter (see KeyDown). If the box
    ''' gets focus again while the flag is still set, it tabs straight on and clears the flag
    ''' instead of highlighting and formatting.
    ''' </summary>
    Private Sub SLGET1_GotFocus(sender As Object, e As EventArgs) Handles MaskBox.GotFocus
        If Not lLostFocus Then
            Call SetFormat()

            ' Caret goes to the first position, so with Overwrite mode typing replaces the field
            ' from its start.
            SendKeys.Send("{HOME}")
            MaskBox.BackColor = Color.Aqua
            Label1.ForeColor = Color.Red

            ' An empty date field shows as spaces and slashes, because the mask is "##/##/####"
            ' with a space prompt. Stripping the slashes and trimming gives "", which is the only
            ' case that gets a default date.
            Dim cRemovedDate = Me.Value.ToString.Replace("/", "").Trim
            If AllowKeys = AllowedKeys.DDATE AndAlso cRemovedDate = "" Then
                If DateSetting = DateConfig.SystemDate Then
                    ' Now is turned into text by the current culture. Load sets that culture to
                    ' en-GB for date fields, so the day comes before the month.
                    SetValue = Now()
                ElseIf DateSetting = DateConfig.ServerDate Then
                    Dim sqlc As sqlCursor
                    ' GetDate() reads the clock of the SQL Server, not this machine's clock.
                    Dim cSql = "SELECT GetDate() as ServerDate"
                    sqlc = odSystem.SqlCursor(cSql)
                    SetValue = sqlc("ServerDate")
                    ' The cursor is closed only after the value has been copied into the box.
                    sqlc.Close()
                End If

            End If
        Else
            SendKeys.Send("{TAB }")
            lLostFocus = False
        End If

    End Sub
    Dim mEnable As Boolean
    ''' <summary>
    ''' Entry only redirects focus once Enable has been set to True. mEnable starts False and the
    ''' Enable property is its only setter.
    ''' </summary>
    Protected Overrides Sub OnEnter(e As EventArgs)
        MyBase.OnEnter(e)
        If mEnable Then
            lLostFocus = False
            TextGet_GotFocus(Me, e)
        End If
    End Sub
    Private Sub SLGET1_KeyDown(sender As Object, e As KeyEventArgs) Handles MaskBox.KeyDown
        ' Enter is swallowed so it never reaches the box, and becomes a Tab instead. The flag
        ' makes the next GotFocus of this box pass focus on.
        If e.KeyCode = Keys.Enter Then
            e.Handled = False
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
            lLostFocus = True

        ElseIf e.KeyCode = Keys.Up Then
            SendKeys.Send("+{TAB}")
            SendKeys.Send("+{TAB}")
        ElseIf e.KeyCode = Keys.Down Then
            SendKeys.Send("{TAB}")
        ElseIf e.KeyCode = Keys.Y AndAlso e.Modifiers = Keys.Control Then
            MaskBox.Text = ""
        End If
        ' Raised after the built-in handling, so subscribers see SuppressKeyPress already set for
        ' Enter.
        RaiseEvent xKeydown(sender, e)
    End Sub

    Private Sub SLGET1_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles MaskBox.KeyPress
        ' Only digits, the point and backspace get through. Asc of the backspace character is 8,
        ' which equals Keys.Back. Any other character is dropped.
        If mAllowedKeys = AllowedKeys.NUMBERS Then
            If nDecLength > 0 Then
                If InStr("0123456789.", e.KeyChar) = 0 Then
                    If Asc(e.KeyChar) <> Keys.Back Then
                        e.Handled = True
                    End If
                End If
            Else
                If InStr("0123456789.", e.KeyChar) = 0 Then
                    If Asc(e.KeyChar) <> Keys.Back Then
                        e.Handled = True
                    End If
                End If
            End If
        ElseIf mAllowedKeys = AllowedKeys.Uppercase Then
            ' Only typed characters go through KeyPress, so this uppercases keystrokes as they
            ' arrive.
            e.KeyChar = UCase(e.KeyChar)
        End If

    End Sub
    Private Sub SLGET1_Leave(sender As Object, e As EventArgs) Handles MaskBox.Leave
        Dim nValue As String
        If mAllowedKeys = AllowedKeys.DDATE Then
            ' Blank dates pass. Text that IsDate rejects under the current culture only gets a
            ' warning: the text stays and focus still leaves.
            MaskBox.BackColor = Color.White
            nValue = MaskBox.Text
            nValue = LTrim(RTrim(Replace(nValue, "/", "")))
            If nValue <> "" Then
                If Not IsDate(MaskBox.Text) Then
                    Class1.MsgBox("InValid Date", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
                End If
            End If
        ElseIf mAllowedKeys <> AllowedKeys.CUSTOMMASK Then
            MaskBox.BackColor = Color.White
        End If

        ' The label goes back from the red focus color to black on leave.
        Label1.ForeColor = Color.Black
        Call SetFormat()
        RaiseEvent xLostFocus()

    End Sub
    ''' <summary>  Sets a value that controls whether the control is accessible.  </summary>
    Public Property Enable() As Boolean
        Get
            Return MaskBox.Enabled
        End Get
        Set(ByVal Value As Boolean)
            ' mEnable also gates the focus redirect in OnEnter and the xGotFocus raised by
            ' SetFocus.
            mEnable = Value
            MaskBox.Enabled = Value
            ' The background is white after both enabling and disabling.
            MaskBox.BackColor = Color.White
        End Set

    End Property

    ''' <summary>  Allows binding the controlproperty to the data source for data display.  </summary>
    Sub DataSource(PropName As String, ds As Object, dm As String)
        ' The binding is on the inner box, so PropName must be a MaskedTextBox property such as
        ' "Text".
        MaskBox.DataBindings.Add(PropName, ds, dm)
    End Sub
    Public nId As Integer
    ''' <summary> Gets or sets additional information identified with the control. This is internally used as input to allow building combination of information.  </summary>
    Public Property Cargo() As Integer
        Get
            Return nId
        End Get
        Set(ByVal value As Integer)
            nId = value

        End Set
    End Property

    ''' <summary>  Sets the input focus on the control when specified or invoking the GotFocus event of the control. </summary>
    Public Sub SetFocus(Optional ByVal lGotFocus As Boolean = True)
        ' Focus is requested even when the field is disabled. xGotFocus is raised only when
        ' enabled and lGotFocus is True.
        MaskBox.Focus()
        If mEnable Then
            If lGotFocus Then
                ' Clearing the flag stops the GotFocus handler from tabbing straight on.
                lLostFocus = False
                RaiseEvent xGotFocus(Me, EventArgs.Empty)
            End If
        End If

    End Sub
    ''' <summary> Gets or sets the maximum number of characters allowed in the control.  </summary>
    Public Property SetMaxLength() As Integer
        Get
            Return MaskBox.MaxLength
        End Get
        Set(ByVal Value As Integer)
            MaskBox.MaxLength = Value

        End Set
    End Property
    Private Sub SplitContainer1_LostFocus(sender As Object, e As EventArgs) Handles SplitContainer1.LostFocus
        Label1.ForeColor = Color.Black
    End Sub

    Private Sub MaskBox_Validating(sender As Object, e As CancelEventArgs) Handles MaskBox.Validating
    End Sub

    Public cSaveToFld As String = ""
    ''' <summary> Gets or sets the name of the field where the control is referencing from a specific table.  </summary>
    Public Property SaveToFld() As String
        Get
            Return cSaveToFld
        End Get
        Set(ByVal Value As String)
            cSaveToFld = Value
        End Set
    End Property


    Public lLinked As Boolean = False


    Public cDataType As String = ""
    ''' <summary> Gets or sets the data type.  </summary>
    Public Property DataType() As String
        Get
            Return cDataType
        End Get
        Set(ByVal Value As String)
            cDataType = Value

        End Set
    End Property


    Public cSaveToTbl As String = ""
    ''' <summary> Gets or sets the name of the table where the control is referencing from a specific table.  </summary>
    Public Property SaveToTbl() As String
        Get
            Return cSaveToTbl
        End Get
        Set(ByVal Value As String)
            cSaveToTbl = Value

        End Set
    End Property
    Public nSqlWidth As Integer = 0
    ''' <summary> Gets or sets the connection of the datatype.  </summary>
    Public Property SqlWidth() As Integer
        Get
            Return nSqlWidth
        End Get
        Set(ByVal Value As Integer)
            nSqlWidth = Value

        End Set
    End Property

    Public nSqlDecimal As Integer = 0
    ''' <summary> Gets or Sets the decimal length .  </summary>
    Public Property SqlDecimal() As Integer
        Get
            Return nSqlDecimal
        End Get
        Set(ByVal Value As Integer)
            nSqlDecimal = Value
        End Set
    End Property
    Protected Overrides Sub OnEnabledChanged(e As System.EventArgs)
    End Sub
    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
    End Sub

    ''' <summary> Gets or sets the background color of the control when disabled. </summary>
    Public Property BackColorDisabled() As Color
        Get
            Return mclrBackColorDisabled
        End Get
        Set(ByVal Value As Color)
            mclrBackColorDisabled = Value
        End Set
    End Property

    ''' <summary> Gets or sets the foreground color of the control when disabled. </summary>
    Public Property ForeColorDisabled() As Color
        Get
            Return mclrForeColorDisabled
        End Get
        Set(ByVal Value As Color)
            mclrForeColorDisabled = Value
        End Set
    End Property
    ''' <summary>  Defines a set of pre-configured list of values to be displayed inside the control when browsing or editing for validation purposes.  </summary>
    Public cValid As Class1.Valid = Class1.Valid.NONE

    Public Property Validation() As Class1.Valid
        Get
            Return cValid
        End Get
        Set(ByVal Value As Class1.Valid)
            cValid = Value

        End Set
    End Property

    ''' <summary> Defines a set of pre-configured list of values to be displayed inside the control when browsing or editing .  </summary>
    Public cWhen As Class1.Whn = Class1.Whn.NONE

    Public Property Whn() As Class1.Whn
        Get
            Return cWhen
        End Get
        Set(ByVal Value As Class1.Whn)
            cWhen = Value

        End Set
    End Property
    Public cRequired As Class1.Required = Class1.Required.YES
    ''' <summary> Gets or sets the condition if the control is required to fill in a value when needed.  </summary>
    Public Property Mandatory() As Class1.Required
        Get
            Return cRequired
        End Get
        Set(ByVal Value As Class1.Required)
            cRequired = Value

        End Set
    End Property

    Public cSrcTbl As String = ""
    ''' <summary> Gets or sets the source table from where the information is derived.  </summary>
    Public Property SourceTbl() As String
        Get
            Return cSrcTbl
        End Get
        Set(ByVal Value As String)
            cSrcTbl = Value

        End Set
    End Property
    Public cSrcTblIdFld As String = ""
    ''' <summary> Gets or sets the unique field identifier of the table that provides information to be displayed on the control.  </summary>
    Public Property SourcTblIdFld() As String
        Get
            Return cSrcTblIdFld
        End Get
        Set(ByVal Value As String)
            cSrcTblIdFld = Value

        End Set
    End Property
    Public cSrcDefFld As String = ""

    ''' <summary> Gets or sets the field where the information can be displayed on the control.  </summary>
    Public Property SourceTblDefFld() As String
        Get
            Return cSrcDefFld
        End Get
        Set(ByVal Value As String)
            cSrcDefFld = Value

        End Set
    End Property
    Public cFilterCond As String = ""
    ''' <summary> Gets or sets the condition where the information is derived from the source table.  </summary>
    Public Property FilterCondition() As String
        Get
            Return cFilterCond
        End Get
        Set(ByVal Value As String)
            cFilterCond = Value

        End Set
    End Property
    Public cHelpMsg As String = ""
    ''' <summary> Gets or sets the appropriate help message.  </summary>
    Public Property HelpMessage() As String
        Get
            Return cHelpMsg
        End Get
        Set(ByVal Value As String)
            cHelpMsg = Value

        End Set
    End Property
    Public cHelpToolTip As String = ""
    ''' <summary> Gets or sets the helptip for additional brief information describing the control.  </summary>
    Public Property HelpToolTip() As String
        Get
            Return cHelpToolTip
        End Get
        Set(ByVal Value As String)
            cHelpToolTip = Value

        End Set
    End Property
    ''' <summary> Gets or sets the current control type.  </summary>
    Public ObjType As DOCLIST
    ''' <summary> Gets or sets the current control type.  </summary>
    Public Property ControlType() As DOCLIST
        Get
            Return ObjType
        End Get
        Set(ByVal Value As DOCLIST)
            ObjType = Value

        End Set
    End Property
    ''' <summary> Gets the value of the data that depicts the observation of the control.  </summary>
    Public ReadOnly Property GetId() As Integer
        Get
            ' GetId returns the same number as Cargo.
            Return Cargo
        End Get
    End Property
    Public cDefValue As Class1.DefValue = Class1.DefValue.NONE
    ''' <summary>  Gets or sets the default value.  </summary>
    Public Property DefValue() As Class1.DefValue
        Get
            Return cDefValue
        End Get
        Set(ByVal Value As Class1.DefValue)
            cDefValue = Value

        End Set
    End Property
    ''' <summary>
    ''' BASEFLD is 0, so it is the ObjType of any control never assigned a type.
    ''' </summary>
    Public Enum DOCLIST
        BASEFLD
        DOCNO
        DOCCHR
        DOCDATE
        DOCAMT
        DOCPARTY
        DOCBOOK
        GROSSAMT
        FINALAMT
    End Enum
    Dim oSuperClass As New SuperClass
    ''' <summary>  Sets a tooltip information about the control.  </summary>
    Public Sub SetTollTip(cText As String)
        ToolTip1.ShowAlways = False
        ToolTip1.ToolTipIcon = ToolTipIcon.Error
        ToolTip1.UseFading = True
        ToolTip1.IsBalloon = True
        ' SetToolTip keeps the text for hover. Show also pops it up once for 500 ms.
        ToolTip1.SetToolTip(Me, cText)

        ToolTip1.Show(cText, Me, 500)
    End Sub


    Private Sub TextGet_Validating(sender As Object, e As CancelEventArgs) Handles Me.Validating
        RaiseEvent xValidating(sender, e)
    End Sub

    Public Event WhenBlock(sender As Object, e As EventArgs)
End Class
