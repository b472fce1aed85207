Imports C1.Win.C1FlexGrid

''' <summary>
''' Shows the formula of an entry-pad column. The entry screens pack each template column's
''' settings into Cols(i).UserData as TrnasID|Editable|ShowSum|ColFormula|ShowInBill; the formula
''' is a ";"-separated list of field names, numbers and operators (see ComputeExpressions).
''' </summary>
Public Class EPTEngneEvx
    Inherits System.Windows.Forms.Form

    Private ReadOnly txt_Formula As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}
    Private ReadOnly btn_Close As New Button With {.Dock = DockStyle.Bottom, .Text = "&Close", .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Text = "Column Formula"
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Size = New Size(420, 180)
        KeyPreview = True
        Controls.Add(txt_Formula)
        Controls.Add(btn_Close)
        CancelButton = btn_Close
    End Sub

    ''' <summary>
    ''' The formula of column mCol written out with the grid's captions in place of field names,
    ''' e.g. "QTY;*;RATE" on columns captioned Qty and Rate gives "Qty * Rate". Empty when the
    ''' column carries no formula.
    ''' </summary>
    Public Function GetColumnFormula(ByVal flxGrd As C1FlexGrid, ByVal mCol As Integer) As String
        If mCol < 0 OrElse mCol >= flxGrd.Cols.Count OrElse flxGrd.Cols(mCol).UserData Is Nothing Then Return ""
        Dim UserData As String() = flxGrd.Cols(mCol).UserData.ToString.Split("|")
        If UserData.Length < 4 OrElse UserData(3).Trim = "" Then Return ""
        Dim Tokens As New List(Of String)
        For Each Token As String In UserData(3).Split(";")
            If Token.Trim = "" Then Continue For
            Dim FldCol As Integer = flxGrd.Cols.IndexOf(Token.Trim)
            Tokens.Add(If(FldCol >= 0, Convert.ToString(flxGrd(0, FldCol)), Token.Trim))
        Next
        Return String.Join(" ", Tokens)
    End Function

    ''' <summary>Shows the formula of column mCol of flxGrd in this box, modally.</summary>
    Public Sub ShowColumnFormula(ByVal flxGrd As C1FlexGrid, ByVal mCol As Integer)
        Dim Formula As String = GetColumnFormula(flxGrd, mCol)
        Dim Caption As String = If(mCol >= 0 AndAlso mCol < flxGrd.Cols.Count, Convert.ToString(flxGrd(0, mCol)), "")
        txt_Formula.Text = "Column : " & Caption & vbCrLf & "Formula : " & If(Formula = "", "(none)", Formula)
        ShowDialog()
    End Sub

End Class
