' A form that stores three-part label descriptions in a MySQL table and prints a batch of
' identical labels from them. The constructor opens one connection, and every query and the
' printer share it. xShow prepares the layout folder and fills the combos. Generating (the button
' or Ctrl+S) runs SaveData, which rewrites the description row and refills lables_tran with one
' row per requested label. PrintCall then renders the chosen layout into the preview. Every way of
' closing ends in CloseMe, which closes the connection.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms.Form
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports MySql.Data.MySqlClient
Imports GARRETRA.Printer
Imports RaldaDor.Services
Imports RaldaDor

Public Class xtraLblPrint
    ''' <summary>
    ''' Folder under the application directory where the label layout files are kept; it is created
    ''' on first show if missing.
    ''' </summary>
    Private _REPXPATH As String
    Private _REPXFILE As String
    Private _REPTAG As Integer
    Private _Services As Fetch
    ''' <summary>
    ''' Opened once in the constructor, passed to every query and to the printer, and closed only in
    ''' CloseMe.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _COMNFUNC As comfunc
    Private _DATASAVE As DataSaver

    Public Sub New(ByVal databaseName As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New Fetch(databaseName)
        _COMNFUNC = New comfunc
        _DATASAVE = New DataSaver()

        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A failed open disposes the form at once, so a later xShow returns early through its
            ' IsDisposed check.
            CloseMe()
        End Try

    End Sub

    Public Sub xShow(ByVal parant As Form)
        If Me.IsDisposed Then Exit Sub
        MdiParent = parant
        Me.Text = "Print Label"
        _REPXPATH = My.Application.Info.DirectoryPath & "\Reports\LABELS"
        _REPXFILE = ""
        _REPTAG = -9999

        If Not System.IO.Directory.Exists(_REPXPATH) Then
            System.IO.Directory.CreateDirectory(_REPXPATH)
        End If

        SASPREVIEW.ShowMail = False
        LITM_MSG.Text = " "
        LoadExistedLables()
        ' Fills CMB_LAYOUT from the layout folder; its text later becomes the layout file name in
        ' PrintCall.
        _COMNFUNC.LoadLayouts(CMB_LAYOUT, _REPXPATH, _REPXFILE, True, False, 0, Nothing, False)
        Show()
    End Sub

    ''' <summary>
    ''' Adds every row's desc1, desc2 and desc3 to the three combos in the same desc1 order, so
    ''' duplicate values appear once per row.
    ''' </summary>
    Private Sub LoadExistedLables()
        Dim sqlQuery As String = ""
        Dim dt As DataTable = New DataTable
        Try
            sqlQuery = "select * from lables order by desc1;"

            dt = _Services.ExecuteQuery(sqlQuery, _CONN).Tables(0)
            ' Clearing first matters because this runs again after each successful generate;
            ' without it the items would pile up.
            CMB_DESC1.Properties.Items.Clear()
            CMB_DESC2.Properties.Items.Clear()
            CMB_DESC3.Properties.Items.Clear()

            CMB_DESC1.Properties.BeginUpdate()
            CMB_DESC2.Properties.BeginUpdate()
            CMB_DESC3.Properties.BeginUpdate()
            For Each dr As DataRow In dt.Rows()

                CMB_DESC1.Properties.Items.Add(dr("DESC1"))
                CMB_DESC2.Properties.Items.Add(dr("DESC2"))
                CMB_DESC3.Properties.Items.Add(dr("DESC3"))
            Next

            CMB_DESC1.Properties.EndUpdate()
            CMB_DESC2.Properties.EndUpdate()
            CMB_DESC3.Properties.EndUpdate()

        Catch ex As Exception
            XtraMessageBox.Show("[LoadExistedLables]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on Enter in CMB_DESC1 and matches the typed desc1 exactly. On a match all three boxes
    ''' take the first row's values; with no match desc2 and desc3 stay blank for a new entry.
    ''' </summary>
    Private Sub LoadDescription()
        Dim sqlQuery As String = ""
        Dim dt As DataTable = New DataTable

        Try
            Me.Cursor = Cursors.WaitCursor
            CMB_DESC2.Text = ""
            CMB_DESC3.Text = ""

            ' EscapeString escapes quotes in the typed text, so a value such as O'Neil does not
            ' end the SQL string early.
            sqlQuery = "select * from lables where (desc1='" & MySqlHelper.EscapeString(CMB_DESC1.Text) & "');"
            dt = _Services.ExecuteQuery(sqlQuery, _CONN).Tables(0)
            If dt.Rows.Count > 0 Then
                CMB_DESC1.Text = dt.Rows(0)("desc1")
                CMB_DESC2.Text = dt.Rows(0)("desc2")
                CMB_DESC3.Text = dt.Rows(0)("desc3")
            End If

            CMB_DESC2.Focus()

        Catch ex As Exception
            XtraMessageBox.Show("[LoadDescription]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The connection is closed in Finally, so this happens even if Dispose throws, and the state
    ''' check skips a connection that is already closed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMNFUNC = Nothing
            _DATASAVE = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If (Not IsNothing(_CONN)) Then
                If (Not _CONN.State = ConnectionState.Closed) Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

    Private Sub xtraLblPrint_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Close()
    End Sub

    Private Sub BTN_GEN_Click(sender As Object, e As EventArgs) Handles BTN_GEN.Click
        ' desc1 is the key for both lookup and saving, so blank or whitespace-only text is
        ' refused.
        If CMB_DESC1.Text.Trim.Length > 0 Then
            Dim xxxresult As Integer
            xxxresult = SaveData()
            ' Zero means some save step failed, so nothing prints. After printing, the combos are
            ' reloaded so a new description shows up.
            If xxxresult > 0 Then
                PrintCall()
                LoadExistedLables()
                SASPREVIEW.Select()
                SASPREVIEW.Focus()
            End If
        Else
            XtraMessageBox.Show("Description is not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub PrintCall()

        Dim pRINT As Printer.Printer

        Try
            ' The printer uses the form's open connection and the LABELPRINT model.
            pRINT = New Printer.Printer(_CONN, Enumerations.PRINTMODEL.LABELPRINT, 0, 0, 0)
            pRINT.ReportEmailBody = ""
            pRINT.ReportEmailSubject = ""
            pRINT.ReportLayoutComboboxEdit = CMB_LAYOUT
            pRINT.ReportLayoutRepxFileName = Me.CMB_LAYOUT.Text

            ' The rendered report goes into SASPREVIEW, which gets focus when ReportPrint returns
            ' True.
            If pRINT.ReportPrint(Me.MdiParent, Enumerations.PrintMethod.Print, SASPREVIEW, True, 1) Then
                SASPREVIEW.Focus()
            End If

        Catch ex As Exception
            XtraMessageBox.Show("PrintCall", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            pRINT = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns the trnasid used when all three writes succeed, and 0 on any failure, including
    ''' exceptions.
    ''' </summary>
    Private Function SaveData() As Integer
        Dim transID As Integer = 0
        Dim existTrnasId As Integer = _Services.EntryExist("lables", "desc1='" & MySqlHelper.EscapeString(CMB_DESC1.Text.Trim) & "'", _CONN, False)
        Dim SQx As String = ""
        Dim qryX As String = ""
        Dim qrySUB As String = ""

        Try
            BTN_GEN.Enabled = False
            BTN_GEN.Refresh()
            PBAR.Properties.Maximum = CType(SPN_LABLES.Value, Integer)
            PBAR.EditValue = 0
            LITM_MSG.Text = "Saving..."
            Application.DoEvents()
            Me.Cursor = Cursors.WaitCursor

            ' For an existing desc1, the row is deleted and reinserted with the same trnasid, so
            ' the id stays stable. A new description takes its id from GetMaxNo.
            If (existTrnasId > 0) Then
                'UPDATE
                SQx = "delete from lables where (trnasid=" & existTrnasId & "); commit;"
                _Services.ExecuteQuery(SQx, True, _CONN)

            Else
                'NEW
                existTrnasId = _Services.GetMaxNo("lables", "trnasid", "", _CONN)

            End If

            SQx = "insert into lables (trnasid,desc1,desc2,desc3) values (" & existTrnasId & ",'" & MySqlHelper.EscapeString(CMB_DESC1.Text.Trim) & "','" & MySqlHelper.EscapeString(CMB_DESC2.Text.Trim) & "','" & MySqlHelper.EscapeString(CMB_DESC3.Text.Trim) & "'); commit;"
            If _Services.ExecuteQuery(SQx, True, _CONN) Then
                ' lables_tran is emptied each time, so it only ever holds the current batch.
                SQx = "delete from lables_tran; commit;"
                If _Services.ExecuteQuery(SQx, True, _CONN) Then
                    qryX = "insert into lables_tran (desc1,desc2,desc3) values "
                    Dim xVAL As Integer = CType(SPN_LABLES.Value, Integer)
                    ' Builds one multi-row insert. With a count of 3, the values list is three
                    ' identical tuples, each followed by a comma, and the progress bar moves one
                    ' step per tuple.
                    For I As Integer = 1 To xVAL
                        qrySUB = qrySUB & "('" & MySqlHelper.EscapeString(CMB_DESC1.Text.Trim) & "','" & MySqlHelper.EscapeString(CMB_DESC2.Text.Trim) & "','" & MySqlHelper.EscapeString(CMB_DESC3.Text.Trim) & "'),"
                        PBAR.EditValue += 1
                        Application.DoEvents()
                    Next
                    ' Drops the trailing comma: "(a),(a)," becomes "(a),(a);". With a count of 0
                    ' the string is empty, Mid raises, and the Catch returns 0.
                    qrySUB = Mid(qrySUB, 1, qrySUB.Length - 1) & ";"
                    SQx = qryX & qrySUB & " commit;"
                    If _Services.ExecuteQuery(SQx, True, _CONN) Then
                        ' Success is reported only after the batch insert returns True; an earlier
                        ' False leaves transID at 0.
                        transID = existTrnasId
                    End If
                End If
            End If


        Catch ex As Exception
            LITM_MSG.Text = "Error"
            Application.DoEvents()
            transID = 0
            XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on both success and failure, restoring the button, progress bar, message and
            ' cursor.
            BTN_GEN.Enabled = True
            BTN_GEN.Refresh()
            PBAR.EditValue = 0
            LITM_MSG.Text = " "
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try

        Return transID

    End Function

    Private Sub CMB_DESC1_KeyDown(sender As Object, e As KeyEventArgs) Handles CMB_DESC1.KeyDown
        ' Only a plain Enter, with no Ctrl, Shift or Alt, triggers the lookup.
        If Not e.Control And Not e.Shift And Not e.Alt Then
            If e.KeyCode = Keys.Enter Then
                LoadDescription()
            End If
        End If
    End Sub

    Private Sub xtraLblPrint_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+S and F9 go through PerformClick, so the shortcuts follow the same checks as the
        ' buttons.
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then
            BTN_GEN.PerformClick()
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
    End Sub

End Class
