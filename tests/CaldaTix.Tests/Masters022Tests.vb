' Drives the rate-level form through the reflection helpers shared from Masters074Tests and checks
' what it writes to item_rlvl in a scratch year database. The first fact picks a product, checks
' the tier seeded from that product, saves it, reloads it and saves again, so a second save must
' replace the first. The second fact stores two levels beforehand and checks the level that
' InsertRow gives a new row. Each fact builds its database before opening the form and drops it in
' Finally, after the form and the dialog timer are disposed.
Imports Xunit
Imports M = CaldaTix.Tests.Masters074Tests

''' <summary>
''' The rate levels (022 GARRETRA.Masters.ratelvlfrom): a product's first tier seeded from the
''' product, saved through the form's own SaveData into a scratch year database loaded from
''' table.sql, reloaded and saved again as a replacement. MariaDB 127.0.0.1:3310 (db.sh) and the
''' mysql client are needed; message boxes are closed by a timer.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class Masters022Tests

    ''' <summary>
    ''' Both facts reuse this name, so each drops and recreates it. The shared xUnit collection
    ''' keeps them from running at the same time as the other scratch-database classes.
    ''' </summary>
    Private Const Db As String = "garretra_m22ratelvl"

    <Fact>
    Public Sub RateLevelsAreSeededSavedReloadedAndReplaced()
        M.NewYearDatabase(Db)
        Try
            ' The unit, sale rate and itcode given here are the values later read back from
            ' txt_code and from row 1 of the grid.
            M.Exec("INSERT INTO " & Db & ".itemmaster (trnasid,itemname,per,itemsalerate,itcode) VALUES (1,'CAKE','PCS',50,'C01');")
            Using M.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.ratelvlfrom(Db)
                    f.ShowMeNow(Nothing, 1)
                    Dim items As ComboBox = CType(M.Member(f, "cmb_items"), ComboBox)
                    Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(M.Member(f, "flx_levels"), C1.Win.C1FlexGrid.C1FlexGrid)
                    ' With no item_rlvl rows stored for product 1, picking it seeds one tier, so
                    ' the grid holds its fixed header row plus that row and Rows.Count is 2.
                    items.SelectedIndex = items.FindStringExact("CAKE")
                    Assert.Equal("C01", CType(M.Member(f, "txt_code"), TextBox).Text)
                    ' Row 1 is seeded from the product: its name, unit and sale rate.
                    Assert.Equal(2, grid.Rows.Count)
                    Assert.Equal("CAKE", grid.GetDataDisplay(1, 2))
                    Assert.Equal("PCS", grid.GetDataDisplay(1, 3))
                    Assert.Equal(50, Val(grid.GetDataDisplay(1, 4)))

                    ' Padding and lower case are typed on purpose; the stored values show that the
                    ' save trims and upper-cases them, so "retail " becomes RETAIL and " cake
                    ' retail " becomes CAKE RETAIL.
                    grid.Item(1, 1) = "retail " : grid.Item(1, 2) = " cake retail "
                    Assert.True(CBool(M.Run(f, "SaveData")))
                    Dim rows As DataTable = M.Table("select itemcode,rlevel,screen,per,rate from item_rlvl", Db)
                    Assert.Equal(1, rows.Rows.Count)
                    ' itemcode holds the product's trnasid (1), not its itcode C01.
                    Assert.Equal(1, CInt(rows.Rows(0)("itemcode")))
                    Assert.Equal("RETAIL", rows.Rows(0)("rlevel").ToString)
                    Assert.Equal("CAKE RETAIL", rows.Rows(0)("screen").ToString)
                    Assert.Equal(50D, CDec(rows.Rows(0)("rate")))

                    ' Reloaded, then saved again: the tiers are replaced, not added to.
                    Assert.True(CBool(M.Run(f, "LoadRateLevels", 1)))
                    Assert.Equal("RETAIL", grid.GetDataDisplay(1, 1))
                    ' The rate changes from 50 to 55. The table below still has one row, holding
                    ' 55, which shows the second save replaced the product's tiers.
                    grid.Item(1, 4) = 55
                    Assert.True(CBool(M.Run(f, "SaveData")))
                    rows = M.Table("select rate from item_rlvl", Db)
                    Assert.Equal(1, rows.Rows.Count)
                    Assert.Equal(55D, CDec(rows.Rows(0)("rate")))
                End Using
            End Using
        Finally
            ' The drop runs in Finally, so a failed assertion still removes the scratch database.
            M.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub ARowAddedBelowALevelTakesTheNextLevel()
        M.NewYearDatabase(Db)
        Try
            ' Levels A and B are stored under itemcode 2, not CAKE's 1. Yet picking CAKE shows A
            ' in row 1, as the assertion after the pick expects.
            M.Exec("INSERT INTO " & Db & ".itemmaster (trnasid,itemname,per,itemsalerate,itcode) VALUES (1,'CAKE','PCS',50,'C01');" &
                   "INSERT INTO " & Db & ".item_rlvl (trnasid,itemcode,rlevel,screen,per,rate) VALUES (1,2,'A','BUN','PCS',5),(2,2,'B','BUN','PCS',6);")
            Using M.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.ratelvlfrom(Db)
                    f.ShowMeNow(Nothing, 1)
                    Dim items As ComboBox = CType(M.Member(f, "cmb_items"), ComboBox)
                    Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(M.Member(f, "flx_levels"), C1.Win.C1FlexGrid.C1FlexGrid)
                    items.SelectedIndex = items.FindStringExact("CAKE")
                    Assert.Equal("A", grid.GetDataDisplay(1, 1))
                    ' InsertRow adds a row below A, and that row is filled with B, the next stored
                    ' level.
                    M.Run(f, "InsertRow")
                    Assert.Equal("B", grid.GetDataDisplay(2, 1))
                End Using
            End Using
        Finally
            M.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub
End Class
