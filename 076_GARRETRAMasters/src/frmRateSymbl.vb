''' <summary>
''' Rate symbols, Tools > Rate Symbols: the shop's price code, one symbol for each digit 0 to 9,
''' kept as the ten characters of the RATE_SYMBOL parameter in the common database
''' (defaultsas.sysparam), which comfunc.GetRateSymbolString reads to write a rate on barcodes and
''' prints. The ten symbols are saved together: each must be one character and no two alike, or
''' all are left empty, which removes the code so rates print as digits.
''' </summary>
Public Class frmRateSymbl
    Inherits MasterGridBase

    Private Const ParName As String = "RATE_SYMBOL"

    Public Sub New()
        BTN_DELETE.Visible = False
        GRID.AllowUserToAddRows = False
        Size = New Size(320, 400)
    End Sub

    Public Sub xShow(ByVal parant As Form)
        If Connect(Nothing) Then ShowChild(parant, "Rate Symbols")
    End Sub

    Protected Overrides Function LoadTable() As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("digit", GetType(String)).ReadOnly = True
        dt.Columns.Add("symbol", GetType(String)).MaxLength = 1
        Dim symbols As String = ("" & Scalar("select parvalue from sysparam where (parname=@p0);", ParName)).Trim
        For d As Integer = 0 To 9
            dt.Rows.Add(d.ToString, If(symbols.Length = 10, symbols.Substring(d, 1), ""))
        Next
        dt.AcceptChanges()
        Return dt
    End Function

    Protected Overrides Sub SetColumns()
        GRID.Columns("digit").HeaderText = "Digit"
        GRID.Columns("symbol").HeaderText = "Symbol"
    End Sub

    ''' <summary>The ten symbols are written together by SaveAll.</summary>
    Protected Overrides Function SaveRow(ByVal row As DataRow) As Boolean
        Return True
    End Function

    Protected Overrides Function SaveAll() As Boolean
        GRID.EndEdit()
        If BindingContext IsNot Nothing Then BindingContext(DTBL).EndCurrentEdit()
        Dim symbols As String = ""
        For Each r As DataRow In DTBL.Rows
            Dim s As String = ("" & r("symbol").ToString).Trim
            If s.Length > 1 Then Return Refuse("Digit " & r("digit").ToString & ": one character only.")
            If s.Length = 1 AndAlso symbols.Contains(s) Then Return Refuse("Symbol [" & s & "] is given to two digits.")
            symbols &= s
        Next
        If symbols.Length <> 0 AndAlso symbols.Length <> 10 Then Return Refuse("Give a symbol for every digit, or none.")
        If symbols.Length = 0 Then
            Exec("delete from sysparam where (parname=@p0);", ParName)
        ElseIf Exec("update sysparam set parvalue=@p1 where (parname=@p0);", ParName, symbols) = 0 AndAlso
               CInt(Scalar("select count(*) from sysparam where (parname=@p0);", ParName)) = 0 Then
            Exec("insert into sysparam (parname,parvalue,pardesc) values (@p0,@p1,'RATE SYMBOLS');", ParName, symbols)
        End If
        DTBL.AcceptChanges()
        LBL_MSG.Text = "Saved."
        Return True
    End Function
End Class
