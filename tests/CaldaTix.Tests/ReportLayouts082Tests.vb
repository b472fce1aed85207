' Builds one scratch year database for the whole test class by feeding a table dump to the mysql
' command-line client, then running the shared scenario plus an agent, an item code and a linked
' mill outward and inward. Each test opens a report window with no layout file, fills its filters
' through the window's private members, presses its show, preview or print button and checks the
' page texts, bricks or data rows of the report it built. Tests that change rows put them back in
' Finally, because every test in the class shares the fixture. Ink reduces a rendered bitmap to
' the box of its dark pixels, so text drawn at a zoom can be checked for clipping or wrapping.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports Xunit

''' <summary>
''' The year of ReportLayoutsDb with what the report windows of 082 read besides: the agent GAMMA
''' AGENCIES on sales bills 1 and 3, and a mill outward (MO-1, 4 pcs 40 mtrs of COTTON to BETA MILLS,
''' lot L-9) of which the mill inward MI-1 has brought back 2 pcs 18 mtrs, 1 mtr short, 19 confirmed;
''' COTTON has the code C01 and the retail rate 150.
''' </summary>
Public NotInheritable Class ReportLayouts082Db
    Implements IDisposable

    ''' <summary>
    ''' The year database all tests of the class read; its name is what each report window is
    ''' constructed with, and Dispose drops it.
    ''' </summary>
    Friend ReadOnly Db As New P88YearDb("rl_layouts082_test")

    Public Sub New()
        ' No shell is used, so the client's standard input can be redirected and the dump written
        ' straight into it.
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & Db.Name) With {.UseShellExecute = False, .RedirectStandardInput = True}
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(ReportYearDb.DatabaseFile("tabledata.sql")))
            ' Closing standard input ends the dump for the client, and waiting for it to exit
            ' makes sure every table is loaded before the scenario statements below run against
            ' them.
            p.StandardInput.Close()
            p.WaitForExit()
        End Using
        ' The shared scenario runs first because these statements change its rows: bills 1 and 2
        ' (the sales bills numbered 1 and 3) get broker 9, item 1 gets its code and rates, and
        ' bill 5 is an inward whose btrans row points at outward bill 4 through out_bill_id,
        ' bringing back 2 pcs and 18 mtrs with 1 short.
        Db.Exec(ReportLayoutsDb.Scenario &
            "INSERT INTO accountmaster (trnasid,acname,accode,acgpname,acgptype,actype,actypegrpid,cityname) VALUES (9,'GAMMA AGENCIES','AG1','AGENTS','BALANCE SHEET',3,10,'SURAT');" &
            "UPDATE billmaster SET brokercode=9 WHERE trnasid IN (1,2);" &
            "UPDATE itemmaster SET itcode='C01',itemsalerate=120,retail_rate=150,itemdesc='PLAIN' WHERE trnasid=1;" &
            "INSERT INTO billmaster (trnasid,coid,companyid,menutype,mnuactransid,billdate,voucherno,bill,challn,lotno,actrnasid,netamount,upd) VALUES " &
            "(4,1,1,3201,3,'2026-06-20',1,'MO-1','CH-1','L-9',8,400,'0'),(5,1,1,4101,2,'2026-07-10',1,'MI-1','','L-9',8,0,'0');" &
            "INSERT INTO btrans (trnasid,billtransid,srno,itemcode,desc1,companyid,menu_type,party_id,pcs,qty,rate,amount,`short`,conpcs,conqty,out_bill_id) VALUES " &
            "(4,4,1,1,'COTTON',1,3201,8,4,40,10,400,0,0,0,0),(5,5,1,1,'COTTON',1,4101,8,2,18,0,0,1,2,19,4);")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The pooled connections the report windows left are cleared first, so none stays open on
        ' the database that Db.Dispose then drops.
        MySql.Data.MySqlClient.MySqlConnection.ClearAllPools()
        Db.Dispose()
    End Sub
End Class

