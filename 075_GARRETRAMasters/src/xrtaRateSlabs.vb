' A form for editing a customer's rate slabs, where each slab is a from-unit, an upto-unit and a
' rate stored in the slabs table under an account id and a company id. ShowMe lays out the grid
' through Settings and seeds one blank row. Picking a party in the account box through a lister
' stores its id in the box's Tag and loads that party's saved slabs into the grid. Editing moves
' the cursor across each row and appends a new row once every row is complete, ticking the row
' above it. Saving deletes the party's stored slabs and inserts each ticked row, all over the one
' connection opened in the constructor and closed by CloseMe.
Imports GARRETRA.Listers
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports System.Math
Imports System.Data

Public Class xrtaRateSlabs
    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _COMNFNC As comfunc
    Private _COMPANY_ID As Integer

    ''' <summary>
    ''' Grid column indexes, filled in by Settings; every grid access in this form goes through
    ''' _fcol, so the column layout is fixed in one place.
    ''' </summary>
    Public Structure fcol
        Dim srno As Integer
        Dim sel As Integer
        Dim fGrm As Integer
        Dim tGram As Integer
        Dim rate As Integer
    End Structure
    Private _fcol As fcol

    ''' <summary>
    ''' If the connection cannot be opened, the error is shown and CloseMe disposes the form before
    ''' ShowMe is called.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _COMNFNC = New comfunc
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try

    End Sub
    ''' <summary>
    ''' A Tag of 0 on the account box means no party is chosen. The form is shown only if Settings
    ''' succeeds, and the grid then holds the header plus one blank row from InsertNewRow.
    ''' </summary>
    Public Sub ShowMe(ByVal parant As Form, ByVal CompanyID As Integer)
        Me.Text = "Party Rate Slab"
        _COMPANY_ID = CompanyID
        TXT_ACCOUNT.Tag = 0

        If Settings() Then
            InsertNewRow(0)
            Me.Show(parant)
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Called from FormClosing and from the failure paths of the constructor and ShowMe. Exceptions
    ''' from disposing are swallowed, and the connection is closed in Finally so it runs even when
    ''' Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMNFNC = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub xrtaRateSlabs_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    Private Sub xrtaRateSlabs_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F9 closes and Ctrl+S saves by clicking the buttons, so the keys go through the same
        ' checks as the buttons.
        If (Not e.Control And Not e.Shift And Not e.Alt) And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick()
        If (e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.S) Then BTN_SAVE.PerformClick()
    End Sub

    ''' <summary>
    ''' Returns True only when the whole grid layout was applied without an exception.
    ''' </summary>
    Private Function Settings() As Boolean
        Settings = False
        Try
            With _fcol
                .srno = 0
                .sel = 1
                .fGrm = 2
                .tGram = 3
                .rate = 4
            End With

            With FLX
                ' A count of 1 leaves only the fixed header row, which clears all data rows.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 5
                .Cols.Fixed = 1
                .Cols(_fcol.srno).Caption = "Sr No"
                .Cols(_fcol.sel).Caption = "SEL"
                .Cols(_fcol.fGrm).Caption = "Unit From"
                .Cols(_fcol.tGram).Caption = "Unit Upto"
                .Cols(_fcol.rate).Caption = "Rate"

                .Cols(_fcol.srno).Width = 50
                .Cols(_fcol.sel).Width = 30
                .Cols(_fcol.fGrm).Width = 130
                .Cols(_fcol.tGram).Width = 130
                .Cols(_fcol.rate).Width = 111

                ' The three numeric columns are typed as Double so that SaveData can convert their
                ' cell values directly. SEL is typed as Boolean so that it shows a checkbox.
                .Cols(_fcol.fGrm).DataType = GetType(Double)
                .Cols(_fcol.tGram).DataType = GetType(Double)
                .Cols(_fcol.rate).DataType = GetType(Double)
                .Cols(_fcol.sel).DataType = GetType(Boolean)

                .Cols(_fcol.fGrm).Format = "0.000"
                .Cols(_fcol.tGram).Format = "0.000"
                .Cols(_fcol.rate).Format = "0.000"
           
            End With
            Settings = True
        Catch ex As Exception
            XtraMessageBox.Show("[Settings]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Settings = False
        End Try
    End Function


    ''' <summary>
    ''' The typed character is upper-cased and compared with Keys values, which match ASCII codes
    ''' here. For example, 'b' becomes 'B' (66), which falls in Keys.A (65) To Keys.Z (90). Letters
    ''' open the lister seeded with that letter, Space opens it with the current text, and Enter
    ''' opens it only while no party is chosen. Each of these cases then tabs away.
    ''' </summary>
    Private Sub TXT_ACCOUNT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_ACCOUNT.KeyPress
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case Keys.A To Keys.Z
                e.Handled = True
                Dim Dt As DataTable
                Dim FormLister As New acLister(_CONN)
                Dt = FormLister.xShow(Me.MdiParent, e.KeyChar, ACCOUNTTYPES.Customer, 0, _COMPANY_ID, True, 0, "")
                ' Nothing comes back when no party was picked. Otherwise the first returned row
                ' supplies the PARTY name and the P_ID stored in Tag.
                If Not IsNothing(Dt) Then
                    TXT_ACCOUNT.Text = Dt.Rows(0).Item("PARTY")
                    TXT_ACCOUNT.Tag = Dt.Rows(0).Item("P_ID")
                End If
                FormLister.Dispose()
                SendKeys.Send("{TAB}")

            Case Keys.Space
                e.Handled = True
                Dim Dt As DataTable
                Dim FormLister As New acLister(_CONN)
                Dt = FormLister.xShow(Me.MdiParent, TXT_ACCOUNT.Text, ACCOUNTTYPES.Customer, 0, _COMPANY_ID, True, 0, "")
                If Not IsNothing(Dt) Then
                    TXT_ACCOUNT.Text = Dt.Rows(0).Item("PARTY")
                    TXT_ACCOUNT.Tag = Dt.Rows(0).Item("P_ID")
                End If
                FormLister.Dispose()
                SendKeys.Send("{TAB}")

            Case Keys.Return
                If Val(TXT_ACCOUNT.Tag) = 0 Then
                    e.Handled = True
                    Dim Dt As DataTable
                    Dim FormLister As New acLister(_CONN)
                    Dt = FormLister.xShow(Me.MdiParent, TXT_ACCOUNT.Text, ACCOUNTTYPES.Customer, 0, _COMPANY_ID, True, 0, "")
                    If Not IsNothing(Dt) Then
                        TXT_ACCOUNT.Text = Dt.Rows(0).Item("PARTY")
                        TXT_ACCOUNT.Tag = Dt.Rows(0).Item("P_ID")
                    End If
                    FormLister.Dispose()
                End If
                SendKeys.Send("{TAB}")
            Case Else
        End Select

        ' Runs after every keypress, including keys that match no case. The slabs are reloaded
        ' from the database whenever a party is set, and the grid is cleared to its header
        ' otherwise.
        If (Val(TXT_ACCOUNT.Tag) > 0) Then
            LoadSlabs(TXT_ACCOUNT.Tag)
        Else
            FLX.Rows.Count = 1
        End If
    End Sub

    ''' <summary>
    ''' Moves the cursor along the row: from From to Upto when the value is 0 or more, and from Upto
    ''' to Rate. A positive rate moves to the next row's From column or, on the last row, asks
    ''' InsertNewRow for a new row.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        Select Case e.Col
            Case _fcol.fGrm
                If Val(FLX.GetDataDisplay(e.Row, e.Col)) >= 0 Then FLX.Col = _fcol.tGram

            Case _fcol.tGram
                If Val(FLX.GetDataDisplay(e.Row, e.Col)) >= 0 Then FLX.Col = _fcol.rate

            Case _fcol.rate
                If Val(FLX.GetDataDisplay(e.Row, e.Col)) > 0 Then
                    If e.Row <> FLX.Rows.Count - 1 Then
                        FLX.Row = e.Row + 1
                        FLX.Col = _fcol.fGrm
                    Else
                        InsertNewRow(e.Row)
                    End If

                End If

        End Select
    End Sub

    ''' <summary>
    ''' When data rows exist, a row is appended only if every row has a From of 0 or more and a
    ''' positive Upto and Rate; otherwise the method exits without a message. For example, a row of
    ''' 0.000 / 5.000 / 0.000 blocks it because its rate is 0. The new row gets a two-digit serial
    ''' (index 3 gives "03") and zero values. The row above it is ticked, which marks it for saving.
    ''' </summary>
    Private Sub InsertNewRow(ByVal iRow As Integer)
        Dim rIndex As Integer = 0
        Try
            With FLX
                If .Rows.Count > 1 Then
                    For i As Integer = 1 To .Rows.Count - 1
                        If Val(.GetDataDisplay(i, _fcol.fGrm)) < 0 Then Exit Sub
                        If Val(.GetDataDisplay(i, _fcol.tGram)) <= 0 Then Exit Sub
                        If Val(.GetDataDisplay(i, _fcol.rate)) <= 0 Then Exit Sub
                    Next

                    rIndex = .Rows.Add.Index
                    .Row = rIndex
                    .Col = _fcol.fGrm
                    .Item(rIndex, _fcol.srno) = rIndex.ToString("00")
                    .Item(rIndex, _fcol.fGrm) = 0
                    .Item(rIndex, _fcol.tGram) = 0
                    .Item(rIndex, _fcol.rate) = 0


                    .SetCellCheck(rIndex - 1, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                Else
                    rIndex = .Rows.Add.Index
                    .Row = rIndex
                    .Col = _fcol.fGrm

                    .Item(rIndex, _fcol.srno) = rIndex.ToString("00")
                    .Item(rIndex, _fcol.fGrm) = 0
                    .Item(rIndex, _fcol.tGram) = 0
                    .Item(rIndex, _fcol.rate) = 0

                    .SetCellCheck(rIndex, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                End If
                .Focus()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[InsertNewRow]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling edits in the SEL column keeps its ticks under the control of InsertNewRow and
    ''' LoadSlabs.
    ''' </summary>
    Private Sub FLX_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        If e.Col = _fcol.sel Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Insert appends a row under the same completeness rule as InsertNewRow. Ctrl+Delete removes
    ''' the current row after confirmation, with No as the default button.
    ''' </summary>
    Private Sub FLX_KeyDown(sender As Object, e As KeyEventArgs) Handles FLX.KeyDown
        If (Not e.Control And Not e.Shift And Not e.Alt) And e.KeyCode = Keys.Insert Then
            InsertNewRow(FLX.Row)
        End If

        If (e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Delete) Then
            If FLX.Row >= 1 Then
                If XtraMessageBox.Show("Are you sure you want to delete this row?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    ' Updates are suspended while the row is removed and the serials are
                    ' renumbered. A blank row is seeded again if only the header is left.
                    FLX.BeginUpdate()
                    FLX.Rows.Remove(FLX.Row)
                    SetSerial()
                    If FLX.Rows.Count = 1 Then
                        InsertNewRow(0)
                    End If
                    FLX.EndUpdate()
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Replaces the party's slabs for this company: one delete, then one insert per ticked row,
    ''' with each statement committed separately. Each insert takes its TrnasID from GetMaxNo. The
    ''' values are written in invariant culture, so the decimal separator is always '.' whatever the
    ''' locale. Returns True only if the delete and every insert succeeded. A failed insert jumps to
    ''' xExit with the result still False.
    ''' </summary>
    Private Function SaveData() As Boolean
        SaveData = False
        Dim AccountID As Integer = Val(TXT_ACCOUNT.Tag)

        Dim qrystr As String = "delete from slabs where (acid=" & AccountID & ") and (coid=" & _COMPANY_ID & "); commit;"
        Dim TrnasID As Integer = 0
        Dim fGram As Double = 0.0
        Dim tGram As Double = 0.0
        Dim Rate As Double = 0.0
        Try
            If _Services.ExecuteQuery(qrystr, True, _CONN) Then
                With FLX
                    For i As Integer = 1 To .Rows.Count - 1
                        If .GetCellCheck(i, _fcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            TrnasID = _Services.GetMaxNo("slabs", "TrnasID", "", _CONN)
                            fGram = Convert.ToDouble(.GetData(i, _fcol.fGrm))
                            tGram = Convert.ToDouble(.GetData(i, _fcol.tGram))
                            Rate = Convert.ToDouble(.GetData(i, _fcol.rate))

                            qrystr = "insert into slabs (TrnasID,acid,coid,fgram,tgram,rate) values (" & TrnasID & "," & AccountID & "," & _COMPANY_ID & "," & fGram.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & tGram.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Rate.ToString(System.Globalization.CultureInfo.InvariantCulture) & "); commit;"
                            If Not _Services.ExecuteQuery(qrystr, True, _CONN) Then
                                GoTo xExit
                            End If

                        End If
                    Next
                    SaveData = True
                End With
            End If
        Catch ex As Exception
           XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            SaveData = False
        End Try
xExit:
    End Function

    ''' <summary>
    ''' Saving needs a chosen party (Tag &gt; 0) and at least one ticked row. After a successful
    ''' save, answering Yes resets the form for the next party and returns focus to the account box.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If Val(TXT_ACCOUNT.Tag) > 0 Then
            If IsAnyItemSelected() Then
                If SaveData() Then
                    If XtraMessageBox.Show("Slabs have been added successfully", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                        TXT_ACCOUNT.Text = ""
                        TXT_ACCOUNT.Tag = 0
                        FLX.Rows.Count = 1
                        InsertNewRow(0)
                        TXT_ACCOUNT.Select()
                        TXT_ACCOUNT.Focus()
                    End If
                End If
            Else
                XtraMessageBox.Show("There is no item specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Else
            XtraMessageBox.Show("There is no party specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Scans the data rows and stops at the first ticked one.
    ''' </summary>
    Private Function IsAnyItemSelected() As Boolean
        IsAnyItemSelected = False
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, _fcol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        IsAnyItemSelected = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsAnyItemSelected]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            IsAnyItemSelected = False
        End Try

    End Function

    ''' <summary>
    ''' Sizes the grid to one row per stored slab plus the header, then fills each row ticked and
    ''' with values formatted to three decimals. For example, two records give Rows.Count 3 with
    ''' serials "01" and "02". An empty result leaves only the header and does not add a blank row.
    ''' </summary>
    Private Function LoadSlabs(ByVal acid As Integer) As Boolean
        LoadSlabs = False
        Dim qrystr As String = "select * from slabs where (acid=" & acid & ") and (coid=" & _COMPANY_ID & ");"
        Dim Dt As New DataTable
        Dim index As Integer = 0
        Try
            Dt = _Services.ExecuteQuery(qrystr, _CONN).Tables(0)
            With FLX
                .Rows.Count = Dt.Rows.Count + 1
                .BeginUpdate()
                If Dt.Rows.Count > 0 Then
                    For Each Row As DataRow In Dt.Rows
                        index += 1
                        .Item(index, _fcol.srno) = index.ToString("00")
                        .SetCellCheck(index, _fcol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                        .Item(index, _fcol.fGrm) = Val(Row.Item("fgram")).ToString("0.000")
                        .Item(index, _fcol.tGram) = Val(Row.Item("tgram")).ToString("0.000")
                        .Item(index, _fcol.rate) = Val(Row.Item("rate")).ToString("0.000")

                    Next
                End If
                .EndUpdate()

            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadSlabs]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            LoadSlabs = False
        Finally
            Dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Renumbers the data rows from 1 after a deletion. For example, deleting the second of three
    ''' rows turns "01", "03" into "01", "02".
    ''' </summary>
    Private Sub SetSerial()
        Dim SrNo As Integer = 0
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    SrNo += 1
                    .Item(i, _fcol.srno) = SrNo.ToString("00")
                Next
            End With
        Catch ex As Exception
       XtraMessageBox.Show("[SetSerial]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Delete clears the chosen party and empties the grid down to its header.
    ''' </summary>
    Private Sub TXT_ACCOUNT_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_ACCOUNT.KeyDown
        If e.KeyCode = Keys.Delete Then
            TXT_ACCOUNT.Text = ""
            TXT_ACCOUNT.Tag = 0
            FLX.Rows.Count = 1
        End If
    End Sub

    Private Sub TXT_ACCOUNT_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_ACCOUNT.EditValueChanged

    End Sub
End Class
