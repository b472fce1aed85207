' A Windows form that maintains rows of the sizemst table, each holding a size code, a group ID
' from subitemgrp and eight numeric columns. XShow loads the group list and then the size list.
' Picking a group refills the size list through SetSizeCombobox. Picking a size calls LoadSize,
' which fills the editors and switches the form into edit mode. cmbGrpName.Tag and cmbSize.Tag
' carry the selected group ID and row TrnasID between handlers, with 0 in cmbSize.Tag meaning a
' new row, and a single MySQL connection opened in the constructor is used by every query.
Imports GARRETRA.Common

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils

Public Class frmsize


    Private _Common As GARRETRA.Common.ControlBindings
    Private _Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened in New and passed to every adapter and _Services call; CloseMe and the FormClosed
    ''' handler close it after checking its state, so closing it twice does no harm.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Set True by LoadSize after a row is loaded and reset to False by ClearCtrls.
    ''' </summary>
    Private _EDITMODE As Boolean

    ''' <summary>
    ''' Each shortcut requires Shift to be up: F9 with no Ctrl clicks Close, Ctrl+S clicks Save and
    ''' Ctrl+D clicks Delete, so the shortcuts follow the same paths as the buttons.
    ''' </summary>
    Private Sub frmcolormst_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.F9 Then
            btnClose.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.KeyCode = Keys.S Then
            btnSave.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.KeyCode = Keys.D Then
            btnDelete.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' The connection is opened here, so a bad database name or an unreachable server raises from
    ''' the constructor before the form can be shown.
    ''' </summary>
    Sub New(ByVal databasename As String)
        InitializeComponent()
        _EDITMODE = False
        _Common = New GARRETRA.Common.ControlBindings
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()
    End Sub

    ''' <summary>
    ''' Both tags are set to 0 before loading, so the first size query runs with GPID=0 and the form
    ''' starts in new-row mode; LayoutControlItem6 stays hidden until LoadSize shows it.
    ''' </summary>
    Public Sub XShow(parant As Form)
        Me.Text = "Product Size Master"
        Me.LayoutControlItem6.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.LayoutControlGroup2.Text = "Size Master  [New Size]"
        cmbSize.Tag = 0
        cmbGrpName.Tag = 0
        LoadGroupName()
        SetSizeCombobox()
        Me.Show(parant)
    End Sub

    ''' <summary>
    ''' The caption doubles as the mode flag: it reads "Close [F9]" in new mode, while LoadSize
    ''' changes it to "Cancel [F9]", and in that case the button only clears the form back to new
    ''' mode.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        If btnClose.Text = "Close [F9]" Then
            CloseMe()
        Else
            ClearCtrls()
        End If
    End Sub

    ''' <summary>
    ''' Exceptions from disposing are caught and ignored, and the connection is closed in Finally so
    ''' that it is closed even when a Dispose call throws.
    ''' </summary>
    Private Sub CloseMe()
        Try

            _Common.Dispose()
            _Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)

        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Covers the Me.Close path taken after a save when the user answers No.
    ''' </summary>
    Private Sub frmsize_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Not IsNothing(_CONN) Then
            If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
        End If
    End Sub

    ''' <summary>
    ''' Lists only the sizes of the group whose ID is in cmbGrpName.Tag; for example, a Tag of 3
    ''' gives "where (GPID=3) order by SIZE;". Each item shows SIZE and carries TrnasID, which
    ''' cmbSize_SelectedIndexChanged passes to LoadSize.
    ''' </summary>
    Sub SetSizeCombobox()
        Dim dt As New DataTable
        Dim str As String = ""
        With cmbSize.Properties.Items
            Try
                str = "select * from sizemst " & _
                        "" & _
                        "where (GPID=" & cmbGrpName.Tag & ") order by SIZE;"
                Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(str, _CONN)
                    da.Fill(dt)
                End Using
                ' Old items are dropped before the rebuild, so switching groups never leaves sizes
                ' from the previous group.
                .Clear()
                .BeginUpdate()
                For Each dr As DataRow In dt.Rows
                    .Add(New ItemData2(dr.Item("SIZE"), dr.Item("TrnasID")))
                Next
                .EndUpdate()

                cmbSize.Properties.TextEditStyle = TextEditStyles.Standard
                cmbSize.Properties.HighlightedItemStyle = HighlightStyle.Skinned
                cmbSize.Properties.DropDownRows = 15
                cmbSize.EnterMoveNextControl = True

            Catch ex As Exception
                XtraMessageBox.Show("[SetSizeCombobox]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Val(cmbSize.Tag) selects the operation: 0 makes SaveMaster insert, and any other value
    ''' updates that TrnasID. On Yes the list is reloaded before clearing so that the new or renamed
    ''' size appears in it.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If validateEntries() = True Then
            If SaveMaster(Val(cmbSize.Tag)) = True Then
                Dim ret As DialogResult = XtraMessageBox.Show("Product Size has been saved. Do you have more entries?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If ret = DialogResult.Yes Then
                    SetSizeCombobox()
                    ClearCtrls()
                Else
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The duplicate check normalises the text the same way SaveMaster stores it: Mid$ takes the
    ''' first five characters before trimming, so "  medium" becomes "  med" and then "MED". The
    ''' check is limited to the current group and excludes the loaded row through
    ''' TrnasID&lt;&gt;cmbSize.Tag, so with a Tag of 0 every size in the group counts as a possible
    ''' duplicate.
    ''' </summary>
    Private Function validateEntries() As Boolean
        Dim bResult As Boolean = False
        Try
            If cmbSize.Text.Trim.Length = 0 Then
                XtraMessageBox.Show("Invalid Product Size.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmbSize.Focus()
            ElseIf _Services.EntryExist("sizemst", "SIZE='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Mid$(cmbSize.Text, 1, 5).ToUpper.Trim) & "' AND gpid=" & cmbGrpName.Tag & " and TrnasID<>" & cmbSize.Tag, _CONN, False) > 0 Then
                XtraMessageBox.Show("Product Size already exist with this group.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmbSize.Focus()
            Else
                bResult = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[validateEntries]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Resetting cmbSize.Tag to 0 makes the next save an insert. The group combo is left alone, so
    ''' new entries continue in the same group.
    ''' </summary>
    Private Sub ClearCtrls()
        Try
            _EDITMODE = False
            Me.LayoutControlGroup2.Text = "Size Master  [New Size]"
            cmbSize.Tag = 0
            cmbSize.Text = ""
            txtADD1.Text = 0
            txtLES1.Text = 0
            txtADD1P.Text = 0
            txtADD2P.Text = 0
            txtADD3P.Text = 0
            txtLES1P.Text = 0
            txtLES2P.Text = 0
            txtLES3P.Text = 0

            btnClose.Text = "Close [F9]"
            btnSave.Text = "Save [Ctrl+S]"
            Me.LayoutControlItem6.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            cmbSize.Focus()
        Catch ex As Exception
            XtraMessageBox.Show("[ClearCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub cmbSize_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbSize.KeyPress
    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 when the typed text matches no item or when the list has just been
    ''' cleared, and in that case nothing is loaded.
    ''' </summary>
    Private Sub cmbSize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSize.SelectedIndexChanged
        If cmbSize.SelectedIndex <> -1 Then
            Dim x As ItemData2 = DirectCast(cmbSize.Properties.Items.Item(cmbSize.SelectedIndex), ItemData2)
            LoadSize(x.Value)
        End If
    End Sub

    ''' <summary>
    ''' The default button is No. Afterwards the form returns to new mode and the list is reloaded,
    ''' so the deleted size disappears from the dropdown.
    ''' </summary>
    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If XtraMessageBox.Show("Are you sure you want to delete this size?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            DeleteSize(Val(cmbSize.Tag))
            ClearCtrls()
            SetSizeCombobox()
        End If
    End Sub

    ''' <summary>
    ''' Returns the result of ExecuteQuery, or False after showing the error when the delete throws.
    ''' </summary>
    Private Function DeleteSize(ByVal pID As Integer) As Boolean
        Dim bResult As Boolean = False
        Dim cmdStr As String = ""

        Try
            cmdStr = "Delete from sizemst where TrnasID=" & pID & ";"
            bResult = _Services.ExecuteQuery(cmdStr, True, _CONN)
        Catch ex As Exception
            bResult = False
            XtraMessageBox.Show("[DeleteSize]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Each item shows GPNAME and carries TrnasID, which cmbGrpName_SelectedIndexChanged copies
    ''' into cmbGrpName.Tag. The DataTable is disposed in Finally whether or not the fill succeeds.
    ''' </summary>
    Private Sub LoadGroupName()
        Dim dt As New DataTable
        Dim str As String = ""
        Try
            str = "select * from `subitemgrp` order by SUBGPNAME;"
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(str, _CONN)
                da.Fill(dt)
            End Using
            With cmbGrpName.Properties
                .BeginUpdate()
                .Items.Clear()
                For Each dr As DataRow In dt.Rows
                    cmbGrpName.Properties.Items.Add(New ItemData2(dr.Item("GPNAME"), dr.Item("TrnasID")))
                Next
                .EndUpdate()
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[LoadGroupName]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Asks EntryExist about SIZE equal to the raw combo text, with no truncation or uppercasing,
    ''' and returns 0 if the call throws.
    ''' </summary>
    Private Function GetSizeID() As Integer
        Dim iResult As Integer = 0
        Try
            iResult = _Services.EntryExist("sizemst", "SIZE", cmbSize.Text, _CONN, False)
        Catch ex As Exception
            iResult = 0
            XtraMessageBox.Show("[GetSizeID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return iResult
    End Function

    ''' <summary>
    ''' The LEFT JOIN still loads a size whose GPID matches no group, with IFNULL and SPACE(1)
    ''' giving a one-space GPNAME instead of DBNull. If several rows came back, the last row's
    ''' values would remain in the editors.
    ''' </summary>
    Private Function LoadSize(ByVal pID As Integer) As Boolean
        Dim bResult As Boolean = False
        Dim str As String = ""
        Dim dt As New DataTable
        Try
            str = "SELECT sizemst.*,IFNULL(subitemgrp.SUBGPNAME,SPACE(1)) AS GPNAME  FROM sizemst LEFT JOIN subitemgrp ON (subitemgrp.TrnasID=sizemst.GPID) WHERE sizemst.TrnasID=" & pID & ";"
            Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(str, _CONN)
                da.Fill(dt)
            End Using

            If dt.Rows.Count > 0 Then
                For Each dr As DataRow In dt.Rows
                    cmbSize.Tag = dr.Item("TrnasID")
                    cmbSize.Text = dr.Item("size")
                    cmbGrpName.Text = dr.Item("GPNAME")
                    txtADD1.Text = dr.Item("ADD1")
                    txtLES1.Text = dr.Item("LES1")
                    txtADD1P.Text = dr.Item("ADD1P")
                    txtADD2P.Text = dr.Item("ADD2P")
                    txtADD3P.Text = dr.Item("ADD3P")
                    txtLES1P.Text = dr.Item("LES1P")
                    txtLES2P.Text = dr.Item("LES2P")
                    txtLES3P.Text = dr.Item("LES3P")

                Next
                ' The edit-mode captions set here are what btnClose_Click tests to choose between
                ' cancelling and closing.
                Me.LayoutControlGroup2.Text = "Size Master  [Edit Size " & cmbSize.Text & "]"
                btnClose.Text = "Cancel [F9]"
                btnSave.Text = "Update [Ctrl+S]"
                Me.LayoutControlItem6.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                bResult = True
                _EDITMODE = True
            Else
                ' When no row is found the editors, captions and tags are left as they were.
                XtraMessageBox.Show("There is no data to load with this size.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            bResult = False
            XtraMessageBox.Show("[LoadSize]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' A pID of 0 inserts a row whose TrnasID comes from GetMaxNo; any other value updates the row
    ''' with that TrnasID. Numbers go through Val, which reads only a leading number, so "12.5abc"
    ''' is stored as 12.5 and blank or non-numeric text is stored as 0.
    ''' </summary>
    Private Function SaveMaster(ByVal pID As Integer) As Boolean
        Dim bResult As Boolean = False
        Dim cmdStr As String = ""

        Try
            If pID = 0 Then
                cmdStr = "INSERT INTO sizemst (TrnasID,SIZE,GPID,ADD1,LES1,ADD1P,ADD2P,ADD3P,LES1P,LES2P,LES3P) " & _
                        "VALUES (" & _
                        "" & _Services.GetMaxNo("sizemst", "TrnasID", "", _CONN) & "," & _
                        "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Mid$(cmbSize.Text, 1, 5).ToUpper.Trim) & "'," & _
                        Val(cmbGrpName.Tag) & "," & _
                        Val(txtADD1.Text) & "," & _
                        Val(txtLES1.Text) & "," & _
                        Val(txtADD1P.Text) & "," & _
                        Val(txtADD2P.Text) & "," & _
                        Val(txtADD3P.Text) & "," & _
                        Val(txtLES1P.Text) & "," & _
                        Val(txtLES2P.Text) & "," & _
                        Val(txtLES3P.Text) & _
                        ");"
            Else
                cmdStr = "UPDATE sizemst SET " & _
                        "SIZE='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Mid$(cmbSize.Text, 1, 5).ToUpper.Trim) & "'," & _
                        "GPID=" & Val(cmbGrpName.Tag) & "," & _
                        "ADD1=" & Val(txtADD1.Text) & "," & _
                        "LES1=" & Val(txtLES1.Text) & "," & _
                        "ADD1P=" & Val(txtADD1P.Text) & "," & _
                        "ADD2P=" & Val(txtADD2P.Text) & "," & _
                        "ADD3P=" & Val(txtADD3P.Text) & "," & _
                        "LES1P=" & Val(txtLES1P.Text) & "," & _
                        "LES2P=" & Val(txtLES2P.Text) & "," & _
                        "LES3P=" & Val(txtLES3P.Text) & _
                        " WHERE TrnasID=" & pID & ";"
            End If
            ' The caller shows its success prompt only when this returns True, so a failed
            ' statement leaves the form as it is after the error message.
            bResult = _Services.ExecuteQuery(cmdStr, True, _CONN)
        Catch ex As Exception
            bResult = False
            XtraMessageBox.Show("[SaveMaster]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Storing the ID in Tag matters because validateEntries and SaveMaster read the group from Tag
    ''' rather than from the text, and reloading the size list keeps the dropdown limited to that
    ''' group.
    ''' </summary>
    Private Sub cmbGrpName_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbGrpName.SelectedIndexChanged
        If cmbGrpName.SelectedIndex <> -1 Then
            Dim x As ItemData2 = DirectCast(cmbGrpName.Properties.Items.Item(cmbGrpName.SelectedIndex), ItemData2)
            cmbGrpName.Tag = x.Value
            SetSizeCombobox()
        End If
    End Sub

End Class
