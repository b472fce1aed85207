' Lets a user find bill records in MySQL for the ticked companies, list them in a C1FlexGrid, tick
' rows and permanently delete each ticked bill together with its rows in related tables. The
' constructor opens one connection that every query and delete on the form reuses. XShowMe must be
' called next to store the company, user and year and to build the grid. A search runs through
' SearchData or SearchFilterData, which extend ParentSqlString, and then LoadData copies the rows
' into the grid. LoadData asks SetDocumentFlag to mark rows that may not be ticked, and
' RemoveDocument later reads the hidden key columns of the ticked rows.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Enumerations

Public Class XtraManageDocs

    ''' <summary>
    ''' Single connection opened in the constructor and shared by every query and delete on this
    ''' form; CloseMe disposes it.
    ''' </summary>
    Private mysqlConn As MySqlConnection
    ''' <summary>
    ''' Helper objects created in the constructor and set to Nothing by CloseMe, so no method that
    ''' uses them can run after CloseMe.
    ''' </summary>
    Private garretraService As RaldaDor.Services.Fetch
    Private garretraComon As GARRETRA.Common.comfunc
    Private garretraCtrlBind As GARRETRA.Common.ControlBindings
    Private garretraVerify As GARRETRA.Validators.verify
    ''' <summary>
    ''' Context supplied by XShowMe: the company and user ids seed the pick lists and the period
    ''' dates, and _acyear is passed to the lock check in SetDocumentFlag.
    ''' </summary>
    Private _companyid, _userid As Integer
    Private _acyear As String


