''' <summary>
''' A modal registration dialog that records the owner, organization, payroll flag and enabled
''' modules in the sysparam table, and reports back whether registration was saved. LoadMeNow lays
''' out the grid, fills it with one checkable row per conature record, and pre-fills the controls
''' from existing sysparam rows before showing the form. Activating wipes sysparam and writes every
''' value back, one insert per setting and per grid row. The grdcol column indexes are shared by
''' every grid routine, so InitializeGrd must run before any of them.
''' </summary>
Public Class ActivatePro
    ''' <summary>
    ''' Column indexes for the grid; all zero until InitializeGrd assigns them.
    ''' </summary>
    Private grdcol As grdcols
    ''' <summary>
    ''' Result handed back by LoadMeNow once the dialog closes.
    ''' </summary>
    Private KEY_VALIDATED As Boolean = False
    ''' <summary>
    ''' Exposed through CheckEductionalVersion; it is not reassigned anywhere in this class.
    ''' </summary>
    Private EDUCATIONAL_VERSION As Boolean = True
    Private EDIT_MODE As Boolean = False
    ''' <summary>
    ''' Decides what Cancel reports: True when opened from a menu, False otherwise.
    ''' </summary>
    Private MENU_CALL As Boolean = False
    ''' <summary>
    ''' Defaults to the literal set in LoadInfo and is replaced by a stored SOFT_DBVER value, then
    ''' written back unchanged on activation.
    ''' </summary>
    Private DB_VERSION As String = ""
    Private KEY_ARY() As String
    Private KEY_DT As String = ""
    Private KEY_DAYS As String = ""
    Private APP_MODE As String = "EDU"

    Public ReadOnly Property CheckEductionalVersion As Boolean
        Get
            Return EDUCATIONAL_VERSION
        End Get
    End Property
    ''' <summary>
    ''' The order of calls matters: the grid needs its columns before LoadCoNatures fills rows, and
    ''' LoadInfo finds rows by module name, so the natures must already be loaded. ShowDialog blocks
    ''' until the form closes, so the return value reflects what Activate or Cancel set.
    ''' </summary>
    Public Function LoadMeNow(Optional ByVal parent As Form = Nothing, Optional ByVal MenuCall As Boolean = False) As Boolean
        Me.Text = "Register Product"
        lbl_app.Text = My.Application.Info.Title
        MENU_CALL = MenuCall
        InitializeGrd()
        LoadCoNatures()
        txt_owner.Select()
        LoadInfo()
        If IsNothing(parent) Then
            Me.ShowDialog()
        Else
            Me.ShowDialog(parent)
        End If
        Return KEY_VALIDATED
    End Function

    ''' <summary>
    ''' Column 0 holds both the checkbox and the module name, column 1 the description, and the
    ''' hidden column 2 the record ID used to build parameter names on save.
    ''' </summary>
    Private Sub InitializeGrd()
        Try
            With grdcol
                .modul = 0
                .desc = 1
                .id = 2
            End With
            With flx
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 3
                .Cols.Fixed = 0

                .Item(0, grdcol.modul) = "Module"
                .Item(0, grdcol.desc) = "Description"
                .Item(0, grdcol.id) = "ID"

                .Cols(grdcol.modul).Width = 150
                .Cols(grdcol.desc).Width = 300
                .Cols(grdcol.id).Visible = False
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title + " [InitializeGrd]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Row 0 is the fixed header, so data rows start at 1. For example, 4 conature records set
    ''' Rows.Count to 5 and cnt runs 1 to 4. Each module cell starts unchecked; LoadInfo may check
    ''' it afterwards.
    ''' </summary>
    Private Sub LoadCoNatures()
        Using dt_tmp As New DataTable
            Dim SQL As String = "SELECT * FROM conature ORDER BY nature;"
            Dim cnt As Integer = 0
            Try
                Using sv As New Server("defaultsas")
                    Using da_tmp As New MySql.Data.MySqlClient.MySqlDataAdapter(SQL, sv.CreateConnection)
                        da_tmp.Fill(dt_tmp)
                    End Using
                    sv.CloseConnection()
                End Using

                With flx
                    .Rows.Count = dt_tmp.Rows.Count + 1

                    For Each row As DataRow In dt_tmp.Rows
                        cnt = cnt + 1
                        .SetCellCheck(cnt, grdcol.modul, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        .Item(cnt, grdcol.modul) = row("nature")
                        .Item(cnt, grdcol.desc) = row("descr")
                        ' The ID column value becomes the suffix of the SOFT_ parameter name when
                        ' saving.
                        .Item(cnt, grdcol.id) = row("TrnasID")
                    Next
                End With
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title + " [LoadCoNatures]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Clears the key array so a form reopened later does not keep it.
    ''' </summary>
    Private Sub ActivatePro_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        KEY_ARY = Nothing
    End Sub
    ''' <summary>
    ''' F9 acts as Cancel and F8 as Activate.
    ''' </summary>
    Private Sub ActivatePro_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F9 Then btn_cancel.PerformClick()
        If e.KeyCode = Keys.F8 Then btn_act.PerformClick()
    End Sub
    Private Sub ActivatePro_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        ' Closing through Cancel still counts as success when the dialog came from a menu.
        KEY_VALIDATED = MENU_CALL
        Me.Close()
    End Sub
    ''' <summary>
    ''' Highlights whichever of the two buttons has focus in red; the Leave handler restores black.
    ''' </summary>
    Private Sub btn_act_Enter(sender As Object, e As EventArgs) Handles btn_act.Enter, btn_cancel.Enter
        CType(sender, Button).ForeColor = Color.Red
    End Sub
    Private Sub btn_act_Leave(sender As Object, e As EventArgs) Handles btn_act.Leave, btn_cancel.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub
    ''' <summary>
    ''' Matches parameter names case-insensitively. Any error here is swallowed, leaving the
    ''' controls with whatever was filled before it occurred, and no message is shown.
    ''' </summary>
    Private Sub LoadInfo()
        Dim dt_tmp As New DataTable
        Dim SQL As String = "SELECT * FROM sysparam;"
        DB_VERSION = "1.2.0.1"
        Try
            Using sv As New Server("defaultsas")
                Using da_tmp As New MySql.Data.MySqlClient.MySqlDataAdapter(SQL, sv.CreateConnection)
                    da_tmp.Fill(dt_tmp)
                End Using
                sv.CloseConnection()
            End Using

            KEY_ARY = Nothing
            If dt_tmp.Rows.Count > 0 Then
                EDIT_MODE = True
                For Each row As DataRow In dt_tmp.Rows
                    If row("parname").ToString.ToUpper = "SOFT_OWNER" Then txt_owner.Text = row("parvalue")
                    If row("parname").ToString.ToUpper = "SOFT_ORG" Then txt_org.Text = row("parvalue")
                    ' The stored text "TRUE" or "FALSE" is converted to Boolean here;
                    ' btn_act_Click writes it back in the same form.
                    If row("parname").ToString.ToUpper = "SOFT_PAYROLL" Then chkbx_payroll.Checked = row("parvalue")
                    If row("parname").ToString.ToUpper = "SOFT_DBVER" Then DB_VERSION = row("parvalue")
                    ' The grid row is found by matching pardesc against the module names, and the
                    ' box is checked only when parvalue reads TRUE in any letter case.
                    If row("parname").ToString.ToUpper = "SOFT_1" Then flx.SetCellCheck(GetGrdRow(row("pardesc").ToString), grdcol.modul, (IIf(row("parvalue").ToString.ToUpper = "TRUE", C1.Win.C1FlexGrid.CheckEnum.Checked, C1.Win.C1FlexGrid.CheckEnum.Unchecked)))
                    If row("parname").ToString.ToUpper = "SOFT_2" Then flx.SetCellCheck(GetGrdRow(row("pardesc").ToString), grdcol.modul, (IIf(row("parvalue").ToString.ToUpper = "TRUE", C1.Win.C1FlexGrid.CheckEnum.Checked, C1.Win.C1FlexGrid.CheckEnum.Unchecked)))
                    If row("parname").ToString.ToUpper = "SOFT_3" Then flx.SetCellCheck(GetGrdRow(row("pardesc").ToString), grdcol.modul, (IIf(row("parvalue").ToString.ToUpper = "TRUE", C1.Win.C1FlexGrid.CheckEnum.Checked, C1.Win.C1FlexGrid.CheckEnum.Unchecked)))
                    If row("parname").ToString.ToUpper = "SOFT_4" Then flx.SetCellCheck(GetGrdRow(row("pardesc").ToString), grdcol.modul, (IIf(row("parvalue").ToString.ToUpper = "TRUE", C1.Win.C1FlexGrid.CheckEnum.Checked, C1.Win.C1FlexGrid.CheckEnum.Unchecked)))
                    If row("parname").ToString.ToUpper = "SOFT_5" Then flx.SetCellCheck(GetGrdRow(row("pardesc").ToString), grdcol.modul, (IIf(row("parvalue").ToString.ToUpper = "TRUE", C1.Win.C1FlexGrid.CheckEnum.Checked, C1.Win.C1FlexGrid.CheckEnum.Unchecked)))
                    If row("parname").ToString.ToUpper = "SOFT_5" Then flx.SetCellCheck(GetGrdRow(row("pardesc").ToString), grdcol.modul, (IIf(row("parvalue").ToString.ToUpper = "TRUE", C1.Win.C1FlexGrid.CheckEnum.Checked, C1.Win.C1FlexGrid.CheckEnum.Unchecked)))
                Next
            End If
        Catch ex As Exception
        Finally
            EDIT_MODE = False
        End Try
    End Sub
    ''' <summary>
    ''' Scans data rows from 1 and returns the first row whose module name matches, ignoring case,
    ''' or -1 when none matches or the scan fails. With rows "ACCT" and "PAY", GetGrdRow("pay")
    ''' gives 2.
    ''' </summary>
    Private Function GetGrdRow(ByVal pdesc As String) As Integer
        Dim ret_val As Integer = -1
        Try
            With flx
                For cnt As Integer = 1 To .Rows.Count - 1
                    If .GetDataDisplay(cnt, grdcol.modul).ToUpper = pdesc.ToUpper Then
                        ret_val = cnt
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            ret_val = -1
        End Try
        Return ret_val
    End Function
    ''' <summary>
    ''' The first Save call deletes every sysparam row; each later call inserts one setting. Each
    ''' step runs only if the one before it succeeded, so a failed delete writes nothing. The form
    ''' closes once the payroll flag is saved, but KEY_VALIDATED becomes True only if the DB version
    ''' was saved too.
    ''' </summary>
    Private Sub btn_act_Click(sender As Object, e As EventArgs) Handles btn_act.Click
        KEY_VALIDATED = False

        If Not IsModuleSelected() Then
            MessageBox.Show("Module not specified. You have to select atleast one, from the listed modules.", My.Application.Info.Title + " - Security Hub", MessageBoxButtons.OK, MessageBoxIcon.Information)
            flx.Focus()
            Exit Sub
        End If

        Try
            ' Input and buttons are disabled while saving to block a second click, and Finally
            ' re-enables them even after an error.
            Cursor = Cursors.WaitCursor
            gp_filters.Enabled = False
            btn_act.Enabled = False
            btn_cancel.Enabled = False
            If Save("", "", "", True) Then
                If Save("SOFT_OWNER", "REGISTRED OWNER", SetValue(txt_owner.Text)) Then
                    If Save("SOFT_ORG", "ORGANIZATION", SetValue(txt_org.Text)) Then
                        If Save("SOFT_PAYROLL", "ENABLE PAYROLL", chkbx_payroll.Checked.ToString.ToUpper) Then
                            If Save("SOFT_DBVER", "SOFTWARE DB VERSION", DB_VERSION) Then
                                With flx
                                    ' Writes one row per module, named "SOFT_" plus the hidden ID,
                                    ' with the upper-cased module name as description and TRUE or
                                    ' FALSE for the checkbox. The results of these inserts are not
                                    ' checked.
                                    For cnt As Integer = 1 To .Rows.Count - 1
                                        Save("SOFT_" & .GetDataDisplay(cnt, grdcol.id), .GetDataDisplay(cnt, grdcol.modul).ToUpper, IIf(.GetCellCheck(cnt, grdcol.modul) = C1.Win.C1FlexGrid.CheckEnum.Checked, "TRUE", "FALSE"))
                                    Next
                                End With

                                KEY_VALIDATED = True
                            End If
                            Me.Close()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        Finally
            gp_filters.Enabled = True
            btn_act.Enabled = True
            btn_cancel.Enabled = True
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when the command ran without an exception. Each call opens its own
    ''' connection, so when a later insert fails the table keeps the delete and any inserts already
    ''' done.
    ''' </summary>
    Private Function Save(ByVal paramname As String, ByVal paramdesc As String, ByVal paramvalue As String, Optional ByVal delete As Boolean = False) As Boolean
        Dim flag As Boolean = False
        Dim SQL As String = ""
        Try
            ' In delete mode the name, description and value arguments are ignored and the whole
            ' table is emptied.
            If delete Then
                SQL = "DELETE FROM sysparam;"
            Else
                SQL = "INSERT INTO sysparam (parname,pardesc,parvalue) VALUES " & _
                      "(@parname,@pardesc,@parvalue);"
            End If
            Using sv As New Server("defaultsas")
                Using cmd As New MySql.Data.MySqlClient.MySqlCommand
                    cmd.Connection = sv.CreateConnection
                    cmd.CommandText = SQL
                    If Not delete Then
                        cmd.Parameters.AddWithValue("@parname", paramname)
                        cmd.Parameters.AddWithValue("@pardesc", paramdesc)
                        cmd.Parameters.AddWithValue("@parvalue", paramvalue)
                    End If
                    cmd.ExecuteNonQuery()
                End Using
                sv.CloseConnection()
            End Using
            flag = True
        Catch ex As Exception
            flag = False
        End Try
        Return flag
    End Function
    ''' <summary>
    ''' Strips quote, backslash, percent, slash and backtick characters, then trims the spaces at
    ''' both ends. A failure inside the replacements yields an empty string.
    ''' </summary>
    Private Function SetValue(ByVal paramvalue As String)
        Dim ret_val As String = ""
        Try
            ret_val = paramvalue.Replace("'", "").Replace("\", "").Replace("%", "").Replace("/", "").Replace("`", "").Replace("'", "''")
        Catch ex As Exception
        End Try
        Return ret_val.Trim
    End Function
    ''' <summary>
    ''' True as soon as any data row has a checked module box; with no data rows, or on an error, it
    ''' returns False.
    ''' </summary>
    Private Function IsModuleSelected() As Boolean
        Dim flag As Boolean = False
        Try

            With flx
                For cnt As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(cnt, grdcol.modul) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        flag = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            flag = False
        End Try
        Return flag
    End Function
    Private Sub txt_pk_test_key_1_KeyDown(sender As Object, e As KeyEventArgs)
    End Sub

    Private Sub txt_pk_test_key_1_TextChanged(sender As Object, e As EventArgs)
        Dim ctrl As TextBox = CType(sender, Global.System.Windows.Forms.TextBox)
        Select Case ctrl.Name.ToUpper
            Case "txt_pk_test_key_7".ToUpper
                If ctrl.Text.Length = 2 Then SendKeys.SendWait("{TAB}")
            Case Else
                If ctrl.Text.Length = 4 Then SendKeys.SendWait("{TAB}")
        End Select
    End Sub
    ''' <summary>
    ''' Pressing Enter in the owner, organization or payroll fields moves focus on, as Tab does.
    ''' </summary>
    Private Sub txt_owner_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_owner.KeyPress, chkbx_payroll.KeyPress, txt_org.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' Only the module checkbox column can be edited. An edit started in another column is
    ''' cancelled and the cursor moves back to the module column.
    ''' </summary>
    Private Sub flx_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx.BeforeEdit
        If e.Col <> grdcol.modul Then
            e.Cancel = True
            flx.Col = grdcol.modul
        End If
    End Sub
    ''' <summary>
    ''' Puts the cursor on the checkbox column whenever the grid gains focus, so the keyboard
    ''' toggles modules right away.
    ''' </summary>
    Private Sub flx_Enter(sender As Object, e As EventArgs) Handles flx.Enter
        flx.Col = grdcol.modul
    End Sub

    ''' <summary>
    ''' Holds the grid's column positions so they are set in one place; InitializeGrd fills it.
    ''' </summary>
    Public Structure grdcols
        Public modul As Integer
        Public desc As Integer
        Public id As Integer
    End Structure
End Class
