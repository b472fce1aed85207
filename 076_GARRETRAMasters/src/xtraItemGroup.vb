' Maintains the item/quality group master (table subitemgrp) in an editable grid, with a second
' tab that merges several groups into one. The constructor opens one MySQL connection, and every
' query in the form shares it until CloseMe closes it. XShow builds the grid and loads the rows;
' typing in the search box reloads the rows whose name starts with the typed text. After a group
' name or code cell is edited, the row is validated, saved at once and focus moves on, so rows are
' entered one after another. Each row's hidden saveflg column records whether that row last passed
' validation.
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Drawing
Imports GARRETRA.Common.SAConstants
Imports GARRETRA.Common.SAUtility


Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.Data.Filtering
Imports System.Data
Imports C1.Win.C1FlexGrid

Imports MySql.Data

Imports GARRETRA.Common
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Printer

Public Class xtraItemGroup

#Region "Private Declarations..."

  ''' <summary>
  ''' Column indexes of the main grid FLX, set in InitializeCtrls: serial number, group name, code,
  ''' hidden database ID and hidden saveflg (1 = valid, 0 = new or invalid).
  ''' </summary>
  Private Structure fcols
    Dim srno As Integer
    Dim groupname As Integer
    Dim grpCode As Integer
    Dim id As Integer
    Dim saveflg As Integer
  End Structure

  ''' <summary>
  ''' Column indexes used to read the merge grid's checkbox and ID cells.
  ''' </summary>
  Private Structure flxmCol
    Dim srno As Integer
    Dim sel As Integer
    Dim groupname As Integer
    Dim id As Integer
  End Structure
  
  Private _FlxCol As fcols
  Private _flxmCol As flxmCol

  ''' <summary>
  ''' Supplies the connection string, new IDs through GetMaxNo and query execution through
  ''' ExecuteQuery for the whole form.
  ''' </summary>
  Private _Services As RaldaDor.Services.Fetch
  Private _CONN As MySqlClient.MySqlConnection
  
#End Region

#Region "Constructor"

  Public Sub New(ByVal databasename As String)
    'This call is required by the Windows Form Designer
    InitializeComponent()

    ' The connection is opened once here and reused for every later query, so it must be open
    ' before InitializeCtrls loads any data.
    _Services = New RaldaDor.Services.Fetch(databasename)
    _CONN = New MySqlClient.MySqlConnection(_Services.GetConnectionString)

    Try
      _CONN.Open()
    Catch ex As Exception
      XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
      ' On failure the form disposes itself, and XShow then returns at once because IsDisposed is
      ' true.
      CloseMe()
    End Try

  End Sub

  Public Sub XShow(ByVal parant As System.Windows.Forms.Form)
    If Me.IsDisposed Then Exit Sub
    Me.Text = "Item/Quality Group"

    InitializeCtrls()

    Me.Show(parant)
    ' A blank row is added only when the grid has no data rows or its last row is saved; otherwise
    ' focus goes to the existing grid.
    If (FLX.Rows.Count = 1) OrElse Val(FLX.GetDataDisplay(FLX.Rows.Count - 1, _FlxCol.saveflg)) = 1 Then AddNew() Else FLX.Select() : FLX.Focus()
  End Sub

  Private Sub InitializeCtrls()
    Dim lngWidth As Integer = 0

    Try
      TAB_CTRL.TabPages(1).PageVisible = False
      BTN_DELETE.Enabled = False

      With _FlxCol
        .srno = 0
        .groupname = 1
        .grpCode = 2
        .id = 3
        .saveflg = 4
      End With
      lngWidth = 0

      With FLX
        ' One fixed header row, so data rows start at index 1 and each row's index doubles as its
        ' serial number.
        .Rows.Count = 1 : .Rows.Fixed = 1
        .Cols.Count = 5 : .Cols.Fixed = 1

        .Cols(_FlxCol.srno).Caption = "SrNo"
        .Cols(_FlxCol.groupname).Caption = "Group Name"
        .Cols(_FlxCol.grpCode).Caption = "Code"
        .Cols(_FlxCol.id).Caption = "ID"
        .Cols(_FlxCol.saveflg).Caption = "saveflg"

        .Cols(_FlxCol.srno).Width = 45
        .Cols(_FlxCol.grpCode).Width = 90
        .Cols(_FlxCol.id).Visible = False
        .Cols(_FlxCol.saveflg).Visible = False

        ' Adds up the widths of the visible columns other than the name. For example, 45 for SrNo
        ' plus 90 for Code gives 135; on a 600-pixel grid the name column becomes 600 - 135 - 20 =
        ' 445.
        For lngCnt As Integer = 0 To .Cols.Count - 1
          If .Cols(lngCnt).Visible Then
            If (lngCnt <> _FlxCol.groupname) Then lngWidth += .Cols(lngCnt).Width
          End If
        Next
        .Cols(_FlxCol.groupname).Width = FLX.Width - lngWidth - 20
      End With

      LoadItemGroups()

    Catch ex As Exception
      XtraMessageBox.Show("[InitializeCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  Private Sub CloseMe()
    Try
      ' Disposal runs inside Try with errors ignored, and the Finally block still closes the
      ' shared connection if it is not already closed.
      _Services = Nothing
      Me.Dispose(True)
      GC.SuppressFinalize(Me)
    Catch ex As Exception

    Finally
      If IsNothing(_CONN) = False Then
        If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
      End If
    End Try
  End Sub

#End Region

  Private Sub frmsSalesMan_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    CloseMe()
  End Sub

  Private Sub BTN_CLOSE_Click_1(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
    Me.Close()
  End Sub

  ''' <summary>
  ''' Both branches add the same blank row (ID 0, saveflg 0, serial such as "007" for row 7). A row
  ''' is added only when the grid is empty or its last row passed validation, so at most one unsaved
  ''' row sits at the bottom.
  ''' </summary>
  Private Sub AddNew()
    Dim lngRow As Integer = 0

    Try
      If (FLX.Rows.Count = 1) Then
        lngRow = FLX.Rows.Add.Index
        FLX.Item(lngRow, _FlxCol.srno) = lngRow.ToString("000")
        FLX.Item(lngRow, _FlxCol.id) = 0
        FLX.Item(lngRow, _FlxCol.saveflg) = 0     'New 
        FLX.Row = lngRow : FLX.Col = _FlxCol.groupname
        BTN_DELETE.Enabled = False

      ElseIf Val(FLX.GetDataDisplay(FLX.Rows.Count - 1, _FlxCol.saveflg)) = 1 Then
        lngRow = FLX.Rows.Add.Index
        FLX.Item(lngRow, _FlxCol.srno) = lngRow.ToString("000")
        FLX.Item(lngRow, _FlxCol.id) = 0
        FLX.Item(lngRow, _FlxCol.saveflg) = 0     'New 
        FLX.Row = lngRow : FLX.Col = _FlxCol.groupname
        BTN_DELETE.Enabled = False

      Else
        XtraMessageBox.Show("Cann't add new data. Previous data not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If
      FLX.Select() : FLX.Focus()

    Catch ex As Exception
      XtraMessageBox.Show("[AddNew]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try
  End Sub

  Private Sub FLX_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX.AfterEdit

    ' Editing the name only checks that it is not empty, then saves. On the last row the cursor
    ' moves to the code cell, so a new group gets its code before the next row is added.
    If (e.Col = _FlxCol.groupname) Then
      If ValidateData(e.Row, e.Col, False) Then

        If Save(e.Row) Then

          If (e.Row <> FLX.Rows.Count - 1) Then
            FLX.Row = e.Row + 1 : FLX.Col = _FlxCol.groupname

          Else
            FLX.Col = _FlxCol.grpCode
          End If
        End If
      End If

    ElseIf (e.Col = _FlxCol.grpCode) Then
      ' Editing the code re-checks the name as well as the code, including the duplicate check,
      ' before saving. A successful save on the last row adds a new blank row.
      If ValidateData(e.Row, _FlxCol.groupname, False) AndAlso ValidateData(e.Row, e.Col, True) Then

        If Save(e.Row) Then

          'Add new code. 
          If (e.Row <> FLX.Rows.Count - 1) Then
            FLX.Row = e.Row + 1 : FLX.Col = _FlxCol.groupname

          Else
            AddNew()
          End If
        End If
      End If

    End If

    FLX.Focus()
  End Sub

  Private Sub FLX_AfterRowColChange(sender As Object, e As RangeEventArgs) Handles FLX.AfterRowColChange
    If (e.NewRange.r1 > 0) Then
      ' Delete is enabled only for rows with a positive ID, meaning rows already stored in the
      ' table; the header row (0) is skipped.
      BTN_DELETE.Enabled = (Val(FLX.GetDataDisplay(e.NewRange.r1, _FlxCol.id)) > 0)
    End If
  End Sub

  ''' <summary>
  ''' Sets the row's saveflg to 1 when the cell is valid and to 0 otherwise, which is the flag Save
  ''' and AddNew rely on. An empty or blank cell fails straight away. With bCheckDuplicate it also
  ''' rejects text already present in the same column of another grid row, comparing trimmed
  ''' upper-case values.
  ''' </summary>
  Private Function ValidateData(ByVal iRow As Integer, ByVal iCol As Integer, ByVal bCheckDuplicate As Boolean) As Boolean
    Dim bRet As Boolean = False
    Dim oText As Object

    Try
      With FLX
        oText = .GetDataDisplay(iRow, iCol).Trim.ToUpper
        If oText.ToString.Length = 0 Then
          .Item(iRow, _FlxCol.saveflg) = 0
          XtraMessageBox.Show("Data not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Try
        Else

          '1 = Valid entry and 0 = Invalid entry
          .Item(iRow, _FlxCol.saveflg) = 1 : bRet = True
        End If

        If bCheckDuplicate Then
          For lngCnt As Integer = 1 To .Rows.Count - 1
            If lngCnt <> iRow Then
              If .GetDataDisplay(lngCnt, iCol).Trim.ToUpper = oText Then
                bRet = False
                .Item(iRow, _FlxCol.saveflg) = 0
                XtraMessageBox.Show("Data [" & oText.ToString & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit For
              End If
            End If
          Next
          ' The search hides groups by name, so the stored codes are checked too.
          If bRet Then
            ' Compares only the first five characters, the same length Save stores. TrnasID<>@id
            ' excludes the row's own stored record; a new row has ID 0, so any stored match
            ' rejects it. For example, "ab12xyz" is checked as "AB12X".
            Using cmd As New MySqlClient.MySqlCommand("select count(*) from subitemgrp where (GCODE=@code) and (TrnasID<>@id);", _CONN)
              cmd.Parameters.AddWithValue("@code", Mid(oText.ToString, 1, 5))
              cmd.Parameters.AddWithValue("@id", Val(.GetDataDisplay(iRow, _FlxCol.id)))
              If CInt(cmd.ExecuteScalar()) > 0 Then
                bRet = False
                .Item(iRow, _FlxCol.saveflg) = 0
                XtraMessageBox.Show("Data [" & oText.ToString & "] already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
              End If
            End Using
          End If
        End If
      End With

    Catch ex As Exception
      XtraMessageBox.Show("[ValidateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

    Return bRet
  End Function

  Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
    ' Saves the current grid row; the result is not used here because Save reports its own
    ' failures.
    If Save(FLX.Row) Then
    End If
  End Sub

  ''' <summary>
  ''' Writes one grid row only if its saveflg is 1. Names are stored trimmed and upper-cased, and
  ''' codes are also cut to 5 characters. A row with ID 0 is inserted under the ID returned by
  ''' GetMaxNo, and that ID is written back to the grid on success, so the next save of the row
  ''' becomes an update.
  ''' </summary>
  Private Function Save(ByVal iRow As Integer) As Boolean
    Dim bIsSave As Boolean = False
    Dim sSQL As String = ""
    Dim iID As Long = 0

    Try
      Me.Cursor = Cursors.WaitCursor

      With FLX
        If Val(.GetDataDisplay(iRow, _FlxCol.saveflg)) = 1 Then
          iID = Val(.GetDataDisplay(iRow, _FlxCol.id))
          If iID = 0 Then
            iID = _Services.GetMaxNo("subitemgrp", "TrnasID", "", _CONN)

            ' SUBGPNAME is always inserted as an empty string, and the statement ends with its own
            ' commit.
            sSQL = "insert into subitemgrp (TrnasID,GPNAME,SUBGPNAME,GCODE)" &
                              " values (" & iID & ",'" & MySqlClient.MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.groupname).Trim.ToUpper) & "','','" & MySqlClient.MySqlHelper.EscapeString(Mid(.GetDataDisplay(iRow, _FlxCol.grpCode).Trim.ToUpper, 1, 5)) & "'); commit;"

          Else
            sSQL = "update subitemgrp set GPNAME='" & MySqlClient.MySqlHelper.EscapeString(.GetDataDisplay(iRow, _FlxCol.groupname).Trim.ToUpper) &
                               "',GCODE='" & MySqlClient.MySqlHelper.EscapeString(Mid(.GetDataDisplay(iRow, _FlxCol.grpCode).Trim.ToUpper, 1, 5)) & "' where (TrnasID=" & iID & "); commit;"
          End If

          bIsSave = _Services.ExecuteQuery(sSQL, True, _CONN)
          If bIsSave Then .Item(iRow, _FlxCol.id) = iID
          Application.DoEvents()
        Else
          XtraMessageBox.Show("Some entries are not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
          FLX.Focus()
        End If
      End With

    Catch ex As Exception
      XtraMessageBox.Show("[Save]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Finally
      Me.Cursor = Cursors.Default
    End Try

    Return bIsSave
  End Function

  Private Sub BTN_DELETE_Click(sender As Object, e As EventArgs) Handles BTN_DELETE.Click
    ' After a successful delete the grid reloads every group, whatever text is in the search box.
    If (Delete(FLX.Row)) Then LoadItemGroups()
  End Sub

  Private Function Delete(ByVal iRow As Integer) As Boolean
    Dim bIsDelete As Boolean = False
    Dim sSQL As String = ""
    ' Rows with ID 0 have never been stored, so Delete returns False for them without asking or
    ' running any SQL.
    Dim iID As Integer = Val(FLX.GetDataDisplay(iRow, _FlxCol.id))

    Try
      'Delete if record saved
      If iID > 0 Then
        If MessageBox.Show("Are you sure you want to delete this Item/Quality Group?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
          sSQL = "delete from subitemgrp where (TrnasID=" & iID & "); commit;"
          bIsDelete = _Services.ExecuteQuery(sSQL, True, _CONN)
        End If
      End If

    Catch ex As Exception
      XtraMessageBox.Show("[Delete]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

    Return bIsDelete
  End Function

  Private Sub LoadItemGroups(Optional ByVal sSearchText As String = "")
    Dim dt As DataTable = New DataTable

    Dim lngCnt As Integer = 0

    Try
      Me.Cursor = Cursors.WaitCursor

      ' Loads groups whose name starts with the search text, ordered by name; an empty search text
      ' loads every group.
      dt = _Services.ExecuteQuery("select * from subitemgrp where (GPNAME like '" & MySqlClient.MySqlHelper.EscapeString(sSearchText) & "%') order by GPNAME;", _CONN).Tables(0)

      With FLX
        .BeginUpdate()
        ' One grid row per record plus the header, so rows left over from an earlier, longer
        ' result are dropped.
        .Rows.Count = dt.Rows.Count + 1

        If dt.Rows.Count > 0 Then
          For Each dr As DataRow In dt.Rows
            ' Loaded rows get saveflg 1 because stored data counts as valid, so AddNew and Save
            ' accept them.
            lngCnt += 1 : .Item(lngCnt, _FlxCol.srno) = lngCnt.ToString("000") : .Item(lngCnt, _FlxCol.groupname) = dr("GPNAME") : .Item(lngCnt, _FlxCol.grpCode) = dr("GCODE") : .Item(lngCnt, _FlxCol.id) = Val(dr("TrnasID")) : .Item(lngCnt, _FlxCol.saveflg) = 1
          Next
          ' A blank entry row follows the loaded groups, without taking focus from the search box.
          lngCnt += 1 : .Rows.Count = lngCnt + 1 : .Item(lngCnt, _FlxCol.srno) = lngCnt.ToString("000") : .Item(lngCnt, _FlxCol.id) = 0 : .Item(lngCnt, _FlxCol.saveflg) = 0
        Else
          ' With no matching records only the header is left, so AddNew adds an entry row. Focus
          ' is then returned to the search box, with the caret at the end, if the user was typing
          ' there.
          If (.Rows.Count <= 1) Then
            Dim bSearchFocused As Boolean = TXT_SEARCH.ContainsFocus
            AddNew()
            If bSearchFocused Then TXT_SEARCH.Focus() : TXT_SEARCH.SelectionStart = TXT_SEARCH.Text.Length : TXT_SEARCH.SelectionLength = 0
          End If
        End If
        .EndUpdate()
      End With

      ' The merge button state is recalculated after every reload.
      BTN_MERGE.Enabled = IsAnyItemSelected()

    Catch ex As Exception
      XtraMessageBox.Show("[LoadItemGroups]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    Finally
      If IsNothing(dt) = False Then dt.Dispose()
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  Private Sub frmsSalesMan_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    'F9
    If (e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9) Then BTN_CLOSE.PerformClick()

    'Ctrl + F
    If (e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F) Then TXT_SEARCH.Focus()

    ' Save and delete shortcuts apply only on the first tab; on any other tab Ctrl+M merges
    ' instead.
    If TAB_CTRL.SelectedTabPageIndex = 0 Then
      'Ctrl + S
      If (e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.S) Then BTN_SAVE.PerformClick()

      'Ctrl + Delete
      If (e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Delete) Then BTN_DELETE.PerformClick()

    Else

      'Ctrl + M
      If (e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.M) Then BTN_MERGE.PerformClick()

    End If


  End Sub

  Private Sub TXT_SEARCH_Enter(sender As Object, e As EventArgs) Handles TXT_SEARCH.Enter, TXT_SEARCH.Click
    TXT_SEARCH.SelectAll()
  End Sub

  ''' <summary>
  ''' Every change to the search text reloads the grid from the database.
  ''' </summary>
  Private Sub TXT_SEARCH_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_SEARCH.EditValueChanged
    LoadItemGroups(TXT_SEARCH.Text)
  End Sub

  Private Sub TXT_SEARCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SEARCH.KeyDown
    'Down key
    If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Down Then
      If FLX.Row < FLX.Rows.Count - 1 Then
        With FLX : .Row += 1 : e.Handled = True : End With
      End If

      'Up key
    ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Up Then
      If FLX.Row > 1 Then
        With FLX : .Row -= 1 : e.Handled = True : End With
      End If


    ElseIf e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then
      FLX.Focus()
    End If
  End Sub

#Region "Merge"

  ''' <summary>
  ''' True only when a merge target name has been typed and at least one row of the merge grid is
  ''' checked; these are the conditions for enabling Merge.
  ''' </summary>
  Private Function IsAnyItemSelected() As Boolean
    Dim bIsSel As Boolean = False

    Try
      With FLX_MER_GRD
        If TXT_TRANSP_NAME.Text.Trim.Length > 0 Then
          For iCnt As Integer = 1 To .Rows.Count - 1
            If .GetCellCheck(iCnt, _flxmCol.sel) = CheckEnum.Checked Then
              bIsSel = True : Exit For
            End If
          Next
        End If
      End With

    Catch ex As Exception
      XtraMessageBox.Show("[IsAnyItemSelected]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

    Return bIsSel
  End Function

  Private Sub FLX_MER_GRD_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX_MER_GRD.AfterEdit
    If e.Col = _flxmCol.sel Then
      BTN_MERGE.Enabled = IsAnyItemSelected()
    End If
  End Sub

  Private Sub TXT_BANK_NAME_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_TRANSP_NAME.EditValueChanged
    BTN_MERGE.Enabled = IsAnyItemSelected()
  End Sub

  Private Sub BTN_MERGE_Click(sender As Object, e As EventArgs) Handles BTN_MERGE.Click
    ' The confirmation defaults to No (Button2), unlike Delete, whose default is Yes. After a
    ' successful merge the name box is cleared, the main list is reloaded and the first tab is
    ' shown.
    If XtraMessageBox.Show("Are you sure you want to merge the selected Item Groups?", My.Application.Info.Title & " - Confirm Merge", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

      If MergeItemGroups() Then
        XtraMessageBox.Show("Item Groups have been merged successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        TXT_TRANSP_NAME.Text = "" : LoadItemGroups()
        TAB_CTRL.SelectedTabPageIndex = 0
      End If
    End If
  End Sub

  ''' <summary>
  ''' Renames the first checked group to the typed name and then deletes the other checked groups.
  ''' Both statements go in one ExecuteQuery call, and each ends with its own commit. For example,
  ''' with checked IDs 4, 9 and 12, group 4 is renamed and groups 9 and 12 are deleted.
  ''' </summary>
  Private Function MergeItemGroups() As Boolean
    Dim bRet As Boolean = False
    Dim sSQL As String = ""
    Dim iTransID = GetFirstSelectedTransporters()
    Dim sTransIDs = GetSelectedItemGroups()

    Try
      sSQL = "update subitemgrp set GPNAME='" & MySqlClient.MySqlHelper.EscapeString(TXT_TRANSP_NAME.Text.Trim.ToUpper) & "' where (TrnasID=" & iTransID & "); commit; "
      sSQL += "delete from subitemgrp where (TrnasID<>" & iTransID & ") and (TrnasID in (" & sTransIDs & ")); commit; "
      bRet = _Services.ExecuteQuery(sSQL, True, _CONN)

    Catch ex As Exception
      bRet = False
      XtraMessageBox.Show("[MergeItemGroups]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

    Return bRet
  End Function

  ''' <summary>
  ''' Returns the ID of the first checked merge row, which is the record kept by the merge, or 0 if
  ''' no row is checked.
  ''' </summary>
  Private Function GetFirstSelectedTransporters() As Integer
    Dim iID As Integer = 0

    Try
      With FLX_MER_GRD
        For iCnt As Integer = 1 To .Rows.Count - 1
          If .GetCellCheck(iCnt, _flxmCol.sel) = CheckEnum.Checked Then
            iID = Val(.GetDataDisplay(iCnt, _flxmCol.id)) : Exit For
          End If
        Next
      End With

    Catch ex As Exception
      XtraMessageBox.Show("[GetFirstSelectedTransporters]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

    Return iID
  End Function

  ''' <summary>
  ''' Builds a comma-separated list of the checked IDs, such as "4,9,12", for the IN clause of the
  ''' merge delete; the trailing comma is removed.
  ''' </summary>
  Private Function GetSelectedItemGroups() As String
    Dim sRet As String = ""

    Try
      With FLX_MER_GRD
        For iCnt As Integer = 1 To .Rows.Count - 1
          If .GetCellCheck(iCnt, _flxmCol.sel) = CheckEnum.Checked Then
            sRet += .GetDataDisplay(iCnt, _flxmCol.id) & ","
          End If
        Next

        'Remove last comma
        If sRet.Trim.Length > 0 Then
          sRet = Mid(sRet, 1, sRet.Length - 1)
        End If

      End With

    Catch ex As Exception
      XtraMessageBox.Show("[GetSelectedItemGroups]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Try

    Return sRet
  End Function

#End Region

End Class
