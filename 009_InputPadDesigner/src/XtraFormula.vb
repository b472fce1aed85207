' Modal formula editor that lets the user build an arithmetic expression from numeric, visible
' grid columns, check it, and hand back an encoded form. ShowMeNow records the caller's grid and
' the row being edited, maps column roles to indices, fills the list with captions of eligible
' columns and shows the dialog. Keys, buttons and list picks append to the expression text. Verify
' splits the text into operands and operators, and VerifyExpression checks each operand and builds
' a semicolon-separated string of database field names and operators. Insert closes with OK only
' while the text still equals the last verified text; while the title bar or border is dragged,
' the window turns translucent.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors

Public Class XtraFormula

    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' Column indices into the caller's grid, so the rest of the form can address columns by role;
    ''' SetValue assigns every member.
    ''' </summary>
    Public Structure RepFieldGrd
        Dim SrNo As Integer
        Dim FiledName As Integer
        Dim DBFiledName As Integer
        Dim ColumnText As Integer
        Dim ColWidth_800 As Integer
        Dim ColWidth As Integer
        Dim ShowCol As Integer
        Dim ShowSum As Integer
        Dim Editable As Integer
        Dim skip As Integer
        Dim Formula As Integer
        Dim DataType As Integer

        Dim ColumnNo As Integer
        Dim Fixed As Integer
        Dim DBFormula As Integer
        Dim colType As Integer
    End Structure


