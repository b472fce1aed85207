' Maintains user groups, the UserGrpMst rows of GroupId and Name, through a form driven by toolbar
' events. Madd holds the mode: 0 while browsing, 1 while adding and 2 while editing. Add and Edit
' set the mode and show the edit buttons, while Save and Cancel act on it and return to browsing.
' oMainCursor is opened at load in name order and is the shared record source that DisplayData
' reads and that Save, Delete and Spec refresh or move. Cancel, Delete, Spec and Load end with
' RecordSet to redisplay the current row.
Imports sysmanage
Imports Account

Public Class ShowUserGrp


    Private Sub FrmUserGrp_Click_Add() Handles Me.Click_Add
        Madd = 1
        ShowEditButtons()
        EnableMain(Me)
        ' Fields are cleared after they are enabled, so a new record starts blank; Cargo gets an
        ' id only at save.
        ClearMain(Me)

    End Sub

    Private Sub FrmUserGrp_Click_Cancel() Handles Me.Click_Cancel
        Madd = 0
        ShowMainButtons()
        DisableMain(Me)
        ' Reloads the current cursor row into the fields, which discards any unsaved edits.
        RecordSet()
    End Sub

    Private Sub FrmUserGrp_Click_Delete() Handles Me.Click_Delete
        Dim sSql As String

        ' The id comes from the displayed group's Cargo, so the row removed is the one currently
        ' shown.
        sSql = " Delete From USerGrpMst Where GroupID = " & V2C(oGroup.Cargo)
        DatabaseExecute(odDatabase, sSql)
        ' Refresh makes the cursor drop the deleted row before RecordSet redisplays.
        oMainCursor.Refresh()
        RecordSet()
    End Sub

    Private Sub FrmUserGrp_Click_Edit() Handles Me.Click_Edit
        Madd = 2
        ShowEditButtons()
        EnableMain(Me)
        oGroup.Focus()
    End Sub

    Private Sub FrmUserGrp_Click_Exit() Handles Me.Click_Exit
        Me.Close()
    End Sub

    Private Sub FrmUserGrp_Click_Save() Handles Me.Click_Save
        Dim sSQL As String
        Dim aValNames(1)() As String


        ' A new id is taken only in add mode; in edit mode Cargo keeps the id loaded by
        ' DisplayData, so the update targets that row.
        If Madd = 1 Then
            oGroup.Cargo = GetnewId()
        End If
        Try
            aValNames(0) = New String() {"GroupId", CStr(oGroup.Cargo), 0, 0}
            aValNames(1) = New String() {"Name", CStr(oGroup.Value), 0, 0}

            ' The first argument is True only when adding; the GroupId filter is passed in both
            ' modes.
            sSQL = PrepareStatement(Madd = 1, "UserGrpMst", aValNames, " Where GroupId = " & V2C(oGroup.Cargo))
            DatabaseExecute(odDatabase, sSQL)
            oMainCursor.Refresh()
            If Madd = 1 Then
                Dim iAns As MsgBoxResult

                iAns = MsgBox("User Group Saved Successfully...." & vbCrLf & " Proceed With New Entry... ? ", MessageBoxButtons.YesNo, "GARRETRA", MessageBoxIcon.Asterisk)
                If iAns = vbYes Then
                    ' Yes restarts add mode for another entry; No moves to the last row and
                    ' returns to browsing through Cancel.
                    FrmUserGrp_Click_Add()
                Else
                    oMainCursor.MoveLast()
                    FrmUserGrp_Click_Cancel()
                End If
            Else
                MsgBox("USer Group Updated Successfully", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
                oMainCursor.Refresh()
                oMainCursor.MoveLast()
                FrmUserGrp_Click_Cancel()
            End If
        Catch ex As Exception
            ' On any error the form stays in its current mode, so the entry can be corrected and
            ' saved again.
            MsgBox(ex.Message, MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
        End Try
    End Sub


    Private Sub FrmUserGrp_Click_Spec() Handles Me.Click_Spec
        Dim sSQL As String
        Dim odCursor As sqlCursor
        Dim irow As Integer
        Dim aCriteria As New ArrayList

        sSQL = " Select GroupId, Name From UserGrpMst order by 1 "

        odCursor = odDatabase.SqlCursor(sSQL)
        aCriteria.Clear()

        irow = Searchgrid(odCursor, 1, 1, " Select User Group From List", 50, 55, aCriteria, "", False, "")
        If irow > 0 Then    ' User did make a selection
            ' The list is in id order and oMainCursor in name order, so the picked group is found by its id.
            For irow = 1 To oMainCursor.RecordCount
                oMainCursor.MoveTo(irow)
                ' If no id matches, the loop ends with the cursor on the last record.
                If V2C(oMainCursor("GroupId")) = V2C(odCursor("GroupId")) Then Exit For
            Next
            RecordSet()
        End If
        ' The search cursor is closed whether or not a group was picked.
        odCursor.Close()
        odCursor = Nothing
    End Sub


    Private Sub FrmUserGrp_DisplayData() Handles Me.DisplayData
        ' Cargo holds the id behind the displayed name and is the value Save and Delete use.
        oGroup.Cargo = oMainCursor("GroupId")
        oGroup.SetValue = oMainCursor("Name")
    End Sub

    Private Sub FrmUserGrp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oSql As String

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

        ' Because this cursor is in name order, Spec must find a group by its id rather than by
        ' its position.
        oSql = " Select * From UserGrpMSt order by Name"
        oMainCursor = odDatabase.SqlCursor(oSql)
        RecordSet()
        ' The form opens in browse mode with the fields locked until Add or Edit.
        DisableMain(Me)
        ShowMainButtons()


    End Sub

End Class
