Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The program's own jobs that go through the outside libraries' stand-ins: the archive
''' MIVOTOR.Zip writes (Xceed Zip), the folder backup GARRETRA.Live.Core zips and unzips
''' (C1Zip / DevExpress.Compression), the workbook the commission-rate window exports (C1Excel,
''' read back with NPOI) and the Infragistics editor of the Execute SQL window. Database tests use
''' MariaDB on 127.0.0.1:3310 (db.sh); message boxes are closed by a timer.
''' </summary>
<Collection("LiveMessageBoxes")>
Public Class OutsideLibrariesTests

    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Private Shared Function NewFolder() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "outlib_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    Private Shared Function Exec(ByVal sql As String, Optional ByVal database As String = "") As Object
        Using conn As New MySqlConnection(ServerText & If(database.Length > 0, "database=" & database, ""))
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim t As Type = o.GetType
        While t IsNot Nothing
            Dim f As FieldInfo = t.GetField(name, Flags)
            If f IsNot Nothing Then Return f.GetValue(o)
            Dim p As PropertyInfo = t.GetProperty(name, Flags)
            If p IsNot Nothing Then Return p.GetValue(o)
            t = t.BaseType
        End While
        Throw New MissingMemberException(name)
    End Function

    Private Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return o.GetType.GetMethod(name, Flags).Invoke(o, args)
    End Function

    Private Shared Function DatabaseFile(ByVal name As String) As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While d IsNot Nothing
            Dim f As String = Path.Combine(d.FullName, "105_CaldaTix", "src", "Database", name)
            If File.Exists(f) Then Return f
            d = d.Parent
        End While
        Throw New FileNotFoundException(name)
    End Function

    ''' <summary>A year database made from table.sql, as the program creates one.</summary>
    Private Shared Sub NewYearDatabase(ByVal name As String)
        Exec("DROP DATABASE IF EXISTS " & name & "; CREATE DATABASE " & name & ";")
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & name)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub

    Private Shared Function CloseDialogsSoon() As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' MIVOTOR.Zip stores the file under its bare name; zipping it again after it changed replaces
    ''' the entry rather than adding a second one.
    ''' </summary>
    <Fact>
    Public Sub MivotorZip_StoresTheFileByName_AndReplacesItOnTheNextZip()
        Dim dir As String = NewFolder()
        Try
            Dim file As String = Path.Combine(dir, "sub", "backup.sql")
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            Dim zipPath As String = Path.Combine(dir, "out", "backup.zip")
            IO.File.WriteAllText(file, "first")
            Dim z As New MIVOTOR.Zip(zipPath, file)
            z.CreateZip()
            IO.File.WriteAllText(file, "CREATE TABLE t (x INT);")
            z.CreateZip()
            Using archive As ZipArchive = System.IO.Compression.ZipFile.OpenRead(zipPath)
                Assert.Equal({"backup.sql"}, archive.Entries.Select(Function(e) e.FullName).ToArray())
                Using r As New StreamReader(archive.Entries(0).Open())
                    Assert.Equal("CREATE TABLE t (x INT);", r.ReadToEnd())
                End Using
            End Using
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

    ''' <summary>
    ''' The live update's backup: ZipFolder packs the data folder with its sub-folders (the bar
    ''' steps once per file) and ExtractZipToFolder brings the same files back.
    ''' </summary>
    <Fact>
    Public Sub LiveBackup_ZipsTheDataFolder_AndExtractsTheSameFiles()
        Dim dir As String = NewFolder()
        Try
            Dim data As String = Path.Combine(dir, "data")
            Directory.CreateDirectory(Path.Combine(data, "garretra2024"))
            File.WriteAllText(Path.Combine(data, "ibdata.txt"), "root file")
            File.WriteAllText(Path.Combine(data, "garretra2024", "acc.frm"), "table file")
            Dim zipPath As String = Path.Combine(dir, "backup.zip")
            Dim bar As New DevExpress.XtraEditors.ProgressBarControl
            Using CloseDialogsSoon()
                Dim core As New GARRETRA.Live.Core("defaultsas")
                Assert.True(core.ZipFolder(data, zipPath, "Backuping data: ", bar, New DevExpress.XtraEditors.LabelControl, New DevExpress.XtraEditors.LabelControl))
                Assert.Equal(2, bar.Properties.Maximum)
                Assert.Equal(2, CInt(bar.EditValue))
                Dim back As String = Path.Combine(dir, "restore")
                Directory.CreateDirectory(back)
                Assert.True(core.ExtractZipToFolder(back, zipPath, "Restoring: ", New DevExpress.XtraEditors.ProgressBarControl, New DevExpress.XtraEditors.LabelControl, New DevExpress.XtraEditors.LabelControl))
                Assert.Equal("root file", File.ReadAllText(Path.Combine(back, "data", "ibdata.txt")))
                Assert.Equal("table file", File.ReadAllText(Path.Combine(back, "data", "garretra2024", "acc.frm")))
            End Using
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

    ''' <summary>
    ''' The commission-rate window's XL button writes the challans ticked under XL to a workbook
    ''' (C1XLBook): the upper-case header of the visible columns without the tick, SrNo and Rate
    ''' columns, the names as typed, the amounts as numbers; unticked rows stay out. The file is
    ''' jdoe.xls in the temporary folder. Read back with NPOI.
    ''' </summary>
    <Fact>
    Public Sub CommissionRateXL_WritesTheTickedChallansToAWorkbook()
        Const Db As String = "outlib_xl_test"
        NewYearDatabase(Db)
        Exec("INSERT INTO companymaster (TrnasID,CoName) VALUES (1,'AGENCY');", Db)
        Dim dir As String = NewFolder()
        Dim oldDir As String = Environment.CurrentDirectory
        Try
            Directory.CreateDirectory(Path.Combine(dir, "c:"))
            Environment.CurrentDirectory = dir
            File.Delete(Path.Combine(Path.GetTempPath(), "jdoe.xls"))
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Agency.xtraChgeCommRate(Db)
                    f.GetType.GetField("_COMPNAYID", Flags).SetValue(f, 1)
                    Assert.True(CBool(Run(f, "SetCtrl")))
                    Dim flx As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "FLX_ENTRY"), C1.Win.C1FlexGrid.C1FlexGrid)
                    flx.Rows.Count = 3
                    ' Columns: 2 XL, 4 Date, 6 Supplier, 7 Customer, 8 On Amt, 9 Rate, 10 Amount, 11 Bills.
                    For Each r As Object() In {New Object() {1, True, "01/04/2024", "Mill a", "Shop b", 10000, 2, 200, "12"},
                                               New Object() {2, False, "02/04/2024", "OTHER", "OTHER", 500, 2, 10, "13"}}
                        Dim i As Integer = CInt(r(0))
                        flx(i, 2) = r(1) : flx(i, 4) = r(2) : flx(i, 6) = r(3) : flx(i, 7) = r(4)
                        flx(i, 8) = r(5) : flx(i, 9) = r(6) : flx(i, 10) = r(7) : flx(i, 11) = r(8)
                    Next
                    Run(f, "GenerateXL")
                End Using
            End Using
            Dim book As String = Path.Combine(Path.GetTempPath(), "jdoe.xls")
            Using s As New FileStream(book, FileMode.Open, FileAccess.Read)
                Dim sheet As NPOI.SS.UserModel.ISheet = NPOI.SS.UserModel.WorkbookFactory.Create(s).GetSheetAt(0)
                Dim header As New List(Of String)
                For Each c As NPOI.SS.UserModel.ICell In sheet.GetRow(0).Cells
                    header.Add(c.StringCellValue)
                Next
                Assert.Equal({"COM", "DATE", "SUPPLIER", "CUSTOMER", "ON AMT", "AMOUNT", "BILLS", "BALANCE"}, header.ToArray())
                Dim row As NPOI.SS.UserModel.IRow = sheet.GetRow(1)
                Assert.Equal("01/04/2024", row.GetCell(1).StringCellValue)
                Assert.Equal("Mill a", row.GetCell(2).StringCellValue)
                Assert.Equal("Shop b", row.GetCell(3).StringCellValue)
                Assert.Equal(10000.0, row.GetCell(4).NumericCellValue)
                Assert.Equal(200.0, row.GetCell(5).NumericCellValue)
                Assert.Equal("12", row.GetCell(6).StringCellValue)
                Assert.Null(sheet.GetRow(2))
            End Using
        Finally
            Environment.CurrentDirectory = oldDir
            Directory.Delete(dir, True)
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' The Execute SQL window (063): its Infragistics editor's button stays off while the editor
    ''' is blank and comes on with the typed text; pressing it runs a SELECT into the result grid,
    ''' while any other script waits for the Yes of the confirm box (closed here), so nothing runs.
    ''' </summary>
    <Fact>
    Public Sub ExecuteSqlEditor_ButtonRunsTheTypedSelectIntoTheGrid_OtherScriptsNeedAYes()
        Const Db As String = "outlib_sql_test"
        Exec("DROP DATABASE IF EXISTS " & Db & "; CREATE DATABASE " & Db & ";" &
             "CREATE TABLE " & Db & ".t (name VARCHAR(20), qty INT); INSERT INTO " & Db & ".t VALUES ('ROSE',5),('LILY',2);")
        Try
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Data.SQLExeform(Db)
                    f.ShowMeNow(Nothing)
                    Dim editor As Infragistics.Win.UltraWinEditors.UltraTextEditor = CType(Member(f, "txt_sql"), Infragistics.Win.UltraWinEditors.UltraTextEditor)
                    Dim button As Button = editor.Controls.OfType(Of Button)().Single()
                    Assert.False(button.Enabled)
                    editor.Text = "select name, qty FROM t ORDER BY qty"
                    Assert.True(button.Enabled)
                    button.PerformClick()
                    Dim flx As C1.Win.C1FlexGrid.C1FlexGrid = CType(Member(f, "flx_result"), C1.Win.C1FlexGrid.C1FlexGrid)
                    Assert.Equal(3, flx.Rows.Count)
                    Assert.Equal("LILY", flx(1, "name").ToString)
                    Assert.Equal("5", flx(2, "qty").ToString)

                    editor.Text = "DELETE FROM t"
                    button.PerformClick()
                    Assert.Equal(2L, CLng(Exec("SELECT COUNT(*) FROM t", Db)))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' The Execute SQL window (063): a DELETE whose condition holds a sub-select is a script, not
    ''' a query, so it too waits for the Yes of the confirm box (closed here) and deletes nothing.
    ''' </summary>
    <Fact>
    Public Sub ExecuteSqlEditor_DeleteWithASubSelectNeedsAYes()
        Const Db As String = "outlib_sqlsub_test"
        Exec("DROP DATABASE IF EXISTS " & Db & "; CREATE DATABASE " & Db & ";" &
             "CREATE TABLE " & Db & ".t (name VARCHAR(20), qty INT); INSERT INTO " & Db & ".t VALUES ('ROSE',5),('LILY',2);" &
             "CREATE TABLE " & Db & ".u (name VARCHAR(20)); INSERT INTO " & Db & ".u VALUES ('ROSE');")
        Try
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Data.SQLExeform(Db)
                    f.ShowMeNow(Nothing)
                    Dim editor As Infragistics.Win.UltraWinEditors.UltraTextEditor = CType(Member(f, "txt_sql"), Infragistics.Win.UltraWinEditors.UltraTextEditor)
                    editor.Text = "DELETE FROM t WHERE name IN (SELECT name FROM u)"
                    editor.Controls.OfType(Of Button)().Single().PerformClick()
                    Assert.Equal(2L, CLng(Exec("SELECT COUNT(*) FROM t", Db)))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    ''' <summary>
    ''' The report window's normal export (046 SlReport, Excel interop): the file dialog is
    ''' answered with a .xlsx name (as a user types it) and the workbook written there reads back
    ''' as a workbook: the main window's title on row 1, the headers of the shown columns on row 3
    ''' and the report's rows from row 4, amounts as numbers.
    ''' </summary>
    <Fact>
    Public Sub ReportExport_WritesTheReportRowsToTheWorkbookNamedInTheDialog()
        Const Db As String = "outlib_rpt_test"
        Exec("DROP DATABASE IF EXISTS " & Db & "; CREATE DATABASE " & Db & "; CREATE TABLE " & Db & ".companymaster (TrnasID INT, decimals INT); INSERT INTO " & Db & ".companymaster VALUES (1,2);")
        Dim dir As String = NewFolder()
        Dim book As String = Path.Combine(dir, "register.xlsx")
        ' Types the file name into the save dialog and presses Save; other boxes are closed.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not f.Modal Then Continue For
                                   Dim name As ComboBox = AllControls(f).OfType(Of ComboBox).FirstOrDefault(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                                   If name IsNot Nothing AndAlso TypeOf f.AcceptButton Is Button Then
                                       name.Text = book
                                       CType(f.AcceptButton, Button).PerformClick()
                                   Else
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            Using conn As New MySqlConnection(ServerText & "database=" & Db), main As New Form With {.IsMdiContainer = True, .Text = "AGENCY CO"}
                conn.Open()
                Dim oReport As New ReportDesignerIxvezo.SlReport(Db, 1, conn)
                oReport.MdiParent = main
                oReport.cRptCaption2 = "SALES REGISTER"
                oReport.AddColumn("PARTY", "PARTY", "C", 20)
                oReport.AddColumn("AMOUNT", "AMOUNT", "N", 12, "0.00", True, MIVOTOR.Class1.SummaryOption.Summation)
                For Each r As Object() In {New Object() {"ROSE", 12.5D}, New Object() {"LILY", 30D}}
                    oReport.InsertRow()
                    oReport.Fields("PARTY", r(0))
                    oReport.Fields("AMOUNT", r(1))
                Next
                Run(oReport, "dGridtoExcel")
            End Using
            Using s As New FileStream(book, FileMode.Open, FileAccess.Read)
                Dim sheet As NPOI.SS.UserModel.ISheet = New NPOI.XSSF.UserModel.XSSFWorkbook(s).GetSheetAt(0)
                Assert.Equal("AGENCY CO", sheet.GetRow(0).GetCell(0).StringCellValue)
                Assert.Equal("SALES REGISTER", sheet.GetRow(1).GetCell(0).StringCellValue)
                Assert.Equal({"PARTY", "AMOUNT"}, {sheet.GetRow(2).GetCell(0).StringCellValue, sheet.GetRow(2).GetCell(1).StringCellValue})
                Assert.Equal("ROSE", sheet.GetRow(3).GetCell(0).StringCellValue)
                Assert.Equal(12.5, sheet.GetRow(3).GetCell(1).NumericCellValue)
                Assert.Equal("LILY", sheet.GetRow(4).GetCell(0).StringCellValue)
                Assert.Equal(30.0, sheet.GetRow(4).GetCell(1).NumericCellValue)
            End Using
        Finally
            t.Stop()
            Directory.Delete(dir, True)
            Exec("DROP DATABASE IF EXISTS " & Db & ";")
        End Try
    End Sub

    Private Shared Iterator Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        For Each c As Control In parent.Controls
            Yield c
            For Each d As Control In AllControls(c)
                Yield d
            Next
        Next
    End Function

End Class
