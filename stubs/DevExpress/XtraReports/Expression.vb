' Stand-in for DevExpress (DevExpress.Data.Filtering criteria language, as used by CalculatedField.Expression
' and XtraReport.FilterString): a small evaluator of [Field] references, literals, operators and common functions.
Imports System.Globalization

Namespace DevExpress.XtraReports.UI

    Friend NotInheritable Class CriteriaEvaluator
        Private ReadOnly _s As String
        Private _p As Integer
        Private ReadOnly _field As Func(Of String, Object)

        Private Sub New(text As String, field As Func(Of String, Object))
            _s = If(text, "") : _field = field
        End Sub

        ''' <summary>Evaluates the expression; field(name) gives the value of [name] for the current row.</summary>
        Public Shared Function Evaluate(text As String, field As Func(Of String, Object)) As Object
            ' Malformed text never raises an error here. A missing closing bracket, quote or
            ' parenthesis is taken as closed, an unknown character is skipped as Nothing, and text
            ' left over after the expression is ignored. The DevExpress criteria parser throws on
            ' such syntax errors.
            If String.IsNullOrWhiteSpace(text) Then Return Nothing
            Dim e As New CriteriaEvaluator(text, field)
            Dim v = e.ParseOr()
            Return v
        End Function

        Private Sub Ws()
            While _p < _s.Length AndAlso Char.IsWhiteSpace(_s(_p))
                _p += 1
            End While
        End Sub
        Private Function Peek(tok As String) As Boolean
            Ws()
            If String.Compare(_s, _p, tok, 0, tok.Length, StringComparison.OrdinalIgnoreCase) <> 0 Then Return False
            If Char.IsLetter(tok(tok.Length - 1)) AndAlso _p + tok.Length < _s.Length AndAlso (Char.IsLetterOrDigit(_s(_p + tok.Length)) OrElse _s(_p + tok.Length) = "_"c) Then Return False
            Return True
        End Function
        Private Function Accept(tok As String) As Boolean
            If Not Peek(tok) Then Return False
            _p += tok.Length
            Return True
        End Function

        Private Function ParseOr() As Object
            Dim l = ParseAnd()
            While Accept("Or") OrElse Accept("||")
                Dim r = ParseAnd()
                l = Truth(l) OrElse Truth(r)
            End While
            Return l
        End Function
        Private Function ParseAnd() As Object
            Dim l = ParseNot()
            While Accept("And") OrElse Accept("&&")
                Dim r = ParseNot()
                l = Truth(l) AndAlso Truth(r)
            End While
            Return l
        End Function
        Private Function ParseNot() As Object
            If Accept("Not") OrElse (Peek("!") AndAlso Not Peek("!=") AndAlso Accept("!")) Then Return Not Truth(ParseNot())
            Return ParseCompare()
        End Function
        Private Function ParseCompare() As Object
            Dim l = ParseAdd()
            For Each op In {"==", "<>", "!=", "<=", ">=", "=", "<", ">"}
                If Accept(op) Then
                    Dim r = ParseAdd()
                    Dim c = Compare(l, r)
                    Select Case op
                        Case "=", "==" : Return c = 0
                        Case "<>", "!=" : Return c <> 0
                        Case "<" : Return c < 0
                        Case ">" : Return c > 0
                        Case "<=" : Return c <= 0
                        Case ">=" : Return c >= 0
                    End Select
                End If
            Next
            If Accept("Like") Then
                Dim pattern = Convert.ToString(ParseAdd())
                Dim rx = "^" & Text.RegularExpressions.Regex.Escape(pattern).Replace("%", ".*").Replace("_", ".") & "$"
                Return Text.RegularExpressions.Regex.IsMatch(Convert.ToString(l), rx, Text.RegularExpressions.RegexOptions.IgnoreCase)
            End If
            Return l
        End Function
        Private Function ParseAdd() As Object
            Dim l = ParseMul()
            Do
                If Accept("+") Then
                    Dim r = ParseMul()
                    If TypeOf l Is String OrElse TypeOf r Is String Then
                        l = Str(l) & Str(r)
                    Else
                        l = Num(l) + Num(r)
                    End If
                ElseIf Peek("-") Then
                    _p += 1
                    l = Num(l) - Num(ParseMul())
                Else
                    Return l
                End If
            Loop
        End Function
        Private Function ParseMul() As Object
            Dim l = ParseUnary()
            Do
                If Accept("*") Then
                    l = Num(l) * Num(ParseUnary())
                ElseIf Accept("/") Then
                    Dim r = Num(ParseUnary())
                    l = If(r = 0, 0D, Num(l) / r)
                ElseIf Accept("%") Then
                    Dim r = Num(ParseUnary())
                    l = If(r = 0, 0D, Num(l) Mod r)
                Else
                    Return l
                End If
            Loop
        End Function
        Private Function ParseUnary() As Object
            If Accept("-") Then Return -Num(ParseUnary())
            If Accept("+") Then Return Num(ParseUnary())
            Return ParsePrimary()
        End Function
        Private Function ParsePrimary() As Object
            Ws()
            If _p >= _s.Length Then Return Nothing
            Dim ch = _s(_p)
            If ch = "("c Then
                _p += 1
                Dim v = ParseOr()
                Accept(")")
                Return v
            End If
            If ch = "["c Then
                Dim e = _s.IndexOf("]"c, _p)
                If e < 0 Then e = _s.Length
                Dim name = _s.Substring(_p + 1, e - _p - 1)
                _p = Math.Min(_s.Length, e + 1)
                Return _field(name)
            End If
            If ch = "?"c Then
                _p += 1
                Dim st = _p
                While _p < _s.Length AndAlso (Char.IsLetterOrDigit(_s(_p)) OrElse _s(_p) = "_"c)
                    _p += 1
                End While
                Return _field("Parameters." & _s.Substring(st, _p - st))
            End If
            If ch = "'"c Then
                Dim sb As New Text.StringBuilder()
                _p += 1
                While _p < _s.Length
                    If _s(_p) = "'"c Then
                        If _p + 1 < _s.Length AndAlso _s(_p + 1) = "'"c Then
                            sb.Append("'"c) : _p += 2 : Continue While
                        End If
                        _p += 1
                        Exit While
                    End If
                    sb.Append(_s(_p)) : _p += 1
                End While
                Return sb.ToString()
            End If
            If ch = "#"c Then
                Dim e = _s.IndexOf("#"c, _p + 1)
                If e < 0 Then e = _s.Length
                Dim t = _s.Substring(_p + 1, e - _p - 1)
                _p = Math.Min(_s.Length, e + 1)
                Dim d As Date
                Return If(Date.TryParse(t, CultureInfo.InvariantCulture, DateTimeStyles.None, d), CObj(d), t)
            End If
            If Char.IsDigit(ch) OrElse ch = "."c Then
                Dim st = _p
                While _p < _s.Length AndAlso (Char.IsDigit(_s(_p)) OrElse _s(_p) = "."c)
                    _p += 1
                End While
                Dim numText = _s.Substring(st, _p - st)
                While _p < _s.Length AndAlso "mMdDfFlL".IndexOf(_s(_p)) >= 0
                    _p += 1
                End While
                ' Every number literal becomes a Decimal, and any m, d, f or l suffix is dropped.
                ' DevExpress gives an Int32 for a whole number and a Double for one with a decimal
                ' point, unless a suffix asks for another type.
                Return Decimal.Parse(numText, CultureInfo.InvariantCulture)
            End If
            If Char.IsLetter(ch) OrElse ch = "_"c Then
                Dim st = _p
                While _p < _s.Length AndAlso (Char.IsLetterOrDigit(_s(_p)) OrElse _s(_p) = "_"c OrElse _s(_p) = "."c)
                    _p += 1
                End While
                Dim name = _s.Substring(st, _p - st)
                If name.Equals("True", StringComparison.OrdinalIgnoreCase) Then Return True
                If name.Equals("False", StringComparison.OrdinalIgnoreCase) Then Return False
                If name.Equals("Null", StringComparison.OrdinalIgnoreCase) Then Return Nothing
                Ws()
                If _p < _s.Length AndAlso _s(_p) = "("c Then
                    _p += 1
                    Dim args As New List(Of Object)
                    Ws()
                    If Not Accept(")") Then
                        Do
                            args.Add(ParseOr())
                        Loop While Accept(",")
                        Accept(")")
                    End If
                    Return CallFunction(name, args)
                End If
                Return _field(name)
            End If
            _p += 1
            Return Nothing
        End Function

        Private Shared Function CallFunction(name As String, a As List(Of Object)) As Object
            Dim arg = Function(i As Integer) If(i < a.Count, a(i), Nothing)
            Select Case name.ToLowerInvariant()
                Case "iif"
                    For i = 0 To a.Count - 2 Step 2
                        If Truth(a(i)) Then Return a(i + 1)
                    Next
                    Return If(a.Count Mod 2 = 1, a(a.Count - 1), Nothing)
                Case "concat" : Return String.Concat(a.Select(Function(x) Str(x)))
                Case "round"
                    Return Math.Round(Num(arg(0)), If(a.Count > 1, CInt(Num(arg(1))), 0), MidpointRounding.AwayFromZero)
                Case "abs" : Return Math.Abs(Num(arg(0)))
                Case "floor" : Return Math.Floor(Num(arg(0)))
                Case "ceiling" : Return Math.Ceiling(Num(arg(0)))
                Case "tostr", "tostring" : Return Str(arg(0))
                Case "trim" : Return Str(arg(0)).Trim()
                Case "upper" : Return Str(arg(0)).ToUpper()
                Case "lower" : Return Str(arg(0)).ToLower()
                Case "len" : Return CDec(Str(arg(0)).Length)
                Case "substring"
                    Dim s = Str(arg(0))
                    Dim st = Math.Max(0, Math.Min(s.Length, CInt(Num(arg(1)))))
                    Return If(a.Count > 2, s.Substring(st, Math.Max(0, Math.Min(s.Length - st, CInt(Num(arg(2)))))), s.Substring(st))
                Case "isnull"
                    Dim isN = arg(0) Is Nothing OrElse IsDBNull(arg(0))
                    If a.Count > 1 Then Return If(isN, arg(1), arg(0))
                    Return isN
                Case "isnullorempty" : Return arg(0) Is Nothing OrElse IsDBNull(arg(0)) OrElse Str(arg(0)) = ""
                Case "contains" : Return Str(arg(0)).IndexOf(Str(arg(1)), StringComparison.OrdinalIgnoreCase) >= 0
                Case "startswith" : Return Str(arg(0)).StartsWith(Str(arg(1)), StringComparison.OrdinalIgnoreCase)
                Case "endswith" : Return Str(arg(0)).EndsWith(Str(arg(1)), StringComparison.OrdinalIgnoreCase)
                Case "now" : Return Date.Now
                Case "today" : Return Date.Today
                Case "todecimal", "todouble", "tofloat" : Return Num(arg(0))
                Case "toint", "tolong" : Return Math.Truncate(Num(arg(0)))
                Case "formatstring"
                    Try
                        Return String.Format(Str(arg(0)), a.Skip(1).ToArray())
                    Catch ex As FormatException
                        Return Str(arg(0))
                    End Try
                Case "max" : Return a.Select(Function(x) Num(x)).DefaultIfEmpty(0).Max()
                Case "min" : Return a.Select(Function(x) Num(x)).DefaultIfEmpty(0).Min()
                ' An unknown function name gives Nothing here, instead of the error DevExpress
                ' raises for a function it does not know.
                Case Else : Return Nothing
            End Select
        End Function

        Friend Shared Function Str(v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Return Convert.ToString(v)
        End Function
        Friend Shared Function Num(v As Object) As Decimal
            Return XRSummary.ToDec(v)
        End Function
        Friend Shared Function Truth(v As Object) As Boolean
            If v Is Nothing OrElse IsDBNull(v) Then Return False
            If TypeOf v Is Boolean Then Return CBool(v)
            If TypeOf v Is String Then
                Dim b As Boolean
                If Boolean.TryParse(CStr(v), b) Then Return b
                Return CStr(v) <> ""
            End If
            Return Num(v) <> 0
        End Function
        Private Shared Function Compare(l As Object, r As Object) As Integer
            Dim ln = l Is Nothing OrElse IsDBNull(l), rn = r Is Nothing OrElse IsDBNull(r)
            If ln OrElse rn Then Return If(ln AndAlso rn, 0, If(ln, -1, 1))
            If TypeOf l Is Date OrElse TypeOf r Is Date Then
                Dim dl, dr As Date
                If Date.TryParse(Str(l), dl) AndAlso Date.TryParse(Str(r), dr) Then Return dl.CompareTo(dr)
            End If
            Dim isNum = Function(v As Object) TypeOf v Is Decimal OrElse TypeOf v Is Integer OrElse TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Short OrElse TypeOf v Is Byte OrElse TypeOf v Is Boolean
            If isNum(l) OrElse isNum(r) Then Return Num(l).CompareTo(Num(r))
            Return String.Compare(Str(l), Str(r), StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

End Namespace
