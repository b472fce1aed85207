' Lets the user pick sales menus and months, then re-runs the HSN-wise GST split for each bill in
' billmaster that matches those menus, the company's period and the chosen months, one bill at a
' time with a progress bar. The constructor opens a single MySqlConnection that every later query
' shares, and xShow must run before the update to load the period bounds and fill the combos. The
' _Busy flag stays set while the update loop runs, which blocks a second update and blocks closing
' the form. CloseMe drops the helpers and closes the connection.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports DevExpress.XtraEditors
Imports System.Windows.Forms

Public Class xtraUPDHSNITEMTAXAMT
    Dim _Services As RaldaDor.Services.Fetch
    Dim _COMN As GARRETRA.Common.comfunc
    Dim _CONN As MySqlConnection
    Dim _CTRLBIND As GARRETRA.Common.ControlBindings
    Dim _COID As Integer
    Dim _Validate As GARRETRA.Validators.verify
    ''' <summary>
    ''' Holds the company period bounds as "yyyy/MM/dd" text, which is spliced straight into the
    ''' bill query's date range.
    ''' </summary>
    Dim _FRMDATE As String
    Dim _TODATE As String
    ''' <summary>
    ''' True only while UpdateHSN is running. It is read by the Close and Update handlers, which
    ''' DoEvents can still trigger during the loop.
    ''' </summary>
    Dim _Busy As Boolean

    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _COID = 0
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMN = New GARRETRA.Common.comfunc()
        _CTRLBIND = New GARRETRA.Common.ControlBindings()

        _Validate = New GARRETRA.Validators.verify

        ' The connection is opened once and kept for the form's lifetime. If opening fails,
        ' CloseMe disposes the form and clears _Validate, so a later xShow returns at its first
        ' check.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMN = Nothing
            _CTRLBIND = Nothing
            _Validate = Nothing
            ' The Finally block still closes the connection if disposing throws, and any such
            ' exception is swallowed. A State of 0 is ConnectionState.Closed.
            Me.Dispose(True)
            System.GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> 0 Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

    Private Sub xtraUPDHSNITEMTAXAMT_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling here keeps the connection open while bills are still being processed.
        If _Busy Then
            e.Cancel = True
            Exit Sub
        End If
        CloseMe()
    End Sub

    Public Sub xShow(ByVal parant As Form, ByVal coid As Integer)
        If IsNothing(_Validate) Then Exit Sub
        Me.Text = "Update HSN-wise Tax Amount"
        _COID = coid
        ' The period bounds are read fresh each time the dialog is shown.
        _FRMDATE = _Validate.GetCompanyPediodStart(_COID, _CONN, 0, "").ToString("yyyy/MM/dd")
        _TODATE = _Validate.GetCompanyPediodEnd(_COID, _CONN, 0, "").ToString("yyyy/MM/dd")
        LBL_MSG.Text = ""

        _CTRLBIND.SetMenuCheckedCmbList(CMB_MENUS, _CONN, Enumerations.MENUTYPES.SALES, 0, False, False)
        _CTRLBIND.SetMonthNameCheckedCombo(CMB_MONTH, False, False)

        Me.ShowDialog(parant)
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub xtraUPDHSNITEMTAXAMT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 acts as Close and F8 acts as Update, but only when no modifier key is held.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F8 Then
            BTN_UPDATE.PerformClick()
        End If
    End Sub

    Private Function ValidateEntry() As Boolean
        ValidateEntry = False
        Try
            ' The check uses the displayed text, so a combo with nothing checked shows blank text
            ' and fails here.
            If CMB_MENUS.Text.Trim.Length = 0 Then
                XtraMessageBox.Show("Select a Menu.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                CMB_MENUS.Select()
                CMB_MENUS.Focus()
                Exit Function
            End If
            If CMB_MONTH.Text.Trim.Length = 0 Then
                XtraMessageBox.Show("Select a Month.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                CMB_MONTH.Select()
                CMB_MONTH.Focus()
                Exit Function
            End If

            ValidateEntry = True
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateEntry]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub BTN_UPDATE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_UPDATE.Click
        If _Busy Then Exit Sub
        ' The steps run in order: validate, ask for confirmation with No as the default, then
        ' update.
        If ValidateEntry() Then
            If XtraMessageBox.Show("Are you sure you want to update?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                If UpdateHSN() Then
                    XtraMessageBox.Show("Update completed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    CMB_MENUS.Select()
                    CMB_MENUS.Focus()
                End If
            End If
        End If
    End Sub

    Private Function UpdateHSN() As Boolean
        UpdateHSN = False
        Dim _Qry As String = ""
        Dim DT As New DataTable
        Dim rCount As Integer = 0
        Dim rID As Integer = 0
        Try
            _Busy = True
            PBAR.EditValue = 0
            ' The checked combos' EditValue is inserted as-is into the IN lists. Bills must fall
            ' inside the company period and in one of the chosen months, and they are processed in
            ' voucher order.
            _Qry = "select bill,trnasid from billmaster where " & _
                    "(billmaster.menutype in (" & CMB_MENUS.EditValue & ")) and " & _
                    "(billmaster.billdate between '" & _FRMDATE & "' and '" & _TODATE & "') and " & _
                    "(month(billmaster.billdate) in (" & CMB_MONTH.EditValue & ")) " & _
                    "order by billmaster.voucherno;"
            DT = _COMN.GetData(_Qry, _CONN, False)
            If (DT.Rows.Count > 0) Then
                ' The maximum is the row count, so with 40 bills the label runs from [1/40] to
                ' [40/40].
                PBAR.Properties.Maximum = DT.Rows.Count

                For Each r As DataRow In DT.Rows
                    rID = r.Item("trnasid")
                    rCount += 1
                    LBL_MSG.Text = "Updating Invoice " & r.Item("Bill") & "  [" & rCount.ToString & "/" & PBAR.Properties.Maximum.ToString & "]"
                    ' Each bill is handled by its trnasid in a separate call. If an exception
                    ' occurs, the loop stops at that bill, and calls already made for earlier
                    ' bills are not undone here.
                    _COMN.SplitGSTAmountForHSN(rID, Nothing, _CONN, "")
                    PBAR.PerformStep()
                    ' DoEvents repaints the label and bar, but it also lets clicks and keys
                    ' through, which is why _Busy is checked elsewhere.
                    Windows.Forms.Application.DoEvents()
                Next
                UpdateHSN = True
            Else
                ' When no bills match, the function returns False, so the caller shows no success
                ' message.
                XtraMessageBox.Show("There are no data to update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            UpdateHSN = False
            XtraMessageBox.Show("[UpdateHSN]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' _Busy is cleared in Finally so the form can be closed again after a failure.
            _Busy = False
            If Not IsNothing(DT) Then
                DT.Dispose()
            End If
        End Try
    End Function
End Class
