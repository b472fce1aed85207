''' <summary>
''' Moves every student listed under one standard to a new standard with a single database update.
''' The constructor opens a MySQL connection that stays open for the form's life. xShow prepares the
''' combo and grid through SetCtrls before showing the form. Picking a standard in CMB_STD loads its
''' students into FLX, and BTN_PROMO validates the input before Promote updates all listed rows at
''' once. CloseMe releases the helpers and closes the connection, both when setup fails and when the
''' form closes.
''' </summary>
Public Class SCHL_StdPromo
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _Services As RaldaDor.Services.Fetch
    Private _COMN As GARRETRA.Common.comfunc
    Private _CTRLBIND As GARRETRA.Common.ControlBindings
    ''' <summary>
    ''' Column indexes for FLX, filled in SetCtrls and shared by LoadStudents, Promote and
    ''' SetColWidth.
    ''' </summary>
    Public Structure fcols
        Dim srno As Integer
        Dim stname As Integer
        Dim pstd As Integer
        Dim stdid As Integer
    End Structure
    Private _fcols As fcols
    ''' <summary>
    ''' If any setup step throws, the error is shown and CloseMe disposes the form, so the
    ''' IsDisposed check in xShow keeps it from being shown.
    ''' </summary>
    Sub New(ByVal databasename As String)
        InitializeComponent()
        Try
            _Services = New RaldaDor.Services.Fetch(databasename)
            _COMN = New GARRETRA.Common.comfunc
            _CTRLBIND = New GARRETRA.Common.ControlBindings
            _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    Sub xShow(ByVal parant As Form)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Student Promotion"
        Me.MdiParent = parant
        ' SetColWidth runs after Show so the student column is sized against the grid as it is
        ' displayed.
        If SetCtrls() Then
            Me.Show()
            SetColWidth()
        Else
            CloseMe()
        End If
    End Sub
    Private Function SetCtrls() As Boolean
        SetCtrls = False
        Try
            ' Fills CMB_STD from the pr_std column of student, and changing its selection triggers
            ' LoadStudents.
            _CTRLBIND.GetDistinctList("pr_std", Me.CMB_STD, _CONN, "")
            With _fcols
                .srno = 0
                .stname = 1
                .pstd = 2
                .stdid = 3
            End With
            With Me.FLX
                .AllowEditing = False
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                ' Only the header row exists at first, and LoadStudents adds the data rows.
                .Rows.Count = 1
                .Rows.Fixed = 1

                .Cols.Count = 4
                ' Column 0, the serial number, is the fixed column.
                .Cols.Fixed = 1

                .Cols(_fcols.srno).Caption = "SR NO"
                .Cols(_fcols.stname).Caption = "STUDENT"
                .Cols(_fcols.pstd).Caption = "STD"
                .Cols(_fcols.stdid).Caption = "ID"


                .Cols(_fcols.srno).Width = 45
                .Cols(_fcols.pstd).Width = 120

                ' The ID column stays hidden but holds the trnasid values that Promote reads.
                .Cols(_fcols.stdid).Visible = False

            End With
            Return True
        Catch ex As Exception
            SetCtrls = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Gives the student column whatever width the other visible columns leave. For example, with
    ''' SR NO at 45 and STD at 120 on an 800-wide grid, it gets 800 - 165 - 20 = 615, and the hidden
    ''' ID column is not counted.
    ''' </summary>
    Private Sub SetColWidth()
        Dim wids As Integer = 0
        Try

            With Me.FLX
                For x As Integer = 0 To .Cols.Count - 1
                    If .Cols(x).Visible Then
                        If Not x = _fcols.stname Then
                            wids = wids + .Cols(x).Width
                        End If
                    End If
                Next
                .Cols(_fcols.stname).Width = .Width - wids - 20
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMN = Nothing
            _CTRLBIND = Nothing
            ' The connection is closed in Finally, so it closes even if disposal throws, and any
            ' exception raised here is swallowed.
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
    Private Sub SCHL_StdPromo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub SCHL_StdPromo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F8 and F9 act only when no Ctrl, Shift or Alt key is held, and they run the same
        ' handlers as the buttons.
        If Not e.Control And Not e.Shift And Not e.Alt Then
            Select Case e.KeyCode
                Case Keys.F9
                    Me.BTN_CLOSE.PerformClick()
                Case Keys.F8
                    Me.BTN_PROMO.PerformClick()
            End Select
        End If

    End Sub
    Private Sub SCHL_StdPromo_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        SetColWidth()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    Private Sub LoadStudents()
        Dim qry As String = ""
        Dim _dt As New DataTable
        Dim crow As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The selected text is escaped before being placed in the query, and ordering by
            ' st_name makes the serial numbers follow alphabetical order.
            qry = "select * from student where (pr_std='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Me.CMB_STD.Text) & "') order by st_name;"
            _dt = _COMN.GetData(qry, _CONN, False)
            With Me.FLX
                ' Row 0 is the header, so the row count is the number of students plus one. For
                ' example, three students give four rows with serial numbers "001" to "003".
                .Rows.Count = _dt.Rows.Count + 1
                .BeginUpdate()
                For Each dr As DataRow In _dt.Rows
                    crow = crow + 1
                    .Item(crow, _fcols.srno) = crow.ToString("000")
                    .Item(crow, _fcols.stname) = dr("st_name")
                    .Item(crow, _fcols.pstd) = dr("pr_std")
                    .Item(crow, _fcols.stdid) = dr("trnasid")
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadStudents]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs even after an error, so the cursor is always restored.
            _dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub CMB_STD_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_STD.SelectedIndexChanged
        LoadStudents()
    End Sub

    Private Sub BTN_PROMO_Click(sender As Object, e As EventArgs) Handles BTN_PROMO.Click
        ' The checks run in order: a new standard must be entered, the grid must hold students,
        ' and, unless the text is "LEFT" in any case, no student may already have that standard.
        ' The confirmation dialog defaults to No.
        If Me.TXT_NEW_STD.Text.Trim.Length > 0 Then
            If Me.FLX.Rows.Count > 1 Then
                If Not Me.TXT_NEW_STD.Text.Trim.ToUpper = "LEFT" Then
                    If _COMN.IsEntryExist("student", "trnasid", "pr_std", Me.TXT_NEW_STD.Text.Trim, _CONN, "") > 0 Then
                        DevExpress.XtraEditors.XtraMessageBox.Show("Standard alredy in use.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If
                If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to promote?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    If Promote() Then
                        DevExpress.XtraEditors.XtraMessageBox.Show("Promotion completed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' After a successful promotion the grid and the new-standard box are
                        ' cleared, so another promotion needs a fresh selection in CMB_STD.
                        Me.FLX.Rows.Count = 1
                        Me.TXT_NEW_STD.Text = ""
                        Me.CMB_STD.Select()
                        Me.CMB_STD.Focus()
                    End If
                Else
                    Me.CMB_STD.Select()
                    Me.CMB_STD.Focus()
                End If
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("There is no student selected.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.CMB_STD.Select()
                Me.CMB_STD.Focus()
            End If
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("Select new standard.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.TXT_NEW_STD.SelectAll()
            Me.TXT_NEW_STD.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the update runs. Failures from ExecuteQry return False without a
    ''' message here, while exceptions show one.
    ''' </summary>
    Private Function Promote() As Boolean
        Dim qry As String = ""
        Dim STID As Integer = 0
        Dim ids As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.BTN_PROMO.Enabled = False
            Me.BTN_PROMO.Refresh()
            With Me.FLX
                For x As Integer = 1 To .Rows.Count - 1
                    ' The hidden ID values pass through CInt, so only integer text is placed in
                    ' the IN list.
                    STID = CInt(.Item(x, _fcols.stdid))

                    ' Builds a comma-separated id list. For example, rows with ids 12, 15 and 40
                    ' give "12,15,40".
                    ids = ids & If(ids.Length > 0, ",", "") & STID.ToString()

                Next

                ' One UPDATE covers every listed student, followed by an explicit commit in the
                ' same command text.
                qry = "update student set pr_std='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Me.TXT_NEW_STD.Text.Trim) & "' where (trnasid in (" & ids & ")); commit;"

                If Not _COMN.ExecuteQry(qry, _CONN) Then
                    Return False
                End If


                Return True
            End With


        Catch ex As Exception
            Promote = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[Promote]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on every path, so the button is re-enabled even after a failure.
            Me.BTN_PROMO.Enabled = True
            Me.BTN_PROMO.Refresh()
            Me.Cursor = Cursors.Default
        End Try
    End Function
End Class