''' <summary>
''' The report windows of 082 whose report classes carry no layout (Brokerage List, Product Monthly
''' Analysis, Mill Outstanding List, Generate Barcode): with no layout file chosen, Show lays the report out over the
''' rows it hands over (GARRETRA.Printer.ReportBands), with the company, title and period above them; and the
''' Account Master List's preview as drawn at the preview's zoom.
''' </summary>
<Collection("ReportLayouts")>
Public Class ReportLayouts082Tests
    Implements IClassFixture(Of ReportLayouts082Db)

    ''' <summary>
    ''' Each report window is constructed with this name.
    ''' </summary>
    Private ReadOnly _Name As String
    ''' <summary>
    ''' Kept for the tests that edit rows of the shared year and restore them afterwards.
    ''' </summary>
    Private ReadOnly _Db As P88YearDb

    Public Sub New(ByVal fixture As ReportLayouts082Db)
        _Name = fixture.Db.Name
        _Db = fixture.Db
    End Sub

    ''' <summary>
    ''' Clicks Show, takes the report out of the window member named by report, and closes the
    ''' window only after that member has been read; the texts come from the report's printing
    ''' system afterwards.
    ''' </summary>
    Private Shared Function Page(ByVal w As Form, ByVal report As String) As List(Of String)
        ReportLayoutsTests.Btn(w, "btnShow").PerformClick()
        Dim rep As XtraReport = CType(ReportYearDb.Member(w, report), XtraReport)
        w.Close()
        Return ReportLayoutsTests.PageText(rep)
    End Function

    <Fact>
    Public Sub BrokerageList_AtARateTyped_PreviewsTheAgentsBillsWithTheirBrokerage()
        ' Brokerage at 2 percent of each of the agent's bills: 2000 × 2 / 100 = 40 and 2500 × 2 /
        ' 100 = 50, so the total line reads 90 under the bills' 4500.
        ReportLayoutsTests.InYear(
            Sub(parent)
                Dim w As New GARRETRA.Printing.xtraBrokerage(_Name)
                w.XShow(parent, 1, 1, "20262027")
                CType(ReportYearDb.Member(w, "CHK_BILL_DATE"), CheckEdit).Checked = True
                ' The agent's account id, 9, is the checked combo's edit value, the same id the
                ' fixture wrote into billmaster.brokercode.
                CType(ReportYearDb.Member(w, "cmbchkAgent"), CheckedComboBoxEdit).SetEditValue("9")
                CType(ReportYearDb.Member(w, "txtBrokerage"), TextEdit).Text = "2"
                Dim p As List(Of String) = Page(w, "_xtra_Brokeragerepo")
                ReportLayoutsTests.AssertRow(p, "SIGMA TRADERS", "SURAT GUJARAT", "01/04/2026 to 31/03/2027", "BROKERAGE LIST")
                ReportLayoutsTests.AssertRow(p, "GAMMA AGENCIES", "02/05/2026", "1", "1", "ALPHA FABRICS", "2000.00", "2000.00", "2.00", "40.00")
                ReportLayoutsTests.AssertRow(p, "10/06/2026", "3", "3", "BETA MILLS", "2500.00", "2500.00", "2.00", "50.00")
                ReportLayoutsTests.AssertRow(p, "TOTAL", "", "", "", "4500.00", "4500.00", "", "90.00")
            End Sub)
    End Sub

    <Fact>
    Public Sub ProductMonthlyAnalysis_WithoutLayout_PreviewsEachItemsQuantityByMonth()
        ReportLayoutsTests.InYear(
            Sub(parent)
                Dim w As New GARRETRA.Printing.xtraItmAnlysis(_Name)
                w.XShow(parent, 1, 1)
                CType(ReportYearDb.Member(w, "mtbTo"), MaskedTextBox).Text = "31/03/2027"
                Dim p As List(Of String) = Page(w, "_xtraItmAnlysisrepo")
                ReportLayoutsTests.AssertRow(p, "SIGMA TRADERS", "SURAT GUJARAT", "01/04/2026 to 31/03/2027", "PRODUCT MONTHLY ANALYSIS")
                ' COTTON's last amount, 118, is its monthly quantities added: 60 from the 20 sold
                ' and 40 bought in the same month, 40 sent to the mill and 18 back; the total line
                ' adds SILK's 10 to reach 128.
                ReportLayoutsTests.AssertRow(p, "COTTON", "0.00", "60.00", "40.00", "18.00", "0.00", "0.00", "0.00", "0.00", "0.00", "0.00", "0.00", "0.00", "12.00", "118.00")
                ReportLayoutsTests.AssertRow(p, "SILK", "0.00", "0.00", "10.00", "0.00")
                ReportLayoutsTests.AssertRow(p, "TOTAL", "0.00", "60.00", "50.00", "18.00", "0.00", "0.00", "0.00", "0.00", "0.00", "0.00", "0.00", "0.00", "13.00", "128.00")
            End Sub)
    End Sub

    <Fact>
    Public Sub MillOutstandingList_WithoutLayout_PreviewsTheOutwardWithWhatCameBackAndItsBalance()
        ReportLayoutsTests.InYear(
            Sub(parent)
                Dim w As New GARRETRA.Printing.xtraMillPendlst(_Name)
                w.XShow(parent, 1, 1)
                CType(ReportYearDb.Member(w, "mskTodt"), MaskedTextBox).Text = "31/03/2027"
                Dim p As List(Of String) = Page(w, "_xtraMillPendlstrepo")
                ReportLayoutsTests.AssertRow(p, "SIGMA TRADERS", "SURAT GUJARAT", "MILL OUTSTANDING LIST", "01/04/2026 to 31/03/2027")
                ' The outward's 40 mtrs less the 18 back and the 1 short leaves 21 mtrs; of its 4
                ' pcs, 2 came back.
                ReportLayoutsTests.AssertRow(p, "20/06/2026", "1", "CH-1", "BETA MILLS", "L-9", "COTTON", "4.00", "40.00", "10/07/2026", "1", "2", "18.00", "1.00", "21.00")
                ReportLayoutsTests.AssertRow(p, "TOTAL", "", "", "", "", "", "4.00", "40.00", "", "", "2.00", "18.00", "1.00", "21.00")
            End Sub)
    End Sub

    <Fact>
    Public Sub MillOutstandingList_ALongPartyName_GrowsItsRowToAllItsLines_WithTheTotalBelow()
        ' The mill is renamed on the shared database and given its name back in Finally, so the
        ' other tests see the usual name whatever this one does.
        _Db.Exec("UPDATE accountmaster SET acname='BETA MILLS AND WEAVING WORKS PRIVATE LIMITED' WHERE trnasid=8;")
        Try
            ReportLayoutsTests.InYear(
                Sub(parent)
                    Dim w As New GARRETRA.Printing.xtraMillPendlst(_Name)
                    w.XShow(parent, 1, 1)
                    CType(ReportYearDb.Member(w, "mskTodt"), MaskedTextBox).Text = "31/03/2027"
                    ReportLayoutsTests.Btn(w, "btnShow").PerformClick()
                    ' Only the first page's bricks are searched: the party's row and the total
                    ' line are both expected on it.
                    Dim bricks As List(Of DevExpress.XtraPrinting.Brick) = CType(ReportYearDb.Member(w, "_xtraMillPendlstrepo"), XtraReport).PrintingSystem.Pages(0).Bricks
                    w.Close()
                    Dim party As DevExpress.XtraPrinting.Brick = bricks.First(Function(b) b.Text.StartsWith("BETA MILLS AND"))
                    Dim total As DevExpress.XtraPrinting.Brick = bricks.First(Function(b) b.Text = "TOTAL")
                    ' The name takes three lines or more in its cell: the row is that tall, and the totals stand right below it.
                    Assert.True(party.Bounds.Height >= 3 * party.Font.Height, "Row height " & party.Bounds.Height)
                    ' The total line's top must touch the grown row's bottom, so the taller row
                    ' pushes the totals down instead of overlapping them.
                    Assert.Equal(party.Bounds.Bottom, total.Bounds.Top)
                End Sub)
        Finally
            _Db.Exec("UPDATE accountmaster SET acname='BETA MILLS' WHERE trnasid=8;")
        End Try
    End Sub

    <Fact>
    Public Sub AccountMasterList_ASixFigureAmount_IsDrawnWholeOnItsOneLine_AtThePreviewsZoom()
        ' SALES A/C's CR AMT becomes 2000 + 178500 = 180500.00, a text that fits its cell at scale 1 and is measured wider at the preview's 0.96.
        _Db.Exec("UPDATE garretra SET cramount=178500 WHERE trnasid=6;")
        Try
            ' The credit of garretra row 6 goes back to 2500 in Finally, leaving the shared year's
            ' totals as the other tests expect them.
            ReportLayoutsTests.InYear(
                Sub(parent)
                    IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "acmstlst"))
                    Dim list As New GARRETRA.Printing.xtraMasterList(_Name)
                    list.xShow(parent, 1, "TRADERS")
                    ReportLayoutsTests.Btn(list, "btnPreview").PerformClick()
                    Dim page As DevExpress.XtraPrinting.Page = CType(ReportYearDb.Member(list, "_xtraMasterListrepo"), XtraReport).PrintingSystem.Pages(0)
                    list.Close()
                    Dim cell As DevExpress.XtraPrinting.Brick = page.Bricks.First(Function(b) b.Text = "180500.00")
                    Dim s As Single = 0.96F
                    ' The page as the preview draws it at 100 %, and the amount alone drawn on one line at that scale.
                    Dim drawn As Rectangle, whole As Rectangle
                    ' The bitmap is one pixel larger than the scaled page each way, so rounding
                    ' the scaled size down never cuts off its last row or column of pixels.
                    Using bmp As New Bitmap(CInt(page.PageSize.Width * s) + 1, CInt(page.PageSize.Height * s) + 1), g As Graphics = Graphics.FromImage(bmp)
                        g.Clear(Color.White)
                        g.ScaleTransform(s, s)
                        DevExpress.XtraPrinting.PageRenderer.Draw(g, page)
                        Dim box As RectangleF = cell.Bounds
                        ' The cell's box is scaled and shrunk inwards, 2 pixels on the left and
                        ' top and 1 on the right and bottom, so the cell's border lines fall
                        ' outside the area whose ink is measured.
                        drawn = Ink(bmp, Rectangle.FromLTRB(CInt(Math.Ceiling(box.Left * s)) + 2, CInt(Math.Ceiling(box.Top * s)) + 2, CInt(Math.Floor(box.Right * s)) - 1, CInt(Math.Floor(box.Bottom * s)) - 1))
                    End Using
                    Using bmp As New Bitmap(200, 50), g As Graphics = Graphics.FromImage(bmp)
                        g.Clear(Color.White)
                        g.ScaleTransform(s, s)
                        ' The same text in the same font drawn alone at the same scale gives the
                        ' ink of the amount on one unbroken line, the yardstick for the cell's
                        ' ink.
                        g.DrawString(cell.Text, cell.Font, Brushes.Black, 10, 10)
                        whole = Ink(bmp, New Rectangle(0, 0, 200, 50))
                    End Using
                    ' One line high (not "180500.0" over a cut "0"), and as wide as the whole amount.
                    Assert.True(drawn.Height <= whole.Height + 1, "Ink " & drawn.ToString() & ", the amount on one line " & whole.ToString())
                    ' Ink at least as wide as the yardstick, less one pixel, means no digit was
                    ' cut off at the cell's right edge.
                    Assert.True(drawn.Width >= whole.Width - 1, "Ink " & drawn.ToString() & ", the amount on one line " & whole.ToString())
                End Sub)
        Finally
            _Db.Exec("UPDATE garretra SET cramount=2500 WHERE trnasid=6;")
        End Try
    End Sub

    <Fact>
    Public Sub AccountMasterList_TheBoldTotal_StaysInsideItsCell_AtEveryZoomStep()
        ' CR AMT's TOTAL becomes 183500.00, in bold, a text that fits its cell at scale 1 and is measured wider at 83 %, 110 % and 121 %.
        _Db.Exec("UPDATE garretra SET cramount=178500 WHERE trnasid=6;")
        Try
            ' The bold total is 7500, the list's usual CR AMT total, less the 2500 replaced plus
            ' 178500: 183500.
            ReportLayoutsTests.InYear(
                Sub(parent)
                    IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "acmstlst"))
                    Dim list As New GARRETRA.Printing.xtraMasterList(_Name)
                    list.xShow(parent, 1, "TRADERS")
                    ReportLayoutsTests.Btn(list, "btnPreview").PerformClick()
                    Dim page As DevExpress.XtraPrinting.Page = CType(ReportYearDb.Member(list, "_xtraMasterListrepo"), XtraReport).PrintingSystem.Pages(0)
                    list.Close()
                    ' The bold total's box at scale 1, read once and scaled for each zoom step
                    ' below.
                    Dim box As RectangleF = page.Bricks.First(Function(b) b.Text = "183500.00").Bounds
                    ' The preview's zoom steps by Ctrl+wheel (x 1.1) from 68 % to 146 %, drawn as at the preview's 0.96 a 100 %.
                    For n As Integer = -4 To 4
                        ' n runs from -4 to 4, so s goes from 1.1^-4 × 0.96 ≈ 0.656 up to 1.1^4 ×
                        ' 0.96 ≈ 1.405, nine zoom steps in all.
                        Dim s As Single = CSng(Math.Pow(1.1, n)) * 0.96F
                        Using bmp As New Bitmap(CInt(page.PageSize.Width * s) + 1, CInt(page.PageSize.Height * s) + 1), g As Graphics = Graphics.FromImage(bmp)
                            g.Clear(Color.White)
                            g.ScaleTransform(s, s)
                            DevExpress.XtraPrinting.PageRenderer.Draw(g, page)
                            ' Right of the left border's pixel the amount leaves a clear column (not struck by the border, over DR AMT's 7500.00), on one line.
                            Dim inside As Rectangle = Rectangle.FromLTRB(CInt(Math.Floor(box.Left * s)) + 1, CInt(Math.Ceiling(box.Top * s)) + 2, CInt(Math.Floor(box.Right * s)) - 1, CInt(Math.Floor(box.Bottom * s)) - 1)
                            Dim drawn As Rectangle = Ink(bmp, inside)
                            ' Ink that starts right of the area's left edge leaves that column
                            ' clear, and ink shorter than the area means the amount was not
                            ' wrapped onto a second line.
                            Assert.True(drawn.Left > inside.Left AndAlso drawn.Height < inside.Height, "At " & s & ": ink " & drawn.ToString() & " between the borders " & inside.ToString())
                        End Using
                    Next
                End Sub)
        Finally
            _Db.Exec("UPDATE garretra SET cramount=2500 WHERE trnasid=6;")
        End Try
    End Sub

    ''' <summary>The bounds of the dark pixels of bmp inside area.</summary>
    Private Shared Function Ink(ByVal bmp As Bitmap, ByVal area As Rectangle) As Rectangle
        ' Minimums start at Integer.MaxValue and maximums at -1, so x1 still below zero after the
        ' scan means no dark pixel was found.
        Dim x0 As Integer = Integer.MaxValue, y0 As Integer = Integer.MaxValue, x1 As Integer = -1, y1 As Integer = -1
        For x As Integer = area.Left To area.Right - 1
            For y As Integer = area.Top To area.Bottom - 1
                ' A pixel counts as ink when its brightness is below 0.5; the white background
                ' reads 1.
                If bmp.GetPixel(x, y).GetBrightness() < 0.5 Then x0 = Math.Min(x0, x) : x1 = Math.Max(x1, x) : y0 = Math.Min(y0, y) : y1 = Math.Max(y1, y)
            Next
        Next
        ' Right and bottom are one past the last dark pixel, matching Rectangle's exclusive edges;
        ' area must lie inside the bitmap, because GetPixel throws outside it.
        Return If(x1 < 0, Rectangle.Empty, Rectangle.FromLTRB(x0, y0, x1 + 1, y1 + 1))
    End Function

    <Fact>
    Public Sub GenerateBarcode_ProductsTicked_PreviewsTheirLabelsWithoutLayout()
        ReportLayoutsTests.InYear(
            Sub(parent)
                Dim w As New GARRETRA.Printing.xtraGenBarcd(_Name)
                w.XShow(parent, 1)
                ' Both products ticked in their SEL check cells.
                Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(ReportYearDb.Member(w, "GridView1"), DevExpress.XtraGrid.Views.Grid.GridView)
                ' Ticking the first two grid rows selects both items; which item stands in which
                ' row is the grid's order.
                view.SetRowCellValue(0, "SEL", True) : view.SetRowCellValue(1, "SEL", True)
                ReportLayoutsTests.Btn(w, "btnPrint").PerformClick()
                Dim rep As XtraReport = CType(ReportYearDb.Member(w, "_barcode_xtra_itmcode"), XtraReport)
                w.Close()
                Dim p As List(Of String) = ReportLayoutsTests.PageText(rep)
                ' COTTON's label row follows the headings: its code C01, name, description, an
                ' empty group cell, and 150 under both SRATE and MRP.
                ReportLayoutsTests.AssertRow(p, "BARCODE", "DESC1", "DESC2", "GRPNAME", "SRATE", "MRP", "C01", "COTTON", "PLAIN", " ", "150.00", "150")
                Assert.Contains("SILK", p)
            End Sub)
    End Sub

    <Fact>
    Public Sub MillOutstandingList_TheOutwardsAmount_IsWhatIsLeftAtItsRate_UnderItsMonth()
        ReportLayoutsTests.InYear(
            Sub(parent)
                Dim w As New GARRETRA.Printing.xtraMillPendlst(_Name)
                w.XShow(parent, 1, 1)
                CType(ReportYearDb.Member(w, "mskTodt"), MaskedTextBox).Text = "31/03/2027"
                ReportLayoutsTests.Btn(w, "btnShow").PerformClick()
                ' The rows the window handed to the report: its DataSource is a DataSet whose
                ' first table holds them.
                Dim rows As DataTable = CType(CType(ReportYearDb.Member(w, "_xtraMillPendlstrepo"), XtraReport).DataSource, DataSet).Tables(0)
                w.Close()
                Dim mo As DataRow = rows.Select("LOTNO='L-9'").Single()
                ' MO-1: 40 mtrs out at 10, 18 back and 1 short, so 21 mtrs at 10 are left; sent in June 2026.
                Assert.Equal(210.0, CDbl(mo("AMOUNT")))
                ' 21 mtrs left at rate 10 give the 210 above; MONTH_HEADER holds the outward's
                ' year followed by its month, compared as a Long.
                Assert.Equal(202606L, CLng(mo("MONTH_HEADER")))
            End Sub)
    End Sub

    <Fact>
    Public Sub AccountMasterList_AnAccountWithAgencyEntries_ShowsItsLedgerTotalsOnce()
        ' SALES A/C has two ledger entries (credits 2000 and 2500) and now two agency entries as well.
        _Db.Exec("INSERT INTO garretra_agency (trnasid,acdate,actrnasid,refactrnasid,companyid,menutype,billid,dramount,cramount,voucherno,bill,tallied) VALUES " &
                 "(3,'2026-05-02',3,8,1,100201,1,100,0,'3','A-3','0'),(4,'2026-06-10',3,8,1,100201,2,200,0,'4','A-4','0');")
        ' The two agency rows are deleted in Finally, so the other tests of the shared year see
        ' the scenario's agency lines only.
        Try
            ReportLayoutsTests.InYear(
                Sub(parent)
                    IO.Directory.CreateDirectory(IO.Path.Combine(My.Application.Info.DirectoryPath, "Reports", "acmstlst"))
                    Dim list As New GARRETRA.Printing.xtraMasterList(_Name)
                    list.xShow(parent, 1, "TRADERS")
                    ReportLayoutsTests.Btn(list, "btnPreview").PerformClick()
                    Dim p As List(Of String) = ReportLayoutsTests.PageText(CType(ReportYearDb.Member(list, "_xtraMasterListrepo"), XtraReport))
                    list.Close()
                    ' CR AMT 4500 is only the two ledger credits, 2000 + 2500, and DR AMT stays
                    ' 0.00: the agency debits of 100 and 200 neither add to it nor make the
                    ' account's row appear twice.
                    ReportLayoutsTests.AssertRow(p, "SALES A/C", "SALES ACCOUNTS", "", "", "", "0.00", "4500.00")
                End Sub)
        Finally
            _Db.Exec("DELETE FROM garretra_agency WHERE trnasid IN (3,4);")
        End Try
    End Sub

End Class
