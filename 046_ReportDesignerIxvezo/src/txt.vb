''' <summary>
''' An input control that shapes its Text according to TextAs. NUMBER gets a zero template with
''' Decimals places and right alignment, DATES is typed as digits and expanded to dd-MM-yyyy on
''' validation, and CHARACTER is left as typed apart from casing. Key handling filters characters
''' and turns Enter into Tab; Leave pads decimals, and Validating checks dates and numbers,
''' cancelling the focus change with a message box on bad input. Because the Decimals, Dates and
''' TextAs setters each rewrite Text from the current values of the others, the order in which these
''' properties are assigned matters.
''' </summary>
Public Class txt

    Enum DataBases
        STORAGE
        DUMMY
    End Enum
    Enum TxtAs
        NUMBER
        CHARACTER
        DATES
    End Enum
    Enum TxtCasing
        UPPER
        LOWER
        NORMAL
    End Enum

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        Me.New()

        If (Not (container) Is Nothing) Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

        Me.BackColor = Color.White
        ' Runs once with no mask and CHARACTER type, so it only reformats the empty text.
        SetFormat()
    End Sub

    ' ddlogicalbegin/Accessors => FieldName Declaration
    Dim _FieldName As String = ""
#Region "Property FieldName"

    ''' <summary>
    ''' FieldName
    ''' </summary>
    Public Property FieldName() As String
        Get
            Return _FieldName
        End Get
        Set(ByVal Value As String)
            _FieldName = Value
        End Set
    End Property
#End Region

    ' ddlogicalbegin/Accessors => Decimals Declaration

#Region "Property Decimals"
    ''' <summary>
    ''' Setting Decimals resets Text to the zero template only when the type is already NUMBER, e.g.
    ''' 2 gives "0.00". Setting TextAs to NUMBER afterwards applies the same template.
    ''' </summary>
    Dim _Decimals As Integer = 0
    ''' <summary>
    ''' Amounts Of Decimals
    ''' </summary>
    Public Property Decimals() As Integer
        Get
            Return _Decimals
        End Get
        Set(ByVal Value As Integer)
            _Decimals = Value

            If _TextAs = TxtAs.NUMBER Then
                Text = "0" + IIf(_Decimals > 0, "." + replicate("0", _Decimals), "")
            End If
        End Set
    End Property
#End Region

    ' ddlogicalbegin/Accessors => Dates Declaration

#Region "Property Dates"
    ''' <summary>
    ''' Setting Dates fills in today only for an empty DATES field with True. For CHARACTER it
    ''' clears Text, and for NUMBER it resets to the zero template, so any existing text is
    ''' overwritten.
    ''' </summary>
    Dim _Dates As Boolean = False
    ''' <summary>
    ''' Default Value For Dates ( true : today, false : )
    ''' </summary>
    Public Property Dates() As Boolean
        Get
            Return _Dates
        End Get
        Set(ByVal Value As Boolean)
            _Dates = Value

            If _TextAs = TxtAs.DATES Then
                If (Me.Text = "" AndAlso Value = True) Then
                    Me.Text = Now.Date.ToString("dd-MM-yyyy")
                End If
            ElseIf _TextAs = TxtAs.CHARACTER Then
                Text = ""
            ElseIf _TextAs = TxtAs.NUMBER Then
                Text = "0" + IIf(_Decimals > 0, "." + replicate("0", _Decimals), "")
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Assigning a value re-runs SetFormat, so the mask is applied to it.
    ''' </summary>
    Public Property SetValue As Object
        Get
            Return Text
        End Get
        Set(ByVal value As Object)
            Text = value
            SetFormat()
        End Set
    End Property

    Dim mMask As String
    Public Property SetMask() As String
        Get
            Return mMask
        End Get
        Set(ByVal Value As String)
            mMask = Value
            SetFormat()
        End Set
    End Property


    ' ddlogicalbegin/Accessors => TypeEnumeration Declaration

#Region "Enumeration DataBase"
    Dim _DataBase As DataBases = DataBases.STORAGE
    Public Property Database() As DataBases
        Get
            Return _DataBase
        End Get
        Set(ByVal Value As DataBases)
            _DataBase = Value
        End Set
    End Property
#End Region

