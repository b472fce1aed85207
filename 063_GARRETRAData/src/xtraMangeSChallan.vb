' Lists a company's sales challans for a chosen date range and challan menu in a grid, and deletes
' the rows the user ticks. The constructor opens one MySQL connection that every query on the form
' shares. xShow stores the company and accounting year, then SetCtrls reads the delete option,
' lays out the grid and fills the menu combo through LoadMenus; the form is shown only if all of
' that succeeds. Loading and deleting both turn the combo text into a menu type with GetMenuType
' before they query. CloseMe releases the helpers and closes the connection, whether setup fails
' or the form is closed.
Imports DevExpress.XtraEditors
Imports System.Windows
Imports System.Drawing
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Options
Public Class xtraMangeSChallan

    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and passed to every query and helper until CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _COID As Integer

    Private _VALIDATE As GARRETRA.Validators.verify
    Private _COMN As GARRETRA.Common.comfunc
    Private _APPOPTION As GetOption

    Private _ACYEAR As String
    ''' <summary>
    ''' Column index map for FLX, filled in SetCtrls and used everywhere a grid cell is read or
    ''' written.
    ''' </summary>
    Private _fcol As fcol
    ''' <summary>
    ''' Field order here differs from the indexes set in SetCtrls, where dt is 2 and chlan is 3, so
    ''' the grid shows the date before the challan number.
    ''' </summary>
    Structure fcol
        Dim srno As Integer
        Dim sel As Integer
        Dim chlan As Integer
        Dim dt As Integer
        Dim party As Integer
        Dim pcs As Integer
        Dim qty As Integer
        Dim amt As Integer
        Dim status As Integer
        Dim id As Integer
        Dim del As Integer
    End Structure
    ''' <summary>
    ''' True when the company option forces deletion, so challans that already have a btrans row can
    ''' still be ticked.
    ''' </summary>
    Private _DEL_CHALN As Boolean
    ''' <summary>
    ''' If the connection cannot be opened, CloseMe disposes the form here, and the IsDisposed check
    ''' in xShow then stops it from being shown.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(databasename)
        _VALIDATE = New GARRETRA.Validators.verify
        _COMN = New comfunc
        Try
            _CONN = New MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Must run before any load or delete, because _COID and _ACYEAR feed the option lookup and
    ''' every query.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal acyear As String)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Manage Sales Challan"
        _COID = CompanyID
        _ACYEAR = acyear
        If SetCtrls() = True Then
            Me.Show(parant)
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Can run more than once, on failed setup and again on FormClosing, so each step tolerates
    ''' values already cleared; the Finally closes the connection even if Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _VALIDATE = Nothing
            _COMN = Nothing
            _APPOPTION = Nothing
            Me.Dispose()
            GC.SuppressFinalize(Me)
        Catch ex As Exception
            XtraMessageBox.Show("[CloseMe]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub xtraDelChallan_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Returns the result of LoadMenus, or False if any step before it throws, which makes xShow
    ''' close the form instead of showing it.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim myREt As Boolean = False
        Try
            _APPOPTION = New GetOption(_COID, _ACYEAR, _CONN, "defaultsas")
            ' Compared as the text "1"; any other value, including an empty one, keeps challans
            ' with a linked btrans row locked.
            If _APPOPTION.CO_SCHLN_DEL_FORCE = "1" Then
                _DEL_CHALN = True
            Else
                _DEL_CHALN = False
            End If
            BTN_DEL.Enabled = False
            ' The date range defaults to the company's period start and end, read over the shared
            ' connection.
            TXT_DT_FROM.Value = _VALIDATE.GetCompanyPediodStart(_COID, _CONN)
            TXT_DT_TO.Value = _VALIDATE.GetCompanyPediodEnd(_COID, _CONN)
            With _fcol
                .srno = 0
                .sel = 1
                .dt = 2
                .chlan = 3
                .party = 4
                .pcs = 5
                .qty = 6
                .amt = 7
                .status = 8
                .id = 9
                .del = 10
            End With
            With FLX
                .AllowEditing = True
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .Styles.Normal.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                .Styles.Normal.Border.Color = Drawing.Color.LightGray
                ' Only the header row exists until LoadChallanData adds data rows.
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Eleven columns match the _fcol indexes 0 to 10; column 0 is fixed and holds the
                ' serial number.
                .Cols.Count = 11
                .Cols.Fixed = 1
                .Cols(_fcol.srno).Caption = "SR NO"
                .Cols(_fcol.sel).Caption = ""
                .Cols(_fcol.dt).Caption = "DATE"
                .Cols(_fcol.chlan).Caption = "CHALAN"
                .Cols(_fcol.party).Caption = "PARTY"
                .Cols(_fcol.pcs).Caption = "PCS"
                .Cols(_fcol.qty).Caption = "QTY"
                .Cols(_fcol.amt).Caption = "AMOUNT"
                .Cols(_fcol.status).Caption = "STATUS"
                .Cols(_fcol.id).Caption = "ID"
                .Cols(_fcol.del).Caption = "DEL"
                .Cols(_fcol.srno).Width = 50
                .Cols(_fcol.sel).Width = 40
                .Cols(_fcol.dt).Width = 80
                .Cols(_fcol.chlan).Width = 80
                .Cols(_fcol.party).Width = 470
                .Cols(_fcol.pcs).Width = 70
                .Cols(_fcol.qty).Width = 80
                .Cols(_fcol.amt).Width = 90
                .Cols(_fcol.status).Width = 60
                ' The id column carries the billmaster key used by DeleteChallan, and del marks
                ' rows that cannot be ticked; both are kept but hidden.
                .Cols(_fcol.id).Visible = False
                .Cols(_fcol.del).Visible = False
                ' Boolean data type makes these cells show check boxes, which SetCellCheck and
                ' GetCellCheck then drive.
                .Cols(_fcol.sel).DataType = GetType(Boolean)
                .Cols(_fcol.status).DataType = GetType(Boolean)
            End With
            myREt = LoadMenus()
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return myREt
    End Function

    ''' <summary>
    ''' Returns True only when at least one 'Sale Challan' menu exists; selecting index 0 gives
    ''' GetMenuType a value before the first load.
    ''' </summary>
    Private Function LoadMenus() As Boolean
        Dim myRet As Boolean = False
        Dim Mlt As String = ""
        Dim Mdt As New DataTable
        Try
            Mlt = "select MenuDesc from menumaster where (ParantMenu='Sale Challan') order by MenuType;"
            Mdt = _COMN.GetData(Mlt, _CONN, False)
            If Mdt.Rows.Count > 0 Then
                With CMB_MENU
                    .Properties.Items.Clear()
                    .Properties.BeginUpdate()
                    For Each mrow As DataRow In Mdt.Rows
                        .Properties.Items.Add(mrow.Item("MenuDesc"))
                    Next
                    .Properties.EndUpdate()
                    .SelectedIndex = 0
                End With
                myRet = True
            Else
                XtraMessageBox.Show("There is no menu created for Sale Challan (Inward/Outward).", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadMenus]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Mdt.Dispose()
        End Try
        Return myRet
    End Function

    ''' <summary>
    ''' Rebuilds the grid from billmaster for the date range, the selected menu type and the
    ''' company, and resets every selection to unchecked.
    ''' </summary>
    Private Sub LoadChallanData()
        Dim Mlt As String = ""
        Dim Mdt As New DataTable
        Dim MenuType As Integer = GetMenuType()
        Dim i As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            BTN_LOAD.Enabled = False
            BTN_DEL.Enabled = False
            Application.DoEvents()
            ' Grouping by billmaster.trnasid gives one row per challan, with pcs and qty summed
            ' over its ctrans lines. Status is the linked btrans id, or -1 when no btrans row
            ' matches. Bill numbers are left-padded to 20 characters with zeros, so "9" sorts
            ' before "10" on the same date.
            Mlt = "select billmaster.billdate as dt,billmaster.bill as chno,ifnull(accountmaster.acname,space(1)) as party," & _
                    "ifnull(sum(ctrans.pcs),0) as pcs,ifnull(sum(ctrans.qty),0) as qty,billmaster.netamount as amt,billmaster.trnasid as id, " & _
                    "ifnull(btrans.billtransid,-1) as status from billmaster " & _
                    "left join ctrans on (ctrans.billtransid=billmaster.trnasid) " & _
                    "left join btrans on (btrans.pur_bill_id=billmaster.trnasid) " & _
                    "left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid) " & _
                    "where (billmaster.BillDate between '" & Date.Parse(TXT_DT_FROM.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd") & "') " & _
                        "and (billmaster.menutype=" & MenuType & ") " & _
                        "and (billmaster.coid=" & _COID & ") " & _
                    "group by billmaster.trnasid order by billmaster.billdate,lpad(billmaster.bill,20,'0');"
            Mdt = _COMN.GetData(Mlt, _CONN, False)
            If Mdt.Rows.Count > 0 Then
                With FLX
                    ' One extra row for the header: three challans give Rows.Count 4, with data in
                    ' rows 1 to 3.
                    .Rows.Count = Mdt.Rows.Count + 1
                    .BeginUpdate()
                    For Each mrow As DataRow In Mdt.Rows
                        i += 1
                        ' Serial numbers are padded to four digits, so row 7 shows "0007".
                        .Item(i, _fcol.srno) = i.ToString("0000")
                        .SetCellCheck(i, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        .Item(i, _fcol.dt) = Date.Parse(mrow.Item("dt")).ToString("dd/MM/yyyy")
                        .Item(i, _fcol.chlan) = mrow.Item("CHNO")
                        .Item(i, _fcol.party) = mrow.Item("PARTY")
                        .Item(i, _fcol.pcs) = Val(mrow.Item("PCS")).ToString("0")
                        .Item(i, _fcol.qty) = Val(mrow.Item("QTY")).ToString("0.000")
                        .Item(i, _fcol.amt) = Val(mrow.Item("AMT")).ToString("0.00")
                        .Item(i, _fcol.id) = Val(mrow.Item("ID"))
                        ' A challan without a btrans row gets status unchecked and del 0. One with
                        ' a btrans row shows status checked and is locked (del 1) unless the force
                        ' option set _DEL_CHALN.
                        If Val(mrow.Item("status")) = -1 Then
                            .SetCellCheck(i, _fcol.status, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            .Item(i, _fcol.del) = 0
                        Else
                            .SetCellCheck(i, _fcol.status, C1.Win.C1FlexGrid.CheckEnum.Checked)
                            If _DEL_CHALN = True Then
                                .Item(i, _fcol.del) = 0
                            Else
                                .Item(i, _fcol.del) = 1
                            End If

                        End If

                    Next
                    .EndUpdate()
                    ' Puts the cursor on the first row's selection cell, ready for ticking.
                    .Row = 1
                    .Col = _fcol.sel
                    .Focus()
                End With
            Else
                ' Removes the rows of any earlier load so stale challans cannot be ticked and
                ' deleted.
                FLX.Rows.Count = 1
                XtraMessageBox.Show("There is no challan entries in selected menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadChallanData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            BTN_LOAD.Enabled = True
            ' Delete stays disabled after every load, because all selection boxes start unchecked
            ' until FLX_AfterEdit finds a tick.
            BTN_DEL.Enabled = False
            Mdt.Dispose()
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the description matches no menu or the lookup fails, and callers then filter
    ''' on menu type 0.
    ''' </summary>
    Private Function GetMenuType() As Integer
        Dim myRet As Integer = 0
        Dim Mlt As String = ""
        Dim Mdt As New DataTable
        Dim Mstr As String = CMB_MENU.Text
        Try
            ' Backslashes and single quotes are doubled so the combo text stays inside the MySQL
            ' string literal.
            Mlt = "select MenuType from menumaster where (ParantMenu='Sale Challan') and (MenuDesc='" & Replace(Replace(Mstr, "\", "\\"), "'", "''") & "');"
            Mdt = _COMN.GetData(Mlt, _CONN, False)
            If Mdt.Rows.Count > 0 Then
                myRet = CType(Mdt.Rows(0).Item("MenuType"), Integer)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetMenuType]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Mdt.Dispose()
        End Try
        Return myRet
    End Function

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub TXT_DT_FROM_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        TXT_DT_FROM.KeyPress, TXT_DT_TO.KeyPress
        ' Enter in either date box moves focus on as Tab would.
        If Asc(e.KeyChar) = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub BTN_LOAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_LOAD.Click
        LoadChallanData()
    End Sub


    Private Sub FLX_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        ' Recomputed after each edit of the selection column, so unticking the last row disables
        ' Delete again.
        If e.Col = _fcol.sel Then BTN_DEL.Enabled = IsanyItemSelected()
    End Sub

    ''' <summary>
    ''' Only the selection column is editable, and rows whose hidden del value is 1 refuse even
    ''' that.
    ''' </summary>
    Private Sub FLX_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        If e.Col = _fcol.sel Then
            If FLX.Item(e.Row, _fcol.del) = 1 Then
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Shortcuts: F5 loads, Ctrl+Delete deletes, F9 closes, each only with exactly those modifier
    ''' keys.
    ''' </summary>
    Private Sub xtraDelChallan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'LOAD
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            BTN_LOAD.PerformClick()
        End If
        'DELETE
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Delete Then
            BTN_DEL.PerformClick()
        End If
        'CLOSE
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Scans the data rows from 1 and stops at the first ticked selection box.
    ''' </summary>
    Private Function IsanyItemSelected() As Boolean
        Dim myRet As Boolean = False
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        myRet = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsanyItemSelected]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return myRet
    End Function

    ''' <summary>
    ''' For each ticked row, removes the billmaster row and its ctrans lines by id and menu type in
    ''' one batch. An exception stops the loop, leaves earlier rows already deleted and returns
    ''' False.
    ''' </summary>
    Private Function DeleteChallan() As Boolean
        Dim myRet As Boolean = False
        Dim tid As Integer = 0
        Dim Mlt As String = ""
        Dim Menutype As Integer = GetMenuType()
        Try
            Me.Cursor = Cursors.WaitCursor
            BTN_LOAD.Enabled = False
            BTN_DEL.Enabled = False
            Application.DoEvents()
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        tid = .Item(i, _fcol.id)
                        ' The menu type here comes from the combo's current text, read once before
                        ' the loop.
                        Mlt = "delete from billmaster where (trnasid=" & tid & ") and (menutype=" & Menutype & "); commit;"
                        Mlt = Mlt & "delete from ctrans where (billtransid=" & tid & ") and (menu_type=" & Menutype & "); commit;"
                        _Services.ExecuteQuery(Mlt, True, _CONN)
                    End If
                Next
            End With
            myRet = True
        Catch ex As Exception
            myRet = False
            XtraMessageBox.Show("[DeleteChallan]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            BTN_LOAD.Enabled = True
            BTN_DEL.Enabled = False
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
        Return myRet
    End Function
    ''' <summary>
    ''' The confirmation defaults to No; the grid is reloaded only when DeleteChallan reports
    ''' success.
    ''' </summary>
    Private Sub BTN_DEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_DEL.Click
        If XtraMessageBox.Show("Are you sure you want to delete the selected challan(s)?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If DeleteChallan() = True Then
                LoadChallanData()
            End If
        End If
    End Sub

End Class
