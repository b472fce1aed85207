' Shows, for one company, how many bills in the previous year's MySQL database still have
' takacleared set to '0' for a chosen menu type, and enables the transfer button when there are
' any. The constructor opens one connection that every later query reuses. xShow must then be
' called: it sets the company, derives the database names and fills the menu list. Picking an
' option reloads the menus, and picking a menu stores its id in the combo's Tag and recounts
' pending bills.
Imports DevExpress.XtraEditors

Public Class frminoutTransfer

    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened once in the constructor and passed to every ExecuteQuery call; closed only in
    ''' CloseMe.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Holds the TrnasID rows found by IsAnyPendingBills for the selected menu.
    ''' </summary>
    Private _DTPENDING As DataTable
    Private _COMPANYID As Integer
    Private _CURNTYRDB As String
    Private _PREYRDB As String

    Public Sub New(databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _COMPANYID = 0
        _DTPENDING = New DataTable

        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' When the connection cannot be opened, the form is disposed here, before xShow can
            ' show it.
            CloseMe()
        End Try

    End Sub

    Public Sub xShow(parant As Form, COMPANYID As Integer)
        Me.Text = "Inward/Outward Pending Transfer"

        _COMPANYID = COMPANYID

        LBL_MSG.Text = ""
        CMB_MENU.Tag = 0
        RB_OPTIONS.SelectedIndex = 0

        ' Must run before LoadMenus, because the menu query reads _CURNTYRDB and the pending-bill
        ' query reads _PREYRDB.
        SetDBYear()

        If LoadMenus() = True Then
            Me.Show(parant)
        Else
            CloseMe()
        End If

    End Sub

    Private Sub SetDBYear()
        Dim _CURNTYR As String = ""

        Try
            _CURNTYRDB = _CONN.Database

            _CURNTYR = _CURNTYRDB.Replace("garretra", "")
            ' Val reads only leading digits, so a name without a numeric year after the prefix
            ' gives 0 and a range of "-1-0".
            _CURNTYR = Mid(_CURNTYR, 1, 4)
            ' Builds the previous year's name from the first four digits after the "garretra"
            ' prefix. Example: database "garretra20242025" gives "2024", so the range is
            ' "2023-2024" and the previous database is "garretra20232024".
            _CURNTYR = (Val(_CURNTYR) - 1).ToString & "-" & Val(_CURNTYR)
            _PREYRDB = "garretra" & _CURNTYR.Replace("-", "")
            Me.Text = "Inward/Outward Pending Transfer from " & _CURNTYR

        Catch ex As Exception
            XtraMessageBox.Show("[SetDBYear]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function LoadMenus() As Boolean
        Dim cr As Boolean = False
        Dim dt1 As DataTable = New DataTable
        Dim _sql As String = ""

        Try
            Me.Cursor = Cursors.WaitCursor

            ' Index 0 loads menu types 7101 to 7199, and any other index loads 8201 to 8299.
            Select Case RB_OPTIONS.SelectedIndex
                Case 0
                    _sql = "select MenuType,MenuDesc from " & _CURNTYRDB & ".menumaster where (MenuType between 7101 and 7199);"
                Case Else
                    _sql = "select MenuType,MenuDesc from " & _CURNTYRDB & ".menumaster where (MenuType between 8201 and 8299);"
            End Select
            dt1 = _Services.ExecuteQuery(_sql, _CONN).Tables(0)

            With CMB_MENU.Properties
                .BeginUpdate()
                .Items.Clear()
                If dt1.Rows.Count > 0 Then
                    For Each r As DataRow In dt1.Rows
                        .Items.Add(New ItemData1(CStr(r("MenuDesc")), CInt(r("MenuType")), ""))
                    Next
                    ' Changing the index raises CMB_MENU_SelectedIndexChanged, which sets the Tag
                    ' and runs the pending-bill count.
                    CMB_MENU.SelectedIndex = 0
                    cr = True
                Else
                    ' With no menus, the id, pending rows, message and transfer button are reset
                    ' so no count from an earlier menu remains.
                    CMB_MENU.Tag = 0
                    _DTPENDING.Clear()
                    LBL_MSG.Text = ""
                    LBL_MSG.Tag = 0
                    BTN_TRANSFER.Enabled = False
                    XtraMessageBox.Show("Coundn't find any Menus.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                .EndUpdate()
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[LoadMenus]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt1.Dispose()
            Me.Cursor = Cursors.Default
        End Try

        ' False on an empty result or an exception, and xShow then closes the form instead of
        ' showing it.
        Return cr

    End Function

    ''' <summary>
    ''' Reached from a failed constructor, a failed xShow and FormClosing. The connection is closed
    ''' in Finally, so it closes even if disposing throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _DTPENDING.Dispose()
            _Services = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

    Private Sub frminoutTransfer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        CloseMe()

    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click

        Me.Close()

    End Sub

    Private Sub frminoutTransfer_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        ' F9 and F8 act only when Ctrl, Shift and Alt are all released.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F8 Then BTN_TRANSFER.PerformClick()

    End Sub

    Private Sub BTN_TRANSFER_Click(sender As Object, e As EventArgs) Handles BTN_TRANSFER.Click

        If XtraMessageBox.Show("Are you sure you want to transfer?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

        End If

    End Sub

    Private Function IsAnyPendingBills() As Boolean
        Dim _anybills As Boolean = False
        Dim _sql As String = ""

        Try

            _DTPENDING.Clear()
            ' The query runs against the previous year's database. For example, with Tag 7101 and
            ' company 3 it filters on MenuType=7101 and CoID=3.
            _sql = "select TrnasID from " & _PREYRDB & ".billmaster where (takacleared='0') and (MenuType=" & CMB_MENU.Tag & ") and (CoID=" & _COMPANYID & ");"

            _DTPENDING = _Services.ExecuteQuery(_sql, _CONN).Tables(0)
            _anybills = (_DTPENDING.Rows.Count > 0)
            BTN_TRANSFER.Enabled = _anybills

            If _anybills = False Then
                LBL_MSG.Text = "There are no pending challans"
                LBL_MSG.Tag = 0
            Else
                LBL_MSG.Text = _DTPENDING.Rows.Count.ToString & " pending challan(s) found"
                ' LBL_MSG.Tag keeps the pending count as a number, and it is 0 when none are
                ' found.
                LBL_MSG.Tag = _DTPENDING.Rows.Count
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[IsAnyPendingBills]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return _anybills

    End Function

    Private Sub RB_OPTIONS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RB_OPTIONS.SelectedIndexChanged

        LoadMenus()

    End Sub

    Private Sub CMB_MENU_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_MENU.SelectedIndexChanged

        ' The items are the ItemData1 entries added in LoadMenus, and ItemDataID carries the
        ' MenuType.
        Dim x As ItemData1 = CType(CMB_MENU.Properties.Items(CMB_MENU.SelectedIndex), ItemData1)
        CMB_MENU.Tag = x.ItemDataID

        IsAnyPendingBills()

    End Sub

End Class
