' A modal dialog edits a list of colour sub-entries for one item and returns them as a single
' delimited string. Each entry holds a colour, its id, a piece count and a quantity. The caller
' passes the existing string to the constructor, then calls xShow with a parent form and an open
' MySQL connection. xShow sets up the grid through SetCtrls, then fills it with either one blank
' row or the parsed string, and shows it modally. AfterEdit validates each edit and moves the
' cursor, and CalculateTotal refreshes the totals. OK writes the rows back into _RETURN, while
' Cancel or Escape leaves the string as it was passed in.
Option Explicit On
Option Infer Off

Public Class xtraItemSub
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable Declaration"
    ''' <summary>
    ''' Holds the incoming string, replaced on OK when at least one row qualifies. Rows are joined
    ''' by "|", and each row is "colour;colourId;pcs;qty", e.g. "Red;5;2;10.5|Blue;7;1;3".
    ''' </summary>
    Private _RETURN As String = ""
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _COMN As GARRETRA.Common.comfunc
#End Region


#Region "Structure Declaration"
    ''' <summary>
    ''' Grid column indexes, assigned 0 to 3 in SetCtrls; until then every field is 0.
    ''' </summary>
    Public Structure fCol
        Dim COLOR As Integer
        Dim COLOR_ID As Integer
        Dim PPCS As Integer
        Dim PQTY As Integer
    End Structure
#End Region


#Region "Variable Declaration"
    Dim _fCol As fCol
#End Region

#Region "Property"
    Public ReadOnly Property GetTotalPcs() As Integer
        Get
            Return Val(TXT_TOT_PCS.Text)
        End Get
    End Property

    ''' <summary>
    ''' Val returns a Double that is implicitly converted to Integer on return, so a total of
    ''' "12.600" comes back as 13.
    ''' </summary>
    Public ReadOnly Property GetTotalQty() As Integer
        Get
            Return Val(TXT_TOT_QTY.Text)
        End Get
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Only stores the string; the grid is not built until xShow.
    ''' </summary>
    Public Sub New(ByVal itemSubString As String)
        MyBase.New()
        InitializeComponent()
        _COMN = New GARRETRA.Common.comfunc()
        _RETURN = itemSubString
    End Sub

    ''' <summary>
    ''' If SetCtrls fails, the dialog is never shown and the input string is returned unchanged.
    ''' </summary>
    Public Function xShow(ByVal parant As Form, ByVal item As String, ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection) As String
        Text = "Sub-Items of " + item
        _CONN = mysqlConn
        If SetCtrls() Then
            ' A blank or whitespace-only string starts the grid with one empty row.
            If _RETURN.Trim.Length = 0 Then
                InsertNewRow()
            Else
                LoadItemSubEntries()
            End If
            Me.ShowDialog(parant)
        End If
        Return _RETURN
    End Function
#End Region

#Region "Private Methods"

    Private Sub LoadItemSubEntries()
        Dim ary, row As String()
        Dim irow As Integer

        Try
            ' Each "|" segment needs at least four ";" fields. A shorter one throws, and the catch
            ' below keeps the rows already added.
            ary = _RETURN.Split("|"c)

            With FLX_SITMS
                ' Count 1 leaves only the fixed header row.
                .Rows.Count = 1
                .BeginUpdate()

                For i As Integer = 0 To ary.Length - 1
                    row = ary(i).Split(";"c)
                    irow = .Rows.Add().Index
                    .Item(irow, _fCol.COLOR) = row(0)
                    .Item(irow, _fCol.COLOR_ID) = row(1)
                    .Item(irow, _fCol.PPCS) = row(2)
                    .Item(irow, _fCol.PQTY) = row(3)
                Next

                .EndUpdate()
                .Row = 1
                .Col = _fCol.COLOR
            End With
            CalculateTotal()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadItemSubEntries]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ary = Nothing
            row = Nothing
        End Try
    End Sub

    Private Function SetCtrls() As Boolean
        Dim res As Boolean = False
        Dim irow As Integer = 0


        Try
            With _fCol
                .COLOR = 0
                .COLOR_ID = 1
                .PPCS = 2
                .PQTY = 3
            End With

            With FLX_SITMS
                ' One fixed header row, no fixed columns, and four columns matching the fCol
                ' indexes.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 4
                .Cols.Fixed = 0
                .Cols(_fCol.COLOR).Caption = "COLOUR"
                .Cols(_fCol.COLOR_ID).Caption = "COLOR_ID"
                .Cols(_fCol.PPCS).Caption = "PCS"
                .Cols(_fCol.PQTY).Caption = "QTY"
                .Cols(_fCol.COLOR).Width = 100
                .Cols(_fCol.PPCS).Width = 70
                .Cols(_fCol.PQTY).Width = 80

                .Cols(_fCol.PPCS).DataType = GetType(Integer)
                .Cols(_fCol.PPCS).Format = "0"
                .Cols(_fCol.PQTY).DataType = GetType(Double)
                .Cols(_fCol.PQTY).Format = "0.000"

                .Cols(_fCol.COLOR_ID).Visible = False
                ' The pipe-separated colour names from GetColours become a drop-down list for the
                ' colour cells.
                .Cols(_fCol.COLOR).StyleNew.ComboList = GetColours()
                ' irow is reused as a width accumulator over the visible columns other than
                ' colour. With COLOR_ID hidden that is 70 + 80 = 150, so a 400-wide grid gives the
                ' colour column 400 - 150 - 20 = 230.
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If i <> _fCol.COLOR Then
                            irow += .Cols(i).Width
                        End If
                    End If
                Next
                .Cols(_fCol.COLOR).Width = (FLX_SITMS.Width - irow) - 20
            End With
            ' Aligns the totals boxes under the PCS and QTY columns, so this must follow the width
            ' settings above.
            TXT_TOT_PCS.Left = FLX_SITMS.Cols(_fCol.PPCS).Left
            TXT_TOT_PCS.Width = FLX_SITMS.Cols(_fCol.PPCS).Width
            TXT_TOT_QTY.Left = FLX_SITMS.Cols(_fCol.PQTY).Left
            TXT_TOT_QTY.Width = FLX_SITMS.Cols(_fCol.PQTY).Width

            'Last Line
            res = True

        Catch ex As Exception
            res = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return res
    End Function

    Private Function GetColours() As String
        Dim res As String = ""
        Dim sql As String = ""
        Dim dt As New DataTable()


        Try
            sql = "select color from colormst order by color;"

            ' Every name is followed by "|", e.g. "Blue|Red|". On failure the list is empty.
            dt = _COMN.GetData(sql, _CONN, False)
            For Each dr As DataRow In dt.Rows
                res &= dr.Item("color") & "|"
            Next

        Catch ex As Exception
            res = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetColours]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
        End Try
        Return res
    End Function
#End Region

    Private Sub xtraItemSub_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Releases the helper used for colour lookups once the dialog closes.
        _COMN = Nothing
    End Sub
    Private Sub xtraItemSub_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Only a bare Escape with no modifier acts as Cancel.
        If Not e.Shift And Not e.Control And Not e.Alt And e.KeyCode = Keys.Escape Then
            BTN_CANCEL.PerformClick()
        End If
    End Sub

#Region "Ctrl Methods"

    Private Sub BTN_CANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CANCEL.Click
        Me.Close()
    End Sub

    Private Sub SetData()
        Dim res As String = ""

        Try
            With FLX_SITMS
                ' Rows whose quantity is zero or non-numeric are skipped, which drops untouched
                ' new rows and cleared duplicates. Pieces and quantity go through
                ' Val(...).ToString, so "10.500" is written as "10.5".
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, _fCol.PQTY)) > 0 Then
                        res += .GetDataDisplay(i, _fCol.COLOR) + ";" + _
                               .GetDataDisplay(i, _fCol.COLOR_ID) + ";" + _
                               Val(.GetDataDisplay(i, _fCol.PPCS)).ToString + ";" + _
                               Val(.GetDataDisplay(i, _fCol.PQTY)).ToString + "|"
                    End If
                Next
            End With
            ' When no row qualifies, _RETURN keeps its previous value and the dialog still closes.
            If res.Contains("|") Then
                'Remove last row delimiter
                _RETURN = Mid(res, 1, res.Length - 1)
            End If
            Me.Close()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub BTN_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
        SetData()
    End Sub

    ''' <summary>
    ''' New rows start at 1 piece and 0 quantity. The zero keeps them out of the totals and the
    ''' output until a quantity is entered.
    ''' </summary>
    Private Sub InsertNewRow()
        Dim irow As Integer = 0

        Try
            With FLX_SITMS
                irow = .Rows.Add().Index
                .Item(irow, _fCol.PPCS) = 1
                .Item(irow, _fCol.PQTY) = 0
                .Row = irow
                .Col = _fCol.COLOR
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[InsertNewRow]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub FLX_SITMS_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_SITMS.AfterEdit
        With FLX_SITMS
            ' For a new colour, its id is looked up and the cursor moves to PCS. A duplicate
            ' zeroes the id, pieces and quantity, so that row drops out of the totals and out of
            ' SetData.
            Select Case e.Col
                Case _fCol.COLOR
                    If Not CheckDuplicateColor(e.Row) Then
                        .Item(e.Row, _fCol.COLOR_ID) = _COMN.GetColourID(.GetDataDisplay(e.Row, e.Col), _CONN)
                        .Col = _fCol.PPCS
                    Else
                        .Item(e.Row, _fCol.COLOR_ID) = 0
                        .Item(e.Row, _fCol.PPCS) = 0
                        .Item(e.Row, _fCol.PQTY) = 0
                    End If

                Case _fCol.PPCS
                    If Val(.GetDataDisplay(e.Row, e.Col)) > 0 Then
                        .Col = _fCol.PQTY
                    Else
                        ' Only a message is shown; the value stays and the cursor does not move.
                        DevExpress.XtraEditors.XtraMessageBox.Show("Invalid Piece.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                Case _fCol.PQTY
                    If Val(.GetDataDisplay(e.Row, e.Col)) > 0 Then
                        ' A positive quantity on the last row appends another row, so the grid
                        ' grows as rows are completed. Otherwise the cursor goes to the next row's
                        ' colour.
                        If e.Row = .Rows.Count - 1 Then
                            InsertNewRow()
                        Else
                            .Row = e.Row + 1
                            .Col = _fCol.COLOR
                        End If
                    Else
                        DevExpress.XtraEditors.XtraMessageBox.Show("Invalid Quantity.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

            End Select
            CalculateTotal()
        End With
    End Sub

    ''' <summary>
    ''' The comparison ignores case and surrounding spaces, so " red" matches "Red". It stops at the
    ''' first match and shows one message.
    ''' </summary>
    Private Function CheckDuplicateColor(ByVal irow As Integer) As Boolean
        Dim res As Boolean = False
        Dim color As String = ""

        Try
            With FLX_SITMS
                color = .GetDataDisplay(irow, _fCol.COLOR).Trim.ToUpper()
                For i As Integer = 1 To .Rows.Count - 1
                    If i <> irow Then
                        If .GetDataDisplay(i, _fCol.COLOR).Trim.ToUpper = color Then
                            res = True
                            DevExpress.XtraEditors.XtraMessageBox.Show("Colour already selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CheckDuplicateColor]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Only rows with a positive quantity add to both totals. For example, pieces on a row with
    ''' quantity 0 are not counted.
    ''' </summary>
    Private Sub CalculateTotal()
        Dim pcs As Integer = 0
        Dim qty As Double = 0D

        Try
            With FLX_SITMS
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(i, _fCol.PQTY)) > 0 Then
                        pcs += Val(.GetDataDisplay(i, _fCol.PPCS))
                        qty += Val(.GetDataDisplay(i, _fCol.PQTY))
                    End If
                Next
            End With
            TXT_TOT_PCS.Text = pcs.ToString("0")
            TXT_TOT_QTY.Text = qty.ToString("0.000")

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CalculateTotal]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


#End Region

    ''' <summary>
    ''' The hidden id column is set only from the lookup, so editing it is cancelled and the cursor
    ''' moves to PCS.
    ''' </summary>
    Private Sub FLX_SITMS_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_SITMS.BeforeEdit
        If e.Col = _fCol.COLOR_ID Then
            e.Cancel = True
            FLX_SITMS.Col = _fCol.PPCS
        End If
    End Sub

End Class
