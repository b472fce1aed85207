' Builds and runs the stock entry grid flxEntry in one of two layouts chosen by cmbMode. Index 2
' makes one column per row of the btrans schema read through _OLDCONN, the form-level connection
' that SetColYearConn points at the previous year's database; the other modes use a fixed
' twenty-column layout whose indexes are stored in flxCol. Either layout ends with InsertNewRow,
' which adds a row only after ValidateRow accepts every row already entered and then moves the
' cursor through FocusColumn. Most routines catch their own errors and show them in a warning box
' headed with the routine's name in brackets.
Imports GARRETRA.Options
Imports GARRETRA.Printer
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers
Imports RaldaDor.Services
Imports GARRETRA.Common
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports GARRETRA.Validator.Interface

Partial Public Class xtrastckentry
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when the whole layout and the first InsertNewRow finish without an
    ''' exception; any error shows a warning and returns False.
    ''' </summary>
    Private Function InitializeGrd() As Boolean
        InitializeGrd = False
        Dim TB As New DataTable
        Dim initCtr As Integer = 0
        Try
            ' The progress bar is reset here and, in mode 2, advanced once per schema row, so it
            ' reaches its Maximum when every column is set up.
            pBar.EditValue = 0
            If cmbMode.SelectedIndex = 2 Then
                SetColYearConn()
                ' In mode 2 the grid takes one column per schema row of the previous year's btrans
                ' table, named after its colname. Without a previous year _OLDCONN is Nothing, the
                ' columns come from this year's btrans and no old-year lookup reads this year.
                TB = _Services.GetSchema("btrans", If(_OLDCONN, _CONN).Database, If(_OLDCONN, _CONN)).Tables(0)
                pBar.Properties.Maximum = TB.Rows.Count

                With flxEntry
                    ' Clearing to a single fixed header row drops any rows from an earlier layout,
                    ' so InsertNewRow always starts from an empty grid.
                    .Rows.Count = 1
                    .Rows.Fixed = 1
                    .Cols.Count = TB.Rows.Count
                    .Cols.Fixed = 0
                    .BeginUpdate()
                    For Each dr As DataRow In TB.Rows
                        .Cols(initCtr).Caption = dr!colname
                        .Cols(initCtr).Name = dr!colname
                        ' Only these ten column names are shown, each 115 wide; every other schema
                        ' column stays in the grid but hidden, so it can still hold data.
                        Select Case dr!colname.ToString.ToUpper
                            Case "BARCODE", "DESC1", "QTY", "SIZES", "COMPANYID", "RATE" _
                              , "SRATE", "MRP", "UBAR", "PARTY"
                                .Cols(initCtr).Width = 115
                            Case Else
                                .Cols(initCtr).Visible = False
                        End Select
                        pBar.EditValue += 1
                        ' DoEvents lets the progress bar repaint during a long schema, at the cost
                        ' of letting other UI events run inside this loop.
                        Application.DoEvents()
                        initCtr += 1
                    Next
                    .EndUpdate()

                    ' cw adds up the widths of the visible columns other than DESC1, so DESC1
                    ' takes the rest of the grid less a 20-pixel margin. For example, with the
                    ' nine other listed columns at 115 each, cw is 1035 and a 1200-wide grid gives
                    ' DESC1 1200 - 1035 - 20 = 145.
                    Dim cw As Integer = 0
                    For cll As Integer = 0 To .Cols.Count - 1
                        If .Cols(cll).Visible = True Then
                            If .Cols(cll).Name.ToUpper <> "DESC1" Then cw += .Cols(cll).Width
                        End If
                        Select Case .Cols(cll).Name.ToUpper
                            Case "BARCODE"

                        End Select
                    Next
                    .Cols("DESC1").Width = .Width - cw - 20
                End With
                InsertNewRow()
            Else

                ' These indexes are the only link between the column positions set below and the
                ' code that reads cells through flxCol, so the two must change together.
                With flxCol
                    .SRNO = 0
                    .ITCODE = 1
                    .DESC1 = 2
                    .STDBARCD = 3
                    .DESC2 = 4
                    .GODOWN = 5
                    .PCS = 6
                    .QTY = 7
                    .PRATE = 8
                    .SRATE = 9
                    .MRP = 10
                    .RATE = 11
                    .AMOUNT = 12
                    .ITEMCODE = 13
                    .QGR = 14
                    .SCD = 15
                    .CCD = 16
                    .DBFID = 17
                    .FLG = 18
                    .RECUNIQ = 19
                End With

                With flxEntry
                    .Rows.Count = 1
                    .Rows.Fixed = 1
                    ' Twenty columns match flxCol indexes 0 to 19, and the one fixed column is
                    ' SRNO at index 0.
                    .Cols.Count = 20
                    .Cols.Fixed = 1
                    .Cols(flxCol.SRNO).Caption = "Sr.No"
                    .Cols(flxCol.STDBARCD).Caption = "Barcode"
                    .Cols(flxCol.ITCODE).Caption = "ItemCode"
                    .Cols(flxCol.ITEMCODE).Caption = "ItemID"
                    .Cols(flxCol.QGR).Caption = "Group"
                    .Cols(flxCol.GODOWN).Caption = "Godown"
                    .Cols(flxCol.DESC1).Caption = "Product"
                    .Cols(flxCol.DESC2).Caption = "Screen"
                    .Cols(flxCol.SCD).Caption = "SCD"
                    .Cols(flxCol.CCD).Caption = "CCD"
                    .Cols(flxCol.PCS).Caption = "Pieces"
                    .Cols(flxCol.QTY).Caption = "Quantity"
                    .Cols(flxCol.RATE).Caption = "Rate"
                    .Cols(flxCol.AMOUNT).Caption = "Amount"

                    .Cols(flxCol.PRATE).Caption = "P. Rate"
                    .Cols(flxCol.SRATE).Caption = "S. Rate"
                    .Cols(flxCol.MRP).Caption = "MRP"
                    .Cols(flxCol.FLG).Caption = "FLG"
                    .Cols(flxCol.RECUNIQ).Caption = "RECUNIQ"

                    .Cols(flxCol.SRNO).Name = "SRNO"
                    .Cols(flxCol.STDBARCD).Name = "STDBARCD"
                    .Cols(flxCol.ITCODE).Name = "ITCODE"
                    .Cols(flxCol.ITEMCODE).Name = "ITEMCODE"
                    .Cols(flxCol.QGR).Name = "QGR"
                    .Cols(flxCol.GODOWN).Name = "GODOWN"
                    .Cols(flxCol.DESC1).Name = "DESC1"
                    .Cols(flxCol.DESC2).Name = "DESC2"
                    .Cols(flxCol.SCD).Name = "SCD"
                    .Cols(flxCol.CCD).Name = "CCD"
                    .Cols(flxCol.PCS).Name = "PCS"
                    .Cols(flxCol.QTY).Name = "QTY"
                    .Cols(flxCol.RATE).Name = "RATE"
                    .Cols(flxCol.AMOUNT).Name = "AMOUNT"
                    .Cols(flxCol.PRATE).Name = "PRATE"
                    .Cols(flxCol.SRATE).Name = "SRATE"
                    .Cols(flxCol.MRP).Name = "MRP"
                    ' The DBFID column is named PBILL_ID rather than after its flxCol field, so
                    ' lookups by name must use PBILL_ID.
                    .Cols(flxCol.DBFID).Name = "PBILL_ID"
                    ' FLG is the one column left without a name, so it can only be reached through
                    ' flxCol.FLG.
                    .Cols(flxCol.FLG).Name = ""
                    .Cols(flxCol.RECUNIQ).Name = "RECUNIQ"

                    .Cols(flxCol.SRNO).Width = 45
                    .Cols(flxCol.STDBARCD).Width = 110
                    .Cols(flxCol.ITCODE).Width = 100
                    .Cols(flxCol.ITCODE).Visible = False
                    .Cols(flxCol.ITEMCODE).Visible = False
                    .Cols(flxCol.QGR).Width = 100
                    .Cols(flxCol.GODOWN).Width = 120
                    .Cols(flxCol.DESC1).Width = 100
                    .Cols(flxCol.DESC2).Width = 110
                    .Cols(flxCol.SCD).Visible = False
                    .Cols(flxCol.CCD).Visible = False
                    .Cols(flxCol.PCS).Width = 60
                    .Cols(flxCol.QTY).Width = 70
                    .Cols(flxCol.RATE).Width = 70
                    .Cols(flxCol.AMOUNT).Width = 90

                    .Cols(flxCol.PRATE).Width = 70
                    .Cols(flxCol.SRATE).Width = 70
                    .Cols(flxCol.MRP).Width = 70
                    .Cols(flxCol.DBFID).Visible = False
                    .Cols(flxCol.FLG).Visible = False
                    .Cols(flxCol.PCS).DataType = GetType(Integer)
                    .Cols(flxCol.PCS).Format = "0"
                    .Cols(flxCol.QTY).DataType = GetType(Double)
                    .Cols(flxCol.QTY).Format = "0.00"
                    .Cols(flxCol.RATE).DataType = GetType(Double)
                    .Cols(flxCol.RATE).Format = "0.00"
                    .Cols(flxCol.AMOUNT).DataType = GetType(Double)
                    .Cols(flxCol.AMOUNT).Format = "0.00"
                    .Cols(flxCol.PRATE).DataType = GetType(Double)
                    .Cols(flxCol.PRATE).Format = "0.00"
                    .Cols(flxCol.SRATE).DataType = GetType(Double)
                    .Cols(flxCol.SRATE).Format = "0.00"
                    .Cols(flxCol.MRP).DataType = GetType(Double)
                    .Cols(flxCol.MRP).Format = "0.00"
                    .Cols(flxCol.DBFID).DataType = GetType(Integer)
                    .Cols(flxCol.DBFID).Format = "0"
                    .Cols(flxCol.FLG).DataType = GetType(Integer)
                    .Cols(flxCol.FLG).Format = "0"
                    .Cols(flxCol.RECUNIQ).DataType = GetType(Integer)
                    .Cols(flxCol.RECUNIQ).Format = "0"
                    .Cols(flxCol.ITCODE).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                    .Cols(flxCol.STDBARCD).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                    ' The visible columns apart from DESC1 and RECUNIQ add up to 985 here
                    ' (45+110+110+120+60+70+70+70+70+70+90+100), and RECUNIQ's own width is added
                    ' on top of that.
                    Dim cw As Integer = 0
                    For cll As Integer = 0 To .Cols.Count - 1
                        If .Cols(cll).Visible = True Then
                            If cll <> flxCol.DESC1 Then
                                cw += .Cols(cll).Width
                            End If
                        End If
                    Next
                    .Cols(flxCol.DESC1).Width = .Width - cw - 20
                End With
                InsertNewRow()
            End If
            InitializeGrd = True
        Catch ex As Exception
            InitializeGrd = False
            XtraMessageBox.Show("[InitializeGrd]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            TB.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' The lookups by name need the UBAR and DESC1 columns, which only the mode 2 layout builds
    ''' from the schema.
    ''' </summary>
    Private Sub ArrangeFlxColumn()
        Try
            With flxEntry
                ' UBAR is moved first because moving it to position 0 shifts every column before
                ' it one place right; moving DESC1 afterwards still leaves the order UBAR, DESC1.
                .Cols.Move(.Cols("UBAR").Index, 0)
                .Cols.Move(.Cols("DESC1").Index, 1)
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ArrangeFlxColumn]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try
    End Sub
    ''' <summary>
    ''' On success _OLDCONN is left open on the previous year's database. On any failure it is
    ''' closed and set to Nothing, so InitializeGrd falls back to _CONN.
    ''' </summary>
    Private Sub SetColYearConn()
        Dim strSQL As String = ""

        ' The stripped name is read as two four-digit years, e.g. "garretra20232024" gives from
        ' 2023 and to 2024, and the names differ only by that suffix.
        Dim strdatabasename As String = _CONN.Database.Replace("garretra", "")
        Dim fromy As Integer = 0
        Dim toy As Integer = 0
        Try
            If Not IsNothing(_OLDCONN) Then
                ' A State of 0 is ConnectionState.Closed, so only a connection that is open or in
                ' use is closed before the reference is replaced.
                If _OLDCONN.State <> 0 Then
                    _OLDCONN.Close()
                    _OLDCONN = Nothing
                End If
            End If


            ' The new connection uses the same connection string as the services layer, so it
            ' reaches the same server before the database is switched.
            _OLDCONN = New MySqlConnection(_Services.GetConnectionString)
            _OLDCONN.Open()

            ' Each year steps back by one, so "20232024" becomes "garretra20222023", the previous
            ' year's database on the same server.
            fromy = Val(Mid(strdatabasename, 1, 4)) - 1
            toy = Val(Mid(strdatabasename, 5, 8)) - 1

            strdatabasename = "garretra" & fromy.ToString & toy.ToString
            ' If the computed database does not exist, ChangeDatabase throws and the Catch below
            ' resets _OLDCONN.
            _OLDCONN.ChangeDatabase(strdatabasename)
        Catch ex As Exception
            If Not IsNothing(_OLDCONN) Then _OLDCONN.Close()
            _OLDCONN = Nothing
            XtraMessageBox.Show("[SetColYearConn]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try


    End Sub
    Private Function SetItemLister() As Boolean
        SetItemLister = False
        Dim strSQL As String = ""
        Dim TB As New DataTable
        Dim dlmt As String = "|"
        Try

            SetItemLister = True
        Catch ex As Exception
            SetItemLister = False
            XtraMessageBox.Show("[SetItemLister]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            TB.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' A checked CHK_UBAR overrides the mode and puts the cursor on the ubar column. The Enter sent
    ''' with SendKeys goes to whichever control has keyboard focus when it is processed.
    ''' </summary>
    Private Sub FocusColumn()
        If CHK_UBAR.Checked = True Then
            flxEntry.Col = flxEntry.Cols("ubar").Index
            SendKeys.Send("{ENTER}")
            Exit Sub
        End If
        ' Modes 0 and 1 use the fixed barcode index from flxCol; other modes find the schema-named
        ' barcode column by name.
        Select Case cmbMode.SelectedIndex
            Case 0, 1
                flxEntry.Col = flxCol.STDBARCD
            Case Else
                flxEntry.Col = flxEntry.Cols("barcode").Index
                SendKeys.Send("{ENTER}")
        End Select
    End Sub

    ''' <summary>
    ''' New rows are added only after ValidateRow passes, so a blank row is never added while an
    ''' earlier row is still incomplete.
    ''' </summary>
    Private Sub InsertNewRow()
        Try
            With flxEntry
                If ValidateRow() = True Then
                    ' Rows.Add appends after the last row, and its Index makes the new row the
                    ' current row for the cell write and focus below.
                    .Row = .Rows.Add().Index
                    If cmbMode.SelectedIndex = 2 Then

                    Else
                        ' FLG starts at 0 on every new row in the fixed layout.
                        .Item(.Row, flxCol.FLG) = 0
                    End If
                    FocusColumn()
                    .Focus()
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[InsertNewRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' In mode 2 the result is always True, and it is also True when only the header row exists.
    ''' Otherwise every data row is checked in order, the first failure shows a message, places the
    ''' cursor on the bad cell and returns False.
    ''' </summary>
    Private Function ValidateRow() As Boolean
        ValidateRow = False
        Try
            If cmbMode.SelectedIndex = 2 Then
                ValidateRow = True
                Exit Function
            End If
            With flxEntry
                If .Rows.Count = 1 Then
                    ValidateRow = True
                    Exit Function
                End If

                For rws As Integer = 1 To .Rows.Count - 1
                    ' The result is reset to False at the start of each row and set to True only
                    ' after all four checks pass, so an Exit For leaves it False.
                    ValidateRow = False
                    'dsc
                    If .GetDataDisplay(rws, flxCol.DESC1).Trim.Length = 0 Then
                        XtraMessageBox.Show("Invalid Product.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        FocusColumn()
                        .Row = rws
                        Exit For
                    End If
                    If Val(.GetDataDisplay(rws, flxCol.SRATE)) <= 0 Then
                        XtraMessageBox.Show("Invalid Sale Rate.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        .Col = flxCol.SRATE
                        .Row = rws
                        .Focus()
                        Exit For
                    End If
                    If Val(.GetDataDisplay(rws, flxCol.PRATE)) <= 0 Then
                        XtraMessageBox.Show("Invalid Purchase Rate.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        .Col = flxCol.PRATE
                        .Row = rws
                        .Focus()
                        Exit For
                    End If
                    ' A row needs at least one of quantity and pieces above zero. QTY 0 with PCS 3
                    ' passes, and both at 0 fails. The values are read from the displayed text, so
                    ' a blank cell counts as 0.
                    If (Val(.GetDataDisplay(rws, flxCol.QTY)) <= 0 And Val(.GetDataDisplay(rws, flxCol.PCS)) <= 0) Then
                        XtraMessageBox.Show("Invalid Pieces/Quantity.", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        .Col = flxCol.PCS
                        .Row = rws
                        .Focus()
                        Exit For
                    End If
                    ValidateRow = True
                Next
            End With
        Catch ex As Exception
            ValidateRow = False
            XtraMessageBox.Show("[InsertNewRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Every close of the form goes through CloseMe, and CloseMe is not given the event args, so it
    ''' cannot cancel the close through e.
    ''' </summary>
    Private Sub stckentry_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
End Class
