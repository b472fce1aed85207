' A modal dialog that adds, renames or deletes one row in the stktype table. The caller runs xShow
' with a position, a connection, the record id, the current name, the service helper and a menu
' type. xShow sets the form up for new mode (id 0) or edit mode, then blocks in ShowDialog while
' the button handlers write through the Fetch service and set _STOCKTYPE. xShow then returns that
' value: the cleaned name after a save, "@" after a delete, or an empty string after Close. A
' module tag taken from keywords in the name is stored with the row.
Imports MySql.Data.MySqlClient

Public Class xtraStkType

    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Zero means a new record; after a successful insert it holds the new id, so a second Save in
    ''' the same session would take the update path.
    ''' </summary>
    Private _STKTYP_ID As Integer
    Private _STOCKTYPE As String
    ''' <summary>
    ''' Used only by the delete check, so that menus of the caller's own menu type do not block
    ''' deletion.
    ''' </summary>
    Private _MENUTYPE As Integer
    Private _SERVICES As RaldaDor.Services.Fetch

    Public Sub New()
        InitializeComponent()
        _STKTYP_ID = 0
        _MENUTYPE = 0
        _STOCKTYPE = ""
    End Sub

    Public Function xShow(ByVal parant As Form, ByVal pleft As Integer, ByVal ptop As Integer, mysqlconn As MySqlConnection,
                          ByVal stkid As Integer, stkType As String, GARRETRAService As RaldaDor.Services.Fetch, pMenuType As Integer) As String

        'INITIALISE VARIABLES WITH INP-PARAMETERS

        _STKTYP_ID = stkid
        _SERVICES = GARRETRAService
        _MENUTYPE = pMenuType

        'GLOBALS
        _CONN = mysqlconn

        'Set the position of this form
        Me.Left = pleft
        Me.Top = ptop

        txtStkTYype.Text = stkType

        If _STKTYP_ID > 0 Then
            Me.Text = "Edit Stock Type"
            btnSave.Text = "Update [Ctrl+S]"
            btnDelete.Visible = True
        Else
            Me.Text = "New Stock Type"
            btnSave.Text = "Save [Ctrl+S]"
            btnDelete.Visible = False
        End If

        ' Blocks until a handler closes the form; _STOCKTYPE is read only after that.
        Me.ShowDialog()

        Return _STOCKTYPE
    End Function

    Private Sub xtraStkType_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The form disposes itself once it closes, so an instance is meant for a single xShow
            ' call; any error here is ignored.
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub xtraStkType_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'F keys are pressed
        ' F9 - Closes the form

        If e.Control = False And e.Shift = False And e.Alt = False Then
            ' Goes through btnClose rather than closing directly, so the return value is cleared
            ' as it is for a click.
            If e.KeyCode = Keys.F9 Then btnClose.PerformClick()
        End If

        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.S Then btnSave.PerformClick()
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.D Then btnDelete.PerformClick()
        End If
    End Sub

    Private Function SaveStockType() As Boolean
        Dim IsSaved As Boolean = False
        Dim eSql As String = ""
        Dim _Module As String = ""

        Try

            ' The stored and returned name is cleaned first: backticks and slashes become
            ' underscores and single quotes are removed, so " Raw/Cotton's " becomes
            ' "Raw_Cottons".
            _STOCKTYPE = txtStkTYype.Text.Trim().Replace("`", "_").Replace("'", "").Replace("/", "_")

            'Get the corresponding Stock module
            _Module = GetStockModule(_STOCKTYPE)

            ' New records are checked for an exact duplicate name before the next id is taken from
            ' GetMaxNo.
            If _STKTYP_ID = 0 Then 'NEW MASTER

                'CHEK ALREADY STOCK TYPE IS EXIST
                If (_SERVICES.EntryExist("stktype", "stktypes='" & MySqlHelper.EscapeString(_STOCKTYPE) & "'", _CONN, False) > 0) Then
                    Dim Msg As String = "This stock type already exist."
                    DevExpress.XtraEditors.XtraMessageBox.Show(Msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Leaving here returns False, so btnSave_Click clears _STOCKTYPE and keeps the
                    ' dialog open.
                    Exit Function
                Else
                    'GET THE NEXT MAX NO.
                    Dim newId As Integer = _SERVICES.GetMaxNo("stktype", "TrnasID", "", _CONN)
                    eSql = "insert into stktype (TrnasID,stktypes,module) values (" & newId & ",'" & MySqlHelper.EscapeString(_STOCKTYPE) & "','" & _Module & "');"
                    IsSaved = _SERVICES.ExecuteQuery(eSql, True, _CONN)
                    ' The id is adopted only when the insert succeeded.
                    If IsSaved Then _STKTYP_ID = newId
                End If

            Else

                'CHEK ALREADY STOCK TYPE IS EXIST
                If (_SERVICES.EntryExist("stktype", "stktypes='" & MySqlHelper.EscapeString(_STOCKTYPE) & "' and TrnasID<>" & _STKTYP_ID, _CONN, False) > 0) Then
                    ' Reached only when a different row already has this name, because the check
                    ' excludes this row's own TrnasID; keeping the current name passes.
                    Dim Msg As String = "This stock type already exist."
                    DevExpress.XtraEditors.XtraMessageBox.Show(Msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                Else
                    'UPDATE
                    eSql = "update stktype set stktypes='" & MySqlHelper.EscapeString(_STOCKTYPE) & "',module='" & _Module & "' where (TrnasID=" & _STKTYP_ID & ");"
                    IsSaved = _SERVICES.ExecuteQuery(eSql, True, _CONN)
                End If

            End If

        Catch ex As Exception
            ' Any error is shown and reported as a failed save.
            IsSaved = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveStockType]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return IsSaved
    End Function

    Private Function GetStockModule(ByVal stocktype As String) As String
        Dim _Module As String = ""
        Try

            ' Checks run in order on the upper-cased name and the first match wins, so "Mill
            ' Finish" gives MILL, not FINISH. GRAY also maps to GREY and ROW to RAW; a name with
            ' no keyword gives an empty module.
            If stocktype.ToUpper.Contains("GREY") Then
                _Module = "GREY"
                ' Exit Try skips the remaining checks and goes straight to the Return.
                Exit Try
            End If

            If stocktype.ToUpper.Contains("GRAY") Then
                _Module = "GREY"
                Exit Try
            End If

            If stocktype.ToUpper.Contains("MILL") Then
                _Module = "MILL"
                Exit Try
            End If

            If stocktype.ToUpper.Contains("FINISH") Then
                _Module = "FINISH"
                Exit Try
            End If

            If stocktype.ToUpper.Contains("RAW") Then
                _Module = "RAW"
                Exit Try
            End If

            If stocktype.ToUpper.Contains("ROW") Then
                _Module = "RAW"
                Exit Try
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetStockModule]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return _Module
    End Function

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Cancelling sends back an empty string even if a save already succeeded earlier in the
        ' session.
        _STOCKTYPE = ""
        Me.Close()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' On failure the dialog stays open for correction, with the return value cleared.
        If SaveStockType() = False Then
            _STOCKTYPE = ""
            Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub txtStkTYype_EditValueChanged(sender As Object, e As EventArgs) Handles txtStkTYype.EditValueChanged
        ' Save stays disabled while the text is empty or only whitespace.
        btnSave.Enabled = (txtStkTYype.Text.Trim.Length > 0)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If DeleteStkType() = True Then
            'RETURN "@" ONLY WHEN SUCCESSFUL DELETED !!
            _STOCKTYPE = "@"
            Me.Close()
        End If
    End Sub


    Private Function DeleteStkType() As Boolean
        Dim IsDeleted As Boolean = False
        Dim eSql As String = ""
        Try

            'STOCK TYPE IS ALREADY CONNECTED WITH OTHER MENUS
            If _SERVICES.EntryExist("menumaster", "stktypes=" & _STKTYP_ID & " AND MenuType<>" & _MENUTYPE, _CONN, False) > 0 Then
                Dim Msg As String = "You can't delete this Stock Type." & vbNewLine & "This type already connected with other menus."
                DevExpress.XtraEditors.XtraMessageBox.Show(Msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Function
            End If

            'ARE YOU SURE TO DELETE THIS STOCK TYPE ??
            If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to delete this Stock Type?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The confirmation defaults to No (Button2); answering No leaves IsDeleted False,
                ' so the dialog stays open.
                eSql = "delete from stktype where (TrnasID=" & _STKTYP_ID & ");"
                IsDeleted = _SERVICES.ExecuteQuery(eSql, True, _CONN)
            End If

        Catch ex As Exception
            IsDeleted = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[DeleteStkType]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return IsDeleted
    End Function
End Class
