' Drives three grid-based master forms (area, dyeing and HSN/SAC) against a scratch year database
' that each test makes with H.NewYearDatabase and drops in its Finally block. Cells are written
' straight into the C1FlexGrid, and the form's own handlers or save methods are invoked by name
' through H.Run, so each test takes the same path as a user's edit without keyboard input. Grid
' column positions are read from the forms' column-holder objects through Col rather than fixed
' numbers. Results are read back with H.Table, and the ProcedureScratchDb collection keeps these
' tests from running alongside each other.
Imports System.Reflection
Imports C1.Win.C1FlexGrid
Imports Xunit
Imports H = CaldaTix.Tests.Masters074Tests

''' <summary>
''' The area master (076 GARRETRA.Masters.xtraAreaMst, Masters > Others > Area): areas typed into
''' the grid are saved on AfterEdit and renamed in place, a name already in the grid is refused,
''' and merging areas moves their accounts to the first one and drops the others; a name that a
''' search hides is still a duplicate; merging dyeing masters moves only the dyeing bills. Scratch
''' year database from table.sql as in Masters074Tests.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class Masters076Tests

    ''' <summary>
    ''' Every test in the class uses this one database name, and each test drops it in its Finally
    ''' block.
    ''' </summary>
    Private Const Db As String = "garretra_m76area"

    ''' <summary>
    ''' Reads a column index from a column-holder object on the form: cols names the form member
    ''' that holds it (such as _FlxCol) and name names a field on that object, whose value is cast
    ''' to Integer. A wrong field name makes GetField return Nothing, and the GetValue call then
    ''' fails.
    ''' </summary>
    Private Shared Function Col(ByVal f As Object, ByVal cols As String, ByVal name As String) As Integer
        Dim s As Object = H.Member(f, cols)
        Return CInt(s.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(s))
    End Function

    ''' <summary>
    ''' Assigning a cell through the grid's indexer does not go through its editor, so FLX_AfterEdit
    ''' is called by hand with the same grid and cell, as a typed entry would trigger it.
    ''' </summary>
    Private Shared Sub Enter(ByVal f As Object, ByVal grid As C1FlexGrid, ByVal row As Integer, ByVal area As Integer, ByVal text As String)
        grid(row, area) = text
        H.Run(f, "FLX_AfterEdit", grid, New RowColEventArgs(row, area))
    End Sub

    <Fact>
    Public Sub AreasAreSavedFromTheGrid_DuplicateRefused_MergeMovesAccounts()
        H.NewYearDatabase(Db)
        Try
            Using H.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.xtraAreaMst(Db)
                    f.XShow(Nothing)
                    Dim grid As C1FlexGrid = CType(H.Member(f, "FLX"), C1FlexGrid)
                    Dim area As Integer = Col(f, "_FlxCol", "area")
                    ' The three rows below the header are filled in turn. The third, "RING ROAD",
                    ' matches the first only when case is ignored, so it must be refused; the
                    ' query then shows two upper-cased names in id order.
                    Enter(f, grid, 1, area, "ring road")
                    Enter(f, grid, 2, area, "Varachha")
                    Enter(f, grid, 3, area, "RING ROAD")
                    Assert.Equal(New String() {"RING ROAD", "VARACHHA"},
                                 H.Table("select areaname from areamaster order by trnasid", Db).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray)
                    ' Renaming row 2 updates its row, no new one.
                    Enter(f, grid, 2, area, "Varachha Road")
                    ' Row 2 already holds VARACHHA under trnasid 2, so a new name there must
                    ' update that row rather than add a third.
                    Assert.Equal(2, H.Table("select * from areamaster", Db).Rows.Count)
                    Assert.Equal("VARACHHA ROAD", H.Table("select areaname from areamaster where trnasid=2", Db).Rows(0)(0).ToString)

                    ' Account A is put in area 1 and account B in area 2, the ids the two grid
                    ' saves produced above.
                    H.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname,areacode) VALUES (1,'A',1),(2,'B',2);")
                    ' The list is reloaded with an empty search text, so the merge grid shows both
                    ' saved areas before they are ticked.
                    H.Run(f, "LoadAreaMaster", "")
                    Dim mer As C1FlexGrid = CType(H.Member(f, "FLX_MER_GRD"), C1FlexGrid)
                    Dim sel As Integer = Col(f, "_flxmCol", "sel")
                    mer.SetCellCheck(1, sel, CheckEnum.Checked)
                    mer.SetCellCheck(2, sel, CheckEnum.Checked)
                    ' The merged area takes the name typed here, which the assertion below expects
                    ' upper-cased as CITY.
                    CType(H.Member(f, "TXT_AREA_NAME"), DevExpress.XtraEditors.TextEdit).Text = "city"
                    Assert.True(CBool(H.Run(f, "MergeArea")))
                    Dim areas As DataTable = H.Table("select trnasid,areaname from areamaster", Db)
                    Assert.Equal(1, areas.Rows.Count)
                    Assert.Equal("CITY", areas.Rows(0)("areaname").ToString)
                    ' The surviving id is read back rather than fixed, and both accounts must now
                    ' point at it.
                    Dim kept As Integer = CInt(areas.Rows(0)("trnasid"))
                    Assert.Equal(2, H.Table("select * from accountmaster where areacode=" & kept, Db).Rows.Count)
                End Using
            End Using
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub AreaHiddenBySearchIsStillADuplicate()
        H.NewYearDatabase(Db)
        Try
            Using H.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.xtraAreaMst(Db)
                    f.XShow(Nothing)
                    Dim grid As C1FlexGrid = CType(H.Member(f, "FLX"), C1FlexGrid)
                    Dim area As Integer = Col(f, "_FlxCol", "area")
                    Enter(f, grid, 1, area, "ring road")
                    ' A search that hides RING ROAD, then the same name in the entry row.
                    H.Run(f, "LoadAreaMaster", "V")
                    ' The entry row is the grid's last row; "Ring Road" differs from the stored
                    ' name only in case and must still be refused, leaving one area.
                    Enter(f, grid, grid.Rows.Count - 1, area, "Ring Road")
                    Assert.Equal(1, H.Table("select * from areamaster", Db).Rows.Count)
                End Using
            End Using
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    <Fact>
    Public Sub DyeingMergeMovesOnlyDyeingBills()
        H.NewYearDatabase(Db)
        Try
            H.Exec("INSERT INTO " & Db & ".dyeingmstr (trnasid,mname) VALUES (1,'ALPHA'),(2,'BETA');")
            ' A dyeing bill of master 2, and a sale bill whose BRKCHLNID is its challan 2.
            H.Exec("INSERT INTO " & Db & ".billmaster (trnasid,menutype,brkchlnid) VALUES (1,3201,2),(2,2201,2);")
            Using H.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.xtraDyeingMsters(Db)
                    f.XShow(Nothing)
                    Dim mer As C1FlexGrid = CType(H.Member(f, "FLX_MER_GRD"), C1FlexGrid)
                    Dim sel As Integer = Col(f, "_flxmCol", "sel")
                    mer.SetCellCheck(1, sel, CheckEnum.Checked)
                    mer.SetCellCheck(2, sel, CheckEnum.Checked)
                    CType(H.Member(f, "TXT_BANK_NAME"), DevExpress.XtraEditors.TextEdit).Text = "gamma"
                    Assert.True(CBool(H.Run(f, "MergeMasters")))
                    ' Single throws unless exactly one dyeing master remains after the merge.
                    Assert.Equal("GAMMA", H.Table("select mname from dyeingmstr", Db).Rows.Cast(Of DataRow).Single()(0).ToString)
                    ' The dyeing bill's brkchlnid must move from 2 to 1, while the sale bill below
                    ' keeps its 2.
                    Assert.Equal(1, CInt(H.Table("select brkchlnid from billmaster where trnasid=1", Db).Rows(0)(0)))
                    Assert.Equal(2, CInt(H.Table("select brkchlnid from billmaster where trnasid=2", Db).Rows(0)(0)))
                End Using
            End Using
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>HSN/SAC master: a save whose insert fails (a description past the column's 150
    ''' characters) keeps the codes saved before.</summary>
    <Fact>
    Public Sub HSNSaveThatFailsKeepsTheSavedCodes()
        H.NewYearDatabase(Db)
        Try
            H.Exec("INSERT INTO " & Db & ".hsnmst (trnasid,hsn,uqc,hsndesc,desc1) VALUES (1,'5208','MTR-METERS','COTTON',''),(2,'5407','MTR-METERS','SYNTHETIC','');")
            Using H.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.xtraHSNMst(Db)
                    f.xShow(Nothing)
                    Dim grid As C1FlexGrid = CType(H.Member(f, "FLX"), C1FlexGrid)
                    ' 151 characters is one past the column's 150, so the insert for the first
                    ' data row fails.
                    grid(1, Col(f, "_fcol", "hsndesc")) = New String("C"c, 151)
                    Assert.False(CBool(H.Run(f, "SaveHSNMst")))
                    ' Whatever SaveHSNMst does with the rows already stored, the failed save must
                    ' leave both codes with their original descriptions.
                    Assert.Equal({"5208 COTTON", "5407 SYNTHETIC"}, H.Table("select concat(hsn,' ',hsndesc) from hsnmst order by hsn", Db).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray)
                End Using
            End Using
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub
End Class
