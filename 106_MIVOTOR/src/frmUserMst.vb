' Maintains application users in UserMst and their per-menu rights in UserDet, driven by the base
' form's Add, Edit, Delete, Spec, Save and Cancel events. Load opens oMainCursor over all users in
' name order; each displayed row fills the fields and rebuilds oTreeView from the menu bar,
' ticking rights found in UserDet for oUser.Cargo. Madd is the shared mode flag (0 browsing, 1
' adding, 2 editing) that Save and the validators branch on. Save writes the UserMst row, then
' deletes and rewrites every UserDet row from the ticked tree nodes inside one transaction.
#Region " Imports "

Imports System.Data.SqlClient

#End Region
Public Class frmUserMst

    ''' <summary>
    ''' Enters add mode; oUser.Cargo is reset to 0 before GetMenuList, so the rights tree is read
    ''' for UserId 0 instead of keeping the ticks of the user shown before.
    ''' </summary>
    Private Sub frmUserMst_Click_Add() Handles MyBase.Click_Add
        Madd = 1
        ShowEditButtons()
        EnableMain(Me)
        oTreeView.Enabled = True
        ClearMain(Me)
        oUser.Cargo = 0
        GetMenuList()
        oUser.Focus()
    End Sub

    ''' <summary>
    ''' Leaves add or edit mode without saving, locks the fields and tree, and calls RecordSet, as
    ''' Load, Delete and Spec also do after positioning oMainCursor.
    ''' </summary>
    Private Sub frmUserMst_Click_Cancel() Handles MyBase.Click_Cancel
        Madd = 0
        ShowMainButtons()
        DisableMain(Me)
        oTreeView.Enabled = False
        RecordSet()
    End Sub

    ''' <summary>
    ''' Removes the rights rows through DelData first and then the master row, both keyed by
    ''' oUser.Cargo, and afterwards shows the last user in name order.
    ''' </summary>
    Private Sub frmUserMst_Click_Delete() Handles MyBase.Click_Delete
        DelData()
        Dim strSql As String
        strSql = " Delete From USerMst Where UserID = " & V2C(oUser.Cargo)
        DatabaseExecute(odDatabase, strSql)
        oMainCursor.Refresh()
        oMainCursor.MoveLast()
        RecordSet()
    End Sub

    ''' <summary>
    ''' Edit mode keeps the displayed values and oUser.Cargo, so Save targets the existing row and
    ''' oUser_Validating compares duplicates against oMainCursor's UserId.
    ''' </summary>
    Private Sub frmUserMst_Click_Edit() Handles MyBase.Click_Edit
        Madd = 2
        ShowEditButtons()
        EnableMain(Me)
        oTreeView.Enabled = True
        oUser.Focus()
    End Sub

    ''' <summary>
    ''' Clears every rights row of the user in oUser.Cargo; Save calls it before rewriting rights,
    ''' so a save replaces the whole set rather than merging into it.
    ''' </summary>
    Public Sub DelData()
        Dim strSql As String
        strSql = " Delete From UserDet Where UserId = " & V2C(oUser.Cargo)
        DatabaseExecute(odDatabase, strSql)
    End Sub

    Private Sub frmUserMst_Click_Save() Handles MyBase.Click_Save
        If Madd = 1 Then
            ' A new user's id is taken before BeginTransaction, and SaveNode later stores it as
            ' UserId in each rights row.
            oUser.Cargo = GetnewId()
        End If
        Try
            odDatabase.BeginTransaction()
            ' When editing, the old rights are deleted after BeginTransaction, between it and the
            ' commit or rollback.
            If Madd <> 1 Then
                DelData()
            End If

            Dim ostmt As New SqlStatement
            ostmt.AddField("USerId", oUser.Cargo, 0, UpdtType.NONE, "")
            ostmt.AddField("USerName", oUser.Value, 0, UpdtType.NONE, "")
            ostmt.AddField("UserCode", oUserCode.Value, 0, UpdtType.NONE, "")
            ostmt.AddField("GroupID", oGroup.Cargo, 0, UpdtType.NONE, "")
            ostmt.AddField("Password", oPassword.Value, 0, UpdtType.NONE, "")
            ostmt.AddField("Remarks", oRemarks.Value, 0, UpdtType.NONE, "")
            ostmt.AddField("Designation", oDesignation.Value, 0, UpdtType.NONE, "")

            ' Madd = 1 is passed as the first argument, so a new user and an edited one are
            ' prepared differently; the Where clause picks the row by oUser.Cargo.
            ostmt.PrepareStatment(Madd = 1, "UserMst", " Where USerId = " & V2C(oUser.Cargo))
            ostmt.Execute(odDatabase)
            ' Rights are written after the master row and before the commit, in the same try
            ' block, so an error in any SaveNode reaches the rollback below.
            Call SaveUserRights()

            odDatabase.CommitTransaction()

            ' After a new user, Yes starts another add straight away; every other path moves to
            ' the last row in name order, which is not necessarily the user just saved.
            oMainCursor.Refresh()
            If Madd = 1 Then
                If MsgBox("User Saved Successfully...." & vbCrLf & " Proceed With New Entry... ? ", MessageBoxButtons.YesNo, "GARRETRA", MessageBoxIcon.Information) = MsgBoxResult.Yes Then
                    frmUserMst_Click_Add()
                Else
                    oMainCursor.MoveLast()
                    frmUserMst_Click_Cancel()
                End If
            Else
                MsgBox("Users Details Updated Successfully", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
                oMainCursor.Refresh()
                oMainCursor.MoveLast()
                frmUserMst_Click_Cancel()
            End If
        Catch ex As Exception
            ' Any exception rolls back and leaves the form in its current mode with the entered
            ' values, so the user can correct them and press OK again.
            odDatabase.RolbackTransaction()
            MsgBox(ex.Message, MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the depth-first walk from each top node, one per menu bar item.
    ''' </summary>
    Public Sub SaveUserRights()
        Dim i As Integer
        For i = 0 To oTreeView.Nodes.Count - 1
            GetTreeNode(oTreeView.Nodes(i))
        Next
    End Sub


    ''' <summary>
    ''' Recursive walk: every child whose text is a rights word and is ticked is saved with its
    ''' parent menu node, and the walk then descends into that child whatever it is.
    ''' GetTransSubMenuList only creates ADD, EDIT, DELETE, VIEW and PRINT nodes, so the EXPORT and
    ''' CONFIG branches match only if nodes with those texts exist. Example: a menu node with ADD
    ''' and VIEW ticked produces two SaveNode calls with the same parent.
    ''' </summary>
    Public Sub GetTreeNode(ByVal oTreeNode As TreeNode)
        Dim I As Integer
        For I = 0 To oTreeNode.Nodes.Count - 1
            If oTreeNode.Nodes(I).Text = "ADD" And oTreeNode.Nodes(I).Checked = True Then
                SaveNode(oTreeNode.Nodes(I), RIGHTSCODE.ADD)
            End If
            If oTreeNode.Nodes(I).Text = "EDIT" And oTreeNode.Nodes(I).Checked = True Then
                SaveNode(oTreeNode.Nodes(I), RIGHTSCODE.EDIT)
            End If
            If oTreeNode.Nodes(I).Text = "DELETE" And oTreeNode.Nodes(I).Checked = True Then
                SaveNode(oTreeNode.Nodes(I), RIGHTSCODE.DELETE)
            End If
            If oTreeNode.Nodes(I).Text = "PRINT" And oTreeNode.Nodes(I).Checked = True Then
                SaveNode(oTreeNode.Nodes(I), RIGHTSCODE.PRINT)
            End If
            If oTreeNode.Nodes(I).Text = "VIEW" And oTreeNode.Nodes(I).Checked = True Then
                SaveNode(oTreeNode.Nodes(I), RIGHTSCODE.VIEW)
            End If
            If oTreeNode.Nodes(I).Text = "EXPORT" And oTreeNode.Nodes(I).Checked = True Then
                SaveNode(oTreeNode.Nodes(I), RIGHTSCODE.EXPORT)
            End If
            If oTreeNode.Nodes(I).Text = "CONFIG" And oTreeNode.Nodes(I).Checked = True Then
                SaveNode(oTreeNode.Nodes(I), RIGHTSCODE.CONFIG)
            End If
            GetTreeNode(oTreeNode.Nodes(I))
        Next
    End Sub

    ''' <summary>
    ''' Inserts one UserDet row for a ticked rights node, keyed by its parent menu node.
    ''' </summary>
    Public Sub SaveNode(ByVal oTreeNode As TreeNode, ByVal nRights As RIGHTSCODE)

        Dim ostmt As New SqlStatement
        ostmt.AddField("UserId", oUser.Cargo, 0, UpdtType.NONE, "")
        ' Menu nodes start with Tag 0; the first ticked right under a node stores a fresh id in
        ' Tag, and later rights reuse it. Example: ADD and EDIT ticked under one node give two
        ' rows with the same UserDetId and different Rights. The Tag lasts until GetMenuList
        ' rebuilds the tree.
        If Val(oTreeNode.Parent.Tag.ToString) = 0 Then
            oTreeNode.Parent.Tag = GetnewId()
        End If
        ostmt.AddField("UserDetId", oTreeNode.Parent.Tag, 0, UpdtType.NONE, "")
        ' Alias is the parent's Name, uppercased in GetTransSubMenuList; BindNodeWithDb looks rows
        ' up by the same Name, so both must keep the same form.
        ostmt.AddField("Alias", oTreeNode.Parent.Name, 0, UpdtType.NONE, "")
        ostmt.AddField("Rights", nRights, 0, UpdtType.NONE, "")
        ' Called with True and no Where clause, the same flag Save passes for a new user, because
        ' DelData has already cleared this user's rows.
        ostmt.PrepareStatment(True, "UserDet", "")
        ostmt.Execute(odDatabase)

    End Sub

    ''' <summary>
    ''' Shows a pick list of all users and moves oMainCursor to the chosen one.
    ''' </summary>
    Private Sub frmUserMst_Click_Spec() Handles MyBase.Click_Spec
        Dim strsql As String
        Dim oCursor As sqlCursor
        Dim aReturnField As New ArrayList
        Dim nCancel As Integer
        strsql = " Select UserId, UserName From UserMst order by 1 "
        oCursor = odDatabase.SqlCursor(strsql)
        aReturnField.Clear()
        nCancel = Searchgrid(oCursor, 1, 1, " Select User From List", 50, 55, aReturnField, "", False, "")
        ' A positive result means a row was picked, and the code then reads that row's UserId from
        ' oCursor.
        If nCancel > 0 Then
            ' The list is in id order and oMainCursor in name order, so the picked user is found by its id.
            For nCancel = 1 To oMainCursor.RecordCount
                ' If no row matches, the loop ends with oMainCursor on its last position, and that
                ' user is shown.
                oMainCursor.MoveTo(nCancel)
                If V2C(oMainCursor("UserId")) = V2C(oCursor("UserId")) Then Exit For
            Next
            RecordSet()
        End If
        oCursor.Close()
        oCursor = Nothing
    End Sub

    ''' <summary>
    ''' Fills the group name and id from UserGrpMst using the current row's GroupID, then the user
    ''' fields, then rebuilds the rights tree.
    ''' </summary>
    Private Sub frmUserMst_DisplayData() Handles MyBase.DisplayData
        Dim strSql As String
        Dim oCursor As sqlCursor

        strSql = " Select GroupId, Name From UserGrpMst " & _
                 " where GroupId = " & V2C(oMainCursor("GroupID")) & _
                 " order by 1 "
        oCursor = odDatabase.SqlCursor(strSql)
        oGroup.Cargo = oCursor("GroupId")
        oGroup.SetValue = oCursor("Name")
        oCursor.Close()
        oCursor = Nothing

        ' oUser.Cargo must be set before GetMenuList, because BindNodeWithDb reads rights for that
        ' id.
        oUser.Cargo = oMainCursor("UserId")
        oUser.SetValue = oMainCursor("UserName")
        oUserCode.SetValue = oMainCursor("UserCode")
        oRemarks.SetValue = oMainCursor("Remarks")
        oPassword.SetValue = oMainCursor("Password")
        oDesignation.SetValue = oMainCursor("Designation")
        GetMenuList()
    End Sub

    Private Sub frmUserMst_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSql As String
        aMainButtons.Clear()
        aMainButtons.Add("ADD")
        aMainButtons.Add("EDIT")
        aMainButtons.Add("DELETE")
        aMainButtons.Add("SPEC")
        aMainButtons.Add("EXIT")
        aEditButtons.Clear()
        aEditButtons.Add("OK")
        aEditButtons.Add("CANCEL")
        AddMainButtons()
        AddEditButtons()
        ShowMainButtons()
        strSql = " Select * From UserMst order by UserName"
        oMainCursor = odDatabase.SqlCursor(strSql)
        ' Starts on the last user in name order.
        If oMainCursor.RecordCount >= 0 Then oMainCursor.MoveLast()
        RecordSet()
        ' The form opens in browse mode, with the fields and the rights tree locked until Add or
        ' Edit.
        DisableMain(Me)
        oTreeView.Enabled = False
        oTreeView.AddPopup("Expand")
    End Sub

    ''' <summary>
    ''' Rebuilds the rights tree from oMenuBar, one red top node per menu bar item, and
    ''' GetTransSubMenuList adds the levels below.
    ''' </summary>
    Sub GetMenuList()
        Dim oMainMenu As MenuBar = oMenuBar
        Dim oTreeNode As TreeNode
        Dim I As Integer
        oTreeView.Nodes.Clear()
        For I = 0 To oMainMenu.Items.Count - 1
            oTreeNode = New TreeNode
            oTreeNode.Text = oMainMenu.Items(I).Text
            oTreeNode.NodeFont = New System.Drawing.Font("Verdana", 8, FontStyle.Regular, GraphicsUnit.Point)
            oTreeNode.ForeColor = Color.Red
            ' Tag 0 means no UserDetId has been given yet; SaveNode replaces it on the first
            ' ticked right.
            oTreeNode.Tag = 0
            oTreeView.Nodes.Add(oTreeNode)
            GetTransSubMenuList(oTreeNode, oMainMenu.Items(I))
        Next

    End Sub

    ''' <summary>
    ''' Mirrors the menu structure recursively: items with dropdowns become nodes named after the
    ''' uppercased item name, and items without them get five rights children, each ticked from
    ''' UserDet.
    ''' </summary>
    Public Sub GetTransSubMenuList(ByVal oTreeNode As TreeNode, ByVal oToolStripItem As ToolStripMenuItem)
        Dim oInnerTreeNode As TreeNode
        Dim I As Integer
        If oToolStripItem.HasDropDownItems Then
            For I = 0 To oToolStripItem.DropDownItems.Count - 1
                oInnerTreeNode = New TreeNode
                oInnerTreeNode.Text = oToolStripItem.DropDownItems(I).Text
                oInnerTreeNode.Name = UCase(oToolStripItem.DropDownItems(I).Name)
                oInnerTreeNode.Tag = 0
                oTreeNode.Nodes.Add(oInnerTreeNode)
                GetTransSubMenuList(oInnerTreeNode, oToolStripItem.DropDownItems(I))
            Next
        Else
            oTreeNode.Tag = 0
            oTreeNode.Nodes.Add("ADD")
            ' BindNodeWithDb ticks the most recently added child, so each call must come straight
            ' after its Nodes.Add.
            BindNodeWithDb(oTreeNode, RIGHTSCODE.ADD)
            oTreeNode.Nodes.Add("EDIT")
            BindNodeWithDb(oTreeNode, RIGHTSCODE.EDIT)
            oTreeNode.Nodes.Add("DELETE")
            BindNodeWithDb(oTreeNode, RIGHTSCODE.DELETE)
            oTreeNode.Nodes.Add("VIEW")
            BindNodeWithDb(oTreeNode, RIGHTSCODE.VIEW)
            oTreeNode.Nodes.Add("PRINT")
            BindNodeWithDb(oTreeNode, RIGHTSCODE.PRINT)
        End If

    End Sub

    ''' <summary>
    ''' Ticks the newest child of the node when UserDet holds a row for this right, the user in
    ''' oUser.Cargo and the node's Name.
    ''' </summary>
    Public Sub BindNodeWithDb(ByVal oTreeNode As TreeNode, ByVal nRights As RIGHTSCODE)
        Dim strSql As String
        Dim oCursor As sqlCursor

        strSql = " Select * From userDet " & _
                  " Where Rights = " & V2C(nRights) & _
                  " And UserId = " & V2C(oUser.Cargo) & _
                  " And Alias = " & V2C(oTreeNode.Name)
        oCursor = odDatabase.SqlCursor(strSql)
        If oCursor.RecordCount > 0 Then
            ' Setting Checked raises oTreeView.AfterCheck, but a rights node has no children, so
            ' SelectAllChildNode changes nothing below it.
            oTreeNode.Nodes(oTreeNode.Nodes.Count - 1).Checked = True
        Else
            oTreeNode.Nodes(oTreeNode.Nodes.Count - 1).Checked = False
        End If
        DoNil(oCursor)

    End Sub

    ''' <summary>
    ''' Entering the group field opens a pick list of groups by name; a pick fills both the shown
    ''' name and the id in Cargo.
    ''' </summary>
    Private Sub oGroup_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles oGroup.Enter
        Dim oCursor As sqlCursor
        Dim strSql As String
        Dim aReturnField As New ArrayList
        aReturnField.Clear()
        strSql = " Select Name, GroupId From UserGrpMst order by 1 "
        oCursor = odDatabase.SqlCursor(strSql)
        ' Searchgrid's result is used as a Boolean here, so any nonzero value counts as a pick.
        If Searchgrid(oCursor, 1, 4, "Select Group From List", 20, 60, aReturnField, "", False, "") Then
            oGroup.SetValue = oCursor("Name")
            oGroup.Cargo = oCursor("GroupId")
        End If
        oCursor.Close()
        oCursor = Nothing
    End Sub

    ''' <summary>
    ''' A False result from GroupVld sets e.Cancel, which keeps focus in the group field.
    ''' </summary>
    Private Sub oGroup_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oGroup.Validating
        If GroupVld() Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' An empty group passes. A name found in UserGrpMst copies its GroupId into Cargo. For an
    ''' unknown name, No fails validation, and Yes refreshes the cursor, copies its GroupId into
    ''' Cargo and passes.
    ''' </summary>
    Public Function GroupVld() As Boolean
        Dim strSql As String
        Dim oCursor As sqlCursor
        If Alltrim(oGroup.Value) <> "" Then
            strSql = "Select Name, GroupId From UserGrpMSt " & _
                    " Where Name = " & V2C(oGroup.Value)
            oCursor = odDatabase.SqlCursor(strSql)
            If oCursor.RecordCount = 0 Then
                If (MsgBox("Group Does Not Exist " & vbCrLf & " Do you want to add new Group?", MessageBoxButtons.YesNo, "GARRETRA", MessageBoxIcon.Information)) = MsgBoxResult.Yes Then
                    oCursor.Refresh()
                    oGroup.Cargo = oCursor("GroupId")
                    GroupVld = True
                Else
                    GroupVld = False
                End If
            Else
                oGroup.Cargo = oCursor("GroupId")
                GroupVld = True
            End If
            oCursor.Close()
            oCursor = Nothing
        Else
            GroupVld = True
        End If
    End Function

    ''' <summary>
    ''' Handles leaving both the name and the code field, and checks both values each time. Each
    ''' value is compared against both UserName and UserCode, so no user's name may equal another
    ''' user's code. An empty name is always rejected, even when leaving the code field.
    ''' </summary>
    Private Sub oUser_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles oUser.Validating, oUserCode.Validating
        Dim strSql As String
        Dim oCursor As sqlCursor
        If Alltrim(oUser.Value) <> "" Then
            strSql = " Select * From UserMst " & _
                      " Where UserName = " & V2C(oUser.Value) & _
                      " Or UserCode = " & V2C(oUser.Value)
            oCursor = odDatabase.SqlCursor(strSql)
            If Madd = 1 Then
                If oCursor.RecordCount > 0 Then
                    MsgBox("User name already exist", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
                    e.Cancel = True
                End If
            ElseIf Madd = 2 Then
                If oCursor.RecordCount > 0 Then
                    ' In edit mode a hit is allowed when it is the row being edited. Example:
                    ' editing user 5 named RAM returns user 5's own row and passes. Only the row
                    ' the cursor is on is compared.
                    If oCursor("UserId") <> oMainCursor("userId") Then
                        MsgBox("User name already exist", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
                        e.Cancel = True
                    End If
                End If

            End If
            oCursor.Close()
            If Alltrim(oUserCode.Value) <> "" Then
                strSql = " Select * From UserMst " & _
                          " Where UserName = " & V2C(oUserCode.Value) & _
                          " Or UserCode = " & V2C(oUserCode.Value)
                oCursor = odDatabase.SqlCursor(strSql)
                If Madd = 1 Then
                    If oCursor.RecordCount > 0 Then
                        MsgBox("User Code already exist", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
                        e.Cancel = True
                    End If
                ElseIf Madd = 2 Then
                    If oCursor.RecordCount > 0 Then
                        If oCursor("UserId") <> oMainCursor("userId") Then
                            MsgBox("User Code already exist", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
                            e.Cancel = True
                        End If
                    End If
                End If
            End If
            DoNil(oCursor)

        Else
            MsgBox("User Name Can not be empty", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Information)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Ticking or unticking a node sets all its direct children the same way; each of those changes
    ''' raises this event again, so the change spreads through the whole subtree. Example: ticking a
    ''' menu bar node ticks its submenus and then their rights nodes.
    ''' </summary>
    Private Sub oTreeView_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles oTreeView.AfterCheck
        If e.Node.Checked Then
            SelectAllChildNode(e.Node, True)
        Else
            SelectAllChildNode(e.Node, False)
        End If
    End Sub

    ''' <summary>
    ''' Touches direct children only; deeper levels change through the AfterCheck events their own
    ''' Checked changes raise.
    ''' </summary>
    Public Sub SelectAllChildNode(ByVal oTreeNode As TreeNode, ByVal lSelection As Boolean)
        Dim I As Integer
        For I = 0 To oTreeNode.Nodes.Count - 1
            oTreeNode.Nodes(I).Checked = lSelection
        Next
    End Sub

End Class
