Imports System.ComponentModel

''' <summary>A label of the library's forms.</summary>
Public Class SLLabel
    Inherits Label
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal container As IContainer)
        MyClass.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub
End Class

''' <summary>
''' A text box of the library's forms. AllowKeys decides what may be typed: NUMBERS takes digits
''' and the point only and gives Val of the text as Value, Uppercase turns typed letters to upper
''' case, DDATE keeps a "##/##/####" date. Cargo holds the id behind the shown text. Enter moves
''' on to the next field.
''' </summary>
Public Class SLGET
    Inherits TextBox

    Public Enum AllowedKeys
        Uppercase = 1
        Lowercase = 2
        NUMBERS = 3
        DDATE = 4
        CUSTOMMASK = 5
    End Enum

    Private mAllowedKeys As AllowedKeys = AllowedKeys.Uppercase
    Private nDecLength As Integer = 0
    Private mMask As String
    Private nCargo As Integer = 0
    Private nListHeight As Integer = 0
    Private cSaveToFld As String = ""

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal container As IContainer)
        MyClass.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

    Public Property AllowKeys() As AllowedKeys
        Get
            Return mAllowedKeys
        End Get
        Set(ByVal value As AllowedKeys)
            mAllowedKeys = value
            If value = AllowedKeys.NUMBERS Then
                TextAlign = HorizontalAlignment.Right
            ElseIf value = AllowedKeys.Uppercase Then
                CharacterCasing = CharacterCasing.Upper
            ElseIf value = AllowedKeys.Lowercase Then
                CharacterCasing = CharacterCasing.Lower
            End If
        End Set
    End Property

    Public Property DecimalLength() As Integer
        Get
            Return nDecLength
        End Get
        Set(ByVal value As Integer)
            nDecLength = value
        End Set
    End Property

    Public Property SetMask() As String
        Get
            Return mMask
        End Get
        Set(ByVal value As String)
            mMask = value
            SetFormat()
        End Set
    End Property

    Public Property Cargo() As Integer
        Get
            Return nCargo
        End Get
        Set(ByVal value As Integer)
            nCargo = value
        End Set
    End Property

    ''' <summary>Rows shown by the pick list opened from this field.</summary>
    Public Property ListHeight() As Integer
        Get
            Return nListHeight
        End Get
        Set(ByVal value As Integer)
            nListHeight = value
        End Set
    End Property

    Public Property SaveToFld() As String
        Get
            Return cSaveToFld
        End Get
        Set(ByVal value As String)
            cSaveToFld = value
        End Set
    End Property

    ''' <summary>The entry: a number (Val of the text) for NUMBERS, the text otherwise.</summary>
    Public Property Value() As Object
        Get
            If mAllowedKeys = AllowedKeys.NUMBERS Then Return Val(Text)
            Return Text
        End Get
        Set(ByVal value As Object)
            If mAllowedKeys = AllowedKeys.NUMBERS Then
                Text = CStr(Val(Class1.Alltrim(value)))
            Else
                Text = Class1.Alltrim(value)
            End If
        End Set
    End Property

    ''' <summary>Puts a value in and shows it through the mask.</summary>
    Public Property SetValue() As Object
        Get
            Return Text
        End Get
        Set(ByVal value As Object)
            Text = If(value Is Nothing OrElse IsDBNull(value), "", CStr(value))
            SetFormat()
        End Set
    End Property

    Private Sub SetFormat()
        If mAllowedKeys = AllowedKeys.DDATE OrElse mAllowedKeys = AllowedKeys.CUSTOMMASK Then Exit Sub
        If String.IsNullOrEmpty(mMask) Then Exit Sub
        Text = Format(IIf(mAllowedKeys = AllowedKeys.NUMBERS, Val(Text), Text), mMask)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            SelectNextControl(Me, True, True, True, True)
        End If
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        If mAllowedKeys = AllowedKeys.NUMBERS Then
            If InStr("0123456789.", e.KeyChar) = 0 AndAlso Asc(e.KeyChar) <> Keys.Back Then e.Handled = True
            If e.KeyChar = "."c AndAlso (nDecLength = 0 OrElse Text.Contains(".")) Then e.Handled = True
        ElseIf mAllowedKeys = AllowedKeys.DDATE Then
            If InStr("0123456789/", e.KeyChar) = 0 AndAlso Asc(e.KeyChar) <> Keys.Back Then e.Handled = True
        ElseIf mAllowedKeys = AllowedKeys.Uppercase Then
            e.KeyChar = Char.ToUpper(e.KeyChar)
        End If
        MyBase.OnKeyPress(e)
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        SetFormat()
        MyBase.OnLeave(e)
    End Sub
End Class

''' <summary>
''' A drop-down list field of the master forms. Value is the shown text; SetValue picks the
''' matching item (or shows the text when no item matches). Getting the focus raises xGotFocus.
''' </summary>
Public Class SL_LIST
    Inherits ComboBox

    Public Event xGotFocus(ByVal sender As Object, ByVal e As EventArgs)
    Public cSaveToFld As String = ""

    Public Property SaveToFld() As String
        Get
            Return cSaveToFld
        End Get
        Set(ByVal value As String)
            cSaveToFld = value
        End Set
    End Property

    Public Property SetValue() As Object
        Get
            Return Text
        End Get
        Set(ByVal value As Object)
            Dim cValue As String = Class1.Alltrim(value)
            Dim nIndex As Integer = FindStringExact(cValue)
            If nIndex >= 0 Then
                SelectedIndex = nIndex
            Else
                If DropDownStyle <> ComboBoxStyle.DropDownList Then Text = cValue Else SelectedIndex = -1
            End If
        End Set
    End Property

    Public ReadOnly Property Value() As Object
        Get
            Return Text
        End Get
    End Property

    Public Property Enable() As Boolean
        Get
            Return Enabled
        End Get
        Set(ByVal value As Boolean)
            Enabled = value
        End Set
    End Property

    Public Sub SetFocus()
        Focus()
    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
        MyBase.OnGotFocus(e)
        RaiseEvent xGotFocus(Me, e)
    End Sub
End Class

''' <summary>The progress bar of the report dialogs.</summary>
Public Class SLProgressBar
    Inherits JCS.Components.NeroBar
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal container As IContainer)
        MyClass.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub
End Class

''' <summary>
''' A tree with a pop-up menu.
''' AddPopup("Expand") and AddPopup("Collapse") open or close every node; other items raise
''' PopupClick with their text.
''' </summary>
Public Class BigTreeView
    Inherits TreeView

    Public Event PopupClick(ByVal cItem As String)

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal container As IContainer)
        MyClass.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

    Public Sub AddPopup(ByVal cItem As String)
        If ContextMenuStrip Is Nothing Then ContextMenuStrip = New ContextMenuStrip
        For Each oOld As ToolStripItem In ContextMenuStrip.Items
            If String.Compare(oOld.Text, cItem, True) = 0 Then Exit Sub
        Next
        Dim oItem As ToolStripItem = ContextMenuStrip.Items.Add(cItem)
        AddHandler oItem.Click, AddressOf PopupItemClick
    End Sub

    Private Sub PopupItemClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim cItem As String = CType(sender, ToolStripItem).Text
        Select Case UCase(cItem)
            Case "EXPAND"
                ExpandAll()
            Case "COLLAPSE"
                CollapseAll()
            Case Else
                RaiseEvent PopupClick(cItem)
        End Select
    End Sub

End Class
