' Runs a modal barcode stock-count dialog. Each barcode scanned into txtBarcode is looked up in
' the btrans table of the connection's own database, or failing that in the previous year's
' database, and shown as one row in a C1FlexGrid. A hit in the current database rewrites that
' line's counted quantity through UpdateManualStock. A hit only in the previous year copies its
' bill master and lines into the current database through SaveManualStockMaster and
' SaveManualStockTransaction. Every query shares the one connection opened in the constructor, and
' ShowMe must run before any scan because it sets the company id and the -100 menu type that the
' writes and totals depend on.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports RaldaDor.Services
Imports C1.Win.C1FlexGrid

Public Class XtraImpBarcdStkManual
    'Class level declarations
    Dim mysqlConn As MySqlConnection
    Dim garretraService As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Supplies GetData, GetMaxNo and the previous-year and accounting-year lookups. CloseMe sets
    ''' it to Nothing along with garretraService.
    ''' </summary>
    Dim garretraCommon As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Set by ShowMe. Filters the barcode lookup and the totals query, and is stamped as coid or
    ''' companyid on every master and line this form inserts.
    ''' </summary>
    Dim _companyid As Integer

    ''' <summary>
    ''' Holds the grid column indexes. Every field is zero until SetCtrls fills it, so no grid cell
    ''' may be read or written before SetCtrls has run.
    ''' </summary>
    Dim _flxcol As flxCol
    ''' <summary>
    ''' One field per grid column, each holding that column's index from 0 to 12 as assigned in
    ''' SetCtrls, so a column is moved by changing one number there.
    ''' </summary>
    Structure flxCol
        Dim srno As Integer
        Dim ubar As Integer
        Dim invDate As Integer
        Dim vhNo As Integer
        Dim invNo As Integer
        Dim party As Integer
        Dim item As Integer
        Dim autoQty As Integer
        Dim manulQty As Integer
        Dim curntQty As Integer
        Dim stkQty As Integer
        Dim billId As Integer
        Dim rate As Integer
    End Structure

    ''' <summary>
    ''' Becomes -100 in ShowMe and is written as menutype or menu_type on every master and line this
    ''' form inserts. GetBarcodeData and UpdateStockTotal both select -100, so copied rows are found
    ''' again by later scans and counted in the totals.
    ''' </summary>
    Dim _menuType As Integer


#Region "Ex. New"

    ''' <summary>
    ''' If the connection cannot open, the error is shown and CloseMe disposes the form at once;
    ''' ShowMe then sees IsDisposed and returns without showing anything.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        garretraService = New RaldaDor.Services.Fetch(databasename)
        garretraCommon = New GARRETRA.Common.comfunc
        Try
            mysqlConn = New MySqlConnection(garretraService.GetConnectionString)
            mysqlConn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection open]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            CloseMe()
        End Try

    End Sub
#End Region

#Region "Show Form"
    ''' <summary>
    ''' The company id and menu type are set before SetCtrls and UpdateStockTotal run, because the
    ''' totals query filters on the company id.
    ''' </summary>
    Public Sub ShowMe(ByVal parent As Form, ByVal companyid As Integer)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Import Barcode Stock - Manual"
        'Update class attribute
        _companyid = companyid
        _menuType = -100
        'Assign and bind controls
        If SetCtrls() = True Then
            ' Shows the current -100 totals before the first scan, so the boxes are never blank.
            UpdateStockTotal()
            Me.ShowDialog(parent)
        Else
            CloseMe()
        End If
    End Sub
#End Region

