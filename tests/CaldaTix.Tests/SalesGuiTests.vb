Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' The default Sales pad (050 sales.salesfrm) as a user types an item row: the item is picked from
''' the lister with Enter in the cell editor (the pad's own txt_GrdEditor, which the designer places
''' on the form) and the cursor goes on to the next column. The company and its year database are
''' DefaultRowsTests' (table.bat, then the company opened in the main window).
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class SalesGuiTests

    Private Shared Function Helper(ByVal name As String, ParamArray args As Object()) As Object
        Return GetType(DefaultRowsTests).GetMethod(name, BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)
    End Function

    <Fact>
    Public Sub EnterOnThePickedItemMovesTheCursorToTheNextColumn()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Exec("garretra_defrows_20612062", "INSERT INTO accountmaster (trnasid, acname, accode, acgpname, acgptype, actype, actypegrpid, companyid) VALUES (20,'ZEN FABRICS','SD1','SUNDRY DEBTORS','BALANCE SHEET',3,9,1);" &
                     "INSERT INTO itemmaster (trnasid, itemname, companyid) VALUES (30,'COTTON',1);")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                main.AddMenuMaster_Transaction_MenuDropDown()
                Dim before As List(Of sales.salesfrm) = main.MdiChildren.OfType(Of sales.salesfrm).ToList()
                main.Sales_Trns.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "&Sales").PerformClick()
                Dim f As sales.salesfrm = main.MdiChildren.OfType(Of sales.salesfrm).Single(Function(x) Not before.Contains(x))
                CType(Member(f, "txt_Account"), Control).Text = "Z"
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                grid.Focus()
                Application.DoEvents()
                Assert.True(grid.StartEditing(1, grid.Cols("DESC1").Index, "C"c))
                Application.DoEvents()
                ' Enter in the editor, as the key reaches it: the pad picks the item and gives the focus
                ' back to the grid; the edit ends and the pad's AfterEdit moves on to PCS.
                Run(grid.Editor, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                Application.DoEvents()
                Assert.Equal("COTTON", grid.GetDataDisplay(1, "DESC1"))
                Assert.Equal(grid.Cols("PCS").Index, grid.Col)
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>Keys as the window receives them: WM_KEYDOWN, WM_CHAR and WM_KEYUP for each character.</summary>
    Private Shared Sub KeyIn(ByVal box As Control, ByVal text As String)
        Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic)
        For Each ch As Char In text
            For Each msg As Integer In {&H100, &H102, &H101}
                wndProc.Invoke(box, New Object() {Message.Create(box.Handle, msg, New IntPtr(AscW(ch)), IntPtr.Zero)})
            Next
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The bill date typed key by key over today's date in the pad's masked box (txtmsk_Date, right of
    ''' the bill number; the "Date:" box under the bill number is the challan date) is the date the
    ''' saved bill carries, and the challan date follows it when the box is left.
    ''' </summary>
    <Fact>
    Public Sub BillDateTypedIntoTheDateBoxIsTheSavedBillDate()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Exec("garretra_defrows_20612062", "INSERT INTO accountmaster (trnasid, acname, accode, acgpname, acgptype, actype, actypegrpid, companyid) VALUES (20,'ZEN FABRICS','SD1','SUNDRY DEBTORS','BALANCE SHEET',3,9,1);" &
                     "INSERT INTO itemmaster (trnasid, itemname, companyid) VALUES (30,'COTTON',1);")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                main.AddMenuMaster_Transaction_MenuDropDown()
                main.Sales_Trns.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "&Sales").PerformClick()
                Dim f As sales.salesfrm = main.MdiChildren.OfType(Of sales.salesfrm).Single()
                Dim dateBox As MaskedTextBox = CType(Member(f, "txtmsk_Date"), MaskedTextBox)
                Assert.Equal(Now.Date, Date.Parse(dateBox.Text))
                dateBox.Focus()
                Application.DoEvents()
                KeyIn(dateBox, "15052061")
                CType(Member(f, "txt_Account"), Control).Focus()
                Application.DoEvents()
                Assert.Equal("15/05/2061", CType(Member(f, "txtmsk_chDate"), Control).Text)
                CType(Member(f, "txt_Account"), Control).Text = "Z"
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                Assert.True(grid.StartEditing(1, grid.Cols("DESC1").Index))
                grid.Editor.Text = "COTTON"
                Run(f, "txt_GrdEditor_KeyDown", grid.Editor, New KeyEventArgs(Keys.Enter))
                grid.FinishEditing()
                For Each cell As String() In {New String() {"QTY", "10"}, New String() {"RATE", "50"}}
                    grid(1, grid.Cols(cell(0)).Index) = cell(1)
                    Run(grid, "OnAfterEdit", New C1.Win.C1FlexGrid.RowColEventArgs(1, grid.Cols(cell(0)).Index))
                Next
                CType(Member(f, "btn_Save"), Button).PerformClick()
                Dim bill As DataTable = Rows("garretra_defrows_20612062", "SELECT billdate, chdt FROM billmaster WHERE menutype=201")
                Assert.Equal(1, bill.Rows.Count)
                Assert.Equal(New Date(2061, 5, 15), CDate(bill.Rows(0)("billdate")))
                Assert.Equal(New Date(2061, 5, 15), CDate(bill.Rows(0)("chdt")))
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' With Tools > Options "Sale enbl excng dlg" on and a sale exchange rate of 83 (the currency left
    ''' empty, so the pad deals in dollars) and the pad's round-off off, a bill of 10 at 50 saves its net
    ''' amount, 500.
    ''' </summary>
    <Fact>
    Public Sub BillWithAnExchangeRateSavesItsNetAmount()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        Exec("garretra_defrows_20612062", "INSERT INTO accountmaster (trnasid, acname, accode, acgpname, acgptype, actype, actypegrpid, companyid) VALUES (20,'ZEN FABRICS','SD1','SUNDRY DEBTORS','BALANCE SHEET',3,9,1);" &
                     "INSERT INTO itemmaster (trnasid, itemname, companyid) VALUES (30,'COTTON',1);")
        Exec("defaultsas", "DELETE FROM sasopt WHERE co_id=1 AND ac_year='2061-2062'; INSERT INTO sasopt (co_id, ac_year, co_sale_enbl_excng_dlg, co_sale_excng_rate) VALUES (1,'2061-2062','1','83');")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                main.AddMenuMaster_Transaction_MenuDropDown()
                main.Sales_Trns.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "&Sales").PerformClick()
                Dim f As sales.salesfrm = main.MdiChildren.OfType(Of sales.salesfrm).Single()
                CType(Member(f, "txt_Account"), Control).Text = "Z"
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                Assert.True(grid.StartEditing(1, grid.Cols("DESC1").Index))
                grid.Editor.Text = "COTTON"
                Run(f, "txt_GrdEditor_KeyDown", grid.Editor, New KeyEventArgs(Keys.Enter))
                grid.FinishEditing()
                For Each cell As String() In {New String() {"QTY", "10"}, New String() {"RATE", "50"}}
                    grid(1, grid.Cols(cell(0)).Index) = cell(1)
                    Run(grid, "OnAfterEdit", New C1.Win.C1FlexGrid.RowColEventArgs(1, grid.Cols(cell(0)).Index))
                Next
                CType(Member(f, "btn_Save"), Button).PerformClick()
                Dim bill As DataTable = Rows("garretra_defrows_20612062", "SELECT netamount FROM billmaster WHERE menutype=201")
                Assert.True(bill.Rows.Count = 1, String.Join(" | ", shown))
                Assert.Equal(500.0, CDbl(bill.Rows(0)("netamount")))
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
            Exec("defaultsas", "DELETE FROM sasopt WHERE co_id=1 AND ac_year='2061-2062';")
        End Try
    End Sub

End Class
