Imports Xunit
Imports M = CaldaTix.Tests.Masters074Tests

''' <summary>
''' The ingredient master (016 GARRETRA.Masters.ingredientform): the ingredients of a product
''' saved through the form's own SaveData into a scratch year database loaded from table.sql,
''' reloaded for the product, and saved again as a replacement. MariaDB 127.0.0.1:3310 (db.sh) and
''' the mysql client are needed; message boxes are closed by a timer.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class Masters016Tests

    Private Const Db As String = "garretra_m16ingred"

    <Fact>
    Public Sub IngredientsAreSavedReloadedAndReplaced()
        M.NewYearDatabase(Db)
        Try
            M.Exec("INSERT INTO " & Db & ".itemmaster (trnasid,itemname) VALUES (1,'CAKE'),(2,'FLOUR'),(3,'SUGAR');")
            Using M.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.ingredientform(Db)
                    f.ShowMeNow(Nothing, 1, 1)
                    Dim items As ComboBox = CType(M.Member(f, "cmb_items"), ComboBox)
                    Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(M.Member(f, "flx_incred"), C1.Win.C1FlexGrid.C1FlexGrid)
                    items.SelectedIndex = items.FindStringExact("CAKE")
                    Assert.Equal(1, CInt(items.Tag))
                    ' The product itself is left out of its ingredient list.
                    Assert.Equal("FLOUR|SUGAR|", grid.Cols(1).ComboList)

                    ' Row 1 (the blank row InsertRow made): 2.5 of FLOUR at 40; the blank row
                    ' added after it has no item and is skipped.
                    grid.Item(1, 1) = "FLOUR" : grid.Item(1, 7) = 2 : grid.Item(1, 3) = 2.5 : grid.Item(1, 5) = 40
                    M.Run(f, "InsertRow")
                    Assert.Equal(3, grid.Rows.Count)
                    Assert.True(CBool(M.Run(f, "SaveData")))
                    Dim rows As DataTable = M.Table("select trnasid,parent_itm_id,item_id,itemname,qty,itemrate from item_sub", Db)
                    Assert.Equal(1, rows.Rows.Count)
                    Assert.Equal(1, CInt(rows.Rows(0)("parent_itm_id")))
                    Assert.Equal(2, CInt(rows.Rows(0)("item_id")))
                    Assert.Equal(2.5D, CDec(rows.Rows(0)("qty")))
                    Assert.Equal(40D, CDec(rows.Rows(0)("itemrate")))
                    Dim id As Integer = CInt(rows.Rows(0)("trnasid"))

                    ' Reloaded for the product, the row keeps its key; saved again it replaces,
                    ' not adds.
                    Assert.True(CBool(M.Run(f, "LoadIngredients", 1)))
                    Assert.Equal("FLOUR", grid.GetDataDisplay(1, 1))
                    grid.Item(1, 3) = 3
                    Assert.True(CBool(M.Run(f, "SaveData")))
                    rows = M.Table("select trnasid,qty from item_sub", Db)
                    Assert.Equal(1, rows.Rows.Count)
                    Assert.Equal(id, CInt(rows.Rows(0)("trnasid")))
                    Assert.Equal(3D, CDec(rows.Rows(0)("qty")))

                    ' With no product chosen nothing is written.
                    items.SelectedIndex = -1
                    Assert.False(CBool(M.Run(f, "SaveData")))
                    Assert.Equal(1, M.Table("select * from item_sub", Db).Rows.Count)

                    ' A new row sorted above the stored one takes its key, so the save fails;
                    ' the stored ingredient is kept, not lost.
                    items.SelectedIndex = items.FindStringExact("CAKE")
                    grid.Item(2, 1) = "SUGAR" : grid.Item(2, 7) = 3 : grid.Item(2, 3) = 1 : grid.Item(2, 5) = 10
                    grid.Sort(C1.Win.C1FlexGrid.SortFlags.Descending, 1)
                    Assert.False(CBool(M.Run(f, "SaveData")))
                    rows = M.Table("select item_id from item_sub", Db)
                    Assert.Equal(1, rows.Rows.Count)
                    Assert.Equal(2, CInt(rows.Rows(0)("item_id")))
                End Using
            End Using
        Finally
            M.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub
End Class