#Region "Close Form"
    ''' <summary>
    ''' Reached from three places: a failed connection in the constructor, a failed SetCtrls in
    ''' ShowMe, and the FormClosing event. Errors while disposing the form are ignored, and the
    ''' connection is disposed in Finally so it is released even then.
    ''' </summary>
    Private Sub CloseMe()
        Try
            garretraService = Nothing
            garretraCommon = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(mysqlConn) Then
                mysqlConn.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Every way of closing ends here and releases the connection: the Close button, F9, or the
    ''' window's own close box.
    ''' </summary>
    Private Sub XtraImpBarcdStkManual_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
#End Region

#Region "Set Control"
    ''' <summary>
    ''' Returns True only when the whole grid setup finishes. On any exception it shows the message
    ''' and returns False, so ShowMe closes the form instead of showing it.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim retval As Boolean = False
        Dim gradclr As Color
        Dim othercolswidth As Integer = 0
        Try
            garretraService.SetFlexGridAppearance(Me, gradclr)
            'Initialize flx columns
            With _flxcol
                .srno = 0
                .ubar = 1
                .invDate = 2
                .vhNo = 3
                .invNo = 4
                .party = 5
                .item = 6
                .autoQty = 7
                .manulQty = 8
                .curntQty = 9
                .stkQty = 10
                .billId = 11
                .rate = 12
            End With
            'Flex properties
            With flxData
                .AllowResizing = AllowResizingEnum.None
                .AllowSorting = AllowSortingEnum.None
                .AllowEditing = False
                .ShowCellLabels = True
                .SelectionMode = SelectionModeEnum.Row
                ' One fixed header row and no data rows. Data therefore starts at row 1, which is
                ' why the searches loop from 1 and use 0 to mean "not found".
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 13
                .Cols.Fixed = 1
                'Flx heading
                .Cols(_flxcol.srno).Caption = "SL"
                .Cols(_flxcol.ubar).Caption = "BARCODE"
                .Cols(_flxcol.invDate).Caption = "DATE"
                .Cols(_flxcol.vhNo).Caption = "VH.NO"
                .Cols(_flxcol.invNo).Caption = "INVOICE"
                .Cols(_flxcol.party).Caption = "PARTY"
                .Cols(_flxcol.item).Caption = "PRODUCT"
                .Cols(_flxcol.autoQty).Caption = "QTY-AUTO"
                .Cols(_flxcol.manulQty).Caption = "QTY-MNUL"
                .Cols(_flxcol.curntQty).Caption = "QTY"
                .Cols(_flxcol.stkQty).Caption = "STOCK"
                .Cols(_flxcol.billId).Caption = "BILLID"
                .Cols(_flxcol.rate).Caption = "RATE"
                'Flx width
                .Cols(_flxcol.srno).Width = 40
                .Cols(_flxcol.ubar).Width = 80
                .Cols(_flxcol.invDate).Width = 80
                .Cols(_flxcol.vhNo).Width = 70
                .Cols(_flxcol.invNo).Width = 100
                .Cols(_flxcol.party).Width = 100
                .Cols(_flxcol.item).Width = 120
                .Cols(_flxcol.autoQty).Width = 75
                .Cols(_flxcol.manulQty).Width = 80
                .Cols(_flxcol.curntQty).Width = 50
                .Cols(_flxcol.stkQty).Width = 70
                .Cols(_flxcol.billId).Width = 100
                'Flx column datatype
                .Cols(_flxcol.autoQty).DataType = GetType(System.Double)
                .Cols(_flxcol.autoQty).Format = "0.00"
                .Cols(_flxcol.manulQty).DataType = GetType(System.Double)
                .Cols(_flxcol.manulQty).Format = "0.00"
                .Cols(_flxcol.stkQty).DataType = GetType(System.Double)
                .Cols(_flxcol.stkQty).Format = "0.00"
                .Cols(_flxcol.rate).DataType = GetType(System.Double)
                .Cols(_flxcol.rate).Format = "0.00"
                'Flx column alignment
                .Cols(_flxcol.ubar).StyleNew.TextAlign = TextAlignEnum.RightCenter
                .Cols(_flxcol.vhNo).StyleNew.TextAlign = TextAlignEnum.RightCenter
                .Cols(_flxcol.invNo).StyleNew.TextAlign = TextAlignEnum.RightCenter
                'Flx column visibility
                .Cols(_flxcol.billId).Visible = False
                .Cols(_flxcol.rate).Visible = False
                'Flx width adjustment
                For i = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If Not i = _flxcol.party Then
                            othercolswidth += .Cols(i).Width
                        End If
                    End If
                Next
                .Cols(_flxcol.party).Width = .Width - othercolswidth - 20
            End With
            retval = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return retval
    End Function
#End Region

#Region "Form Shortcut Key"
    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each shortcut fires only when no Shift, Ctrl or Alt is held. F9 goes through btnClose so it
    ''' takes the same path as a click.
    ''' </summary>
    Private Sub XtraImpBarcdStkManual_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Close form by F9
        If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If

        'Search barcode from 'txtBarcode' by F2
        If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F2 Then
            ' Selecting the text before focusing lets the next typed or scanned value replace the
            ' old one.
            txtBarcode.SelectAll()
            txtBarcode.Focus()
        End If

        'Locate barcode in grid by F3
        If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.F3 Then
            txtSearchBarcode.SelectAll()
            txtSearchBarcode.Focus()
        End If
    End Sub
#End Region

#Region "Barcode Entry"

