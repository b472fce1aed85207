Imports System.Globalization
Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' A report designed in Masters > Designer (046 Designer, from the report types defaultsas ships)
''' is listed under its menu group of the main window and runs from there (046 frmReportDesign),
''' on DELTA TRADERS' year opened in the main window with the ADMIN user. The designed report and
''' the company's registration are removed afterwards.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class DesignedReportsTests

    Private Const YearDb As String = "garretra20882089"
    Private Const RepName As String = "DELTA DAY BOOK"

    Private Shared Sub Exec(ByVal sql As String)
        DeltaYearDb.Exec(sql)
    End Sub

    Private Shared Sub Invoke(ByVal o As Object, ByVal name As String, ParamArray args As Object())
        o.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(o, args)
    End Sub

    ''' <summary>
    ''' What a user does in the designer: picks the report type, types the report's name and presses
    ''' Enter (a new template), ticks Show on the DATE and ACCOUNT fields, orders by DATE,
    ''' saves and closes.
    ''' </summary>
    Private Shared Sub DesignDayBook(ByVal d As ReportDesignerIxvezo.Designer)
        Dim types As ComboBox = CType(ReportYearDb.Member(d, "cmb_Rep_Type"), ComboBox)
        types.SelectedIndex = types.Items.Cast(Of Object).ToList.FindIndex(Function(x) x.ToString = "Day Book")
        Dim names As ComboBox = CType(ReportYearDb.Member(d, "cmb_Rep_Names"), ComboBox)
        names.Text = RepName
        Invoke(d, "cmb_Rep_Names_KeyDown", names, New KeyEventArgs(Keys.Enter))
        Dim flex As C1FlexGrid = CType(ReportYearDb.Member(d, "_flex"), C1FlexGrid)
        For Each field As String In {"DATE", "ACCOUNT"}
            Dim r As Integer = Enumerable.Range(1, flex.Rows.Count - 1).First(Function(i) CStr(flex(i, 1)) = field)
            flex.SetCellCheck(r, 9, CheckEnum.Checked)
            Invoke(d, "_flex_AfterEdit", flex, New RowColEventArgs(r, 9))
        Next
        CType(ReportYearDb.Member(d, "txtOrderBy"), TextBox).Text = "DATE"
        Invoke(d, "btn_Save_Click", d, EventArgs.Empty)
        d.Close()
    End Sub

    <Fact>
    Public Sub DayBookDesignedInTheDesigner_IsListedUnderDayBook_AndShowsTheYearsVouchersByDate()
        Using db As New DeltaYearDb(YearDb)
            Exec("DELETE FROM defaultsas.existedcompanyinfo WHERE databasenme='" & YearDb & "';" &
                 "INSERT INTO defaultsas.existedcompanyinfo (trnasid, coname, coshtname, coid, coayear, databasenme, companynature) VALUES (90888,'DELTA TRADERS','DEL',1,'2026-2027','" & YearDb & "','TRADERS');")
            Dim designed As Boolean = False
            Dim timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf f Is ReportDesignerIxvezo.Designer Then
                                               If Not designed Then
                                                   designed = True
                                                   ' Posted, so that this timer goes on closing the boxes the designer shows.
                                                   Dim d As ReportDesignerIxvezo.Designer = CType(f, ReportDesignerIxvezo.Designer)
                                                   d.BeginInvoke(New Action(Sub() DesignDayBook(d)))
                                               End If
                                           ElseIf f.Modal Then
                                               f.Close()
                                           End If
                                       Next
                                   End Sub
            Dim main As MDI_frm_Main = Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main
            Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
            Dim oldFetch As Fetch = InitializeApp.service_fetch
            Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
            Try
                Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                InitializeApp.service_fetch = New Fetch("defaultsas")
                InitializeApp.mysql_conn = New MySqlConnection(InitializeApp.service_fetch.GetConnectionString)
                InitializeApp.mysql_conn.Open()
                InitializeApp.gblUserID = 2
                main.Show()
                Assert.True(main.OpenCompany("DELTA TRADERS", "2026-2027"))
                timer.Start()
                ' Masters > Designer: the designer is modal; the timer designs the report in it.
                main.DesignerToolStripMenuItem.PerformClick()
                Assert.True(designed)
                Using c As New MySqlConnection(DeltaYearDb.ServerText)
                    c.Open()
                    Assert.Equal(1L, CLng(New MySqlCommand("SELECT COUNT(*) FROM defaultsas.repdsg_master WHERE rep_name='" & RepName & "' AND rep_tag='4003'", c).ExecuteScalar()))
                End Using
                ' Final Reports > Day Book lists it, and clicking it opens its parameters; OK shows it.
                Dim entry As ToolStripItem = main.ToolStripMenuItem29.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Delta Day Book")
                entry.PerformClick()
                Dim criteria = main.MdiChildren.OfType(Of ReportDesignerIxvezo.frmReportDesign).Single
                Invoke(criteria, "btnOk_Click", criteria, EventArgs.Empty)
                Dim rpt = main.MdiChildren.OfType(Of ReportDesignerIxvezo.SlReport).Single
                Assert.True(rpt.Visible)
                Assert.Equal({"ACCOUNT", "DATE"}, rpt.oGrid.Columns.Cast(Of Xceed.Grid.Column).Where(Function(c) c.Visible).Select(Function(c) c.Title).OrderBy(Function(t) t).ToArray)
                Dim dates = DeltaYearDb.Column(rpt, "DATE").Where(Function(x) x <> "").Select(Function(x) CDate(x)).ToList
                Dim accounts = DeltaYearDb.Column(rpt, "ACCOUNT").Where(Function(x) x <> "").ToList
                ' The twelve postings of the year, by date.
                Assert.Equal(12, dates.Count)
                Assert.Equal(dates.OrderBy(Function(x) x).ToList, dates)
                Assert.Equal(12, accounts.Count)
                Assert.Contains("ALPHA FABRICS", accounts)
            Finally
                timer.Dispose()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not TypeOf f Is MDI_frm_Main Then f.Close()
                Next
                main.Hide()
                If InitializeApp.mysql_conn IsNot Nothing Then InitializeApp.mysql_conn.Close()
                InitializeApp.service_fetch = oldFetch
                InitializeApp.mysql_conn = oldConn
                InitializeApp.gblCompanyID = 0
                InitializeApp.gblCompanyName = ""
                InitializeApp.gblCompanyNature = ""
                InitializeApp.gblUserID = 0
                Threading.Thread.CurrentThread.CurrentCulture = oldCulture
                Exec("DELETE FROM defaultsas.repdsg_child WHERE rep_id IN (SELECT trnasid FROM defaultsas.repdsg_master WHERE rep_name='" & RepName & "');" &
                     "DELETE FROM defaultsas.repdsg_master WHERE rep_name='" & RepName & "';" &
                     "DELETE FROM defaultsas.existedcompanyinfo WHERE databasenme='" & YearDb & "';")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The designer's formula box (046 Formulafrm) on a field list of one shown field QTY: a formula
    ''' verified and then left by the close box returns nothing, so the formula cell stays as it was.
    ''' </summary>
    <Fact>
    Public Sub FormulaBoxClosedAfterVerify_ReturnsNoFormula()
        Dim flex As New C1FlexGrid()
        flex.Cols.Count = 16
        flex.Rows.Count = 2
        flex(1, 1) = "QTY"
        flex(1, 12) = "Decimal"
        flex.SetCellCheck(1, 9, CheckEnum.Checked)
        Dim box As ReportDesignerIxvezo.Formulafrm = Nothing
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If TypeOf f Is ReportDesignerIxvezo.Formulafrm Then
                                           If box Is Nothing Then
                                               box = CType(f, ReportDesignerIxvezo.Formulafrm)
                                               box.BeginInvoke(New Action(Sub()
                                                                              CType(ReportYearDb.Member(box, "txtExpression"), RichTextBox).Text = "QTY*2"
                                                                              Invoke(box, "btn_Verify_Click", box, EventArgs.Empty)
                                                                              box.Close()
                                                                          End Sub))
                                           End If
                                       ElseIf f.Modal Then
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            Assert.Equal("", New ReportDesignerIxvezo.Formulafrm().ShowMeNow(flex, 0, "defaultsas"))
            Assert.NotNull(box)
        Finally
            timer.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A summary report (046 frmReportDesign.SelectDistincts) grouped on ACCOUNT and BILL, BILL with
    ''' Show sum, AMOUNT summed: two detail lines to each bill of two accounts give each distinct bill
    ''' its own BILL and the sum of its lines.
    ''' </summary>
    <Fact>
    Public Sub SummaryGroupedOnAColumnWithShowSum_KeepsEachGroupsKeyAndSum()
        Dim heads As New DataTable
        For Each c As String In {"col_head", "fld_name", "show_sum", "summary", "suppress1", "suppress2", "DataType", "db_expr"}
            heads.Columns.Add(c)
        Next
        heads.Rows.Add("ACCOUNT", "ACCOUNT", "", "0", "1", "0", "String", "")
        heads.Rows.Add("BILL", "BILL", "SUM", "0", "0", "1", "String", "")
        heads.Rows.Add("AMOUNT", "AMOUNT", "SUM", "1", "0", "0", "Decimal", "")
        Dim lines As New DataTable
        lines.Columns.Add("ACCOUNT")
        lines.Columns.Add("BILL")
        lines.Columns.Add("AMOUNT", GetType(Double))
        lines.Rows.Add("ALPHA", "PB-1", 100)
        lines.Rows.Add("ALPHA", "PB-1", 50)
        lines.Rows.Add("BETA", "PB-2", 30)
        lines.Rows.Add("BETA", "PB-2", 20)
        Using f As New ReportDesignerIxvezo.frmReportDesign("defaultsas")
            f.GetType.GetField("dTable", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(f, heads)
            Dim sums As DataTable = f.SelectDistincts("", lines, "ACCOUNT,BILL,AMOUNT")
            Assert.Equal({"ALPHA PB-1 150", "BETA PB-2 50"}, sums.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)))).ToArray)
        End Using
    End Sub
End Class
