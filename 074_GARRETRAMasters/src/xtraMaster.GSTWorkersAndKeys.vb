' Account master form code that closes the form's resources, maps shortcut keys to actions and
' looks up GST data online through background workers, plus a few account-group and GSTIN queries.
' Each worker handler gets an access token from _WebService, fetches a table into the shared field
' _dTble and passes UI work back to the form thread through Me.Invoke with ShowProgress and
' GetWebResponse. The return-tracking completion handler hands _dTble to LoadTrackedReturnData,
' which reshapes, sorts and writes it into the grid. FillOnlineData also reads the same _dTble, so
' it depends on a GSTIN fetch having filled it first.
#Region "Imports"
Imports System
Imports System.Math
Imports System.Data
Imports System.Drawing
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports System.Drawing.Color
Imports System.Drawing.Imaging
Imports System.Data.DataTableExtensions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports DevExpress.XtraTreeList
Imports System.Data.SqlClient
Imports System.ComponentModel
#End Region

Partial Public Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Form Destroyer"
    ''' <summary>
    ''' Clears the service references and disposes the form. The Finally block still closes the
    ''' connection and disposes the shared table and worker when disposal throws, and the empty
    ''' Catch hides that exception.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMN = Nothing
            _CTRLBIND = Nothing
            _WebService = Nothing
            _AppOption = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                ' The single-line If covers both statements, so the connection is closed and
                ' disposed only when it is not already closed.
                If Not _CONN.State = ConnectionState.Closed Then _CONN.Close() : _CONN.Dispose()
            End If
            If Not IsNothing(_dTble) Then _dTble.Dispose()
            If Not IsNothing(BckgrndWkr_GSTIN) Then BckgrndWkr_GSTIN.Dispose()
        End Try
    End Sub

    Private Sub xtraMaster_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
#End Region

    ''' <summary>
    ''' The track flag picks the indicator: False drives the GSTIN lookup picture, True drives the
    ''' return-tracking picture. Visible and Enabled are always set together.
    ''' </summary>
    Public Sub ProgressVisibility(b As Boolean, track As Boolean)
        If track = False Then
            PIC_PROGRS.Visible = b
            PIC_PROGRS.Enabled = b
        Else
            PIC_TRACK_PROGRS.Visible = b
            PIC_TRACK_PROGRS.Enabled = b
        End If
    End Sub

