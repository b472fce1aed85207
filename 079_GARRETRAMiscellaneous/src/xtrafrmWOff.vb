''' <summary>
''' Lets the user pick a kind of document and a status, load the matching records for one company
''' into a checkbox grid, tick some of them, and flip a status column on each ticked record in the
''' database. The constructor opens one MySQL connection that stays open and is shared by the load
''' and save steps until CloseMe closes it. LoadData picks both the query and the column name kept
''' in _COLUMN, and SaveChanges later writes to that same column for the ticked rows. Changing the
''' type or the filter empties the grid, so the rows that get saved always come from a load made
''' with the current selections. Column positions come from flxCols, which SetCtrls fills before any
''' grid access.
''' </summary>
Public Class xtrafrmWOff
    ''' <summary>
    ''' Holds the grid column index for each field. Every grid read and write goes through it, so
    ''' SetCtrls must assign it before the grid is loaded or saved.
    ''' </summary>
    Private flxCols As flxCol
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _COMPANYID As Int32
    Private _COMN As GARRETRA.Common.comfunc
    ''' <summary>
    ''' Name of the status column that the last LoadData filtered on. SaveChanges writes to this
    ''' same column, so it is only meaningful after a load.
    ''' </summary>
    Private _COLUMN As String


    ''' <summary>
    ''' One integer per grid column giving that column's position. SetCtrls assigns them 0 to 10 in
    ''' display order, and that matches the column count of 11 set on the grid.
    ''' </summary>
    Private Structure flxCol
        Dim srno As Integer
        Dim sel As Integer
        Dim vhno As Integer
        Dim bno As Integer
        Dim party As Integer
        Dim amt As Integer
        Dim bpcs As Integer
        Dim bqty As Integer
        Dim id As Integer
        Dim rmk As Integer
        Dim menu As Integer
    End Structure
    ''' <summary>
    ''' Creates the service and helper objects, then opens the connection that every later query
    ''' uses. If the open fails, the error is shown and the form is torn down through CloseMe, which
    ''' runs while the constructor is still executing.
    ''' </summary>
    Sub New(ByVal database As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(database)
        _COMN = New GARRETRA.Common.comfunc
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' Stores the company used in every query's CoID or companyid filter, then shows the form owned
    ''' by parant only when the grid was set up without error. On failure the form is disposed
    ''' instead of shown.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Int32, ByVal CoNature As String)
        Me.Text = "Manage Pending or Stock"
        _COMPANYID = CompanyID
        _COLUMN = ""
        If SetCtrls() Then
            Me.Show(parant)
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Puts both combos on their first entry, assigns the column indices and builds an empty grid
    ''' that has only its fixed header row. Returns False and shows the error if any step throws,
    ''' and xShow then closes the form.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim FUNCRETURN As Boolean = False
        Try
            BTN_APPLY.Enabled = False

            ' Index 0 of the filter is the one whose loaded rows are then marked with '1' by
            ' SaveChanges, as long as the apply button text matches.
            CMB_TYPE.SelectedIndex = 0
            CMB_FILTER.SelectedIndex = 0

            With flxCols
                .srno = 0
                .sel = 1
                .vhno = 2
                .bno = 3
                .party = 4
                .amt = 5
                .bpcs = 6
                .bqty = 7
                .id = 8
                .rmk = 9
                .menu = 10
            End With

            With FLX
                .AllowFiltering = True
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Eleven columns, the first fixed, to match the eleven indices in flxCols.
                .Cols.Count = 11
                .Cols.Fixed = 1


                .Cols(flxCols.srno).Caption = "SRNO"
                .Cols(flxCols.sel).Caption = "SEL"
                .Cols(flxCols.vhno).Caption = "VHNO"
                .Cols(flxCols.bno).Caption = "BNO/CHNO"
                .Cols(flxCols.party).Caption = "PARTY"
                .Cols(flxCols.amt).Caption = "AMOUNT"
                .Cols(flxCols.bpcs).Caption = "BAL PCS"
                .Cols(flxCols.bqty).Caption = "BAL QTY"
                .Cols(flxCols.id).Caption = "ID"
                .Cols(flxCols.rmk).Caption = "REMARK"
                .Cols(flxCols.menu).Caption = "MENU"

                .Cols(flxCols.srno).Width = 50
                .Cols(flxCols.sel).Width = 45
                .Cols(flxCols.vhno).Width = 75
                .Cols(flxCols.bno).Width = 75
                .Cols(flxCols.amt).Width = 80
                .Cols(flxCols.bpcs).Width = 70
                .Cols(flxCols.bqty).Width = 80
                .Cols(flxCols.party).Width = 190
                .Cols(flxCols.rmk).Width = 100
                .Cols(flxCols.menu).Width = 120

                ' A Boolean column is drawn as a checkbox, and GetCellCheck and SetCellCheck work
                ' on it elsewhere.
                .Cols(flxCols.sel).DataType = GetType(Boolean)
                ' The record key stays in the grid so SaveChanges can build its update from it,
                ' but it is never shown.
                .Cols(flxCols.id).Visible = False
                .Cols(flxCols.bno).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
            End With

            _Services.SetFlexGridAppearance(Me, Nothing, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            FUNCRETURN = True

        Catch ex As Exception
            FUNCRETURN = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return FUNCRETURN
    End Function

    ''' <summary>
    ''' Any close path, including the close button and F9, ends here, so the connection is closed
    ''' whenever the form closes.
    ''' </summary>
    Private Sub xtrafrmWOff_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Shortcuts: F9 closes, Ctrl+S applies and F5 loads, each only with no other modifier held.
    ''' PerformClick does nothing while the target button is disabled, so the shortcuts follow the
    ''' buttons' enabled state.
    ''' </summary>
    Private Sub xtrafrmWOff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Windows.Forms.Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If

        If e.Control = True And e.Alt = False And e.Shift = False And e.KeyCode = Windows.Forms.Keys.S Then
            BTN_APPLY.PerformClick()
        End If

        If e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Windows.Forms.Keys.F5 Then
            BTN_LOAD.PerformClick()
        End If
    End Sub

    Private Sub xtrafrmWOff_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Drops the helper objects and disposes the form. The connection is closed in Finally so that
    ''' it is released even if disposing throws, and a connection that is already closed is left as
    ''' it is.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMN = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the SEL column can be edited, so this is the single place where a checkbox change
    ''' re-evaluates whether Apply may be used.
    ''' </summary>
    Private Sub FLX_GRD_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        If e.Col = flxCols.sel Then
            BTN_APPLY.Enabled = IsAnyItemSelected()
        End If
    End Sub

    Private Sub FLX_GRD_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        ' Cancels edits on every column except the checkbox, so loaded values cannot be changed by
        ' hand.
        If e.Col <> flxCols.sel Then e.Cancel = True
    End Sub
    ''' <summary>
    ''' Scans the data rows from 1, which skips the fixed header row, and stops at the first checked
    ''' one. An empty grid gives False.
    ''' </summary>
    Private Function IsAnyItemSelected() As Boolean
        Dim FUNCRETURN As Boolean = False
        Try
            With FLX
                For i = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, flxCols.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then FUNCRETURN = True : Exit For
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsAnyItemSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return FUNCRETURN
    End Function

    Private Sub BTN_LOAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_LOAD.Click
        LoadData()
    End Sub
    ''' <summary>
    ''' Builds a query from CMB_TYPE and CMB_FILTER, runs it on the shared connection and refills
    ''' the grid. It returns True only when a query ran and the grid was filled. The buttons are
    ''' disabled while it runs and Load is re-enabled in Finally.
    ''' </summary>
    Private Function LoadData() As Boolean
        Dim FUNCRETURN As Boolean = False
        Dim strQuery As String = ""
        Dim dt As DataTable = New DataTable
        Dim upd As String = ""
        Dim ik As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            BTN_LOAD.Enabled = False
            BTN_APPLY.Enabled = False
            Application.DoEvents()

            ' The filter's index becomes the status value compared in the query: index 0 loads
            ' rows whose status column is '0', and index 1 loads rows where it is '1'.
            upd = CMB_FILTER.SelectedIndex.ToString

            ' Each case sets the status column name and a query over a MenuType range. Every query
            ' returns the same aliases (VHNO, BNO, PARTY, AMT, BPCS, BQTY, ID, Remarks, menu), so
            ' the fill loop below works for all of them. BPCS and BQTY are always the literal 0.
            Select Case CMB_TYPE.SelectedIndex
                Case 0 'Purchases
                    _COLUMN = "upd"
                    strQuery = "select billmaster.VoucherNo as VHNO,billmaster.Bill AS BNO, ifnull(accountmaster.acname,space(1)) as PARTY," & _
                        "billmaster.NetAmount as AMT,0 AS BPCS,0 AS BQTY,billmaster.trnasid as ID,billmaster.Remarks,ifnull(menumaster.menudesc,'') as menu from billmaster" & _
                        " left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid)" & _
                        " left join menumaster on (menumaster.menutype=billmaster.menutype)" & _
                        " where (billmaster.MenuType between 100 and 199) and (billmaster.CoID=" & _COMPANYID & ") and (billmaster.upd='" & upd & "')" & _
                         " order by billmaster.BillDate,billmaster.VoucherNo;"
                Case 1 'Sales
                    _COLUMN = "upd"
                    strQuery = "select billmaster.VoucherNo as VHNO,billmaster.Bill AS BNO, ifnull(accountmaster.acname,space(1)) as PARTY," & _
                        "billmaster.NetAmount as AMT,0 AS BPCS,0 AS BQTY,billmaster.trnasid as ID,billmaster.Remarks,ifnull(menumaster.menudesc,'') as menu from billmaster" & _
                        " left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid)" & _
                        " left join menumaster on (menumaster.menutype=billmaster.menutype)" & _
                        " where (billmaster.MenuType between 200 and 299) and (billmaster.CoID=" & _COMPANYID & ") and (billmaster.upd='" & upd & "')" & _
                         " order by billmaster.BillDate,billmaster.VoucherNo;"
                Case 2 'Purchases Order
                    ' With an empty query, the check below shows a notice and the grid is left as
                    ' it was. _COLUMN keeps whatever value it had before.
                    strQuery = ""
                Case 3 'Sales Order
                    _COLUMN = "takacleared"
                    strQuery = "select billmaster.VoucherNo as VHNO,billmaster.Bill AS BNO, ifnull(accountmaster.acname,space(1)) as PARTY," & _
                        "billmaster.NetAmount as AMT,0 AS BPCS,0 AS BQTY,billmaster.trnasid as ID,billmaster.Remarks,ifnull(menumaster.menudesc,'') as menu from billmaster" & _
                        " left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid)" & _
                        " left join menumaster on (menumaster.menutype=billmaster.menutype)" & _
                        " where (billmaster.MenuType between 200001 and 200099) and (billmaster.CoID=" & _COMPANYID & ") and (billmaster.takacleared='" & upd & "')" & _
                         " order by billmaster.BillDate,billmaster.VoucherNo;"
                Case 4 'Sales Challan
                    _COLUMN = "takacleared"
                    strQuery = "select billmaster.VoucherNo as VHNO,billmaster.Bill AS BNO, ifnull(accountmaster.acname,space(1)) as PARTY," & _
                        "billmaster.NetAmount as AMT,0 AS BPCS,0 AS BQTY,billmaster.trnasid as ID,billmaster.Remarks,ifnull(menumaster.menudesc,'') as menu from billmaster" & _
                        " left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid)" & _
                        " left join menumaster on (menumaster.menutype=billmaster.menutype)" & _
                        " where (billmaster.MenuType between 2200 and 2299) and (billmaster.CoID=" & _COMPANYID & ") and (billmaster.takacleared='" & upd & "')" & _
                         " order by billmaster.BillDate,billmaster.VoucherNo;"
                Case 5 'Gray Purchase
                    _COLUMN = "takacleared"
                    strQuery = "select billmaster.VoucherNo as VHNO,billmaster.Bill AS BNO, ifnull(accountmaster.acname,space(1)) as PARTY," & _
                        "billmaster.NetAmount as AMT,0 AS BPCS,0 AS BQTY,billmaster.trnasid as ID,billmaster.Remarks,ifnull(menumaster.menudesc,'') as menu from billmaster" & _
                        " left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid)" & _
                        " left join menumaster on (menumaster.menutype=billmaster.menutype)" & _
                        " where (billmaster.MenuType between 1100 and 1199) and (billmaster.CoID=" & _COMPANYID & ") and (billmaster.takacleared='" & upd & "')" & _
                         " order by billmaster.VoucherNo,billmaster.BillDate;"
                ' Uses the same MenuType range as case 11, but this case filters and saves on upd,
                ' while case 11 uses takacleared.
                Case 6 'Finish From Mill
                    _COLUMN = "upd"
                    strQuery = "select billmaster.VoucherNo as VHNO,billmaster.Bill AS BNO, ifnull(accountmaster.acname,space(1)) as PARTY," & _
                        "billmaster.NetAmount as AMT,0 AS BPCS,0 AS BQTY,billmaster.trnasid as ID,billmaster.Remarks,ifnull(menumaster.menudesc,'') as menu from billmaster" & _
                        " left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid)" & _
                        " left join menumaster on (menumaster.menutype=billmaster.menutype)" & _
                        " where (billmaster.MenuType between 4101 and 4199) and (billmaster.CoID=" & _COMPANYID & ") and (billmaster.upd='" & upd & "')" & _
                         " order by billmaster.BillDate,billmaster.VoucherNo;"

                Case 7 'Handwork Outward
                    _COLUMN = "takacleared"
                    strQuery = "select billmaster.VoucherNo as VHNO,billmaster.Bill AS BNO, ifnull(accountmaster.acname,space(1)) as PARTY," & _
                        "billmaster.NetAmount as AMT,0 AS BPCS,0 AS BQTY,billmaster.trnasid as ID,billmaster.Remarks,ifnull(menumaster.menudesc,'') as menu from billmaster" & _
                        " left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid)" & _
                        " left join menumaster on (menumaster.menutype=billmaster.menutype)" & _
                        " where (billmaster.MenuType between 5200 and 5299) and (billmaster.CoID=" & _COMPANYID & ") and (billmaster.takacleared='" & upd & "')" & _
                         " order by billmaster.BillDate,billmaster.VoucherNo;"
                ' Unlike the other billmaster cases, the party name is joined through
                ' mnuactransid. The range 10010 to 10010 matches a single menu type.
                Case 8 'Agency RG
                    _COLUMN = "upd"
                    strQuery = "select billmaster.VoucherNo as VHNO,billmaster.Bill AS BNO, ifnull(accountmaster.acname,space(1)) as PARTY," & _
                        "billmaster.NetAmount as AMT,0 AS BPCS,0 AS BQTY,billmaster.trnasid as ID,billmaster.Remarks,ifnull(menumaster.menudesc,'') as menu from billmaster" & _
                        " left join accountmaster on (accountmaster.trnasid=billmaster.mnuactransid)" & _
                        " left join menumaster on (menumaster.menutype=billmaster.menutype)" & _
                        " where (billmaster.MenuType between 10010 and 10010) and (billmaster.CoID=" & _COMPANYID & ") and (billmaster.upd='" & upd & "')" & _
                         " order by billmaster.BillDate,billmaster.VoucherNo;"


                ' The only case that reads from the recdtrn_ag tables. ID is the recdtrn_trans_ag
                ' key, which is why SaveChanges sends case 9 updates to that table. Only EXCESS
                ' rows of menu type 3002 are returned.
                Case 9 'Agency EXCESS PAYMENT 
                    _COLUMN = "expayupd"
                    strQuery = "select recdtrn_ag.VoucherNo as VHNO,space(1) AS BNO,ifnull(accountmaster.acname,space(1)) as PARTY" & _
                    ",recdtrn_ag.Amount as AMT,0 AS BPCS,0 AS BQTY,recdtrn_trans_ag.TrnasID as ID,recdtrn_ag.Remarks as Remarks,ifnull(menumaster.menudesc,'') as menu " & _
                    "from recdtrn_ag left join recdtrn_trans_ag on (recdtrn_ag.trnasid=recdtrn_trans_ag.slipid)" & _
                    " left join accountmaster on (accountmaster.trnasid=recdtrn_ag.AcTransID)" & _
                    " left join menumaster on (menumaster.menutype=recdtrn_ag.mnutype) where (recdtrn_ag.mnutype=3002) and (recdtrn_ag.companyid=" & _COMPANYID & ")" & _
                    " and (recdtrn_trans_ag.ALBehavior='EXCESS') and (recdtrn_trans_ag.expayupd='" & upd & "')" & _
                    " order by recdtrn_ag.TransDate,recdtrn_ag.VoucherNo;"

                Case 10 'Purchase
                    _COLUMN = "takacleared"
                    strQuery = "select billmaster.VoucherNo as VHNO,billmaster.Bill AS BNO, ifnull(accountmaster.acname,space(1)) as PARTY," & _
                      "billmaster.NetAmount as AMT,0 AS BPCS,0 AS BQTY,billmaster.trnasid as ID,billmaster.Remarks,ifnull(menumaster.menudesc,'') as menu from billmaster" & _
                      " left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid)" & _
                      " left join menumaster on (menumaster.menutype=billmaster.menutype)" & _
                      " where (billmaster.MenuType between 101 and 102) and (billmaster.CoID=" & _COMPANYID & ") and (billmaster.takacleared='" & upd & "')" & _
                       " order by billmaster.BillDate,billmaster.VoucherNo;"


                Case 11 'Mill Inward
                    _COLUMN = "takacleared"
                    strQuery = "select billmaster.VoucherNo as VHNO,billmaster.Bill AS BNO, ifnull(accountmaster.acname,space(1)) as PARTY," & _
                   "billmaster.NetAmount as AMT,0 AS BPCS,0 AS BQTY,billmaster.trnasid as ID,billmaster.Remarks,ifnull(menumaster.menudesc,'') as menu from billmaster" & _
                   " left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid)" & _
                   " left join menumaster on (menumaster.menutype=billmaster.menutype)" & _
                   " where (billmaster.MenuType between 4101 and 4199) and (billmaster.CoID=" & _COMPANYID & ") and (billmaster.takacleared='" & upd & "')" & _
                    " order by billmaster.BillDate,billmaster.VoucherNo;"
            End Select

            ' Treats a blank or whitespace-only query as "not available", so no database call is
            ' made for it.
            If strQuery.Trim.Length = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("This option will be available soon.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                dt = _COMN.GetData(strQuery, _CONN, False)
                With FLX
                    ' One grid row per result plus the header row. For example, 3 records give a
                    ' row count of 4, filled at rows 1 to 3 by the counter ik. Zero records leave
                    ' only the header.
                    .Rows.Count = dt.Rows.Count + 1
                    .BeginUpdate()
                    For Each fR As DataRow In dt.Rows
                        ik += 1
                        ' Serial number padded to four digits, so row 7 shows 0007.
                        .Item(ik, flxCols.srno) = ik.ToString("0000")
                        ' Each load starts with no row ticked, which is why Apply stays disabled
                        ' after loading until a box is checked.
                        .SetCellCheck(ik, flxCols.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        .Item(ik, flxCols.vhno) = fR("vhno")
                        .Item(ik, flxCols.bno) = fR("bno")
                        .Item(ik, flxCols.party) = fR("party")
                        .Item(ik, flxCols.rmk) = fR("Remarks")
                        .Item(ik, flxCols.menu) = fR("menu")
                        ' Val turns the database value into a number before formatting, so an
                        ' amount of 1250.5 is shown as 1250.50.
                        .Item(ik, flxCols.amt) = Val(fR("amt")).ToString("0.00")
                        .Item(ik, flxCols.bpcs) = Val(fR("bpcs")).ToString("0")
                        .Item(ik, flxCols.bqty) = Val(fR("bqty")).ToString("0.00")
                        ' Stored as a number in the hidden column. SaveChanges reads it back
                        ' through its display text and Val.
                        .Item(ik, flxCols.id) = Val(fR("id"))
                    Next
                    .EndUpdate()
                End With

                FUNCRETURN = True
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The table is disposed whether or not the fill succeeded. The grid keeps its own
            ' copies of the values.
            If IsNothing(dt) = False Then dt.Dispose()

            BTN_LOAD.Enabled = True
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
        Return FUNCRETURN
    End Function

    ''' <summary>
    ''' Sets the Apply caption that SaveChanges later tests to choose the value it writes: index 0
    ''' gives "Paid [Ctrl+S]", which leads to '1'. The grid is emptied because its rows were loaded
    ''' under the previous filter value.
    ''' </summary>
    Private Sub CMB_FILTER_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_FILTER.SelectedIndexChanged
        If CMB_FILTER.SelectedIndex = 0 Then
            BTN_APPLY.Text = "Paid [Ctrl+S]"
        Else
            BTN_APPLY.Text = "Unpaid [Ctrl+S]"
        End If
        BTN_APPLY.Enabled = False
        FLX.Rows.Count = 1
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default button. Only after a fully successful save is
    ''' the grid cleared and Apply disabled, so the user has to reload to see the remaining records.
    ''' </summary>
    Private Sub BTN_APPLY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_APPLY.Click
        If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to " & IIf(CMB_FILTER.SelectedIndex = 0, "paid", "unpaid") & " the selected bill(s)?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If SaveChanges() Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Process completed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                FLX.Rows.Count = 1
                BTN_APPLY.Enabled = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs one update per ticked row against the shared connection, setting _COLUMN to the value
    ''' chosen from the Apply caption. The first update that reports failure stops the loop through
    ''' Exit Try, and the function then returns False. Rows handled before it are not retried.
    ''' </summary>
    Private Function SaveChanges() As Boolean
        Dim FUNCRETURN As Boolean = False
        Dim strQuery As String = ""
        ' Starts as "0" and becomes "1" only when the caption is exactly "Paid [Ctrl+S]". That
        ' reverses the loaded status: rows loaded with '0' under filter index 0 are written as
        ' '1', and the other way round.
        Dim upd As String = "0"
        Dim trnasid As Int32 = 0
        Try
            BTN_APPLY.Enabled = False
            BTN_LOAD.Enabled = False
            Application.DoEvents()

            If BTN_APPLY.Text = "Paid [Ctrl+S]" Then upd = "1"


            With FLX
                For i = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, flxCols.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then

                        ' The type must still match the type used at load time. That holds because
                        ' changing CMB_TYPE empties the grid.
                        Select Case CMB_TYPE.SelectedIndex
                            Case 9 'Agency Excess Payment
                                ' The ID text is turned back into a number before it goes into the
                                ' where clause, so an empty cell gives 0.
                                trnasid = Val(.GetDataDisplay(i, flxCols.id))
                                strQuery = "update recdtrn_trans_ag set " & _COLUMN & "='" & upd & "' where (trnasid=" & trnasid & "); commit;"
                                If Not _Services.ExecuteQuery(strQuery, True, _CONN) Then Exit Try
                            Case Else
                                trnasid = Val(.GetDataDisplay(i, flxCols.id))
                                strQuery = "update billmaster set " & _COLUMN & "='" & upd & "' where (trnasid=" & trnasid & "); commit;"
                                If Not _Services.ExecuteQuery(strQuery, True, _CONN) Then Exit Try
                        End Select
                    End If
                Next
            End With

            FUNCRETURN = True

        Catch ex As Exception
            FUNCRETURN = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveChanges]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' After a failure, Apply is re-enabled only if boxes are still ticked. After success
            ' it stays disabled, and BTN_APPLY_Click clears the grid.
            If Not FUNCRETURN Then BTN_APPLY.Enabled = IsAnyItemSelected()

            BTN_LOAD.Enabled = True
            Application.DoEvents()
        End Try
        Return FUNCRETURN
    End Function

    ''' <summary>
    ''' Empties the grid so that rows of one kind cannot be saved against another kind's table and
    ''' column.
    ''' </summary>
    Private Sub CMB_TYPE_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_TYPE.SelectedIndexChanged
        FLX.Rows.Count = 1
    End Sub
End Class
