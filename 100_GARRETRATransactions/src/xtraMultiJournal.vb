' A multi-account journal entry form. A parent account and a total amount are split across grid
' rows, each naming a party account, a DR or CR side and an amount, until the rows add up to the
' total. The constructor opens one MySQL connection that every later query and save reuses. xShow
' must then set the company, user, year and menu type before SetCrls builds the grid. Rows are
' added one at a time through InsertNewRow, or filled in bulk from an account group by
' LoadacGrpAcounts. BTN_SAVE runs ValidateEntries and then Save, and changing the voucher number
' reloads that voucher through LoadVoucher.
Imports RaldaDor
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports System
Imports DevExpress.XtraEditors
Public Class xtraMultiJournal
    ''' <summary>
    ''' Opened in the constructor and closed only in CloseMe; every data call in the form is handed
    ''' this same connection.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _Services As Services.Fetch

    Private _COMN As comfunc
    Private _DataSave As DataSaver
    ''' <summary>
    ''' Set by xShow, replaced whenever CMB_COMP changes or a voucher is loaded, and used in the
    ''' voucher number, duplicate check and save calls.
    ''' </summary>
    Private _COID As Integer
    Private _Acyear As String
    Private _Userid As Integer = 0
    ''' <summary>
    ''' Forms part of the voucher key together with company and voucher number; LoadVoucher returns
    ''' at once when it is zero.
    ''' </summary>
    Private _MenuType As Integer = 0
    ''' <summary>
    ''' Becomes True after LoadVoucher finds rows and is reset by ClearCtrls; it is passed on to the
    ''' parent account picker.
    ''' </summary>
    Private _EDITMODE As Boolean
    Private _Validate As GARRETRA.Validators.verify
    Private _MANAGEACLISTER As GARRETRA.Listers.manageAccountLister

    ''' <summary>
    ''' Grid column indexes, assigned in SetCrls; party holds the displayed account name while the
    ''' hidden pid column holds that account's numeric id.
    ''' </summary>
    Private Structure fCol
        Dim srno As Integer
        Dim party As Integer
        Dim drcr As Integer
        Dim amt As Integer
        Dim pid As Integer
    End Structure
    Private fcols As fCol

    ''' <summary>
    ''' If opening the connection fails, the error is shown and CloseMe disposes the form before the
    ''' constructor returns.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New Services.Fetch(databaseName)
        _COMN = New comfunc
        _DataSave = New DataSaver
        _Validate = New GARRETRA.Validators.verify
        _MANAGEACLISTER = New GARRETRA.Listers.manageAccountLister
        ' DefaultFont is a shared property, so this 10-point font applies to DevExpress
        ' appearances across the application, not only to this form.
        DevExpress.Utils.AppearanceObject.DefaultFont = New Font(Me.Font.FontFamily, 10, FontStyle.Regular, GraphicsUnit.Point, 0)
        Try
            _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' The session values are stored before SetCrls because SetCrls calls ClearCtrls, which looks
    ''' up the next voucher number by _MenuType and _COID. If SetCrls returns False the form is
    ''' disposed without being shown.
    ''' </summary>
    Sub xShow(ByVal parent As Form, ByVal coid As Integer, ByVal userid As Integer, ByVal acyear As String, ByVal menuType As Integer, Optional ByVal LoadFromLedger As Boolean = False)
        Me.Text = "Multiple Account Journal"
        _COID = coid
        _Userid = userid
        _Acyear = acyear
        _MenuType = menuType
        If SetCrls() = True Then
            Me.Show(parent)
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Called both when setup fails and from FormClosing. The connection is closed in the Finally
    ''' block, so it is closed even when Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMN = Nothing
            _DataSave = Nothing
            _Validate = Nothing
            _MANAGEACLISTER = Nothing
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

    ''' <summary>
    ''' Returns True only when companymaster has at least one row; with no companies the grid is not
    ''' built and xShow closes the form.
    ''' </summary>
    Private Function SetCrls() As Boolean
        Dim _CRESULT As Boolean = False
        Dim _TABLE As New DataTable
        Dim _BIND As New GARRETRA.Common.ControlBindings
        Try
            ClearCtrls()
            _BIND.SetACGroupCmbList(CMBACGRP, _CONN, True, DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor)
            LabelControl7.Enabled = False
            CMBACGRP.Enabled = False
            TXTDATE.Text = Now.Date.ToString("dd/MM/yyyy")
            _TABLE = _COMN.GetData("select coname from companymaster order by coname;", _CONN, False)
            If _TABLE.Rows.Count > 0 Then
                With CMB_COMP
                    .Properties.Items.Clear()
                    .Properties.BeginUpdate()
                    Dim rw As DataRow
                    For Each rw In _TABLE.Rows
                        .Properties.Items.Add(rw("coname"))
                    Next
                    .Properties.EndUpdate()
                End With
                ' Selecting the company may raise CMB_COMP_SelectedIndexChanged, which recomputes
                ' _COID from the selected name.
                _COMN.SetComboSelectedIndex(CMB_COMP, _Services.GetCompanyName(_COID, _CONN, ""), False)
                With fcols
                    .srno = 0
                    .party = 1
                    .drcr = 2
                    .amt = 3
                    .pid = 4
                End With
                ' One fixed header row and one fixed column (SRNO), so data rows start at index 1.
                ' The party width set here is replaced by SetColWidth.
                With FLXENTRY
                    .Rows.Count = 1
                    .Rows.Fixed = 1
                    .Cols.Count = 5
                    .Cols.Fixed = 1
                    .Cols(fcols.srno).Caption = "SRNO"
                    .Cols(fcols.party).Caption = "ACCOUNT"
                    .Cols(fcols.drcr).Caption = "DR/CR"
                    .Cols(fcols.amt).Caption = "AMOUNT"
                    .Cols(fcols.pid).Caption = "pid"
                    .Cols(fcols.srno).Width = 45
                    .Cols(fcols.party).Width = 0
                    .Cols(fcols.drcr).Width = 60
                    .Cols(fcols.amt).Width = 100
                    .Cols(fcols.drcr).ComboList = "DR|CR"
                    .Cols(fcols.pid).Visible = False
                    ' Amounts are typed as Double and shown with three decimals; pid is a hidden
                    ' integer column.
                    .Cols(fcols.amt).DataType = GetType(Double)
                    .Cols(fcols.amt).Format = "0.000"
                    .Cols(fcols.pid).DataType = GetType(Integer)
                    .Cols(fcols.pid).Format = "0"
                End With
                SetColWidth()
                InsertNewRow()
                _CRESULT = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetCrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _CRESULT = False
        Finally
            _BIND = Nothing
            _TABLE.Dispose()
        End Try
        Return _CRESULT
    End Function
    ''' <summary>
    ''' Gives the party column whatever width is left after the other visible columns, less 20. For
    ''' example, with a grid 500 wide: 45 + 60 + 100 = 205, so party = 500 - 205 - 20 = 275. The
    ''' hidden pid column is left out of the sum.
    ''' </summary>
    Private Sub SetColWidth()
        Try
            Dim colwt As Integer = 0
            With FLXENTRY
                For k As Integer = 0 To .Cols.Count - 1
                    If .Cols(k).Visible = True Then
                        If k = fcols.party Then
                            Continue For
                        Else
                            colwt += .Cols(k).Width
                        End If
                    End If
                Next
                .Cols(fcols.party).Width = .Width - colwt - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetColWidth]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub xtraMultiJournal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    ''' <summary>
    ''' Moves the caret to the start of the date text when the field gains focus.
    ''' </summary>
    Private Sub TXTDATE_Enter(sender As Object, e As EventArgs) Handles TXTDATE.Enter
        SendKeys.Send("{HOME}")
    End Sub
    ''' <summary>
    ''' Keystrokes here go to the account lister. ValidateEntries and Save read the parent account
    ''' id from TXT_PARENTAC.Tag, not from its text.
    ''' </summary>
    Private Sub TXT_PARENTAC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_PARENTAC.KeyPress
        _MANAGEACLISTER.SelectAccount(e, Me, GARRETRA.Common.Enumerations.ACCOUNTTYPES.ALL, TXT_PARENTAC, e.KeyChar, 0, _COID, _CONN, Nothing, Nothing, Nothing, Nothing, Nothing, False, False, _EDITMODE, Nothing, Nothing)
    End Sub
    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Drives the entry order across a row: party, then DR/CR, then amount, then the next row or
    ''' the remarks box.
    ''' </summary>
    Private Sub FLXENTRY_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLXENTRY.AfterEdit
        Select Case e.Col
            Case fcols.party
                '***<For Account Selection REQUIRED
                Dim _tmplister As GARRETRA.Listers.acLister = New GARRETRA.Listers.acLister(_CONN)
                Dim _TABLE As New DataTable
                Try
                    With FLXENTRY
                        ' Opens the account lister seeded with the typed text and uses only the
                        ' first returned row. If IsAccountSeleted rejects it as a duplicate, pid
                        ' is left unchanged, so InsertNewRow later refuses to move on.
                        _TABLE = _tmplister.xShow(Me, .GetDataDisplay(e.Row, e.Col), GARRETRA.Common.Enumerations.ACCOUNTTYPES.ALL, 0, _COID, False, 0, "")
                        If IsNothing(_TABLE) = False Then
                            If _TABLE.Rows.Count > 0 Then
                                If IsAccountSeleted(Val(_TABLE.Rows(0).Item("P_ID"))) = False Then
                                    .Item(e.Row, e.Col) = _TABLE.Rows(0).Item("PARTY")
                                    .Item(e.Row, fcols.pid) = Val(_TABLE.Rows(0).Item("P_ID"))
                                    ' The amount defaults to the still-unallocated total. For
                                    ' example, with TXT_AMOUNT 1000, other rows totalling 600 and
                                    ' this row at 0, it becomes 1000 - 600 - 0 = 400.
                                    .Item(e.Row, fcols.amt) = CalculateBalance()
                                    FLXENTRY.Col = fcols.drcr
                                End If
                            End If
                        End If
                    End With
                Catch ex As Exception
                    XtraMessageBox.Show("[Set Account]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    If IsNothing(_TABLE) = False Then _TABLE.Dispose()
                    _tmplister = Nothing
                End Try
                '>
            Case fcols.drcr
                FLXENTRY.Col = fcols.amt
            Case fcols.amt
                ' After an amount edit the balance must stay between 0 and the total. With a total
                ' of 1000 and rows of 600 and 500, the balance is -100, so this cell is reset to
                ' 0.
                If CalculateBalance() < 0 Or CalculateBalance() > Val(TXT_AMOUNT.Text) Then
                    XtraMessageBox.Show("Invalid amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    FLXENTRY.Item(e.Row, fcols.amt) = 0
                    Exit Sub
                End If
                ' A zero balance means the total is fully allocated, so focus moves to the remarks
                ' instead of adding a row.
                If CalculateBalance() = 0 Then
                    TXT_RMKS.SelectAll()
                    TXT_RMKS.Focus()
                    Exit Sub
                End If
                InsertNewRow()
        End Select
    End Sub

    ''' <summary>
    ''' With only the header present, it adds the first row as DR with 0. Otherwise the current row
    ''' must have party text, a non-zero pid and a positive amount before it moves on. In manual
    ''' mode (RBGRP 0) it appends a row; in group mode it steps to the next preloaded row, or to the
    ''' remarks after the last one.
    ''' </summary>
    Private Sub InsertNewRow()
        Try
            With FLXENTRY
                If .Rows.Count <= 1 Then
                    .Row = .Rows.Add.Index
                    .Item(.Row, fcols.srno) = 1.ToString("000")
                    .Item(.Row, fcols.drcr) = "DR"
                    .Item(.Row, fcols.amt) = 0
                    .Col = fcols.party
                    Exit Sub
                End If
                If .GetDataDisplay(FLXENTRY.Row, fcols.party).Trim.Length = 0 Then
                    XtraMessageBox.Show("Party should be specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    .Col = fcols.party
                    Exit Sub
                End If
                If Val(.GetDataDisplay(FLXENTRY.Row, fcols.pid)) = 0 Then
                    XtraMessageBox.Show("Party not selected properly.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    .Col = fcols.party
                    Exit Sub
                End If
                If Val(.GetDataDisplay(FLXENTRY.Row, fcols.amt)) <= 0 Then
                    XtraMessageBox.Show("Invalid Amount.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    .Col = fcols.amt
                    Exit Sub
                End If
                If RBGRP.SelectedIndex = 0 Then
                    .Row = .Rows.Add.Index
                    ' The serial equals the grid row index because row 0 is the header, so row 3
                    ' becomes "003". The new row copies the DR/CR of the row above.
                    .Item(.Row, fcols.srno) = .Row.ToString("000")
                    .Item(.Row, fcols.drcr) = .GetDataDisplay((.Row - 1), fcols.drcr)
                    .Item(.Row, fcols.amt) = 0
                    .Col = fcols.party
                    Exit Sub
                End If
                ' Group mode rows already exist from LoadacGrpAcounts, so here it only moves down
                ' and carries the DR/CR value forward.
                If .Row < .Rows.Count - 1 Then
                    .Row = .Row + 1
                    .Item(.Row, fcols.drcr) = .GetDataDisplay((.Row - 1), fcols.drcr)
                    .Col = fcols.drcr
                Else
                    TXT_RMKS.SelectAll()
                    TXT_RMKS.Focus()
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[InsertNewRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Row 0 is the fixed header and cannot be removed. The remaining rows keep their SRNO text and
    ''' are not renumbered.
    ''' </summary>
    Private Sub DeleteRow()
        Try
            With FLXENTRY
                If .Row < 1 Then Exit Sub
                If XtraMessageBox.Show("Are you sure you want to delete this row?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    .Rows.Remove(.Row)
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[DeleteRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Shift+Delete deletes the current row and a plain Insert validates it and moves on, both
    ''' through the same paths the edit flow uses.
    ''' </summary>
    Private Sub FLXENTRY_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FLXENTRY.KeyDown
        If e.Control = False And e.Shift = True And e.Alt = False And e.KeyCode = Keys.Delete Then
            Call DeleteRow()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Insert Then
            Call InsertNewRow()
        End If
    End Sub
    ''' <summary>
    ''' Returns TXT_AMOUNT minus the sum of the displayed amounts in every data row except iRow. The
    ''' default iRow of 0 is the header, so no data row is skipped. For example, 1000 - (400 + 350)
    ''' = 250.
    ''' </summary>
    Private Function CalculateBalance(Optional ByVal iRow As Integer = 0) As Double
        Dim _BALANCE As Double = 0.0
        Dim _MainAmount As Double = Val(TXT_AMOUNT.Text)
        Dim _ENTRYAMOUNT As Double = 0.0
        Try
            With FLXENTRY
                For k As Integer = 1 To .Rows.Count - 1
                    If k = iRow Then Continue For
                    _ENTRYAMOUNT += Val(.GetDataDisplay(k, fcols.amt))
                Next
            End With
            _BALANCE = _MainAmount - _ENTRYAMOUNT
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateBalance]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _BALANCE
    End Function
    ''' <summary>
    ''' Sums every data row's amount with no row skipped; ValidateEntries uses it to reject a
    ''' journal with nothing entered.
    ''' </summary>
    Private Function CalculateTotalEntryAmount() As Double
        Dim _TOTAL As Double = 0.0
        Try
            With FLXENTRY
                For k As Integer = 1 To .Rows.Count - 1
                    _TOTAL += Val(.GetDataDisplay(k, fcols.amt))
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[CalculateTotalEntryAmount]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _TOTAL
    End Function

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which focuses the offending control; the
    ''' result is True only when every check passes.
    ''' </summary>
    Private Function ValidateEntries() As Boolean
        Dim _CRESULT As Boolean = False
        Try
            ' The record id in TXT_VHNO.Tag is excluded, so re-saving a loaded voucher does not
            ' count as a duplicate. For a new voucher the Tag is 0.
            If _Services.EntryExist("journaltrn", "VoucherNo=" & Val(TXT_VHNO.Text) & " and mnuType=" & _MenuType & " and CompanyID=" & _COID & " and TrnasID<>" & Val(TXT_VHNO.Tag), _CONN, False) > 0 Then
                XtraMessageBox.Show("Voucher number already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_VHNO.SelectAll()
                TXT_VHNO.Focus()
                Exit Function
            End If
            If _Validate.ValidateTrasactionDate(TXTDATE.Text, _COID, _CONN, _MenuType, True, False, True) = False Then
                TXTDATE.Select()
                TXTDATE.Focus()
                Exit Function
            End If
            If TXT_PARENTAC.Text.Trim.Length = 0 Or Val(TXT_PARENTAC.Tag) <= 0 Then
                XtraMessageBox.Show("Invalid parent account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_PARENTAC.SelectAll()
                TXT_PARENTAC.Focus()
                Exit Function
            End If
            If Val(TXT_AMOUNT.Text) <= 0 Then
                XtraMessageBox.Show("Invalid amount of transaction.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                TXT_AMOUNT.SelectAll()
                TXT_AMOUNT.Focus()
                Exit Function
            End If
            ' The rows must total more than zero, and the balance must then be exactly zero. For
            ' example, 400 + 600 against 1000 passes. If only the header exists, a first row is
            ' started for the user.
            If CalculateTotalEntryAmount() <= 0 Then
                XtraMessageBox.Show("Invalid amount of transaction.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                If FLXENTRY.Rows.Count = 1 Then
                    Call InsertNewRow()
                End If
                FLXENTRY.Focus()
                Exit Function
            End If
            If CalculateBalance() <> 0 Then
                XtraMessageBox.Show("Invalid amount of transaction.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                If FLXENTRY.Rows.Count = 1 Then
                    Call InsertNewRow()
                End If
                FLXENTRY.Focus()
                Exit Function
            End If
            _CRESULT = True
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateEntries]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _CRESULT
    End Function

    ''' <summary>
    ''' Only _COID changes here; the voucher number shown is not recalculated for the new company.
    ''' </summary>
    Private Sub CMB_COMP_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COMP.SelectedIndexChanged
        _COID = _COMN.GetCompanyID(CMB_COMP.Text, _CONN, "")
    End Sub

    ''' <summary>
    ''' After a successful save, ClearCtrls resets the form and fetches a fresh voucher number for
    ''' the next entry.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If ValidateEntries() = True Then
            If Save() = True Then
                XtraMessageBox.Show("Journal has been saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ClearCtrls()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Setting the Tag to 0 marks the form as holding no existing record id for the duplicate check
    ''' and Save. Setting RBGRP to 0 may raise its change handler, which also resets the grid to one
    ''' empty row.
    ''' </summary>
    Private Sub ClearCtrls()
        Try
            _EDITMODE = False
            TXT_VHNO.Tag = 0
            SetMaxVoucherNo()
            RBGRP.SelectedIndex = 0
            CMBACGRP.SelectedIndex = 0
            TXT_AMOUNT.Text = 0
            FLXENTRY.Rows.Count = 1
            InsertNewRow()
            TXT_RMKS.Text = ""
            TXTDATE.Select()
            TXTDATE.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[ClearCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' F9 with no modifiers closes the form and Ctrl+S triggers the save button, so both go through
    ''' the buttons' own handlers.
    ''' </summary>
    Private Sub xtraMultiJournal_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.S Then BTN_SAVE.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Option 0 is manual entry, which resets the grid to one blank row. Option 1 enables the group
    ''' combo and fills the grid with every account in the selected group.
    ''' </summary>
    Private Sub RBGRP_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RBGRP.SelectedIndexChanged
        Select Case RBGRP.SelectedIndex
            Case 0
                LabelControl7.Enabled = False
                CMBACGRP.Enabled = False
                CMB_COMP.Tag = 0
                FLXENTRY.Rows.Count = 1
                Call InsertNewRow()
            Case 1
                LabelControl7.Enabled = True
                CMBACGRP.Enabled = True
                Call LoadacGrpAcounts()
        End Select
    End Sub

    ''' <summary>
    ''' Runs two queries: first the group name is looked up to get its id, which is stored in
    ''' CMBACGRP.Tag. Then every account with that group id is listed. If the name is not found, the
    ''' Tag keeps its earlier value. The grid is sized to the header plus one DR row per account,
    ''' each with amount 0.
    ''' </summary>
    Private Sub LoadacGrpAcounts()
        Dim _TABLE As New DataTable
        Dim sqlstr As String = ""
        Dim indx As Integer = 0
        Try
            sqlstr = "select TrnasID from acgroupmaster where (AcGpName='" & MySqlHelper.EscapeString(CMBACGRP.Text) & "') order by AcGpType, AcGpName;"
            _TABLE = _COMN.GetData(sqlstr, _CONN, False)
            If _TABLE.Rows.Count > 0 Then CMBACGRP.Tag = Val(_TABLE.Rows(0).Item("TrnasID"))
            _TABLE.Reset()
            _TABLE.Clear()
            sqlstr = "select TrnasID,concat(AcName, ' [', accode,']') as acname from accountmaster where (AcTypeGrpID=" & Val(CMBACGRP.Tag) & ") order by acname;"
            _TABLE = _COMN.GetData(sqlstr, _CONN, False)
            With FLXENTRY
                .Rows.Count = _TABLE.Rows.Count + 1
                .BeginUpdate()
                For Each rw As DataRow In _TABLE.Rows
                    indx += 1
                    .Item(indx, fcols.srno) = indx.ToString("000")
                    .Item(indx, fcols.party) = rw.Item("acname")
                    .Item(indx, fcols.pid) = Val(rw.Item("TrnasID"))
                    .Item(indx, fcols.drcr) = "DR"
                    .Item(indx, fcols.amt) = 0
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadacGrpAcounts]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _TABLE.Dispose()
        End Try
    End Sub

    Private Sub CMBACGRP_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMBACGRP.SelectedIndexChanged
        Call LoadacGrpAcounts()
    End Sub

    ''' <summary>
    ''' Enter (character 13) in the date box moves focus to the next control, like Tab.
    ''' </summary>
    Private Sub TXTDATE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXTDATE.KeyPress
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' Asks Services.Fetch.GetMaxNo for the VoucherNo value of journaltrn, filtered to this menu
    ''' type and company; the result is 0 if the call throws.
    ''' </summary>
    Private Function GetLastVoucherNo() As Integer
        Dim results As Integer = 0
        Dim dt As New DataTable
        Try
            results = _Services.GetMaxNo("journaltrn", "VoucherNo", "mnuType=" & _MenuType & " and CompanyID=" & _COID, _CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[GetLastVoucherNo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
        Return results
    End Function
    ''' <summary>
    ''' The spin editor is limited to the range 1 up to that number, and the text is set to the
    ''' upper bound. Assigning the text changes the edit value, so TXT_VHNO_EditValueChanged runs
    ''' LoadVoucher for this number.
    ''' </summary>
    Private Sub SetMaxVoucherNo()
        Try
            TXT_VHNO.Properties.MinValue = 1
            TXT_VHNO.Properties.MaxValue = GetLastVoucherNo()
            TXT_VHNO.Text = TXT_VHNO.Properties.MaxValue
        Catch ex As Exception
            XtraMessageBox.Show("[SetMaxVoucherNo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True, after a warning, when any data row already holds acid in the pid column,
    ''' including the row being edited. It also returns True if the scan throws.
    ''' </summary>
    Private Function IsAccountSeleted(ByVal acid As Integer) As Boolean
        Dim _CRESULT As Boolean = True
        Try
            With FLXENTRY
                For k As Integer = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(k, fcols.pid)) = acid Then
                        XtraMessageBox.Show("Account already selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return _CRESULT
                    End If
                Next
            End With
            _CRESULT = False
        Catch ex As Exception
            XtraMessageBox.Show("[IsAccountSeleted]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _CRESULT
    End Function
    ''' <summary>
    ''' Writes the master record first and writes lines only if it returns an id above 0. Each row
    ''' with an account and a positive amount becomes one transaction line plus one SaveGARRETRA
    ''' posting. It stops at the first failing call. With no qualifying rows it returns False.
    ''' </summary>
    Private Function Save() As Boolean
        Dim _CRESULT As Boolean = False
        Dim _BILLID As Integer = Val(TXT_VHNO.Text)
        Dim _ID As Integer = 0
        Dim _ACID As Integer = Val(TXT_PARENTAC.Tag)
        Dim _PID As Integer = 0
        Dim _TYPE As String = "0"
        Dim _AMT As Double = 0.0
        Dim _RMKS As String = ""
        ' 0 in manual mode, otherwise the group id. LoadVoucher later reads this back to choose
        ' manual or group mode.
        Dim _ACGRPID As Integer = IIf(RBGRP.SelectedIndex = 0, 0, Val(CMBACGRP.Tag))
        Dim _SRNO As Integer = 0
        Try
            _ID = Val(TXT_VHNO.Tag)
            ' The id from TXT_VHNO.Tag is 0 for a new voucher or the loaded record's id. The
            ' return value becomes the master id used by every line.
            _ID = _DataSave.SaveJournalMaster(_ID, _BILLID, _BILLID, _MenuType, _COID, Date.Parse(TXTDATE.Text), _Userid, _BILLID, "", _CONN, _ACGRPID, Val(TXT_AMOUNT.Text), "")
            If _ID > 0 Then
                With FLXENTRY
                    For k As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(k, fcols.pid)) > 0 And Val(.GetDataDisplay(k, fcols.amt)) > 0 Then
                            _SRNO += 1
                            _PID = Val(.GetDataDisplay(k, fcols.pid))
                            _AMT = Val(.GetDataDisplay(k, fcols.amt))
                            ' The transaction line gets the remarks trimmed and uppercased, while
                            ' SaveGARRETRA below receives TXT_RMKS.Text as typed.
                            _RMKS = TXT_RMKS.Text.Trim.ToUpper
                            If .GetDataDisplay(k, fcols.drcr).Trim.ToUpper = "DR" Then
                                _TYPE = "1"
                            Else
                                _TYPE = "0"
                            End If
                            ' The IIf(_SRNO = 1, ...) flag is True only for the first line
                            ' actually saved, not for grid row 1, because rows without an account
                            ' or amount are skipped. A DR line is stored as "1" here and passed as
                            ' False to SaveGARRETRA.
                            If _DataSave.SaveJournaltransactions(_ID, _RMKS, _ACID, _PID, _TYPE, _AMT, 0, 0, 0.0, 0.0, 0.0, _RMKS, _CONN, "0", 0, IIf(_SRNO = 1, True, False), "", 0.0, True, "") = True Then
                                If _DataSave.SaveGARRETRA(_ID, IIf(_TYPE = "1", False, True), _MenuType, _BILLID, "", "", _ACID, _PID, 0, 0.0, 0.0, _AMT, _COID, Date.Parse(TXTDATE.Text), 0, 0.0, TXT_RMKS.Text, TXT_RMKS.Text, _Userid, _Acyear, _BILLID, "1", _CONN, IIf(_SRNO = 1, True, False), True, "", 2, "", 0, False) = True Then
                                    _CRESULT = True
                                Else
                                    _CRESULT = False
                                    Exit For
                                End If
                            Else
                                _CRESULT = False
                                Exit For
                            End If
                        End If
                    Next
                End With
            End If

        Catch ex As Exception
            _CRESULT = False
            XtraMessageBox.Show("[Save]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _CRESULT
    End Function
    ''' <summary>
    ''' A single query joins the master to its lines, group, parent account, party account and
    ''' company, giving one row per line ordered by SRNO. The first row fills the header controls
    ''' and every row fills one grid row. If nothing matches, the form is cleared instead.
    ''' </summary>
    Private Function LoadVoucher(ByVal iVhocher As Integer, ByVal MenuType As Integer, ByVal Coid As Integer)
        Dim _CRESULT As Boolean = False
        Dim _TABLE As New DataTable
        Dim squery As String = ""
        Dim indx As Integer = 0
        Try
            If MenuType = 0 Then Return _CRESULT
            squery = "SELECT IFNULL(acgroupmaster.AcGpName,SPACE(1)) AS ACGRP," & _
            "IFNULL( acgroupmaster.TrnasID,0) AS ACGRPID," & _
            "IFNULL(CONCAT(PARENTAC.AcName,' [',PARENTAC.accode,']'),SPACE(1)) AS PAC,IFNULL(PARENTAC.TrnasID ,0) AS PACID," & _
            "IFNULL(CONCAT( accountmaster .AcName,' [', accountmaster .accode,']'),SPACE(1)) AS ACNAME,IFNULL(accountmaster.TrnasID ,0) AS ACID," & _
            "journaltrn.TrnasID AS ID,journaltrn.VoucherNo AS VHNO,journaltrn.mnuType AS MENUTYPE,companymaster.TrnasID AS COID," & _
            "companymaster.CoName AS CONAME,journaltrn.TransDate AS VHDT,journaltrn.UserID AS USERID,journaltrn_trans.SrNo AS SRNO,journaltrn_trans.Remarks AS RMK," & _
            "journaltrn_trans.Debit AS DRCR,journaltrn_trans.Amount AS AMT,journaltrn.AMT as TRAMT " & _
            "FROM journaltrn LEFT OUTER JOIN journaltrn_trans ON (journaltrn.TrnasID = journaltrn_trans.MasterTransID) " & _
            "LEFT OUTER JOIN acgroupmaster ON (journaltrn.ACGRPID = acgroupmaster.TrnasID) " & _
            "LEFT OUTER JOIN accountmaster PARENTAC ON (journaltrn_trans.MainAcID = PARENTAC.TrnasID) " & _
            "LEFT OUTER JOIN accountmaster ON (journaltrn_trans.PartyAcID = accountmaster.TrnasID) " & _
            "LEFT OUTER JOIN companymaster ON (journaltrn.CompanyID = companymaster.TrnasID) " & _
            "WHERE (journaltrn.VoucherNo=" & iVhocher & ") AND (journaltrn.CompanyID=" & Coid & ") AND (journaltrn.mnuType=" & MenuType & ") ORDER BY SRNO; "
            _TABLE = _COMN.GetData(squery, _CONN, False)
            If _TABLE.Rows.Count > 0 Then
                With FLXENTRY
                    .Rows.Count = 1
                    ' The grid is rebuilt again after the header fields are set, because setting
                    ' RBGRP may run its handler, which resets the rows or loads group accounts.
                    .Rows.Count = _TABLE.Rows.Count + 1
                    For Each rw As DataRow In _TABLE.Rows
                        indx += 1
                        If indx = 1 Then
                            _COMN.SetComboSelectedIndex(CMB_COMP, rw.Item("CONAME"), False)
                            _COID = Val(rw.Item("COID"))
                            _MenuType = Val(rw.Item("MENUTYPE"))
                            TXT_VHNO.Tag = Val(rw.Item("ID"))
                            TXT_VHNO.Text = Val(rw.Item("VHNO"))
                            TXTDATE.Text = Date.Parse(rw.Item("VHDT")).ToString("dd/MM/yyyy")
                            TXT_PARENTAC.Text = rw.Item("PAC")
                            TXT_PARENTAC.Tag = Val(rw.Item("PACID"))
                            CMBACGRP.SelectedIndex = 0
                            CMBACGRP.Tag = Val(rw.Item("ACGRPID"))
                            TXT_AMOUNT.Text = Val(rw.Item("TRAMT"))
                            If Val(rw.Item("ACGRPID")) = 0 Then
                                RBGRP.SelectedIndex = 0
                                CMBACGRP.Enabled = False
                                LabelControl7.Enabled = False
                            Else
                                RBGRP.SelectedIndex = 1
                                CMBACGRP.Enabled = True
                                LabelControl7.Enabled = True
                                _COMN.SetComboSelectedIndex(CMBACGRP, rw.Item("ACGRP"), False)
                            End If
                            TXT_RMKS.Text = rw.Item("RMK")
                            .Rows.Count = 1
                            .Rows.Count = _TABLE.Rows.Count + 1
                        End If
                        .Item(indx, fcols.srno) = Val(rw.Item("SrNo")).ToString("000")
                        .Item(indx, fcols.party) = rw.Item("ACNAME")
                        ' A stored Debit of 1 maps back to DR and anything else to CR, mirroring
                        ' the "1"/"0" type that Save writes.
                        .Item(indx, fcols.drcr) = IIf(Val(rw.Item("DRCR")) = 1, "DR", "CR")
                        .Item(indx, fcols.pid) = Val(rw.Item("ACID"))
                        .Item(indx, fcols.amt) = Val(rw.Item("AMT"))
                    Next
                End With
                _EDITMODE = True
            Else
                ClearCtrls()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadVoucher]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            _CRESULT = False
        End Try
        Return _CRESULT
    End Function

    ''' <summary>
    ''' Every change of voucher number, typed or set in code, reloads that voucher. The text is
    ''' converted to Integer for the call.
    ''' </summary>
    Private Sub TXT_VHNO_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_VHNO.EditValueChanged
        LoadVoucher(TXT_VHNO.Text, _MenuType, _COID)
    End Sub
End Class
