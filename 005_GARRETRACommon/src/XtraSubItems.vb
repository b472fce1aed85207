' Presents a modal grid where the user lists design names with piece counts for one item, and
' hands the result back to the caller as a total and a packed string. XShowMe sets up the grid,
' fills it from an existing "design,pcs;" string, shows the dialog, then returns totPiecs and
' writes totDesignString back through its ByRef argument. Edit events move the cursor from design
' to pieces to the next row, checking each design against the item_sub_entry table and against the
' other rows. Saving recomputes both shared fields, and closing disposes the connection that the
' constructor opened and every design check reuses.
Imports C1.Win.C1FlexGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Public Class XtraSubItems
    Dim mysqlConn As MySqlConnection
    Dim services As Fetch
    Dim commn As comfunc
    ''' <summary>
    ''' Designs stored under this item code are left out of the database duplicate check, so an item
    ''' can keep its own designs when it is edited again.
    ''' </summary>
    Dim itemcode As Integer
    ''' <summary>
    ''' Holds the incoming string until Save replaces it, so closing without a successful save hands
    ''' the caller back its original string.
    ''' </summary>
    Dim totDesignString As String
    Dim totPiecs As Integer
    Private Structure fcols
        Dim srno As Integer
        Dim desg As Integer
        Dim color As Integer
        Dim pcs As Integer
        Dim itemid As Integer
        Dim billid As Integer
        Dim trnasid As Integer
    End Structure
    Dim flxcol As fcols

    Sub New(ByVal databasename As String)
        InitializeComponent()
        services = New Fetch(databasename)
        commn = New comfunc
        Try
            ' A failed open only shows a message; the form is still built, and later design checks
            ' run against this unopened connection.
            mysqlConn = New MySqlConnection(services.GetConnectionString)
            mysqlConn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Opening]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Function XShowMe(ByVal parant As Form, ByVal itemid As Integer, ByRef totaldesigndata As String) As Integer
        Me.Text = "Designs"
        itemcode = itemid
        totDesignString = totaldesigndata
        ' Reset before showing, so a dialog closed without saving returns 0.
        totPiecs = 0
        If SetGrid() Then
            SetGridWidth()
            'load existed data
            If totaldesigndata.Trim.Length > 0 Then LoadExistedDesignData()
            Me.ShowDialog(parant)
            totaldesigndata = totDesignString
            Return totPiecs
        Else
            ' With no Return on this path, the function yields 0 and the caller's string is left
            ' as passed.
            CloseMe()
        End If
    End Function
    Private Function SetGrid() As Boolean
        Dim strg As Boolean = False
        Dim irow As Integer = 0
        Try
            With flxcol
                ' Fixed column indexes used throughout the form; only srno, desg and pcs stay
                ' visible.
                .srno = 0 : .desg = 1 : .color = 2 : .pcs = 3 : .itemid = 4 : .billid = 5 : .trnasid = 6
            End With
            With FlxGrid
                ' One fixed header row plus 200 entry rows, which caps how many designs can be
                ' entered or loaded.
                .Rows.Count = 201
                .Rows.Fixed = 1 : .Cols.Fixed = 1
                .Cols.Count = 7
                .Cols(flxcol.srno).Caption = "SRNO"
                .Cols(flxcol.desg).Caption = "DESIGN"
                .Cols(flxcol.color).Caption = "COLOUR"
                .Cols(flxcol.pcs).Caption = "PCS"
                .Cols(flxcol.itemid).Caption = "ITEMID"
                .Cols(flxcol.billid).Caption = "BILLID"
                .Cols(flxcol.trnasid).Caption = "TRNASID"

                .Cols(flxcol.srno).Width = 50
                .Cols(flxcol.desg).Width = 250
                .Cols(flxcol.color).Width = 250
                .Cols(flxcol.desg).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(flxcol.color).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(flxcol.pcs).Width = 80
                .Cols(flxcol.pcs).StyleNew.DataType = GetType(Integer) : .Cols(flxcol.pcs).Format = "f0"

                .Cols(flxcol.itemid).Visible = False
                .Cols(flxcol.billid).Visible = False
                .Cols(flxcol.trnasid).Visible = False
                .Cols(flxcol.color).Visible = False
            End With
            services.SetFlexGridAppearance(Me, Color.Empty, 0, TextAlignEnum.CenterCenter, False)
            strg = True
        Catch ex As Exception
            strg = False
            XtraMessageBox.Show("[SetGrid]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return strg
    End Function
    ''' <summary>
    ''' Gives the design column all width not used by the other visible columns, less a 20 pixel
    ''' margin, then numbers the entry rows.
    ''' </summary>
    Private Sub SetGridWidth()
        Dim wid As Integer = 0
        Try
            With FlxGrid
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible = True Then
                        If i = .Cols(flxcol.desg).Index Then Continue For
                        ' Only srno (50) and pcs (80) are visible besides design, so wid ends at
                        ' 130 and design gets Width - 150.
                        wid = wid + .Cols(i).Width
                    End If
                Next
                .Cols(flxcol.desg).Width = .Width - wid - 20
                For i As Integer = 1 To .Rows.Count - 1
                    .Item(i, flxcol.srno) = i
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGridWidth]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub CloseMe()
        Try
            ' Called both from FormClosing and when SetGrid fails; in the latter case the form was
            ' never shown, so this is the only cleanup.
            services = Nothing : commn = Nothing
        Catch ex As Exception
        Finally
            If IsNothing(mysqlConn) = False Then mysqlConn.Dispose()
        End Try
    End Sub
    Private Sub XtraSubItems_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub
    Private Sub FlxGrid_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FlxGrid.AfterEdit
        Dim edata As String = ""
        With FlxGrid
            Select Case e.Col
                Case flxcol.desg
                    ' A valid design jumps to the pieces cell of the same row; a failed check sets
                    ' Cancel instead.
                    edata = .GetDataDisplay(e.Row, e.Col).Trim
                    If ValidateDesign(edata, e.Row) Then
                        FlxGrid.Row = e.Row
                        FlxGrid.Col = flxcol.pcs
                    Else
                        e.Cancel = True
                    End If
                Case flxcol.pcs
                    ' Val turns empty or non-numeric text into 0, so these are rejected like zero
                    ' or negative counts and the cell is cleared.
                    If Val(.GetDataDisplay(e.Row, e.Col)) <= 0 Then
                        XtraMessageBox.Show("Invalid entry of pices.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        .Item(e.Row, e.Col) = Nothing
                        FlxGrid.Row = e.Row : FlxGrid.Col = flxcol.pcs
                    Else
                        ' The last of the 200 entry rows moves focus to Save instead of a next
                        ' row.
                        If e.Row = FlxGrid.Rows.Count - 1 Then
                            btnSave.Select()
                        Else
                            FlxGrid.Row = e.Row + 1
                            FlxGrid.Col = flxcol.desg
                        End If
                    End If
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Returns False only for an empty design or an exception; the database check shows a message,
    ''' and the in-grid check also blanks the edited cell.
    ''' </summary>
    Private Function ValidateDesign(ByVal design As String, ByVal irow As Integer) As Boolean
        Dim strg As Boolean = False
        Dim qry As String = ""
        Dim dtab As New DataTable
        Try
            If design.Trim.Length = 0 Then
                XtraMessageBox.Show("Invalid Design. Design should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
            ' The design is escaped before being placed in the query text.
            qry = "select * from item_sub_entry where (design='" & MySqlHelper.EscapeString(design) & "') and (itemcode<>" & itemcode & ");"
            dtab = commn.GetData(qry, mysqlConn, False)
            If dtab.Rows.Count > 0 Then
                XtraMessageBox.Show("Design number already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                With FlxGrid
                    For i As Integer = 1 To .Rows.Count - 1
                        If i = irow Then Continue For
                        If .GetDataDisplay(i, flxcol.desg).Trim.Length > 0 Then
                            ' The grid comparison is trimmed and case-insensitive, so "d1 " in one
                            ' row matches "D1" in another.
                            If .GetDataDisplay(i, flxcol.desg).Trim.ToUpper = design.Trim.ToUpper Then
                                XtraMessageBox.Show("Design number already entered.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                .Item(irow, flxcol.desg) = ""
                                Exit For
                            End If
                        End If
                    Next
                End With
            End If
            strg = True
        Catch ex As Exception
            strg = False
            XtraMessageBox.Show("[ValidateDesign]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dtab) = False Then dtab.Dispose()
        End Try
        Return strg
    End Function
    Private Sub FlxGrid_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FlxGrid.BeforeEdit
        If e.Col = flxcol.pcs Then
            ' Pieces cannot be edited on a row without a design; the cursor is sent back to that
            ' row's design cell.
            If FlxGrid.GetDataDisplay(e.Row, flxcol.desg).Trim.Length = 0 Then
                e.Cancel = True
                FlxGrid.Row = e.Row : FlxGrid.Col = flxcol.desg
            End If
        End If
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If CalculatePcsTotal() Then Me.Close()
    End Sub
    ''' <summary>
    ''' Sums pieces over rows with a design and packs them as "design,pcs;" pairs. For rows "D1"/5
    ''' and "D2"/3, ipcs is 8 and tempdata is "D1,5;D2,3;". A design with empty pieces adds 0 and
    ''' "D3,;".
    ''' </summary>
    Private Function CalculatePcsTotal() As Boolean
        Dim strg As Boolean = False
        Dim tempdata As String = ""
        Dim ipcs As Integer = 0
        Try
            With FlxGrid
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, flxcol.desg).Trim.Length > 0 Then
                        ipcs = ipcs + Val(.GetDataDisplay(i, flxcol.pcs))
                        ' The design text is appended untrimmed, and a comma or semicolon inside
                        ' it would break the split done in LoadExistedDesignData.
                        tempdata = tempdata + .GetDataDisplay(i, flxcol.desg) + "," + .GetDataDisplay(i, flxcol.pcs) + ";"
                    End If
                Next
            End With
            ' A zero total returns False, so the OK button leaves the dialog open and resets the
            ' pieces total.
            If ipcs > 0 Then
                totPiecs = ipcs : totDesignString = tempdata
                strg = True
            Else
                totPiecs = 0
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[CalculatePcsTotal]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return strg
    End Function
    Private Sub LoadExistedDesignData()
        Dim str() As String
        Dim temparray() As String
        Dim tempdata As String = ""
        Dim ipcs As Integer = 0
        Try
            ' "A,1;;B,2;" splits into four parts; the empty ones are skipped but still use an
            ' index, so B lands on row 3 and row 2 stays empty.
            str = totDesignString.Split(";")
            For i As Integer = 0 To str.Length - 1
                If str(i).Trim.Length > 0 Then
                    ' A part without a comma makes temparray(1) throw, which stops loading at that
                    ' entry; more than 200 parts overflow the grid the same way.
                    temparray = str(i).Split(",")
                    FlxGrid.Item(i + 1, flxcol.desg) = temparray(0)
                    FlxGrid.Item(i + 1, flxcol.pcs) = temparray(1)
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[LoadExistedDesignData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            str = Nothing
            temparray = Nothing
        End Try
    End Sub
End Class
