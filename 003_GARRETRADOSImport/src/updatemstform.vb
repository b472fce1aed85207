' Imports address and state data for MySQL account records from a dBASE MASTER.DBF file, or
' relinks account city codes to the city table. The user picks a folder with btn_browse, which
' enables Update only when MASTER.DBF is there. btn_update then takes one of two paths. In city
' mode it matches city rows to accounts. Otherwise WriteState rebuilds statemaster first, and
' WriteData updates one account per DBF row, using GetStateID to turn each state name into an ID.
' Every MySQL statement runs on the single CONN opened in the constructor, while each DBF read
' opens its own short-lived OleDb connection.
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports System.Data
Imports System.Data.OleDb


Public Class updatemstform

    ''' <summary>
    ''' Built from the database name, Services supplies the connection string and the query helpers
    ''' ExecuteQuery, GetMaxNo and EntryExist that every method below uses.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch
    Private CONN As MySqlConnection

    Public Sub New(ByVal database As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Services = New RaldaDor.Services.Fetch(database)
        ' This connection stays open for the dialog's whole life and is shared by every query.
        ' CloseMe closes it, and so does disposing the dialog.
        CONN = New MySqlConnection(Services.GetConnectionString())
        CONN.Open()

    End Sub
    ''' <summary>
    ''' Sets the caption and clears the status label, then shows the dialog modally over the given
    ''' form; the call returns only once the dialog closes.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parant As Form)
        MyBase.Text = "Update Masters from GARRETRA DOS version Masters"
        lbl_msg.Text = ""
        Me.ShowDialog(parant)
    End Sub

    ''' <summary>
    ''' Any exception from disposal is swallowed, so the Finally block that closes CONN still runs.
    ''' </summary>
    Private Sub CloseMe()
        Try
            '-release resources
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If CONN.State Then CONN.Close()
        End Try
    End Sub

    Private Sub updatemstform_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The checks skip Close when the connection was never created or is already closed, for
        ' example after CloseMe has run.
        If CONN IsNot Nothing AndAlso CONN.State <> ConnectionState.Closed Then CONN.Close()
    End Sub

    Private Sub updatemstform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub btn_browse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_browse.Click
        Dim Create As Boolean = False

        Using f As New FolderBrowserDialog
            f.ShowNewFolderButton = False
            f.Description = "Browse DBF file location"
            f.SelectedPath = "C:\"
            Dim ret As DialogResult = f.ShowDialog
            If ret = Windows.Forms.DialogResult.OK Then
                ' The trailing backslash lets later code append "MASTER.DBF" directly. Picking
                ' C:\DOS, for example, gives C:\DOS\, and the check then looks for
                ' C:\DOS\MASTER.DBF.
                txt_folder.Text = f.SelectedPath & "\"
            Else
                ' Cancelling leaves the earlier folder text and the Update button state as they
                ' were.
                Exit Sub
            End If
        End Using
        '-verify if File MASTER.DBF is existing in specified folder
        If IO.File.Exists(txt_folder.Text & "MASTER.DBF") Then
            Create = True
        Else
            Create = False
        End If
        If Not Create Then
            btn_update.Enabled = False
            MessageBox.Show("Required file Master.DBF does not exist in your specified folder.", My.Application.Info.Title & " - Import DOS Data", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Clearing the folder also means that unchecking CheckBox1 later keeps Update
            ' disabled, because that handler tests for an empty folder.
            txt_folder.Clear()
            btn_browse.Focus()
        Else
            btn_update.Enabled = True
        End If

    End Sub

    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Private Sub WriteState()
        ' With the dBASE IV extended property, Jet treats the folder as the database and each DBF
        ' file as a table, hence the [MASTER.DBF] table name.
        Dim strCONN As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txt_folder.Text & ";Extended Properties=dBASE IV;"
        Dim DT As New DataTable
        Dim SQL As String = ""
        Try
            Using oCONN As New OleDbConnection(strCONN)
                oCONN.Open()
                Using da As New OleDbDataAdapter("SELECT DISTINCT STATE FROM [MASTER.DBF];", oCONN)
                    da.Fill(DT)
                End Using

                ' statemaster is cleared only when the DBF yields at least one state, so an empty
                ' file leaves the existing states in place.
                If DT.Rows.Count > 0 Then
                    SQL = "DELETE FROM statemaster WHERE TrnasID>0;"
                    ' Rows are inserted only if the delete reports success.
                    If Services.ExecuteQuery(SQL, True, CONN) Then
                        For Each dr As DataRow In DT.Rows
                            ' Each TrnasID comes from GetMaxNo, queried on the same connection
                            ' after the previous insert. The name has quotes turned to spaces and
                            ' backslashes to slashes, then is cut to 28 characters, so "O'HARA\X"
                            ' is stored as "O HARA/X". A null STATE becomes an empty name.
                            SQL = "INSERT INTO statemaster (TrnasID,StName) VALUES (" & Services.GetMaxNo("statemaster", "TrnasID", "", CONN).ToString & ",'" & Mid(dr("STATE").ToString.Replace("'", " ").Replace("\", "/"), 1, 28) & "');"
                            Services.ExecuteQuery(SQL, True, CONN)
                        Next
                    End If
                End If
            End Using
        Catch ex As Exception
            ' The error is shown but not rethrown, so btn_update still goes on to the account pass
            ' after a failed state rebuild.
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Update]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DT.Dispose()
        End Try
    End Sub

    Private Sub btn_update_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_update.Click
        Dim strCONN As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txt_folder.Text & ";Extended Properties=dBASE IV;"
        Dim DT As New DataTable
        Dim SQL As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            If CheckBox1.Checked Then
                '-update account master CityCode with city master TrnasID, matched on CityName
                SQL = "select * from citymaster;"
                lbl_msg.Text = "Reading Cities..."
                ' DoEvents lets the label and progress bar repaint during the long loop on the UI
                ' thread; it also processes any other pending input meanwhile.
                Windows.Forms.Application.DoEvents()

                Using ds As New MySqlDataAdapter(SQL, CONN)
                    ds.Fill(DT)
                End Using
                pbar.Value = (0)
                ' Setting Maximum to the row count makes the bar step once per row and reach
                ' Maximum on the last one.
                pbar.Maximum = (DT.Rows.Count)

                For Each dr As DataRow In DT.Rows
                    lbl_msg.Text = "Searching for City " + dr("CityName") + "."
                    Windows.Forms.Application.DoEvents()
                    ' Each city's TrnasID is written to every account whose CityName matches
                    ' exactly; accounts with no matching city keep their CityCode.
                    SQL = "update accountmaster set CityCode=" & dr("TrnasID") & " where (CityName='" & MySqlHelper.EscapeString(dr("CityName").ToString) & "');"
                    Services.ExecuteQuery(SQL, True, CONN)
                    pbar.Value += 1
                    Windows.Forms.Application.DoEvents()
                Next
                MessageBox.Show("OK", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else

                '-first update state master with dos master state
                lbl_msg.Text = "Reading States..."
                Windows.Forms.Application.DoEvents()
                ' WriteState must run first so that GetStateID, called from WriteData for each
                ' row, looks names up in the rebuilt statemaster.
                WriteState()

                '-second update account master with dos data
                Using oCONN As New OleDbConnection(strCONN)
                    oCONN.Open()
                    Using da As New OleDbDataAdapter("SELECT * FROM [MASTER.DBF];", oCONN)
                        da.Fill(DT)
                    End Using
                End Using
                pbar.Value = (0)
                pbar.Maximum = (DT.Rows.Count)
                If DT.Rows.Count > 0 Then
                    For Each dr As DataRow In DT.Rows
                        lbl_msg.Text = "Updating Account " + dr("name") + "."
                        Windows.Forms.Application.DoEvents()
                        WriteData(dr)
                        pbar.Value += 1
                        Windows.Forms.Application.DoEvents()
                    Next
                    MessageBox.Show("Account Master has been updated.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Only the DBF pass closes the dialog on success; city mode leaves it open.
                    Me.Close()
                Else
                    MessageBox.Show("There is nothing to update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [Update]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DT.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Because exceptions are caught and shown here for each row, one failing row does not stop the
    ''' loop in btn_update from moving on to the next.
    ''' </summary>
    Private Sub WriteData(ByVal pdrow As DataRow)
        Dim SQL As String = ""
        ' DBF rows whose code matches no dos_ac_code change nothing.
        Dim pcode As String = pdrow("code").ToString
        ' Both AcOthers and CityName take the DBF CITY value. The code is matched exactly.
        Try

            '-update account master address and state where dos_ac_code matches the DOS MASTER code
            SQL = "UPDATE accountmaster " & _
                    "SET AcFlatNo='" & pdrow("ADD1").ToString.Replace("'", " ").Replace("\", "/") & "'," & _
                        "AcStreetRd='" & pdrow("ADD2").ToString.Replace("'", " ").Replace("\", "/") & "'," & _
                        "AcOthers='" & pdrow("CITY").ToString.Replace("'", " ").Replace("\", "/") & "'," & _
                        "CityName='" & pdrow("CITY").ToString.Replace("'", " ").Replace("\", "/") & "'," & _
                        "AcState=" & GetStateID(pdrow("STATE").ToString) & " " &
                        "WHERE dos_ac_code = '" & MySqlHelper.EscapeString(pcode) & "';"
            Services.ExecuteQuery(SQL, True, CONN)

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [WriteData]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try
    End Sub

    Private Function GetStateID(ByVal pstate As String) As Integer
        Dim FID As Integer = 0
        Try
            ' These are the same character replacements and 28-character cut WriteState made when it stored the name.
            pstate = Mid(pstate.Replace("'", " ").Replace("\", "/"), 1, 28)
            ' If EntryExist throws, FID stays 0, so that row's AcState is written as 0.
            FID = Services.EntryExist("statemaster", "StName", pstate, CONN, False)

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetStateID]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return FID
    End Function

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' City mode needs no DBF folder, so checking the box enables Update on its own. Unchecking
        ' it enables the button only when a DBF folder has been picked.
        If CheckBox1.Checked Then
            ' City mode reads only citymaster, so no folder check is needed.
            btn_update.Enabled = True
        Else
            btn_update.Enabled = (txt_folder.Text <> "")
        End If
    End Sub
End Class
