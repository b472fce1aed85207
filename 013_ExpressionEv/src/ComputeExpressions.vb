' Evaluates user-defined arithmetic formulas against a DataRow, a plain string or the cells of
' C1FlexGrid grids, and computes add/less, TDS-base and tax-exclusive amounts for grid rows. Most
' evaluators follow one path: split the formula into tokens, replace each token that names a
' column, grid field or special amount with its value, then fold the tokens strictly left to right
' from 0 with no operator precedence. A conditional form compares two values and computes one of
' two two-operand branches through GetIIFResult and CalculateIIF. The class holds no fields, so
' calls share no state and may come in any order. Every method except Exceptions catches its own
' exceptions, reports them through Exceptions and returns what its result variable held, usually
' 0.
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms

Public Class ComputeExpressions

    ''' <summary>
    ''' Shows a warning box titled with the application title. The box combines a fixed apology, the
    ''' location tag passed by the caller and the exception message. Every catch block here reports
    ''' through this method, and it does not rethrow, so callers carry on and return their default
    ''' value.
    ''' </summary>
    Private Sub Exceptions(ErrMsg As String, ErrGeneratedIN As String)
        Dim ExceptionMsg As String = "An exception was encountered." & vbNewLine & _
       "Please contact the Software Vendor to inform about this exception." & vbNewLine & _
       "Sorry for the inconvenience." & vbNewLine & vbNewLine & _
       "Exception Description: [ " & ErrGeneratedIN & " ]" & vbNewLine & _
       ErrMsg

        MessageBox.Show(ExceptionMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub

    ''' <summary>
    ''' Evaluates a token array against one DataRow. Each token that CheckDBRow matches to a column
    ''' is replaced by that row's value, and every other token is kept as written. The resulting
    ''' list is folded left to right from 0.
    ''' </summary>
    Public Function EvaluateExpression(ByVal dRow As DataRow, ByVal ExpAry As Array) As Double

        Dim mExpressionResult, mFuncReturnValue As Double
        Dim cOpe As Char

        mExpressionResult = 0
        mFuncReturnValue = 0
        ' No operator has been seen yet, so the first operand falls to Case Else and is added to
        ' 0, which makes it the starting value.
        cOpe = ""

        Dim ResultAry As String() = Nothing
        ' Gives the array one slot up front; the loop below grows it to exactly one slot per
        ' token.
        ReDim Preserve ResultAry(0)

        Try

            For i As Integer = 0 To ExpAry.Length - 1
                ' A matched token is then read through dRow.Item, which looks it up as a column
                ' name, and its value is stored as text for the fold below.
                If CheckDBRow(dRow, ExpAry.GetValue(i).ToString()) = True Then
                    ReDim Preserve ResultAry(i)
                    ResultAry(i) = dRow.Item(ExpAry.GetValue(i).ToString()).ToString()
                Else
                    ReDim Preserve ResultAry(i)
                    ResultAry(i) = ExpAry.GetValue(i).ToString()
                End If
            Next

            ' An operator token only sets the pending operator, and each operand applies it to the
            ' running total, so 2;+;3;*;4 gives ((0+2)+3)*4 = 20, not 14. A token that is neither
            ' an operator nor a number makes Double.Parse throw, which sends control to the
            ' handler and returns 0.
            If ResultAry.Length > 0 Then
                For i As Integer = 0 To ResultAry.Length - 1
                    ' Empty tokens are skipped. With an empty token array the single slot from the
                    ' first ReDim stays Nothing, so this check throws, the handler reports it and
                    ' 0 is returned.
                    If ResultAry(i).Length > 0 Then
                        If ResultAry(i) = "+" Or ResultAry(i) = "-" Or ResultAry(i) = "*" Or ResultAry(i) = "/" Then
                            cOpe = CChar(ResultAry(i))
                        Else
                            Select Case cOpe
                                Case "+"
                                    mExpressionResult = mExpressionResult + Double.Parse(ResultAry(i))
                                Case "-"
                                    mExpressionResult = mExpressionResult - Double.Parse(ResultAry(i))
                                Case "*"
                                    mExpressionResult = mExpressionResult * Double.Parse(ResultAry(i))
                                Case "/"
                                    ' Division is done on Doubles, so a 0 divisor yields Infinity
                                    ' or NaN rather than an exception.
                                    mExpressionResult = mExpressionResult / Double.Parse(ResultAry(i))
                                Case Else
                                    mExpressionResult = mExpressionResult + Double.Parse(ResultAry(i))
                            End Select
                        End If
                    End If
                Next
            End If

            ' The result is copied only after the whole fold succeeds, so any exception leaves the
            ' return value at 0.
            mFuncReturnValue = mExpressionResult


        Catch ex As Exception
            Exceptions(ex.Message, "EvaluateExpression : Construction 1")
        Finally
            ResultAry = Nothing
        End Try

        Return mFuncReturnValue

    End Function

    ''' <summary>
    ''' Evaluates a formula written as one plain string by first cutting it into digit runs and
    ''' single-character tokens, then folding them with the same left-to-right rule, so 12+3*2 gives
    ''' (12+3)*2 = 30.
    ''' </summary>
    Public Function EvaluateExpression(ByVal Expression As String) As Double
        Dim mExpressionResult, mFuncReturnValue As Double
        Dim mString As String
        Dim cOpe As Char
        Dim mRow As Integer

        mExpressionResult = 0
        mFuncReturnValue = 0
        mString = ""
        cOpe = ""

        Dim ResultAry As String() = Nothing
        Try

            ReDim Preserve ResultAry(0)

            mRow = 0
            ' Mid is 1-based, hence the loop from 1 to Length. Each digit extends the current
            ' number, and any other character first flushes the number built so far into the next
            ' slot and then takes a slot of its own. For 12+3 the slots become 12 and +, and then
            ' 3 after the loop.
            For i As Integer = 1 To Expression.Length
                If IsNumeric(Mid$(Expression, i, 1)) = True Then
                    mString = mString & Mid(Expression, i, 1)
                Else
                    ' The flush happens even when no digits were collected, so a leading operator
                    ' or two operators in a row leave an empty slot, which the fold skips.
                    ReDim Preserve ResultAry(mRow)
                    ResultAry(mRow) = mString
                    mRow = mRow + 1
                    mString = ""
                    ReDim Preserve ResultAry(mRow)
                    ResultAry(mRow) = Mid(Expression, i, 1)
                    mRow = mRow + 1
                End If
            Next
            ' Stores the last digit run, which has no trailing operator to flush it; when the text
            ' ends in an operator this slot is empty and ignored.
            ReDim Preserve ResultAry(mRow)
            ResultAry(mRow) = mString

            If ResultAry.Length > 0 Then
                For i As Integer = 0 To ResultAry.Length - 1
                    If ResultAry(i).Length > 0 Then
                        ' Any other single character, a space included, is not an operator, so it
                        ' reaches Double.Parse, fails, and the method returns 0 after the message
                        ' box.
                        If ResultAry(i) = "+" Or ResultAry(i) = "-" Or ResultAry(i) = "*" Or ResultAry(i) = "/" Then
                            cOpe = CChar(ResultAry(i))
                        Else
                            Select Case cOpe
                                Case "+"
                                    mExpressionResult = mExpressionResult + Double.Parse(ResultAry(i))
                                Case "-"
                                    mExpressionResult = mExpressionResult - Double.Parse(ResultAry(i))
                                Case "*"
                                    mExpressionResult = mExpressionResult * Double.Parse(ResultAry(i))
                                Case "/"
                                    mExpressionResult = mExpressionResult / Double.Parse(ResultAry(i))
                                Case Else
                                    mExpressionResult = mExpressionResult + Double.Parse(ResultAry(i))
                            End Select
                        End If
                    End If
                Next
            End If

            mFuncReturnValue = mExpressionResult


        Catch ex As Exception
            Exceptions(ex.Message, "EvaluateExpression : Construction 1")
        Finally
            ResultAry = Nothing
        End Try

        Return mFuncReturnValue
    End Function

    ''' <summary>
    ''' Reports whether any column of the row's table has a Caption equal to the token, ignoring
    ''' case; returns False when none does.
    ''' </summary>
    Private Function CheckDBRow(ByVal dRow As DataRow, ByVal mRowName As String) As Boolean
        Dim mFuncReturnValue As Boolean
        mFuncReturnValue = False
        Try
            For i As Integer = 0 To dRow.Table.Columns.Count - 1
                If dRow.Table.Columns.Item(i).Caption.ToUpper = mRowName.ToUpper Then
                    mFuncReturnValue = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "CheckDBRow # Construction 1")

        End Try
        Return mFuncReturnValue
    End Function

    ''' <summary>
    ''' Evaluates a semicolon-separated formula against one row of a C1FlexGrid. A cKind of Default,
    ''' in any case, skips the formula and returns OnAmount times RateAmount. Otherwise tokens that
    ''' name a grid column are replaced by that cell's numeric value and the list is folded left to
    ''' right. When some token is exactly /@, the method switches to a parenthesised
    ''' DataTable.Compute evaluation instead.
    ''' </summary>
    Public Function EvaluateExpression(ByVal EntryInv As C1FlexGrid, ByVal mRow As Integer, ByVal UserDataExpression As String, Optional ByVal cKind As String = "", Optional ByVal OnAmount As Double = 0, Optional ByVal RateAmount As Double = 0, Optional ByVal RecPayEntry As Boolean = False) As Double

        ' Split keeps empty pieces, so doubled or trailing separators give empty tokens that the
        ' fold later skips.
        Dim StrAry As String() = UserDataExpression.Split(";")
        Dim mExpressionResult, mFuncReturnValue As Double
        Dim cOpe As Char

        mExpressionResult = 0
        mFuncReturnValue = 0
        cOpe = ""

        Dim ResultAry As String() = Nothing
        ReDim Preserve ResultAry(0)

        Try
            Select Case cKind.ToUpper
                Case "Default".ToUpper
                    mFuncReturnValue = OnAmount * RateAmount
                Case Else
                    For i As Integer = 0 To StrAry.Length - 1
                        ' In RecPayEntry mode a token reading AMOUNT, trimmed and in any case, is
                        ' renamed to onamount before the lookup, so its value comes from a column
                        ' of that name.
                        If RecPayEntry = True Then
                            If StrAry(i).Trim.ToUpper = "AMOUNT" Then
                                StrAry(i) = "onamount"
                            End If
                            ' Field names must be written without surrounding spaces, because the
                            ' lookup compares the untrimmed token with the column names.
                            If SearchFieldName(EntryInv, StrAry(i)) = True Then
                                ReDim Preserve ResultAry(i)
                                ' GetFieldValue returns a Double, which is stored here as its
                                ' string form and parsed back during the fold.
                                ResultAry(i) = GetFieldValue(EntryInv, mRow, StrAry(i))
                            Else
                                ReDim Preserve ResultAry(i)
                                ResultAry(i) = StrAry(i).ToString()
                            End If
                        Else

                            ' Contains on the token array tests whole elements, so this holds only
                            ' when some token is exactly /@; a token such as 2/@ does not count.
                            If StrAry.Contains("/@") Then
                                ' Expressions containing this exact token sequence take the
                                ' ordinary field-by-field path even though they include /@.
                                If UserDataExpression.Contains("SHORT;/;CONQTY;*;100") Then
                                    If SearchFieldName(EntryInv, StrAry(i)) = True Then
                                        ReDim Preserve ResultAry(i)
                                        ResultAry(i) = GetFieldValue(EntryInv, mRow, StrAry(i))
                                    Else
                                        ReDim Preserve ResultAry(i)
                                        ResultAry(i) = StrAry(i).ToString()
                                    End If
                                Else
                                    ' Builds an infix string in which each / or /@ closes the
                                    ' current bracket and opens a new one, while +, - and * are
                                    ' copied inside the bracket, so everything before the divider
                                    ' becomes the numerator. For A;+;B;/@;C with A=2, B=4 and C=3
                                    ' the text is (2+4)/(3) and the result is 2.
                                    Dim Exps As String = ""

                                    Dim dTable As New DataTable
                                    For j As Integer = 0 To StrAry.Length - 1
                                        If StrAry(j).Trim.Length > 0 Then
                                            If j = 0 Then Exps = "("
                                            Select Case StrAry(j).Trim
                                                Case "/", "/@"
                                                    Exps = Exps & ")/("
                                                Case "+", "-", "*"
                                                    Exps = Exps & StrAry(j).Trim()
                                                Case Else
                                                    If SearchFieldName(EntryInv, StrAry(j)) = True Then
                                                        ' Field values are inserted in their Double string
                                                        ' form and other tokens are appended trimmed, while
                                                        ' blank tokens add nothing. Inside each bracket
                                                        ' DataTable.Compute applies normal precedence, so *
                                                        ' binds tighter than + there.
                                                        Exps = Exps & GetFieldValue(EntryInv, mRow, StrAry(j))
                                                    Else
                                                        Exps = Exps & StrAry(j).Trim()
                                                    End If

                                            End Select
                                        End If
                                        If j = StrAry.Length - 1 Then Exps = Exps & ")"
                                    Next
                                    ' Compute evaluates the text with an empty filter, and its
                                    ' Object result is converted to Double on assignment.
                                    mFuncReturnValue = dTable.Compute(Exps, "")

                                    If IsNothing(dTable) = False Then dTable.Dispose()
                                    ' The whole string is built and evaluated during the first
                                    ' pass of the outer loop. Exit Try then skips the
                                    ' left-to-right fold, while the Finally block still runs and
                                    ' the Compute result is returned.
                                    Exit Try
                                End If

                            Else
                                If SearchFieldName(EntryInv, StrAry(i)) = True Then
                                    ReDim Preserve ResultAry(i)
                                    ResultAry(i) = GetFieldValue(EntryInv, mRow, StrAry(i))
                                Else
                                    ReDim Preserve ResultAry(i)
                                    ResultAry(i) = StrAry(i).ToString()
                                End If
                            End If
                        End If
                    Next

                    If ResultAry.Length > 0 Then
                        For i As Integer = 0 To ResultAry.Length - 1
                            If ResultAry(i).Length > 0 Then
                                If ResultAry(i) = "+" Or ResultAry(i) = "-" Or ResultAry(i) = "*" Or ResultAry(i) = "/" Then
                                    cOpe = CChar(ResultAry(i))
                                Else
                                    Select Case cOpe
                                        Case "+"
                                            mExpressionResult = mExpressionResult + Double.Parse(ResultAry(i))
                                        Case "-"
                                            mExpressionResult = mExpressionResult - Double.Parse(ResultAry(i))
                                        Case "*"
                                            mExpressionResult = mExpressionResult * Double.Parse(ResultAry(i))
                                        Case "/"
                                            mExpressionResult = mExpressionResult / Double.Parse(ResultAry(i))
                                        Case Else
                                            mExpressionResult = mExpressionResult + Double.Parse(ResultAry(i))
                                    End Select
                                End If
                            End If
                        Next
                    End If

                    mFuncReturnValue = mExpressionResult

            End Select

        Catch ex As Exception
            ' The extra line points at field references because an unmatched field name stays in
            ' the token list as text and then fails Double.Parse.
            Exceptions(ex.Message & vbNewLine & "Field not found or invalid Field reference.", "EvaluateExpression : Construction 2")
        Finally
            StrAry = Nothing
            ResultAry = Nothing
        End Try

        Return mFuncReturnValue
    End Function

    ''' <summary>
    ''' Evaluates a two-way decision written as prefix{condition;trueCalc;falseCalc}. The condition
    ''' compares two values with one operator, and each branch is a single binary operation on two
    ''' operands. For abc{Qty&gt;10;Rate*Qty;Rate+0} with Qty 12 and Rate 5 the condition holds and
    ''' 60 is returned.
    ''' </summary>
    Public Function EvaluateMultipleDecisionExpression(ByVal EntryInv As C1FlexGrid, ByVal mRow As Integer, ByVal UserDataExpression As String) As Double
        Dim mExpressionResult, mFuncReturnValue As Double
        Dim cOpe As Char
        Dim mDecisions As String() = Nothing
        Dim DecisnField As String = ""
        Dim Top1OpeField As String = ""
        Dim Top2OpeField As String = ""

        ' Braces are removed and exactly three leading characters are dropped, so abc{Qty>10;...}
        ' becomes Qty>10;.... This runs before the Try, so text shorter than three characters
        ' makes Remove throw to the caller.
        UserDataExpression = UserDataExpression.Replace("{", "").Trim
        UserDataExpression = UserDataExpression.Replace("}", "")
        UserDataExpression = UserDataExpression.Remove(0, 3)
        mDecisions = UserDataExpression.Split(";")
        mExpressionResult = 0
        mFuncReturnValue = 0
        cOpe = ""

        Dim ResultAry As String() = Nothing
        Dim IFTestAry As String() = Nothing
        ReDim Preserve ResultAry(0)

        Try

            ' Segment 0 is the condition, segment 1 supplies the true-branch operands and any
            ' later segment supplies the false-branch ones.
            For i As Integer = 0 To mDecisions.Length - 1
                If i = 0 Then 'For IF Test
                    ' Operators are tested in the order =, !, >, <, ~, ` and the first one found
                    ' decides how the condition splits. GetIIFResult treats ! as not equal, ` as
                    ' greater-or-equal and ~ as less-or-equal. Condition sides are read as display
                    ' text so that non-numeric values can be compared.
                    If mDecisions(0).Contains("=") = True Then
                        IFTestAry = mDecisions(0).Split("=")
                        DecisnField = "="
                        For j As Integer = 0 To IFTestAry.Length - 1
                            If SearchFieldName(EntryInv, IFTestAry(j)) = True Then
                                ReDim Preserve ResultAry(j)
                                ResultAry(j) = GetFieldStringValue(EntryInv, mRow, IFTestAry(j))
                            Else
                                ReDim Preserve ResultAry(j)
                                ResultAry(j) = IFTestAry(j)
                            End If
                        Next
                    ElseIf mDecisions(0).Contains("!") = True Then
                        IFTestAry = mDecisions(0).Split("!")
                        DecisnField = "!"
                        For j As Integer = 0 To IFTestAry.Length - 1
                            If SearchFieldName(EntryInv, IFTestAry(j)) = True Then
                                ReDim Preserve ResultAry(j)
                                ResultAry(j) = GetFieldStringValue(EntryInv, mRow, IFTestAry(j))
                            Else
                                ReDim Preserve ResultAry(j)
                                ResultAry(j) = IFTestAry(j)
                            End If
                        Next
                    ElseIf mDecisions(0).Contains(">") = True Then
                        IFTestAry = mDecisions(0).Split(">")
                        DecisnField = ">"
                        For j As Integer = 0 To IFTestAry.Length - 1
                            If SearchFieldName(EntryInv, IFTestAry(j)) = True Then
                                ReDim Preserve ResultAry(j)
                                ResultAry(j) = GetFieldStringValue(EntryInv, mRow, IFTestAry(j))
                            Else
                                ReDim Preserve ResultAry(j)
                                ResultAry(j) = IFTestAry(j)
                            End If
                        Next
                    ElseIf mDecisions(0).Contains("<") = True Then
                        IFTestAry = mDecisions(0).Split("<")
                        DecisnField = "<"
                        For j As Integer = 0 To IFTestAry.Length - 1
                            If SearchFieldName(EntryInv, IFTestAry(j)) = True Then
                                ReDim Preserve ResultAry(j)
                                ResultAry(j) = GetFieldStringValue(EntryInv, mRow, IFTestAry(j))
                            Else
                                ReDim Preserve ResultAry(j)
                                ResultAry(j) = IFTestAry(j)
                            End If
                        Next
                    ElseIf mDecisions(0).Contains("~") = True Then
                        IFTestAry = mDecisions(0).Split("~")
                        DecisnField = "~"
                        For j As Integer = 0 To IFTestAry.Length - 1
                            If SearchFieldName(EntryInv, IFTestAry(j)) = True Then
                                ReDim Preserve ResultAry(j)
                                ResultAry(j) = GetFieldStringValue(EntryInv, mRow, IFTestAry(j))
                            Else
                                ReDim Preserve ResultAry(j)
                                ResultAry(j) = IFTestAry(j)
                            End If
                        Next
                    ElseIf mDecisions(0).Contains("`") = True Then
                        IFTestAry = mDecisions(0).Split("`")
                        DecisnField = "`"
                        For j As Integer = 0 To IFTestAry.Length - 1
                            If SearchFieldName(EntryInv, IFTestAry(j)) = True Then
                                ReDim Preserve ResultAry(j)
                                ResultAry(j) = GetFieldStringValue(EntryInv, mRow, IFTestAry(j))
                            Else
                                ReDim Preserve ResultAry(j)
                                ResultAry(j) = IFTestAry(j)
                            End If
                        Next
                    Else
                        ' With no recognised comparison the user is told, and Exit Try returns 0
                        ' without evaluating either branch.
                        MessageBox.Show("There are no decision existed or decision is not a proper manner.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Try
                    End If

                Else

                    ' Branch operands are appended after what is already stored. With a two-sided
                    ' condition the true pair lands in slots 2 and 3 and the false pair in slots 4
                    ' and 5, the positions CalculateIIF reads.
                    Dim mLen As Integer = ResultAry.Length
                    ' Within a branch the operator is found by testing *, /, - and + in that
                    ' order, and the segment is split on that character alone. Top1OpeField
                    ' records the operator of segment 1, and Top2OpeField records the operator of
                    ' any later segment.
                    If mDecisions(i).Contains("*") Then
                        If i = 1 Then Top1OpeField = "*" Else Top2OpeField = "*"
                        IFTestAry = mDecisions(i).Split("*")
                    ElseIf mDecisions(i).Contains("/") Then
                        If i = 1 Then Top1OpeField = "/" Else Top2OpeField = "/"
                        IFTestAry = mDecisions(i).Split("/")
                    ElseIf mDecisions(i).Contains("-") Then
                        If i = 1 Then Top1OpeField = "-" Else Top2OpeField = "-"
                        IFTestAry = mDecisions(i).Split("-")
                    ElseIf mDecisions(i).Contains("+") Then
                        If i = 1 Then Top1OpeField = "+" Else Top2OpeField = "+"
                        IFTestAry = mDecisions(i).Split("+")
                    End If

                    ' Branch operands that name a column are read numerically by GetFieldValue,
                    ' and other text is kept and later read with Val, which gives 0 for
                    ' non-numeric text.
                    For j As Integer = 0 To IFTestAry.Length - 1
                        If SearchFieldName(EntryInv, IFTestAry(j)) = True Then
                            ReDim Preserve ResultAry(mLen)
                            ResultAry(mLen) = GetFieldValue(EntryInv, mRow, IFTestAry(j))
                        Else
                            ReDim Preserve ResultAry(mLen)
                            ResultAry(mLen) = IFTestAry(j)
                        End If
                        mLen = mLen + 1
                    Next
                End If
            Next

            If ResultAry.Length > 0 Then
                ' GetIIFResult picks the branch and computes it from the slots filled above.
                mExpressionResult = GetIIFResult(ResultAry, DecisnField, Top1OpeField, Top2OpeField)
            End If
            mFuncReturnValue = mExpressionResult

        Catch ex As Exception
            Exceptions(ex.Message & vbNewLine & "Field not found or invalid Field reference.", "EvaluateMultipleDecisionExpression")
        Finally
            mDecisions = Nothing
            ResultAry = Nothing
        End Try

        Return mFuncReturnValue
    End Function

    ''' <summary>
    ''' Applies the comparison in DecisnOpe to slots 0 and 1 and passes the outcome to CalculateIIF.
    ''' When the left value is numeric, both sides are compared through Val. Otherwise both are
    ''' upper-cased and compared as strings, so the text comparison ignores case. An operator
    ''' outside the six handled leaves the result at 0.
    ''' </summary>
    Private Function GetIIFResult(ByVal IIFResultAry As String(), ByVal DecisnOpe As String, ByVal CaseTrueOpe As String, ByVal CaseFalseOpe As String) As Double

        Dim mFuncReturnValue As Double
        mFuncReturnValue = 0


        Try
            Select Case DecisnOpe
                Case "="
                    ' Only the left side is tested with IsNumeric, and Val turns non-numeric
                    ' right-hand text into 0, so 5=abc compares 5 with 0.
                    If IsNumeric(IIFResultAry(0)) = True Then
                        If Val(IIFResultAry(0)) = Val(IIFResultAry(1)) Then
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, True)
                        Else
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, False)
                        End If
                    Else
                        If IIFResultAry(0).ToUpper = IIFResultAry(1).ToUpper Then
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, True)
                        Else
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, False)
                        End If
                    End If

                Case "!"
                    If IsNumeric(IIFResultAry(0)) = True Then
                        If Val(IIFResultAry(0)) <> Val(IIFResultAry(1)) Then
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, True)
                        Else
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, False)
                        End If
                    Else
                        If IIFResultAry(0).ToUpper <> IIFResultAry(1).ToUpper Then
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, True)
                        Else
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, False)
                        End If
                    End If

                Case ">"
                    If IsNumeric(IIFResultAry(0)) = True Then
                        If Val(IIFResultAry(0)) > Val(IIFResultAry(1)) Then
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, True)
                        Else
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, False)
                        End If
                    Else
                        If IIFResultAry(0).ToUpper > IIFResultAry(1).ToUpper Then
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, True)
                        Else
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, False)
                        End If
                    End If

                Case "<"
                    If IsNumeric(IIFResultAry(0)) = True Then
                        If Val(IIFResultAry(0)) < Val(IIFResultAry(1)) Then
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, True)
                        Else
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, False)
                        End If
                    Else
                        If IIFResultAry(0).ToUpper < IIFResultAry(1).ToUpper Then
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, True)
                        Else
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, False)
                        End If
                    End If

                ' For ` the text branch is written as not less than, which equals
                ' greater-or-equal, hence the swapped True and False arguments.
                Case "`"
                    If IsNumeric(IIFResultAry(0)) = True Then
                        If Val(IIFResultAry(0)) >= Val(IIFResultAry(1)) Then
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, True)
                        Else
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, False)
                        End If
                    Else
                        If IIFResultAry(0).ToUpper < IIFResultAry(1).ToUpper Then
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, False)
                        Else
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, True)
                        End If
                    End If

                ' Likewise ~ means less-or-equal, and the text branch treats not greater than as
                ' true.
                Case "~"
                    If IsNumeric(IIFResultAry(0)) = True Then
                        If Val(IIFResultAry(0)) <= Val(IIFResultAry(1)) Then
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, True)
                        Else
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, False)
                        End If
                    Else
                        If IIFResultAry(0).ToUpper > IIFResultAry(1).ToUpper Then
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, False)
                        Else
                            mFuncReturnValue = CalculateIIF(IIFResultAry, CaseTrueOpe, CaseFalseOpe, True)
                        End If
                    End If

            End Select

        Catch ex As Exception
            Exceptions(ex.Message, "GetIIFResult")
        End Try

        Return mFuncReturnValue
    End Function

    ''' <summary>
    ''' Computes the chosen branch from fixed slots: slots 2 and 3 with the true-case operator, or
    ''' slots 4 and 5 with the false-case one. Operands go through Val, so text yields 0, and a 0
    ''' divisor gives Infinity or NaN instead of throwing. An empty or unknown operator returns 0.
    ''' Too few slots raise an index error, which the handler reports before 0 is returned.
    ''' </summary>
    Private Function CalculateIIF(ByVal ResultAry As String(), ByVal CaseTrueOpe As String, ByVal CaseFalseOpe As String, ByVal IIFTrueCase As Boolean) As Double
        Dim mFuncReturnValue As Double
        mFuncReturnValue = 0

        Try
            If IIFTrueCase = True Then
                Select Case CaseTrueOpe
                    Case "*"
                        mFuncReturnValue = Val(ResultAry(2)) * Val(ResultAry(3))
                    Case "+"
                        mFuncReturnValue = Val(ResultAry(2)) + Val(ResultAry(3))
                    Case "-"
                        mFuncReturnValue = Val(ResultAry(2)) - Val(ResultAry(3))
                    Case "/"
                        mFuncReturnValue = Val(ResultAry(2)) / Val(ResultAry(3))
                    Case Else

                End Select
            Else
                Select Case CaseFalseOpe
                    Case "*"
                        mFuncReturnValue = Val(ResultAry(4)) * Val(ResultAry(5))
                    Case "+"
                        mFuncReturnValue = Val(ResultAry(4)) + Val(ResultAry(5))
                    Case "-"
                        mFuncReturnValue = Val(ResultAry(4)) - Val(ResultAry(5))
                    Case "/"
                        mFuncReturnValue = Val(ResultAry(4)) / Val(ResultAry(5))
                    Case Else

                End Select
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateIIF")
        End Try

        Return mFuncReturnValue
    End Function

    ''' <summary>
    ''' Reports whether any column from index 1 on has the given name, compared case-insensitively;
    ''' column 0 is never matched.
    ''' </summary>
    Private Function SearchFieldName(ByVal EntryInv As C1FlexGrid, ByVal ColumnName As String) As Boolean
        Dim mFuncReturnValue As Boolean
        mFuncReturnValue = False
        Try
            For i As Integer = 1 To EntryInv.Cols.Count - 1
                If EntryInv.Cols(i).Name.ToUpper = ColumnName.ToUpper Then
                    mFuncReturnValue = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SearchFieldName # Construction 2")
        End Try

        Return mFuncReturnValue
    End Function

    ''' <summary>
    ''' Scans the same column range as SearchFieldName and returns Val of the cell's display text,
    ''' or 0 when no column matches. Because display text is used, formatting matters: Val reads
    ''' only leading numeric characters, so 1,250.00 reads as 1 and 12.5% as 12.5.
    ''' </summary>
    Private Function GetFieldValue(ByVal EntryInv As C1FlexGrid, ByVal mRow As Integer, ByVal ColumnName As String) As Double
        Dim mFuncReturnValue As Double
        mFuncReturnValue = 0
        Try
            For i As Integer = 1 To EntryInv.Cols.Count - 1
                If EntryInv.Cols(i).Name.ToUpper = ColumnName.ToUpper Then
                    mFuncReturnValue = Val(EntryInv.GetDataDisplay(mRow, ColumnName))
                    Exit For
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetFieldValue # Construction 2")
        End Try
        Return mFuncReturnValue
    End Function

    ''' <summary>
    ''' Returns the cell's display text for a matching column, or an empty string when the column is
    ''' absent or the cell holds Nothing.
    ''' </summary>
    Private Function GetFieldStringValue(ByVal EntryInv As C1FlexGrid, ByVal mRow As Integer, ByVal ColumnName As String) As String
        Dim mFuncReturnValue As String
        mFuncReturnValue = ""
        Try
            For i As Integer = 1 To EntryInv.Cols.Count - 1
                If EntryInv.Cols(i).Name.ToUpper = ColumnName.ToUpper Then
                    If IsNothing(EntryInv(mRow, ColumnName)) = False Then mFuncReturnValue = EntryInv.GetDataDisplay(mRow, ColumnName)
                    Exit For
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetFieldStringValue")
        End Try
        Return mFuncReturnValue
    End Function

    '-------------------For AL grid needs-----------------------
    Public Function EvaluateExpression(ByVal ALGrd As C1FlexGrid, ByVal SourceGrd As C1FlexGrid, ByVal RateAmount As Double, ByVal OnAmount As Double, ByVal ALExp As Array, ByVal mRow As Integer, ByVal CalculationKind As String, ByVal IsThisTDSEntry As Boolean) As Double

        ' Evaluates an expression held as a token array for a row of ALGrd. A Default calculation
        ' returns OnAmount times RateAmount. Otherwise each token is resolved through the
        ' seven-argument SearchAndGetValue, numeric results replace the token, and anything else
        ' is kept as written. The list is then folded left to right from 0.
        Dim mExpressionResult, mFuncReturnValue As Double
        Dim cOpe As Char

        mExpressionResult = 0
        mFuncReturnValue = 0
        cOpe = ""


        Dim ResultAry As String()
        Dim ParaResult As String = ""
        Dim cRow As Integer = 0

        Dim NewResultAry As String()

        Try
            If IsNothing(RateAmount) Then RateAmount = 0
            If IsNothing(OnAmount) Then RateAmount = 0
            Select Case CalculationKind.ToUpper
                Case "Default".ToUpper
                    mFuncReturnValue = OnAmount * RateAmount
                Case Else

                    ' Copies the tokens into a string array. An empty ALExp leaves ResultAry
                    ' unassigned, so the next loop throws, the handler reports it and 0 is
                    ' returned.
                    For i As Integer = 0 To ALExp.Length - 1
                        ReDim Preserve ResultAry(cRow)
                        ResultAry(cRow) = CStr(ALExp(i))
                        cRow = cRow + 1
                    Next

                    For i As Integer = 0 To ResultAry.Length - 1
                        ' For a TDS entry only the first token is looked up with the TDS flag,
                        ' under which any name other than the recognised amount names resolves to
                        ' OnAmount; later tokens use the normal grid search.
                        If IsThisTDSEntry = True Then
                            If i = 0 Then
                                ParaResult = SearchAndGetValue(ALGrd, SourceGrd, ResultAry(i), OnAmount, RateAmount, mRow, True)
                            Else
                                ParaResult = SearchAndGetValue(ALGrd, SourceGrd, ResultAry(i), OnAmount, RateAmount, mRow, False)
                            End If
                        Else
                            ParaResult = SearchAndGetValue(ALGrd, SourceGrd, ResultAry(i), OnAmount, RateAmount, mRow, False)
                        End If

                        ' When a token resolves to nothing numeric the raw token is kept, which is
                        ' how operators stay in place and how a literal such as 100 survives when
                        ' no field of that name exists.
                        If IsNumeric(ParaResult) = True Then
                            ReDim Preserve NewResultAry(i)
                            NewResultAry(i) = ParaResult
                        Else
                            ReDim Preserve NewResultAry(i)
                            NewResultAry(i) = ResultAry(i).ToString()
                        End If
                    Next

                    If NewResultAry.Length > 0 Then
                        For i As Integer = 0 To NewResultAry.Length - 1
                            If NewResultAry(i).Length > 0 Then
                                If NewResultAry(i) = "+" Or NewResultAry(i) = "-" Or NewResultAry(i) = "*" Or NewResultAry(i) = "/" Then
                                    cOpe = CChar(NewResultAry(i))
                                Else
                                    Select Case cOpe
                                        Case "+"
                                            mExpressionResult = mExpressionResult + Double.Parse(NewResultAry(i))
                                        Case "-"
                                            mExpressionResult = mExpressionResult - Double.Parse(NewResultAry(i))
                                        Case "*"
                                            mExpressionResult = mExpressionResult * Double.Parse(NewResultAry(i))
                                        Case "/"
                                            mExpressionResult = mExpressionResult / Double.Parse(NewResultAry(i))
                                        Case Else
                                            mExpressionResult = mExpressionResult + Double.Parse(NewResultAry(i))
                                    End Select
                                End If
                            End If
                        Next
                    End If
                    If IsThisTDSEntry = True Then
                        mFuncReturnValue = mExpressionResult
                    Else
                        mFuncReturnValue = mExpressionResult
                    End If
            End Select


        Catch ex As Exception
            Exceptions(ex.Message, "EvaluateExpression : Construction 3")
        Finally
            ResultAry = Nothing
            NewResultAry = Nothing
        End Try

        Return mFuncReturnValue
    End Function

    ''' <summary>
    ''' Resolves one token for the array-based evaluator. OnAmount, RateAmount, On Pieces and
    ''' CHALLAN AMT, in any case, map to the passed amounts, and in TDS mode every other token maps
    ''' to OnAmount. Otherwise a SourceGrd column of that name supplies its row-0 cell. Failing
    ''' that, ALGrd is searched for a row whose column-1 text matches, and that row's column-5 value
    ''' is used. An empty string means not found.
    ''' </summary>
    Private Function SearchAndGetValue(ByVal AlGrd As C1FlexGrid, ByVal SourceGrd As C1FlexGrid, ByVal ExpressionFldName As String, ByVal mOnAmount As Double, ByVal mRateAmount As Double, ByVal mRow As Integer, ByVal IsThisTDSEntry As Boolean) As String
        Dim mFuncReturnValue As String

        mFuncReturnValue = ""
        Try
            If ExpressionFldName.ToUpper = "OnAmount".ToUpper Then
                mFuncReturnValue = mOnAmount.ToString()
            ElseIf ExpressionFldName.ToUpper = "RateAmount".ToUpper Then
                mFuncReturnValue = mRateAmount.ToString()
            ElseIf ExpressionFldName.ToUpper = "On Pieces".ToUpper Then
                mFuncReturnValue = mOnAmount.ToString()
            ElseIf ExpressionFldName.ToUpper = "CHALLAN AMT" Then
                mFuncReturnValue = mOnAmount.ToString()
            Else
                If IsThisTDSEntry = True Then
                    mFuncReturnValue = mOnAmount.ToString()
                Else
                    ' SourceGrd columns are scanned from index 0 here, unlike SearchFieldName, and
                    ' the value always comes from row 0.
                    For i As Integer = 0 To SourceGrd.Cols.Count - 1
                        If SourceGrd.Cols(i).Name.ToUpper = ExpressionFldName.ToUpper Then
                            mFuncReturnValue = SourceGrd(0, i).ToString()
                            Exit For
                        End If
                    Next
                    If mFuncReturnValue = "" Then
                        ' Searching upward from mRow means only the current row and the rows above
                        ' it can be referenced, and the nearest match above wins.
                        For i As Integer = mRow To 1 Step -1
                            If AlGrd(i, 1).ToString.ToUpper = ExpressionFldName.ToUpper Then
                                mFuncReturnValue = AlGrd(i, 5).ToString()
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SearchAndGetValue # Construction 3")
        End Try

        Return mFuncReturnValue
    End Function

    ''' <summary>
    ''' Applies one add/less amount to a gross amount. When the row's ALOutput text is default, in
    ''' any case, the amount is applied unless mCalWithGross is "0". For any other output it is
    ''' applied only when mCalWithGross is "1". Listed behaviours add and all others subtract: gross
    ''' 1000 with an amount of 50 gives 1050 for VAT and 950 for LESS.
    ''' </summary>
    Public Function GetAddLessOutPut(ByVal Algrd As C1FlexGrid, ByVal mRow As Integer, ByVal mGrossAmount As Double, ByVal mALAmount As Double, ByVal mBehavior As String, ByVal mCalWithGross As String, ByVal ExpressionAryLength As Integer) As Double

        Dim mFuncReturnValue As Double

        mFuncReturnValue = 0
        Try
            If IsNothing(mGrossAmount) Then mGrossAmount = 0
            If IsNothing(mALAmount) Then mGrossAmount = 0
            ' GetDataDisplay reads the ALOutput column by name, so the grid must have a column of
            ' that name.
            If Algrd.GetDataDisplay(mRow, "ALOutput").ToUpper() = "default".ToUpper() Then
                If mCalWithGross = "0" Then
                    mFuncReturnValue = mGrossAmount
                Else
                    Select Case mBehavior.ToUpper
                        ' This list includes TCS, which the list in CalculateTDSOnAmount does not.
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "TCS"
                            mFuncReturnValue = mGrossAmount + mALAmount
                        Case Else
                            mFuncReturnValue = mGrossAmount - mALAmount
                    End Select
                End If
            Else
                If mCalWithGross = "1" Then
                    Select Case mBehavior.ToUpper
                        Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST", "TCS"
                            mFuncReturnValue = mGrossAmount + mALAmount
                        Case Else
                            mFuncReturnValue = mGrossAmount - mALAmount
                    End Select
                Else
                    mFuncReturnValue = mGrossAmount
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetAddLessOutPut")
        End Try

        Return mFuncReturnValue
    End Function

    '----------------------------------- For GRID Output --------------------------------------------
    Public Function EvaluateExpression(ByVal ALGrd As C1FlexGrid, ByVal RateAmount As Double, ByVal OnAmount As Double, ByVal ALExpression As String, ByVal mRow As Integer, ByVal CalculationKind As String, ByVal RoundOff As Boolean) As Double

        ' Evaluates a semicolon-separated expression for grid output. A Default calculation
        ' returns OnAmount times RateAmount. Otherwise each token is resolved by the five-argument
        ' SearchAndGetValue, numeric results replace the token and everything else is kept. The
        ' list is then folded left to right from 0.
        Dim mExpressionResult, mFuncReturnValue As Double
        Dim cOpe As Char

        mExpressionResult = 0
        mFuncReturnValue = 0
        cOpe = ""
        Dim StrAry As String() = ALExpression.Split(";")
        Dim ResultAry As String()
        Dim ParaResult As String = ""

        Try
            If IsNothing(RateAmount) Then RateAmount = 0
            If IsNothing(OnAmount) Then RateAmount = 0
            Select Case CalculationKind.ToUpper
                Case "Default".ToUpper
                    mFuncReturnValue = OnAmount * RateAmount
                Case Else
                    For i As Integer = 0 To StrAry.Length - 1
                        ' When an operator finds no matching row it resolves to an empty string,
                        ' which is not numeric, so the raw operator is kept for the fold.
                        ParaResult = SearchAndGetValue(ALGrd, StrAry(i), OnAmount, RateAmount, mRow)
                        If IsNumeric(ParaResult) = True Then
                            ReDim Preserve ResultAry(i)
                            ResultAry(i) = ParaResult
                        Else
                            ReDim Preserve ResultAry(i)
                            ResultAry(i) = StrAry(i).ToString()
                        End If
                    Next

                    If ResultAry.Length > 0 Then
                        For i As Integer = 0 To ResultAry.Length - 1
                            If ResultAry(i).Length > 0 Then
                                If ResultAry(i) = "+" Or ResultAry(i) = "-" Or ResultAry(i) = "*" Or ResultAry(i) = "/" Then
                                    cOpe = CChar(ResultAry(i))
                                Else
                                    Select Case cOpe
                                        Case "+"
                                            mExpressionResult = mExpressionResult + Double.Parse(ResultAry(i))
                                        Case "-"
                                            mExpressionResult = mExpressionResult - Double.Parse(ResultAry(i))
                                        Case "*"
                                            mExpressionResult = mExpressionResult * Double.Parse(ResultAry(i))
                                        Case "/"
                                            mExpressionResult = mExpressionResult / Double.Parse(ResultAry(i))
                                        Case Else
                                            mExpressionResult = mExpressionResult + Double.Parse(ResultAry(i))
                                    End Select
                                End If
                            End If
                        Next
                    End If

                    mFuncReturnValue = mExpressionResult

            End Select


        Catch ex As Exception
            Exceptions(ex.Message, "EvaluateExpression : Construction 4")
        Finally
            StrAry = Nothing
            ResultAry = Nothing
        End Try

        Return mFuncReturnValue
    End Function

    ''' <summary>
    ''' Resolves one token for the grid-output evaluator. OnAmount and Amount map to the on-amount,
    ''' RateAmount maps to the rate and a numeric token maps to itself. Any other name maps to
    ''' column 6 of the first ALGrd row, scanning from the top, whose column 1 matches. mRow does
    ''' not limit this search, unlike the seven-argument overload. Returns an empty string when
    ''' nothing matches.
    ''' </summary>
    Private Function SearchAndGetValue(ByVal AlGrd As C1FlexGrid, ByVal ExpressionFldName As String, ByVal mOnAmount As Double, ByVal mRateAmount As Double, ByVal mRow As Integer) As String
        Dim mFuncReturnValue As String

        mFuncReturnValue = ""
        Try
            If ExpressionFldName.ToUpper = "OnAmount".ToUpper Then
                mFuncReturnValue = mOnAmount.ToString()
            ElseIf ExpressionFldName.ToUpper = "RateAmount".ToUpper Then
                mFuncReturnValue = mRateAmount.ToString()
            ElseIf ExpressionFldName.ToUpper = "Amount".ToUpper Then
                mFuncReturnValue = mOnAmount.ToString()
            Else
                If IsNumeric(ExpressionFldName) = True Then
                    mFuncReturnValue = ExpressionFldName.ToString()
                Else
                    For i As Integer = 1 To AlGrd.Rows.Count - 1
                        ' Rows whose column 10 holds Nothing are passed over.
                        If IsNothing(AlGrd(i, 10)) = False Then
                            If IsNothing(AlGrd(i, 1)) = False Or AlGrd(i, 1) <> "" Then
                                If AlGrd(i, 1).ToString.ToUpper = ExpressionFldName.ToUpper Then
                                    mFuncReturnValue = CStr(AlGrd(i, 6))
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SearchAndGetValue # Construction 4")
        End Try

        Return mFuncReturnValue

    End Function

    '----------------------------for TDS calculation -------------------------------------

    Public Function CalculateTDSOnAmount(ByVal Algrd As C1FlexGrid, ByVal mGrossAmount As Double) As Double
        ' Builds the base on which TDS is figured, starting from the gross amount and walking
        ' every ALGrd row from 1. Each row counts only when its column 8 is above 0, its column-11
        ' behaviour is not TDS and its column-2 check box is absent or unchecked. Counted rows add
        ' their column-5 amount for the listed behaviours, subtract it for LESS, and ignore all
        ' other behaviours. Gross 1000 with a VAT row of 50 and a LESS row of 20 gives 1030.
        Dim mTDSOnAmount As Double = IIf(IsNothing(mGrossAmount) = True, 0, mGrossAmount)

        Try
            With Algrd
                For i As Integer = 1 To .Rows.Count - 1
                    If .Item(i, 8) > 0 Then
                        ' Rows whose column-2 box is checked are left out of the base.
                        If .Item(i, 11).ToString.ToUpper <> "TDS" AndAlso (.GetCellCheck(i, 2) = C1.Win.C1FlexGrid.CheckEnum.None Or .GetCellCheck(i, 2) = C1.Win.C1FlexGrid.CheckEnum.Unchecked) Then
                            Select Case .Item(i, 11).ToString.ToUpper
                                Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                                    mTDSOnAmount = mTDSOnAmount + Val(.Item(i, 5))
                                Case "LESS"
                                    mTDSOnAmount = mTDSOnAmount - Val(.Item(i, 5))
                            End Select
                        End If
                    End If
                Next

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "CalculateTDSOnAmount")
        End Try
        Return mTDSOnAmount
    End Function

    ''' <summary>
    ''' Returns the tax amount for one row of flxGrd: quantity times a tax-exclusive rate times
    ''' VATPercentage over 100. When VATPercentage is 0 nothing is assigned, so the function returns
    ''' 0.
    ''' </summary>
    Public Function ComputeVATAmount(ByVal flxGrd As C1FlexGrid, ByVal mRow As Integer, ByVal mCol As Integer) As Double

        Dim DblVatAmount As Double = 0
        Dim DblRate_Amount As Double = 0
        Dim DblTotalQty_Amount As Double = 0
        Dim DblVatPercentage As Double = 0
        Dim ContainsVatAmt As Boolean = False

        Try
            With flxGrd
                If .Cols("VATPercentage")(mRow) <> 0 Then
                    DblVatPercentage = .Cols("VATPercentage")(mRow)
                    ' When RateIncVat is "1" the rate already includes tax. If the grid has no
                    ' VatAmt column, the rate is first reduced to its exclusive part with Rate -
                    ' Rate*p/(100+p): a rate of 112 at 12% gives 100, and a quantity of 5 then
                    ' gives tax of 500*12/100 = 60. If a VatAmt column exists, the rate is used as
                    ' it stands.
                    If .Cols("RateIncVat")(mRow) = "1" Then
                        For i As Integer = 0 To .Cols.Count - 1
                            If .Cols(i).Name.Trim.ToUpper = "VatAmt".ToUpper Then
                                ContainsVatAmt = True
                                Exit For
                            End If
                        Next
                        If ContainsVatAmt = False Then
                            ' DBNull cells read as 0 through the IIf guards.
                            DblRate_Amount = Val(IIf(IsDBNull(.Item(mRow, "Rate")) = True, 0, .Item(mRow, "Rate"))) - Val(IIf(IsDBNull(.Item(mRow, "Rate")) = True, 0, .Item(mRow, "Rate"))) * DblVatPercentage / (100 + DblVatPercentage) 'Converted Rate Inc Vat amount to Exc Vat 
                        Else
                            DblRate_Amount = Val(IIf(IsDBNull(.Item(mRow, "Rate")) = True, 0, .Item(mRow, "Rate")))
                        End If
                        DblTotalQty_Amount = Val(IIf(IsDBNull(.Item(mRow, "Qty")) = True, 0, .Item(mRow, "Qty"))) * DblRate_Amount
                        DblVatAmount = DblTotalQty_Amount * DblVatPercentage / 100
                        ComputeVATAmount = DblVatAmount
                    Else
                        ' The rate excludes tax, so tax is Qty times Rate times the percentage
                        ' over 100: quantity 5, rate 100 and 12% give 60.
                        DblRate_Amount = Val(IIf(IsDBNull(.Item(mRow, "Rate")) = True, 0, .Item(mRow, "Rate")))
                        DblTotalQty_Amount = Val(IIf(IsDBNull(.Item(mRow, "Qty")) = True, 0, .Item(mRow, "Qty"))) * DblRate_Amount
                        DblVatAmount = DblTotalQty_Amount * DblVatPercentage / 100
                        ComputeVATAmount = DblVatAmount
                    End If
                End If
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "ComputeVATAmount")
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns the row's AcItemRate exclusive of tax, with the voucher date choosing between two
    ''' rule sets by comparison with a fixed cutoff. Date.Parse reads both the voucher date and the
    ''' cutoff strings under the current culture. Before the cutoff the VATPercentage column
    ''' supplies the percentage. From the cutoff on, the GST rate columns supply it when ACC_VALUE
    ''' exists, and VATPERCENTAGE does otherwise. An inclusive rate is converted with Rate -
    ''' Rate*p/(100+p); any other rate is returned unchanged.
    ''' </summary>
    Public Function ComputeItemVATRate(ByVal flxGrd As C1FlexGrid, ByVal mRow As Integer, ByVal mCol As Integer, Optional ByVal VoucherDate As String = "30/06/2017", Optional ByVal State_Code As Integer = 0) As Double

        Dim DblRate_Amount As Double = 0
        Dim DblVatPercentage As Double = 0
        Dim VatRate As Double = 0
        Try
            If Date.Parse(VoucherDate) < Date.Parse("01/07/2017") Then
                With flxGrd
                    ' Without a VATPercentage column the earlier rule set returns 0 rather than
                    ' the item rate.
                    If .Cols.Contains("VATPercentage") = True Then
                        If .Cols("VATPercentage")(mRow) <> 0 Then
                            DblVatPercentage = .Cols("VATPercentage")(mRow)
                            If .Cols("RateIncVat")(mRow) = "1" Then
                                ' Nothing cells read as 0, and the conversion is the same
                                ' inclusive-to-exclusive formula used in ComputeVATAmount.
                                DblRate_Amount = Val(IIf(IsNothing(.Item(mRow, "AcItemRate")) = True, 0, .Item(mRow, "AcItemRate"))) - Val(IIf(IsNothing(.Item(mRow, "AcItemRate")) = True, 0, .Item(mRow, "AcItemRate"))) * DblVatPercentage / (100 + DblVatPercentage) 'Converted Rate Inc Vat amount to Exc Vat 
                                ComputeItemVATRate = DblRate_Amount
                            Else
                                ComputeItemVATRate = .Cols("AcItemRate")(mRow)
                            End If
                        Else
                            ComputeItemVATRate = .Cols("AcItemRate")(mRow)
                        End If
                    Else
                        ComputeItemVATRate = 0
                    End If
                End With
            Else
                With flxGrd
                    ' The total rate is the sum of the IGST, CGST, SGST and GST_CESS rates, each
                    ' read from display text through Val so that a blank cell counts as 0; rates
                    ' of 0, 9, 9 and 0 give 18.
                    If .Cols.Contains("ACC_VALUE") = True Then
                        ' For State_Code 32 inside a fixed date window, KFC_RATE is added to the
                        ' total when that column exists; every other case uses the four rates
                        ' alone.
                        If State_Code = 32 Then
                            If Date.Parse(VoucherDate) >= Date.Parse("01/08/2019") And Date.Parse(VoucherDate) <= Date.Parse("01/08/2021") Then
                                If SearchFieldName(flxGrd, "KFC_RATE") = True Then
                                    VatRate = Val(.GetDataDisplay(mRow, "IGST_RATE")) + Val(.GetDataDisplay(mRow, "CGST_RATE")) + Val(.GetDataDisplay(mRow, "SGST_RATE")) + Val(.GetDataDisplay(mRow, "GST_CESS_RATE")) + Val(.GetDataDisplay(mRow, "KFC_RATE"))
                                Else
                                    VatRate = Val(.GetDataDisplay(mRow, "IGST_RATE")) + Val(.GetDataDisplay(mRow, "CGST_RATE")) + Val(.GetDataDisplay(mRow, "SGST_RATE")) + Val(.GetDataDisplay(mRow, "GST_CESS_RATE"))
                                End If
                            Else
                                VatRate = Val(.GetDataDisplay(mRow, "IGST_RATE")) + Val(.GetDataDisplay(mRow, "CGST_RATE")) + Val(.GetDataDisplay(mRow, "SGST_RATE")) + Val(.GetDataDisplay(mRow, "GST_CESS_RATE"))
                            End If
                        Else
                            VatRate = Val(.GetDataDisplay(mRow, "IGST_RATE")) + Val(.GetDataDisplay(mRow, "CGST_RATE")) + Val(.GetDataDisplay(mRow, "SGST_RATE")) + Val(.GetDataDisplay(mRow, "GST_CESS_RATE"))
                        End If

                        ' The rate counts as inclusive when the RateIncVat cell is checked or
                        ' holds 1. With an 18% total, an inclusive rate of 118 becomes 118 -
                        ' 118*18/118 = 100.
                        If SearchFieldName(flxGrd, "RateIncVat") = True Then
                            If .GetCellCheck(mRow, .Cols("RateIncVat").Index) = C1.Win.C1FlexGrid.CheckEnum.Checked OrElse Val(.Item(mRow, .Cols("RateIncVat").Index)) = 1 Then
                                DblRate_Amount = Val(IIf(IsNothing(.Item(mRow, "AcItemRate")) = True, 0, .Item(mRow, "AcItemRate"))) - Val(IIf(IsNothing(.Item(mRow, "AcItemRate")) = True, 0, .Item(mRow, "AcItemRate"))) * VatRate / (100 + VatRate) 'Converted Rate Inc Vat amount to Exc Vat 
                                ComputeItemVATRate = DblRate_Amount
                            Else
                                ComputeItemVATRate = .Cols("AcItemRate")(mRow)
                            End If
                        Else
                            ComputeItemVATRate = .Cols("AcItemRate")(mRow)
                        End If
                    Else
                        ' Without ACC_VALUE, the VATPERCENTAGE column supplies the rate for the
                        ' same conversion, and with neither column the item rate is returned as it
                        ' stands.
                        If SearchFieldName(flxGrd, "VATPERCENTAGE") = True Then
                            VatRate = Val(.GetDataDisplay(mRow, "VATPERCENTAGE"))
                            If SearchFieldName(flxGrd, "RateIncVat") = True Then
                                If .GetCellCheck(mRow, .Cols("RateIncVat").Index) = C1.Win.C1FlexGrid.CheckEnum.Checked OrElse Val(.Item(mRow, .Cols("RateIncVat").Index)) = 1 Then
                                    DblRate_Amount = Val(IIf(IsNothing(.Item(mRow, "AcItemRate")) = True, 0, .Item(mRow, "AcItemRate"))) - Val(IIf(IsNothing(.Item(mRow, "AcItemRate")) = True, 0, .Item(mRow, "AcItemRate"))) * VatRate / (100 + VatRate) 'Converted Rate Inc Vat amount to Exc Vat 
                                    ComputeItemVATRate = DblRate_Amount
                                Else
                                    ComputeItemVATRate = .Cols("AcItemRate")(mRow)
                                End If
                            Else
                                ComputeItemVATRate = .Cols("AcItemRate")(mRow)
                            End If
                        Else
                            ComputeItemVATRate = .Cols("AcItemRate")(mRow)
                        End If
                    End If
                End With
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "ComputeItemVATRate")
        Finally

        End Try
    End Function


End Class
