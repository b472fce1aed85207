Imports GARRETRA.Common
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.CommonDialogs

Public Class uceWhatsAppSettings

    ''' <summary>
    ''' Built lazily by the instance getter and docked to fill its parent; the setter can replace it
    ''' or set it to Nothing, and then the next get builds a fresh control.
    ''' </summary>
    Shared _instance As uceWhatsAppSettings
    ''' <summary>
    ''' Assigned only when the instance getter builds a new control, and LoadExistedData calls
    ''' through it.
    ''' </summary>
    Shared Comn As comfunc
    ''' <summary>
    ''' Set by the host through the write-only MySqlConnection property; this control never opens or
    ''' closes it.
    ''' </summary>
    Dim MySqlConn As MySqlConnection

    Public WriteOnly Property MySqlConnection() As MySqlConnection
        Set(ByVal value As MySqlConnection)
            MySqlConn = value
        End Set
    End Property

    Public Shared Property instance() As uceWhatsAppSettings
        Get
            If _instance Is Nothing Then
                _instance = New uceWhatsAppSettings() With {
                    .Dock = DockStyle.Fill
                }
                Comn = New comfunc
            End If
            Return _instance
        End Get
        Set(ByVal value As uceWhatsAppSettings)
            _instance = value
        End Set
    End Property

    Private Sub ucEWBCounter_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Starting at mode 0 leaves the tabs matching the disabled state when no saved row exists;
        ' a stored mode loaded next replaces it.
        CmbWAppTypes.SelectedIndex = 0
        LoadExistedData()
    End Sub

    ''' <summary>
    ''' Mode 0 disables every tab and the message-format link. Any other mode enables only the tab
    ''' at the same position, so mode 2 enables TabPages(2) alone. The tab order must therefore
    ''' follow the combo order, and tab 0 is never enabled by any mode.
    ''' </summary>
    Private Sub SetSettingTabs(typeindex As Integer)
        Try
            With TabCtrl
                Select Case typeindex
                    Case 0 'disabled
                        HLinkMessageFormat.Enabled = False
                        For i = 0 To .TabPages.Count - 1
                            .TabPages(i).PageEnabled = False
                        Next
                    Case Else
                        HLinkMessageFormat.Enabled = True
                        For i = 0 To .TabPages.Count - 1
                            If i = typeindex Then
                                .TabPages(i).PageEnabled = True
                            Else
                                .TabPages(i).PageEnabled = False
                            End If
                        Next
                End Select
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetSettingTabs]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CmbWAppTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbWAppTypes.SelectedIndexChanged
        SetSettingTabs(CmbWAppTypes.SelectedIndex)
    End Sub

    Private Function SaveData() As Boolean
        Dim result As Boolean = False
        Dim qry As String = ""

        Try
            ' The update has no filter, so it changes every row. LoadExistedData inserts a row
            ' only when the table is empty, which keeps it at one row.
            qry = "update defaultsas.webservices set wapp=@wapp,wapp_token=@wapp_token,wapp_mobile=@wapp_mobile,wapp_dir=@wapp_dir,wapp_docdir=@wapp_docdir; commit;"
            Using cmd As New MySqlCommand(qry, MySqlConn)
                cmd.Parameters.AddWithValue("@wapp", CmbWAppTypes.SelectedIndex)
                ' Fields that belong to other modes are blanked (empty text, mobile 0). Switching
                ' from token mode to folder mode and saving therefore drops the stored token and
                ' mobile.
                Select Case CmbWAppTypes.SelectedIndex
                    Case 0 'no whatsapp
                        cmd.Parameters.AddWithValue("@wapp_token", "")
                        cmd.Parameters.AddWithValue("@wapp_mobile", 0)
                        cmd.Parameters.AddWithValue("@wapp_dir", "")
                        cmd.Parameters.AddWithValue("@wapp_docdir", "")
                    Case 1 '[token based]
                        cmd.Parameters.AddWithValue("@wapp_token", TxtToken.Text.Trim)
                        cmd.Parameters.AddWithValue("@wapp_mobile", TxtMobile.Text)
                        cmd.Parameters.AddWithValue("@wapp_dir", "")
                        cmd.Parameters.AddWithValue("@wapp_docdir", "")
                    Case 2 '[folder based third party app]
                        cmd.Parameters.AddWithValue("@wapp_token", "")
                        cmd.Parameters.AddWithValue("@wapp_mobile", 0)
                        cmd.Parameters.AddWithValue("@wapp_dir", BtnEdtKeyFolder.Text)
                        cmd.Parameters.AddWithValue("@wapp_docdir", BtnEdtDocFolder.Text)
                End Select
                cmd.ExecuteNonQuery()
            End Using
            ' Reached only when ExecuteNonQuery does not throw. Any exception shows its message
            ' and returns False, so the caller skips the success message and the reload.
            result = True
        Catch ex As Exception
            result = False
            XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return result
    End Function

    Private Sub BtnSaveData_Click(sender As Object, e As EventArgs) Handles BtnSaveSeting.Click
        ' Validation runs before the write, and the reload after it brings the controls back to
        ' the stored values.
        If ValidateEntry() = True Then
            If SaveData() = True Then
                XtraMessageBox.Show("WhatsApp settings saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                LoadExistedData()
            End If
        End If
    End Sub

    Private Sub LoadExistedData()
        Dim qry As String = ""
        Dim dt As New DataTable
        Try
            qry = "select wapp,wapp_token,wapp_mobile,wapp_dir,wapp_docdir from defaultsas.webservices;"
            dt = Comn.GetData(qry, MySqlConn, False)
            ' Only the first row is read, which matches the single row that the update and insert
            ' keep.
            If dt.Rows.Count > 0 Then
                ' The stored mode is used directly as the combo index. Assigning it raises
                ' SelectedIndexChanged, which enables the matching tab.
                CmbWAppTypes.SelectedIndex = dt.Rows(0)("wapp")
                TxtToken.Text = dt.Rows(0)("wapp_token").ToString.Trim
                TxtMobile.Text = dt.Rows(0)("wapp_mobile")
                BtnEdtKeyFolder.Text = dt.Rows(0)("wapp_dir")
                BtnEdtDocFolder.Text = dt.Rows(0)("wapp_docdir")
            Else
                ' This gives the unfiltered update in SaveData a row to change. The controls stay
                ' at mode 0 from the load handler.
                qry = "insert into defaultsas.webservices (wapp) values (0); commit;"
                Comn.ExecuteQry(qry, MySqlConn)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadExistedData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub

    Private Function ValidateEntry() As Boolean
        ' Stays False unless a branch passes all of its checks. Each failed check shows its own
        ' message, and Exit Function returns that False.
        Dim bln As Boolean = False

        Try
            Select Case CmbWAppTypes.SelectedIndex
                Case 1 'token based
                    If TxtToken.Text.Trim.Length = 0 Then
                        XtraMessageBox.Show("Invalid token.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Function
                    End If
                    ' Val reads only leading numeric characters, so empty text or "abc" gives 0
                    ' and is rejected, while "98x" gives 98 and passes.
                    If Val(TxtMobile.Text) = 0 Then
                        XtraMessageBox.Show("Mobile number not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Function
                    End If
                    bln = True
                Case 2 'folder based
                    ' Directory.Exists is also False for an empty path, so a folder that was never
                    ' chosen fails here.
                    If IO.Directory.Exists(BtnEdtKeyFolder.Text) = False Then
                        XtraMessageBox.Show("Invalid WhatsApp key folder.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Function
                    End If
                    If IO.Directory.Exists(BtnEdtDocFolder.Text) = False Then
                        XtraMessageBox.Show("Invalid WhatsApp document file folder.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Function
                    End If
                    bln = True
                ' Mode 0, or any other index, needs no input and always passes.
                Case Else
                    bln = True
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[ValidateEntry]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bln
    End Function

    Private Function ShowOpenFileDialog() As String
        ' Cancelling returns an empty string, and the callers then keep the field as it is.
        Dim result As String = ""
        Try
            Using folderDiag As New XtraFolderBrowserDialog
                ' Each of the two folder buttons opens a new dialog, and Using disposes it once a
                ' path is read.
                folderDiag.DialogStyle = FolderBrowserDialogStyle.Compact
                folderDiag.RootFolder = Environment.SpecialFolder.Desktop
                folderDiag.ShowNewFolderButton = True
                folderDiag.UseParentFormIcon = True
                folderDiag.Description = "Select folder for WhatsApp file store"
                If folderDiag.ShowDialog() = DialogResult.OK Then
                    result = folderDiag.SelectedPath
                End If
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[ShowOpenFileDialog]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return result
    End Function

    Private Sub BtnEdtKeyFolder_ButtonClick(sender As Object, e As Controls.ButtonPressedEventArgs) Handles BtnEdtKeyFolder.ButtonClick
        Dim selPath As String = ShowOpenFileDialog()
        ' An empty result means the dialog was cancelled, so the current path is kept.
        If selPath.Length > 0 Then BtnEdtKeyFolder.Text = selPath
    End Sub

    Private Sub BtnEdtDocFolder_ButtonClick(sender As Object, e As Controls.ButtonPressedEventArgs) Handles BtnEdtDocFolder.ButtonClick
        Dim selPath As String = ShowOpenFileDialog()
        If selPath.Length > 0 Then BtnEdtDocFolder.Text = selPath
    End Sub

    Private Sub HLinkMessageFormat_Click(sender As Object, e As EventArgs) Handles HLinkMessageFormat.Click
        ' The link is enabled by SetSettingTabs only when the mode is not 0. The window gets the
        ' same connection as this control.
        Dim frmWAppMsg As New XtraWAppMsgFormat(MySqlConn)
        frmWAppMsg.XShow()
    End Sub
End Class
