' Drives the godown transfer window against a scratch year database. It seeds one menu, two
' godowns, one item and that item's opening stock, then sets the window's lists and fields through
' reflection and calls SaveTransfer. The rows it wrote are checked by summing btrans per godown,
' which is how stock is counted. A second save asking for more than is left must return False and
' write nothing.
Imports Xunit

''' <summary>
''' Product Stock Transfer (103 xtraStockTrnfer): a transfer between two godowns, counted the way
''' the stock reports add up btrans, and a quantity above the from-godown's stock refused.
''' </summary>
Public Class StockTransferTests

    <Fact>
    Public Sub TransferMovesTheStockToTheOtherGodownAndRefusesMoreThanIsInStock()
        Const db As String = "stktr_transfer_test"
        NewYearDatabase(db)
        Try
            ' The opening row has billtransid -1, which matches no billmaster row. So it adds 10
            ' pcs and 25 qty to MAIN without counting as a billed line.
            Exec(db, "insert into menumaster (trnasid,companyid,menutype,menudesc,parantmenu,menu_for,trans_type) values (1,1,1001,'GODOWN TRANSFER','TRANSFER','I','OUTWARD');" &
                     "insert into godown (trnasid,godown) values (1,'MAIN'),(2,'SHOP');" &
                     "insert into itemmaster (trnasid,itemname,itcode) values (5,'SHIRT','S1');" &
                     "insert into btrans (trnasid,billtransid,menu_type,companyid,itemcode,godown,ppcs,pqty) values ('-00000000001.001',-1,-100,1,5,'MAIN',10,25);")
            Using f As New GARRETRA.Win.xtraStockTrnfer(db)
                SetField(f, "_COMPANYID", 1)
                Run(f, "LoadLists")
                CType(Member(f, "CMB_PRODUCT"), ComboBox).SelectedIndex = 0
                CType(Member(f, "CMB_FROM"), ComboBox).SelectedIndex = 1   ' MAIN
                CType(Member(f, "CMB_TO"), ComboBox).SelectedIndex = 2     ' SHOP
                CType(Member(f, "TXT_PCS"), TextBox).Text = "4"
                CType(Member(f, "TXT_QTY"), TextBox).Text = "10"
                Assert.True(CBool(Run(f, "SaveTransfer")))

                ' Per godown, as the stock reports sum btrans (only the transfer lines have a bill).
                Dim stk As DataTable = Rows(db, "select btrans.godown,sum(ppcs)-sum(spcs) as pcs,sum(pqty)-sum(sqty) as qty,count(billmaster.trnasid) as billed " &
                                                "from btrans left join billmaster on (billmaster.trnasid=btrans.billtransid) where (btrans.itemcode=5) group by btrans.godown order by btrans.godown;")
                Assert.Equal("MAIN", stk.Rows(0)("godown"))
                ' MAIN keeps 10 - 4 = 6 pcs and 25 - 10 = 15 qty. Rows come ordered by godown, so
                ' MAIN is row 0 and SHOP is row 1.
                Assert.Equal(6.0, CDbl(stk.Rows(0)("pcs")))
                Assert.Equal(15.0, CDbl(stk.Rows(0)("qty")))
                Assert.Equal(4.0, CDbl(stk.Rows(1)("pcs")))
                Assert.Equal(10.0, CDbl(stk.Rows(1)("qty")))
                ' SHOP's 4 pcs and 10 qty come only from the transfer, and its one line joins the
                ' transfer's bill, which carries the menu's type 1001.
                Assert.Equal(1L, CLng(stk.Rows(1)("billed")))
                Assert.Equal(1001, CInt(Rows(db, "select menutype from billmaster").Rows(0)(0)))
                Assert.Equal(1, CType(CType(Member(f, "GRD_LIST"), DataGridView).DataSource, DataTable).Rows.Count)

                ' 7 pcs is more than the 6 left in MAIN: nothing is written.
                CType(Member(f, "TXT_PCS"), TextBox).Text = "7"
                Assert.False(CBool(Run(f, "SaveTransfer")))
                Assert.Equal(1L, CLng(Rows(db, "select count(*) from billmaster").Rows(0)(0)))
                ' Three btrans rows are the opening row plus one row per godown from the first
                ' transfer, so the refused save added none.
                Assert.Equal(3L, CLng(Rows(db, "select count(*) from btrans").Rows(0)(0)))
            End Using
        Finally
            ' The scratch database is dropped in Finally, so it goes whether the assertions pass
            ' or fail.
            Exec("", "DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

End Class