#Region "Load Barcode Data"
    ''' <summary>
    ''' Handles one scan. The grid is frozen with BeginUpdate for the whole run and released in
    ''' Finally on every exit. Input that does not give a number above zero ends in the "invalid"
    ''' message without touching the database.
    ''' </summary>
    Private Sub LoadBarcodeData()
        Dim barcodeDt As New DataTable
        Dim ubar As Integer = 0
        Dim loadindb As String = mysqlConn.Database
        Dim crntbarcodes As Integer = 0
        Dim datafoundinprevdb As Boolean = False
        Dim old_billid As Integer = 0
        Dim searchinolddb As String = ""
        Try
            ' Val reads leading digits and gives 0 for text that has none, so such input falls to
            ' the invalid branch below.
            ubar = Val(txtBarcode.Text)
            If ubar > 0 Then
                flxData.BeginUpdate()
                'If data found in fs db, load data. Otherwise, try to find data in prev year db
                barcodeDt = GetBarcodeData(ubar, loadindb)
                If barcodeDt.Rows.Count = 0 Then
                    ' Set before the fallback result is known. If the fallback also finds nothing
                    ' the method exits below, so the flag only matters when previous-year rows are
                    ' loaded.
                    datafoundinprevdb = True
                    ' Reset clears both the rows and the columns, so the table can take the next
                    ' query's result.
                    barcodeDt.Reset()
                    'Try to find data in prev yr db
                    loadindb = garretraCommon.GetPreviousYearDatabase(mysqlConn.Database, mysqlConn)
                    barcodeDt = GetBarcodeData(ubar, loadindb)
                    'If data found in previous year db:
                    '-Check if there is any transaction in FS db with the same old_billid (Old id)
                    '-If there is not transaction, save the manual stock bill in the FS db
                    If barcodeDt.Rows.Count > 0 Then
                        ' billid is 0 when the previous-year line has no matching bill master
                        ' there (the ifnull in the query). The master is then looked up one more
                        ' year back and copied into the previous-year database under the line's
                        ' own billtransid. The previous year is queried again so the join now
                        ' supplies a bill id. If the copy fails, the rows already loaded are used
                        ' as they are, with bill id 0.
                        If barcodeDt.Rows(0)("billid") = 0 Then
                            old_billid = barcodeDt.Rows(0)("btrn_billid")
                            searchinolddb = garretraCommon.GetPreviousYearDatabase(loadindb, mysqlConn)
                            'The new bill id assigned in the FS need to get as old_billid
                            'Save in the DB 'fs-1'
                            If SaveManualStockMaster(0, searchinolddb, loadindb, True, old_billid) Then
                                'Page:XtraImportBarcodeStock is supposed to use 'fs' grid as imported mnl grid
                                'Load data from 'fs' and add into mnl grid
                                barcodeDt = GetBarcodeData(ubar, loadindb)
                            End If
                        End If
                    Else
                        ' Not found in either year shows a message and resets the box. The Finally
                        ' block still runs, so EndUpdate stays paired with BeginUpdate.
                        XtraMessageBox.Show("Barcode not found." & Environment.NewLine & "This barcode doesn't exist or invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        txtBarcode.Text = 0
                        txtBarcode.SelectAll()
                        txtBarcode.Focus()
                        Exit Sub
                    End If
                End If
                'Add into grid
                If barcodeDt.Rows.Count > 0 Then
                    For Each row As DataRow In barcodeDt.Rows
                        ' SearchUbarInGrid returns 0 when the barcode is absent. Row 0 is the
                        ' header, so 0 can never be a real match.
                        crntbarcodes = SearchUbarInGrid(row("ubar"))
                        If crntbarcodes = 0 Then
                            crntbarcodes = flxData.Rows.Add().Index
                        End If
                        ' SL is the grid row index itself, so it stays the same when a barcode is
                        ' rescanned.
                        flxData(crntbarcodes, _flxcol.srno) = crntbarcodes
                        flxData(crntbarcodes, _flxcol.ubar) = row("ubar")
                        flxData(crntbarcodes, _flxcol.invDate) = row("invdate")
                        flxData(crntbarcodes, _flxcol.vhNo) = row("vhno")
                        flxData(crntbarcodes, _flxcol.invNo) = row("invno")
                        flxData(crntbarcodes, _flxcol.party) = row("party")
                        flxData(crntbarcodes, _flxcol.item) = row("item")
                        flxData(crntbarcodes, _flxcol.autoQty) = row("autoqty")
                        '1. Manual qty
                        flxData(crntbarcodes, _flxcol.manulQty) = row("manulqty")
                        '2. Maual qty + Value 1 (curntqty is 1)
                        flxData(crntbarcodes, _flxcol.curntQty) = row("curntqty")
                        ' STOCK is the counted quantity plus this scan. curntqty is always the
                        ' literal 1 from the query, so a stored cqty of 3 shows 4 here, and that 4
                        ' is what gets saved. A bill copied from the previous year starts at this
                        ' scan alone, matching the single line stored for it.
                        If datafoundinprevdb Then
                            flxData(crntbarcodes, _flxcol.stkQty) = row("curntqty")
                        Else
                            flxData(crntbarcodes, _flxcol.stkQty) = row("manulqty") + row("curntqty")
                        End If
                        flxData(crntbarcodes, _flxcol.billId) = row("billid")
                        flxData(crntbarcodes, _flxcol.rate) = row("rate")
                    Next
                    'Row of current imported barcode should be highlighted
                    LocateCurrentImportedBarcode(crntbarcodes)
                    'if data not found in fs then b4 addding new rows in flx, manual stock master need to entered in FS
                    If datafoundinprevdb Then
                        SaveManualStockMaster(crntbarcodes, loadindb)
                    Else
                        'Update stock >> Manual stock & full stock will be same for first time in 'fs'
                        'for duplicate barcode in FS, manual stock will be increased & the row will be recolored.
                        UpdateManualStock(crntbarcodes)
                    End If
                    ' Totals are re-read from the database after the write, not summed from the
                    ' grid.
                    UpdateStockTotal()
                    'Clear barcode textbox to get next barcode
                    txtBarcode.Text = 0
                    txtBarcode.SelectAll()
                    txtBarcode.Focus()
                Else
                    ' Reached only when the re-query after a successful master copy returns no
                    ' rows. Every other empty result has already exited above.
                    XtraMessageBox.Show("Barcode not found." & Environment.NewLine & "This barcode doesn't exist or invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    txtBarcode.Text = 0
                    txtBarcode.SelectAll()
                    txtBarcode.Focus()
                End If
            Else
                XtraMessageBox.Show("Barcode not invalid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                txtBarcode.Text = 0
                txtBarcode.SelectAll()
                txtBarcode.Focus()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadBarcodeData]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(barcodeDt) Then
                barcodeDt.Dispose()
            End If
            flxData.EndUpdate()
        End Try
    End Sub
#End Region

#Region "Get barcode data"
    ''' <summary>
    ''' Returns the btrans lines for one barcode and the current company from the named database,
    ''' joined to the bill master and party account. Only lines with menu_type 101 to 199 or -100
    ''' qualify. On a query error it shows the message and returns the empty table it started with,
    ''' which the caller reads as "not found".
    ''' </summary>
    Private Function GetBarcodeData(ByVal ubar As Integer, ByVal searchindb As String) As DataTable
        Dim invDt As New DataTable
        Dim sql As String = ""
        Try
            '1. qty = manualqty = 1. This should be consider full stock qty, if its 0 or less than 0, data will be showing as both purchase & sale
            sql = "select btrans.ubar,billmaster.billdate as invdate,billmaster.voucherno as vhno,billmaster.bill as invno,accountmaster.acname as party,btrans.desc1 as item,btrans.dqty as autoqty,btrans.cqty as manulqty,1 as curntqty,ifnull(billmaster.trnasid,0) as billid,btrans.desg,btrans.rate,btrans.billtransid as btrn_billid,btrans.billdt as btrn_billdt " & _
                "from " & searchindb & ".btrans left join " & searchindb & ".billmaster on (btrans.billtransid=billmaster.trnasid) left join " & searchindb & ".accountmaster on (accountmaster.trnasid=billmaster.actrnasid) " & _
                "where ((btrans.menu_type between 101 And 199) Or (btrans.menu_type=-100)) And (btrans.companyid=" & _companyid & ") And (btrans.ubar=" & ubar & ");"
            ' billid falls back to 0 when the line has no master. btrn_billid keeps the line's own
            ' billtransid so LoadBarcodeData can rebuild the master in that case.
            invDt = garretraCommon.GetData(sql, mysqlConn, False)
        Catch ex As Exception
            XtraMessageBox.Show("[GetBarcodeData]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return invDt
    End Function
#End Region

#Region "Search Ubarcode in grid"
    'Search Ubarcode in grid
    Private Function SearchUbarInGrid(ByVal ubar As Integer, Optional ByVal search As Boolean = False) As Integer
        ' Scans the data rows from 1 and stops at the first match, returning its row index or 0.
        ' With search set, it also moves the grid cursor to the match, or on a miss warns and
        ' resets txtSearchBarcode. LoadBarcodeData calls it without search, only to find a row to
        ' reuse.
        Dim rowindex As Integer = 0
        Try
            With flxData
                For i = 1 To .Rows.Count - 1
                    If .Item(i, _flxcol.ubar) = ubar Then
                        rowindex = i
                        If search Then
                            .Row = rowindex
                            .Col = _flxcol.ubar
                        End If
                        Exit For
                    End If
                Next
            End With
            If search Then
                If Not rowindex > 0 Then
                    XtraMessageBox.Show("Barcode Not found." & Environment.NewLine & "This barcode doesn't exist in the stock list.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    txtSearchBarcode.Text = 0
                    txtSearchBarcode.SelectAll()
                    txtSearchBarcode.Focus()
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SearchUbarInGrid]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Return rowindex
    End Function
#End Region

#Region "Barcode entry on keydown event"
    Private Sub txtBarcode_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtBarcode.KeyDown
        ' Enter with no modifier keys runs one lookup per press; any other key just edits the box.
        If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            'This ubar is the integer value of ubarcode
            LoadBarcodeData()
        End If
    End Sub
#End Region

#Region "Locate current imported barcode with highlight"
    ''' <summary>
    ''' Only the BARCODE and STOCK cells change colour. Every other data row is reset to white on
    ''' black text, so exactly one row is highlighted at a time. The loop touches every row on each
    ''' scan.
    ''' </summary>
    Private Sub LocateCurrentImportedBarcode(ByVal rowindex As Integer)
        Try
            With flxData
                For i = 1 To .Rows.Count - 1
                    If i = rowindex Then
                        'Current row should be highlited
                        .GetCellRange(i, _flxcol.ubar).StyleNew.BackColor = Color.DarkGreen
                        .GetCellRange(i, _flxcol.ubar).StyleNew.ForeColor = Color.Yellow
                        .GetCellRange(i, _flxcol.stkQty).StyleNew.BackColor = Color.DarkGreen
                        .GetCellRange(i, _flxcol.stkQty).StyleNew.ForeColor = Color.Yellow
                    Else
                        'Other rows color should be set as normal
                        .GetCellRange(i, _flxcol.ubar).StyleNew.BackColor = Color.White
                        .GetCellRange(i, _flxcol.ubar).StyleNew.ForeColor = Color.Black
                        .GetCellRange(i, _flxcol.stkQty).StyleNew.BackColor = Color.White
                        .GetCellRange(i, _flxcol.stkQty).StyleNew.ForeColor = Color.Black
                    End If
                Next
                'Important line to locate it in grid
                .Row = 0
                ' Scrolls the grid so the given row sits at the top of the visible area.
                .TopRow = rowindex
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LocateCurrentImportedBarcode]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

