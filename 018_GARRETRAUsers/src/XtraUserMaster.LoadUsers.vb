' Opens a MySQL connection for the named database in the constructor. XShow then attaches the form
' to an MDI parent for the logged-in user and styles the WinExplorer user list. It fills the
' logged-in user's card, the list of users that user may see, and the editors for the focused
' user. The role of the current user decides which users are listed and which controls are
' enabled: software vendor, administrator, or any other user. Every query shares mysqlConn,
' usermanage, services and current_user_id, so New must succeed before XShow runs. CloseMe or
' FormClosing releases the helpers and disposes the connection.
Imports System.IO
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.WinExplorer
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core
Imports GARRETRA.Core.Helpers
Imports GARRETRA.Core.My.Resources
Imports GARRETRA.Forms

Partial Public Class XtraUserMaster
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds the image folder paths under the application directory and creates the helpers. It
    ''' then opens the one connection that all later queries reuse. If opening fails, the error is
    ''' shown and CloseMe disposes the form and the connection.
    ''' </summary>
    Public Sub New(databasename As String)
        ' Istruzione richiesta da Progettazione Windows Form
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        PicUser.Tag = ""
        ' The path ends with a backslash so SetUserImage can append the file name stored in uimage
        ' directly.
        user_img_path = My.Application.Info.DirectoryPath & "\images\users\"
        user_img_path_default = My.Application.Info.DirectoryPath & "\images\users\" & "default.png"
        usermanage = New UserManagement
        sascore = New Core.Users

        services = New RaldaDor.Services.Fetch(databasename)
        ' The connection stays open for the life of the form; only CloseMe or FormClosing disposes
        ' it.
        Try
            mysqlConn = New MySqlConnection(services.GetConnectionString)
            mysqlConn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' A userid of 0 means nobody is logged in, and the form is closed without being shown.
    ''' Otherwise the form is shown only when SetCtrls reports success.
    ''' </summary>
    Public Sub XShow(parent As Form, userid As Integer, parentmenustrip As MenuStrip)
        Me.Text = "User Account"
        Me.MdiParent = parent
        ' current_user_id drives every query and every role check in the methods below.
        current_user_id = userid
        If current_user_id = 0 Then
            XtraMessageBox.Show("There is no user logged in.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            CloseMe()
            Exit Sub
        End If

        menu_strip = parentmenustrip

        If SetCtrls() Then
            Me.Show()
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Drops the helper references and disposes the form. Because Finally runs even when Catch
    ''' exits, the connection is disposed whether or not Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            sascore = Nothing
            usermanage = Nothing
            services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
            Exit Sub
        Finally
            If Not IsNothing(mysqlConn) Then mysqlConn.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when no exception escapes the styling and the three loader calls.
    ''' ShowLoggedUserData and LoadExistedUsers catch their own errors, and the result of
    ''' LoadExistedUsers is not checked. Their failures therefore show a message but still leave ok
    ''' True.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim ok As Boolean = False
        Try
            Cursor = Cursors.WaitCursor
            TabCtrl.ShowHeaderFocus = DefaultBoolean.False
            ' With the tab headers hidden, the user cannot switch pages by clicking a header.
            TabCtrl.ShowTabHeader = DefaultBoolean.False
            ClearCtrls()

            'List Window
            WinExpView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default
            ' Titles use bold 10pt and descriptions regular 9.75pt in all four item states, so
            ' hovering or selecting an item never changes the text size.
            WinExpView.Appearance.ItemNormal.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
            WinExpView.Appearance.ItemHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
            WinExpView.Appearance.ItemPressed.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
            WinExpView.Appearance.ItemSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)

            WinExpView.Appearance.ItemDescriptionNormal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
            WinExpView.Appearance.ItemDescriptionHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
            WinExpView.Appearance.ItemDescriptionPressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
            WinExpView.Appearance.ItemDescriptionSelected.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)

            WinExpView.OptionsBehavior.Editable = False
            WinExpView.OptionsSelection.MultiSelect = False
            WinExpView.OptionsView.ShowCheckBoxes = False
            WinExpView.OptionsView.ImageLayoutMode = DevExpress.Utils.Drawing.ImageLayoutMode.Squeeze
            WinExpView.OptionsView.Style = DevExpress.XtraGrid.Views.WinExplorer.WinExplorerViewStyle.List
            WinExpView.OptionsViewStyles.Tiles.ImageSize = New System.Drawing.Size(42, 42)
            WinExpView.OptionsViewStyles.Tiles.ImageToTextIndent = 10
            WinExpView.OptionsViewStyles.Tiles.VerticalIndent = 8
            ' The tile width is computed once from the current grid width. For example, a
            ' 300-pixel grid gives 267-pixel items.
            WinExpView.OptionsViewStyles.Tiles.ItemWidth = GrdCtrlUsers.Width - 33
            WinExpView.OptionsViewStyles.Tiles.SelectionDrawMode = DevExpress.XtraGrid.Views.WinExplorer.SelectionDrawMode.DrawItem
            WinExpView.OptionsViewStyles.Tiles.ShowDescription = DevExpress.Utils.DefaultBoolean.True

            ' Items without an image get a placeholder glyph: a single letter on an ellipse, with
            ' randomized inverted colors.
            WinExpView.OptionsStubGlyphs.AllowStubGlyphs = DevExpress.Utils.DefaultBoolean.True
            WinExpView.OptionsStubGlyphs.ColorMode = DevExpress.Utils.Drawing.GlyphColorMode.InvertAllColors
            WinExpView.OptionsStubGlyphs.RandomizeColors = True
            WinExpView.OptionsStubGlyphs.LetterCount = DevExpress.Utils.Drawing.GlyphTextSymbolCount.[Single]
            WinExpView.OptionsStubGlyphs.Type = DevExpress.Utils.Drawing.GlyphBackgroundType.Ellipse
            WinExpView.OptionsStubGlyphs.Font = New System.Drawing.Font("Segoe UI Semilight", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
            WinExpView.OptionsStubGlyphs.VerticalAlignment = StringAlignment.Center
            WinExpView.OptionsStubGlyphs.HorizontalAlignment = StringAlignment.Center
            ' The logged user's card is filled first. The list comes next, and it also loads the
            ' focused user's details. The permission grid is set up last.
            ShowLoggedUserData()
            LoadExistedUsers()
            SetPermissionGridCtrls()

            ok = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
        Return ok
    End Function
    ''' <summary>
    ''' Picks the query by the current user's role. An administrator sees every user except those of
    ''' type garretra or administrators, plus their own row. A vendor sees every user except type
    ''' garretra, plus their own row. Anyone else sees only their own row. The own row gets uindex 0
    ''' and the other rows get their uid, so ordering by uindex puts the logged user first. For
    ''' example, an administrator with uid 7 sees their own row first, then the others in uid order.
    ''' </summary>
    Private Function LoadExistedUsers() As Boolean
        Dim ok As Boolean = False
        Dim sqlquery As String = ""
        Dim res As DataTable = New DataTable
        Try
            If usermanage.IsUserAdministrator(current_user_id, mysqlConn) Then
                sqlquery = "select * from (" &
                        "select uid,upper(uname) as uname,ulogname," &
                        "concat(utype,'\r\n',case when uloggedin='1' then concat('logged on ',upcname) else 'offline' end) as utype_disp," &
                        "utype,uimage,uid as uindex " &
                        "from defaultsas.usermster where (utype <>'garretra') and (utype<>'administrators') " &
                        "union all " &
                        "select uid,upper(uname) as uname,ulogname,concat(utype,'\r\n',case when uloggedin='1' then concat('logged on ',upcname) else 'offline' end) as utype_disp," &
                        "utype,uimage,0 as uindex from defaultsas.usermster where(uid = " & current_user_id & ")" &
                        ") users order by uindex;"
            ElseIf usermanage.IsUserSoftwareVendor(current_user_id, mysqlConn) Then
                sqlquery = "select * from (" &
                         "select uid,upper(uname) as uname,ulogname," &
                         "concat(utype,'\r\n',case when uloggedin='1' then concat('logged on ',upcname) else 'offline' end) as utype_disp," &
                         "utype,uimage,uid as uindex " &
                         "from defaultsas.usermster where (utype <>'garretra') " &
                         "union all " &
                         "select uid,upper(uname) as uname,ulogname,concat(utype,'\r\n',case when uloggedin='1' then concat('logged on ',upcname) else 'offline' end) as utype_disp," &
                         "utype,uimage,0 as uindex from defaultsas.usermster where(uid = " & current_user_id & ")" &
                         ") users order by uindex;"
            Else
                ' Plain users get only their own row, with no uindex column, so no ordering is
                ' needed.
                sqlquery = "select uid,upper(uname) as uname,ulogname," &
                    "concat(utype,'\r\n',case when uloggedin='1' then concat('Logged on ',upcname) else 'Offline' end) as utype_disp," &
                    "utype,uimage from defaultsas.usermster where (uid=" & current_user_id & ");"
            End If

            res = services.ExecuteQuery(sqlquery, mysqlConn).Tables(0)

            ' Clearing the columns and the DataSource before rebinding lets ForceInitialize
            ' regenerate the columns from the new table. The text and description columns must be
            ' assigned after that, because the columns exist only then.
            GrdCtrlUsers.BeginUpdate()
            WinExpView.Columns.Clear()
            GrdCtrlUsers.DataSource = Nothing
            GrdCtrlUsers.DataSource = res
            WinExpView.ClearSelection()
            GrdCtrlUsers.ForceInitialize()
            GrdCtrlUsers.EndUpdate()
            WinExpView.ColumnSet.TextColumn = WinExpView.Columns("uname")
            WinExpView.ColumnSet.DescriptionColumn = WinExpView.Columns("utype_disp")

            ' Focuses the logged user's row by uid. Their details are then loaded directly by id,
            ' whichever row received focus.
            Dim selectedindex = WinExpView.LocateByValue("uid", current_user_id)
            WinExpView.FocusedRowHandle = selectedindex 'got index from  view
            LoadUserData(current_user_id)
            ok = True
        Catch ex As Exception
            XtraMessageBox.Show("[LoadExistedUsers]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(res) Then res.Dispose()
        End Try
        Return ok
    End Function
    ''' <summary>
    ''' Releases the same helpers and connection as CloseMe when the user closes the form.
    ''' </summary>
    Private Sub XtraUserMaster_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        sascore = Nothing
        usermanage = Nothing
        services = Nothing
        If Not IsNothing(mysqlConn) Then mysqlConn.Dispose()
    End Sub

    ''' <summary>
    ''' Looks for the stored file name in the user image folder. A missing file, or an empty uimage
    ''' that leaves only the folder path, falls back to default.png and disables the delete link.
    ''' The link is toggled even when the target is PicLogedUser. The file is copied into a
    ''' MemoryStream so the image does not keep the file open. The MemoryStream is left open because
    ''' the image reads from its stream.
    ''' </summary>
    Private Sub SetUserImage(userimage As String, imagecontrol As PictureEdit)
        Dim path As String = user_img_path & userimage
        Try
            If Not IsNothing(imagecontrol) Then
                imagecontrol.Image = Nothing
                If Not File.Exists(path) Then
                    HLinkUserImgDel.Enabled = False
                    path = user_img_path_default
                Else
                    HLinkUserImgDel.Enabled = True
                End If
                Using fsa As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read)
                    Dim msa As New MemoryStream()
                    fsa.CopyTo(msa)
                    msa.Position = 0
                    imagecontrol.Image = Image.FromStream(msa)
                    fsa.Close()
                End Using
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetUserImage]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the logged-in user's name, type and picture. If no row matches the uid, the fields
    ''' keep their previous values.
    ''' </summary>
    Private Sub ShowLoggedUserData()
        Dim sqlquery As String = ""
        Dim dt As DataTable = New DataTable
        Try
            sqlquery = "select * from defaultsas.usermster where (uid=" & current_user_id & ");"
            dt = usermanage.GetData(sqlquery, mysqlConn)
            For Each row As DataRow In dt.Rows()
                TxtLoggedUser.Text = row("uname")
                TxtLoggedUserType.Text = row("utype")
                SetUserImage(row("uimage"), PicLogedUser)
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[ShowLoggedUserData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' New, Delete and the permission link are disabled first, then re-enabled according to the
    ''' current user's role. TxtUserName.Tag keeps the uid of the loaded user. The decrypted
    ''' password is copied into the confirm box so the two match on load.
    ''' </summary>
    Private Function LoadUserData(userid As Integer) As Boolean
        Dim ok As Boolean = False
        Dim sqlquery As String = ""
        Dim dt As DataTable = New DataTable
        Try
            BtnNew.Enabled = False
            HLinkUserPermision.Enabled = False
            BtnDelete.Enabled = False
            sqlquery = "select * from defaultsas.usermster where (uid=" & userid & ");"
            dt = usermanage.GetData(sqlquery, mysqlConn)
            For Each row As DataRow In dt.Rows()
                TxtUserName.Tag = row("uid")
                TxtUserName.Text = row("uname")
                TxtLogin.Text = row("ulogname")
                TxtPassword.Text = sascore.DecryptPassword(row("ulogpass").ToString)
                TxtConfirm.Text = TxtPassword.Text
                PicUser.Tag = row("uimage")
                SetUserImage(row("uimage"), PicUser)
                HLinkSave.Enabled = True
                HLinkUserImg.Enabled = True
                TxtUserName.Select()
                TxtUserName.SelectAll()
            Next
            ' The vendor check comes before the administrator check, so a user who passes both is
            ' treated as a vendor. A vendor viewing a vendor can pick only type index 0. Viewing
            ' anyone else, a vendor can pick indexes 1 and 2. The permission link is enabled only
            ' for users at index 2.
            If usermanage.IsUserSoftwareVendor(current_user_id, mysqlConn) Then
                BtnNew.Enabled = True
                BtnDelete.Enabled = True
                If usermanage.IsUserSoftwareVendor(userid, mysqlConn) Then
                    RbUserType.SelectedIndex = 0
                    RbUserType.Properties.Items(0).Enabled = True
                    RbUserType.Properties.Items(1).Enabled = False
                    RbUserType.Properties.Items(2).Enabled = False
                    HLinkUserPermision.Enabled = False
                ElseIf usermanage.IsUserAdministrator(userid, mysqlConn) Then
                    RbUserType.SelectedIndex = 1
                    RbUserType.Properties.Items(0).Enabled = False
                    RbUserType.Properties.Items(1).Enabled = True
                    RbUserType.Properties.Items(2).Enabled = True
                    HLinkUserPermision.Enabled = False
                Else
                    RbUserType.SelectedIndex = 2
                    RbUserType.Properties.Items(0).Enabled = False
                    RbUserType.Properties.Items(1).Enabled = True
                    RbUserType.Properties.Items(2).Enabled = True
                    HLinkUserPermision.Enabled = True
                End If
            ElseIf usermanage.IsUserAdministrator(current_user_id, mysqlConn) Then
                BtnNew.Enabled = True
                BtnDelete.Enabled = True
                If usermanage.IsUserAdministrator(userid, mysqlConn) Then
                    RbUserType.SelectedIndex = 1
                    RbUserType.Properties.Items(0).Enabled = False
                    RbUserType.Properties.Items(1).Enabled = True
                    RbUserType.Properties.Items(2).Enabled = True
                    HLinkUserPermision.Enabled = False
                Else
                    RbUserType.SelectedIndex = 2
                    RbUserType.Properties.Items(0).Enabled = False
                    RbUserType.Properties.Items(1).Enabled = True
                    RbUserType.Properties.Items(2).Enabled = True
                    HLinkUserPermision.Enabled = True
                End If
            Else
                ' Plain users can view their own record only as index 2. New, Delete and the
                ' permission link stay disabled for them.
                RbUserType.SelectedIndex = 2
                RbUserType.Properties.Items(0).Enabled = False
                RbUserType.Properties.Items(1).Enabled = False
                RbUserType.Properties.Items(2).Enabled = True
                HLinkUserPermision.Enabled = False
            End If
            ok = True

        Catch ex As Exception
            XtraMessageBox.Show("[LoadUserData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
        Return ok
    End Function
End Class
