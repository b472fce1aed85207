' Runs a student master form. The constructor builds helper objects and opens one MySQL connection
' that every query in the form shares. xShow stores the company id, runs SetCtrls, and then either
' shows the form or tears it down. SetCtrls prepares the image folder, the control defaults, the
' print layouts and the dropdown lists, then ClearCtrls resets the entry fields. Typing in the
' search box reloads the matching student list, and keyboard shortcuts route to the buttons.
' CloseMe releases the helpers and closes the connection whenever the form closes or setup fails.
Imports DevExpress.XtraEditors
Imports GARRETRA.Common.Enumerations

Partial Public Class xtraStudent
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The connection opened here stays open for the form's whole life. If opening fails, the error
    ''' is shown and CloseMe disposes the form inside the constructor.
    ''' </summary>
    Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        'Set Service class with sub_domain or database
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMMN = New GARRETRA.Common.comfunc
        _DATASAVE = New GARRETRA.Common.DataSaver
        _CTRLBIND = New GARRETRA.Common.ControlBindings

        'Set ConnectionString
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' _COMPANYID must be set before SetCtrls runs, because layout loading passes it. The form is
    ''' shown over the parent only when setup returns True.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal companyid As Integer)
        Me.Text = "Student Master"
        _COMPANYID = companyid
        If SetCtrls() Then
            TXT_SERCH.Text = ""
            Me.Show(parant)
            TXT_GR_NO.SelectAll()
            TXT_GR_NO.Focus()
        Else
            CloseMe()
        End If
    End Sub
    Private Function SetCtrls() As Boolean
        ' The result starts as False, so any exception during setup leaves it False and makes
        ' xShow close the form.
        SetCtrls = False
        Try

            'set _IMG_PATH
            _IMG_PATH = My.Application.Info.DirectoryPath & "\images\students\"
            If Not IO.Directory.Exists(_IMG_PATH) Then
                IO.Directory.CreateDirectory(_IMG_PATH)
            End If

            PIC_IMG.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
            TAB_CTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            TAB_CTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            TAB_CTRL.SelectedTabPageIndex = 0

            CMB_GENDER.SelectedIndex = 0
            CMB_VH_TYPE.SelectedIndex = 0
            TXT_DATE_O_BRT.Value = Now.Date
            TXT_DATE_O_ADM.Value = Now.Date
            ' Fills CMB_LAYOUT with print layouts for the student master model and the current
            ' company, using the shared connection.
            _COMMN.LoadRepxLayouts(CMB_LAYOUT, Nothing, PRINTMODEL.STUDENTMSTR, -3636, _COMPANYID, _CONN, CType(-1, PRINTOPTION), "", True, False)

            ' ClearCtrls calls LoadDistinctList again, so the dropdown lists are read twice during
            ' setup.
            LoadDistinctList()

            ClearCtrls()
            Return True
        Catch ex As Exception
            SetCtrls = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' CloseMe can run more than once, from a failed constructor, a failed xShow and FormClosing.
    ''' Exceptions from Dispose are swallowed, and the Finally block still closes the connection,
    ''' checking for Nothing and for an already closed state.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMMN = Nothing
            _DATASAVE = Nothing
            _CTRLBIND = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

#Region "Handels"
    Private Sub xtraStudent_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        ' One button serves as both Close and Clear, and its caption decides which action runs.
        ' ClearCtrls restores the exact "Close [F9]" text this comparison needs, so both strings
        ' must stay identical.
        If Me.BTN_CLOSE.Text = "Close [F9]" Then
            Me.Close()
        Else 'clear
            ClearCtrls()
        End If
    End Sub
    ''' <summary>
    ''' Tag values are reset together with the text, so nothing from a previously shown record
    ''' remains in the cleared form.
    ''' </summary>
    Private Sub ClearCtrls()
        Try
            TAB_CTRL.SelectedTabPageIndex = 0
            TXT_AGE.Tag = 0
            TXT_GR_NO.Tag = 0
            PIC_IMG.Tag = ""
            BTN_IMG_REM.Tag = ""

            TXT_GR_NO.Text = 0
            TXT_CODE.Text = ""
            TXT_ST_NAME.Text = ""
            TXT_SURNAME.Text = ""
            TXT_DATE_O_BRT.Value = Now.Date
            TXT_DATE_O_ADM.Value = Now.Date
            TXT_AGE.Text = ""
            CMB_MOTHR_TNG.Text = ""
            TXT_FATHR_NAME.Text = ""
            TXT_FR_QUALFCN.Text = ""
            TXT_FR_OCCUPTN.Text = ""
            TXT_MOTHR_NAME.Text = ""
            TXT_MTR_QUALFC.Text = ""
            TXT_MTR_OCCUPTN.Text = ""
            TXT_GURDN_NAME.Text = ""
            CMB_RELATION.Text = ""
            TXT_ADD1.Text = ""
            TXT_ADD2.Text = ""
            CMB_CITY.Text = ""
            TXT_EMAIL.Text = ""
            TXT_PHONE.Text = ""
            TXT_MOB.Text = ""
            CMB_RELIGION.Text = ""
            CMB_CASTE.Text = ""
            CMB_SUB_CAST.Text = ""
            TXT_LST_SCHL.Text = ""
            TXT_ADMN_STRD.Text = ""
            CMB_PR_STD.SelectedIndex = 0
            TXT_DIVISION.Text = ""
            TXT_COM_DT.Text = ""
            TXT_VEH_DT.Text = ""
            TXT_FEE_DT.Text = ""
            TXT_ROLL_NO.Text = ""
            TXT_TUI_FEE.Text = ""
            CMB_GENDER.SelectedIndex = 0

            ' The dropdowns are reloaded so that distinct values from records saved since the last
            ' load appear in the lists.
            SetImage()
            LoadDistinctList()

            Me.BTN_CLOSE.Text = "Close [F9]"
            Me.BTN_PREVIEW.Text = "Preview [Ctrl+P]"

            ' In the cleared state, image removal, delete and preview are switched off.
            Me.BTN_IMG_REM.Enabled = False
            Me.BTN_DEL.Enabled = False
            Me.BTN_PREVIEW.Enabled = False

            TXT_GR_NO.SelectAll()
            TXT_GR_NO.Focus()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ClearCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' On either date control, Enter with no modifier key is turned into a Tab, which moves focus
    ''' to the next field.
    ''' </summary>
    Private Sub TXT_DATE_O_BRT_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TXT_DATE_O_BRT.KeyDown, TXT_DATE_O_ADM.KeyDown
        If Not e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = 13 Then
                SendKeys.Send("{TAB}")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shortcuts are Ctrl+F3 for search, Ctrl+S for save, Ctrl+Delete for delete and Ctrl+P for
    ''' preview. F9 with no modifier triggers the Close/Clear button, so its action depends on the
    ''' caption.
    ''' </summary>
    Private Sub xtraStudent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.F3 Then
                TXT_SERCH.SelectAll()
                TXT_SERCH.Focus()
            End If
        End If
        If e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.S Then 'save
                BTN_SAVE.PerformClick()
            End If
        End If
        If e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.Delete Then 'Delete
                BTN_DEL.PerformClick()
            End If
        End If
        If e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.P Then 'Preview
                BTN_PREVIEW.PerformClick()
            End If
        End If
        If Not e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.F9 Then 'Close
                BTN_CLOSE.PerformClick()
            End If
        End If
    End Sub
