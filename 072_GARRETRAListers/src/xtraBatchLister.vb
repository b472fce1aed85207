' Shows a modal picker of stock batches for one company, filtered by item description, and returns
' the chosen batch as a one-row DataTable. xShow builds the result columns and grid layout in
' SetGrid, then writes the item name into the search box, whose change event runs LoadBatchList to
' query MySQL and fill the grid before the dialog opens. Every later edit of the search text
' reloads the grid. Enter, double-click or the Select button run SelectItem, which copies the
' current row into _RDTABLE and closes; Close or Escape set _RDTABLE to Nothing instead.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Public Class xtraBatchLister

    Private _CONN As MySqlConnection
    Private _COMMN As comfunc
    ''' <summary>
    ''' Result handed back by xShow: columns added in SetGrid, one row added by SelectItem, or
    ''' Nothing after Close or Escape; closing any other way leaves it empty.
    ''' </summary>
    Private _RDTABLE As DataTable
    Private _COMPANYID As Integer

    ''' <summary>
    ''' Index of each logical column in FLX; the values assigned in SetGrid, not the declaration
    ''' order, fix the layout.
    ''' </summary>
    Private Structure fcol
        Dim item As Integer
        Dim pdate As Integer
        Dim batch As Integer
        Dim expiry As Integer
        Dim prate As Integer
        Dim srate As Integer
        Dim stock As Integer
        Dim expmonth As Integer
        Dim expyear As Integer
        Dim itemid As Integer
        Dim itcode As Integer
    End Structure
    Private _fcol As fcol

    Public Sub New(mysqlConn As MySqlConnection)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _RDTABLE = New DataTable
        _COMMN = New comfunc
        _CONN = mysqlConn
    End Sub

    Public Function xShow(parant As Form, CompanyID As Integer, ItemName As String) As DataTable
        Me.Text = "Batch Stock List"
        _COMPANYID = CompanyID
        ' Enabled only once LoadBatchList finds at least one batch.
        BTN_SELECT.Enabled = False
        If SetGrid() Then
            ' Setting the text raises EditValueChanged, so the grid is already loaded before
            ' ShowDialog.
            TXT_SEARCH.Text = ItemName
            ' Queues an End key so the caret sits after the prefilled text once the dialog takes
            ' input.
            SendKeys.Send("{END}")
            Me.ShowDialog(parant)
        Else
            CloseMe()
        End If
        ' Read after ShowDialog returns, so it holds whatever SelectItem or BTN_CLOSE_Click left
        ' in the field.
        Return _RDTABLE
    End Function

    Private Function SetGrid() As Boolean
        Dim r As Boolean = False
        Dim wid As Integer = 0
        Try
            ' Column names here must match the names SelectItem writes.
            _RDTABLE.Columns.Add("DESC1", GetType(String))
            _RDTABLE.Columns.Add("BATCHNO", GetType(String))
            _RDTABLE.Columns.Add("EXP_MNT", GetType(String))
            _RDTABLE.Columns.Add("EXP_YEAR", GetType(String))
            _RDTABLE.Columns.Add("ITEMCODE", GetType(String))
            _RDTABLE.Columns.Add("RATE", GetType(String))
            _RDTABLE.Columns.Add("ITCODE", GetType(String))
            With _fcol
                .item = 0
                .pdate = 1
                .batch = 2
                .expiry = 3
                .prate = 4
                .srate = 5
                .stock = 6
                .itemid = 7
                .expmonth = 8
                .expyear = 9
                .itcode = 10
            End With
            With FLX
                .AllowEditing = False
                .Rows.Count = 1
                .Cols.Count = 11
                .Cols.Fixed = 0
                .Cols(_fcol.item).Caption = "ITEM"
                .Cols(_fcol.pdate).Caption = "PUR. DT."
                .Cols(_fcol.batch).Caption = "BATCH NO"
                .Cols(_fcol.expiry).Caption = "EXPIRY"
                .Cols(_fcol.prate).Caption = "PUR. RATE"
                .Cols(_fcol.srate).Caption = "SALE RATE"
                .Cols(_fcol.stock).Caption = "STOCK"
                .Cols(_fcol.itemid).Caption = "ID"
                .Cols(_fcol.expmonth).Caption = "EXPMONTH"
                .Cols(_fcol.expyear).Caption = "EXPYEAR"
                .Cols(_fcol.itcode).Caption = "ITCODE"

                .Cols(_fcol.item).Width = 100
                .Cols(_fcol.pdate).Width = 90
                .Cols(_fcol.batch).Width = 100
                .Cols(_fcol.expiry).Width = 120
                .Cols(_fcol.prate).Width = 80
                .Cols(_fcol.srate).Width = 80
                .Cols(_fcol.stock).Width = 80
                .Cols(_fcol.itemid).Width = 100
                ' The last four columns stay hidden but still hold the raw values SelectItem
                ' copies out.
                .Cols(_fcol.itemid).Visible = False
                .Cols(_fcol.expmonth).Visible = False
                .Cols(_fcol.expyear).Visible = False
                .Cols(_fcol.itcode).Visible = False

                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If i <> _fcol.item Then wid += .Cols(i).Width
                    End If
                Next
                ' The item column takes the leftover width: the other visible widths are
                ' 90+100+120+80+80+80 = 550, so an 800-wide grid gives 800-550-20 = 230. Hidden
                ' columns are skipped by the loop above.
                .Cols(_fcol.item).Width = .Width - wid - 20
            End With
            r = True
        Catch ex As Exception
            r = False
            XtraMessageBox.Show("[SetGrid]" & vbNewLine & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return r
    End Function

    Private Sub CloseMe()
        Try
            ' Resets the column map to zeros, drops the helper and disposes the form; any
            ' exception is swallowed.
            _fcol = Nothing
            _COMMN = Nothing
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        ' Clearing the result before closing is what tells the xShow caller nothing was chosen.
        _RDTABLE = Nothing
        Me.Close()
    End Sub

    Private Sub xtraBatchLister_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Function LoadBatchList() As Boolean
        Dim r As Boolean = False
        Dim q As String = ""
        Dim dgTable As New DataTable
        Dim lkp_str As String = TXT_SEARCH.Text
        Dim curr As Integer = 0
        Try
            ' Stock per batch and item is the quantity on bills with MenuType 100-199 minus the
            ' quantity on bills with MenuType 201-299 for the same company, batch and item; for
            ' example, 10 on the first kind and 4 on the second gives STOK 6. IFNULL keeps the
            ' full quantity when the subquery has no match, and HAVING drops batches at zero or
            ' below. The search text matches anywhere in desc1 after being escaped.
            q = "select SUM(btrans.QTY)-IFNULL(TBLE.QTY,0) AS STOK,btrans.* from " _
                & "billmaster " _
                & "left join btrans on (billmaster.TrnasID=btrans.BILLTRANSID) " _
                & "Left Join (select sum(btrans.QTY) as QTY,btrans.BATCHNO,btrans.ITEMCODE FROM " _
                & "billmaster " _
                & "left join btrans on (billmaster.TrnasID=btrans.BILLTRANSID) " _
                & "where " _
                & "(billmaster.MenuType between 201 and 299) and (billmaster.CoID=" & _COMPANYID & ") " _
                & "group by btrans.BATCHNO,btrans.ITEMCODE) TBLE ON (TBLE.BATCHNO=btrans.BATCHNO AND TBLE.ITEMCODE=btrans.ITEMCODE) " _
                & "where (billmaster.MenuType between 100 and 199) and (billmaster.CoID=" & _COMPANYID & ") and (btrans.desc1 like '%" & MySqlHelper.EscapeString(lkp_str) & "%') " _
                & "group by btrans.BATCHNO,btrans.ITEMCODE having (STOK>0) " _
                & "order by btrans.desc1,btrans.BATCHNO,billmaster.BillDate;"
            dgTable = _COMMN.GetData(q, _CONN, False)
            LBL_MSG.Text = dgTable.Rows.Count.ToString & " item(s) found"
            With FLX
                ' Row 0 is the caption row, so data rows run from 1 to the row count.
                .Rows.Count = dgTable.Rows.Count + 1
                For Each rw As DataRow In dgTable.Rows
                    curr += 1
                    .Item(curr, _fcol.item) = rw("desc1")
                    ' billdt comes from the btrans.* columns of the query.
                    .Item(curr, _fcol.pdate) = Date.Parse(rw("billdt")).ToString("dd/MM/yyyy")
                    .Item(curr, _fcol.batch) = rw("batchno")
                    ' Builds the first day of the expiry month; exp_mnt 3 and exp_year 25 give
                    ' "01/3/25", which matches d/M/yy and shows as "March 2025".
                    .Item(curr, _fcol.expiry) = Date.ParseExact("01/" & rw("exp_mnt") & "/" & rw("exp_year"), New String() {"d/M/yyyy", "d/M/yy"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None).ToString("MMMM yyyy")
                    ' Val turns the value into a Double, and the grid shows it with two decimals.
                    .Item(curr, _fcol.prate) = Val(rw("rate")).ToString("0.00")
                    .Item(curr, _fcol.srate) = Val(rw("srate")).ToString("0.00")
                    .Item(curr, _fcol.stock) = Val(rw("stok")).ToString("0.00")
                    .Item(curr, _fcol.itemid) = rw("itemcode")
                    .Item(curr, _fcol.expmonth) = rw("exp_mnt")
                    .Item(curr, _fcol.expyear) = rw("exp_year")
                    .Item(curr, _fcol.itcode) = rw("itcode")
                Next
                If dgTable.Rows.Count > 0 Then
                    BTN_SELECT.Enabled = True
                    .Row = 1
                Else
                    ' A row of -1 clears the selection, so SelectItem's rc > 0 check makes Select
                    ' and Enter do nothing.
                    .Row = -1
                End If
            End With
        Catch ex As Exception
            r = False
            XtraMessageBox.Show("[LoadBatchList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The grid has its own copies of the values, so the query table can go.
            dgTable.Dispose()
        End Try
        Return r
    End Function

    Private Sub TXT_SEARCH_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_SEARCH.EditValueChanged
        LoadBatchList()
    End Sub

    Private Sub TXT_SEARCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SEARCH.KeyDown
        With FLX
            ' Lets Up and Down move the grid selection while focus stays in the search box, kept
            ' within rows 1 to Rows.Count - 1; Handled stops the editor from also acting on the
            ' key.
            If FLX.Rows.Count > 1 Then
                If Not e.Control And Not e.Shift And Not e.Alt Then
                    If e.KeyCode = Keys.Up Then
                        If .Row > 1 Then .Row -= 1 : e.Handled = True
                    End If
                    If e.KeyCode = Keys.Down Then
                        If .Row < .Rows.Count - 1 Then .Row += 1 : e.Handled = True
                    End If
                    If e.KeyCode = Keys.Enter Then SelectItem()
                End If
            End If
        End With
    End Sub

    Private Sub xtraBatchLister_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        With e
            If Not .Control And Not .Shift And Not .Alt Then
                ' Routes Escape through the Close button so the result is cleared just as with a
                ' click.
                If .KeyCode = Keys.Escape Then BTN_CLOSE.PerformClick()
            End If
        End With
    End Sub

    Private Sub SelectItem()
        Dim rc As Integer
        Dim rData As DataRow
        rc = FLX.Row
        Try
            If rc > 0 Then
                With FLX
                    rData = _RDTABLE.NewRow
                    ' GetDataDisplay returns the text shown in the cell, so rates arrive as
                    ' formatted strings such as "12.50".
                    rData("DESC1") = .GetDataDisplay(rc, _fcol.item)
                    rData("BATCHNO") = .GetDataDisplay(rc, _fcol.batch)
                    ' Month and year come from the hidden raw columns, not from the formatted
                    ' EXPIRY text.
                    rData("EXP_MNT") = .GetDataDisplay(rc, _fcol.expmonth)
                    rData("EXP_YEAR") = .GetDataDisplay(rc, _fcol.expyear)
                    rData("ITEMCODE") = .GetDataDisplay(rc, _fcol.itemid)
                    ' RATE takes the sale rate, not the purchase rate.
                    rData("RATE") = .GetDataDisplay(rc, _fcol.srate)
                    rData("ITCODE") = .GetDataDisplay(rc, _fcol.itcode)
                    _RDTABLE.Rows.Add(rData)
                    ' Closing ends ShowDialog in xShow, which then returns this row.
                    Me.Close()
                End With
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SelectItem]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            rData = Nothing
        End Try
    End Sub

    Private Sub BTN_SELECT_Click(sender As Object, e As EventArgs) Handles BTN_SELECT.Click
        SelectItem()
    End Sub

    Private Sub FLX_DoubleClick(sender As Object, e As EventArgs) Handles FLX.DoubleClick
        SelectItem()
    End Sub

    Private Sub FLX_KeyDown(sender As Object, e As KeyEventArgs) Handles FLX.KeyDown
        With e
            If Not .Control And Not .Shift And Not .Alt Then
                ' Enter in the grid goes through the Select button rather than calling SelectItem
                ' directly.
                If .KeyCode = Keys.Enter Then BTN_SELECT.PerformClick()
            End If
        End With
    End Sub
End Class
