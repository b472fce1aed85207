Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit
Imports H = CaldaTix.Tests.Masters074Tests

''' <summary>
''' The menu master (029 GARRETRA.Masters.mnumaster): the menumaster rows from which the main window
''' builds its Transactions and Inventories menus, written through the form's own save into a
''' scratch year database made from table.sql. A new point takes the next MenuType of its head's
''' block that Fetch.GenerateMenuType gives, counted apart for transactions ('T') and inventories
''' ('I'). Helpers and database set-up as in Masters074Tests; message boxes are closed by a timer.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class MenuMasterTests

    Private Const Db As String = "garretra_m29menu"

    Private Shared Function AddNewNode(ByVal tv As TreeView, ByVal root As String, ByVal head As String) As TreeNode
        Return tv.Nodes(root).Nodes(head).Nodes("-1")
    End Function

    Private Shared Function NextMenuType(ByVal head As Integer, ByVal kind As Fetch.MenuForEnum) As Integer
        Dim svc As New Fetch(Db)
        Using conn As New MySqlConnection(svc.GetConnectionString)
            conn.Open()
            Return svc.GenerateMenuType(head, kind, conn)
        End Using
    End Function

    <Fact>
    Public Sub NewTransactionAndInventoryPointsTakeTheNextMenuTypeOfTheirHead()
        H.NewYearDatabase(Db)
        Try
            ' One journal point exists; a point of the other kind in the same block does not count.
            H.Exec("INSERT INTO " & Db & ".menumaster (TrnasID,MenuType,menu_for,MenuDesc,ParantMenu) VALUES " &
                   "(1,501,'T','JOURNAL','Journals'),(2,550,'I','X','Inward'),(3,7105,'T','Y','Sale Order');")
            Using H.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.mnumaster(Db)
                    f.Show()
                    Assert.True(CBool(H.Run(f, "AddChildMenus")))
                    Dim tv As TreeView = CType(H.Member(f, "trview"), TreeView)
                    Dim name As TextBox = CType(H.Member(f, "txt_menuname"), TextBox)

                    ' Journals (head 4) need no account or template: Save writes the point.
                    Dim expectT As Integer = NextMenuType(5, Fetch.MenuForEnum.Transactions)
                    Assert.Equal(502, expectT)
                    tv.SelectedNode = AddNewNode(tv, "KEY_TR", "Journals")
                    name.Text = "Contra"
                    H.Run(f, "btn_Save_Click", Nothing, EventArgs.Empty)
                    Dim t As DataTable = H.Table("select MenuType,menu_for,ParantMenu from menumaster where MenuDesc='CONTRA'", Db)
                    Assert.Equal(1, t.Rows.Count)
                    Assert.Equal(expectT, CInt(t.Rows(0)("MenuType")))
                    Assert.Equal("T", t.Rows(0)("menu_for").ToString)
                    Assert.Equal("Journals", t.Rows(0)("ParantMenu").ToString)

                    ' An Inward inventory point (head 6, type Inward = 1) is numbered in block 71.
                    Dim expectI As Integer = NextMenuType(71, Fetch.MenuForEnum.Inventories)
                    Assert.Equal(7101, expectI)
                    tv.SelectedNode = AddNewNode(tv, "KEY_INV", "Inward")
                    name.Text = "Grey Inward"
                    Assert.True(CBool(H.Run(f, "SaveMnuPoint", 0)))
                    Dim i As DataTable = H.Table("select MenuType,menu_for,trans_type from menumaster where MenuDesc='GREY INWARD'", Db)
                    Assert.Equal(expectI, CInt(i.Rows(0)("MenuType")))
                    Assert.Equal("I", i.Rows(0)("menu_for").ToString)
                    Assert.Equal("INWARD", i.Rows(0)("trans_type").ToString)
                End Using
            End Using
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub
End Class
