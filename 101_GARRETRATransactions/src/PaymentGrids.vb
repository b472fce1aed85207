Imports C1.Win.C1FlexGrid

''' <summary>
''' Column set-up shared by the payment slips (PaymentVoucherForm, paymentnftc): one header row,
''' no fixed column, a column per name with its caption; the listed working columns are hidden.
''' The column names are the names the slips' memory tables use (SetDataTable, SaveDTbleBills,
''' SaveDTblePayment), so a grid row and a table row map column by column.
''' </summary>
Friend Module PaymentGrids

    Friend Sub SetGridColumns(ByVal Grd As C1FlexGrid, ByVal Names() As String, ByVal Captions() As String, ByVal Hidden() As String)
        With Grd
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Fixed = 0
            .Cols.Count = Names.Length
            For i As Integer = 0 To Names.Length - 1
                .Cols(i).Name = Names(i)
                .Cols(i).Caption = Captions(i)
                .Cols(i).Visible = Array.IndexOf(Hidden, Names(i)) < 0
            Next
        End With
    End Sub

    ''' <summary>
    ''' The digits of a slip or bill number read as one number ("PS-12A5" gives 125, no digit
    ''' gives 0).
    ''' </summary>
    Friend Function NumeralOf(ByVal Text As String) As Integer
        Dim digits As String = "0"
        For Each c As Char In If(Text, "").Trim
            If Char.IsDigit(c) Then digits &= c
        Next
        Return Integer.Parse(digits)
    End Function

End Module