#Region "Prevent Form Focus Loose"
    ''' <summary>
    ''' Opacity applied while the window is being moved or resized; 0.5 is half transparent.
    ''' </summary>
    Dim _OpacityResize As Double = 0.5
    Dim _OpacityMove As Double = 0.5
    ''' <summary>
    ''' Opacity to restore when no drag is in progress; it is captured just before the opacity is
    ''' lowered and is also overwritten by the Resize handler.
    ''' </summary>
    Dim _OpacityOriginal As Double

    ''' <summary>
    ''' Window message ids compared against m.Msg: non-client left button down and up, the moving
    ''' and size notifications, and the end of a move or size loop.
    ''' </summary>
    Const WM_NCLBUTTONDOWN As Long = &HA1
    Const WM_NCLBUTTONUP As Long = &HA2
    Const WM_MOVING As Long = &H216
    Const WM_SIZE As Long = &H5
    Const WM_EXITSIZEMOVE As Long = &H232

    Protected Overrides Sub DefWndProc(ByRef m As System.Windows.Forms.Message)

        ' Static keeps the flag between calls, so it tracks across many messages whether a
        ' left-button press on the title bar or border is still held.
        Static MouseDown As Boolean = False

        If m.Msg = WM_NCLBUTTONDOWN Then MouseDown = True
        If m.Msg = WM_NCLBUTTONUP Then MouseDown = False
        ' Ending the move or size loop also clears the flag, so opacity is restored even if no
        ' non-client button-up message reaches the form.
        If m.Msg = WM_EXITSIZEMOVE Then MouseDown = False

        ' The current opacity is saved only when it differs from the drag value, so repeated
        ' WM_MOVING or WM_SIZE messages do not overwrite the saved value with the reduced one.
        If MouseDown Then
            If (m.Msg = WM_MOVING) Then 'window being moved
                If Me.Opacity <> _OpacityMove Then
                    _OpacityOriginal = Me.Opacity
                    Me.Opacity = _OpacityMove
                End If
            ElseIf (m.Msg = WM_SIZE) Then ' window being sized/stretched
                If Me.Opacity <> _OpacityResize Then
                    _OpacityOriginal = Me.Opacity
                    Me.Opacity = _OpacityResize
                End If
            End If
        Else
            ' Any message arriving outside a drag restores the saved opacity if it differs.
            If Not MouseDown Then
                If Me.Opacity <> _OpacityOriginal Then
                    Me.Opacity = _OpacityOriginal
                End If
            End If
        End If

        ' Every message still reaches the base handler after the check, so moving and sizing
        ' behave as normal.
        MyBase.DefWndProc(m)
    End Sub

#End Region

    ' I use two properties in order to change Properties
    Public Property OpacityMove() As Double
        Get
            Return _OpacityMove
        End Get
        Set(ByVal value As Double)
            _OpacityMove = value
        End Set
    End Property
    Public Property OpacityResize() As Double
        Get
            Return _OpacityResize
        End Get
        Set(ByVal value As Double)
            _OpacityResize = value
        End Set
    End Property
    Dim RepfGrd As RepFieldGrd
    ''' <summary>
    ''' Grid whose rows describe the available fields; ShowMeNow replaces this instance with the
    ''' caller's grid.
    ''' </summary>
    Private _Flx As New C1FlexGrid
    ''' <summary>
    ''' Result handed back by ShowMeNow: the encoded expression, a "|", then the readable
    ''' expression.
    ''' </summary>
    Dim ExpressionReturn As String ' can contain IIF statement as well
    ''' <summary>
    ''' Last operator typed or clicked, compared in txtExpression_TextChanged with the character
    ''' before the last one.
    ''' </summary>
    Dim _PressedKey As String
    ''' <summary>
    ''' Grid row of the column being edited; it is left out of the list, so a formula cannot refer
    ''' to its own column.
    ''' </summary>
    Dim _OmitRow As Integer = 0
    ''' <summary>
    ''' Text as it stood at the last successful Verify; Insert accepts only if the box still matches
    ''' it.
    ''' </summary>
    Dim _VerifiedText As String
    ''' <summary>
    ''' Readable expression rebuilt by VerifyExpression by concatenating the operands and operators.
    ''' </summary>
    Dim _Expression_Normal As String
    Private Services As RaldaDor.Services.Fetch

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Clears the service reference and disposes the form on close; ShowMeNow still reads the
    ''' string field ExpressionReturn after ShowDialog returns.
    ''' </summary>
    Private Sub Formulafrm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Services = Nothing
        Me.Dispose()
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub Formulafrm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Upper-cased so that either c or C clears the expression; the four operator keys append
        ' their symbol and highlight the matching button, and other keys are ignored here.
        Dim KeyChar As String = e.KeyChar.ToString.ToUpper ' selected key

        Select Case KeyChar.ToString
            Case "+"
                btn_Plus.BackColor = System.Drawing.Color.LightSkyBlue
                txtExpression.Text = txtExpression.Text & "+"
                tmr_KeyPress.Enabled = True
            Case "-"
                btn_Subtract.BackColor = System.Drawing.Color.LightSkyBlue
                txtExpression.Text = txtExpression.Text & "-"
                tmr_KeyPress.Enabled = True
            Case "/"
                btn_Division.BackColor = System.Drawing.Color.LightSkyBlue
                txtExpression.Text = txtExpression.Text & "/"
                tmr_KeyPress.Enabled = True
            Case "*"
                btn_Multy.BackColor = System.Drawing.Color.LightSkyBlue
                txtExpression.Text = txtExpression.Text & "*"
                tmr_KeyPress.Enabled = True
            Case "C"
                btn_Clear.BackColor = System.Drawing.Color.LightSkyBlue
                txtExpression.Text = ""
                tmr_KeyPress.Enabled = True
            Case Else
        End Select

    End Sub
    Private Sub btn_Cancel_Click(sender As Object, e As EventArgs) Handles btn_Cancel.Click
        ' Cancel leaves DialogResult other than OK, so ShowMeNow would discard the result anyway.
        ExpressionReturn = ""
        Me.Close()
    End Sub
    ''' <summary>
    ''' Blocks until the dialog closes, then returns the expression verified as it stands when OK is
    ''' pressed, or "" otherwise. A whitespace-only ExistedFormula is ignored.
    ''' </summary>
    Public Function ShowMeNow(Flx As C1FlexGrid, OmitRow As Integer, DatabaseName As String, Optional ExistedFormula As String = "") As String
        Me.Text = "Formula Editor"
        ExpressionReturn = ""
        tmr_KeyPress.Enabled = False
        ' Insert stays disabled until Verify succeeds.
        btn_Insert.Enabled = False
        _OmitRow = OmitRow
        _Expression_Normal = ""
        _Flx = Flx

        If ExistedFormula.Trim.Length > 0 Then
            txtExpression.Text = ExistedFormula
        End If
        ' SetValue must run before LoadListBox, which reads the DataType, ShowCol and FiledName
        ' indices.
        SetValue()
        LoadListBox()
        Services = New RaldaDor.Services.Fetch(DatabaseName)
        ' Any close other than the OK set by Insert, such as Cancel or the window's close box,
        ' discards the result.
        If Me.ShowDialog() <> DialogResult.OK Then ExpressionReturn = ""
        Return ExpressionReturn
    End Function
    ''' <summary>
    ''' Fixed column positions of the caller's grid; a change to that grid's layout needs matching
    ''' changes to these numbers.
    ''' </summary>
    Private Sub SetValue()
        With RepfGrd
            .SrNo = 0
            .FiledName = 1
            .DBFiledName = 2
            .ColumnText = 3
            .ColWidth_800 = 4
            .ColWidth = 5
            .Formula = 6
            .colType = 7
            .ShowSum = 10
            .Editable = 11
            .skip = 12
            .ShowCol = 14
            .DataType = 15
            .ColumnNo = 16
            .Fixed = 17
            .DBFormula = 18
        End With
    End Sub
    Private Sub LoadListBox()
        Try
            With _Flx
                ' Starts at row 1, skipping row 0.
                For i As Integer = 1 To .Rows.Count - 1
                    ' A row qualifies when its data type text begins with DOU or INT, its ShowCol
                    ' box is checked and it is not the omitted row. "Double" and "Integer" both
                    ' pass, while "Decimal" fails.
                    If Mid(.Item(i, RepfGrd.DataType).ToString.ToUpper, 1, 3) = "DOU" Or Mid(.Item(i, RepfGrd.DataType).ToString.ToUpper, 1, 3) = "INT" Then
                        If .GetCellCheck(i, RepfGrd.ShowCol) = CheckEnum.Checked Then
                            If _OmitRow <> i Then ' omit row means current row , that's active while editing expression
                                lstBox.Items.Add(.Item(i, RepfGrd.FiledName))
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            ' An error while reading the grid is shown with the method name and leaves the list
            ' partly filled.
            XtraMessageBox.Show("[LoadListBox]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub
    Private Sub lstBox_DoubleClick(sender As Object, e As EventArgs) Handles lstBox.DoubleClick
        ' Appends the caption as it is; with no selection, nothing is appended.
        txtExpression.Text = txtExpression.Text & lstBox.SelectedItem
    End Sub
    ''' <summary>
    ''' Splits on "{", requires the first piece to be IIF in any case, then splits each later piece
    ''' on commas and strips "}"; every item is added followed by "#". Example: "IIF{A&gt;B,A,B}"
    ''' gives "A&gt;B#A#B#". Without a leading IIF, a warning is shown and "" is returned.
    ''' </summary>
    Private Function ReadIIFExpression(ByVal IIFExpression As String) As String
        Dim FldList As String = "" ' # separated
        Dim Arguments() As String
        Dim IIFArg() As String = IIFExpression.Split("{")
        Dim FldName As String = ""

        If IIFArg(0).ToUpper = "IIF" Then
            For i = 1 To IIFArg.Length - 1
                Arguments = IIFArg(i).Split(",")
                For ai As Integer = 0 To Arguments.Length - 1
                    FldName = Arguments(ai).Replace("}", "")
                    FldList = FldList & FldName & "#"
                Next
            Next
        Else
            XtraMessageBox.Show("There is no IIF", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Return FldList
    End Function

    Private Sub btn_Verify_Click(sender As Object, e As EventArgs) Handles btn_Verify.Click
        Dim CompleteExpression As String = txtExpression.Text
        Dim FieldAryElementCount As Integer = 0
        Dim OperatorName As String = ""
        Dim FieldAry() As String = Nothing
        Dim MathOperatorAry() As String = Nothing
        ' Empty text counts as verified: Insert is enabled and the result is " | ", with nothing
        ' on either side of the separator.
        If CompleteExpression.Length = 0 Then
            btn_Insert.Enabled = True
            ExpressionReturn = " | "
            _VerifiedText = CompleteExpression
            Exit Sub
        ElseIf Mid$(CompleteExpression, 1, 4).ToUpper = "IIF{" Then
            btn_Insert.Enabled = True
            ExpressionReturn = CompleteExpression.Replace(",", ";") & "|" & CompleteExpression
            _VerifiedText = CompleteExpression
            Exit Sub
        End If

        ' Each character that is not + - / * extends the current operand, and FieldAry at the
        ' current index is rewritten with the operand so far. A space is not an operator, so it
        ' stays inside the operand. Each operator closes the operand and is stored at the same
        ' index; for example, "A+B" gives FieldAry {A, B} and MathOperatorAry {+}.
        For k As Integer = 1 To CompleteExpression.Length
            If Mid$(CompleteExpression, k, 1).Trim <> "+" And Mid$(CompleteExpression, k, 1).Trim <> "-" And Mid$(CompleteExpression, k, 1).Trim <> "/" And Mid$(CompleteExpression, k, 1).Trim <> "*" Then
                OperatorName = OperatorName & Mid$(CompleteExpression, k, 1)
                ReDim Preserve FieldAry(FieldAryElementCount)
                FieldAry(FieldAryElementCount) = OperatorName
            Else
                If k = 1 OrElse OperatorName = "" Then ' Means expression starts with Math operator, or has two in a row
                    XtraMessageBox.Show("Expression not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ReDim Preserve MathOperatorAry(FieldAryElementCount)
                MathOperatorAry(FieldAryElementCount) = Mid$(CompleteExpression, k, 1)
                FieldAryElementCount = FieldAryElementCount + 1
                OperatorName = ""
            End If
        Next
        ' A trailing operator, as in "A+", leaves one operand fewer than the operators;
        ' VerifyExpression catches this by looking at the last character of the box.
        If VerifyExpression(FieldAry, MathOperatorAry) = False Then
            btn_Insert.Enabled = False
        Else
            btn_Insert.Enabled = True
            ' ExpressionReturn was rebuilt by VerifyExpression, and the readable form is appended
            ' after "|". For "A+B" with database names COL_A and COL_B, this gives
            ' "COL_A;+;COL_B;|A+B".
            ExpressionReturn = ExpressionReturn & "|" & _Expression_Normal
            _VerifiedText = CompleteExpression
            XtraMessageBox.Show("Expression verified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If
    End Sub

    ''' <summary>
    ''' Returns True only if every operand is a number or matches a listed caption and the text does
    ''' not end with an operator. ExpressionReturn and _Expression_Normal are cleared first either
    ''' way and are rebuilt only on success.
    ''' </summary>
    Private Function VerifyExpression(mFieldAry As Array, mMathOperatorAry As Array) As Boolean
        Dim IsExpressionVeryfied As Boolean = False
        Dim FldName As String = ""
        Dim FieldAryElementCount As Integer = 0
        ExpressionReturn = ""
        _Expression_Normal = ""
        Try
            ' Reading Length of a Nothing array throws, which ends the function with its default
            ' value of False.
            FieldAryElementCount = mFieldAry.Length
        Catch ex As Exception
            Exit Function
        End Try
        For k As Integer = 0 To mFieldAry.GetUpperBound(0)
            ' Captions are matched ignoring case and surrounding spaces; the first operand that is
            ' neither numeric nor listed stops the scan and is named in the message.
            If Not IsNumeric(mFieldAry(k)) Then
                For field_index As Integer = 0 To lstBox.Items.Count - 1
                    If CStr(mFieldAry(k)).ToUpper.Trim = lstBox.Items(field_index).ToString.ToUpper.Trim Then
                        IsExpressionVeryfied = True
                        Exit For
                    Else
                        IsExpressionVeryfied = False
                    End If
                Next
            Else
                IsExpressionVeryfied = True
            End If
            If IsExpressionVeryfied = False Then
                FldName = CStr(mFieldAry(k))
                Exit For
            End If

        Next
        If IsExpressionVeryfied = False Then
            XtraMessageBox.Show("Invalid field reference '" & FldName & "' in expression.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GoTo endVerify
        Else

            ' The last character of the text box itself is checked, not the last token.
            Dim LastExpressionCharacter As String = Mid$(txtExpression.Text, txtExpression.Text.Length, 1)
            Select Case LastExpressionCharacter
                Case "+"
                    IsExpressionVeryfied = False
                    XtraMessageBox.Show("Expression '" & txtExpression.Text & "' not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    GoTo endVerify
                Case "-"
                    IsExpressionVeryfied = False
                    XtraMessageBox.Show("Expression '" & txtExpression.Text & "' not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    GoTo endVerify
                Case "/"
                    IsExpressionVeryfied = False
                    XtraMessageBox.Show("Expression '" & txtExpression.Text & "' not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    GoTo endVerify
                Case "*"
                    IsExpressionVeryfied = False
                    XtraMessageBox.Show("Expression '" & txtExpression.Text & "' not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    GoTo endVerify
                Case Else
                    IsExpressionVeryfied = True
            End Select
        End If


        If IsExpressionVeryfied Then
            Try
                ' Operand i is written as its database name, followed by the operator at index i
                ' if there is one; the inner loop runs at most once because of Exit For. For
                ' "Qty*2" with Qty mapped to QTY, this yields "QTY;*;2;".
                For i As Integer = 0 To mFieldAry.GetUpperBound(0)
                    ExpressionReturn = ExpressionReturn & ConvertFldNameToDBFiledName(CStr(mFieldAry(i))) & ";"
                    _Expression_Normal &= mFieldAry(i)
                    For mo As Integer = i To mMathOperatorAry.GetUpperBound(0)
                        ExpressionReturn = ExpressionReturn & mMathOperatorAry(mo) & ";"
                        _Expression_Normal &= mMathOperatorAry(mo)
                        Exit For
                    Next
                Next
            Catch ex As Exception
            End Try
        End If
endVerify:
        Return IsExpressionVeryfied
    End Function
    ''' <summary>
    ''' Numbers are returned unchanged. Otherwise the first grid row whose displayed caption matches
    ''' supplies its database field name, trimmed and upper-cased; an unmatched caption returns "".
    ''' </summary>
    Private Function ConvertFldNameToDBFiledName(ByVal FldName As String) As String
        ' RepfGrd.FiledName = caption name 
        ' RepfGrd.DBFiledName  = actual database field name
        Dim ReturnFldName As String = ""
        Dim Dset As New DataSet
        Dim DTable As DataTable = Nothing
        Dim DRow As DataRow = Nothing

        Try
            If IsNumeric(FldName) = True Then
                ReturnFldName = FldName ' if number then return  as it is 
            Else
                With _Flx
                    For i As Integer = 1 To .Rows.Count - 1
                        ' The whole caption is compared case-insensitively, ignoring surrounding
                        ' spaces.
                        If .GetDataDisplay(i, RepfGrd.FiledName).Trim.ToUpper = FldName.Trim.ToUpper Then
                            ReturnFldName = .GetDataDisplay(i, RepfGrd.DBFiledName).Trim.ToUpper
                            Exit For
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            MessageBox.Show("[ConvertFldNameToDBFiledName]" & vbCrLf & ex.Message, My.Application.Info.Title & " - InitilizeGrd", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Dset.Dispose()
            DTable = Nothing
            DRow = Nothing
        End Try
        Return ReturnFldName
    End Function
    ''' <summary>
    ''' The operator buttons also record _PressedKey for the repeat check in
    ''' txtExpression_TextChanged.
    ''' </summary>
    Private Sub btn_Plus_Click(sender As Object, e As EventArgs) Handles btn_Plus.Click
        _PressedKey = "+"
        txtExpression.Text = txtExpression.Text & "+"
    End Sub

    Private Sub btn_Subtract_Click(sender As Object, e As EventArgs) Handles btn_Subtract.Click
        _PressedKey = "-"
        txtExpression.Text = txtExpression.Text & "-"
    End Sub

    Private Sub btn_Division_Click(sender As Object, e As EventArgs) Handles btn_Division.Click
        _PressedKey = "/"
        txtExpression.Text = txtExpression.Text & "/"
    End Sub

    Private Sub btn_Multy_Click(sender As Object, e As EventArgs) Handles btn_Multy.Click
        _PressedKey = "*"
        txtExpression.Text = txtExpression.Text & "*"
    End Sub
    Private Sub btn_Clear_Click(sender As Object, e As EventArgs) Handles btn_Clear.Click
        txtExpression.Text = ""
    End Sub
    Private Sub tmr_KeyPress_Tick(sender As Object, e As EventArgs) Handles tmr_KeyPress.Tick
    End Sub

    Private Sub lstBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstBox.KeyPress
        ' 13 is the Enter key code, so Enter in the list appends the selected caption just like a
        ' double-click.
        If Asc(e.KeyChar) = 13 Then
            txtExpression.Text = txtExpression.Text & lstBox.SelectedItem
        End If
    End Sub
    Private Sub txtExpression_KeyPress(sender As Object, e As KeyPressEventArgs)
        _PressedKey = e.KeyChar
    End Sub
    Private Sub txtExpression_TextChanged(sender As Object, e As EventArgs)
        Try

            If txtExpression.Text.Length > 0 Then
                ' Once the text is longer than 3 characters and the last key was not a digit, the
                ' character before the last is compared with that key. Typing "+" after "AB+"
                ' gives "AB++", whose third character is "+", so the message appears. Otherwise
                ' Verify is enabled and Insert disabled, which forces a new Verify.
                If txtExpression.Text.Length > 3 Then
                    If IsNumeric(_PressedKey) = False Then
                        If Mid$(txtExpression.Text, txtExpression.Text.Length - 1, 1) = _PressedKey Then
                            XtraMessageBox.Show("Expression not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            btn_Verify.Enabled = True
                            btn_Insert.Enabled = False
                        End If
                    End If
                ElseIf txtExpression.Text.ToUpper = "IIF" Then
                    btn_Verify.Enabled = True
                    btn_Insert.Enabled = False
                End If
            Else
                btn_Verify.Enabled = False
                btn_Insert.Enabled = False
            End If

        Catch ex As Exception

        Finally
            ' Finally runs after every branch, so Verify's enabled state depends only on whether
            ' the box has text, overriding what the branches set.
            If txtExpression.Text.Length > 0 Then
                btn_Verify.Enabled = True
            Else
                btn_Verify.Enabled = False
                btn_Insert.Enabled = False
            End If
        End Try
    End Sub
    Private Sub btn_Insert_Click(sender As Object, e As EventArgs) Handles btn_Insert.Click
        ' OK is set only when the text has not changed since the last successful Verify; otherwise
        ' the form closes without OK and ShowMeNow returns "".
        If txtExpression.Text = _VerifiedText Then Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Formulafrm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Stores 100 as the opacity to restore; the WinForms Opacity setter caps values above 1,
        ' so restoring makes the form fully opaque.
        _OpacityOriginal = 100

    End Sub


End Class
