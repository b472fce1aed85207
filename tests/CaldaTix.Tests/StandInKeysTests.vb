Imports System.Globalization
Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' Jobs that rest on how the outside libraries' controls take the keys a user types: the company
''' dialog's F9, an item typed into an idle cell of the sales return pad, a rate typed into the
''' product grid of Generate Barcode. Keys reach a control as its window messages (WM_KEYDOWN,
''' WM_CHAR, WM_KEYUP); keys typed faster than the program handles them wait in its message queue.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class StandInKeysTests

    Private Shared Function Helper(ByVal name As String, ParamArray args As Object()) As Object
        Return GetType(DefaultRowsTests).GetMethod(name, BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)
    End Function

    ''' <summary>Keys as the window receives them: WM_KEYDOWN, WM_CHAR and WM_KEYUP for each character.</summary>
    Private Shared Sub KeyIn(ByVal box As Control, ByVal keys As String)
        Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic)
        For Each ch As Char In keys
            For Each msg As Integer In {&H100, &H102, &H101}
                wndProc.Invoke(box, New Object() {Message.Create(box.Handle, msg, New IntPtr(AscW(ch)), IntPtr.Zero)})
            Next
        Next
    End Sub

    Private Shared Function FocusedIn(ByVal c As Control) As Control
        If c.Focused Then Return c
        For Each child As Control In c.Controls
            Dim f As Control = FocusedIn(child)
            If f IsNot Nothing Then Return f
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Masters > Company > New/Open Company: F9 in the empty company name closes the dialog (its
    ''' Close [F9] button) and the program goes on.
    ''' </summary>
    <Fact>
    Public Sub CompanyDialog_F9InTheCompanyName_ClosesTheDialog()
        Dim faults As New List(Of String)
        Dim closedByKey As Boolean = False
        ' a year database for the dialog's year list
        MiscDb.Exec("", "CREATE DATABASE IF NOT EXISTS garretra_stubkeys_20612062; CREATE TABLE IF NOT EXISTS garretra_stubkeys_20612062.t (i INT);")
        Using parent As New Form, t As New Timer With {.Interval = 200}
            AddHandler t.Tick, Sub()
                                   Dim co As GARRETRA.Masters.compmstform = Application.OpenForms.OfType(Of GARRETRA.Masters.compmstform).FirstOrDefault()
                                   If co Is Nothing OrElse Not co.Visible Then Exit Sub
                                   t.Stop()
                                   Dim name As TextBox = CType(MiscDb.Member(co, "txtCoName"), TextBox)
                                   name.Focus()
                                   Try
                                       Dim wndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic)
                                       wndProc.Invoke(name, New Object() {Message.Create(name.Handle, &H100, New IntPtr(Keys.F9), IntPtr.Zero)})
                                       closedByKey = co.IsDisposed OrElse Not co.Visible
                                   Catch ex As TargetInvocationException
                                       faults.Add(ex.InnerException.ToString())
                                   End Try
                                   If Not co.IsDisposed AndAlso co.Visible Then co.Close()
                               End Sub
            t.Start()
            parent.Show()
            Dim nature As String = ""
            Call New GARRETRA.Masters.compmstform().ShowMeNow(parent, 0, "", 0, nature)
            Assert.True(faults.Count = 0, String.Join(vbLf, faults))
            Assert.True(closedByKey)
            Assert.Equal("", nature)
        End Using
        MySqlConnection.ClearAllPools()
        MiscDb.Exec("", "DROP DATABASE garretra_stubkeys_20612062")
    End Sub

    ''' <summary>
    ''' Transactions > Sales Returns > Sales Return: COTTON typed quickly into the idle item cell (the
    ''' first key starts the editor, the others wait in the queue while the pad refreshes its item
    ''' list) stays COTTON, and Enter takes the item into the line.
    ''' </summary>
    <Fact>
    Public Sub SaleReturn_ItemTypedIntoAnIdleCell_KeepsTheKeysInOrder()
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Dim shown As New List(Of String)
        Helper("LoadByTableBat")
        MiscDb.Exec("garretra_defrows_20612062", "INSERT INTO accountmaster (trnasid, acname, accode, acgpname, acgptype, actype, actypegrpid, companyid) VALUES (20,'ZEN FABRICS','SD1','SUNDRY DEBTORS','BALANCE SHEET',3,9,1);" &
                     "INSERT INTO itemmaster (trnasid, itemname, companyid) VALUES (30,'COTTON',1),(31,'SILK',1);")
        Try
            Using CType(Helper("BoxCloser", shown), Timer)
                Dim main As MDI_frm_Main = CType(Helper("OpenCompany"), MDI_frm_Main)
                main.AddMenuMaster_Transaction_MenuDropDown()
                main.SalesReturn_trans.DropDownItems.Cast(Of ToolStripItem).First().PerformClick()
                Dim f As salereturn.salereturnfrm = main.MdiChildren.OfType(Of salereturn.salereturnfrm).Single()
                CType(MiscDb.Member(f, "txtmsk_Date"), Control).Text = "15/05/2061"
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(MiscDb.Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                grid.Focus()
                grid.Select(1, grid.Cols("DESC1").Index)
                Application.DoEvents()
                grid.BeginInvoke(New MethodInvoker(Sub() KeyIn(FocusedIn(f), "OTTON")))
                KeyIn(grid, "C")
                Application.DoEvents()
                Assert.Equal("COTTON", grid.Editor.Text)
                MiscDb.Run(grid.Editor, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                Application.DoEvents()
                Assert.Equal("COTTON", grid.GetDataDisplay(1, "DESC1"))
                Assert.Equal("30", grid.GetDataDisplay(1, "ITEMCODE"))
                f.Close()
            End Using
        Finally
            Helper("CloseCompany", oldFetch, oldConn, oldCulture)
        End Try
    End Sub

    ''' <summary>
    ''' Tools > Generate Barcode with Update Product Master ticked: a retail rate typed into the
    ''' product grid is the item's rate in the product master.
    ''' </summary>
    <Fact>
    Public Sub GenerateBarcode_RateTypedInTheGrid_IsSavedInTheProductMaster()
        Using db As New P88YearDb("stubkeys_barcode")
            db.Exec("INSERT INTO itemmaster (trnasid,itemname,itcode,retail_rate) VALUES (1,'COTTON','C01',150);")
            ReportLayoutsTests.InYear(
                Sub(parent)
                    Dim w As New GARRETRA.Printing.xtraGenBarcd(db.Name)
                    w.XShow(parent, 1)
                    CType(ReportYearDb.Member(w, "chkUpdMaster"), DevExpress.XtraEditors.CheckEdit).Checked = True
                    Dim grid As DataGridView = CType(ReportYearDb.Member(w, "grcCtrl"), Control).Controls.OfType(Of DataGridView).Single()
                    Dim rate As DataGridViewColumn = grid.Columns.Cast(Of DataGridViewColumn).Single(Function(c) c.DataPropertyName = "R_RATE")
                    ' the cell clicked: the grid takes it, then the focus
                    grid.CurrentCell = grid(rate.Index, 0)
                    grid.Focus()
                    Assert.True(grid.BeginEdit(True))
                    grid.EditingControl.Text = "175"
                    Assert.True(grid.EndEdit())
                    w.Close()
                End Sub)
            Assert.Equal(175.0, CDbl(MiscDb.Rows(db.Name, "SELECT retail_rate FROM itemmaster WHERE trnasid=1").Rows(0)(0)))
        End Using
    End Sub

End Class