#Region "Flx Columns"
    ''' <summary>
    ''' Column indexes for flxData. SetControls numbers them 0 to 19, and Cols.Count there is 20 to
    ''' match. The columns from coid onward are hidden and carry the keys that RemoveDocument,
    ''' BeforeEdit and SelectDataRow read back.
    ''' </summary>
    Private Structure flxcols
        Dim sel As Integer
        Dim menu As Integer
        Dim bdate As Integer
        Dim bvhno As Integer
        Dim bbno As Integer
        Dim party As Integer
        Dim amount As Integer
        Dim tds As Integer
        Dim gr As Integer
        Dim note As Integer
        Dim payment As Integer
        Dim balance As Integer
        Dim pcs As Integer
        Dim qty As Integer
        Dim coid As Integer
        Dim menutype As Integer
        Dim partyid As Integer
        Dim billid As Integer
        Dim bookid As Integer
        Dim flag As Integer
    End Structure

    ''' <summary>
    ''' Every index is zero until SetControls assigns them, so grid code must not run before
    ''' SetControls.
    ''' </summary>
    Private _flxcol As flxcols

#End Region


    ''' <summary>
    ''' Creates the helpers from the database name and then opens the connection. If opening fails,
    ''' the error is shown and CloseMe disposes the form; XShowMe then exits early through its
    ''' IsDisposed check.
    ''' </summary>
    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        garretraService = New RaldaDor.Services.Fetch(databasename)                'Initialize SAService class
        garretraComon = New GARRETRA.Common.comfunc                       'Initialize common functions class
        garretraCtrlBind = New GARRETRA.Common.ControlBindings
        garretraVerify = New GARRETRA.Validators.verify
        'Open mysql connection
        Try
            mysqlConn = New MySqlConnection(garretraService.GetConnectionString)
            mysqlConn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Open connection]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try

    End Sub

    ''' <summary>
    ''' Second step after the constructor. It records the context and shows the form as an MDI child
    ''' only when SetControls succeeds; otherwise it closes the form. SetGridWidth runs last because
    ''' it depends on every other column width that SetControls set.
    ''' </summary>
    Public Sub XShowMe(ByVal parent As Form, ByVal companyid As Integer, ByVal userid As Integer, ByVal acyear As String)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Manage Documents"
        Me.MdiParent = parent
        _companyid = companyid
        _userid = userid
        _acyear = acyear
        If SetControls() Then
            Me.Show()
            SetGridWidth()
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Releases the helpers and disposes the form. The Finally block disposes the connection even
    ''' if Dispose throws, and the empty Catch swallows any such error. It is reached when the
    ''' constructor fails to connect, when SetControls fails, and from FormClosing.
    ''' </summary>
    Private Sub CloseMe()
        Try
            garretraService = Nothing
            garretraComon = Nothing
            garretraCtrlBind = Nothing
            garretraVerify = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(mysqlConn) Then
                mysqlConn.Dispose()
            End If
        End Try
    End Sub

    Private Sub XtraManageDocs_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Fills the company, menu and book account pick lists, sets the date range to the company
    ''' period and lays out the 20-column grid. It returns True only if every step finishes;
    ''' otherwise it shows the error and returns False, so XShowMe closes the form.
    ''' </summary>
    Private Function SetControls() As Boolean
        Dim ret As Boolean = False
        Dim srno As Integer = 0
        Try
            'Set default company,menu and default date range
            garretraCtrlBind.SetCompanyCheckedCmbList(cmbCompany, _companyid, mysqlConn, _userid, "", False, True)
            garretraCtrlBind.SetMenuCheckedComboList(cmbMenu, "", cmbCompany.EditValue, mysqlConn)
            garretraCtrlBind.SetBillMasterAccountCheckedComboList(cmbBookAccount, ACCOUNTHEAD.BOOK, mysqlConn)
            txtDateFrom.EditValue = garretraVerify.GetCompanyPediodStart(_companyid, mysqlConn)
            txtDateTo.EditValue = garretraVerify.GetCompanyPediodEnd(_companyid, mysqlConn)
            ' If this changes the value, its CheckedChanged handler runs ManageSearchCheckes(1),
            ' which leaves only the any-text box enabled.
            chkSrchAny.Checked = True                                   'defulat search any is selected
            ' The search link and Remove start disabled; the edit handlers and the ticking of rows
            ' enable them later.
            hlnkSearch.Enabled = False
            btnRemove.Enabled = False                                   'Disable Remove button for beginning

            'Set appearance of grid
            garretraService.SetFlexGridAppearance(Me, Drawing.Color.Black, 0, 4, False)
            'Set total columns in grid
            With _flxcol
                ' Keep these indexes consecutive from 0. Adding a column means updating Cols.Count
                ' below and the structure above.
                .sel = 0
                .menu = 1
                .bdate = 2
                .bvhno = 3
                .bbno = 4
                .party = 5
                .amount = 6
                .tds = 7
                .gr = 8
                .note = 9
                .payment = 10
                .balance = 11
                .pcs = 12
                .qty = 13
                .coid = 14
                .menutype = 15
                .partyid = 16
                .billid = 17
                .bookid = 18
                .flag = 19
            End With
            'set grid option properties
            With Me.flxData
                ' Cell selection with sorting off keeps grid row i tied to the i-th row loaded
                ' from the query, in the query's ORDER BY order.
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
                .ShowCellLabels = True
                .AllowFiltering = False
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                ' One fixed header row. Its tick cell acts as select-all in flxData_AfterEdit, and
                ' data rows start at index 1.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 20
                .Cols.Fixed = 0
                .Cols(_flxcol.sel).Caption = ""
                .Cols(_flxcol.menu).Caption = "MENU"
                .Cols(_flxcol.bdate).Caption = "DATE"
                .Cols(_flxcol.bvhno).Caption = "VHNO"
                .Cols(_flxcol.bbno).Caption = "BILL"
                .Cols(_flxcol.party).Caption = "PARTY"
                .Cols(_flxcol.amount).Caption = "AMOUNT"
                .Cols(_flxcol.tds).Caption = "TDS"
                .Cols(_flxcol.gr).Caption = "RG"
                .Cols(_flxcol.note).Caption = "NOTE"
                .Cols(_flxcol.payment).Caption = "PAYMENT"
                .Cols(_flxcol.pcs).Caption = "PCS"
                .Cols(_flxcol.balance).Caption = "BALANCE"
                .Cols(_flxcol.qty).Caption = "QTY"
                .Cols(_flxcol.coid).Caption = "COID"
                .Cols(_flxcol.menutype).Caption = "MENUTYPE"
                .Cols(_flxcol.partyid).Caption = "PARTYID"
                .Cols(_flxcol.billid).Caption = "BILLID"
                .Cols(_flxcol.bookid).Caption = "BOOKID"
                .Cols(_flxcol.flag).Caption = "FLAG"

                .Cols(_flxcol.sel).Width = 25
                .Cols(_flxcol.menu).Width = 140
                .Cols(_flxcol.bdate).Width = 80
                .Cols(_flxcol.bvhno).Width = 60
                .Cols(_flxcol.bbno).Width = 90
                .Cols(_flxcol.party).Width = 100
                .Cols(_flxcol.tds).Width = 75
                .Cols(_flxcol.gr).Width = 75
                .Cols(_flxcol.note).Width = 75
                .Cols(_flxcol.payment).Width = 75
                .Cols(_flxcol.amount).Width = 80
                .Cols(_flxcol.pcs).Width = 50
                .Cols(_flxcol.qty).Width = 70
                .Cols(_flxcol.balance).Width = 75

                ' Hidden key columns that LoadData fills and that RemoveDocument and the edit
                ' handlers read back.
                .Cols(_flxcol.coid).Visible = False
                .Cols(_flxcol.menutype).Visible = False
                .Cols(_flxcol.partyid).Visible = False
                .Cols(_flxcol.billid).Visible = False
                .Cols(_flxcol.bookid).Visible = False
                .Cols(_flxcol.flag).Visible = False

                .Cols(_flxcol.bbno).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

                ' Puts a check box in the header cell of the sel column, used as the select-all
                ' toggle.
                .SetCellCheck(0, _flxcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                .Cols(_flxcol.sel).StyleFixedNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                .Cols(_flxcol.sel).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                .Cols(_flxcol.sel).DataType = GetType(Double)
                .Cols(_flxcol.tds).DataType = GetType(Double)
                .Cols(_flxcol.tds).Format = "0.00"
                .Cols(_flxcol.gr).DataType = GetType(Double)
                .Cols(_flxcol.gr).Format = "0.00"
                .Cols(_flxcol.note).DataType = GetType(Double)
                .Cols(_flxcol.note).Format = "0.00"
                .Cols(_flxcol.payment).DataType = GetType(Double)
                .Cols(_flxcol.payment).Format = "0.00"
                .Cols(_flxcol.amount).DataType = GetType(System.Double)
                .Cols(_flxcol.amount).Format = "0.00"
                .Cols(_flxcol.pcs).DataType = GetType(System.Int32)
                .Cols(_flxcol.pcs).Format = "0"
                .Cols(_flxcol.qty).DataType = GetType(Double)
                .Cols(_flxcol.qty).Format = "0.00"
                .Cols(_flxcol.balance).DataType = GetType(Double)
                .Cols(_flxcol.balance).Format = "0.00"
                ' flag is 1 for a row that cannot be ticked or removed and 0 otherwise; LoadData
                ' sets it.
                .Cols(_flxcol.flag).DataType = GetType(Integer)
                .Cols(_flxcol.flag).Format = "0"

            End With
            srno = 1
            ret = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetControls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' Gives the party column whatever width remains after all other visible columns, minus 20.
    ''' With the widths from SetControls, the other visible columns add up to 970; the hidden ones
    ''' are skipped. A grid 1200 wide therefore gives party 1200 - 970 - 20 = 210.
    ''' </summary>
    Private Sub SetGridWidth()
        Dim width As Integer = 0
        With flxData
            For i As Integer = 0 To .Cols.Count - 1
                If .Cols(i).Visible = True Then
                    If i <> _flxcol.party Then
                        width = width + .Cols(i).Width
                    End If
                End If
            Next i
            .Cols(_flxcol.party).Width = .Width - width - 20
        End With
    End Sub

    ''' <summary>
    ''' Makes the four search modes exclusive: 1 is any text, 2 is a date range, 3 is a voucher
    ''' range and 4 is an invoice range. It checks the chosen box, clears the others, enables only
    ''' that mode's inputs and sets hlnkSearch by that mode's own rule. Any other index changes no
    ''' check box but still resyncs the enabled states.
    ''' </summary>
    Private Sub ManageSearchCheckes(ByVal checkindex As Integer)
        Try
            Select Case checkindex
                Case 1
                    ' Any-text search needs non-blank text, while date search is always allowed.
                    hlnkSearch.Enabled = txtSrchAny.Text.Trim.Length > 0
                    chkSrchAny.Checked = True
                    chkSrchDate.Checked = False
                    chkSrchVoucher.Checked = False
                    chkSrchInvoice.Checked = False
                Case 2
                    hlnkSearch.Enabled = True
                    chkSrchAny.Checked = False
                    chkSrchDate.Checked = True
                    chkSrchVoucher.Checked = False
                    chkSrchInvoice.Checked = False
                Case 3
                    ' Val gives 0 for blank or non-numeric text, so both voucher boxes must start
                    ' with a non-zero number. For example, '12' and '' leave the link disabled.
                    If Val(txtSrchVouchrFrom.Text) <> 0 And Val(txtSrchVouchrTo.Text) <> 0 Then
                        hlnkSearch.Enabled = True
                    Else
                        hlnkSearch.Enabled = False
                    End If
                    chkSrchAny.Checked = False
                    chkSrchDate.Checked = False
                    chkSrchVoucher.Checked = True
                    chkSrchInvoice.Checked = False
                Case 4
                    ' Invoice bounds are text, so each only has to be non-blank.
                    If txtSrchInvFrom.Text.Trim.Length > 0 And txtSrchInvTo.Text.Trim.Length > 0 Then
                        hlnkSearch.Enabled = True
                    Else
                        hlnkSearch.Enabled = False
                    End If
                    chkSrchAny.Checked = False
                    chkSrchDate.Checked = False
                    chkSrchVoucher.Checked = False
                    chkSrchInvoice.Checked = True
            End Select
            ' Enabled states follow the check boxes after the Select Case, whichever branch ran.
            txtSrchAny.Enabled = chkSrchAny.Checked
            txtDateFrom.Enabled = chkSrchDate.Checked
            txtDateTo.Enabled = chkSrchDate.Checked
            txtSrchVouchrFrom.Enabled = chkSrchVoucher.Checked
            txtSrchVouchrTo.Enabled = chkSrchVoucher.Checked
            txtSrchInvFrom.Enabled = chkSrchInvoice.Checked
            txtSrchInvTo.Enabled = chkSrchInvoice.Checked
        Catch ex As Exception
            XtraMessageBox.Show("[ManageSearchCheckes]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when the box becomes checked. Unchecking happens inside ManageSearchCheckes, so
    ''' the events raised by clearing the other boxes do nothing here. A Ctrl+NumPad key that sets
    ''' Checked also lands here, which moves focus into the matching input.
    ''' </summary>
    Private Sub chkSrchAny_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSrchAny.CheckedChanged
        If chkSrchAny.Checked Then
            ManageSearchCheckes(1)
            txtSrchAny.Focus()
            txtSrchAny.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the date mode; focus goes to the start date.
    ''' </summary>
    Private Sub chkSrchDate_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSrchDate.CheckedChanged
        If chkSrchDate.Checked Then
            ManageSearchCheckes(2)
            txtDateFrom.Focus()
            txtDateFrom.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the voucher range; focus goes to the lower bound.
    ''' </summary>
    Private Sub chkSrchVoucher_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSrchVoucher.CheckedChanged
        If chkSrchVoucher.Checked Then
            ManageSearchCheckes(3)
            txtSrchVouchrFrom.Focus()
            txtSrchVouchrFrom.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the invoice range; focus goes to the lower bound.
    ''' </summary>
    Private Sub chkSrchInvoice_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSrchInvoice.CheckedChanged
        If chkSrchInvoice.Checked Then
            ManageSearchCheckes(4)
            txtSrchInvFrom.Focus()
            txtSrchInvFrom.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which runs CloseMe.
    ''' </summary>
    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shortcuts with no modifier: F3 searches, F5 loads everything and F9 closes. With Ctrl alone,
    ''' Delete removes and NumPad1 to NumPad4 switch the search mode. F3 calls PerformSearch
    ''' directly, even while hlnkSearch is disabled.
    ''' </summary>
    Private Sub XtraManageDocs_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Move to Search
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F3 Then PerformSearch()
        'Load Data
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F5 Then PerformLoad()
        'Close
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then btnClose.PerformClick()
        'Remove if Created then
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Delete Then btnRemove.PerformClick()
        'If Keys.NumPad1 pressed Then set Any Search
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.NumPad1 Then ManageSearchCheckes(1)
        'If Keys.NumPad2 pressed Then set date search
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.NumPad2 Then ManageSearchCheckes(2)
        'If Keys.NumPad3 pressed Then set voucher range Search
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.NumPad3 Then ManageSearchCheckes(3)
        'If Keys.NumPad4 pressed Then set invoice range Search
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.NumPad4 Then ManageSearchCheckes(4)
    End Sub

    ''' <summary>
    ''' Keeps the link in step with the any-text box while the user types.
    ''' </summary>
    Private Sub txtSrchAny_EditValueChanged(sender As Object, e As System.EventArgs) Handles txtSrchAny.EditValueChanged
        hlnkSearch.Enabled = txtSrchAny.Text.Trim.Length > 0
    End Sub

    ''' <summary>
    ''' One handler for both voucher boxes, using the same non-zero Val rule as case 3 of
    ''' ManageSearchCheckes.
    ''' </summary>
    Private Sub txtSrchVouchrFrom_EditValueChanged(sender As Object, e As System.EventArgs) Handles txtSrchVouchrFrom.EditValueChanged, txtSrchVouchrTo.EditValueChanged
        If Val(txtSrchVouchrFrom.Text) <> 0 And Val(txtSrchVouchrTo.Text) <> 0 Then
            hlnkSearch.Enabled = True
        Else
            hlnkSearch.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' One handler for both invoice boxes; both must be non-blank after trimming.
    ''' </summary>
    Private Sub txtSrchInvFrom_EditValueChanged(sender As Object, e As System.EventArgs) Handles txtSrchInvFrom.EditValueChanged, txtSrchInvTo.EditValueChanged
        If txtSrchInvFrom.Text.Trim.Length > 0 And txtSrchInvTo.Text.Trim.Length > 0 Then
            hlnkSearch.Enabled = True
        Else
            hlnkSearch.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the shared SELECT and joins, without WHERE or ORDER BY, for SearchData and
    ''' SearchFilterData to extend. Its aliases must match the names LoadData reads. The left joins
    ''' keep bills that have no matching menu or account, and a missing account name becomes a
    ''' single space. balance is (netamount + dcnote + tot_al) - (rg_paid + recpayamount); for
    ''' example, 1000 + 50 + 20 - (0 + 500) = 570.
    ''' </summary>
    Private Function ParentSqlString() As String
        Dim sqlstring As String = ""

        Try

            sqlstring = "select menumaster.menudesc as menu," & _
                "billmaster.billdate as bdate," & _
                "billmaster.voucherno as bvhno," & _
                "billmaster.bill as bbno," & _
                "ifnull(accountmaster.acname,space(1)) as party," & _
                "billmaster.others as tds, billmaster.rg_paid as gr,billmaster.dcnote as note, billmaster.recpayamount as payment, billmaster.netamount as amount," & _
                "billmaster.tot_pcs as pcs," & _
                "billmaster.tot_qty as qty," & _
                "(billmaster.netamount + billmaster.dcnote + billmaster.tot_al) - (billmaster.rg_paid + billmaster.recpayamount) as balance," & _
                "billmaster.coid as coid, " & _
                "billmaster.menutype as menutype," & _
                "billmaster.actrnasid as partyid, " & _
                "billmaster.trnasid as billid " & _
                "from billmaster " & _
                "left join menumaster on (menumaster.menutype=billmaster.menutype) " & _
                "left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid) "

        Catch ex As Exception
            XtraMessageBox.Show("[ParentSqlString]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return sqlstring

    End Function

    ''' <summary>
    ''' Builds a WHERE clause from the optional menu and book account lists, one clause for the
    ''' checked search mode and the required company list. It then replaces the caller's table with
    ''' the result. It returns True only when rows come back; no company, no rows or an error each
    ''' show a message and return False. Each optional clause ends in 'and ' so the company clause
    ''' closes the expression. For example: where (billmaster.menutype in (3,5)) and
    ''' (billmaster.bill like '%A1%') and (billmaster.coid in (...)).
    ''' </summary>
    Private Function SearchData(ByRef datatble As DataTable) As Boolean
        Dim ok As Boolean = False
        Dim sqlstring As String = ""
        Dim srchstring As String = "where "
        Dim srchtext As String = txtSrchAny.Text.Trim

        Try
            ' A company is required because the coid clause is always appended last.
            If cmbCompany.Text.Trim.Length > 0 Then
                'Get fixed string
                If cmbMenu.Text.Trim.Length > 0 Then
                    ' The checked list's EditValue is placed inside IN (...) as it stands.
                    srchstring &= "(billmaster.menutype in (" & cmbMenu.EditValue & ")) and "
                End If
                If cmbBookAccount.Text.Trim.Length > 0 Then
                    srchstring &= "(billmaster.mnuactransid in (" & cmbBookAccount.EditValue & ")) and "
                End If

                'Get parent sql string
                sqlstring = ParentSqlString()
                'Apply condition as per accounting range 
                If chkSrchAny.Checked = True Then
                    ' Free text is escaped and matched anywhere in the bill number.
                    srchstring = srchstring & "(billmaster.bill like '%" & MySqlHelper.EscapeString(srchtext) & "%') and "
                ElseIf chkSrchDate.Checked = True Then
                    ' Dates are written year first for MySQL. Date.Parse throws on text that is
                    ' not a date, and the Catch reports the error.
                    srchstring = srchstring & "(billmaster.billdate between '" & Date.Parse(txtDateFrom.Text).ToString("yyyy/MM/dd") & "' and '" & Date.Parse(txtDateTo.Text).ToString("yyyy/MM/dd") & "') and "
                ElseIf chkSrchVoucher.Checked = True Then
                    ' Val makes the bounds numeric, so no quotes are used; text that is not a
                    ' number becomes 0.
                    srchstring = srchstring & "(billmaster.voucherno between " & Val(Me.txtSrchVouchrFrom.Text) & " and " & Val(Me.txtSrchVouchrTo.Text) & ") and "
                ElseIf chkSrchInvoice.Checked = True Then
                    ' The bounds are quoted and escaped, so BETWEEN compares bill numbers as text.
                    srchstring = srchstring & "(billmaster.bill between '" & MySqlHelper.EscapeString(Me.txtSrchInvFrom.Text) & "' and '" & MySqlHelper.EscapeString(Me.txtSrchInvTo.Text) & "') and "
                End If
                'last part of string
                srchstring &= "(billmaster.coid in (" & cmbCompany.EditValue & ")) "
                'Add to parent sql string
                sqlstring = sqlstring + srchstring + " order by menutype,bdate,bvhno,lpad(bbno,20,'0');"
                'Fetch data as per the selection and search
                datatble = garretraComon.GetData(sqlstring, mysqlConn, False)
                'Check there is any bill or not?
                If datatble.Rows.Count = 0 Then
                    XtraMessageBox.Show("There is no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    ok = True
                End If
            Else
                XtraMessageBox.Show("Select at least one company.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmbCompany.Select()
            End If
        Catch ex As Exception
            ok = False
            XtraMessageBox.Show("[SearchData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return ok

    End Function

    ''' <summary>
    ''' Same query as SearchData but with no search-mode clause. It returns every bill for the
    ''' ticked companies, narrowed only by the menu and book account lists. PerformLoad uses it.
    ''' </summary>
    Private Function SearchFilterData(ByRef datatble As DataTable) As Boolean
        Dim ok As Boolean = False
        Dim sqlstring As String = ""
        Dim srchstring As String = "where "
        Dim srchtext As String = ""

        Try
            If cmbCompany.Text.Trim.Length > 0 Then
                'Get fixed string
                If cmbMenu.Text.Trim.Length > 0 Then
                    srchstring &= "(billmaster.menutype in (" & cmbMenu.EditValue & ")) and "
                End If
                If cmbBookAccount.Text.Trim.Length > 0 Then
                    srchstring &= "(billmaster.mnuactransid in (" & cmbBookAccount.EditValue & ")) and "
                End If
                'Get parent sql string
                sqlstring = ParentSqlString()
                'Get the values as per filter to accountmaster in where clause 
                srchstring &= "(billmaster.coid in (" & cmbCompany.EditValue & ")) "
                'Add to parent sql string
                sqlstring = sqlstring + srchstring + " order by menutype,bdate,bvhno,lpad(bbno,20,'0');"
                'Fetch data as per the selection and search
                datatble = garretraComon.GetData(sqlstring, mysqlConn, False)
                'Check there is any bill or not?
                If datatble.Rows.Count = 0 Then
                    XtraMessageBox.Show("There is no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    ok = True
                End If
            Else
                XtraMessageBox.Show("Select at least one company.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmbCompany.Select()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SearchFilterData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return ok

    End Function

    Private Sub hlnkSearch_Click(sender As System.Object, e As System.EventArgs) Handles hlnkSearch.Click
        PerformSearch()
    End Sub

    ''' <summary>
    ''' On success, it puts focus on the tick cell of row 1. That row exists because SearchData
    ''' returns True only when rows come back. On failure, it clears the grid to its header and
    ''' unticks the header box. The table is disposed once LoadData has copied its values into the
    ''' grid.
    ''' </summary>
    Private Sub PerformSearch()
        Dim dtable As New DataTable
        If SearchData(dtable) Then
            If LoadData(dtable) Then
                flxData.Select(1, _flxcol.sel)
                flxData.Focus()
            End If
        Else
            flxData.Rows.Count = 1
            flxData.SetCellCheck(0, _flxcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
        End If
        If Not IsNothing(dtable) Then
            dtable.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Load-all counterpart of PerformSearch. Remove is disabled first because reloading discards
    ''' the earlier ticks. On failure, only the rows are cleared.
    ''' </summary>
    Private Sub PerformLoad()
        Dim dtable As New DataTable
        btnRemove.Enabled = False       'Before load we need to disable Removed button
        If SearchFilterData(dtable) Then
            If LoadData(dtable) Then
                flxData.Select(1, _flxcol.sel)
                flxData.Focus()
            End If
        Else
            flxData.Rows.Count = 1
        End If
        If Not IsNothing(dtable) Then
            dtable.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Copies each result row into grid row n+1, since row 0 is the header, and resets every tick.
    ''' For each row it calls SetDocumentFlag, so a row that may not be removed gets flag 1 and grey
    ''' text. This costs up to three extra queries per row. Finally ends the update and closes the
    ''' progress panel even if a row fails, and rows already written stay in the grid.
    ''' </summary>
    Private Function LoadData(ByVal dtable As DataTable) As Boolean
        Dim ok As Boolean = False
        Dim rowindex As Integer = 0
        Dim splash As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle = Nothing
        Try
            flxData.SetCellCheck(0, _flxcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
            splash = garretraComon.ShowProgressPanel(Me)
            With Me.flxData
                .BeginUpdate()
                ' The row count is set once up front: one header plus one row per record.
                .Rows.Count = dtable.Rows.Count + 1
                For Each mrow As DataRow In dtable.Rows
                    rowindex += 1
                    .SetCellCheck(rowindex, _flxcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    .Item(rowindex, _flxcol.menu) = mrow.Item("menu")
                    .Item(rowindex, _flxcol.bdate) = mrow.Item("bdate")
                    .Item(rowindex, _flxcol.bvhno) = mrow.Item("bvhno")
                    .Item(rowindex, _flxcol.bbno) = mrow.Item("bbno")
                    .Item(rowindex, _flxcol.party) = mrow.Item("party")
                    .Item(rowindex, _flxcol.tds) = mrow.Item("tds")
                    .Item(rowindex, _flxcol.gr) = mrow.Item("gr")
                    .Item(rowindex, _flxcol.note) = mrow.Item("note")
                    .Item(rowindex, _flxcol.payment) = mrow.Item("payment")
                    .Item(rowindex, _flxcol.amount) = mrow.Item("amount")
                    .Item(rowindex, _flxcol.pcs) = mrow.Item("pcs")
                    .Item(rowindex, _flxcol.qty) = mrow.Item("qty")
                    .Item(rowindex, _flxcol.balance) = mrow.Item("balance")
                    .Item(rowindex, _flxcol.coid) = mrow.Item("coid")
                    .Item(rowindex, _flxcol.menutype) = mrow.Item("menutype")
                    .Item(rowindex, _flxcol.partyid) = mrow.Item("partyid")
                    .Item(rowindex, _flxcol.billid) = mrow.Item("billid")
                    ' The style range starts at column 1, so the tick column keeps its own style.
                    ' Setting Style to Nothing clears any grey left on that row index by an
                    ' earlier load.
                    If SetDocumentFlag(mrow.Item("billid"), mrow.Item("menutype"), mrow.Item("coid")) = 1 Then
                        .Item(rowindex, _flxcol.flag) = 1
                        .GetCellRange(rowindex, 1, rowindex, .Cols.Count - 1).StyleNew.ForeColor = Drawing.Color.Gray
                    Else
                        .Item(rowindex, _flxcol.flag) = 0
                        .GetCellRange(rowindex, 1, rowindex, .Cols.Count - 1).Style = Nothing
                    End If
                Next
                ok = True
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            flxData.EndUpdate()
            garretraComon.CloseProgressPanel(splash)
        End Try
        Return ok
    End Function

    ''' <summary>
    ''' Allows editing only in the tick column; any other column cancels the edit and moves the
    ''' cursor back to the tick column. A data row with a non-zero flag cannot be ticked. The header
    ''' row 0 is never cancelled because it is the select-all box.
    ''' </summary>
    Private Sub flxData_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxData.BeforeEdit
        If e.Col <> _flxcol.sel Then
            e.Cancel = True
            flxData.Col = _flxcol.sel
        Else
            If e.Row > 0 Then
                If flxData.Item(e.Row, _flxcol.flag) <> 0 Then
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' With all set to True it ticks every data row whose flag is 0; with False it unticks them.
    ''' Flagged rows are unticked either way. Remove is enabled only if at least one row was ticked,
    ''' so select-all over only flagged rows leaves it disabled.
    ''' </summary>
    Private Sub SelectDataRow(all As Boolean)
        Dim someselected As Boolean = False
        Try
            With flxData
                For i As Integer = 1 To .Rows.Count - 1
                    If .Item(i, _flxcol.flag) = 0 Then
                        If all = True Then
                            .SetCellCheck(i, _flxcol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                            someselected = True
                        Else
                            .SetCellCheck(i, _flxcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        End If
                    Else
                        .SetCellCheck(i, _flxcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If
                Next
                btnRemove.Enabled = someselected
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SelectDataRow]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stops at the first ticked data row; the header row 0 is never counted.
    ''' </summary>
    Private Function IsAnyDataRowSelected() As Boolean
        Dim flage As Boolean = False
        Try
            With flxData
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _flxcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        flage = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsAnyDataRowSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return flage
    End Function

    ''' <summary>
    ''' Counts ticked data rows with the header excluded, so an empty grid gives 0.
    ''' </summary>
    Private Function GetSelectedDataRowCount() As Integer
        Dim count As Integer = 0
        Try
            With flxData
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _flxcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        count += 1
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetSelectedDataRowCount]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return count
    End Function

    ''' <summary>
    ''' A change to the header tick selects or clears all rows through SelectDataRow. A change to a
    ''' data row's tick re-evaluates Remove by scanning for any ticked row.
    ''' </summary>
    Private Sub flxData_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxData.AfterEdit
        If e.Row = 0 Then
            If e.Col = _flxcol.sel Then
                If flxData.GetCellCheck(e.Row, e.Col) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    SelectDataRow(True)
                Else
                    SelectDataRow(False)
                End If
            End If
        Else
            If e.Col = _flxcol.sel Then
                btnRemove.Enabled = IsAnyDataRowSelected()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads every bill that matches the company, menu and book lists, ignoring the search mode.
    ''' </summary>
    Private Sub hlnkLodData_Click(sender As Object, e As EventArgs) Handles hlnkLodData.Click
        PerformLoad()
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default. After a successful removal, the grid is
    ''' cleared to its header instead of being reloaded, so the user must search or load again to
    ''' see the bills that remain.
    ''' </summary>
    Private Sub btnRemove_Click(sender As System.Object, e As System.EventArgs) Handles btnRemove.Click
        If XtraMessageBox.Show("Removed data can't be recovered." & Environment.NewLine & "Are you sure you want to remove the selected documents?", _
                               My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            'Remove selected document
            If RemoveDocument() = True Then
                XtraMessageBox.Show("Documents are removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                flxData.Rows.Count = 1
                flxData.SetCellCheck(0, _flxcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
            End If
        End If
    End Sub

    ''' <summary>
    ''' For each ticked row, it reads billid, coid and menutype from the hidden columns and sends
    ''' one batch of delete statements for that bill through ExecuteQry. ok holds the result of the
    ''' most recent ExecuteQry call. With no ticked row nothing runs and False is returned, so no
    ''' success message appears. An exception stops the loop and returns False, and bills deleted
    ''' before it stay deleted.
    ''' </summary>
    Private Function RemoveDocument() As Boolean
        Dim ok As Boolean = False
        Dim splash As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle = Nothing
        Dim billid As Integer = 0
        Dim menutype As Integer = 0
        Dim coid As Integer = 0
        Dim sqlstring As String = ""
        Try
            splash = garretraComon.ShowProgressPanel(Me)
            With flxData
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _flxcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        ' The cell values are converted into Integer variables before being
                        ' written into the SQL as numbers.
                        billid = .Item(i, _flxcol.billid)
                        coid = .Item(i, _flxcol.coid)
                        menutype = .Item(i, _flxcol.menutype)
                        ' billmaster and garretra rows are matched on company and menu type as
                        ' well as bill id. The other tables are matched on bill id alone, and
                        ' bill_add_less_trans also on company.
                        sqlstring = "delete from billmaster where (billmaster.trnasid=" & billid & ") and (billmaster.coid=" & coid & ") and (billmaster.menutype=" & menutype & ");" & Environment.NewLine & _
                                    "delete from bill_add_less_trans where (bill_add_less_trans.billtransid=" & billid & ") and (bill_add_less_trans.companyid=" & coid & ");" & Environment.NewLine & _
                                    "delete from btrans where (btrans.billtransid=" & billid & ");" & Environment.NewLine & _
                                    "delete from btransub where (btransub.billid=" & billid & ");" & Environment.NewLine & _
                                    "delete from ctrans where (ctrans.billtransid=" & billid & ");" & Environment.NewLine & _
                                    "delete from takas where (takas.billid=" & billid & ");" & Environment.NewLine & _
                                    "delete from garretra where (garretra.billid=" & billid & ") and (garretra.companyid=" & coid & ") and (garretra.menutype=" & menutype & ");" & Environment.NewLine & _
                                    "delete from eway where (eway.billid=" & billid & ");" & Environment.NewLine & _
                                    "delete from cutting where (cutting.trnasid=" & billid & ");" & Environment.NewLine & _
                                    "delete from cutting_trans where (cutting_trans.bilid=" & billid & ");"

                        ok = garretraComon.ExecuteQry(sqlstring, mysqlConn)
                    End If
                Next
            End With
        Catch ex As Exception
            ok = False
            XtraMessageBox.Show("[RemoveDocument]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            garretraComon.CloseProgressPanel(splash)
        End Try

        Return ok
    End Function

    ''' <summary>
    ''' Returns 1 when a bill must not be removed: when IsVoucherLocked reports it locked for
    ''' _acyear, or when btrans or ctrans holds a row of another bill and another menu type that
    ''' points at it through pur_bill_id. For example, bill 40 with menu type 2 is flagged by a
    ''' btrans row with pur_bill_id 40, billtransid 41 and menu_type 5, but not by one with
    ''' menu_type 2. It returns 0 otherwise, including when a check throws.
    ''' </summary>
    Private Function SetDocumentFlag(billid As Integer, menutype As Integer, coid As Integer) As Integer
        Dim flagvalue As Integer = 0
        Dim sqlstring As String = ""
        Try
            If garretraComon.IsVoucherLocked(billid, mysqlConn, coid, _acyear, False) = True Then
                flagvalue = 1
                ' Exit Try skips the remaining checks once one has matched.
                Exit Try
            End If
            'Here We are checking any more entry created in btrans or not?
            sqlstring = "select * from btrans where " & _
                        "(pur_bill_id=" & billid & ") and " & _
                        "(billtransid<>" & billid & ") and " & _
                        "(menu_type<>" & menutype & ");"
            ' Only the row count matters; the selected columns are not read.
            If garretraComon.GetData(sqlstring, mysqlConn, False).Rows.Count > 0 Then
                flagvalue = 1
                Exit Try
            End If
            'Check ctrans for check other transaction created or not?
            sqlstring = "select * from ctrans where " & _
                                "(pur_bill_id=" & billid & ") and " & _
                                "(billtransid<>" & billid & ") and " & _
                                "(menu_type<>" & menutype & ");"
            ' Same rule as the btrans check, applied to ctrans.
            If garretraComon.GetData(sqlstring, mysqlConn, False).Rows.Count > 0 Then
                flagvalue = 1
                Exit Try
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetDocumentFlag]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return flagvalue
    End Function
End Class