#Region "Update stock total"
    ''' <summary>
    ''' Sums dqty and cqty over the lines of every -100 master for the company, in the connection's
    ''' own database only. Grouping by menutype yields at most one row. With no -100 masters there
    ''' is no row and both boxes show 0, and masters without lines add nothing to the sums.
    ''' </summary>
    Private Sub UpdateStockTotal()
        Dim invDt As New DataTable
        Dim sql As String = ""
        Try
            sql = "select ifnull(sum(btrans.dqty),0) as autostock,ifnull(sum(btrans.cqty),0) as mnulstock from billmaster left join btrans on (btrans.billtransid=billmaster.trnasid) where (billmaster.menutype=-100) And (billmaster.coid=" & _companyid & ") group by billmaster.menutype;"
            invDt = garretraCommon.GetData(sql, mysqlConn, False)
            If invDt.Rows.Count > 0 Then
                txtTotalAuto.Text = invDt.Rows(0)("autostock")
                txtTotalManual.Text = invDt.Rows(0)("mnulstock")
            Else
                txtTotalAuto.Text = 0
                txtTotalManual.Text = 0
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateStockTotal]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(invDt) Then
                invDt.Dispose()
            End If
        End Try
    End Sub
#End Region

#Region "Update Manual Stock"
    ''' <summary>
    ''' Writes the grid row's STOCK value as pqty, qty and cqty of the btrans line matching the
    ''' row's bill id and barcode, priced at the hidden rate. Example: STOCK 4 at rate 12.5 gives
    ''' amount 50.00. The master's tot_qty is then set to that same single-barcode quantity. Returns
    ''' False after showing the message if either statement throws.
    ''' </summary>
    Private Function UpdateManualStock(ByVal rowindex As Integer) As Boolean
        Dim retval As Boolean = False
        Dim sql As String = ""
        Dim billid As Integer = 0
        Dim ubarcode As Integer = 0
        Dim totalqty As Double = 0
        Dim rate As Double = 0
        Dim amount As Double = 0
        Try
            ' The input boxes are disabled during the writes so a second scan cannot start.
            ' DoEvents lets the cursor and the disabled state paint first, and Finally re-enables
            ' both boxes on every exit.
            Me.Cursor = Cursors.WaitCursor
            txtBarcode.Enabled = False
            txtSearchBarcode.Enabled = False
            Application.DoEvents()
            billid = flxData.Item(rowindex, _flxcol.billId)
            ubarcode = flxData.Item(rowindex, _flxcol.ubar)
            totalqty = flxData.Item(rowindex, _flxcol.stkQty)
            rate = flxData.Item(rowindex, _flxcol.rate)
            amount = Math.Round(totalqty * rate, 2)
            'This query can continue for the same barcode in fs db
            sql = "update btrans set pqty=@pqty,qty=@qty,cqty=@cqty,amount=@amount,machineno=@machineno where (billtransid=@billtransid) and (ubar=@ubar);"
            Using cmd As New MySqlCommand(sql, mysqlConn)
                cmd.CommandTimeout = mysqlConn.ConnectionTimeout
                cmd.Parameters.AddWithValue("@pqty", totalqty)
                cmd.Parameters.AddWithValue("@qty", totalqty)
                cmd.Parameters.AddWithValue("@cqty", totalqty)
                cmd.Parameters.AddWithValue("@amount", amount)
                ' machineno is stamped with the local time of the write, as text.
                cmd.Parameters.AddWithValue("@machineno", Now.ToString("dd/MM/yyyy hh:mm:ss tt"))
                cmd.Parameters.AddWithValue("@billtransid", billid)
                cmd.Parameters.AddWithValue("@ubar", ubarcode)
                cmd.ExecuteNonQuery()
            End Using
            'Update tot_qty in FS master, this tot_qty may be updated in purchase entry
            'This query can continue for the same master id in fs db
            sql = "update billmaster set tot_qty=@tot_qty where (trnasid=@trnasid);"
            Using cmd As New MySqlCommand(sql, mysqlConn)
                cmd.CommandTimeout = mysqlConn.ConnectionTimeout
                cmd.Parameters.AddWithValue("@tot_qty", totalqty)
                cmd.Parameters.AddWithValue("@trnasid", billid)
                cmd.ExecuteNonQuery()
            End Using
            retval = True
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateManualStock]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            txtBarcode.Enabled = True
            txtSearchBarcode.Enabled = True
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
        Return retval
    End Function
#End Region

#Region "Save Manual Stock Master"
    ''' <summary>
    ''' Copies one bill master from searchindb and returns True when it, and its lines unless
    ''' addmasteronly is set, are saved. The rebuild in LoadBarcodeData passes savingdb,
    ''' addmasteronly and oldbillid: the master keeps its id in savingdb and no lines are copied.
    ''' The previous-year scan passes only a grid row: the barcode, bill id and STOCK come from the
    ''' grid, and the master gets a new id in the current database.
    ''' </summary>
    Private Function SaveManualStockMaster(ByVal rowindex As Integer, ByVal searchindb As String, Optional ByVal savingdb As String = "", Optional ByVal addmasteronly As Boolean = False, Optional ByVal oldbillid As Integer = 0) As Boolean
        Dim retval As Boolean = False
        Dim billDt As New DataTable
        Dim sql As String = ""
        Dim billid As Integer = 0
        Dim ubarcode As Integer = 0
        Dim totalqty As Double = 0
        Dim accendyear As String = ""
        Dim mstrtrnasid As String = ""
        Dim billno As String = ""
        Dim billdate As String = ""
        Dim newbillid As Integer = 0
        Dim challn As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            txtBarcode.Enabled = False
            txtSearchBarcode.Enabled = False
            Application.DoEvents()
            ' An oldbillid of 0 means the values come from the grid row. Otherwise rowindex is
            ' ignored, and ubarcode and totalqty stay 0, so the rebuilt master gets tot_qty 0.
            If oldbillid = 0 Then
                ubarcode = flxData.Item(rowindex, _flxcol.ubar)
                billid = flxData.Item(rowindex, _flxcol.billId)
                totalqty = flxData.Item(rowindex, _flxcol.stkQty)
            Else
                'If bill id passed as argument from the calling method.
                billid = oldbillid
            End If
            accendyear = garretraCommon.GetAccountingEndingYear(searchindb)
            sql = "select trnasid,voucherno,coid,menutype,mnuactransid,actrnasid,bill,billdate,eptid,db,old_billid,py_menu from " & searchindb & ".billmaster where (trnasid=" & billid & ");"
            billDt = garretraCommon.GetData(sql, mysqlConn, False)
            If billDt.Rows.Count > 0 Then
                'Insert same record in prev db & mark old_billid as new biillid in the prev db
                If savingdb.Trim.Length = 0 Then
                    sql = "insert into billmaster (trnasid,voucherno,coid,menutype,mnuactransid,actrnasid,bill,billdate,eptid,db,old_billid,py_menu,tot_qty,challn) values (@trnasid,@voucherno,@coid,@menutype,@mnuactransid,@actrnasid,@bill,@billdate,@eptid,@db,@old_billid,@py_menu,@tot_qty,@challn);"
                Else
                    sql = "insert into " & savingdb & ".billmaster (trnasid,voucherno,coid,menutype,mnuactransid,actrnasid,bill,billdate,eptid,db,old_billid,py_menu,tot_qty,challn) values (@trnasid,@voucherno,@coid,@menutype,@mnuactransid,@actrnasid,@bill,@billdate,@eptid,@db,@old_billid,@py_menu,@tot_qty,@challn);"
                End If
                For Each r As DataRow In billDt.Rows
                    If savingdb.Trim.Length = 0 Then
                        ' With no saving database the row goes into the current database under an
                        ' id from GetMaxNo; with one it keeps the source id.
                        newbillid = garretraCommon.GetMaxNo("billmaster", "trnasid", mysqlConn, "")
                    Else
                        newbillid = billid
                    End If
                    mstrtrnasid = newbillid
                    ' The copied bill number gets an O prefix, so bill 125 is saved as O125, while
                    ' the source voucher number moves to challn.
                    billno = "O" & r("bill").ToString
                    billdate = Date.Parse(r("billdate")).ToString("yyyy/MM/dd")
                    challn = r("voucherno").ToString
                    'This line will insert the same old_billid in the fs db
                    'This query will be update the new id as old_billid in prev year db if current id inserted in fs db
                    Using cmd As New MySqlCommand(sql, mysqlConn)
                        cmd.CommandTimeout = mysqlConn.ConnectionTimeout
                        cmd.Parameters.AddWithValue("@trnasid", newbillid)
                        'Voucher no is same for prev & fs db
                        cmd.Parameters.AddWithValue("@voucherno", mstrtrnasid)
                        cmd.Parameters.AddWithValue("@coid", _companyid)
                        ' menutype is always -100 whatever the source master's type, which is what
                        ' makes the copy count toward the totals and visible to later lookups.
                        cmd.Parameters.AddWithValue("@menutype", _menuType)
                        cmd.Parameters.AddWithValue("@mnuactransid", r("mnuactransid"))
                        cmd.Parameters.AddWithValue("@actrnasid", r("actrnasid"))
                        cmd.Parameters.AddWithValue("@bill", billno)
                        cmd.Parameters.AddWithValue("@billdate", billdate)
                        'Created by user of prev db
                        cmd.Parameters.AddWithValue("@eptid", r("eptid"))
                        ' Records the source database name beside old_billid, so the copy points
                        ' back to where it came from.
                        cmd.Parameters.AddWithValue("@db", searchindb)
                        'Actual stock id in prev db, its also used to delete the actual transaction of stock bill in prev db
                        cmd.Parameters.AddWithValue("@old_billid", billid)
                        'This value is "-100"
                        cmd.Parameters.AddWithValue("@py_menu", r("py_menu"))
                        cmd.Parameters.AddWithValue("@tot_qty", totalqty)
                        cmd.Parameters.AddWithValue("@challn", challn)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
                ' A zero id from GetMaxNo, or a zero source id, leaves the result False. Otherwise
                ' the lines are copied from the same source database, using the original bill id
                ' and the barcode from the grid.
                If newbillid > 0 Then
                    'Save transactions
                    If Not addmasteronly Then
                        'From this point newid is fs stock bill id, oldbillid is actual stock bill id & billid is prev purch vh id 
                        retval = SaveManualStockTransaction(newbillid, billid, ubarcode, searchindb)
                    Else
                        retval = True
                    End If
                End If
            Else
                ' In the rebuild case LoadBarcodeData then carries on with the rows it already
                ' had, whose bill id is still 0.
                XtraMessageBox.Show("Invoice not found." & Environment.NewLine & "The purchase invoice doesn't exist in the previous year.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[SaveManualStock]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(billDt) Then
                billDt.Dispose()
            End If
            txtBarcode.Enabled = True
            txtSearchBarcode.Enabled = True
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
        Return retval
    End Function
#End Region

#Region "Save Manual Stock Transaction"
    ''' <summary>
    ''' Copies every btrans line of bill billid with barcode ubar from searchindb into the current
    ''' database under newbillid, each as a single counted unit: qty, pqty and cqty are 1. Returns
    ''' True only when at least one source line exists and all inserts succeed.
    ''' </summary>
    Private Function SaveManualStockTransaction(ByVal newbillid As Integer, ByVal billid As Integer, ByVal ubar As Integer, ByVal searchindb As String) As Boolean
        Dim retval As Boolean = False
        Dim transDt As New DataTable
        Dim sql As String = ""
        Dim billdate As String = ""
        Dim trnastrnsid As String = ""
        Dim cmd As MySqlCommand = Nothing
        Dim counter As Integer = 0
        Dim rate As Double = 0
        Dim amount As Double = 0
        Try
            sql = "select * from " & searchindb & ".btrans where (billtransid=" & billid & ") and (ubar=" & ubar & ");"
            transDt = garretraCommon.GetData(sql, mysqlConn, False)
            If transDt.Rows.Count > 0 Then
                sql = "insert into btrans (trnasid,billtransid,srno,desc1,desc2,qty,pqty,rate,amount,itemcode,companyid,acitemrate,billdt,prate,srate,menu_type,ubar,recuniq,gst_sgr,cqty,machineno,netrate,weight,kgdiff) values (@trnasid,@billtransid,@srno,@desc1,@desc2,@qty,@pqty,@rate,@amount,@itemcode,@companyid,@acitemrate,@billdt,@prate,@srate,@menu_type,@ubar,@recuniq,@gst_sgr,@cqty,@machineno,@netrate,@weight,@kgdiff);"
                ' One command is reused for every row. Parameters.Clear after each execute keeps
                ' the parameter names from being added twice.
                cmd = New MySqlCommand(sql, mysqlConn)
                cmd.CommandTimeout = mysqlConn.ConnectionTimeout
                For Each row As DataRow In transDt.Rows
                    ' Each copied line gets an id made of the new bill id padded to 12 digits, a
                    ' dot, and the counter padded to 3. For bill 57 the first line gives
                    ' 000000000057.001. The counter also becomes srno.
                    counter += 1
                    'New trnas id for new db
                    trnastrnsid = Format(newbillid, Replace(Space(12), " ", "0")) & "." & Format(counter, Replace(Space(3), " ", "0"))
                    ' billdt is parsed and rewritten as yyyy/MM/dd, the same format used for the
                    ' master's billdate.
                    billdate = Date.Parse(row("billdt")).ToString("yyyy/MM/dd")
                    rate = row("rate")
                    ' amount is one unit at the rate, so a rate of 12.456 stores 12.46.
                    amount = Math.Round(1 * rate, 2)
                    cmd.Parameters.AddWithValue("@trnasid", trnastrnsid)
                    cmd.Parameters.AddWithValue("@billtransid", newbillid)
                    cmd.Parameters.AddWithValue("@srno", counter)
                    cmd.Parameters.AddWithValue("@desc1", row("desc1"))
                    cmd.Parameters.AddWithValue("@desc2", row("desc2"))
                    cmd.Parameters.AddWithValue("@qty", 1)
                    cmd.Parameters.AddWithValue("@pqty", 1)
                    cmd.Parameters.AddWithValue("@rate", rate)
                    cmd.Parameters.AddWithValue("@amount", amount)
                    cmd.Parameters.AddWithValue("@itemcode", row("itemcode"))
                    cmd.Parameters.AddWithValue("@companyid", _companyid)
                    ' acitemrate and prate both take the source rate; srate and netrate are copied
                    ' unchanged.
                    cmd.Parameters.AddWithValue("@acitemrate", rate)
                    cmd.Parameters.AddWithValue("@billdt", billdate)
                    cmd.Parameters.AddWithValue("@prate", rate)
                    cmd.Parameters.AddWithValue("@srate", row("srate"))
                    cmd.Parameters.AddWithValue("@netrate", row("netrate"))
                    ' menu_type -100 lets GetBarcodeData find the copied line on the next scan and
                    ' puts its quantity into the totals.
                    cmd.Parameters.AddWithValue("@menu_type", _menuType)
                    cmd.Parameters.AddWithValue("@ubar", row("ubar"))
                    cmd.Parameters.AddWithValue("@recuniq", row("recuniq"))
                    cmd.Parameters.AddWithValue("@gst_sgr", row("gst_sgr"))
                    cmd.Parameters.AddWithValue("@cqty", 1)
                    cmd.Parameters.AddWithValue("@machineno", Now.ToString("dd/MM/yyyy hh:mm:ss tt"))
                    cmd.Parameters.AddWithValue("@weight", row("weight"))
                    cmd.Parameters.AddWithValue("@kgdiff", row("kgdiff"))
                    cmd.ExecuteNonQuery()
                    cmd.Parameters.Clear()
                Next
                retval = True
            End If
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[SaveManualStockTransaction]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(cmd) Then
                cmd.Dispose()
            End If
            If Not IsNothing(transDt) Then
                transDt.Dispose()
            End If
        End Try
        Return retval
    End Function
#End Region

#End Region

#Region "Locate Barcode"
    Private Sub txtSearchBarcode_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSearchBarcode.KeyDown
        ' Enter moves the grid cursor to the typed barcode, or warns when it is absent. The
        ' returned row index is not used.
        If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            'This ubar is the integer value of ubarcode
            SearchUbarInGrid(Val(txtSearchBarcode.Text), True)
        End If
    End Sub
#End Region

End Class
