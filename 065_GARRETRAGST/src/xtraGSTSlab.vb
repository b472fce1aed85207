' Shows GST slabs and the SGST, CGST and IGST add/less entries from a MySQL database, through one
' connection that the constructor opens and every query reuses. xShow fills the slab list, then
' the three tax lists, and shows the form only if slabs were found. Choosing a tax entry looks up
' its rate and account name and writes them into that tax's text boxes. The close button, F9 and
' closing the form all end in CloseMe, which drops the helper objects and closes the connection.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Public Class xtraGSTSlab
    Private _CONN As MySqlConnection
    Private _Services As RaldaDor.Services.Fetch
    Private _COMN As GARRETRA.Common.comfunc
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)
        _COMN = New GARRETRA.Common.comfunc()
        ' The connection stays open for the form's lifetime. If opening fails, the error is shown
        ' and CloseMe disposes the form before xShow is called.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Call CloseMe()
        End Try
    End Sub
    Public Sub xShow(ByVal parant As Form)
        Me.Text = "GST Slabs"
        ' LoadSlabs returns True only when at least one slab row came back without an exception.
        ' Otherwise the form is disposed and never shown.
        If LoadSlabs() = True Then
            Me.Show(parant)
        Else
            Call CloseMe()
        End If
    End Sub
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMN = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            ' This runs in Finally, so the connection is closed even if Dispose throws. The state
            ' check skips a connection that is already closed.
            If Not IsNothing(_CONN) Then If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
        End Try
    End Sub
    Private Sub xtraGSTSlab_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call CloseMe()
    End Sub
    Private Function LoadSlabs() As Boolean
        Dim RVal As Boolean = False
        Dim mySql As String = ""
        Dim myData As DataTable = New DataTable
        Dim myRow As DataRow
        Try
            ' Ordering by trnasid makes index 0 the slab with the lowest trnasid.
            mySql = "select slab from gstslbmst order by trnasid;"
            myData = _COMN.GetData(mySql, _CONN, False)
            If myData.Rows.Count > 0 Then
                With CMB_GSTSLB
                    .Properties.Items.Clear()
                    .Properties.BeginUpdate()
                    For Each myRow In myData.Rows
                        .Properties.Items.Add(myRow("slab"))
                    Next
                    .Properties.EndUpdate()
                    .SelectedIndex = 0
                End With
                ' The tax lists load only after the slabs succeed. Each call sets SelectedIndex to
                ' 0, which raises the shared SelectedIndexChanged handler, so the rate and account
                ' boxes are filled straight away.
                Call LoadGSTAL("SGST", CMB_SGST)
                Call LoadGSTAL("CGST", CMB_CGST)
                Call LoadGSTAL("IGST", CMB_IGST)
                RVal = True
            End If
        Catch ex As Exception
            RVal = False
            XtraMessageBox.Show("[LoadSlabs]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(myData) Then myData.Dispose()
        End Try
        Return RVal
    End Function
    Private Sub LoadGSTAL(ByVal GSTString As String, ByVal CMB As ComboBoxEdit)
        Dim mySql As String = ""
        Dim myData As DataTable = New DataTable
        Dim myrow As DataRow
        Try
            ' Entries are matched by ALBehavior equal to the tax name. The name is escaped before
            ' being placed in the SQL text.
            mySql = "select aldescptn from addless_master where (ALBehavior='" & MySqlHelper.EscapeString(GSTString) & "');"
            myData = _COMN.GetData(mySql, _CONN, False)
            With CMB
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                For Each myrow In myData.Rows
                    .Properties.Items.Add(myrow("aldescptn"))
                Next
                .Properties.EndUpdate()
                .SelectedIndex = 0
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadGSTAL]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(myData) Then myData.Dispose()
        End Try
    End Sub
    Private Sub LoadALData(ByVal CMB As ComboBoxEdit)
        Dim mySql As String = ""
        Dim myData As DataTable = New DataTable
        Try
            mySql = "select addless_master.RateAmount,accountmaster.AcName from addless_master " &
                "left join accountmaster on (accountmaster.trnasid=addless_master.actrnasid) where (ALDescptn='" & MySqlHelper.EscapeString(CMB.Text) & "');"
            myData = _COMN.GetData(mySql, _CONN, False)
            If myData.Rows.Count > 0 Then
                ' The target text boxes are chosen from the combo's upper-cased control name, so a
                ' renamed combo would fill nothing. Only the first matching row is used.
                Select Case CMB.Name.ToUpper
                    Case "CMB_SGST"
                        ' Val reads the leading number of the value, so a RateAmount of 2.5 is
                        ' shown as "2.50" and a non-numeric value as "0.00".
                        TXT_SPER.Text = Val(myData.Rows(0)("RateAmount")).ToString("0.00")
                        TXT_SAC.Text = myData.Rows(0)("AcName").ToString()
                    Case "CMB_CGST"
                        TXT_CPER.Text = Val(myData.Rows(0)("RateAmount")).ToString("0.00")
                        TXT_CAC.Text = myData.Rows(0)("AcName").ToString()
                    Case "CMB_IGST"
                        TXT_IPER.Text = Val(myData.Rows(0)("RateAmount")).ToString("0.00")
                        TXT_IAC.Text = myData.Rows(0)("AcName").ToString()
                End Select
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadALData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(myData) Then myData.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves all three tax combos, and LoadALData tells them apart by the sender's
    ''' name.
    ''' </summary>
    Private Sub CMB_SGST_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_SGST.SelectedIndexChanged, CMB_CGST.SelectedIndexChanged, CMB_IGST.SelectedIndexChanged
        Call LoadALData(sender)
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub xtraGSTSlab_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F9 with no modifier closes through the button, so FormClosing still runs CloseMe. Ctrl+S
        ' alone clicks BTN_SAVE.
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S Then BTN_SAVE.PerformClick()
    End Sub
End Class
