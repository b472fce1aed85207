' The form's own KeyDown and the add/less grid's context menu, which no piece of it declared (the form
' has KeyPreview on and its buttons name their keys): written as the sibling entry pad greypfrm (092)
' handles the same buttons and menu.
Partial Public Class salesfrm

    ''' <summary>The buttons' keys: F9 closes, Ctrl+PgDn and Ctrl+PgUp go to the previous and next bill,
    ''' F5 refreshes, Ctrl+S saves, Ctrl+P prints and F3 opens the bill's e-way details.</summary>
    Private Sub salesfrm_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 Then
            Me.Close()
        ElseIf e.KeyCode = Keys.Next And e.Control Then
            btn_Previous.PerformClick()
        ElseIf e.KeyCode = Keys.Prior And e.Control Then
            btn_Next.PerformClick()
        ElseIf e.KeyCode = Keys.F5 Then
            btn_Refresh.PerformClick()
        ElseIf e.KeyCode = Keys.S And e.Control Then
            btn_Save.PerformClick()
        ElseIf e.KeyCode = Keys.P And e.Control Then
            btn_Print.PerformClick()
        ElseIf e.KeyCode = Keys.F3 And Not e.Control Then
            BTN_EWAY.PerformClick()
        End If
    End Sub

    ' The add/less grid's context menu (Insert, Shift+Insert, Shift+Delete), as greypfrm handles it.
    Private Sub mitm_InsertLast_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_InsertLast.Click
        InsertNewRowAtLast(flx_AddLess)
    End Sub

    Private Sub mitm_Inserthere_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_Inserthere.Click
        InsertNewRowAtHere(flx_AddLess, flx_AddLess.Row)
    End Sub

    Private Sub mitm_Removerow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mitm_Removerow.Click
        RemoveSelectedRows(flx_AddLess)
        CalculateNETAmount(True)
    End Sub

End Class
