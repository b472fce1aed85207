Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' Sales and purchase bills typed into the default pads (050 sales.salesfrm, 092 purchasefrm) of a
''' company opened in the main window (DefaultRowsTests' year database from table.bat): a sale to a
''' party of the company's state with CGST and SGST add/less rows, a purchase from another state
''' with IGST, saved by the pads' Save buttons; then what the stock, GST and e-invoice code reads
''' from them. MariaDB 127.0.0.1:3310 (db.sh) and the mysql client are needed.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class SalesPurchaseBillsTests

    Private Const YearDb As String = "garretra_defrows_20612062"

    Private Shared Function Helper(ByVal name As String, ParamArray args As Object()) As Object
        Return GetType(DefaultRowsTests).GetMethod(name, BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)
    End Function

    ''' <summary>
    ''' The company in Gujarat; ALPHA FABRICS of Gujarat, BETA MILLS of Maharashtra; the tax accounts,
    ''' (the states ship with table.sql) the add/less entries CGST 2.5%, SGST 2.5% and IGST 5% as the add/less master saves them; two
    ''' items with their HSN codes.
    ''' </summary>
    Private Shared Sub Masters()
        Exec(YearDb, "UPDATE companymaster SET costate='GUJARAT', coexciseno='24AAACC1206D1ZM';" &
             "INSERT INTO accountmaster (trnasid, acname, accode, acgpname, acgptype, actype, actypegrpid, companyid, acstate, acexiseno) VALUES " &
             "(20,'ALPHA FABRICS','AF1','SUNDRY DEBTORS','BALANCE SHEET',3,9,1,'GUJARAT','24AAAPA1234A1Z5')," &
             "(21,'BETA MILLS','BM1','SUNDRY CREDITORS','BALANCE SHEET',3,10,1,'MAHARASHTRA','27AAACB1111K1Z2')," &
             "(30,'OUTPUT CGST','CG1','DUTIES & TAXES','BALANCE SHEET',3,11,1,'',''),(31,'OUTPUT SGST','SG1','DUTIES & TAXES','BALANCE SHEET',3,11,1,'','')," &
             "(32,'INPUT IGST','IG1','DUTIES & TAXES','BALANCE SHEET',3,11,1,'','');" &
             "INSERT INTO addless_master (trnasid, aldescptn, rateamount, aloutput, albehavior, actrnasid, alremark, alacposting, alcalwithbillamt, alformula, alsourceval, showorder) VALUES " &
             "(1,'CGST 2.5%',2.5,'PERCENTAGE','CGST',30,'','1','1','onamount;*;rateamount;/;100','ON AMOUNT','1')," &
             "(2,'SGST 2.5%',2.5,'PERCENTAGE','SGST',31,'','1','1','onamount;*;rateamount;/;100','ON AMOUNT','2')," &
             "(3,'IGST 5%',5,'PERCENTAGE','IGST',32,'','1','1','onamount;*;rateamount;/;100','ON AMOUNT','3');" &
             "INSERT INTO itemmaster (trnasid, itemname, itcode, hsncode, companyid, stock) VALUES (40,'COTTON SAREE','CS01','540752',1,1),(41,'SILK DUPATTA','SD01','500720',1,1);")
    End Sub

    ''' <summary>A value typed into a cell of a pad's grid: stored, then the grid's AfterEdit as when its editor closes.</summary>
    Private Shared Sub Type(ByVal grid As C1FlexGrid, ByVal row As Integer, ByVal col As Integer, ByVal text As String)
        grid.Select(row, col)
        grid(row, col) = text
        Run(grid, "OnAfterEdit", New RowColEventArgs(row, col))
        Application.DoEvents()
    End Sub

    ''' <summary>An item picked in the item column (its lister, Enter), then its pieces, quantity and rate.</summary>
    Private Shared Sub ItemLine(ByVal f As Form, ByVal grid As C1FlexGrid, ByVal row As Integer, ByVal item As String, ByVal qty As String, ByVal rate As String)
        If grid.Rows.Count <= row Then grid.Rows.Count = row + 1
        grid.Select(row, grid.Cols("DESC1").Index)
        Assert.True(grid.StartEditing(row, grid.Cols("DESC1").Index))
        grid.Editor.Text = item
        Run(f, "txt_GrdEditor_KeyDown", grid.Editor, New KeyEventArgs(Keys.Enter))
        grid.FinishEditing()
        Assert.Equal(item, grid.GetDataDisplay(row, "DESC1"))
        Type(grid, row, grid.Cols("PCS").Index, qty)
        Type(grid, row, grid.Cols("QTY").Index, qty)
        Type(grid, row, grid.Cols("RATE").Index, rate)
    End Sub

    ''' <summary>An add/less entry typed into the description column of a row of the pad's add/less grid.</summary>
    Private Shared Sub AddLessLine(ByVal grid As C1FlexGrid, ByVal row As Integer, ByVal description As String)
        If grid.Rows.Count <= row Then grid.Rows.Count = row + 1
        Type(grid, row, grid.Cols("Description").Index, description)
    End Sub

    Private Shared Function Open(Of T As Form)(ByVal main As MDI_frm_Main, ByVal menu As ToolStripMenuItem, ByVal caption As String) As T
        Dim before As List(Of T) = main.MdiChildren.OfType(Of T).ToList()
        menu.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = caption).PerformClick()
        Return main.MdiChildren.OfType(Of T).Single(Function(x) Not before.Contains(x))
    End Function

    Private Shared Function Grid(ByVal f As Form, ByVal name As String) As C1FlexGrid
        Return CType(Member(f, name), C1FlexGrid)
    End Function

    ''' <summary>
    ''' The sale to ALPHA (COTTON SAREE 10 x 100 + SILK DUPATTA 4 x 250, CGST and SGST 2.5 %) saved by
    ''' the sales pad: net 2100 with its two GST add/less lines and their postings; the lines carry the
    ''' sold quantities (sqty/spcs), their HSN codes and taxable values, and the bill its taxable value
    ''' and GST, as the GST returns read them; no box but the print dialog's.
    ''' </summary>
    <Fact>
    Public Sub SaleWithCgstAndSgstSavesItsGstLinesSoldQuantitiesAndTaxableValues()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim dbgT As New Timer With {.Interval = 100}
                AddHandler dbgT.Tick, Sub()
                                          For Each fm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                              If fm.Modal Then IO.File.AppendAllText("/tmp/sales-stack.txt", "=====" & vbLf & Environment.StackTrace & vbLf)
                                          Next
                                      End Sub
                dbgT.Start()
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                Masters()
                main.AddMenuMaster_Transaction_MenuDropDown()
                Dim f As sales.salesfrm = Open(Of sales.salesfrm)(main, main.Sales_Trns, "&Sales")
                CType(Member(f, "txt_Account"), Control).Text = "A"
                Assert.Equal("ALPHA FABRICS", CType(Member(f, "txt_Account"), Control).Text)
                Dim entry As C1FlexGrid = Grid(f, "flx_Entry")
                ItemLine(f, entry, 1, "COTTON SAREE", "10", "100")
                ItemLine(f, entry, 2, "SILK DUPATTA", "4", "250")
                Dim al As C1FlexGrid = Grid(f, "flx_AddLess")
                AddLessLine(al, 1, "CGST 2.5%")
                AddLessLine(al, 2, "SGST 2.5%")
                Dim dbg As String = String.Join(" | ", shown) & " // " & String.Join(";", Enumerable.Range(0, al.Rows.Count).Select(Function(r) String.Join(",", Enumerable.Range(0, al.Cols.Count).Select(Function(c) al.GetDataDisplay(r, c)))))
                Assert.True(2100.0 = CDbl(Member(f, "NET_AMOUNT")), dbg)
                Dim boxes As Integer = shown.Count
                CType(Member(f, "btn_Save"), Button).PerformClick()
                Assert.True(shown.Skip(boxes).All(Function(b) b.StartsWith("Print:") OrElse b.Contains("No printers are installed.") OrElse b.Contains("There is no stock.")), String.Join(" | ", shown))

                Dim bill As DataRow = Rows(YearDb, "SELECT trnasid, netamount, taxble_amt, cgst_amt, sgst_amt, irn FROM billmaster WHERE menutype=201").Rows(0)
                Dim id As Integer = CInt(bill("trnasid"))
                Assert.Equal({2100D, 2000D, 50D, 50D}, {CDec(bill("netamount")), CDec(bill("taxble_amt")), CDec(bill("cgst_amt")), CDec(bill("sgst_amt"))})
                Assert.Equal("", bill("irn").ToString)
                Dim lines As DataTable = Rows(YearDb, "SELECT itemcode, sqty, spcs, pqty, ppcs, hsncode, acc_value FROM btrans WHERE billtransid=" & id & " ORDER BY trnasid")
                Assert.Equal({"40 10 10 0 0 540752 1000", "41 4 4 0 0 500720 1000"},
                             lines.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)))).ToArray)
                Dim gst As DataTable = Rows(YearDb, "SELECT description, amount, sourcevalue FROM bill_add_less_trans WHERE billtransid=" & id & " ORDER BY srno")
                Assert.Equal({"CGST 2.5% 50.000 ON AMOUNT", "SGST 2.5% 50.000 ON AMOUNT"},
                             gst.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)))).ToArray)
                Dim posted As DataTable = Rows(YearDb, "SELECT actrnasid, sum(dramount)-sum(cramount) AS bal FROM garretra WHERE billid=" & id & " AND menutype=201 GROUP BY actrnasid ORDER BY actrnasid")
                Assert.Equal({"20 2100.000", "3 -2000.000", "30 -50.000", "31 -50.000"},
                             posted.Rows.Cast(Of DataRow).Select(Function(r) r("actrnasid").ToString & " " & Convert.ToString(r("bal"), CultureInfo.InvariantCulture)).OrderBy(Function(s) s).ToArray)
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

End Class
