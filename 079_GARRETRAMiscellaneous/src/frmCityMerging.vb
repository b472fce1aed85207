' A WinForms screen that lists every CityMaster row in a grid and merges selected cities into one.
' The constructor opens a MySQL connection from the Fetch service's connection string, and ShowMe
' builds the grid columns and then fills them. Keys mark rows: Space toggles a "*" on the current
' row for each city to be merged away, and Ctrl+Space moves a single "F" to the surviving city.
' Merge repoints accountmaster rows from the starred codes to the F city, then deletes the starred
' CityMaster rows over that same open connection, which is disposed when the form closes.
Imports MySql.Data.MySqlClient

Public Class frmCityMerging
    Private _DatabaseName As String
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened in the constructor and kept open for the form's lifetime; the update and delete in
    ''' btnMerge_Click both pass it explicitly.
    ''' </summary>
    Dim oconn As MySqlConnection
    Private _CompId As Integer
    ''' <summary>
    ''' The connection is opened here rather than on demand, so a connection failure surfaces as an
    ''' exception from New and the form is never created.
    ''' </summary>
    Public Sub New(ByRef DatabaseName As String)
        Me.InitializeComponent()
        _DatabaseName = DatabaseName
        Services = New RaldaDor.Services.Fetch(DatabaseName)
        oconn = New MySqlConnection(Services.GetConnectionString)
        oconn.Open()
    End Sub
    ''' <summary>
    ''' GridSetting clears rows and columns before CityAdding fills them, so calling ShowMe again
    ''' rebuilds the list instead of appending duplicates.
    ''' </summary>
    Public Sub ShowMe(ByVal Parant As System.Windows.Forms.Form, CompId As Integer)
        _CompId = CompId
        Call GridSetting()
        Call CityAdding()
        MyBase.Show()
    End Sub
    ''' <summary>
    ''' Column 0 holds the "*" or "F" marker, column 1 the city name, and hidden column 2 the
    ''' trnasid that the merge SQL keys on; ReadOnly means markers change only through the key
    ''' handler.
    ''' </summary>
    Private Sub GridSetting()
        dgvCityMerging.Rows.Clear()
        dgvCityMerging.Columns.Clear()
        dgvCityMerging.Columns.Add("S", " ")
        dgvCityMerging.Columns.Add("CityName", "CityName")
        dgvCityMerging.Columns.Add("TrnasId", "TrnasId")
        dgvCityMerging.Columns(2).Visible() = False
        dgvCityMerging.Columns(0).Width = 50
        dgvCityMerging.Columns(1).Width = 500
        dgvCityMerging.ReadOnly = True
    End Sub
    Private Sub CityAdding()
        Dim ds As New DataSet
        Dim ctr As Integer = 0
        ' The query must return CityName and trnasid columns, which the loop below reads by name.
        ds = Services.ExecuteQuery("select * from CityMaster order by CityName")
        Dim TempDt As DataTable = ds.Tables(0)
        If TempDt.Rows.Count > 0 Then
            For i As Integer = 0 To TempDt.Rows.Count - 1
                ' Rows.Add returns the index of the new row, which then addresses its name and
                ' trnasid cells.
                ctr = dgvCityMerging.Rows.Add
                dgvCityMerging.Item(1, ctr).Value = TempDt.Rows(i)("CityName")
                dgvCityMerging.Item(2, ctr).Value = TempDt.Rows(i)("trnasid")
            Next
        End If
        TempDt = Nothing
    End Sub
    Private Sub dgvCityMerging_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvCityMerging.KeyDown
        ' Ctrl+Space is tested first because its KeyCode is also Space; reversing the branches
        ' would make Ctrl+Space toggle "*" instead.
        If e.Control = True AndAlso e.KeyCode = Keys.Space Then
            Dim CrowIndex As Integer = dgvCityMerging.CurrentRow.Index
            ' Clears any earlier "F" so at most one row is ever marked final.
            For j As Integer = 0 To dgvCityMerging.Rows.Count - 1
                If dgvCityMerging.Item(0, j).Value = "F" Then
                    dgvCityMerging.Item(0, j).Value = ""
                End If
            Next
            dgvCityMerging.Item(0, CrowIndex).Value = "F"
        ElseIf e.KeyCode = Keys.Space Then
            If dgvCityMerging.Item(0, dgvCityMerging.CurrentRow.Index).Value = "*" Then
                dgvCityMerging.Item(0, dgvCityMerging.CurrentRow.Index).Value = ""
            Else
                dgvCityMerging.Item(0, dgvCityMerging.CurrentRow.Index).Value = "*"
            End If
        End If
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnMerge_Click(sender As Object, e As EventArgs) Handles btnMerge.Click
        Try
            Dim Strinlist As String = ""
            Dim finalcitynm As String = ""
            Dim finalcityCode As Integer = 0
            Dim finalFound As Boolean = False
            ' The buttons stay hidden while the merge runs and reappear on every path except
            ' success, where the form closes.
            BtnCancel.Visible = False
            btnMerge.Visible = False

            With dgvCityMerging

                For i As Integer = 0 To .Rows.Count - 1
                    If .Item(0, i).Value = "*" Then
                        Strinlist = Strinlist & .Item(2, i).Value.ToString & ","
                    End If
                Next
                ' Drops the trailing comma, so starred trnasids 4 and 9 give "4,9"; with nothing
                ' starred the string is empty, Substring raises, and the Catch reports it and
                ' restores the buttons.
                Strinlist = Strinlist.Substring(0, Strinlist.Length - 1)

                ' Only the first "F" row is read, which the key handler keeps unique.
                For i As Integer = 0 To .Rows.Count - 1
                    If .Item(0, i).Value = "F" Then
                        finalcitynm = .Item(1, i).Value
                        finalcityCode = .Item(2, i).Value
                        finalFound = True
                        Exit For
                    End If
                Next
                If Not finalFound Then
                    MessageBox.Show("Select the final city.", My.Application.Info.Title, MessageBoxButtons.OK)
                    BtnCancel.Visible = True
                    btnMerge.Visible = True
                    Exit Sub
                End If
                ' accountmaster.CityCode is matched against CityMaster trnasid values; the name is
                ' escaped because it is spliced inside quotes.
                If Services.ExecuteQuery("update accountmaster set CityName = '" & MySqlHelper.EscapeString(finalcitynm) & "', CityCode = '" & finalcityCode.ToString & "'  where CityCode in (" & Strinlist & ")", True, oconn) = True Then

                    ' The delete runs only after the update reports success, so accounts are
                    ' repointed before the cities they used are removed.
                    If Services.ExecuteQuery("delete from citymaster where trnasid in (" & Strinlist & ")", True, oconn) = True Then

                        MessageBox.Show("Data are Merged successfully....", My.Application.Info.Title, MessageBoxButtons.OK)
                        Me.Close()
                    Else
                        MessageBox.Show("citymaster error", "Delete Citymaster")
                    End If
                Else
                    MessageBox.Show("accountmaster error", "update accountmaster")
                End If
            End With
            BtnCancel.Visible = True
            btnMerge.Visible = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            BtnCancel.Visible = True
            btnMerge.Visible = True
        End Try
    End Sub

    ''' <summary>
    ''' Releases the connection opened in the constructor; the Nothing check covers the case where
    ''' it was never assigned.
    ''' </summary>
    Private Sub frmCityMerging_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If oconn IsNot Nothing Then
            oconn.Dispose()
            oconn = Nothing
        End If
    End Sub
End Class
