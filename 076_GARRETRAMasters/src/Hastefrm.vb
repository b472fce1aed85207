Namespace Global.HasteBasic

    ''' <summary>
    ''' Haste (agent) master, Masters > Others > Haste: the names in hastemaster that the bills
    ''' carry in billmaster.hastecode. A haste that a bill names is not deleted.
    ''' </summary>
    Public Class Hastefrm
        Inherits GARRETRA.Masters.NameListMaster

        Public Sub New()
            MyBase.New("hastemaster", "hastedesc", "", "select count(*) from billmaster where (hastecode=@p0);")
        End Sub

        ''' <summary>
        ''' The haste list is one for all companies of the year, so the company is not used for it.
        ''' pMode 1 lets entries be added and changed, any other mode only shows them; pModal opens
        ''' the window as a dialog instead of a child of the main window; pFind shows only the
        ''' hastes whose name starts with it.
        ''' </summary>
        Public Sub ShowMeNow(ByVal parant As Form, ByVal databaseName As String, ByVal companyID As Integer, ByVal pMode As Integer, ByVal pModal As Boolean, ByVal pFind As String)
            If Not Connect(databaseName) Then Exit Sub
            Dim editable As Boolean = (pMode = 1)
            GRID.ReadOnly = Not editable
            GRID.AllowUserToAddRows = editable
            BTN_SAVE.Visible = editable
            BTN_DELETE.Visible = editable
            If pModal Then
                Text = "Haste"
                LoadData()
                FilterNames(pFind)
                ShowDialog(parant)
            Else
                ShowChild(parant, "Haste")
                FilterNames(pFind)
            End If
        End Sub
    End Class

End Namespace
