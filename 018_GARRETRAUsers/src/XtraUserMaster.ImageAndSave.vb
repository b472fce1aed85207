' Code for the user-master form covering checkbox edits in the permission grids, switching between
' the user tab and the permissions tab, picking or clearing a user photo, and the new/cancel/close
' cycle. The grid's focused "uid" drives LoadUserData when the focus changes, on cancel and on
' return from permissions. BtnNew and ClearCtrls put the form into an entry mode that
' BtnClose_Click recognises by its "Cancel [F9]" caption. In that mode the users grid is disabled,
' and RbUserType_SelectedIndexChanged reads this as "no selected user" (uid 0). PicUser.Tag and
' image_file together hold the chosen photo.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Partial Public Class XtraUserMaster
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Mirrors the checkbox onto the focused row of the menus grid as the strings "1" or "0" in
    ''' "remove". It uses the focused row, so it assumes the clicked checkbox belongs to that row.
    ''' </summary>
    Private Sub repo_menu_check_delete_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim repo As DevExpress.XtraEditors.CheckEdit
        repo = CType(sender, DevExpress.XtraEditors.CheckEdit)
        If repo.CheckState = CheckState.Checked Then
            GrdViewMenus.SetRowCellValue(GrdViewMenus.FocusedRowHandle, "remove", "1")
        Else
            GrdViewMenus.SetRowCellValue(GrdViewMenus.FocusedRowHandle, "remove", "0")
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the menu handler, writing "1"/"0" into the focused report row's "permit"
    ''' column.
    ''' </summary>
    Private Sub repo_winreport_check_edit_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim repo As DevExpress.XtraEditors.CheckEdit
        repo = CType(sender, DevExpress.XtraEditors.CheckEdit)
        If repo.CheckState = CheckState.Checked Then
            GrdViewWinReport.SetRowCellValue(GrdViewWinReport.FocusedRowHandle, "permit", "1")
        Else
            GrdViewWinReport.SetRowCellValue(GrdViewWinReport.FocusedRowHandle, "permit", "0")
        End If
    End Sub

    ''' <summary>
    ''' Same pattern again, for the "permit" column of the focused misc-items row.
    ''' </summary>
    Private Sub repo_miscitem_check_edit_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim repo As DevExpress.XtraEditors.CheckEdit
        repo = CType(sender, DevExpress.XtraEditors.CheckEdit)
        If repo.CheckState = CheckState.Checked Then
            GrdViewMiscItems.SetRowCellValue(GrdViewMiscItems.FocusedRowHandle, "permit", "1")
        Else
            GrdViewMiscItems.SetRowCellValue(GrdViewMiscItems.FocusedRowHandle, "permit", "0")
        End If
    End Sub

    Private Sub WinExpView_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles WinExpView.FocusedRowChanged
        ' The Object cell value is converted to Integer before the selected user's details are
        ' loaded.
        Dim uid As Integer = WinExpView.GetFocusedRowCellValue("uid")
        LoadUserData(uid)
    End Sub

    Private Sub HLinkUserPermision_Click(sender As System.Object, e As System.EventArgs) Handles HLinkUserPermision.Click
        ShowPermissions()
    End Sub

    Private Sub ShowPermissions()
        Dim uid As Integer = WinExpView.GetFocusedRowCellValue("uid")
        Try
            ' Switches only from the first tab. While permissions are shown, New, Delete and the
            ' users grid are disabled so the selected user cannot change underneath the permission
            ' grids.
            If TabCtrl.SelectedTabPageIndex = 0 Then
                TabCtrl.SelectedTabPageIndex = 1
                BtnNew.Enabled = False
                BtnDelete.Enabled = False
                GrdCtrlUsers.Enabled = False
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[ShowPermissions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub RbUserType_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles RbUserType.SelectedIndexChanged
        ' Only the third option (index 2) can enable the permissions link, and only for an
        ' operator.
        If RbUserType.SelectedIndex = 2 Then
            Dim uid As Integer = 0
            ' A disabled grid means the form is in new-user mode, so uid 0 is checked instead of
            ' the focused row.
            If GrdCtrlUsers.Enabled Then
                uid = WinExpView.GetFocusedRowCellValue("uid")
            Else
                uid = 0
            End If
            If usermanage.IsUserOperator(uid, mysqlConn) Then
                 ' Tag holds the stored user id, and ClearCtrls sets it to 0, so an unsaved user
                 ' never gets the link. If Tag is 0 here, the link keeps whatever state it had.
                 If TxtUserName.Tag > 0 Then HLinkUserPermision.Enabled = True
            Else
                HLinkUserPermision.Enabled = False
            End If
        Else
            HLinkUserPermision.Enabled = False
        End If
    End Sub

    Private Sub BrowseUserImage()
        Try
            Using opf As New OpenFileDialog
                opf.DefaultExt = "*.png"
                opf.Multiselect = False
                opf.Filter = "PNG (*.png)|*.png|JPEG (*.jpg)|*.jpg|Bitmap (*.bmp)|*.bmp"

                If opf.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Using fls As New IO.FileStream(opf.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                        ' The image is copied into a new Bitmap before the stream and the loaded
                        ' image are disposed, so PicUser keeps a usable picture that does not
                        ' depend on the open file. A file that is not a valid image throws, and
                        ' the error is reported by the Catch below.
                        Using img As Image = Image.FromStream(fls)
                            PicUser.Image = New Bitmap(img)
                        End Using
                        fls.Close()
                    End Using
                    ' The full path goes into image_file, while the Tag gets only the file name.
                    image_file = opf.FileName
                    PicUser.Tag = opf.SafeFileName
                    HLinkUserImgDel.Enabled = True
                End If
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[BrowseUserImage]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub HLinkUserImg_Click(sender As System.Object, e As System.EventArgs) Handles HLinkUserImg.Click
        BrowseUserImage()
    End Sub

    Private Sub HLinkUserImgDel_Click(sender As System.Object, e As System.EventArgs) Handles HLinkUserImgDel.Click
        RemoveUserImage()
    End Sub

    Private Sub RemoveUserImage()
        Try
            ' The Enabled check also guards calls made from outside the link. The question box
            ' defaults to No, so pressing Enter keeps the image.
            If HLinkUserImgDel.Enabled Then
                If XtraMessageBox.Show("Are you sure you want to remove the user image?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    PicUser.Tag = ""
                    image_file = ""
                    ' Passing an empty path to SetUserImage resets the picture box, the same way
                    ' ClearCtrls does.
                    SetUserImage("", PicUser)
                    HLinkUserImgDel.Enabled = False
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[RemoveUserImage]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub HLinkSave_Click(sender As System.Object, e As System.EventArgs) Handles HLinkSave.Click

    End Sub

    Private Function SaveUserData() As Boolean
        Dim success As Boolean = False
        Try
            If HLinkSave.Enabled Then

            End If

        Catch ex As Exception
            success = False
            XtraMessageBox.Show("[SaveUserData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return success
    End Function

    Private Sub BtnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNew.Click
        ClearCtrls()
        ' Only software-vendor users get the type options changed: the first option is disabled
        ' and the other two are enabled. For other users the options keep their current state.
        If usermanage.IsUserSoftwareVendor(current_user_id, mysqlConn) Then
            RbUserType.Properties.Items(0).Enabled = False
            RbUserType.Properties.Items(1).Enabled = True
            RbUserType.Properties.Items(2).Enabled = True
        End If
        GrdCtrlUsers.Enabled = False
        BtnNew.Enabled = False
        ' This caption is the mode flag that BtnClose_Click compares against, so the two strings
        ' must stay identical.
        BtnClose.Text = "Cancel [F9]"
    End Sub
    Private Sub ClearCtrls()
        SetUserImage("", PicUser)
        HLinkSave.Enabled = True
        HLinkUserPermision.Enabled = False
        HLinkUserImgDel.Enabled = False
        HLinkUserImg.Enabled = True
        BtnDelete.Enabled = False
        ' Selecting index 1 raises RbUserType_SelectedIndexChanged if the index changes, and that
        ' handler keeps the permissions link disabled.
        RbUserType.SelectedIndex = 1
        PicUser.Tag = ""
        ' Tag 0 marks "no stored user", which RbUserType_SelectedIndexChanged checks before
        ' enabling permissions.
        TxtUserName.Tag = 0
        TxtUserName.Text = ""
        TxtLogin.Text = ""
        TxtPassword.Text = ""
        TxtConfirm.Text = ""
        TxtUserName.Select()
        TxtUserName.SelectAll()
    End Sub
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        ' In cancel mode, the grid is re-enabled and the focused user is reloaded, which discards
        ' whatever was typed. Otherwise the form closes.
        If BtnClose.Text = "Cancel [F9]" Then
            BtnNew.Enabled = True
            TxtUserName.Tag = 0
            BtnClose.Text = "Close [F9]"
            GrdCtrlUsers.Enabled = True
            Dim uid As Integer = WinExpView.GetFocusedRowCellValue("uid")
            LoadUserData(uid)
        Else
            Me.Close()
        End If
    End Sub

    Private Sub HLinkBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HLinkBack.Click
        ShowHome()
    End Sub
    Private Sub ShowHome()
        Try
            If TabCtrl.SelectedTabPageIndex = 1 Then
                TabCtrl.SelectedTabPageIndex = 0
                Dim uid As Integer = WinExpView.GetFocusedRowCellValue("uid")
                ' The grid is enabled only when LoadUserData reports success for the focused uid.
                GrdCtrlUsers.Enabled = LoadUserData(uid)
                TxtUserName.Select()
                TxtUserName.SelectAll()
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[ShowHome]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub GrdViewMenus_ShowingEditor(ByVal sender As System.Object, ByVal e As CancelEventArgs) Handles GrdViewMenus.ShowingEditor
        ' Setting e.Cancel stops the cell editor from opening. For example, in a row whose "tag"
        ' is "NO", focusing "edit" is cancelled no matter what "permit" holds.
        If GrdViewMenus.GetRowCellValue(GrdViewMenus.FocusedRowHandle, "tag") = "NO" Then
            'Disable checkboxes
            If GrdViewMenus.FocusedColumn.FieldName = "addnew" Then
                e.Cancel = True
            End If
            If GrdViewMenus.FocusedColumn.FieldName = "edit" Then
                e.Cancel = True
            End If
            If GrdViewMenus.FocusedColumn.FieldName = "remove" Then
                e.Cancel = True
            End If
        Else
            ' For any other tag value, addnew/edit/remove can only be edited when "permit" is not
            ' "0". For example, with permit "0" the "remove" checkbox stays locked, and with
            ' permit "1" it opens.
            If GrdViewMenus.FocusedColumn.FieldName = "addnew" Then
                If GrdViewMenus.GetRowCellValue(GrdViewMenus.FocusedRowHandle, "permit") = "0" Then
                    e.Cancel = True
                End If
            End If
            If GrdViewMenus.FocusedColumn.FieldName = "edit" Then
                If GrdViewMenus.GetRowCellValue(GrdViewMenus.FocusedRowHandle, "permit") = "0" Then
                    e.Cancel = True
                End If
            End If
            If GrdViewMenus.FocusedColumn.FieldName = "remove" Then
                If GrdViewMenus.GetRowCellValue(GrdViewMenus.FocusedRowHandle, "permit") = "0" Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

End Class
