' Builds windows that the main window's menu opens and checks the state each one reaches once its
' own private set-up methods have run. Private members are reached through the Masters074Tests
' helpers Member and Run, and any dialog raised along the way is closed by the CloseDialogsSoon
' timer. Every test except the first creates Db with NewYearDatabase, seeds rows with Exec and
' drops the database in Finally, so the next test starts from empty tables. Three tests switch the
' thread to en-GB before building a form and restore the old culture in Finally, even when an
' assertion fails.
Imports Xunit
Imports H = CaldaTix.Tests.Masters074Tests

''' <summary>
''' Windows that the main window's menu opens and that failed on opening: GSTR-2B (065) and the
''' multiple journal (100) read their image lists from their resources, the priority setting
''' dialog (026) returns from ShowMeNow disposed instead of throwing, Generate Barcode (082)
''' lists the designs in its design grid, the sales return (049) lists its add/less entries and
''' the purchase bill (092) lists the items for a new bill. Helpers and scratch database as in
''' Masters074Tests.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class MenuWindowsTests

    ''' <summary>
    ''' Shared by every scratch-database test here; the Collection attribute keeps these tests from
    ''' running in parallel with the others in ProcedureScratchDb.
    ''' </summary>
    Private Const Db As String = "garretra_menufix_windows"

    ''' <summary>
    ''' Joins the keys of the named ImageList in list order, so one string comparison checks both
    ''' which images loaded and their order. Cast(Of String) is needed because Keys is a non-generic
    ''' StringCollection.
    ''' </summary>
    Private Shared Function Keys(ByVal f As Form, ByVal name As String) As String
        Return String.Join(",", CType(H.Member(f, name), ImageList).Images.Keys.Cast(Of String))
    End Function

    <Fact>
    Public Sub Gstr2bAndMultipleJournal_ReadTheirImageListsFromTheirResources()
        ' Built against defaultsas with no scratch database; it is released through its own
        ' CloseMe rather than a Using block.
        Dim gst As New GARRETRA.GST.xtraGSTR2B("defaultsas")
        Assert.Equal("save.png,Block-icon.png", Keys(gst, "ImgList"))
        H.Run(gst, "CloseMe")

        Dim jour As New GARRETRA.Transactions.xtraAutoEntries("defaultsas")
        Assert.Equal("garretra.png,menus.png", Keys(jour, "imgList"))
        Assert.Equal("001_01.png,001_02.png,001_09.png", Keys(jour, "ImgLstGrd"))
        H.Run(jour, "CloseMe")
    End Sub

    <Fact>
    Public Sub PrioritySetting_ClosesAndIsDisposedAfterItsDialog()
        H.NewYearDatabase(Db)
        Try
            ' Declared outside the Using block so that IsDisposed can be read after the block
            ' ends.
            Dim f As New GARRETRA.Masters.PrioritySet
            ' Closed while it loads, as Close [Esc] can do while Load shows its progress.
            AddHandler f.Load, Sub() f.Close()
            ' The closer disposes with the owner, so a message box that Load raises cannot block
            ' ShowMeNow.
            Using owner As New Form, closer = H.CloseDialogsSoon()
                owner.Show()
                ' Must return rather than throw, although the form closes while it loads.
                f.ShowMeNow(owner, Db, 1)
            End Using
            Assert.True(f.IsDisposed)
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub GenerateBarcode_ListsTheDesignsInItsDesignGrid()
        H.NewYearDatabase(Db)
        Try
            ' The design's qualityid '4' matches the trnasid of item 4, GREY.
            H.Exec("INSERT INTO " & Db & ".itemmaster (trnasid,itemname) VALUES (4,'GREY');" &
                   "INSERT INTO " & Db & ".designmaster (trnasid,design,qualityid,rate) VALUES (9,'D-101','4',250);")
            Using f As New GARRETRA.Printing.xtraGenBarcd(Db), closer = H.CloseDialogsSoon()
                H.Run(f, "LoadDesigns")
                Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(H.Member(f, "gvDesgn"), DevExpress.XtraGrid.Views.Grid.GridView)
                Assert.Equal(1, view.RowCount)
                ' Checks the caption and the hidden id column as well as the row count, so the
                ' grid setup is tested along with the data.
                Assert.Equal("CATALOGUE", view.Columns("cat").Caption)
                Assert.False(view.Columns("desgid").Visible)
            End Using
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub
    <Fact>
    Public Sub SalesReturn_ListsTheAddLessEntriesInItsAddLessGrid()
        H.NewYearDatabase(Db)
        Try
            ' showorder gives the order; the expected combo list is the upper-cased descriptions,
            ' each followed by '|'.
            H.Exec("INSERT INTO " & Db & ".addless_master (trnasid,aldescptn,showorder) VALUES (1,'Freight','1'),(2,'Gst 5%','2');")
            Using parent As New Form With {.IsMdiContainer = True}, closer = H.CloseDialogsSoon()
                Dim f As New salereturn.salereturnfrm(parent, Db, 1, "2065-2066", 1, 0)
                ' Must run first, so that flx_AddLess has columns before column 1's ComboList is
                ' filled.
                H.Run(f, "InitilizeGrd")
                H.Run(f, "LoadAddLessDescriptionsToGrd")
                Assert.Equal("FREIGHT|GST 5%|", CType(H.Member(f, "flx_AddLess"), C1.Win.C1FlexGrid.C1FlexGrid).Cols(1).ComboList)
                ' Created outside the Using block, so it is disposed here, before its MDI parent.
                f.Dispose()
            End Using
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub
    <Fact>
    Public Sub PurchaseBill_ListsTheItemsForANewBill()
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        H.NewYearDatabase(Db)
        Try
            H.Exec("INSERT INTO " & Db & ".itemmaster (trnasid,itemname,itcode) VALUES (4,'GREY POPLIN','GP');")
            Using f As New GARRETRA.Purchases.purchasefrm(Nothing, Db, 1, "2065-2066", 1, 0, 0), closer = H.CloseDialogsSoon()
                ' CommonSettings(False) must report success before RefreshItemList binds the item
                ' table.
                Assert.True(CBool(H.Run(f, "CommonSettings", False)))
                H.Run(f, "RefreshItemList")
                Dim items As DataTable = TryCast(CType(H.Member(f, "flx_ItemList"), C1.Win.C1FlexGrid.C1FlexGrid).DataSource, DataTable)
                Assert.NotNull(items)
                Assert.Equal("GREY POPLIN", items.Rows(0)("ItemName").ToString)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub
    <Fact>
    Public Sub MultipleJournal_MonthlyCustomDay31FallsOnTheLastDayOfAShortMonth()
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        H.NewYearDatabase(Db)
        Try
            ' The company row gives a year from 2065-04-01 to 2066-03-31, which holds the April to
            ' July range typed below.
            H.Exec("INSERT INTO " & Db & ".companymaster (trnasid,coname,fromdt,todate,decimals) VALUES (1,'STUB TEXTILES','2065-04-01','2066-03-31','2');")
            Using parent As New Form With {.IsMdiContainer = True}, closer = H.CloseDialogsSoon()
                parent.Show()
                Dim f As New GARRETRA.Transactions.xtraAutoEntries(Db)
                f.ShowMeNow(parent, 1, 1, "2065-2066")
                ' Per the test's name, these choices select a monthly period with a custom day.
                CType(H.Member(f, "cmbPerid"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 3
                CType(H.Member(f, "rbDayFilters"), DevExpress.XtraEditors.RadioGroup).SelectedIndex = 2
                CType(H.Member(f, "spinCustDay"), Control).Text = "31"
                CType(H.Member(f, "txtFrom"), Control).Text = "01/04/2065"
                CType(H.Member(f, "txtTo"), Control).Text = "31/07/2065"
                CType(H.Member(f, "txtAmount"), Control).Text = "900"
                ' Day 31 of April is its last day.
                Assert.True(CBool(H.Run(f, "GenerateEntries", False)))
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(H.Member(f, "flxEntry"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' April has 30 days, so day 31 becomes 30/04/2065; May has 31, so 31/05/2065. The
                ' en-GB culture gives the dd/MM/yyyy display.
                Assert.Equal("30/04/2065 31/05/2065", grid.GetDataDisplay(1, "dat") & " " & grid.GetDataDisplay(2, "dat"))
                f.Close()
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub
    <Fact>
    Public Sub MultipleJournal_ChargeLineNotSaved_RowSaveFails()
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
        H.NewYearDatabase(Db)
        Try
            H.Exec("INSERT INTO " & Db & ".companymaster (trnasid,coname,fromdt,todate,decimals) VALUES (1,'STUB TEXTILES','2065-04-01','2066-03-31','2');" &
                   "INSERT INTO " & Db & ".addless_master (trnasid,aldescptn,albehavior,actrnasid,alsourceval) VALUES (1,'FREIGHT','ADD',7,'Gross Amount');")
            Using parent As New Form With {.IsMdiContainer = True}, closer = H.CloseDialogsSoon()
                parent.Show()
                Dim f As New GARRETRA.Transactions.xtraAutoEntries(Db)
                f.ShowMeNow(parent, 1, 1, "2065-2066")
                Dim al As C1.Win.C1FlexGrid.C1FlexGrid = CType(H.Member(f, "flx_AddLess"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' Setting the check in code raises no AfterEdit, so the handler is called by hand
                ' to take up the freight line.
                al.SetCellCheck(1, al.Cols("SEL").Index, C1.Win.C1FlexGrid.CheckEnum.Checked)
                H.Run(f, "flx_AddLess_AfterEdit", al, New C1.Win.C1FlexGrid.RowColEventArgs(1, al.Cols("SEL").Index))
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(H.Member(f, "flxEntry"), C1.Win.C1FlexGrid.C1FlexGrid)
                grid.Rows.Count = 2
                ' Gross 1000 plus 50 in column "1" gives the amount 1050.
                grid(1, "dat") = "01/05/2065" : grid(1, "rem") = "RENT" : grid(1, "gamt") = 1000 : grid(1, "amt") = 1050 : grid(1, "1") = 50
                ' The freight line cannot be stored: its table has lost a column the form writes.
                H.Exec("ALTER TABLE " & Db & ".bill_add_less_trans DROP COLUMN remark")
                ' SaveBillAddLess must report False instead of throwing when its insert fails.
                Assert.False(CBool(H.Run(f, "SaveBillAddLess", 301, 1, "01/05/2065", 1, 1, 3, 1, True, True)))
                f.Close()
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub
End Class
