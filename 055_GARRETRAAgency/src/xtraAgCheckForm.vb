#Region "Imports Directives"
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
#End Region

''' <summary>
''' Frame shared by the agency check windows that the main window opens from the Agency menu
''' (zero-commission challans, challans against agency payments, DD/RG issue): a period, a Load
''' button that lists the rows of the check, a grid with a SEL tick on each row, and a button that
''' applies the window's action to the ticked rows. Each window says what it lists (GetRows) and
''' what it does to a ticked row (ApplyRow). Columns named *_ID carry keys and stay hidden.
''' </summary>
Public MustInherit Class xtraAgCheckForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable Declaration"
    Protected _Services As RaldaDor.Services.Fetch
    Protected _CONN As MySqlConnection
    Protected _COMPANYID As Integer
    Protected _USERID As Integer
    Private _DATA As DataTable

    Friend WithEvents TXT_DATE_FROM As New DateEdit
    Friend WithEvents TXT_DATE_TO As New DateEdit
    Friend WithEvents BTN_LOAD As New SimpleButton
    Friend WithEvents BTN_SAVE As New SimpleButton
    Friend WithEvents BTN_CLOSE As New SimpleButton
    Friend WithEvents LBL_STATUS As New LabelControl
    Friend WithEvents FLX_ENTRY As New C1.Win.C1FlexGrid.C1FlexGrid
    ''' <summary>Holds the window's own filters, between the period and the buttons.</summary>
    Protected PNL_TOP As New FlowLayoutPanel
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Opens the window's connection to the year database. An empty action caption leaves the
    ''' window a plain check list without an action button.
    ''' </summary>
    Protected Sub New(ByVal database As String, ByVal actionCaption As String)
        Me.KeyPreview = True
        Me.Size = New Size(900, 520)
        PNL_TOP.Dock = DockStyle.Top
        PNL_TOP.Height = 34
        TXT_DATE_FROM.Width = 100
        TXT_DATE_TO.Width = 100
        BTN_LOAD.Text = "Load [F5]"
        BTN_SAVE.Text = actionCaption
        BTN_SAVE.Visible = actionCaption.Length > 0
        BTN_SAVE.Enabled = False
        BTN_CLOSE.Text = "Close [F9]"
        LBL_STATUS.AutoSize = True
        PNL_TOP.Controls.AddRange(New Control() {TXT_DATE_FROM, TXT_DATE_TO})
        FLX_ENTRY.Dock = DockStyle.Fill
        FLX_ENTRY.Cols.Fixed = 0
        Me.Controls.Add(FLX_ENTRY)
        Me.Controls.Add(PNL_TOP)

        _Services = New RaldaDor.Services.Fetch(database)
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub
#End Region

#Region "Functions"
    ''' <summary>The rows of the last load, SEL first; Nothing before the first load.</summary>
    Public ReadOnly Property Data As DataTable
        Get
            Return _DATA
        End Get
    End Property

    ''' <summary>Opens the window as a child of the main window over the last twelve months.</summary>
    Protected Sub ShowWindow(ByVal parant As Form, ByVal title As String)
        PNL_TOP.Controls.AddRange(New Control() {BTN_LOAD, BTN_SAVE, BTN_CLOSE, LBL_STATUS})
        Me.MdiParent = parant
        Me.Text = title
        TXT_DATE_TO.DateTime = Now.Date
        TXT_DATE_FROM.DateTime = Now.Date.AddYears(-1).AddDays(1)
        Me.Show()
        TXT_DATE_FROM.Select()
    End Sub

    ''' <summary>The rows of this check over the period.</summary>
    Protected MustOverride Function GetRows(ByVal dtFrom As Date, ByVal dtTo As Date) As DataTable

    ''' <summary>Applies the window's action to one ticked row; False when it could not.</summary>
    Protected Overridable Function ApplyRow(ByVal row As DataRow) As Boolean
        Return False
    End Function

    ''' <summary>Lists the rows of the check over the period; returns how many there are.</summary>
    Public Function LoadRows() As Integer
        Try
            _DATA = GetRows(TXT_DATE_FROM.DateTime.Date, TXT_DATE_TO.DateTime.Date)
            Dim sel As DataColumn = _DATA.Columns.Add("SEL", GetType(Boolean))
            sel.DefaultValue = False
            sel.SetOrdinal(0)
            For Each row As DataRow In _DATA.Rows
                row("SEL") = False
            Next
            FLX_ENTRY.DataSource = _DATA
            For Each col As DataColumn In _DATA.Columns
                If col.ColumnName.EndsWith("_ID") Then FLX_ENTRY.Cols(col.ColumnName).Visible = False
            Next
            BTN_SAVE.Enabled = _DATA.Rows.Count > 0
            LBL_STATUS.Text = _DATA.Rows.Count & " row(s)"
            Return _DATA.Rows.Count
        Catch ex As Exception
            XtraMessageBox.Show("[LoadRows]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Applies the action to every ticked row, then lists the check again; returns how many rows
    ''' it was applied to.
    ''' </summary>
    Public Function SaveSelected() As Integer
        Dim done As Integer = 0
        If _DATA Is Nothing Then Return 0
        Try
            For Each row As DataRow In _DATA.Rows
                If CBool(row("SEL")) AndAlso ApplyRow(row) Then done += 1
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[SaveSelected]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
        LoadRows()
        LBL_STATUS.Text = done & " row(s) done, " & LBL_STATUS.Text
        Return done
    End Function

    ''' <summary>Runs one statement with its parameters (name, value pairs) on the window's connection.</summary>
    Protected Function Execute(ByVal sql As String, ByVal ParamArray args() As Object) As Integer
        Using cmd As New MySqlCommand(sql, _CONN)
            For i As Integer = 0 To args.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(args(i)), args(i + 1))
            Next
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Fills a table from a query with its parameters (name, value pairs).</summary>
    Protected Function Query(ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter(sql, _CONN)
            For i As Integer = 0 To args.Length - 2 Step 2
                da.SelectCommand.Parameters.AddWithValue(CStr(args(i)), args(i + 1))
            Next
            da.Fill(dt)
        End Using
        Return dt
    End Function
#End Region

#Region "Events"
    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        Me.Cursor = Cursors.WaitCursor
        LoadRows()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        Me.Cursor = Cursors.WaitCursor
        SaveSelected()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub xtraAgCheckForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Modifiers = Keys.None And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If e.Modifiers = Keys.None And e.KeyCode = Keys.F5 Then BTN_LOAD.PerformClick()
    End Sub

    Private Sub xtraAgCheckForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If _CONN IsNot Nothing AndAlso _CONN.State <> ConnectionState.Closed Then _CONN.Close()
    End Sub
#End Region

End Class
