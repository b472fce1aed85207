' Builds a scratch database holding a btrans table whose column comments describe the fields, the
' two pad tables, and the two insert procedures the designer saves through. A first designer,
' prepared by Prepare, marks two fields as shown, renames one caption, sets the showtotal
' property, then saves the master row and the child rows. A second designer loads that master by
' id, and the test checks the grid and property table it rebuilt. Member and Run reach the
' designer's private members by reflection. CloseDialogsSoon closes any modal forms the designer
' opens during both steps.
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports InputPadDesigner
Imports Xunit

''' <summary>
''' 009 XtraEPTDesigner: an entry pad (input template) designed on the btrans fields of a scratch
''' database on MariaDB 127.0.0.1:3310, saved through the program's procedures and read back by a
''' second designer.
''' </summary>
Public Class InputPadTests

    Private Const ConnText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none"
    Private Const Db As String = "prn_inputpad_test"
    ''' <summary>
    ''' Column indexes in the designer's grid: the show check box, the caption, the database field
    ''' name and the display order.
    ''' </summary>
    Private Const ShowCol As Integer = 14, ColumnText As Integer = 3, DBField As Integer = 2, ColumnNo As Integer = 16

    Private Shared Sub Exec(ByVal sql As String)
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Modal forms opened by the designer are closed about 200 ms after they appear; disposing the
    ''' timer stops it.
    ''' </summary>
    Private Shared Function CloseDialogsSoon() As System.Windows.Forms.Timer
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Tries a property first and then a field, so both WithEvents controls and plain fields are
    ''' reached. A name that is neither makes GetField return Nothing and the call fail.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    ''' <summary>
    ''' Finds only non-public instance methods. With no extra arguments an empty array is passed,
    ''' which suits parameterless methods.
    ''' </summary>
    Private Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        Return o.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, args)
    End Function

    ''' <summary>
    ''' The order is needed. SetControls must report success, the property table is built next, and
    ''' LoadSchema then fills the grid from the btrans columns that GridRow searches.
    ''' </summary>
    Private Shared Function Prepare(ByVal db As String) As XtraEPTDesigner
        Dim f As New XtraEPTDesigner(db)
        Assert.True(CBool(Run(f, "SetControls")))
        Run(f, "SetPropertyDataTable")
        Run(f, "LoadSchema")
        Return f
    End Function

    ''' <summary>
    ''' Scans data rows from 1, skipping header row 0, and compares field names case-insensitively.
    ''' A result of -1 means the field is not in the grid.
    ''' </summary>
    Private Shared Function GridRow(ByVal grid As C1FlexGrid, ByVal field As String) As Integer
        For r As Integer = 1 To grid.Rows.Count - 1
            If grid.GetDataDisplay(r, DBField).ToUpper = field.ToUpper Then Return r
        Next
        Return -1
    End Function

    <Fact>
    Public Sub SavedPad_ReadsBackItsShownColumnsTextsAndProperties()
        ' The comment on showtotal is the property definition that the test later sets to yes and
        ' reads back.
        Exec("DROP DATABASE IF EXISTS " & Db & "; CREATE DATABASE " & Db & ";" &
             "CREATE TABLE " & Db & ".btrans (itemname VARCHAR(50) COMMENT 'item nameF', qty DOUBLE COMMENT 'quantity', rate DOUBLE COMMENT 'rate', " &
             "hidden INT COMMENT 'internal*');" &
             "CREATE TABLE " & Db & ".inputdesign_master (trnasid INT, companyid INT, padname VARCHAR(25), sourcetransmenuname VARCHAR(50), naturecode INT, " &
             "showtotal VARCHAR(5) COMMENT 'Show Total:Shows the total row:YES + NO');" &
             "CREATE TABLE " & Db & ".inputdesign_child (trnasid INT, mastertransid INT, coltext VARCHAR(18), colwidth_800 INT, colwidth_other INT, " &
             "showsum VARCHAR(1), coldbfield VARCHAR(50), colformula VARCHAR(250), editable VARCHAR(1), skip VARCHAR(1), coldatatype VARCHAR(20), " &
             "colorder INT, showingformula VARCHAR(250), showinbill VARCHAR(1), decimals INT, colcombo VARCHAR(1), coltype VARCHAR(30));")
        ' Each procedure inserts without a column list, so its parameter order must match the
        ' table's column order exactly.
        Exec("CREATE PROCEDURE " & Db & ".Insert_inputdesign_master (pTrnasID INT, pCompanyID INT, pPadName VARCHAR(25), pSourceTransMenuName VARCHAR(50), " &
             "pnaturecode INT, pSHOWTOTAL VARCHAR(5)) INSERT INTO " & Db & ".inputdesign_master VALUES (pTrnasID, pCompanyID, pPadName, pSourceTransMenuName, pnaturecode, pSHOWTOTAL)")
        Exec("CREATE PROCEDURE " & Db & ".Insert_inputdesign_child (pTrnasID INT, pMasterTransID INT, pColText VARCHAR(18), pColWidth_800 INT, pColWidth_Other INT, " &
             "pShowSum VARCHAR(1), pColDBField VARCHAR(50), pColFormula VARCHAR(250), pEditable VARCHAR(1), pskip VARCHAR(1), pColDataType VARCHAR(20), " &
             "pColOrder INT, pShowingFormula VARCHAR(250), pShowInBill VARCHAR(1), pdecimals INT, pcolcombo VARCHAR(1), pcolType VARCHAR(30)) " &
             "INSERT INTO " & Db & ".inputdesign_child VALUES (pTrnasID, pMasterTransID, pColText, pColWidth_800, pColWidth_Other, pShowSum, pColDBField, " &
             "pColFormula, pEditable, pskip, pColDataType, pColOrder, pShowingFormula, pShowInBill, pdecimals, pcolcombo, pcolType)")
        Try
            ' Declared outside the first Using so the second designer can load the same master.
            Dim id As Integer
            Using CloseDialogsSoon()
                Using f As XtraEPTDesigner = Prepare(Db)
                    Dim grid As C1FlexGrid = CType(Member(f, "_flex"), C1FlexGrid)
                    ' The "*" field is not offered; the "F" field comes with its fixed caption.
                    Assert.Equal(-1, GridRow(grid, "hidden"))
                    Dim rItem As Integer = GridRow(grid, "itemname")
                    Dim rQty As Integer = GridRow(grid, "qty")
                    ' The caption is the column comment 'item nameF' in upper case without its
                    ' trailing F.
                    Assert.Equal("ITEM NAME", grid.GetDataDisplay(rItem, ColumnText))
                    grid.SetCellCheck(rItem, ShowCol, CheckEnum.Checked)
                    ' ColumnNo sets the display order: item name first, quantity second.
                    grid(rItem, ColumnNo) = 1
                    grid(rQty, ColumnText) = "PCS"
                    grid.SetCellCheck(rQty, ShowCol, CheckEnum.Checked)
                    grid(rQty, ColumnNo) = 2
                    ' Set to 'yes' here; the property table of the reloaded pad holds '1' for it.
                    Run(f, "UpdatePropertyDataSource", "showtotal", "yes")
                    CType(Member(f, "Cmb_PadName"), DevExpress.XtraEditors.ComboBoxEdit).Text = "sale pad"
                    ' The master must be saved first, because its returned id is what links the
                    ' child rows.
                    id = CInt(Run(f, "SaveMasterData"))
                    Assert.True(id > 0)
                    Assert.True(CBool(Run(f, "SaveChildData", id)))
                End Using

                Using g As XtraEPTDesigner = Prepare(Db)
                    Run(g, "LoadEPTMaster", id)
                    Dim grid As C1FlexGrid = CType(Member(g, "_flex"), C1FlexGrid)
                    ' The pad name typed in lower case comes back in upper case.
                    Assert.Equal("SALE PAD", CType(Member(g, "Cmb_PadName"), DevExpress.XtraEditors.ComboBoxEdit).Text)
                    Assert.Equal(CheckEnum.Checked, grid.GetCellCheck(GridRow(grid, "itemname"), ShowCol))
                    Assert.Equal(CheckEnum.Checked, grid.GetCellCheck(GridRow(grid, "qty"), ShowCol))
                    Assert.Equal("PCS", grid.GetDataDisplay(GridRow(grid, "qty"), ColumnText))
                    ' Rate was never ticked, so it stays unchecked after loading.
                    Assert.Equal(CheckEnum.Unchecked, grid.GetCellCheck(GridRow(grid, "rate"), ShowCol))
                    Dim props As DataTable = CType(Member(g, "dTbleProperties"), DataTable)
                    Assert.Equal("1", props.Select("pField = 'SHOWTOTAL'")(0)("pValue").ToString)
                End Using
            End Using
        Finally
            ' Dropping the database also removes the two procedures created in it.
            Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

End Class
