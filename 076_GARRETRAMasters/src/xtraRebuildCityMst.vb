' Empties citymaster and refills it from the distinct city names in accountmaster, giving each
' name a new ID and writing that ID and the cleaned name back onto the matching accounts. The
' constructor opens the one connection in _CONN that every query shares. xShow calls SetData to
' fill the count boxes, then either runs Rebuild at once or shows the form so BTN_BUILD can start
' it. CloseMe disposes the form and closes the connection, and runs again from FormClosing.
Imports DevExpress.XtraEditors

Imports MySql.Data.MySqlClient
Imports RaldaDor
Public Class xtraRebuildCityMst

    Private _CONN As MySqlConnection
    Private _Services As Services.Fetch

    Public Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _Services = New Services.Fetch(databasename)
        Try
            ' If opening fails, CloseMe disposes the form here in the constructor, so callers get
            ' a form that is already disposed.
            _CONN = New MySqlConnection(_Services.GetConnectionString)
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    Public Sub xShow(ByVal parant As Form, Optional ByVal DirectRun As Boolean = False)
        Me.Text = "Rebuild City Master"
        LBL_MSG.Text = ""
        LBL_COUNTER.Text = ""
        If SetData() Then
            ' DirectRun shows the form non-modally only so progress is visible, then rebuilds and
            ' closes without the success message that BTN_BUILD gives.
            If DirectRun Then
                Show(parant)
                Rebuild()
                CloseMe()
            Else
                ShowDialog(parant)
            End If
        Else
            CloseMe()
        End If
    End Sub

    Private Function SetData() As Boolean
        Dim retval As Boolean = False
        Dim Querry As String = ""
        Dim Dt As New DataTable
        Try
            Querry = "select ifnull(count(CityName),0) as cnt from citymaster;"
            Dt = _Services.ExecuteQuery(Querry, _CONN).Tables(0)
            If Dt.Rows.Count > 0 Then TXT_TOT_CITY_MST.Text = CStr(Dt.Rows(0)("cnt"))

            ' The inner query makes one row per distinct name, and COUNT skips the NULL group;
            ' names A, A and NULL give two groups but a count of 1.
            Querry = "select ifnull(count(CityName),0) as cnt from (select CityName from accountmaster group by CityName) d;"
            Dt = _Services.ExecuteQuery(Querry, _CONN).Tables(0)
            If Dt.Rows.Count > 0 Then TXT_TOT_CITY_USD.Text = CStr(Dt.Rows(0)("cnt"))

            ' When accountmaster has no cities there is nothing to rebuild, so returning False
            ' makes xShow close the form without showing it.
            If Val(TXT_TOT_CITY_USD.Text) > 0 Then
                retval = True
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("There are no used cities to rebuild.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Dt.Dispose()
        End Try
        Return retval
    End Function

    Private Sub CloseMe()
        Try
            _Services = Nothing

            ' The connection is closed in Finally so it still happens if Dispose throws; a second
            ' call skips Close once the state is Closed.
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub xtraRebuildCityMst_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub BTN_BUILD_Click(sender As Object, e As EventArgs) Handles BTN_BUILD.Click
        If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to rebuild city master?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
            If Rebuild() Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Cities have been successfully rebuild.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If
        End If
    End Sub

    Private Function Rebuild() As Boolean
        Dim retval As Boolean = False
        Dim Querry As String = ""
        Dim Dt As New DataTable
        Dim cnt As Integer = 0
        Dim id As Integer = 0
        Dim city As String = ""
        Dim actcity As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            BTN_BUILD.Enabled = False
            BTN_CLOSE.Enabled = False

            PBAR.EditValue = 0
            LBL_MSG.Text = "Preparing..."
            Application.DoEvents()

            ' The delete runs and commits before the select, so a failure inside the loop leaves
            ' citymaster holding only the rows done so far.
            Querry = "delete from citymaster; commit;"
            If _Services.ExecuteQuery(Querry, True, _CONN) Then
                ' A NULL CityName comes back as a single space, and names are trimmed and
                ' upper-cased before use.
                Querry = "select ifnull(trim(upper(CityName)),space(1)) as city from accountmaster group by CityName order by CityName;"
                Dt = _Services.ExecuteQuery(Querry, _CONN).Tables(0)

                PBAR.Properties.Maximum = Dt.Rows.Count

                For Each row As DataRow In Dt.Rows
                    cnt += 1
                    actcity = row("city").ToString
                    city = actcity.Replace("\", "").Replace("/", "").Replace("'", "")

                    LBL_MSG.Text = "Rebuilding " & city
                    LBL_COUNTER.Text = cnt.ToString & " of " & Dt.Rows.Count.ToString
                    Application.DoEvents()

                    ' A fresh ID is looked up for every row, after the previous row's insert has
                    ' been committed.
                    id = _Services.GetMaxNo("citymaster", "TrnasID", "", _CONN)
                    Querry = "insert into citymaster (TrnasID,CityName) values (" & id & ",'" & city & "'); commit;"
                    Querry &= "update accountmaster set CityCode=" & id & ",CityName='" & city & "' where (CityName='" & actcity.Replace("\", "\\").Replace("'", "''") & "'); commit;"
                    If Not _Services.ExecuteQuery(Querry, True, _CONN) Then
                        ' Returns False with no message; Finally still re-enables the buttons.
                        Exit Function
                    Else
                        ' The bar's Maximum is the row count, so it reaches the end only when
                        ' every row succeeds.
                        PBAR.EditValue += 1
                        Application.DoEvents()
                    End If
                Next
                retval = True
            End If
        Catch ex As Exception
            retval = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[Rebuild]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Dt.Dispose()
            BTN_BUILD.Enabled = True
            BTN_CLOSE.Enabled = True
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
        Return retval
    End Function
End Class
