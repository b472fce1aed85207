Imports System.ComponentModel

''' <summary>
''' The entry box of the print and report settings forms. TextAs decides the kind of entry:
''' number kinds (Number, Numeric, Integer, Decimals, NumericWD, Strict) take digits, minus and,
''' when Decimals is above 0, one point, are right aligned and start at 0 (0.00 for 2 decimals);
''' date kinds take digits and dashes and turn 2, 4, 6 or 8 digits into dd-MM-yyyy when left
''' (15 = day 15 of this month, 150324 = 15-03-2024); other kinds take any text. TextCase Upper
''' or UpperCase types in capitals, Lower in small letters, Proper capitalises each word when left,
''' Normal keeps what is typed, and the None kinds leave CharacterCasing as it was set.
''' Enter moves to the next field.
''' </summary>
Public Class txts
    Inherits TextBox

    Public Enum DataBases
        None = 0
        DBNone
        NonSpecial
        Master
        Cloth
        ItemMaster
        Primary
        Root
        Access
        MySql
        SQLServer
        Tally
        INDIA
        Other
    End Enum

    Public Enum TxtAs
        txt = 0
        Text
        [Char]
        Character_Value
        alphaNumeric
        AlphaNumeGeneral
        Number
        Numeric
        NumericWD
        [Integer]
        Decimals
        Strict
        Dates
        [Date]
        DateOnly
        DateTime
        DateTypeFormat
        Date_Type
        Date_dd_MM_yyyy
        LDates
        TxtDate
        mDate
    End Enum

    Public Enum TxtCasing
        None = 0
        NoCase
        DefaultCase
        NotSpecified
        DtNone
        TextCase
        Normal
        Upper
        UpperCase
        Proper
        AutoFirstUpper
    End Enum

    Private cFieldName As String = ""
    Private nDecimals As Integer = 0
    Private lDates As Boolean = False
    Private mDataBase As DataBases = DataBases.None
    Private mTextAs As TxtAs = TxtAs.txt
    Private mTextCase As TxtCasing = TxtCasing.None
    Private mMask As String

    Public Sub New()
        MyBase.New()
        BackColor = Color.White
    End Sub
    Public Sub New(ByVal container As IContainer)
        MyClass.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

    Public Shared Function IsNumberKind(ByVal eKind As TxtAs) As Boolean
        Select Case eKind
            Case TxtAs.Number, TxtAs.Numeric, TxtAs.NumericWD, TxtAs.Integer, TxtAs.Decimals, TxtAs.Strict
                Return True
        End Select
        Return False
    End Function

    Public Shared Function IsDateKind(ByVal eKind As TxtAs) As Boolean
        Select Case eKind
            Case TxtAs.Dates, TxtAs.Date, TxtAs.DateOnly, TxtAs.DateTime, TxtAs.DateTypeFormat, TxtAs.Date_Type,
                 TxtAs.Date_dd_MM_yyyy, TxtAs.LDates, TxtAs.TxtDate, TxtAs.mDate
                Return True
        End Select
        Return False
    End Function

    ''' <summary>Zero in the box's number format: "0", or "0.00" for 2 decimals.</summary>
    Private Function ZeroText() As String
        Return "0" & If(nDecimals > 0, "." & New String("0"c, nDecimals), "")
    End Function

    Public Property FieldName() As String
        Get
            Return cFieldName
        End Get
        Set(ByVal value As String)
            cFieldName = value
        End Set
    End Property

    Public Property Decimals() As Integer
        Get
            Return nDecimals
        End Get
        Set(ByVal value As Integer)
            nDecimals = value
            If IsNumberKind(mTextAs) Then Text = ZeroText()
        End Set
    End Property

    ''' <summary>For a date box, True puts today's date into it while it is empty.</summary>
    Public Property Dates() As Boolean
        Get
            Return lDates
        End Get
        Set(ByVal value As Boolean)
            lDates = value
            If IsDateKind(mTextAs) AndAlso value AndAlso Text = "" Then Text = Now.Date.ToString("dd-MM-yyyy")
        End Set
    End Property

    Public Property Database() As DataBases
        Get
            Return mDataBase
        End Get
        Set(ByVal value As DataBases)
            mDataBase = value
        End Set
    End Property

    Public Property TextAs() As TxtAs
        Get
            Return mTextAs
        End Get
        Set(ByVal value As TxtAs)
            mTextAs = value
            If IsNumberKind(value) Then
                Text = ZeroText()
                TextAlign = HorizontalAlignment.Right
            End If
        End Set
    End Property

    Public Property TextCase() As TxtCasing
        Get
            Return mTextCase
        End Get
        Set(ByVal value As TxtCasing)
            mTextCase = value
            Select Case value
                Case TxtCasing.Upper, TxtCasing.UpperCase
                    CharacterCasing = CharacterCasing.Upper
                Case TxtCasing.Normal, TxtCasing.Proper, TxtCasing.AutoFirstUpper
                    CharacterCasing = CharacterCasing.Normal
            End Select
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

    Public Sub SetFormat()
        If String.IsNullOrEmpty(mMask) Then Exit Sub
        Text = Format(IIf(IsNumberKind(mTextAs), Val(Text), Text), mMask)
    End Sub

    ''' <summary>
    ''' A typed date as dd-MM-yyyy, or "" when it is no date. Dashes are dropped first; 2 digits
    ''' give the day of this month, 4 add the month, 6 add a year 20yy, 8 a full year.
    ''' </summary>
    Public Shared Function ExpandDate(ByVal cTyped As String, ByVal dToday As Date) As String
        Dim aParts As String() = cTyped.Split("-"c)
        If aParts.Length > 3 Then Return ""
        Dim cDigits As String = String.Join("", aParts)
        Dim cDay As String, cMonth As String = dToday.Month.ToString("00"), cYear As String = dToday.Year.ToString
        Select Case cDigits.Length
            Case 2
                cDay = cDigits
            Case 4
                cDay = cDigits.Substring(0, 2) : cMonth = cDigits.Substring(2, 2)
            Case 6
                cDay = cDigits.Substring(0, 2) : cMonth = cDigits.Substring(2, 2) : cYear = "20" & cDigits.Substring(4, 2)
            Case 8
                cDay = cDigits.Substring(0, 2) : cMonth = cDigits.Substring(2, 2) : cYear = cDigits.Substring(4, 4)
            Case Else
                Return ""
        End Select
        Dim dDate As Date
        If Not Date.TryParseExact(cDay & "-" & cMonth & "-" & cYear, "dd-MM-yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dDate) Then Return ""
        Return dDate.ToString("dd-MM-yyyy")
    End Function

    ''' <summary>
    ''' A typed number in the box's format, or Nothing when it has more than one point or more
    ''' decimals than allowed. Leading zeros go: 007.5 with 2 decimals gives 7.50.
    ''' </summary>
    Public Function NumberText(ByVal cTyped As String) As String
        Dim aParts As String() = cTyped.Split("."c)
        If aParts.Length > 2 Then Return Nothing
        If aParts.Length = 2 AndAlso (nDecimals = 0 OrElse aParts(1).Length > nDecimals) Then Return Nothing
        Return Format(Val(cTyped), If(nDecimals > 0, "0." & New String("0"c, nDecimals), "0"))
    End Function

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            SelectNextControl(Me, True, True, True, True)
        End If
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        If Asc(e.KeyChar) <> Keys.Back Then
            If IsNumberKind(mTextAs) Then
                If InStr(If(nDecimals > 0, "0123456789.-", "0123456789-"), e.KeyChar) = 0 Then e.Handled = True
            ElseIf IsDateKind(mTextAs) Then
                If InStr("0123456789-", e.KeyChar) = 0 Then e.Handled = True
            End If
        End If
        MyBase.OnKeyPress(e)
    End Sub

    Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
        If IsDateKind(mTextAs) AndAlso Text <> "" Then
            Dim cTypedDate As String = ExpandDate(Text, Now.Date)
            If cTypedDate = "" Then
                Class1.MsgBox("Please Insert Proper Date", MessageBoxButtons.OK, "Date Error", MessageBoxIcon.Error)
                e.Cancel = True
            Else
                Text = cTypedDate
            End If
        ElseIf IsNumberKind(mTextAs) Then
            Dim cNumber As String = NumberText(Text)
            If cNumber Is Nothing Then
                Class1.MsgBox("Please Insert Proper Number", MessageBoxButtons.OK, "Numeric error", MessageBoxIcon.Error)
                e.Cancel = True
            Else
                Text = cNumber
            End If
        ElseIf mTextCase = TxtCasing.Proper OrElse mTextCase = TxtCasing.AutoFirstUpper Then
            Text = StrConv(Text, VbStrConv.ProperCase)
        End If
        MyBase.OnValidating(e)
    End Sub
End Class