#Region "Enumeration TextAs"
    ''' <summary>
    ''' Switching to NUMBER resets Text and right-aligns it. Switching away leaves the alignment as
    ''' it was.
    ''' </summary>
    Dim _TextAs As TxtAs = TxtAs.CHARACTER
    Public Property TextAs() As TxtAs
        Get
            Return _TextAs
        End Get
        Set(ByVal Value As TxtAs)
            _TextAs = Value

            If _TextAs = TxtAs.NUMBER Then
                Text = "0" + IIf(_Decimals > 0, "." + replicate("0", _Decimals), "")
                Me.TextAlign = HorizontalAlignment.Right
            End If
        End Set
    End Property
#End Region

#Region "Enumeration TextCase"
    ''' <summary>
    ''' The UPPER default is only stored here; CharacterCasing changes only when the setter runs.
    ''' </summary>
    Dim _TextCase As TxtCasing = TxtCasing.UPPER
    Public Property TextCase() As TxtCasing
        Get
            Return _TextCase
        End Get
        Set(ByVal Value As TxtCasing)
            _TextCase = Value

            If _TextCase = TxtCasing.UPPER Then
                Me.CharacterCasing = CharacterCasing.Upper
            ElseIf _TextCase = TxtCasing.LOWER Then
                Me.CharacterCasing = CharacterCasing.Lower
            Else
                Me.CharacterCasing = CharacterCasing.Normal
            End If

        End Set
    End Property
#End Region

    Private Sub txt_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Enter is turned into a Tab keystroke so that focus moves to the next control.
        If e.KeyCode = Keys.Return Then
            e.Handled = False
            System.Windows.Forms.SendKeys.Send("{TAB}")
            Exit Sub
        End If
    End Sub

    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' With decimals, any character outside "0123456789.-" except backspace (code 8) is
        ' blocked. Without decimals, and for dates, IsNumber also blocks ".".
        If _TextAs = TxtAs.NUMBER Then
            If _Decimals > 0 Then
                If InStr("0123456789.-", CStr(e.KeyChar)) = 0 Then
                    If e.KeyChar.ToString.Split(".").Length > 1 Then
                        If e.KeyChar.ToString.Split(".")(1).Length > _Decimals Then e.KeyChar.ToString.Split(".")(1).Remove(e.KeyChar.ToString.Split(".")(1).Length - 1)
                    End If
                    If Asc(e.KeyChar) <> 8 Then
                        e.Handled = True
                    End If
                End If
            Else
                e.Handled = IsNumber(e.KeyChar)
            End If
        ElseIf _TextAs = TxtAs.DATES Then
            e.Handled = IsNumber(e.KeyChar)
        End If
    End Sub

    ''' <summary>
    ''' A True result means "reject". For example, "a" is not found by InStr and is not backspace,
    ''' so it gives True; "5" and backspace give False.
    ''' </summary>
    Function IsNumber(ByVal Obj As Object)
        If InStr("0123456789-", CStr(Obj)) = 0 Then
            If Asc(Obj) <> 8 Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Repeats strChar nNoOfChr times, e.g. ("0", 3) gives "000". A count of zero or less yields
    ''' "".
    ''' </summary>
    Shared Function replicate(ByVal strChar As String, Optional ByVal nNoOfChr As Integer = 1) As String
        Dim strx As String = ""
        Dim i As Integer
        For i = 1 To nNoOfChr
            strx = strx + strChar
        Next
        Return strx

    End Function

    ''' <summary>
    ''' Pads the fraction to Decimals places: with 2 decimals, "12" becomes "12.00" and "12.5"
    ''' becomes "12.50". A longer fraction gives a negative count, so replicate adds nothing and
    ''' Validating judges the text.
    ''' </summary>
    Private Sub txt_Leave(sender As Object, e As EventArgs) Handles MyBase.Leave
        If _TextAs = TxtAs.NUMBER Then
            If _Decimals > 0 Then
                Dim nDec As Integer = 0
                If Me.Text.Split(".").Length = 1 Then
                    nDec = _Decimals
                    Me.Text = Me.Text & "." & replicate("0", nDec)
                Else
                    nDec = _Decimals - Me.Text.Split(".")(1).Length
                    Me.Text = Me.Text & replicate("0", nDec)
                End If
            End If

        End If
    End Sub

    Private Sub txt_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Validating

        Dim lIsValid As Boolean = True
        Dim cDay = ""
        Dim cMonth = ""
        Dim cYear = ""
        ' Dashes are removed first, then the digit count decides which parts are present. Two
        ' digits give the day with the current month and year; four add the month; six add "20"
        ' plus the year; eight give the full year. For example, "05-03" becomes "0503", which
        ' gives 05-03 in the current year. More than three dash-separated parts, or any other
        ' length, is invalid.
        If _TextAs = TxtAs.DATES Then
            If Me.Text.Length > 0 Then
                If Me.Text.Split("-").Length > 1 Then
                    If Me.Text.Split("-").Length <= 3 Then
                        If Me.Text.Split("-").Length = 2 Then
                            Me.Text = Me.Text.Split("-")(0).ToString() & Me.Text.Split("-")(1).ToString()
                        Else
                            Me.Text = Me.Text.Split("-")(0).ToString() & Me.Text.Split("-")(1).ToString() & Me.Text.Split("-")(2).ToString()
                        End If
                    Else
                        lIsValid = False
                    End If
                End If
                Dim ndate As Date = Date.Now
                If Me.Text.ToString.Length = 2 Then
                    cDay = Me.Text.ToString.Substring(0, 2)
                    cMonth = ndate.Month
                    cYear = ndate.Year
                ElseIf Me.Text.ToString.Length = 4 Then
                    cDay = Me.Text.ToString.Substring(0, 2)
                    cMonth = Me.Text.ToString.Substring(2, 2)
                    cYear = ndate.Year
                ElseIf Me.Text.ToString.Length = 6 Then
                    cDay = Me.Text.ToString.Substring(0, 2)
                    cMonth = Me.Text.ToString.Substring(2, 2)
                    cYear = "20" + Me.Text.ToString.Substring(4, 2)
                ElseIf Me.Text.ToString.Length = 8 Then
                    cDay = Me.Text.ToString.Substring(0, 2)
                    cMonth = Me.Text.ToString.Substring(2, 2)
                    cYear = Me.Text.ToString.Substring(4, 4)
                Else
                    lIsValid = False
                End If
                If lIsValid = True Then
                    Dim dParsed As Date
                    ' "M" accepts both the unpadded current month (e.g. 3) and a typed "03"; the
                    ' month is padded to two digits only after a successful parse.
                    If Date.TryParseExact(cDay & "-" & cMonth & "-" & cYear, "dd-M-yyyy", System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, dParsed) = False Then
                        lIsValid = False
                    Else
                        If cMonth.Length = 1 Then cMonth = "0" & cMonth
                        Me.Text = cDay & "-" & cMonth & "-" & cYear
                    End If
                End If
                If lIsValid = False Then
                    MsgBox("Please Insert Proper Date", MsgBoxStyle.Critical, "Date Error")
                    e.Cancel = True
                End If
            End If
        ElseIf _TextAs = TxtAs.NUMBER Then
            If _Decimals > 0 Then
                ' With Decimals 2, "1.2.3" (more than one point) and "1.234" (too many fraction
                ' digits) are both rejected. When Decimals is 0, numbers are not checked here.
                If Me.Text.Split(".").Length > 2 Then
                    lIsValid = False
                ElseIf Me.Text.Split(".").Length > 1 Then
                    If Me.Text.Split(".")(1).Length > _Decimals Then lIsValid = False
                End If
                If lIsValid = False Then
                    MsgBox("Please Insert Proper Number", MsgBoxStyle.Critical, "Numeric error")
                    e.Cancel = True
                Else
                    ' Any value other than the zero template has its leading zeros stripped, e.g.
                    ' "007.50" becomes "7.50".
                    If Me.Text <> "0" + IIf(_Decimals > 0, "." + replicate("0", _Decimals), "") Then
                        RemovingZero()
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes one leading "0" per call and recurses until the first character is something else.
    ''' </summary>
    Public Sub RemovingZero()
        If Me.Text.Substring(0, 1) = "0" Then
            Me.Text = Me.Text.Substring(1, Me.Text.Length - 1)
            RemovingZero()
        End If
    End Sub

    Public Sub SetFormat()
        ' For NUMBER, Val keeps only the leading numeric part ("12abc" gives 12) before Format
        ' applies mMask, e.g. 1234.5 with "#,##0.00" gives "1,234.50". Other types format the text
        ' as it stands.
        Me.Text = Format(IIf(_TextAs = TxtAs.NUMBER, Val(Me.Text), Me.Text), Me.mMask)
    End Sub
End Class
