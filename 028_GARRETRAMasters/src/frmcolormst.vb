' Maintains a colour master table in MySQL through a form with one combo box for the colour name
' and one rate box. All queries go through a single connection opened in the constructor. The
' combo's Tag holds the TrnasID of the colour being edited, with 0 meaning a new entry, and the
' close button's caption marks edit mode. Pressing Enter on a chosen colour loads it and switches
' the close button to Cancel. Save, Delete and Cancel each reset the fields and Tag afterwards. If
' colormst is empty, the form offers a one-off generation from the distinct colours in
' productionmst.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Public Class frmcolormst
    Dim _Common As GARRETRA.Common.ControlBindings
    Dim _Services As RaldaDor.Services.Fetch
    Dim _CONN As MySqlConnection
    ''' <summary>
    ''' F9 with no modifiers acts as Close or Cancel, depending on the button's current caption.
    ''' Ctrl+S saves and Ctrl+D deletes by raising the buttons' own click handlers, so the same
    ''' checks apply as for mouse clicks.
    ''' </summary>
    Private Sub frmcolormst_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.Control = False And e.Shift = False Then
            If e.KeyCode = Keys.F9 Then
                btnClose.PerformClick()
            End If
        End If
        'Control and S
        If e.Control = True And e.Shift = False Then
            If e.KeyCode = Keys.S Then
                btnSave.PerformClick()
            End If
        End If
        'Control and D
        If e.Control = True And e.Shift = False Then
            If e.KeyCode = Keys.D Then
                btnDelete.PerformClick()
            End If
        End If
    End Sub

    Public Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()

        _Common = New GARRETRA.Common.ControlBindings
        _Services = New RaldaDor.Services.Fetch(databasename)
        ' The connection is opened once here and passed to every query and helper call on this
        ' form, so it has to stay open while the form is in use.
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()
    End Sub
    ''' <summary>
    ''' The delete control starts hidden and appears only after LoadColor finds a record. The
    ''' generate control is shown only when colormst has no rows at all.
    ''' </summary>
    Sub XShow(ByVal parant As Form)
        Me.Text = "Colour Master"
        LAY_CTRL_DEL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        If IsColourMasterGenerated() = True Then
            LAYCTRL_GEN.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            SetColourCombobox()
        Else
            LAYCTRL_GEN.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        End If
        Me.Show(parant)
    End Sub
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' A caption of "Cancel [F9]" means a colour is loaded for editing. In that case the button
        ' leaves edit mode and clears the Tag instead of closing the form.
        If btnClose.Text.ToUpper = "CANCEL [F9]" Then
            btnClose.Text = "Close [F9]"
            cmbColour.Tag = 0
            cmbColour.Text = ""
            LAY_CTRL_DEL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            cmbColour.Focus()
        Else
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' The connection is closed in the Finally block, so it is closed even if disposing the helpers
    ''' throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Common.Dispose()
            _Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try

    End Sub

    Sub SetColourCombobox()
        Dim lcSQL As String = ""
        Dim dt As New DataTable

        With cmbColour.Properties.Items
            Try

                lcSQL = "select * from colormst order by color;"
                ' Fill leaves an already open connection open, so the shared connection remains
                ' usable afterwards.
                Using lcDa As New MySqlDataAdapter(lcSQL, _CONN)
                    lcDa.Fill(dt)
                End Using
                .BeginUpdate()
                .Clear()
                For Each row As DataRow In dt.Rows
                    ' Each item carries the colour text and its TrnasID, so SelectedIndexChanged
                    ' can recover the id of the chosen colour.
                    .Add(New ItemData2(row("color"), row("TrnasID")))
                Next
                .EndUpdate()
                Me.cmbColour.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
                Me.cmbColour.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
                Me.cmbColour.Properties.DropDownRows = 15
                Me.cmbColour.EnterMoveNextControl = True
            Catch ex As Exception
                MessageBox.Show("[SetSalesManCheckedComboList]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End With

    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Outside edit mode the Tag is cleared, so Save inserts even if a colour was picked from
        ' the list. For example, picking RED with id 5 and saving without pressing Enter gives Tag
        ' 0. The duplicate check then finds RED and the save stops there.
        If btnClose.Text.ToUpper <> "CANCEL [F9]" Then cmbColour.Tag = 0
        If validateEntries() Then
            Dim lcTransId As Integer = Val(cmbColour.Tag)
            Dim lcSql As String = ""
            If lcTransId = 0 Then
                ' A Tag of 0 means the entry is new, so the id for the inserted row comes from
                ' GetMaxNo on colormst.TrnasID.
                lcTransId = _Services.GetMaxNo("colormst", "TrnasID", "", _CONN)
                lcSql = "insert into colormst (TrnasID,color,colorno,rate) values (" + lcTransId.ToString + ",'" + MySqlHelper.EscapeString(cmbColour.Text.Trim) + "',' '," + CStr(Val(Me.txtColorRate.Text)) + "); commit;"
                If _Services.ExecuteQuery(lcSql, True, _CONN) Then
                    SetColourCombobox()
                    btnClose.Text = "Close [F9]"
                    cmbColour.Tag = 0
                    cmbColour.Text = ""
                    Me.txtColorRate.Text = 0
                    LAY_CTRL_DEL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                    cmbColour.Focus()
                End If
            Else
                ' Only the colour and rate of the loaded row are changed; its TrnasID stays the
                ' same.
                lcSql = "update colormst set color='" + MySqlHelper.EscapeString(cmbColour.Text.Trim) + "',rate=" + CStr(Val(Me.txtColorRate.Text)) + "  where (TrnasID=" + lcTransId.ToString + "); commit;"
                If _Services.ExecuteQuery(lcSql, True, _CONN) Then
                    SetColourCombobox()
                    btnClose.Text = "Close [F9]"
                    cmbColour.Tag = 0
                    cmbColour.Text = ""
                    Me.txtColorRate.Text = 0
                    LAY_CTRL_DEL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                    cmbColour.Focus()
                End If
            End If

        End If

    End Sub
    Private Function validateEntries() As Boolean
        Dim lcRetValue As Boolean = False
        Try

            ' Excluding the current Tag lets an edited colour keep its own name. Renaming id 5
            ' checks for other rows named the same but with TrnasID other than 5. A new entry has
            ' Tag 0, so every existing row is compared. The result is False both on a duplicate
            ' and on an exception.
            If _Services.EntryExist("colormst", "color='" & MySqlHelper.EscapeString(cmbColour.Text.Trim) & "' AND TrnasID<>" & Val(cmbColour.Tag), _CONN, False) > 0 Then
                XtraMessageBox.Show("Colour already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cmbColour.Focus()
            Else
                lcRetValue = True
            End If


        Catch ex As Exception
            XtraMessageBox.Show("[validateEntries]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Return lcRetValue
    End Function

    Private Sub cmbColour_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbColour.KeyPress
        ' Enter arrives as character code 13, which equals Keys.Enter, so this fires once the user
        ' confirms the typed or chosen colour.
        If Asc(e.KeyChar) = Keys.Enter Then
            LoadColor()
        End If
    End Sub

    Private Sub cmbColour_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbColour.SelectedIndexChanged
        ' An index of -1 means no list item is selected, for example while text is being typed, so
        ' the Tag is left as it is.
        If cmbColour.SelectedIndex < 0 Then Exit Sub
        Dim ItemData As ItemData2 = DirectCast(cmbColour.Properties.Items(cmbColour.SelectedIndex), ItemData2)
        cmbColour.Tag = ItemData.ID
    End Sub
    Private Sub LoadColor()
        Dim lcTID As Integer = Val(cmbColour.Tag)
        Dim lcSQL As String = ""
        Dim lcDT As New DataTable
        Try

            ' A Tag of 0 means no list item was chosen, so nothing is loaded. The Finally block
            ' still runs on this exit.
            If lcTID = 0 Then Exit Sub
            lcSQL = "select * from colormst where (TrnasID=" + lcTID.ToString + ");"
            lcDT = _Services.ExecuteQuery(lcSQL, _CONN).Tables(0)
            If lcDT.Rows.Count > 0 Then
                cmbColour.Text = lcDT.Rows(0)("color")
                ' The Tag is set again from the row so that Save and Delete use the id as stored.
                cmbColour.Tag = lcDT.Rows(0)("TrnasID")
                Me.txtColorRate.Text = lcDT.Rows(0)("rate")
                btnClose.Text = "Cancel [F9]"
                LAY_CTRL_DEL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                LAY_CTRL_DEL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[LoadColor]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            lcDT.Dispose()
        End Try

    End Sub

    Private Sub BTN_GEN_Click(sender As Object, e As EventArgs) Handles BTN_GEN.Click

        ' The generate control is hidden only when GenerateMaster reports success.
        If GenerateMaster() = True Then
            LAYCTRL_GEN.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            SetColourCombobox()
            XtraMessageBox.Show("Colour Master have been generated. ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub
    Private Function GenerateMaster() As Boolean
        Dim lcRetValue As Boolean = False

        Dim lcSQL As String = "select DISTINCT `productionmst`.`Colour` from `productionmst`;"

        Dim lcDT As New DataTable
        Dim id As Long = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            lcSQL = "select DISTINCT `productionmst`.`Colour` from `productionmst`;"
            lcDT = _Services.ExecuteQuery(lcSQL, _CONN).Tables(0)
            ' Every existing colour row is deleted before the rebuild. The distinct values were
            ' already read into lcDT before this point.
            lcSQL = "delete from colormst;commit;"
            If _Services.ExecuteQuery(lcSQL, True, _CONN) Then
                For Each row As DataRow In lcDT.Rows
                    id = _Services.GetMaxNo("colormst", "TrnasID", "", _CONN)
                    ' Each distinct raw Colour value gets its own new id and is stored trimmed and
                    ' upper-cased. Every row gets the rate currently in txtColorRate.
                    lcSQL = "insert into colormst (TrnasID,color,colorno,rate) values (" + id.ToString + ",'" + MySqlHelper.EscapeString(row("Colour").ToString.Trim.ToUpper) + "',' '," + CStr(Val(Me.txtColorRate.Text)) + "); commit;"
                    If _Services.ExecuteQuery(lcSQL, True, _CONN) Then

                        ' Production rows are matched on the raw, untrimmed value and then
                        ' rewritten to the normalised name and new colorid. For example, " red"
                        ' becomes RED, with colorid set to the id just inserted.
                        lcSQL = "update productionmst set Colour='" + MySqlHelper.EscapeString(row("Colour").ToString.Trim.ToUpper) + "',colorid=" + id.ToString + " where (Colour='" + MySqlHelper.EscapeString(row("Colour").ToString) + "');"
                        If _Services.ExecuteQuery(lcSQL, True, _CONN) = True Then
                            ' The loop stops at the first failed insert or update. If
                            ' productionmst has no rows, the loop never runs and False is returned
                            ' even though colormst has already been emptied.
                            lcRetValue = True
                        Else
                            lcRetValue = False
                            Exit For
                        End If
                    Else
                        lcRetValue = False
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            lcRetValue = False
            XtraMessageBox.Show("[GenerateMaster]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            lcDT.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return lcRetValue

    End Function
    Private Function IsColourMasterGenerated() As Boolean
        Dim lcRetValue As Boolean = False

        Dim lcSQL As String = "select * from colormst;"
        Try
            ' Any row in colormst counts as generated. A failed query counts as not generated and
            ' brings back the generate option.
            lcRetValue = _Services.ExecuteQuery(lcSQL, _CONN).Tables(0).Rows.Count > 0
        Catch ex As Exception
            lcRetValue = False
            XtraMessageBox.Show("[IsColourMasterGenerated]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return lcRetValue
    End Function

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        ' A colour whose id appears as colorid in productionmst is refused before the confirmation
        ' prompt. The prompt defaults to No.
        If IsColorSelectedInCaton() = False Then
            If XtraMessageBox.Show("Are you sure you want to delete this Colour?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The row is deleted by the loaded Tag, and the form is then reset in the same way
                ' as after a save.
                If _Services.ExecuteQuery("Delete from colormst where (TrnasID=" + CStr(Val(cmbColour.Tag)) + ")", True, _CONN) = True Then
                    XtraMessageBox.Show("Colour has been deleted successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    SetColourCombobox()
                    btnClose.Text = "Close [F9]"
                    cmbColour.Tag = 0
                    cmbColour.Text = ""
                    Me.txtColorRate.Text = 0
                    LAY_CTRL_DEL.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                    cmbColour.Focus()
                End If
            End If
        Else
            XtraMessageBox.Show("Can't delete this Colour. It's already referred in Cartons. ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Function IsColorSelectedInCaton() As Boolean
        Dim lcRetValue As Boolean = False
        Dim lcColor As Integer = Val(cmbColour.Tag)
        Try
            ' The result is the number of productionmst rows with this colorid, compared with
            ' zero. On an exception the message is shown and False is returned, so the delete
            ' prompt still follows.
            lcRetValue = _Services.EntryExist("productionmst", "colorid=" & lcColor, _CONN, False) > 0

        Catch ex As Exception
            XtraMessageBox.Show("[IsColorSelectedInCaton]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Return lcRetValue
    End Function

End Class
