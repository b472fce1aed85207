''' <summary>
''' The logged-in user (Class1.nUserId): name, group and the rights kept in UserDet, one row per
''' menu item alias and right (RIGHTSCODE).
''' </summary>
Public Class UserInfo
    Public nUserId As Integer
    Public cUserName As String = ""
    Public nGroupId As Integer
    Private ReadOnly aRights As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
        Me.New(Class1.nUserId)
    End Sub

    Public Sub New(ByVal nUser As Integer)
        nUserId = nUser
        Dim oUser As New sqlCursor(" Select UserName, GroupId From UserMst Where UserId = @p0 ", Class1.odDatabase.oConnection, nUser)
        If oUser.RecordCount > 0 Then
            cUserName = Class1.Alltrim(oUser("UserName"))
            nGroupId = CInt(Val(Class1.Alltrim(oUser("GroupId"))))
        End If
        oUser.Close()
        Dim oRights As New sqlCursor(" Select Alias, Rights From UserDet Where UserId = @p0 ", Class1.odDatabase.oConnection, nUser)
        While Not oRights.Eof
            aRights.Add(Class1.Alltrim(oRights("Alias")) & "|" & CInt(Val(Class1.Alltrim(oRights("Rights")))))
            oRights.MoveNext()
        End While
        oRights.Close()
    End Sub

    ''' <summary>True when rights are set up for the user at all.</summary>
    Public ReadOnly Property HasRightsSet() As Boolean
        Get
            Return aRights.Count > 0
        End Get
    End Property

    Public Function HasRight(ByVal cAlias As String, ByVal nRight As Class1.RIGHTSCODE) As Boolean
        Return aRights.Contains(Class1.Alltrim(cAlias) & "|" & CInt(nRight))
    End Function

    ''' <summary>True when the user holds any right on the menu item.</summary>
    Public Function HasAnyRight(ByVal cAlias As String) As Boolean
        For Each nRight As Class1.RIGHTSCODE In [Enum].GetValues(GetType(Class1.RIGHTSCODE))
            If HasRight(cAlias, nRight) Then Return True
        Next
        Return False
    End Function
End Class

''' <summary>
''' Fits the main menu (Class1.oMenuBar) to a user: an item (alias = its Name in capitals) stays
''' enabled when the user holds a right on it, and a menu stays enabled when any item under it
''' does. A user with no rights set up at all keeps the whole menu.
''' </summary>
Public Class ReBuildMenuSystem

    Public Sub RegenerateMenuSystem(ByVal nUser As Integer)
        If Class1.oMenuBar Is Nothing Then Exit Sub
        Dim oRights As New UserInfo(nUser)
        For Each oItem As ToolStripItem In Class1.oMenuBar.Items
            If TypeOf oItem Is ToolStripMenuItem Then SetItem(CType(oItem, ToolStripMenuItem), oRights)
        Next
    End Sub

    Private Function SetItem(ByVal oItem As ToolStripMenuItem, ByVal oRights As UserInfo) As Boolean
        Dim lEnabled As Boolean
        If oItem.HasDropDownItems Then
            lEnabled = False
            For Each oSub As ToolStripItem In oItem.DropDownItems
                If TypeOf oSub Is ToolStripMenuItem AndAlso SetItem(CType(oSub, ToolStripMenuItem), oRights) Then lEnabled = True
            Next
        Else
            lEnabled = Not oRights.HasRightsSet OrElse oRights.HasAnyRight(UCase(oItem.Name))
        End If
        oItem.Enabled = lEnabled
        Return lEnabled
    End Function
End Class

''' <summary>Message boxes of the connection class.</summary>
Public Class ClsMsg
    Public Shared Function MsgBox(ByVal cMsg As String, Optional ByVal ButtonType As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal cCaption As String = "GARRETRA", Optional ByVal Icon As MessageBoxIcon = MessageBoxIcon.Asterisk) As MsgBoxResult
        Return Class1.MsgBox(cMsg, ButtonType, cCaption, Icon)
    End Function
End Class

Namespace LVFind
    ''' <summary>Moves a list view to the first row whose text in a column starts with the typed text.</summary>
    Public Class LVFindItem
        ''' <summary>
        ''' Selects and shows the first item whose column nColumn (1-based) starts with cText
        ''' (case ignored); returns its index or -1. The column is widened to nCharWidth pixels a
        ''' character when the typed text would not fit.
        ''' </summary>
        Public Function LVFnd(ByVal oList As ListView, ByVal cText As String, ByVal nColumn As Integer, Optional ByVal nCharWidth As Integer = 8) As Integer
            Dim nCol As Integer = Math.Max(0, nColumn - 1)
            If nCol < oList.Columns.Count AndAlso oList.Columns(nCol).Width < Len(cText) * nCharWidth Then oList.Columns(nCol).Width = Len(cText) * nCharWidth
            If cText = "" Then Return -1
            For Each oItem As ListViewItem In oList.Items
                If nCol < oItem.SubItems.Count AndAlso oItem.SubItems(nCol).Text.StartsWith(cText, StringComparison.OrdinalIgnoreCase) Then
                    oList.SelectedItems.Clear()
                    oItem.Selected = True
                    oItem.Focused = True
                    oItem.EnsureVisible()
                    Return oItem.Index
                End If
            Next
            Return -1
        End Function
    End Class
End Namespace