#Region "GST API INTEGRATION"
    ''' <summary>
    ''' Runs on the worker thread, so every UI update goes through Me.Invoke. A token containing
    ''' "Error" is treated as the error text itself and shown with the error flag, and no fetch is
    ''' made.
    ''' </summary>
    Private Sub BckgrndWkr_DoWork_GSTIN(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Me.Invoke(ShowProgress, {True, False})
        Dim WError As String = ""
        Dim AToken As String = _WebService.GetGSTAccessToken()
        Dim resp_text As String = ""
        If AToken.Contains("Error") = True Then
            Me.Invoke(GetWebResponse, {AToken, True})
            Exit Sub
        Else
            _dTble = _WebService.FetchGSTINDataOnline(TXT_GSTIN.Text.Trim(), AToken, WError)
        End If
        ' A non-blank WError after the fetch means failure, and _dTble is not read.
        If WError.Trim.Length > 0 Then
            Me.Invoke(GetWebResponse, {WError, True})
        Else
            ' Only the first row is used. For a trade name "X", blank city and stcd "24", the text
            ' is "X | 24"; with city "Y" it becomes "X | Y | 24". The hit count is recorded only
            ' on this success path.
            resp_text = _dTble.Rows(0)("tradeNam")
            If _dTble.Rows(0)("city").ToString.Trim.Length > 0 Then resp_text &= " | " & _dTble.Rows(0)("city")
            resp_text &= " | " & _dTble.Rows(0)("stcd")
            _WebService.SetGSTHitCount(_CONN)
            Me.Invoke(GetWebResponse, {resp_text, False})
        End If
    End Sub


    ''' <summary>
    ''' Sets e.Result to True only after a fetch with no error. On a token or fetch error it shows a
    ''' message and leaves e.Result unset, so the completion handler skips loading the grid.
    ''' </summary>
    Private Sub BckgrndWkr_DoWork_Track_Return(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        Me.Invoke(ShowProgress, {True, True})
        Dim WError As String = ""
        Dim AToken As String = _WebService.GetGSTAccessToken()

        If AToken.Contains("Error") = True Then
            XtraMessageBox.Show("[Error]" & vbCrLf & AToken, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        _dTble = _WebService.FetchTrackReturnDataOnline(Me.LBL_TRK_GSTIN.Text.Trim(), Me.CMB_FYEARS.Text, AToken, WError)

        If WError.Trim.Length > 0 Then
            XtraMessageBox.Show("[Error]" & vbCrLf & WError, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            _WebService.SetGSTHitCount(_CONN)
            e.Result = True
        End If
    End Sub

    ''' <summary>
    ''' Copies _dTble into a new table where dof is typed Date and every other column is String.
    ''' This makes the "dof" sort chronological rather than textual. Rows are then sorted, and six
    ''' columns are written into FLX_TCK_RETURN.
    ''' </summary>
    Private Sub LoadTrackedReturnData()

        Dim IDX As Integer = 0
        Dim _DTABLE As New DataTable
        Dim _DROW As DataRow


        Try
            For Each _DCOL As DataColumn In _dTble.Columns
                Select Case _DCOL.ColumnName.ToLower
                    Case "dof"
                        _DTABLE.Columns.Add(_DCOL.ColumnName, GetType(Date))
                    Case Else
                        _DTABLE.Columns.Add(_DCOL.ColumnName, GetType(String))
                End Select
            Next

            For Each _DR As DataRow In _dTble.Rows
                _DROW = _DTABLE.NewRow()

                For Each _DC As DataColumn In _dTble.Columns
                    Select Case _DC.ColumnName.ToLower
                        Case "dof"
                            _DROW(_DC.ColumnName) = Date.Parse(_DR(_DC.ColumnName))
                        Case "ret_prd"
                            _DROW(_DC.ColumnName) = GetTrackReturnPeriod(_DR(_DC.ColumnName))
                        Case "status"
                            ' Not binds tighter than the comparison only after it is applied to
                            ' the whole test, so this branch runs when a valid column exists. A
                            ' DBNull valid, or a table without that column, is passed on as an
                            ' empty string.
                            If Not _dTble.Columns.Contains("valid") = False Then
                                If IsDBNull(_DR("valid")) Then
                                    _DROW(_DC.ColumnName) = GetTrackReturnStatus(_DR(_DC.ColumnName), "")
                                Else
                                    _DROW(_DC.ColumnName) = GetTrackReturnStatus(_DR(_DC.ColumnName), _DR("valid"))
                                End If
                            Else
                                _DROW(_DC.ColumnName) = GetTrackReturnStatus(_DR(_DC.ColumnName), "")
                            End If
                        Case Else
                            _DROW(_DC.ColumnName) = _DR(_DC.ColumnName)
                    End Select
                Next
                _DTABLE.Rows.Add(_DROW)
            Next

            ' The sort is applied through DefaultView, and ToTable makes a sorted copy. That copy
            ' replaces _DTABLE and is the one disposed in Finally.
            _DTABLE.DefaultView.Sort = "dof"
            _DTABLE = _DTABLE.DefaultView.ToTable()

            With Me.FLX_TCK_RETURN
                ' Row 0 is kept for the header, so the row count is the number of data rows plus
                ' one. IDX is increased before each write, so the first record goes into row 1.
                .Rows.Count = _DTABLE.Rows.Count + 1
                .BeginUpdate()
                For Each DROWX As DataRow In _DTABLE.Rows
                    IDX += 1
                    .Item(IDX, _grdcoltrack.rtntype) = DROWX("rtntype")
                    .Item(IDX, _grdcoltrack.dof) = DROWX("dof")
                    .Item(IDX, _grdcoltrack.ret_prd) = DROWX("ret_prd")
                    .Item(IDX, _grdcoltrack.arn) = DROWX("arn")
                    ' StrConv ProperCase turns a value such as "ONLINE" into "Online".
                    .Item(IDX, _grdcoltrack.mof) = StrConv(DROWX("mof"), VbStrConv.ProperCase)
                    .Item(IDX, _grdcoltrack.status) = DROWX("status")
                Next
                .EndUpdate()
                ' When there is at least one data row, the first cell is selected and focused so
                ' keyboard navigation starts on the earliest filing.
                If .Rows.Count > 1 Then
                    .Row = 1 : .Col = _grdcoltrack.rtntype
                    .Select() : .Focus()
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadTrackedReturnData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_DTABLE) Then _DTABLE.Dispose()
            _DROW = Nothing
        End Try

    End Sub

    Private Function GetTrackReturnPeriod(ret_prd As String) As String
        Dim RTP As String = ""
        Dim RPD As String = ""
        Try

            ' The first two characters, the month, and the next four, the year, are used to build
            ' the displayed month name. On failure the message is shown and an empty string is returned.
            RPD = Mid(ret_prd, 3, 4)
            ret_prd = Mid(ret_prd, 1, 2)
            ' For "032024", RPD becomes "2024" and the month "03", so DateSerial gives 1 March
            ' 2024, formatted as "March, 2024" in the current culture.
            RPD = DateSerial(CInt(RPD), CInt(ret_prd), 1).ToString("MMMM, yyyy")
            RTP = RPD

        Catch ex As Exception
            XtraMessageBox.Show("[GetTrackReturnPeriod]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RTP
    End Function

    ''' <summary>
    ''' Compares both values upper-cased, so case does not matter. Only status FILED gives a filed
    ''' message, chosen by valid "Y", "N" or empty. Any other status, or FILED with another valid
    ''' value, falls through to the "[Status not available]" text.
    ''' </summary>
    Private Function GetTrackReturnStatus(status As String, valid As String) As String
        Dim RTS As String = ""
        Try
            If valid.ToUpper() = "Y" And status.ToUpper() = "FILED" Then RTS = "Return filed and validated"
            If valid.ToUpper() = "N" And status.ToUpper() = "FILED" Then RTS = "Return filed but not validated"
            If valid.ToUpper() = "" And status.ToUpper() = "FILED" Then RTS = "Return filed [" + "Validation status not available" + "]"
            If RTS.Length = 0 Then RTS = "[" + "Status not available" + "]"
        Catch ex As Exception
            XtraMessageBox.Show("[GetTrackReturnStatus]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RTS
    End Function


    ''' <summary>
    ''' Replaces two server responses, code GEN5005 and the plan-limit message, with a busy notice.
    ''' On success the link is enabled and LBL_REP_KEY is placed 3 pixels to the right of the link's
    ''' width after the new text is set. On error the link is disabled and the label is hidden.
    ''' </summary>
    Private Sub ShowWebResponseText(t As String, Errors As Boolean)
        If t.ToUpper().Contains("GEN5005") = True Or t.ToUpper().Contains("ACCOUNT PLAN LIMIT EXCEEDED") = True Then
            Me.LNK_WEBRESPO.Text = "GSP server busy, please try after sometime."
        Else
            Me.LNK_WEBRESPO.Text = t
        End If
        Me.LNK_WEBRESPO.Enabled = Not Errors
        Me.LNK_WEBRESPO.Visible = True
        Me.LBL_REP_KEY.Left = Me.LNK_WEBRESPO.Left + Me.LNK_WEBRESPO.Width + 3
        Me.LBL_REP_KEY.Visible = Not Errors
    End Sub

    ''' <summary>
    ''' Only hides the GSTIN progress picture; it does not read _dTble.
    ''' </summary>
    Private Sub BckgrndWkr_GSTIN_WorkCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Me.Invoke(ShowProgress, {False, False})
    End Sub

    Private Sub BckgrndWkr_Track_Return_WorkCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Me.Invoke(ShowProgress, {False, True})
        ' This runs when the worker finishes with a fetched table, after the track progress indicator is hidden.
        If e.Error Is Nothing AndAlso Not e.Cancelled AndAlso Object.Equals(e.Result, True) Then LoadTrackedReturnData()
    End Sub


    Private Sub TB_CTRL_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles TB_CTRL.SelectedPageChanged
        Try
            ' The page name is upper-cased before matching, and focus errors are swallowed, so a
            ' tab switch never raises a message.
            Select Case e.Page.Name.ToUpper()
                Case "TP_HOME"
                    Me.TXT_GSTIN.SelectAll()
                    Me.TXT_GSTIN.Focus()
                Case "TP_OTHER"
                    Me.CHK_MAIN_ADDRESS.Focus()

                Case "TP_BROWSE"
                    Me.GRD_CTRL.Select() : Me.GRD_CTRL.Focus()
            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each row overwrites the same controls, so with several rows the last one wins. Trade name
    ''' fills both the account and party-group boxes. The building number and name are joined and
    ''' trimmed, so a blank part leaves no stray space.
    ''' </summary>
    Private Sub FillOnlineData()
        Try
            If _dTble.Rows.Count > 0 Then
                For Each DROW As DataRow In _dTble.Rows
                    Me.TXT_GSTIN.Text = DROW("gstin")
                    Me.TXT_ACCOUNT.Text = DROW("tradeNam")
                    Me.TXT_PARTYGRP.Text = DROW("tradeNam")
                    Me.CMB_BUILDG.Text = (DROW("bno") & " " & DROW("bnm")).ToString().Trim()
                    Me.CMB_STREET.Text = DROW("st").ToString().Trim()
                    Me.CMB_LOCA.Text = DROW("loc").ToString().Trim()
                    Me.CMB_DISTRCT.Text = DROW("dst").ToString().Trim()
                    Me.CMB_CITY.Text = DROW("city").ToString().Trim()
                    Me.TXT_PINCD.Text = DROW("pncd").ToString().Trim()
                    Me.TXT_OWNER.Text = DROW("lgnm").ToString().Trim()
                    Me.CMB_STATE.Text = DROW("stcd").ToString().Trim()
                    Me.TXT_BUS_MOD.Text = DROW("ctb").ToString().Trim()
                    Me.TXT_NTRADE.Text = DROW("nba").ToString().Trim()
                    ' The PAN box is filled from the GSTIN through ExtractPANFromGSTIN with an
                    ' empty second argument.
                    Me.TXT_PAN.Text = ExtractPANFromGSTIN(DROW("gstin"), "")
                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[FillOnlineData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Each shortcut matches one exact modifier combination, and Exit Sub stops after the first
    ''' action taken. F11 and several others act only on the tab page named in their test.
    ''' </summary>
    Private Sub xtraMaster_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'SHOW ACCOUNT MASTER
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F2 Then
            ShowAccountMaster() : Exit Sub
        End If

        'CLOSE CURRENT WINDOW
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            ' F9 closes the form only when it is not in add-new-agent mode.
            If _ADD_NEW_AGENT = False Then Me.BTN_CLOSE.PerformClick() : Exit Sub
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F11 Then
            If Me.TB_CTRL.SelectedTabPage Is TP_HOME Then CheckGSINOnline() : Exit Sub
            If Me.TB_CTRL.SelectedTabPage Is TP_TRACKGST Then TrackGSTReturnOnline() : Exit Sub
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            ' Escape actions are tried in a fixed order: close in add-agent mode, leave the
            ' tracking page, hide the packing or dhara sublist, go back from browse, then cancel
            ' edit. Only the first that applies runs.
            If _ADD_NEW_AGENT = True Then Me.Close() : Exit Sub
            If Me.TB_CTRL.SelectedTabPage Is Me.TP_TRACKGST Then Me.BTN_TRACK_BACK.PerformClick() : Exit Sub
            If Me.GBOX_PCK_PERC.Visible = True Then MovePackingPercSubList() : Exit Sub
            If Me.GBOX_DHARA.Visible = True Then MoveDharaSubList() : Exit Sub
            If Me.BTN_BROWSE.Text = "Back [Esc]" Then Me.BTN_BROWSE.PerformClick() : Exit Sub
            If Me.BTN_CANCEL_EDT.Visible = True Then Me.BTN_CANCEL_EDT.PerformClick() : Exit Sub
        End If

        'FIND NEW ACCOUNT
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F Then
            If Me.TB_CTRL.SelectedTabPage Is Me.TP_HOME Then Me.BTN_BROWSE.PerformClick() : Exit Sub
        End If

        'FILL GST DATA
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F12 Then
            If Me.TB_CTRL.SelectedTabPage Is Me.TP_HOME Then FillData() : Exit Sub
        End If

        'SEARCH PINCODE
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F3 Then
            If Me.TB_CTRL.SelectedTabPage Is Me.TP_HOME Then SearchPINCode() : Exit Sub
        End If

        'ADD NEW ACCOUNT GROUP
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.G Then
            If Me.TB_CTRL.SelectedTabPage Is Me.TP_HOME Then NewAccountGroup() : Exit Sub
        End If

        'ADD NEW AGENT
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.E Then
            If Me.TB_CTRL.SelectedTabPage Is Me.TP_HOME Then NewAgent() : Exit Sub
        End If

        'SAVE CURRENT ACCOUNT
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then
            If Not Me.TB_CTRL.SelectedTabPage Is Me.TP_BROWSE Then Me.BTN_SAVE.PerformClick() : Exit Sub
        End If

        'DELETE OPENED ACCOUNT
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.D Then
            If Me.TB_CTRL.SelectedTabPage Is Me.TP_BROWSE Then Me.BTN_DEL.PerformClick() : Exit Sub
        End If

        'TRACK RETURNS
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            If Me.TB_CTRL.SelectedTabPage Is Me.TP_BROWSE Then Me.BTN_TRACE_RETURNS.PerformClick() : Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Opens a separate instance of this form on the same database name and MDI parent. It passes
    ''' the current company, user, nature and year values plus False. A wait cursor is shown while
    ''' ShowGUI runs.
    ''' </summary>
    Public Sub ShowAccountMaster()
        Me.Cursor = Cursors.WaitCursor
        Dim newform As New xtraMaster(_CONN.Database)
        newform.ShowGUI(MyBase.MdiParent, _COID, _USERID, _CONATURE, _ACYEAR, False)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Needs both city and state. With no internet connection, nothing is shown and no message
    ''' appears. Otherwise a browser popup searches for text such as "pincode Surat Gujarat".
    ''' </summary>
    Private Sub SearchPINCode()
        If Me.CMB_STATE.Text.Trim.Length > 0 And Me.CMB_CITY.Text.Trim.Length > 0 Then
            If _WebService.IsInternetConnected() Then
                Dim ps As String = "pincode " + Me.CMB_CITY.Text + " " + Me.CMB_STATE.Text
                Dim _popup As New Common.xtraWebBrowser()
                _popup.xShow(MyBase.MdiParent, ps)
            End If

        Else
            XtraMessageBox.Show("You must specify city and its state to search pincode.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Clears the header label and its Tag first, so they stay empty when the group name has no
    ''' match or the query fails. The group name is escaped with MySqlHelper before being put in the
    ''' query.
    ''' </summary>
    Private Sub SetAccountGroupData()
        Dim ACGRP_TYPE As String = Me.CMB_ACGRP.Text
        Dim qrystr As String = ""
        Dim _grpTble As New DataTable
        Try
            Me.LBL_ACGRP_HEAD.Text = ""
            Me.LBL_ACGRP_HEAD.Tag = ""
            'GET ACCOUNT GROUP DATA
            qrystr = "select trnasid,acgptype,accd from acgroupmaster where (acgpname='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(ACGRP_TYPE) & "');"
            _grpTble = _COMN.GetData(qrystr, _CONN, False)

            If _grpTble.Rows.Count <= 0 Then Exit Sub

            ' Val turns a non-numeric or empty type into 0, which falls into the balance-sheet
            ' case along with every value other than 1 and 2.
            Select Case Val(_grpTble.Rows(0)("acgptype"))
                Case 1
                    Me.LBL_ACGRP_HEAD.Text = "TRADING ACCOUNT"
                Case 2
                    Me.LBL_ACGRP_HEAD.Text = "PROFIT & LOSS ACCOUNT"
                Case Else
                    Me.LBL_ACGRP_HEAD.Text = "BALANCE SHEET"
            End Select

            ' The group's accd is kept in the label Tag before the account code is generated. The
            ' account type is set only outside add-new-agent mode.
            Me.LBL_ACGRP_HEAD.Tag = _grpTble.Rows(0)("accd")
            Me.TXT_ACCODE.Text = GenerateAccountCode()
            If _ADD_NEW_AGENT = False Then SetAccountType()

        Catch ex As Exception
            XtraMessageBox.Show("[SetAccountGroupData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_grpTble) Then _grpTble.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reverses the label mapping in SetAccountGroupData: trading gives 1, profit and loss gives 2,
    ''' and anything else, including a blank label, gives 3.
    ''' </summary>
    Private Function GetAccountGroupHeader() As Integer
        Dim HDRID As Integer = 0
        Try
            Select Case Me.LBL_ACGRP_HEAD.Text.Trim().ToUpper()
                Case "TRADING ACCOUNT"
                    HDRID = 1
                Case "PROFIT & LOSS ACCOUNT"
                    HDRID = 2
                Case Else
                    HDRID = 3
            End Select
        Catch ex As Exception
            HDRID = 3
            XtraMessageBox.Show("[GetAccountGroupHeader]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return HDRID
    End Function

    ''' <summary>
    ''' Returns the trnasid of a different account already holding this GSTIN, or 0 when there is
    ''' none or the query fails. The current account is excluded through Val of TXT_ACCOUNT.Tag. For
    ''' example, with Tag 12 and account 40 holding the GSTIN, it returns 40, and a blank Tag gives
    ''' 0.
    ''' </summary>
    Private Function IsGSTINExisted() As Integer
        Dim ISEX As Integer = 0
        Dim qrystr As String = ""
        Dim _gstTble As New DataTable
        Try
            qrystr = "select trnasid from accountmaster where (acexiseno='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Me.TXT_GSTIN.Text) & "') and (trnasid<>" & Val(Me.TXT_ACCOUNT.Tag) & ");"
            _gstTble = _COMN.GetData(qrystr, _CONN, False)
            If _gstTble.Rows.Count > 0 Then
                ISEX = CInt(Val(_gstTble.Rows(0)("trnasid")))
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[IsGSTINExisted]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(_gstTble) Then _gstTble.Dispose()
        End Try
        Return ISEX
    End Function

End Class
