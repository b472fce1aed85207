' Lets the user build an arithmetic formula from the visible fields of a report-designer grid,
' checks it, and returns it to the caller. ShowMeNow is the entry point: it reads the column
' layout, fills the field list from the caller's grid, opens a Fetch on the named database and
' shows the form modally. Operator buttons, keys and list picks append to txtExpression. Verify
' splits the text into operands and operators, matches each operand against the list, and builds
' ExpressionReturn. Insert accepts the result only while the text still equals the last verified
' text. The window-procedure override dims the form while it is dragged or resized.
Imports RaldaDor.Services
Imports GARRETRA.Users.Manager
Imports MySql.Data.MySqlClient
Public Class Formulafrm


    ''' <summary>
    ''' Shows a critical message box with the location label and the error text; the catch blocks in
    ''' this form report through it.
    ''' </summary>
    Private Sub Exception(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MsgBox("An exception was encountered." & vbCrLf & _
                "Please contact the Software Vendor to inform about this exception." & vbCrLf & _
                "Sorry for the inconvenience." & vbCrLf & vbCrLf & _
                "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & _
                ErrMsg, MsgBoxStyle.Critical, My.Application.Info.Title)
    End Sub
    ''' <summary>
    ''' Set when a left button goes down on the non-client area (title bar or border), cleared on
    ''' button up or when the size/move loop ends; DefWndProc changes opacity only while it is True.
    ''' </summary>
    Private IsMovingOrResizing As Boolean

    ''' <summary>
    ''' Windows message identifiers compared against Message.Msg in DefWndProc.
    ''' </summary>
    Const WM_NCLBUTTONDOWN As Long = &HA1
    Const WM_NCLBUTTONUP As Long = &HA2
    Const WM_MOVING As Long = &H216
    Const WM_SIZE As Long = &H5
    Const WM_EXITSIZEMOVE As Long = &H232


    Private _OpacityResize As Double = 0.5
    Private _OpacityMove As Double = 0.5
    ''' <summary>
    ''' Opacity saved at the start of a drag and put back after it; Formulafrm_Resize also writes
    ''' it.
    ''' </summary>
    Private _OpacityOriginal As Double

    ''' <summary>
    ''' The check against the dimmed value stops later WM_MOVING messages from saving the dimmed
    ''' opacity as the original. Example: opacity 1.0; the first WM_MOVING saves 1.0 and sets 0.5;
    ''' later WM_MOVING messages see 0.5 and skip; after button up, the next message restores 1.0.
    ''' If OpacityMove and OpacityResize differ and both switches happen in one drag, the second
    ''' switch saves the first dimmed value as the original.
    ''' </summary>
    Protected Overrides Sub DefWndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_NCLBUTTONDOWN Then
            IsMovingOrResizing = True
        ElseIf m.Msg = WM_NCLBUTTONUP Or m.Msg = WM_EXITSIZEMOVE Then
            IsMovingOrResizing = False
        End If

        If IsMovingOrResizing Then
            If m.Msg = WM_MOVING Then
                If Me.Opacity <> _OpacityMove Then
                    _OpacityOriginal = Opacity
                    Opacity = _OpacityMove

                End If
            ElseIf m.Msg = WM_SIZE Then
                If Me.Opacity <> _OpacityResize Then
                    _OpacityOriginal = Opacity
                    Opacity = _OpacityResize

                End If
            End If
        Else
            If Not IsMovingOrResizing Then
                If Me.Opacity <> _OpacityOriginal Then
                    Opacity = _OpacityOriginal
                End If
            End If
        End If

        ' Every message still goes to the base handler, so the opacity logic adds to default
        ' handling and never replaces it.
        MyBase.DefWndProc(m)


    End Sub
    ''' <summary>
    ''' Any value is stored as given; it takes effect on the next WM_MOVING during a drag.
    ''' </summary>
    Public Property OpacityMove() As Double
        Get
            Return _OpacityMove
        End Get
        Set(ByVal value As Double)
            _OpacityMove = value
        End Set
    End Property
    ''' <summary>
    ''' Any value is stored as given; it takes effect on the next WM_SIZE during a drag.
    ''' </summary>
    Public Property OpacityResize() As Double
        Get
            Return _OpacityResize
        End Get
        Set(ByVal value As Double)
            _OpacityResize = value

        End Set
    End Property



    ''' <summary>
    ''' Each member holds a column index of the report grid, not a cell value; SetValue fills them,
    ''' and LoadListBox and the other readers use them as column numbers.
    ''' </summary>
    Public Structure RepFieldGrd
        Dim SrNo As Integer
        Dim FieldText As Integer
        Dim FieldName As Integer
        Dim ColumnText As Integer
        Dim ColWidth As Integer
        Dim ColumnNo As Integer
        Dim ShowTotal As Integer
        Dim AlignMent As Integer
        Dim ShowCol As Integer
        Dim FieldDataType As Integer
        Dim Formula As Integer
        Dim DBFormula As Integer
        Dim IsThisFormulaFld As Integer
        Dim InsertPress As Integer
    End Structure

    Private RepfGrd As RepFieldGrd
    ''' <summary>
    ''' ShowMeNow replaces this with the caller's grid, which the form reads but does not change.
    ''' </summary>
    Private _Flx As New C1.Win.C1FlexGrid.C1FlexGrid
    Private _MsgboxTitle As String
    ''' <summary>
    ''' Result returned by ShowMeNow: the semicolon-separated operands and operators, then "|", then
    ''' the plain expression.
    ''' </summary>
    Private ExpressionReturn As String
    ''' <summary>
    ''' Last operator or key recorded; txtExpression_TextChanged compares it with the character
    ''' before the newest one.
    ''' </summary>
    Private _PressedKey As String
    ''' <summary>
    ''' Grid row left out of the field list, so a formula cannot refer to the row it is written for.
    ''' </summary>
    Private _OmitRow As Integer = 0
    Private _Expression_Normal As String
    Private Services As Fetch
    ''' <summary>
    ''' Text that passed the last Verify; btn_Insert_Click compares the current text with it.
    ''' </summary>
    Private _VerifiedText As String



    ''' <summary>
    ''' Services is only created in ShowMeNow, so closing relies on the form having been opened
    ''' through it.
    ''' </summary>
    Private Sub Formulafrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Services.Dispose()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Maps +, -, /, * and C (lower-case c too, through ToUpper) to appending or clearing,
    ''' highlights the matching button, and starts the timer that restores its colour. Unlike the
    ''' button clicks, it does not set _PressedKey.
    ''' </summary>
    Private Sub Formulafrm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim MyStr As String = e.KeyChar.ToString.ToUpper
        Select Case MyStr
            Case "+"
                btn_Plus.BackColor = Color.LightSkyBlue
                txtExpression.Text = txtExpression.Text & "+"
                tmr_KeyPress.Enabled = True
            Case "-"
                btn_Subtract.BackColor = Color.LightSkyBlue
                txtExpression.Text = txtExpression.Text & "-"
                tmr_KeyPress.Enabled = True
            Case "/"
                btn_Division.BackColor = Color.LightSkyBlue
                txtExpression.Text = txtExpression.Text & "/"
                tmr_KeyPress.Enabled = True
            Case "*"
                btn_Multy.BackColor = Color.LightSkyBlue
                txtExpression.Text = txtExpression.Text & "*"
                tmr_KeyPress.Enabled = True
            Case "C"
                btn_Clear.BackColor = Color.LightSkyBlue
                txtExpression.Text = ""
                tmr_KeyPress.Enabled = True
        End Select

    End Sub


    Private Sub Formulafrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Formula WorkShop"
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        ' ShowMeNow clears the result anyway when the dialog does not end with OK.
        ExpressionReturn = ""
        Me.Close()

    End Sub
    ''' <summary>
    ''' SetValue must run before LoadListBox, because LoadListBox reads the column indexes it sets.
    ''' A prefilled formula is shown unverified, so Insert stays disabled until Verify passes.
    ''' </summary>
    Public Function ShowMeNow(ByVal Flx As C1.Win.C1FlexGrid.C1FlexGrid, ByVal OmitRow As Integer, ByVal DatabaseName As String, Optional ByVal ExistedFormula As String = "") As String
        ExpressionReturn = ""
        tmr_KeyPress.Enabled = False
        Me.KeyPreview = False
        btn_Insert.Enabled = False
        _MsgboxTitle = "Formula WorkShop"
        _OmitRow = OmitRow
        _Expression_Normal = ""
        _Flx = Flx
        If ExistedFormula.Length > 0 Then
            txtExpression.Text = ExistedFormula
        End If


        SetValue()

        LoadListBox()


        Services = New Fetch(DatabaseName)

        ' Example: after verifying "Qty*Rate" and pressing Insert, the returned string is
        ' "Qty;*;Rate;|Qty*Rate".
        If Me.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then ExpressionReturn = ""
        Return ExpressionReturn
    End Function
    ''' <summary>
    ''' Fixed column positions in the report grid; indexes 7 and 10 are not mapped here.
    ''' </summary>
    Private Sub SetValue()
        With RepfGrd
            .SrNo = 0
            .FieldText = 1
            .FieldName = 2
            .ColumnText = 3
            .ColWidth = 4
            .Formula = 5
            .ShowTotal = 6
            .AlignMent = 8
            .ShowCol = 9
            .ColumnNo = 11
            .FieldDataType = 12
            .DBFormula = 13
            .IsThisFormulaFld = 14
            .InsertPress = 15      'A patch for column Insert. Insert column position within Grid cannot be fixed. sometimes it will be place before Sr. no Column.
        End With
    End Sub
    ''' <summary>
    ''' A row is listed only if its data-type cell is non-empty and its show-column check box is
    ''' checked; row 0 is the header and is skipped.
    ''' </summary>
    Private Sub LoadListBox()
        Try
            With _Flx
                For loopX As Integer = 1 To .Rows.Count - 1
                    If loopX <> _OmitRow Then
                        If .Item(loopX, RepfGrd.FieldDataType) <> "" Then
                            If .GetCellCheck(loopX, RepfGrd.ShowCol) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                                If _OmitRow <> loopX Then
                                    lstBox.Items.Add(.Item(loopX, RepfGrd.FieldText))
                                End If
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            Exception(ex.Message, "LoadListBox # FormulaWorkShop")
        End Try
    End Sub

    Private Sub lstBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstBox.DoubleClick
        txtExpression.Text = txtExpression.Text & lstBox.SelectedItem
    End Sub
    ''' <summary>
    ''' Splits on "{" and ",", removes "}", and joins the pieces with "#". Example: "IIF{a,b,c}"
    ''' gives "a#b#c#". The part before the first "{" must be exactly IIF (any case); otherwise it
    ''' shows a message and returns "".
    ''' </summary>
    Private Function ReadIIFExpression(ByVal IIFExpression As String) As String
        Dim retstr As String = ""
        Dim ExSplit() As String = IIFExpression.Split("{")
        Dim StrSplit() As String
        Dim TxtStr As String = ""
        If ExSplit(0).ToUpper = "IIF" Then
            For Mains As Integer = 1 To ExSplit.Length - 1
                StrSplit = ExSplit(Mains).Split(",")
                For Subs As Integer = 0 To StrSplit.Length - 1
                    TxtStr = StrSplit(Subs).Replace("}", "")
                    retstr = retstr & TxtStr & "#"
                Next
            Next
        Else
            MessageBox.Show("There is no IIF")
        End If
        Return retstr
    End Function
    ''' <summary>
    ''' Empty text is accepted as " | " so a formula can be cleared. Text starting with "IIF{" (any
    ''' case) is accepted without field checks; commas become semicolons in the first half. Example:
    ''' "IIF{a,b}" gives "IIF{a;b}|IIF{a,b}".
    ''' </summary>
    Private Sub btn_Verify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Verify.Click
        Dim MyString As String = txtExpression.Text
        Dim CntrVar As Integer = 0
        Dim FieldNameStr As String = ""
        Dim SplitFieldName() As String = Nothing
        Dim SplitMathOper() As String = Nothing
        If MyString.Length = 0 Then
            btn_Insert.Enabled = True
            ExpressionReturn = " | "
            _VerifiedText = MyString
            Return

        End If

        If Mid(MyString, 1, 4).ToUpper = "IIF{" Then
            btn_Insert.Enabled = True
            ExpressionReturn = MyString.Replace(",", ";") & "|" & MyString
            _VerifiedText = MyString
            Return
        End If


        ' Walks the text one character at a time. Each operator closes the current operand, so
        ' "Qty*Rate" gives operands Qty and Rate and operator *. Spaces stay inside operand names
        ' and are trimmed when matched. An operator in first place or right after another operator
        ' is rejected, so "-5" and "Qty**Rate" both fail here.
        For loopX As Integer = 1 To MyString.Length
            If Mid(MyString, loopX, 1).Trim <> "+" And Mid(MyString, loopX, 1).Trim <> "-" And _
                Mid(MyString, loopX, 1).Trim <> "/" And Mid(MyString, loopX, 1).Trim <> "*" Then
                FieldNameStr = FieldNameStr & Mid(MyString, loopX, 1)
                ReDim Preserve SplitFieldName(CntrVar)
                SplitFieldName(CntrVar) = FieldNameStr
            Else
                If loopX = 1 OrElse FieldNameStr = "" Then
                    MsgBox("Expression not valid.", MsgBoxStyle.Critical, _MsgboxTitle)
                    Return
                End If
                ReDim Preserve SplitMathOper(CntrVar)
                SplitMathOper(CntrVar) = Mid(MyString, loopX, 1)
                CntrVar = CntrVar + 1
                FieldNameStr = ""
            End If

        Next

        ' A trailing operator passes the split, so VerifyExpression checks the last character
        ' itself.
        If VerifyExpression(SplitFieldName, SplitMathOper) = False Then
            btn_Insert.Enabled = False

            Return
        Else
            btn_Insert.Enabled = True
            ' VerifyExpression has just rebuilt ExpressionReturn as the semicolon form; this adds
            ' the plain form after "|".
            ExpressionReturn = ExpressionReturn & "|" & _Expression_Normal
            _VerifiedText = MyString
            MsgBox("Expression has verified.", MsgBoxStyle.Information, _MsgboxTitle)
        End If


    End Sub

    ''' <summary>
    ''' Resets both result strings first, so a failed check leaves them empty.
    ''' </summary>
    Private Function VerifyExpression(ByVal mFieldAry As Array, ByVal mMathOperatorAry As Array) As Boolean
        Dim IsFieldExists As Boolean = False
        Dim InvalidFldStr As String = ""
        Dim UpperBnd As Integer = 0
        ExpressionReturn = ""
        _Expression_Normal = ""

        ' A Nothing operand array raises on Length and counts as a silent failure, with no
        ' message.
        Try
            UpperBnd = mFieldAry.Length
        Catch ex As Exception
            Return False
        End Try
        ' Numeric operands pass at once; other operands must match a list item, trimmed and
        ' compared case-insensitively. The loop stops at the first operand that does not match,
        ' and that operand is reported.
        For loopX As Integer = 0 To mFieldAry.GetUpperBound(0)
            If IsNumeric(mFieldAry(loopX)) = False Then
                For lstcount As Integer = 0 To lstBox.Items.Count - 1
                    If CStr(mFieldAry(loopX)).ToUpper.Trim = lstBox.Items(lstcount).ToString.ToUpper.Trim Then
                        IsFieldExists = True

                        Exit For
                    Else : IsFieldExists = False
                    End If
                Next
            Else
                IsFieldExists = True
            End If

            If IsFieldExists = False Then
                InvalidFldStr = CStr(mFieldAry(loopX))
                Exit For
            End If
        Next

        If IsFieldExists = False Then
            MsgBox("Invalid field reference '" & InvalidFldStr & "' in expression.", MsgBoxStyle.Critical, _MsgboxTitle)
        Else
            ' Rejects text ending in an operator. Example: "Qty*" splits into operand Qty and
            ' operator *, passes the field check, and fails here.
            Select Case Mid(txtExpression.Text, txtExpression.Text.Length, 1)
                Case "+"
                    IsFieldExists = False
                    MsgBox("Expression '" & txtExpression.Text & "' not valid ", MsgBoxStyle.Critical, _MsgboxTitle)
                Case "-"
                    IsFieldExists = False
                    MsgBox("Expression '" & txtExpression.Text & "' not valid ", MsgBoxStyle.Critical, _MsgboxTitle)
                Case "/"
                    IsFieldExists = False
                    MsgBox("Expression '" & txtExpression.Text & "' not valid ", MsgBoxStyle.Critical, _MsgboxTitle)
                Case "*"
                    IsFieldExists = False
                    MsgBox("Expression '" & txtExpression.Text & "' not valid ", MsgBoxStyle.Critical, _MsgboxTitle)
                Case Else
                    IsFieldExists = True
            End Select

        End If
        If IsFieldExists = True Then
            Try

                ' Interleaves each operand with the operator of the same index. The inner loop
                ' runs at most once because of Exit For. For the last operand it runs not at all,
                ' since a valid expression has one operator fewer than operands.
                For loopX As Integer = 0 To mFieldAry.GetUpperBound(0)
                    ExpressionReturn = ExpressionReturn & mFieldAry(loopX) & ";"
                    _Expression_Normal = _Expression_Normal & mFieldAry(loopX)
                    For loopY As Integer = loopX To mMathOperatorAry.GetUpperBound(0)
                        ExpressionReturn = ExpressionReturn & mMathOperatorAry(loopY) & ";"
                        _Expression_Normal = _Expression_Normal & mMathOperatorAry(loopY)
                        Exit For
                    Next
                Next

            Catch ex As Exception

            End Try
        End If
        Return IsFieldExists

    End Function

    ''' <summary>
    ''' Numbers pass through unchanged. Names are looked up in the "btrans" schema of the connected
    ''' database: the first row whose FieldDesc, minus its last character, trimmed and upper-cased,
    ''' equals the name gives its ColName. Example: FieldDesc "Rate:" matches "rate". It returns ""
    ''' when nothing matches or on error.
    ''' </summary>
    Private Function ConvertFldNameToDBFiledName(ByVal FldName As String) As String
        Dim RetStr As String = ""
        Dim ImportSets As New DataSet
        Dim Table As DataTable = Nothing
        Dim RowData As DataRow = Nothing
        Try
            If IsNumeric(FldName) = True Then
                RetStr = FldName
            Else
                ImportSets = Services.GetSchema("btrans", Services.GetConnectedDatabaseName, Nothing)
                For Each Table In ImportSets.Tables
                    For Each RowData In Table.Rows
                        If Mid(RowData("FieldDesc").ToString.ToUpper, 1, RowData("FieldDesc").ToString.Length - 1).Trim = FldName.Trim.ToUpper Then
                            RetStr = RowData("ColName")
                            Exit For
                        End If
                    Next
                    ' Leaves the table loop once the inner loop has found a match.
                    If RetStr.Length > 0 Then Exit For
                Next

            End If

        Catch ex As Exception
            Exception(ex.Message, "ConvertFldNameToDBFiledName")
        Finally
            ImportSets.Dispose()
            Table = Nothing
            RowData = Nothing
        End Try
        Return RetStr
    End Function

    ''' <summary>
    ''' Records the operator so txtExpression_TextChanged can detect it being entered twice in a
    ''' row.
    ''' </summary>
    Private Sub btn_Plus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Plus.Click
        _PressedKey = "+"
        txtExpression.Text = txtExpression.Text & "+"
    End Sub

    Private Sub btn_Subtract_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Subtract.Click
        _PressedKey = "-"
        txtExpression.Text = txtExpression.Text & "-"
    End Sub

    Private Sub btn_Division_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Division.Click
        _PressedKey = "/"
        txtExpression.Text = txtExpression.Text & "/"
    End Sub

    Private Sub btn_Multy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Multy.Click
        _PressedKey = "*"
        txtExpression.Text = txtExpression.Text & "*"
    End Sub

    Private Sub btn_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Clear.Click
        txtExpression.Clear()
    End Sub

    ''' <summary>
    ''' Runs once per highlight: restores all operator buttons to the form colour and stops itself.
    ''' </summary>
    Private Sub tmr_KeyPress_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_KeyPress.Tick
        btn_Plus.BackColor = Me.BackColor
        btn_Multy.BackColor = Me.BackColor
        btn_Division.BackColor = Me.BackColor
        btn_Subtract.BackColor = Me.BackColor
        btn_Clear.BackColor = Me.BackColor
        tmr_KeyPress.Enabled = False
    End Sub

    ''' <summary>
    ''' Enter (character code 13) appends the selected field, the same as a double-click.
    ''' </summary>
    Private Sub lstBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstBox.KeyPress
        Select Case Asc(e.KeyChar)
            Case 13
                txtExpression.Text = txtExpression.Text & lstBox.SelectedItem
        End Select
    End Sub
    Private Sub txtExpression_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        _PressedKey = e.KeyChar
    End Sub

    ''' <summary>
    ''' For text longer than three characters, a non-numeric key that matches the character before
    ''' it shows an invalid message. Example: typing + after "Qty+" gives "Qty++". Otherwise Verify
    ''' is enabled and Insert disabled, so an edited text must be verified again. The Finally block
    ''' always resets Verify by whether the text is empty.
    ''' </summary>
    Private Sub txtExpression_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If txtExpression.Text.Length > 0 Then
                If txtExpression.Text.Length > 3 Then
                    If IsNumeric(_PressedKey) = False Then
                        If Mid(txtExpression.Text, txtExpression.Text.Length - 1, 1) = _PressedKey Then
                            MsgBox("Expression not valid.", MsgBoxStyle.Critical, _MsgboxTitle)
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
            Return
        Finally
            If txtExpression.Text.Length > 0 Then
                btn_Verify.Enabled = True
            Else
                btn_Verify.Enabled = False
                btn_Insert.Enabled = False
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets OK only when the text is unchanged since the last successful Verify; otherwise the form
    ''' closes without OK and ShowMeNow returns "".
    ''' </summary>
    Private Sub btn_Insert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Insert.Click
        If txtExpression.Text = _VerifiedText Then Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub

    Private Sub Formulafrm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Sets the value DefWndProc restores once a move or resize ends; every resize writes it
        ' again.
        _OpacityOriginal = 100
    End Sub
End Class