#End Region

#Region "Load Data"
    ''' <summary>
    ''' Each call fills one combo box from the named column, with the shared connection, before the
    ''' account groups load.
    ''' </summary>
    Private Sub LoadDistinctList()
        _CTRLBIND.GetDistinctList("mothr_tng", CMB_MOTHR_TNG, _CONN, "")
        _CTRLBIND.GetDistinctList("place_brth", CMB_PLACE_BRTH, _CONN, "")
        _CTRLBIND.GetDistinctList("relation", CMB_RELATION, _CONN, "")
        _CTRLBIND.GetDistinctList("city", CMB_CITY, _CONN, "")
        _CTRLBIND.GetDistinctList("religion", CMB_RELIGION, _CONN, "")
        _CTRLBIND.GetDistinctList("caste", CMB_CASTE, _CONN, "")
        _CTRLBIND.GetDistinctList("sub_caste", CMB_SUB_CAST, _CONN, "")
        _CTRLBIND.GetDistinctList("pr_std", CMB_PR_STD, _CONN, "")
        LoadAccountGroups()
    End Sub
    Private Sub LoadAccountGroups()
        Dim strSQLQuery As String = ""
        Dim odt As New DataTable
        Try
            ' Only account groups of one type are listed, sorted by name.
            strSQLQuery = "select acgpname from acgroupmaster where (acgptype=3) order by acgpname;"
            odt = _COMMN.GetData(strSQLQuery, _CONN, False)
            With CMB_ACTYPEGRPID
                ' When the query returns no rows, the list is left empty with no selection;
                ' otherwise the first group is selected.
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                For Each oRow As DataRow In odt.Rows
                    ' The column is requested as "AcGpName" while the query returns acgpname; this
                    ' works because DataRow column lookup falls back to a case-insensitive match.
                    .Properties.Items.Add(oRow("AcGpName"))
                Next
                .Properties.EndUpdate()
                If odt.Rows.Count > 0 Then
                    .SelectedIndex = 0
                End If
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadAccountGroups]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The table is disposed even when the query or the fill fails.
            odt.Dispose()
        End Try
    End Sub
    Private Sub LoadStudents()
        Dim strSQLQuery As String = ""
        Dim odt As New DataTable
        Dim strSearch As String = Me.TXT_SERCH.Text
        Try
            Cursor = Cursors.WaitCursor
            ' Backslashes and single quotes are doubled for the MySQL string literal, so a\b
            ' becomes a\\b and it's becomes it''s. Percent and underscore still act as LIKE
            ' wildcards.
            strSearch = Replace(Replace(strSearch, "\", "\\"), "'", "''")
            ' The search matches against "name [code]", so typing either part finds the student.
            ' For example, "12" matches "abc [12]", and an empty search lists every student.
            strSQLQuery = "select concat(st_name, ' [', code ,']') as sname from student where (concat(st_name, ' [', code ,']') like '%" & strSearch & "%') order by st_name;"

            odt = _COMMN.GetData(strSQLQuery, _CONN, False)
            With LST_STUDENTS
                .Items.Clear()
                .BeginUpdate()
                For Each oRow As DataRow In odt.Rows
                    .Items.Add(oRow("sname"))
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadStudents]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            odt.Dispose()
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Every edit of the search text runs a new query against the database.
    ''' </summary>
    Private Sub TXT_SERCH_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_SERCH.EditValueChanged
        LoadStudents()
    End Sub
#End Region

#Region "SaveData"
    ''' <summary>
    ''' Nothing happens here when SaveData returns False. After a successful save, Yes refreshes the
    ''' list and clears the form for the next entry, while No closes the form, which runs CloseMe
    ''' through FormClosing.
    ''' </summary>
    Private Sub BTN_SAVE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
        If SaveData() Then
            If DevExpress.XtraEditors.XtraMessageBox.Show("Student has been saved successfully." & vbNewLine & "Do you want to add more students?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                LoadStudents()
                ClearCtrls()
            Else
                Me.Close()
            End If
        End If
    End Sub
#End Region

End Class
