Imports System.Globalization
Imports System.Threading
Imports C1.Win.C1FlexGrid
Imports InputPadDesigner
Imports Xunit

''' <summary>
''' The entry pad designer (009 XtraEPTDesigner, Masters > Entry Pad Designer) on a new year
''' database made from table.sql and tabledata.sql: its field list comes from the column comments
''' of btrans ("*" hides a field), its property list from those of inputdesign_master, and a pad
''' changed and saved through its own Update button is what the entry windows read back.
''' MariaDB 127.0.0.1:3310 (db.sh) and the mysql client are needed; message boxes are closed by a
''' timer.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class PadDesignerTests

    Private Const Db As String = "garretra_paddesign_pads"
    Private Const FiledName As Integer = 1, DBField As Integer = 2, ColumnText As Integer = 3, ColWidth As Integer = 5, ShowCol As Integer = 14

    Private Shared Sub NewYearDatabaseWithPads()
        MiscDb.NewYearDatabase(Db)
        Dim file As String = IO.Path.Combine(IO.Path.GetDirectoryName(FindTableSql()), "tabledata.sql")
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & Db)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(file))
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "tabledata.sql does not load: " & err)
        End Using
    End Sub

    Private Shared Function FindTableSql() As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", "table.sql")
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException("table.sql")
    End Function

    Private Shared Function GridRow(ByVal grid As C1FlexGrid, ByVal field As String) As Integer
        For r As Integer = 1 To grid.Rows.Count - 1
            If grid.GetDataDisplay(r, DBField).ToUpper = field.ToUpper Then Return r
        Next
        Return -1
    End Function

    Private Shared Function Grid(ByVal f As XtraEPTDesigner) As C1FlexGrid
        Return CType(MiscDb.Member(f, "_flex"), C1FlexGrid)
    End Function

    <Fact>
    Public Sub OpensOnANewYearDatabaseWithItsFieldsPropertiesAndDefaultPads()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        NewYearDatabaseWithPads()
        Try
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New XtraEPTDesigner(Db)
                f.XShow(Nothing, 0)
                Try
                    Dim g As C1FlexGrid = Grid(f)
                    ' Every btrans column but the "*" ones is offered, captioned from its comment.
                    Dim rRate As Integer = GridRow(g, "rate")
                    Assert.True(rRate > 0)
                    Assert.Equal("Rate", g.GetDataDisplay(rRate, FiledName).Trim)
                    Assert.True(GridRow(g, "conqty") > 0)
                    Assert.Equal(-1, GridRow(g, "billid"))
                    Assert.Equal(-1, GridRow(g, "itemcode"))
                    Assert.Equal(-1, GridRow(g, "trnasid"))
                    ' The pads of tabledata.sql are listed; a new pad's properties start at the
                    ' column defaults.
                    Dim names As New List(Of String)
                    For Each o As Object In CType(MiscDb.Member(f, "Cmb_PadName"), DevExpress.XtraEditors.ComboBoxEdit).Properties.Items
                        names.Add(o.ToString)
                    Next
                    Assert.Equal({"AG PURCHASE", "CHALLAN", "JOB WORK", "PURCHASE", "SALES"}, names.OrderBy(Function(s) s).ToArray)
                    Dim props As DataTable = CType(MiscDb.Member(f, "dTbleProperties"), DataTable)
                    Assert.Equal("NO", props.Select("pField = 'DESP'")(0)("pValue").ToString)
                    Assert.Equal("WINDOWS", props.Select("pField = 'PRNMODE'")(0)("pValue").ToString)
                    Assert.Equal("NONE|+|,", props.Select("pName = 'Sub List Detail Style'")(0)("drpItems").ToString)
                Finally
                    f.Close()
                End Try
            End Using
        Finally
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub APadChangedAndUpdatedThroughTheDesignerIsReadBack()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        NewYearDatabaseWithPads()
        Try
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New XtraEPTDesigner(Db)
                f.XShow(Nothing, 0, "SALES")
                Dim g As C1FlexGrid = Grid(f)
                Dim rRate As Integer = GridRow(g, "rate")
                Assert.Equal(CheckEnum.Checked, g.GetCellCheck(rRate, ShowCol))
                Assert.Equal("RATE", g.GetDataDisplay(rRate, ColumnText))
                g(rRate, ColumnText) = "PRICE"
                g(rRate, ColWidth) = 95
                ' Update [Ctrl+S] saves the loaded pad under its own id and closes the designer.
                CType(MiscDb.Member(f, "BtnSave"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                Assert.True(f.IsDisposed)

                ' What the entry windows build their grid from.
                Dim pad As DataTable = New RaldaDor.Services.Fetch(Db).GetEPTemplateData(2).Tables(0)
                Assert.Equal(5, pad.Rows.Count)
                Dim rate As DataRow = pad.Select("ColDBField = 'RATE'")(0)
                Assert.Equal("PRICE", rate("ColText").ToString)
                Assert.Equal(95, CInt(rate("ColWidth_Other")))

                Dim h As New XtraEPTDesigner(Db)
                h.XShow(Nothing, 0, "SALES")
                Try
                    Dim g2 As C1FlexGrid = Grid(h)
                    Assert.Equal("PRICE", g2.GetDataDisplay(GridRow(g2, "rate"), ColumnText))
                    Assert.Equal(95, CInt(g2(GridRow(g2, "rate"), ColWidth)))
                    Assert.Equal("ITEM", g2.GetDataDisplay(GridRow(g2, "desc1"), ColumnText))
                Finally
                    h.Close()
                End Try
            End Using
        Finally
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>An update whose column insert fails (a width of 60.5) keeps the pad's saved columns.</summary>
    <Fact>
    Public Sub AFailedUpdateKeepsThePadsSavedColumns()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        NewYearDatabaseWithPads()
        Try
            Using Masters074Tests.CloseDialogsSoon()
                Dim f As New XtraEPTDesigner(Db)
                f.XShow(Nothing, 0, "SALES")
                Dim g As C1FlexGrid = Grid(f)
                g(GridRow(g, "rate"), ColWidth) = 60.5
                CType(MiscDb.Member(f, "BtnSave"), DevExpress.XtraEditors.SimpleButton).PerformClick()
                Assert.Equal(5, New RaldaDor.Services.Fetch(Db).GetEPTemplateData(2).Tables(0).Rows.Count)
            End Using
        Finally
            MiscDb.Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

End Class
