' Lists, adds, edits, deletes and prints schedule entries kept in a MySQL schedule table, showing
' them in a FlexGrid with a date and text per row. The constructor opens one shared connection,
' and xShow then prepares the grid in one of two modes. Startup check mode is read-only and shows
' the form only when entries fall near today's day and month, then stamps lstDate. Editing mode
' loads every entry. Each row also carries a hidden id and a hidden edate, which stores the date
' under year 2000 or 2001 so that entries match by day and month. Saving, deleting and failures
' all lead back to LoadSchedules or CloseMe.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Public Class xtraScheduler

#Region "----------------------------- Class Declarations -----------------------------"
    ''' <summary>
    ''' The only connection, opened in the constructor and used by every query, save and delete.
    ''' CloseMe closes it.
    ''' </summary>
    Private _CONN As MySqlConnection
    Private _Services As RaldaDor.Services.Fetch
    Private _DATASAVE As DataSaver
    Private _COMN As comfunc
    ''' <summary>
    ''' Column positions, filled in by SetGrid. Until SetGrid runs, every field is 0.
    ''' </summary>
    Private fcol As fcols
#End Region


#Region "---------------------------- Form Declarations ----------------------------"
    Private Structure fcols
        Dim TrnasID As Integer
        Dim sdate As Integer
        Dim stext As Integer
        Dim edate As Integer
    End Structure
#End Region


#Region "------------------------------ Open & Close -----------------------------"
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch("defaultsas")
        _DATASAVE = New DataSaver
        _COMN = New comfunc

        ' If Open throws, CloseMe disposes the form. xShow then stops at its IsDisposed check
        ' instead of showing.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("Connection Open" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' With StartupCheck, editing is disabled and the form is shown only when IsScheculeExisted
    ''' finds entries. Otherwise it is disposed without a message. Without StartupCheck, the whole
    ''' table is loaded for editing.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, Optional ByVal StartupCheck As Boolean = False)
        If Me.IsDisposed Then Exit Sub
        Me.Text = My.Application.Info.Title & " - Scheduler"
        Me.MdiParent = parant
        If StartupCheck Then
            BTN_NEW.Enabled = False
            BTN_SAVE.Enabled = False
            TXT_DAYS.Enabled = False
            FLX.AllowEditing = False
            If SetGrid() Then
                If IsScheculeExisted() Then
                    Me.Show()
                    SetColumnWidth()
                    ' The stamp is written only after entries were shown. If nothing matched,
                    ' lstDate keeps its old value and the check runs again on the next startup.
                    UpdateLastDate()
                Else
                    CloseMe()
                End If
            Else
                CloseMe()
            End If
        Else
            BTN_NEW.Enabled = True
            BTN_SAVE.Enabled = True
            TXT_DAYS.Enabled = True
            FLX.AllowEditing = True
            If SetGrid() Then
                Me.Show()
                SetColumnWidth()
                LoadSchedules()
                BTN_NEW.Select()
                BTN_NEW.Focus()
            Else
                CloseMe()
            End If
        End If
    End Sub

    Private Sub UpdateLastDate()
        Dim sql As String = ""
        Try
            ' There is no WHERE clause, so every row gets the same lstDate. IsScheculeExisted
            ' reads it back from the first row only.
            sql = "update schedule set lstDate='" & Now.Date.ToString("yyyy/MM/dd") & "'; commit;"
            _Services.ExecuteQuery(sql, True, _CONN)
        Catch ex As Exception
            XtraMessageBox.Show("[UpdateLastDate]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the grid to just the header row and four columns. Data rows therefore start at row 1.
    ''' On any exception it returns False, and xShow closes the form.
    ''' </summary>
    Private Function SetGrid() As Boolean
        Dim bReturn As Boolean = False
        Try
            With fcol
                .TrnasID = 0
                .sdate = 1
                .stext = 2
                .edate = 3
            End With
            With FLX
                .Rows.Count = 1
                .Cols.Count = 4
                .Cols.Fixed = 0

                .Cols(fcol.TrnasID).Caption = "TrnasID"
                .Cols(fcol.TrnasID).Visible = False

                .Cols(fcol.sdate).Caption = "DATE"
                .Cols(fcol.sdate).DataType = GetType(Date)
                .Cols(fcol.stext).Caption = "TEXT"
                ' Only the date column gets a fixed width. SetColumnWidth sizes the text column.
                .Cols(fcol.sdate).Width = 100

                .Cols(fcol.edate).Caption = "EDATE"
                .Cols(fcol.edate).DataType = GetType(Date)
                .Cols(fcol.edate).Visible = False
            End With
            bReturn = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrid]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' Gives the text column whatever width the other visible columns leave, minus a 20-pixel
    ''' margin. For example, a 600-wide grid with DATE at 100 gives TEXT 600 - 100 - 20 = 480. The
    ''' hidden TrnasID and EDATE columns are not counted.
    ''' </summary>
    Private Sub SetColumnWidth()
        Dim iWidth As Integer = 0
        Try
            With FLX
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If Not .Cols(i).Index = fcol.stext Then
                            iWidth += .Cols(i).Width
                        End If
                    End If
                Next
                .Cols(fcol.stext).Width = .Width - iWidth - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetColumnWidth]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Called from a failed constructor, from a failed xShow and from FormClosing. Errors from
    ''' Dispose are swallowed. The connection is closed in Finally, so it still closes if Dispose
    ''' throws.
    ''' </summary>
    Public Sub CloseMe()
        Try
            _Services = Nothing
            _DATASAVE = Nothing
            _COMN = Nothing
            Dispose(True)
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

    Private Sub xtraScheduler_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
#End Region


#Region "------------------------------ Custom Events -----------------------------"
    ''' <summary>
    ''' Adds a row, selects its date cell and fills it with today's date. The row has no edate until
    ''' SetEDate runs after the date cell is edited. SaveData skips rows without an edate.
    ''' </summary>
    Private Sub BTN_NEW_Click(sender As Object, e As EventArgs) Handles BTN_NEW.Click
        With FLX
            .Row = .Rows.Add.Index
            .Col = fcol.sdate
            .Item(.Row, .Col) = Now.Date.ToString("dd/MM/yyyy")
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' After a date edit, edate is computed and the cursor moves to the text cell of the same row.
    ''' After a text edit, focus returns to New, ready for the next entry.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        With FLX
            If e.Col = fcol.sdate Then
                SetEDate(e.Row)
                .Col = e.Col + 1
                .Row = e.Row
            ElseIf e.Col = fcol.stext Then
                BTN_NEW.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Keeps day and month and swaps the year for 2000 when the year is even, or 2001 when it is
    ''' odd. For example, 15/03/2023 becomes 15/03/2001, and 29/02/2024 becomes 29/02/2000, which
    ''' exists because 2000 is a leap year. Odd years never contain 29 February, so the 2001 branch
    ''' never builds that day. Parsing the built string assumes a culture that reads the day before
    ''' the month.
    ''' </summary>
    Private Sub SetEDate(iRow As Integer)
        Dim iYear As Integer = 0
        Dim sdate As Date = FLX.Item(iRow, fcol.sdate)
        Try
            With FLX
                If Not IsNothing(sdate) Then
                    iYear = sdate.Year
                    If iYear Mod 2 = 0 Then
                        sdate = Date.Parse(sdate.Day.ToString & "/" & sdate.Month.ToString & "/2000")
                    Else
                        sdate = Date.Parse(sdate.Day.ToString & "/" & sdate.Month.ToString & "/2001")
                    End If
                    .Item(iRow, fcol.edate) = sdate.ToString("dd/MM/yyyy")
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetEDate]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' With no table passed in, reads the whole table ordered by edate. With a table, it shows only
    ''' those rows. The grid gets one row per record plus the header, which is why ctr starts
    ''' writing at row 1. Dates are rewritten as dd/MM/yyyy, the same form BTN_NEW and SetEDate use.
    ''' </summary>
    Private Sub LoadSchedules(Optional d As DataTable = Nothing)
        Dim sql As String = ""
        Dim DT As New DataTable
        Dim ctr As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            If IsNothing(d) Then
                sql = "select * from defaultsas.schedule order by edate;"
                DT = _COMN.GetData(sql, _CONN, False)
            Else
                DT = d
            End If
            With FLX
                .BeginUpdate()
                If DT.Rows.Count > 0 Then
                    .Rows.Count = DT.Rows.Count + 1
                    For Each DR As DataRow In DT.Rows
                        ctr += 1
                        .Item(ctr, fcol.TrnasID) = DR("TrnasID")
                        .Item(ctr, fcol.sdate) = Date.Parse(DR("sdate")).ToString("dd/MM/yyyy")
                        .Item(ctr, fcol.edate) = Date.Parse(DR("edate")).ToString("dd/MM/yyyy")
                        .Item(ctr, fcol.stext) = DR("stext")
                    Next
                Else
                    ' An empty result leaves only the header row.
                    .Rows.Count = 1
                    XtraMessageBox.Show("There is no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                .EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadSchedules]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DT.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub TXT_DATE_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' The Enter character is code 13, the same value as Keys.Enter.
        If Asc(e.KeyChar) = Keys.Enter Then
            LoadSchedules()
        End If
    End Sub

    ''' <summary>
    ''' Walks the data rows and saves only those with a date, an edate and non-blank text. Text is
    ''' trimmed and upper-cased, and every row is sent with the same day count from TXT_DAYS. New
    ''' rows have an empty id cell, so Val gives 0. The first failed SaveSchedule ends the loop with
    ''' False, and rows saved before it stay saved.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim bReturn As Boolean = False
        Dim sql As String = ""
        Dim TrnasID As Integer = 0
        Dim sdate As String = ""
        Dim stext As String = ""
        Dim iDay As Integer = Val(TXT_DAYS.Text)
        Dim edate As String = ""
        Try
            With FLX
                For r As Integer = 1 To .Rows.Count - 1
                    If .Item(r, fcol.sdate) <> Nothing Then
                        If .Item(r, fcol.edate) <> Nothing Then
                            If .GetDataDisplay(r, fcol.stext).Trim.Length > 0 Then
                                TrnasID = Val(.GetDataDisplay(r, fcol.TrnasID))
                                sdate = .GetDataDisplay(r, fcol.sdate)
                                edate = .GetDataDisplay(r, fcol.edate)
                                stext = .GetDataDisplay(r, fcol.stext).Trim.ToUpper
                                If Not _DATASAVE.SaveSchedule(TrnasID, sdate, stext, iDay, edate, _CONN) Then
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                Next
            End With
            bReturn = True
        Catch ex As Exception
            bReturn = False
            XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bReturn

    End Function

    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click

        ' Val must give a positive day count. For example, "7" passes, while "" or "x" gives 0 and
        ' is rejected. Rows.Count > 1 means there is at least one data row under the header.
        ' Whether the save works or fails, the grid is reloaded from the table, so edits that were
        ' not saved disappear.
        If Val(TXT_DAYS.Text) > 0 Then
            If FLX.Rows.Count > 1 Then
                If SaveData() Then
                    XtraMessageBox.Show("Data have been added successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    XtraMessageBox.Show("Data could not be saved.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                LoadSchedules()
                BTN_NEW.Focus()
            Else
                XtraMessageBox.Show("There are no data to save.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                BTN_NEW.Focus()
            End If
        Else
            XtraMessageBox.Show("Day not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TXT_DAYS.SelectAll()
            TXT_DAYS.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Returns False when the table is empty, when lstDate is already today, or when nothing falls
    ''' in the window. In startup mode, xShow then closes the form. For example, with today at 20
    ''' Dec and sday = 20, the middle window is 2000/12/20 to 2001/01/09. An entry for 5 Jan of an
    ''' even year is stored as 2000/01/05 and falls in the earlier window, 1999/12/20 to 2000/01/09.
    ''' </summary>
    Private Function IsScheculeExisted() As Boolean
        Dim bReturn As Boolean = False
        Dim sql As String = ""
        Dim DT As New DataTable
        Dim iDays As Integer = 0
        Dim sDate As Date
        Dim eDate As Date
        Dim sdateLast As String = ""
        Try
            sql = "select sday,lstDate from schedule limit 1;"
            DT = _COMN.GetData(sql, _CONN, False)
            If DT.Rows.Count > 0 Then
                sdateLast = Date.Parse(DT.Rows(0).Item("lstDate")).ToString("dd/MM/yyyy")
                If sdateLast = Now.Date.ToString("dd/MM/yyyy") Then
                    Exit Function
                End If
                iDays = Val(DT.Rows(0).Item("sday"))
                ' Maps today onto year 2000, then looks sday days ahead. The same window is also
                ' checked one year before and after, so entries stored under 2000 or 2001 match by
                ' day and month. BETWEEN includes both ends.
                sDate = DateSerial(2000, Now.Date.Month, Now.Date.Day)
                eDate = DateAdd(DateInterval.Day, iDays, sDate)
                sql = "select * from schedule where (edate between '" & sDate.AddYears(-1).ToString("yyyy/MM/dd") & "' and '" & sDate.AddYears(-1).AddDays(iDays).ToString("yyyy/MM/dd") & "') or (edate between '" & sDate.ToString("yyyy/MM/dd") & "' and '" & eDate.ToString("yyyy/MM/dd") & "') or (edate between '" & sDate.AddYears(1).ToString("yyyy/MM/dd") & "' and '" & sDate.AddYears(1).AddDays(iDays).ToString("yyyy/MM/dd") & "') order by edate;"
                DT.Reset()
                DT = _COMN.GetData(sql, _CONN, False)
                If DT.Rows.Count > 0 Then
                    ' The matching rows replace the grid contents, so startup mode shows only the
                    ' entries that are coming up.
                    LoadSchedules(DT)
                    bReturn = True
                End If
            End If
        Catch ex As Exception
            bReturn = False
            XtraMessageBox.Show("[IsScheculeExisted]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DT.Dispose()
        End Try
        Return bReturn
    End Function

    ''' <summary>
    ''' Ctrl+N adds a row, Ctrl+S saves and F9 closes. Each works only when no other modifier key is
    ''' held.
    ''' </summary>
    Private Sub xtraScheduler_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.N Then BTN_NEW.PerformClick()

        If e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.S Then BTN_SAVE.PerformClick()

        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
    End Sub

    Private Sub BTN_PRINT_Click(sender As Object, e As EventArgs) Handles BTN_PRINT.Click
        ' Fits the grid to the page and shows the page setup, preview and print dialogs.
        FLX.PrintGrid("SCHEDULE", C1.Win.C1FlexGrid.PrintGridFlags.FitToPage Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPreviewDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPageSetupDialog Or C1.Win.C1FlexGrid.PrintGridFlags.ShowPrintDialog)
    End Sub

    Private Sub FLX_KeyDown(sender As Object, e As KeyEventArgs) Handles FLX.KeyDown
        ' Only Shift+Delete, with neither Ctrl nor Alt held, deletes. After a successful delete,
        ' the grid is reloaded from the table.
        If Not e.Control And e.Shift And Not e.Alt And e.KeyCode = Keys.Delete Then
            If DeleteData() Then
                LoadSchedules()
                XtraMessageBox.Show("Data removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The current row must be a data row, because row 0 is the header. The confirmation defaults
    ''' to No, and declining it returns False, so nothing is reloaded. The delete matches the hidden
    ''' TrnasID, and a row with no id gives 0 through Val. The result is what ExecuteQuery returns.
    ''' </summary>
    Private Function DeleteData() As Boolean
        Dim bReturn As Boolean = False
        Dim iTransID As Integer = 0
        Dim sql As String = ""
        Try
            If FLX.Row >= 1 Then
                If XtraMessageBox.Show("Are you sure you want to delete?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    iTransID = Val(FLX.GetDataDisplay(FLX.Row, fcol.TrnasID))
                    sql = "delete from schedule where (TrnasID=" & iTransID & "); commit;"
                    bReturn = _Services.ExecuteQuery(sql, True, _CONN)
                End If
            Else
                XtraMessageBox.Show("Invalid Data Row.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            bReturn = False
            XtraMessageBox.Show("[DeleteData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bReturn
    End Function
#End Region

End Class
