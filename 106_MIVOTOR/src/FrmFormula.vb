' A grid of named amounts for one module type is loaded from ALSettings, lets the user type
' single-letter formulas per row, evaluates them on cell validation and writes the formulas back.
' LoadData must be called after cModCode and nGrossAmt are set, because the query and the fixed
' first row read them. Each row gets a letter alias, starting at A for the GrossAmt row, and
' formulas refer to rows by that letter. Save writes every row's formula; Cancel either saves or
' closes.
Option Explicit On
Public Class FrmFormula
  
    Public cModCode As String
    Public nEntryId As Integer
    Public nGrossAmt As Double
    Private nRowIndex As Integer = 1
    ''' <summary>
    ''' Alias counter, pre-incremented before use, so 64 yields Chr(65), "A", for the first row.
    ''' </summary>
    Private nAlias As Integer = 64
    Private bSave As Boolean = False
    Private strSelect As String
    Private dRow As DataRow
    Private dtFormula As New DataTable

    Private Sub FrmFormula_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DelegateEventHandlers()
        ' Row 0 is the GrossAmt row from FillDummyRow, whose amount is given rather than computed.
        DataGridView1.Item("Formula", 0).ReadOnly = True
        DataGridView1.Item("Formula", DataGridView1.RowCount - 1).ReadOnly = True
    End Sub

    Private Sub DelegateEventHandlers()
        AddHandler DataGridView1.CellValidating, New DataGridViewCellValidatingEventHandler(AddressOf Me.Grid_CellValidating)
        AddHandler oSave.Click, AddressOf oSave_Click
        AddHandler oCancel.Click, AddressOf oCancel_Click
    End Sub


    Public Sub LoadData(ByVal oGrid As SLGrid)
        strSelect = " Select * From ALSettings  Where ModType = " + V2C(cModCode) + " order by EntryId "
        Dim oCur As sqlCursor = odDatabase.SqlCursor(strSelect)

        DataGridView1.Rows.Clear()
        ' Reset so that each reload restarts the aliases at A.
        nAlias = 64
        FillDummyRow()
        While Not oCur.Eof
            DataGridView1.Rows.Add(1)
            nRowIndex += 1 : nAlias += 1
            ' The grid is one row ahead of the cursor table because of the GrossAmt row, so grid
            ' row 1 reads table row 0.
            DataGridView1.Item("EntryId", nRowIndex).Value = oCur.dt.Rows(nRowIndex - 1).Item("EntryId")
            DataGridView1.Item("Aliaas", nRowIndex).Value = Chr(nAlias)
            DataGridView1.Item("Caption", nRowIndex).Value = oCur.dt.Rows(nRowIndex - 1).Item("Caption")
            DataGridView1.Item("Sign", nRowIndex).Value = oCur.dt.Rows(nRowIndex - 1).Item("ALSign")
            DataGridView1.Item("Formula", nRowIndex).Value = oCur.dt.Rows(nRowIndex - 1).Item("Formula")
            oCur.MoveNext()
        End While
        oCur.Close()
    End Sub

    Private Sub FillDummyRow()
        DataGridView1.Rows.Add(1)
        nRowIndex = 0 : nAlias += 1
        DataGridView1.Item("EntryId", nRowIndex).Value = 0
        DataGridView1.Item("Aliaas", nRowIndex).Value = Chr(nAlias)
        DataGridView1.Item("Caption", nRowIndex).Value = "GrossAmt"
        DataGridView1.Item("Sign", nRowIndex).Value = "Sign"
        DataGridView1.Item("Formula", nRowIndex).Value = ""
        DataGridView1.Item("Amount", nRowIndex).Value = nGrossAmt
    End Sub

    Private Sub Grid_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs)
        Dim cFormula As String = ""
        ' Only the Formula column is evaluated, and never on row 0.
        If e.ColumnIndex = DataGridView1.Columns.IndexOf(DataGridView1.Columns("Formula")) And e.RowIndex <> 0 Then
            ' FormattedValue is the text still being edited, upper-cased with spaces removed so
            ' that it matches the aliases; an empty formula gives 0.
            cFormula = UCase(Alltrim(e.FormattedValue)).Replace(" ", "")
            DataGridView1.Item("Amount", e.RowIndex).Value = IIf(cFormula <> "", GetAmountByFormula(cFormula), 0)
        End If
    End Sub

    ''' <summary>
    ''' Evaluates strictly left to right with no precedence, one character per operand. With A=100,
    ''' B=20, C=2, "A+B*C" gives 100, then 120, then 240. A trailing operator ends the loop, and a
    ''' bare letter replaces the running total.
    ''' </summary>
    Private Function GetAmountByFormula(ByVal Formula As String) As Double
        Dim n As Integer
        Dim nAmount As Double = 0
        Dim nOprand As Double = 0

        For n = 0 To Formula.Length - 1
            If Formula(n) = "+" Or Formula(n) = "-" Or Formula(n) = "*" Or Formula(n) = "/" Then
                If n + 1 >= Formula.Length Then Exit For
                nOprand = GetOprandValue(Formula(n + 1))
                nAmount = GetResult(nAmount, nOprand, Formula(n))
                ' Skips the operand just consumed.
                n = n + 1
            Else
                nAmount = GetOprandValue(Formula(n))
            End If
        Next
        Return nAmount
    End Function

    Private Function GetResult(Oprnd1 As Double, Oprnd2 As Double, cOperator As String) As Double
        Select Case cOperator
            Case "+"
                Return Oprnd1 + Oprnd2
            Case "-"
                Return Oprnd1 - Oprnd2
            Case "*"
                Return Oprnd1 * Oprnd2
            Case "/"
                Return Oprnd1 / Oprnd2
        End Select
    End Function

    ''' <summary>
    ''' Looks up the first row whose alias equals the character. If none matches, including a digit
    ''' typed as a literal, the function returns 0, and an empty Amount counts as 0.
    ''' </summary>
    Private Function GetOprandValue(ByVal Oprand As String) As Double
        Dim n As Integer = 0
        For n = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Item("Aliaas", n).Value = Oprand Then
                Return IsNull(DataGridView1.Item("Amount", n).Value, 0)
            End If
        Next
    End Function

    Private Sub oSave_Click(sender As Object, e As EventArgs)
        bSave = True
        SaveData()
    End Sub

    Private Sub oCancel_Click(sender As Object, e As EventArgs)
        Call IsChangesSaved()
    End Sub

    Private Sub FrmFormula_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub SaveData()
        Dim i As Integer
        Dim cFormula As String
        Dim cCaption As String
        Try
            For i = 0 To DataGridView1.Rows.Count - 1
                cFormula = IsNull(DataGridView1.Item("Formula", i).Value, "")
                cCaption = DataGridView1.Item("Caption", i).Value
                ' Rows are matched by ModType and Caption, and every grid row is written, the
                ' GrossAmt row included.
                strSelect = " Update AlSettings  Set Formula = " + UCase(V2C(cFormula)).Replace(" ", "") + " Where ModType = " + V2C(cModCode) + " And Caption = " + V2C(cCaption)
                DatabaseExecute(odDatabase, strSelect)
            Next
            MsgBox("Formula Saved Sucessfully", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
            ' The form closes only after every update succeeds. After an exception it stays open
            ' with bSave cleared.
            Close()
        Catch ex As Exception
            bSave = False
            MsgBox(ex.ToString, MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
        End Try
    End Sub

    ''' <summary>
    ''' If a save has already succeeded, the form simply closes. Otherwise OK saves, and SaveData
    ''' closes the form on success, while Cancel closes without saving.
    ''' </summary>
    Private Sub IsChangesSaved()
        If Not bSave Then
            If MsgBox("Do You Want to Save the Current Changes", MessageBoxButtons.OKCancel, "Saving Confirmation", MessageBoxIcon.Asterisk) = MsgBoxResult.Ok Then
                SaveData()
            Else
                Close()
            End If
        Else
            Close()
        End If
    End Sub
End Class
