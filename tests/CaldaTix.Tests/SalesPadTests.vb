' Checks two sales-pad behaviours against MariaDB: the next bill number while another machine
' holds a reservation, and pieces typed around the stock alert reaching the grid line. The first
' test builds its own scratch year database and drops it afterwards. The second borrows
' DefaultRowsTests' company through reflection, opens the pad from the main window's menu and
' sends raw key messages to whichever control has the focus, then puts back the shared state it
' changed.
Imports System.Globalization
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' The sales pad's next bill number (104 Fetch.GenerateVoucherNumber, called by 050 salesfrm's
''' AutoGenerations): while a reservation of another pad is held, the number follows the larger
''' of the last saved bill and the reserved one, compared as numbers. A scratch year database
''' from table.sql on MariaDB 127.0.0.1:3310 (db.sh).
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class SalesPadTests

    ''' <summary>
    ''' Scratch database created by NewYearDatabase and dropped when the test ends.
    ''' </summary>
    Private Const Db As String = "garretra_salespad_t"

    ''' <summary>
    ''' Xlib call that gives the X keyboard focus to the main window; the display handle is read
    ''' from Mono's XplatUIX11 by reflection.
    ''' </summary>
    Private Declare Function XSetInputFocus Lib "libX11" (ByVal display As IntPtr, ByVal w As IntPtr, ByVal revertTo As Integer, ByVal time As IntPtr) As Integer

    <Fact>
    Public Sub NextBillFollowsTheLastSavedBillWhileAnotherPadHoldsAReservation()
        NewYearDatabase(Db)
        Try
            Dim bills As New List(Of String)
            For i As Integer = 1 To 10
                ' Bills 1 to 10 also keep their number as text in bill; compared as text, the
                ' reservation '9' would beat '10' and give 10, so 11 shows the numbers are
                ' compared numerically.
                bills.Add("(" & i & "," & i & ",'" & i & "'," & i & ",201,1)")
            Next
            Exec(Db, "INSERT INTO billmaster (trnasid,voucherno,bill,billno,menutype,coid) VALUES " & String.Join(",", bills) & ";" &
                     "INSERT INTO getvourcherno (trnasid,drvserial,vouchrno,billno,menutype,coid) VALUES (1,'OTHERPC','9','9',201,1);")
            Using conn As New MySqlConnection(ServerText & "database=" & Db)
                conn.Open()
                ' The result is split on semicolons and only its second field is checked; THISPC
                ' differs from OTHERPC, so the reservation is another pad's.
                Dim gen() As String = New Fetch("defaultsas").GenerateVoucherNumber(VoucherFor.Bill, "THISPC", 201, 1, conn).Split(";"c)
                Assert.Equal("11", gen(1))
            End Using
        Finally
            ' Runs in Finally, so a failed assertion still removes the scratch database.
            Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' An item with stock picked in the pad shows its stock alert (ALRT_CTRL); the PCS then typed,
    ''' as the keyboard sends keys to the focused control, reaches the line while the alert shows
    ''' and after it has gone (DefaultRowsTests' company, as SalesGuiTests opens it).
    ''' </summary>
    <Fact>
    Public Sub PcsTypedWhileTheStockAlertShowsAndAfterItGoesReachesTheLine()
        ' Invokes a non-public static DefaultRowsTests method by name; the arguments go as one
        ' array, so calls without any pass {}.
        Dim helper = Function(name As String, args As Object()) GetType(DefaultRowsTests).GetMethod(name, BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, args)
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        helper("LoadByTableBat", {})
        ' The item's stock flag and a purchase line of 50 pieces give COTTON a stock, so picking
        ' it raises the alert.
        Exec("garretra_defrows_20612062", "INSERT INTO accountmaster (trnasid, acname, accode, acgpname, acgptype, actype, actypegrpid, companyid) VALUES (20,'ZEN FABRICS','SD1','SUNDRY DEBTORS','BALANCE SHEET',3,9,1);" &
                     "INSERT INTO itemmaster (trnasid, itemname, companyid, stock) VALUES (30,'COTTON',1,'1');" &
                     "INSERT INTO btrans (trnasid, itemcode, companyid, ppcs, pqty, billdt) VALUES (1,30,1,50,50,'2061-04-01');")
        Dim typeAtFocus = Sub(text As String)
                              For Each ch As Char In text
                                  ' Found again for each character, so a focus that the alert
                                  ' moves between keys is followed.
                                  Dim c As Control = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.ContainsFocus)
                                  While c IsNot Nothing AndAlso Not c.Focused
                                      c = c.Controls.Cast(Of Control).FirstOrDefault(Function(x) x.ContainsFocus)
                                  End While
                                  Assert.True(c IsNot Nothing, "no control has the focus")
                                  ' WM_KEYDOWN, WM_CHAR and WM_KEYUP carrying the character code,
                                  ' as the keyboard sends them.
                                  For Each msg As Integer In {&H100, &H102, &H101}
                                      Run(c, "WndProc", Message.Create(c.Handle, msg, New IntPtr(AscW(ch)), IntPtr.Zero))
                                  Next
                                  Application.DoEvents()
                              Next
                          End Sub
        Try
            Using CType(helper("BoxCloser", {New List(Of String)}), Timer)
                Dim main As MDI_frm_Main = CType(helper("OpenCompany", {}), MDI_frm_Main)
                main.AddMenuMaster_Transaction_MenuDropDown()
                main.Sales_Trns.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "&Sales").PerformClick()
                Dim f As sales.salesfrm = main.MdiChildren.OfType(Of sales.salesfrm).Single()
                ' The keyboard is the main window's, as a window manager gives it (Mono's Form.ActiveForm).
                XSetInputFocus(CType(GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("DisplayHandle", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing), IntPtr), main.Handle, 1, IntPtr.Zero)
                Assert.Same(main, Form.ActiveForm)
                CType(Member(f, "txt_Account"), Control).Text = "Z"
                Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                grid.Focus()
                Application.DoEvents()
                ' Editing starts with 'C' in the editor; the Enter below picks the item from its
                ' lister.
                Assert.True(grid.StartEditing(1, grid.Cols("DESC1").Index, "C"c))
                Run(grid.Editor, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                Application.DoEvents()
                Dim alert = Function() Application.OpenForms.Cast(Of Form).Any(Function(x) x.Text = "Stock: COTTON")
                Assert.True(alert())
                typeAtFocus("1")
                ' Polls every 50 ms for up to 15 seconds, pumping messages so the alert can close;
                ' past the deadline the second key is typed anyway.
                Dim until As Date = Now.AddSeconds(15)
                While alert() AndAlso Now < until
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                End While
                typeAtFocus("2")
                grid.FinishEditing()
                ' '12' shows both keys reached the same PCS cell in order: the first while the
                ' alert showed, the second after it closed.
                Assert.Equal("12", grid.GetDataDisplay(1, "PCS"))
            End Using
        Finally
            ' Puts back the service, connection and culture saved before the company was opened.
            helper("CloseCompany", {oldFetch, oldConn, oldCulture})
        End Try
    End Sub

End Class
