' Lists the current company's grey-purchase bills that have no received or paid amount and no GOUT
' takas row, lets the user tick some, and moves the ticked bills to another company picked from a
' combo box. After construction with a database name, ShowMeNow must be called: it fills the
' company list, sets up the grid and shows the form. The Load button runs GetEntries, which
' queries and fills the grid through LoadEntries, and ticking rows enables Export, which rewrites
' each ticked bill and then reloads. Every query shares the one open connection CONN; the source
' company id sits in txt_a_co.Tag and the destination id in cmb_exp_to_co.Tag.
Imports System.ComponentModel
Public Class expbilform
    ''' <summary>
    ''' Holds the grid column index of each field. The values are set only in InitializeGrd, so
    ''' until it runs every member is zero.
    ''' </summary>
    Public Structure grdcols
        Dim srno As Integer
        Dim sel As Integer
        Dim vhno As Integer
        Dim billno As Integer
        Dim bdate As Integer
        Dim party As Integer
        Dim menu As Integer
        Dim amount As Integer
        Dim billid As Integer
        Dim menutype As Integer
    End Structure
    ''' <summary>
    ''' Every handler in the form catches exceptions and routes them here instead of rethrowing, so
    ''' the caller carries on with its default result, for example False from a Boolean function.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & _
                        "Please contact the Software Vendor to inform about this exception." & vbCrLf & _
                        "Sorry for the inconvenience." & vbCrLf & vbCrLf & _
                        "Exception Description: " & "[ " & ErrGeneratedIN & " ]" & vbCrLf & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Sub
    End Sub

#Region "Initializing and Resultsets"
    ''' <summary>
    ''' Column map shared by every grid routine; filled by InitializeGrd.
    ''' </summary>
    Dim grdcol As grdcols
    Dim USER_ID As Integer
    Dim Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened in the constructor, passed to every Services call, and closed in CloseMe.
    ''' </summary>
    Dim CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' The connection is opened here with no Try block, so a connection failure is thrown out of
    ''' New before the form can be shown.
    ''' </summary>
    Sub New(ByVal databasename As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Services = New RaldaDor.Services.Fetch(databasename)
        CONN = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        CONN.Open()
    End Sub
    ''' <summary>
    ''' The source company id must go into txt_a_co.Tag before LoadCompanies runs, because the
    ''' company query excludes that id. Export starts disabled and is enabled only once a row is
    ''' ticked.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parent As Form, ByVal coid As Integer, ByVal coname As String, ByVal userid As Integer)
        Me.Text = "Export Bills to another Company"
        Me.TopMost = True
        Me.txt_a_co.Text = coname.ToUpper
        Me.txt_a_co.Tag = coid
        USER_ID = userid
        btn_export.Enabled = False
        ' If the company list fails to load, the form is disposed without ever being shown.
        If LoadCompanies() Then
            InitializeGrd()
            Me.Show(parent)
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Scans the data rows from 1, since row 0 is the header, and stops at the first ticked row.
    ''' Returns False for an empty grid or when an exception occurs.
    ''' </summary>
    Private Function CheckSel() As Boolean
        CheckSel = False
        Try
            With flx_vochers
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, grdcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        CheckSel = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "CheckSel")
        End Try
    End Function

#End Region
#Region "Grid Initial Setings..."
    ''' <summary>
    ''' Column numbers 0 to 9 match Cols.Count of 10, and column 0 is the fixed serial column.
    ''' </summary>
    Private Sub InitializeGrd()
        Try
            With grdcol
                .srno = 0
                .sel = 1
                .vhno = 2
                .billno = 3
                .bdate = 4
                .party = 5
                .menu = 6
                .amount = 7
                .billid = 8
                .menutype = 9
            End With
            With flx_vochers
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 10
                .Cols.Fixed = 1

                .Item(0, grdcol.srno) = "Sr.No"
                .Item(0, grdcol.sel) = "Select"
                .Item(0, grdcol.vhno) = "Voucher"
                .Item(0, grdcol.billno) = "Bill"
                .Item(0, grdcol.bdate) = "Date"
                .Item(0, grdcol.party) = "Party"
                .Item(0, grdcol.menu) = "Menu"
                .Item(0, grdcol.amount) = "Amount"
                .Item(0, grdcol.billid) = "billid"
                .Item(0, grdcol.menutype) = "menutype"
                

                .Cols(grdcol.srno).Width = 45
                .Cols(grdcol.sel).Width = 50
                .Cols(grdcol.vhno).Width = 80
                .Cols(grdcol.billno).Width = 80
                .Cols(grdcol.bdate).Width = 85
                .Cols(grdcol.party).Width = 100
                .Cols(grdcol.menu).Width = 150
                .Cols(grdcol.amount).Width = 90

                .Cols(grdcol.srno).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .Cols(grdcol.billno).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                .Cols(grdcol.bdate).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

                ' billid and menutype are hidden but are still read back by Export to identify
                ' each bill.
                .Cols(grdcol.billid).Visible = False
                .Cols(grdcol.menutype).Visible = False
                ' A Boolean data type turns the select column into a checkbox, which GetCellCheck
                ' and SetCellCheck rely on.
                .Cols(grdcol.sel).DataType = GetType(Boolean)

                ' Party takes the leftover width: the widths of the visible columns other than
                ' party are summed, and that sum plus 20 is subtracted from the grid width.
                ' Visible widths 45+50+80+80+85+150+90 give 580, so a 900-pixel grid gives party
                ' 900-580-20 = 300. The hidden columns are not counted.
                Dim found As Integer = 0
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible = True Then
                        If i = grdcol.party Then
                            Continue For
                        Else
                            found = found + .Cols(i).Width
                        End If
                    End If
                Next
                .Cols(grdcol.party).Width = .Width - found - 20
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "InitializeGrd")
        End Try
    End Sub
    ''' <summary>
    ''' Places the company box at the top left, the bill-type box to its right, the search box at
    ''' the right edge, the voucher box below them, and the buttons at the bottom right. Runs on
    ''' every resize.
    ''' </summary>
    Private Sub AlignCtrls()
        Try
            gp_company.Left = 5
            gp_company.Top = 5

            gp_btypes.Top = gp_company.Top
            gp_btypes.Left = gp_company.Left + gp_company.Width + 2


            gp_search.Top = gp_company.Top
            gp_search.Left = Me.Width - gp_search.Width - 5

            gp_vouchers.Top = gp_company.Top + gp_company.Height + 2
            gp_vouchers.Left = gp_company.Left

            ' The bill-type box stretches to fill the gap up to the search box.
            gp_btypes.Width = gp_search.Left - gp_btypes.Left - 2
            ' The voucher box's Left is 5, so subtracting 5 lines its right edge up with the
            ' search box's right edge.
            gp_vouchers.Width = gp_search.Left + gp_search.Width - 5

            btn_close.Top = Me.Height - btn_close.Height - 30
            btn_close.Left = Me.Width - btn_close.Width - 5

            btn_export.Top = btn_close.Top
            btn_export.Left = btn_close.Left - btn_export.Width - 2

            ' The voucher box ends 5 pixels above the buttons, which are placed first.
            gp_vouchers.Height = btn_close.Top - gp_vouchers.Top - 5

            ' The grid has been resized along with its box, so the party column's leftover width
            ' is worked out again in the same way as in InitializeGrd.
            With flx_vochers
                Dim found As Integer = 0
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible = True Then
                        If i = grdcol.party Then
                            Continue For
                        Else
                            found = found + .Cols(i).Width
                        End If
                    End If
                Next
                .Cols(grdcol.party).Width = .Width - found - 20
            End With

        Catch ex As Exception
            Call Exceptions(ex.Message, "AlignCtrls")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Reloads the list of exportable bills. It clears the grid and disables Export before
    ''' querying, so no stale tick from an earlier list can be exported. When nothing is found it
    ''' closes the form, and Finally still disposes the table and restores the cursor.
    ''' </summary>
    Private Sub GetEntries()
        Dim dTable As New DataTable
        Dim sSQL As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            If rb_grey_purchase.Checked Then
                ' The query keeps bills of the source company with menu type 1101 to 1199 and
                ' RecPayAmount 0. The left join finds GOUT takas rows for each bill, and IFNULL
                ' turns a missing match into a single space. Grouping by bill and keeping UB_ID
                ' equal to that space therefore leaves only bills with no such takas row.
                sSQL = "SELECT billmaster.VoucherNo AS VH_NO,billmaster.Bill AS B_NO, billmaster.BillDate AS B_DT," & _
                                "billmaster.BillDate AS B_DT,CONCAT(accountmaster.AcName, ' [', accountmaster.accode,']') AS PARTY," & _
                                " menumaster.MenuDesc AS MENU,billmaster.NetAmount AS AMT, billmaster.TrnasID AS BILL_ID,billmaster.MenuType AS MNU_TYPE," & _
                                " IFNULL(takas.`ubillid`,SPACE(1)) AS UB_ID FROM billmaster" & _
                                " INNER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID)" & _
                                " INNER JOIN `menumaster` ON (billmaster.MenuType = `menumaster`.MenuType)" & _
                                " LEFT OUTER JOIN `takas` ON (billmaster.TrnasID = `takas`.ubillid AND takas.`trtype` LIKE 'GOUT')" & _
                                " WHERE (billmaster.CoID=" & Val(txt_a_co.Tag) & ") AND (billmaster.MenuType BETWEEN 1101 AND 1199)" & _
                                " AND (billmaster.RecPayAmount=0)" & _
                                " GROUP BY billmaster.TrnasID HAVING (UB_ID=SPACE(1)) ORDER BY VH_NO,B_DT;"
            End If
            flx_vochers.Rows.Count = 1
            btn_export.Enabled = False
            dTable = Services.ExecuteQuery(sSQL, CONN).Tables(0)
            If dTable.Rows.Count > 0 Then
                LoadEntries(dTable)
                flx_vochers.Focus()
                flx_vochers.Col = grdcol.sel
            Else
                MessageBox.Show("There is no Voucher, which can be exported.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Closing raises FormClosing, which calls CloseMe to release Services and the
                ' connection.
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "GetEntries")
            Exit Sub
        Finally
            dTable.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Sizes the grid to one row per record plus the header. rv is both the grid row and the serial
    ''' number, formatted to three digits, so row 7 shows "007".
    ''' </summary>
    Private Sub LoadEntries(ByVal pdTble As DataTable)
        Dim rv As Integer = 0
        Try
            With flx_vochers
                .Redraw = False
                .Rows.Count = pdTble.Rows.Count + 1
                For Each drRow As DataRow In pdTble.Rows
                    rv = rv + 1
                    .Item(rv, grdcol.srno) = rv.ToString("000")
                    .SetCellCheck(rv, grdcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    .Item(rv, grdcol.vhno) = drRow.Item("VH_NO")
                    .Item(rv, grdcol.billno) = drRow.Item("B_NO")
                    ' The date is parsed from its string form and shown as dd/MM/yyyy. The amount
                    ' goes through Val and two decimals, so 1234.5 shows as "1234.50".
                    .Item(rv, grdcol.bdate) = Date.Parse(drRow.Item("B_DT").ToString).ToString("dd/MM/yyyy")
                    .Item(rv, grdcol.party) = drRow.Item("PARTY")
                    .Item(rv, grdcol.menu) = drRow.Item("MENU")
                    .Item(rv, grdcol.amount) = Val(drRow.Item("AMT")).ToString("0.00")
                    .Item(rv, grdcol.billid) = drRow.Item("BILL_ID")
                    .Item(rv, grdcol.menutype) = drRow.Item("MNU_TYPE")
                Next
                .Redraw = True
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadEntries")
        Finally
            ' Redraw is turned back on here as well, so a row that throws partway through the fill
            ' does not leave the grid frozen.
            flx_vochers.Redraw = True
        End Try
    End Sub


    ''' <summary>
    ''' Every way of closing the form, whether the Close button, F9 or an empty result, passes
    ''' through here and so through CloseMe.
    ''' </summary>
    Private Sub expbilform_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' F9 closes, Ctrl+E exports and Ctrl+D loads. PerformClick does nothing on a disabled button,
    ''' so Ctrl+E has no effect until a row is ticked.
    ''' </summary>
    Private Sub expbilform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then btn_close.PerformClick()
        If e.Control And e.KeyCode = Keys.E Then btn_export.PerformClick()
        If e.Control And e.KeyCode = Keys.D Then btn_load.PerformClick()
    End Sub

    Private Sub expbilform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub
    ''' <summary>
    ''' Lists every company except the source one as ItemData1 entries holding name and id. Text is
    ''' cleared so that nothing starts selected, and the destination Tag is set only by a later
    ''' selection or validation. Returns False on an exception, which makes ShowMeNow close the form
    ''' instead of showing it.
    ''' </summary>
    Private Function LoadCompanies() As Boolean
        LoadCompanies = False
        Dim dTable As New DataTable
        Dim sSQL As String = "SELECT TrnasID,CoName FROM companymaster WHERE TrnasID NOT IN (" & Val(txt_a_co.Tag) & ");"
        Try
            dTable = Services.ExecuteQuery(sSQL, CONN).Tables(0)
            With cmb_exp_to_co
                .BeginUpdate()
                .Items.Clear()
                For Each drRow As DataRow In dTable.Rows
                    .Items.Add(New ItemData1(drRow.Item("CoName"), drRow.Item("TrnasID"), ""))
                Next
                .EndUpdate()
                .AutoCompleteMode = AutoCompleteMode.Suggest
                .AutoCompleteSource = AutoCompleteSource.ListItems
                .Text = ""
            End With
            LoadCompanies = True
        Catch ex As Exception
            LoadCompanies = False
            Call Exceptions(ex.Message, "LoadCompanies")
        Finally
            dTable.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Any exception raised while disposing is swallowed, and Finally still closes the connection
    ''' if it is open.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Services.Dispose()
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not CONN.State = ConnectionState.Closed Then CONN.Close()
        End Try
        
    End Sub

#Region "Alt Buttons"

    Private Sub expbilform_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        AlignCtrls()
    End Sub
    ''' <summary>
    ''' Shared by all three buttons: the focused button's text turns red, and the Leave handler
    ''' turns it back to black.
    ''' </summary>
    Private Sub btn_export_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_export.Enter, btn_close.Enter, btn_load.Enter
        CType(sender, Button).ForeColor = Color.Red
    End Sub
    Private Sub btn_export_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_export.Leave, btn_close.Leave, btn_load.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' After a reload, any text already in the search box is searched again as a full match.
    ''' </summary>
    Private Sub btn_load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_load.Click
        GetEntries()
        If txt_search.Text.Length > 0 Then
            SearchVoucher(txt_search.Text, True)
        End If
    End Sub
#End Region

    Private Sub txt_search_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_search.Enter
        txt_search.SelectAll()
    End Sub
    

    ''' <summary>
    ''' Enter is detected by comparing the character code to Keys.Enter (13), and a Tab is sent so
    ''' that Enter moves focus to the next control.
    ''' </summary>
    Private Sub txt_a_co_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_a_co.KeyPress, rb_grey_purchase.KeyPress, txt_search.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txt_a_co_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_a_co.TextChanged
    End Sub

    Private Sub cmb_exp_to_co_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_exp_to_co.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' The Tag holds a destination id only when the typed text exactly matches a listed company;
    ''' otherwise it becomes 0, which btn_export_Click rejects. Validation is never cancelled, so
    ''' focus may still leave the combo.
    ''' </summary>
    Private Sub cmb_exp_to_co_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmb_exp_to_co.Validating
        If cmb_exp_to_co.Text.Trim.Length = 0 Then
            cmb_exp_to_co.Tag = 0
            MessageBox.Show("Referred Destination Company not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf cmb_exp_to_co.FindStringExact(cmb_exp_to_co.Text) < 0 Then
            cmb_exp_to_co.Tag = 0
            MessageBox.Show("Referred Destination Company does not exist. Select only from the listed companies.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            cmb_exp_to_co.Tag = CType(cmb_exp_to_co.Items.Item(cmb_exp_to_co.FindStringExact(cmb_exp_to_co.Text)), ItemData1).ItemDataID
        End If
    End Sub

    ''' <summary>
    ''' Keeps the voucher box caption in step with the selected bill type.
    ''' </summary>
    Private Sub rb_grey_purchase_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rb_grey_purchase.CheckedChanged
        If rb_grey_purchase.Checked Then
            gp_vouchers.Text = "Existed entries of " & rb_grey_purchase.Text
        End If
    End Sub

    ''' <summary>
    ''' After a tick changes, Export's state is recomputed and the cursor moves to the next row's
    ''' select cell, so the user can tick down the list. On the last row focus jumps to Export if
    ''' anything is ticked, otherwise to Close.
    ''' </summary>
    Private Sub flx_vochers_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_vochers.AfterEdit
        If e.Col = grdcol.sel Then
            btn_export.Enabled = CheckSel()
            If e.Row = flx_vochers.Rows.Count - 1 Then
                If btn_export.Enabled Then
                    btn_export.Focus()
                Else
                    btn_close.Focus()
                End If
                Exit Sub
            Else
                flx_vochers.Row = e.Row + 1
                flx_vochers.Col = grdcol.sel
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancelling every edit outside the select column makes the other cells read-only.
    ''' </summary>
    Private Sub flx_vochers_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_vochers.BeforeEdit
        If Not e.Col = grdcol.sel Then
            e.Cancel = True
        End If
    End Sub

    Private Sub btn_export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_export.Click
        ' A Tag of 0 means no listed company has been chosen or validated. The confirmation that
        ' follows defaults to No.
        If Val(cmb_exp_to_co.Tag) = 0 Then
            MessageBox.Show("Destination Company not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cmb_exp_to_co.Focus()
            Exit Sub
        End If
        If MessageBox.Show("Are you sure you want to export selected voucher(s)?", My.Application.Info.Title & " - Confirm Exporting", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If Export() Then
                MessageBox.Show("Referred Vouchers have been exported successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' Reloaded after a failed export too, so bills already moved leave the list.
            GetEntries()
        End If
    End Sub
    ''' <summary>
    ''' For each ticked row, the bill's voucher number and company are rewritten, then its btrans,
    ''' bill_add_less_trans and garretra rows are moved. Each step runs only when the one before it
    ''' returned True.
    ''' </summary>
    Private Function Export() As Boolean
        Export = False
        Dim sSQL As String = ""
        Dim nextbillno As Long = 0
        Dim billid As Integer = 0
        Dim menutype As Integer = 0
        Try
            ' Controls are disabled while rows are rewritten so the selection cannot change
            ' mid-export; Finally re-enables them on every exit, including the early Return False
            ' paths.
            btn_export.Enabled = False
            gp_company.Enabled = False
            gp_btypes.Enabled = False
            gp_search.Enabled = False
            gp_vouchers.Enabled = False

            With flx_vochers
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, grdcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        ' The bill id and menu type come from the hidden columns through Val, so
                        ' an empty cell reads as 0.
                        billid = Val(.GetDataDisplay(i, grdcol.billid))
                        menutype = Val(.GetDataDisplay(i, grdcol.menutype))
                        ' The value GetMaxNo returns for this menu type in the destination company
                        ' is fetched per bill, before that bill is moved, and used as its new
                        ' voucher number.
                        nextbillno = Services.GetMaxNo("billmaster", "VoucherNo", "MenuType=" & menutype.ToString & " AND CoID=" & Val(cmb_exp_to_co.Tag).ToString, CONN)
                        ' exp_info records the source as id, escaped name and today's date
                        ' separated by semicolons; source id 3 named ABC gives "3;ABC;" followed
                        ' by the dd/MM/yyyy date.
                        sSQL = "UPDATE BILLMASTER SET VoucherNo=" & nextbillno & ",CoID=" & Val(cmb_exp_to_co.Tag).ToString & _
                                            ",exp_info='" & Val(txt_a_co.Tag).ToString & ";" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_a_co.Text) & ";" & Now.Date.ToString("dd/MM/yyyy") & _
                                            "' where (TrnasID=" & billid & ");"
                        If Services.ExecuteQuery(sSQL, True, CONN) Then
                            sSQL = "UPDATE BTRANS SET COMPANYID=" & Val(cmb_exp_to_co.Tag).ToString & " where (BILLTRANSID=" & billid & ");"
                            If Services.ExecuteQuery(sSQL, True, CONN) Then
                                sSQL = "UPDATE bill_add_less_trans SET CompanyID=" & Val(cmb_exp_to_co.Tag).ToString & " where BillTransID=" & billid & ";"
                                If Services.ExecuteQuery(sSQL, True, CONN) Then
                                    ' The garretra rows are matched on the source company id,
                                    ' which is still read from txt_a_co.Tag.
                                    sSQL = "UPDATE garretra SET VoucherNo=" & nextbillno & ",CompanyID=" & Val(cmb_exp_to_co.Tag).ToString & _
                                            " where (BillID=" & billid & ") AND (MenuType=" & menutype.ToString & ") AND (CompanyID=" & Val(txt_a_co.Tag).ToString & ");"
                                    If Services.ExecuteQuery(sSQL, True, CONN) Then
                                        Export = True
                                    Else
                                        ' Returning here leaves the bills of earlier ticked rows
                                        ' already moved.
                                        Return False
                                    End If
                                Else
                                    Return False
                                End If
                            Else
                                Return False
                            End If
                        Else
                            Return False
                        End If
                    End If
                Next
            End With

            Export = True
        Catch ex As Exception
            ' After an exception Export stays False, so no success message is shown.
            Call Exceptions(ex.Message, "Export")
            Exit Function
        Finally
            btn_export.Enabled = True
            gp_company.Enabled = True
            gp_btypes.Enabled = True
            gp_search.Enabled = True
            gp_vouchers.Enabled = True
        End Try
    End Function

    ''' <summary>
    ''' Picking from the list sets the destination id directly, without waiting for Validating.
    ''' </summary>
    Private Sub cmb_exp_to_co_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_exp_to_co.SelectedIndexChanged
        Dim _item As ItemData1 = CType(cmb_exp_to_co.Items.Item(cmb_exp_to_co.SelectedIndex), ItemData1)
        cmb_exp_to_co.Tag = _item.ItemDataID
    End Sub

    ''' <summary>
    ''' Searches as the user types; blank or whitespace-only text is ignored.
    ''' </summary>
    Private Sub txt_search_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_search.TextChanged
        If txt_search.Text.Trim.Length > 0 Then
            SearchVoucher(txt_search.Text, False)
        End If
    End Sub
    ''' <summary>
    ''' Looks for the text in the voucher column from row 1, without case sensitivity or wrapping.
    ''' While typing, a partial match is accepted; after a load, loadingcall asks for a full match.
    ''' When nothing is found, FindRow returns -1 and the grid is left as it is.
    ''' </summary>
    Private Sub SearchVoucher(ByVal vhText As String, ByVal loadingcall As Boolean)
        Dim rowid As Integer = 0
        Try
            With flx_vochers
                If .Rows.Count = 1 Then Exit Sub
                rowid = .FindRow(vhText, 1, grdcol.vhno, False, loadingcall, False)
                If rowid > 0 Then
                    .Row = rowid
                    ' The matched row is scrolled to the top, with the cursor placed in its select
                    ' cell ready for ticking.
                    .TopRow = rowid
                    .Col = grdcol.sel
                End If
            End With
        Catch ex As Exception
            Call Exceptions(ex.Message, "SearchVoucher")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' When there is search text and the grid has data rows, leaving the search box sends focus to
    ''' the grid at the matched row.
    ''' </summary>
    Private Sub txt_search_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_search.Validating
        If txt_search.Text.Trim.Length > 0 Then
            If flx_vochers.Rows.Count > 1 Then
                flx_vochers.Focus()
            End If
        End If
    End Sub
End Class
