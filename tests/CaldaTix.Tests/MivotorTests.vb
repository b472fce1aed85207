' Tests that call the report and entry library directly and check the exact strings and numbers it
' produces. Most build only objects or a form in memory. The cursor test creates its own MariaDB
' database, seeds it, and drops it in a Finally block around the checks. The group-total test
' swaps a private grid of the print window by reflection before printing.
Imports MIVOTOR
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The report and entry library (106_MIVOTOR): dot-matrix printing, fixed-width text, amounts in
''' words, statement building, the entry grid's totals, add/less charges, the button modes of the
''' master forms and the query cursor. The cursor test needs MariaDB on 127.0.0.1:3310.
''' </summary>
Public Class MivotorTests

    <Fact>
    Public Sub DosPrintCentresBoldCaptionsAndRulesTheFullCondensedWidth()
        ' DosPrint collects each output line in aLines, so the asserts index the caption, the rule
        ' and the page eject in the order they were written.
        Dim oPrint As New DosPrint
        oPrint.WriteLine("SALES REGISTER", "BC")
        oPrint.PrintLine("=", 0, "S")
        ' PageEject adds one line holding only a form feed.
        oPrint.PageEject(0)
        ' 80 columns less 14 characters leaves 33 spaces on the left; bold wraps the line.
        Assert.Equal(ChrW(27) & "E" & Space(33) & "SALES REGISTER" & ChrW(27) & "F", oPrint.aLines(0))
        ' A width of 0 fills the condensed line of 136 characters, between SI and DC2.
        Assert.Equal(ChrW(15) & New String("="c, 136) & ChrW(18), oPrint.aLines(1))
        Assert.Equal(ChrW(12), oPrint.aLines(2))
    End Sub

    <Fact>
    Public Sub ReportColumnsArePaddedAndCutToTheirWidth()
        ' Str right-aligns the number with the given decimals inside the width. "12.50" is five
        ' characters, so five spaces lead it in a width of 10.
        Assert.Equal("     12.50", Class1.Str(12.5, 10, 2))
        ' Padr pads on the right and Padl cuts from the left end, so both keep the first
        ' characters of the value.
        Assert.Equal("AB  ", Class1.Padr("AB", 4))
        ' Both paddings cut an over-long value to its first characters.
        Assert.Equal("ABC", Class1.Padl("ABCDEF", 3))
        ' BillChr joins the bill number and its suffix with a slash.
        Assert.Equal("12/A", Class1.BillChr(12, "A"))
    End Sub

    <Fact>
    Public Sub AmountsInWordsUseLakhGroupingAndKeepThePaise()
        ' 1234567 groups as 12 | 34 | 567 and reads as twelve lakh, thirty four thousand and five
        ' hundreds sixty seven. The amount is whole, so no paise words follow.
        Assert.Equal("Rupees Twelve Lakh Thirty Four Thousand Five Hundreds Sixty Seven Only", Class1.RupeesToWord(1234567, "Rupees", ""))
        ' The .5 is read as fifty paise and joined to the rupee words with "and".
        Assert.Equal("Rupees One Thousand Two Hundreds Thirty Four and Fifty Paise Only", Class1.RupeesToWord(1234.5, "Rupees", "Paise"))
    End Sub

    <Fact>
    Public Sub InsertQuotesTextAndWritesDatesAsSqlDates()
        ' Each field is a name, its value and two flags. A fifth element "D" makes the value a
        ' date.
        Dim aField()() As String = {New String() {"Name", "O'Neil", "0", "0"}, New String() {"BillDate", "2024-03-15", "0", "0", "D"}}
        ' True builds an Insert. The single quote in the name is doubled, and the ISO date is
        ' written as month-name text.
        Dim cSql As String = Class1.PrepareStatement(True, "PartyMst", aField, " ")
        Assert.Equal("Insert Into PartyMst ( Name, BillDate ) Values ( 'O''Neil', 'Mar 15 2024' )", cSql)
    End Sub

    <Fact>
    Public Sub UpdateAddsOrTakesOffWhenTheUpdateTypeAsks()
        ' This is how a saved grid row pushes its quantity into the stock of the linked row.
        Dim aField()() As String = {New String() {"Stock", "5", "0", "1"}, New String() {"Issued", "2", "0", "-1"}, New String() {"Remark", "X", "0", "0"}}
        ' False builds an Update. A fourth element of 1 gives Stock = Stock + 5, -1 gives Issued =
        ' Issued - 2, and 0 gives a plain quoted assignment. The Where text is appended after a
        ' space, hence the double space before it.
        Dim cSql As String = Class1.PrepareStatement(False, "ItemMst", aField, " Where ItemId = 7")
        Assert.Equal("Update ItemMst Set Stock = Stock + 5, Issued = Issued - 2, Remark = 'X'  Where ItemId = 7", cSql)
    End Sub

    <Fact>
    Public Sub GridFooterSumsCountsAndAveragesItsColumns()
        Using oForm As New Form
            Dim oGrid As New SLGrid
            oForm.Controls.Add(oGrid)
            ' With no new-row placeholder, RowCount counts only the rows added, so RowCount - 1 is
            ' always the row just added.
            oGrid.AllowUserToAddRows = False
            ' The last argument picks the footer: COUNT over two items gives 2, AVG of 4 and 2
            ' gives 3, and SUM of 100.5 and 250 gives 350.5.
            oGrid.AddColumn("Item", "Item", 20, "C", " ", True, False, "", False, Class1.FooterType.COUNT)
            oGrid.AddColumn("Qty", "Qty", 8, "N", " ", True, False, "", False, Class1.FooterType.AVG)
            oGrid.AddColumn("Amount", "Amount", 10, "N", " ", True, False, "", False, Class1.FooterType.SUM)
            For Each aRow In {New Object() {"SHIRT", 4, 100.5}, New Object() {"TROUSER", 2, 250}}
                ' Each pass adds a row and points nRowIndex at it, and the name indexer below
                ' writes into that row.
                oGrid.AddRow(0) = 1
                oGrid.nRowIndex = oGrid.RowCount - 1
                oGrid("Item") = aRow(0)
                oGrid("Qty") = aRow(1)
                oGrid("Amount") = aRow(2)
            Next
            ' The footers are read back only after GridTotal has worked them out.
            oGrid.GridTotal()
            Assert.Equal(2.0, oGrid.FooterValue("Item"))
            Assert.Equal(3.0, oGrid.FooterValue("Qty"))
            Assert.Equal(350.5, oGrid.FooterValue("Amount"))
            Assert.Equal("N", oGrid.GetColumnDataType("Amount"))
        End Using
    End Sub

    <Fact>
    Public Sub PickedLinkColumnsKeepTheirIdInAHiddenColumn()
        Dim oGrid As New SLGrid
        Dim oCol As New SlGridCol
        oCol.Field = "Party"
        oCol.Whn = Class1.Whn.LINKLIST
        ' A LINKLIST column brings a second column named Field & "_ID". It is marked as a dummy
        ' and numeric, which is why ColumnCount is 2.
        oGrid.AddCol(oCol, 0)
        Assert.Equal(2, oGrid.ColumnCount)
        Dim oId As SlGridCol = CType(oGrid.Columns("Party_ID"), SlGridCol)
        Assert.Equal("Y", oId.DummyCOl)
        Assert.Equal(SlGridCol.COLTYPE.NUMERIC, oId.GridCellType)
    End Sub

    <Fact>
    Public Sub AddLessChargesWorkOutTheFinalAmountFromTheGross()
        ' The charge grid reads the gross from oGrossAmt and writes the result into oFinalAmt as
        ' text.
        Dim oGross As New TextGet, oFinal As New TextGet
        oGross.SetValue = "2000"
        Dim oCharges As New AddLessGrid
        oCharges.oGrossAmt = oGross
        oCharges.oFinalAmt = oFinal
        ' After the name and sign come a percentage and a fixed amount. The sign decides whether
        ' the charge comes off or is added.
        oCharges.Rows.Add("DISCOUNT", "-", 5, 0, 0, "")
        oCharges.Rows.Add("FREIGHT", "+", 0, 50, 0, "")
        ' 5 % of 2000 is 100 off, the freight of 50 is added.
        Assert.Equal(1950.0, oCharges.CalcGrossAmt())
        ' CalcGrossAmt also stores each row's worked charge in its ALAmt cell, and writes the
        ' final amount without decimals.
        Assert.Equal(100.0, oCharges.Rows(0).Cells("ALAmt").Value)
        Assert.Equal("1950", oFinal.SetValue)
    End Sub

    <Fact>
    Public Sub DateBoxesReadShortDatesAndNumberBoxesRefuseExtraDecimals()
        Dim dToday As New Date(2024, 3, 9)
        ' Six digits are read as day, month and two-digit year. Two digits are a day in the month
        ' and year of the given today. A six-digit entry that yields no accepted date comes back
        ' empty.
        Assert.Equal("15-03-2024", txts.ExpandDate("150324", dToday))
        Assert.Equal("15-03-2024", txts.ExpandDate("15", dToday))
        Assert.Equal("", txts.ExpandDate("310224", dToday))
        Dim oAmount As New txts
        oAmount.TextAs = txts.TxtAs.Number
        oAmount.Decimals = 2
        ' Leading zeros are dropped and the value is padded to two decimals. 7.505 has a third
        ' decimal, so Nothing is returned.
        Assert.Equal("7.50", oAmount.NumberText("007.5"))
        Assert.Null(oAmount.NumberText("7.505"))
    End Sub

    <Fact>
    Public Sub MasterFormsShowBrowseButtonsOrOkAndCancel()
        ' The button names must be in the lists before AddMainButtons and AddEditButtons run. The
        ' form is shown because a control on a hidden form reports Visible as False.
        Using oForm As New SuperClass
            oForm.aMainButtons.AddRange(New String() {"ADD", "EDIT", "EXIT"})
            oForm.aEditButtons.AddRange(New String() {"OK", "CANCEL"})
            oForm.AddMainButtons()
            oForm.AddEditButtons()
            oForm.Show()
            oForm.ShowMainButtons()
            Assert.True(oForm.cmdAdd.Visible AndAlso oForm.cmdExit.Visible)
            ' DELETE was not listed, so cmdDelete stays hidden in browse mode too.
            Assert.False(oForm.cmdDelete.Visible OrElse oForm.CmdOk.Visible)
            oForm.ShowEditButtons()
            Assert.True(oForm.CmdOk.Visible AndAlso oForm.cmdCancel.Visible)
            Assert.False(oForm.cmdAdd.Visible)
            oForm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CursorFollowsTheOrderPickedInTheSearchGrid()
        Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
        Using oConn As New MySqlConnection(ServerText)
            oConn.Open()
            ' Any database left by an earlier failed run is dropped before the new one is created.
            Using oCmd As New MySqlCommand("DROP DATABASE IF EXISTS miv_cursortest; CREATE DATABASE miv_cursortest; USE miv_cursortest;" &
                                           "CREATE TABLE party (id INT, name VARCHAR(20)); INSERT INTO party VALUES (1,'ZETA'),(2,'ALPHA'),(3,'MIKE');", oConn)
                oCmd.ExecuteNonQuery()
            End Using
            Try
                Dim oCursor As New sqlCursor("SELECT id, name FROM party ORDER BY id", oConn)
                Assert.Equal(3, oCursor.RecordCount)
                ' Sorting on the second column makes row 1 the first name in order.
                oCursor.OrderBy = 2
                ' MoveTo is one-based. Sorted by name the rows run ALPHA, MIKE, ZETA, so row 3 is
                ' ZETA with id 1.
                oCursor.MoveTo(1)
                Assert.Equal("ALPHA", oCursor("name"))
                oCursor.MoveTo(3)
                Assert.Equal(1, CInt(oCursor(0)))
                ' Moving past the last row sets Eof.
                oCursor.MoveNext()
                Assert.True(oCursor.Eof)
                Using oCmd As New MySqlCommand("INSERT INTO party VALUES (4,'BRAVO')", oConn)
                    oCmd.ExecuteNonQuery()
                End Using
                ' Refresh runs the query again and keeps the chosen order, so the new row falls
                ' second: ALPHA, BRAVO, MIKE, ZETA.
                oCursor.Refresh()
                oCursor.MoveTo(2)
                Assert.Equal("BRAVO", oCursor("name"))
            Finally
                ' The database is dropped even when an assert fails.
                Using oCmd As New MySqlCommand("DROP DATABASE miv_cursortest", oConn)
                    oCmd.ExecuteNonQuery()
                End Using
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DosReportGroupTotalCountsTheRowsAndLeavesOutHiddenColumns()
        Using oForm As New FrmRptPrint1
            Dim oFlags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
            Dim oGridProp As Reflection.PropertyInfo = oForm.GetType.GetProperty("DGVReport", oFlags)
            ' DGVReport is a WithEvents property. Setting it to Nothing detaches its handlers, and
            ' writing the backing field puts the same grid back without attaching them again.
            Dim oSettings As DataGridView = CType(oGridProp.GetValue(oForm), DataGridView)
            ' The grid is kept without its CellValueChanged handler, which renumbers the print order
            ' on each change and under Mono calls itself without end.
            oGridProp.SetValue(oForm, Nothing)
            oForm.GetType.GetField("_DGVReport", oFlags).SetValue(oForm, oSettings)
            oSettings.AllowUserToAddRows = False
            ' Shown, name, caption, size, type, number, print order, width, summary (1 sum, 2 count).
            oSettings.Rows.Add(True, "Item", "Item", 6, "S", 1, "A", 6, 2)
            oSettings.Rows.Add(False, "Code", "Code", 4, "S", 2, "B", 4, 0)
            oSettings.Rows.Add(True, "Qty", "Qty", 5, "N", 3, "C", 5, 1)
            ' Data columns are named Name_Width*10_Type_Summary; the last row is not printed.
            For Each cCol In {"Item_60_S_2", "Code_40_S_0", "Qty_50_N_1"}
                oForm.oDosPrint.Columns.Add(cCol)
            Next
            ' Only the first three rows are printed, so Qty sums 4 + 2 + 1 = 7 and Item counts
            ' three rows.
            For Each aRow In {New Object() {"SHIRT", "C1", "4"}, New Object() {"SHIRT", "C2", "2"}, New Object() {"TIE", "C3", "1"}, New Object() {"", "", "7"}}
                oForm.oDosPrint.Rows.Add(aRow)
            Next
            oForm.oPrint = New DosPrint
            ' Each printed column is one space followed by the value right-aligned in its width.
            ' That gives a space plus "     3" for Item (width 6) and a space plus "    7" for Qty
            ' (width 5).
            oForm.PrintReportData()
            ' Three rows counted under Item and 7 summed under Qty; the hidden Code column takes no room.
            Assert.Equal("      3     7", oForm.oPrint.aLines(oForm.oPrint.aLines.Count - 1))
        End Using
    End Sub

End Class
