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

End Class
