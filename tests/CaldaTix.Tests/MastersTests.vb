' Tests the small master forms (godown, catalogue, company group, cheque book and TDS limit) and
' the price list form, each against a scratch database of its own. The database is built by hand
' with CREATE TABLE (and, where the form calls them, CREATE PROCEDURE) statements covering just
' the columns those forms use, and it is dropped in a Finally block. Shared helpers run SQL over
' ConnText (Exec, Table), close modal boxes on a timer (CloseDialogsSoon), and reach private
' controls, fields and methods by reflection (Member, SetField, Run). Forms are built with the
' scratch database's name, and values such as the company id or Services are set directly on
' private fields where the test does not show the form. Each test uses a different database name.
Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports Xunit

''' <summary>
''' The small masters: godown (006), catalogue (001), company group (007), cheque book (008) and
''' TDS limit (014).
''' Each test makes its own scratch database on MariaDB 127.0.0.1:3310 (db.sh) and drops it; the
''' forms reach it through RaldaDor.Services.Fetch and the program's server settings. Message boxes
''' that the forms raise on refused entries are closed by a timer.
''' </summary>
Public Class MastersTests

    ''' <summary>
    ''' The connection string names no database, so every statement qualifies its tables, as in
    ''' mst_godown_test.godown.
    ''' </summary>
    Private Const ConnText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none"

    ''' <summary>
    ''' Opens a new connection for each call and runs the whole string as one command, so several
    ''' statements separated by ';' run in a single ExecuteNonQuery call.
    ''' </summary>
    Private Shared Sub Exec(ByVal sql As String)
        Using conn As New MySqlConnection(ConnText)
            conn.Open()
            Using cmd As New MySqlCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The adapter opens and closes its own connection from the connection string, so no connection
    ''' outlives the call.
    ''' </summary>
    Private Shared Function Table(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using da As New MySqlDataAdapter(sql, ConnText)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread only while messages are pumped. A MessageBox or
    ''' ShowDialog raised by form code runs its own message loop, so the tick fires inside it and
    ''' closes the box, which would otherwise block the test. The timer is returned for a Using
    ''' block, whose Dispose stops it.
    ''' </summary>
    Private Shared Function CloseDialogsSoon() As Timer
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               ' The open forms are copied with ToList first, because closing a
                               ' form changes Application.OpenForms during the loop.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' The property is tried first: VB exposes WithEvents controls as properties, so designer
    ''' controls are found there, and plain fields are found by the fallback. If neither exists,
    ''' GetField returns Nothing and the call throws.
    ''' </summary>
    Private Shared Function Member(ByVal o As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = o.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(o)
        Return o.GetType.GetField(name, flags).GetValue(o)
    End Function

    Private Shared Sub SetField(ByVal o As Object, ByVal name As String, ByVal value As Object)
        ' Only non-public instance fields are searched; a public field name makes GetField return
        ' Nothing.
        o.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(o, value)
    End Sub

    Private Shared Function Run(ByVal o As Object, ByVal name As String, ParamArray args As Object()) As Object
        ' Only non-public instance methods are found. Invoke wraps any exception the method throws
        ' in a TargetInvocationException, which is why the print test filters on InnerException.
        Return o.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, args)
    End Function

    <Fact>
    Public Sub Godown_NewRowIsInsertedUpperCased_EditUpdatesIt_DuplicateIsRefused()
        Const db As String = "mst_godown_test"
        Exec("DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";" &
             "CREATE TABLE " & db & ".godown (TrnasID INT, godown VARCHAR(50));" &
             "INSERT INTO " & db & ".godown VALUES (5,'MAIN');")
        Try
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Masters.frmGodown(db)
                    Run(f, "InitializeCtrls")
                    Dim flx As C1FlexGrid = CType(Member(f, "FLX"), C1FlexGrid)
                    ' The loaded godown plus the blank entry row.
                    Assert.Equal(3, flx.Rows.Count)
                    ' The padded lower-case name is typed into column 1 of the entry row.
                    flx(2, 1) = " east wing "
                    Assert.True(CBool(Run(f, "ValidateData", 2, 1, True)))
                    Assert.True(CBool(Run(f, "Save", 2)))
                    ' The new row gets TrnasID 6, the next after the stored 5, written back into
                    ' column 2. Because the row now carries an id, the next Save on it updates
                    ' that row: the table still has two rows, and the second reads WEST.
                    Assert.Equal("6", flx.GetDataDisplay(2, 2))
                    flx(2, 1) = "west"
                    Assert.True(CBool(Run(f, "Save", 2)))
                    Dim rows As DataTable = Table("SELECT TrnasID, godown FROM " & db & ".godown ORDER BY TrnasID")
                    Assert.Equal(2, rows.Rows.Count)
                    Assert.Equal("WEST", rows.Rows(1)("godown"))
                    ' A name already in the list leaves the row unsaved.
                    flx(2, 1) = "main "
                    Assert.False(CBool(Run(f, "ValidateData", 2, 1, True)))
                    Assert.False(CBool(Run(f, "Save", 2)))
                    Assert.Equal("WEST", Table("SELECT godown FROM " & db & ".godown WHERE TrnasID=6").Rows(0)(0))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    ''' <summary>
    ''' The godown window as a user works it, through the stand-ins: the search box (DevExpress
    ''' TextEdit) filters the grid on EditValueChanged, and a cell typed into the grid's editor
    ''' (ComponentOne C1FlexGrid) is stored and then saved by the form's AfterEdit handler.
    ''' </summary>
    <Fact>
    Public Sub Godown_SearchBoxFiltersTheGrid_CellEditIsSavedByAfterEdit()
        Const db As String = "mst_godown_ui_test"
        Exec("DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";" &
             "CREATE TABLE " & db & ".godown (TrnasID INT, godown VARCHAR(50));" &
             "INSERT INTO " & db & ".godown VALUES (5,'MAIN'),(7,'YARD');")
        Try
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Masters.frmGodown(db)
                    f.Show()
                    Run(f, "InitializeCtrls")
                    Dim flx As C1FlexGrid = CType(Member(f, "FLX"), C1FlexGrid)
                    Dim search As DevExpress.XtraEditors.TextEdit = CType(Member(f, "TXT_SEARCH"), DevExpress.XtraEditors.TextEdit)
                    ' Assigning EditValue raises EditValueChanged, which filters the grid to names
                    ' containing YA.
                    search.EditValue = "YA"
                    Assert.Equal("YA", search.EditValue)
                    ' YARD and the blank entry row under the header.
                    Assert.Equal(3, flx.Rows.Count)
                    Assert.Equal("YARD", flx.GetDataDisplay(1, 1))
                    ' The blank entry row is the last row, under YARD.
                    Dim blank As Integer = flx.Rows.Count - 1
                    Assert.True(flx.StartEditing(blank, 1))
                    flx.Editor.Text = "dock"
                    flx.FinishEditing()
                    ' The typed value is committed by FinishEditing, which raises the form's
                    ' AfterEdit. The new id is 8, after the stored 7, even though MAIN and YARD
                    ' were not both on screen.
                    Assert.Equal("DOCK", Table("SELECT godown FROM " & db & ".godown WHERE TrnasID=8").Rows(0)(0))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    ''' <summary>
    ''' Print on the price list (043) writes the grid to ItemPriceList.xls beside the program
    ''' (ComponentOne SaveExcel); the workbook is read back with C1XLBook. Opening the file in a
    ''' spreadsheet program afterwards has no program to go to here.
    ''' </summary>
    <Fact>
    Public Sub PriceList_PrintWritesTheGridToAWorkbook()
        Dim rows As New DataTable
        ' The columns carry the names LoadAccounts reads; the description is padded to show it is
        ' trimmed on the way to the workbook.
        For Each c As String In {"ItemName", "ItemDesc", "Rates", "dis_perc"}
            rows.Columns.Add(c)
        Next
        rows.Rows.Add("COTTON 40S", " plain ", 12.5, 2)
        Using f As New PriceLister.PriceListPrintfrm("defaultsas")
            Run(f, "InitializeGrd")
            Run(f, "LoadAccounts", rows)
            ' The workbook is written beside the assembly that holds PriceListPrintfrm.
            Dim file As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(PriceLister.PriceListPrintfrm).Assembly.Location), "ItemPriceList.xls")
            ' The file is deleted first so the read-back can only see this run's output;
            ' File.Delete does nothing if the file is missing.
            IO.File.Delete(file)
            Try
                ' After writing the file, the click tries to open it in a spreadsheet program.
                ' With none to start, a Win32Exception arrives wrapped by Invoke, and only that
                ' case is swallowed; any other failure still fails the test.
                Run(f, "btn_Print_Click", f, EventArgs.Empty)
            Catch ex As TargetInvocationException When TypeOf ex.InnerException Is ComponentModel.Win32Exception
            End Try
            Dim book As New C1.C1Excel.C1XLBook
            book.Load(file)
            ' Row 0 of the sheet is the grid's header row, and the data starts in column 1: name,
            ' then the trimmed description, then the rate.
            Assert.Equal("Item/Quality", book.Sheets(0)(0, 1).Value)
            Assert.Equal("COTTON 40S", book.Sheets(0)(1, 1).Value)
            Assert.Equal("plain", book.Sheets(0)(1, 2).Value)
            Assert.Equal(12.5, CDbl(book.Sheets(0)(1, 3).Value))
        End Using
    End Sub

    ''' <summary>
    ''' On the price list a picked account's key goes with its name: typing another account's
    ''' name over it, without picking it, leaves no key, so Load refuses instead of loading the
    ''' first account's prices under the new name.
    ''' </summary>
    <Fact>
    Public Sub PriceList_AnotherNameTypedAfterAPick_LeavesNoKeyToLoad()
        Dim accounts As New DataTable
        accounts.Columns.Add("Account") : accounts.Columns.Add("TrnasID", GetType(Integer))
        accounts.Rows.Add("ALPHA MILLS", 7) : accounts.Rows.Add("BETA TRADERS", 9)
        Using CloseDialogsSoon()
            Using f As New PriceLister.PriceListPrintfrm("defaultsas")
                CType(Member(f, "flx_AccList"), C1FlexGrid).DataSource = accounts
                Dim box As TextBox = CType(Member(f, "txt_Selection"), TextBox)
                ' The pick, as SelectAccount makes it: the name, then its key.
                box.Text = "ALPHA MILLS" : box.Tag = 7
                box.Text = "BETA TRADERS"
                ' Typing another name must drop the key, which Val then reads as 0, so ValidateSel
                ' refuses instead of loading ALPHA MILLS's prices.
                Assert.Equal(0, CInt(Val(box.Tag)))
                Assert.False(CBool(Run(f, "ValidateSel", True)))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Catalogue_SavesOnlyTickedRows_LoadRestoresThem_ResaveKeepsItsId()
        Const db As String = "mst_catlog_test"
        Exec("DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";" &
             "CREATE TABLE " & db & ".designmaster (TRNASID INT, DESIGN VARCHAR(50), CATTYPE VARCHAR(20), COSTRATE DOUBLE, RATE DOUBLE);" &
             "CREATE TABLE " & db & ".catlog (TrnasID INT, CAT VARCHAR(50), CATYPE VARCHAR(20), USERID INT, ITMWISE VARCHAR(1));" &
             "CREATE TABLE " & db & ".catlogtrans (TrnasID INT, CATID INT, DISGID INT, COSTRATE DOUBLE, RATE DOUBLE, SEL VARCHAR(1));" &
             "INSERT INTO " & db & ".designmaster VALUES (1,'ROSE','SAREE',100,150),(2,'LILY','SAREE',80,120),(3,'TULIP','DRESS',50,70);" &
             "INSERT INTO " & db & ".catlog VALUES (4,'OLD','SAREE',1,'0');")
        Try
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Masters.Catlog(db)
                    Run(f, "InializeCtrl")
                    Run(f, "LoadDesign")
                    Dim flx As C1FlexGrid = CType(Member(f, "flx"), C1FlexGrid)
                    Dim cat As DevExpress.XtraEditors.ComboBoxEdit = CType(Member(f, "cmbCatlg"), DevExpress.XtraEditors.ComboBoxEdit)
                    ' Only the SAREE designs are listed.
                    Assert.Equal(3, flx.Rows.Count)
                    cat.Text = "summer"
                    ' A Tag of 0 marks the catalogue name as new.
                    cat.Tag = 0
                    ' Row 2 is LILY (design 2), ticked in column 1 with its rate in column 5
                    ' changed from 120 to 125.5.
                    flx.SetCellCheck(2, 1, CheckEnum.Checked)
                    flx(2, 5) = 125.5
                    Assert.True(CBool(Run(f, "SaveData")))
                    Dim head As DataTable = Table("SELECT TrnasID, CAT, CATYPE, ITMWISE FROM " & db & ".catlog WHERE CAT='SUMMER'")
                    ' The new catalogue takes id 5, after the stored OLD at 4, and its name is
                    ' stored upper-cased.
                    Assert.Equal(5, CInt(head.Rows(0)("TrnasID")))
                    Assert.Equal("SAREE", head.Rows(0)("CATYPE"))
                    Dim lines As DataTable = Table("SELECT CATID, DISGID, RATE, SEL FROM " & db & ".catlogtrans")
                    ' Only the ticked row becomes a line, holding the rate typed into the grid.
                    Assert.Equal(1, lines.Rows.Count)
                    Assert.Equal(2, CInt(lines.Rows(0)("DISGID")))
                    Assert.Equal(125.5, CDbl(lines.Rows(0)("RATE")))

                    ' Loading the catalogue ticks its design and brings it to the top.
                    Run(f, "LoadDesign")
                    cat.Text = "SUMMER"
                    Run(f, "LoadCatlgData")
                    ' Loading by name puts the catalogue's id into the combo's Tag, which makes
                    ' the next SaveData reuse id 5 instead of adding a catalogue.
                    Assert.Equal(5, CInt(cat.Tag))
                    Assert.Equal("LILY", flx.GetDataDisplay(1, 2))
                    Assert.Equal(CheckEnum.Checked, flx.GetCellCheck(1, 1))
                    Assert.Equal(CheckEnum.Unchecked, flx.GetCellCheck(2, 1))
                    Assert.True(CBool(Run(f, "SaveData")))
                    ' The re-save leaves exactly one head and one line under id 5, so no copy is
                    ' added.
                    Assert.Equal(1L, CLng(Table("SELECT COUNT(*) FROM " & db & ".catlog WHERE CAT='SUMMER' AND TrnasID=5").Rows(0)(0)))
                    Assert.Equal(1L, CLng(Table("SELECT COUNT(*) FROM " & db & ".catlogtrans WHERE CATID=5").Rows(0)(0)))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub Catalogue_LoadingASecondCatalogueOfTheSameSourceDropsTheFirstOnesTicks()
        Const db As String = "mst_catlog2_test"
        Exec("DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";" &
             "CREATE TABLE " & db & ".designmaster (TRNASID INT, DESIGN VARCHAR(50), CATTYPE VARCHAR(20), COSTRATE DOUBLE, RATE DOUBLE);" &
             "CREATE TABLE " & db & ".catlog (TrnasID INT, CAT VARCHAR(50), CATYPE VARCHAR(20), USERID INT, ITMWISE VARCHAR(1));" &
             "CREATE TABLE " & db & ".catlogtrans (TrnasID INT, CATID INT, DISGID INT, COSTRATE DOUBLE, RATE DOUBLE, SEL VARCHAR(1));" &
             "INSERT INTO " & db & ".designmaster VALUES (1,'ROSE','SAREE',100,150),(2,'LILY','SAREE',80,120);" &
             "INSERT INTO " & db & ".catlog VALUES (4,'SUMMER','SAREE',1,'0'),(5,'WINTER','SAREE',1,'0');" &
             "INSERT INTO " & db & ".catlogtrans VALUES (1,4,1,100,155,'1'),(2,5,2,80,125,'1');")
        Try
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Masters.Catlog(db)
                    Run(f, "InializeCtrl")
                    Run(f, "LoadDesign")
                    Dim flx As C1FlexGrid = CType(Member(f, "flx"), C1FlexGrid)
                    Dim cat As DevExpress.XtraEditors.ComboBoxEdit = CType(Member(f, "cmbCatlg"), DevExpress.XtraEditors.ComboBoxEdit)
                    cat.Text = "SUMMER"
                    Run(f, "LoadCatlgData")
                    cat.Text = "WINTER"
                    Run(f, "LoadCatlgData")
                    ' Only WINTER's design is ticked; SUMMER's tick and rate are gone.
                    Assert.Equal("LILY", flx.GetDataDisplay(1, 2))
                    Assert.Equal(CheckEnum.Checked, flx.GetCellCheck(1, 1))
                    Assert.Equal("ROSE", flx.GetDataDisplay(2, 2))
                    Assert.Equal(CheckEnum.Unchecked, flx.GetCellCheck(2, 1))
                    ' SUMMER had ticked ROSE at 155; after WINTER is loaded, ROSE is unticked and
                    ' shows the design's own rate of 150 again.
                    Assert.Equal(150.0, CDbl(flx(2, 5)))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub CompanyGroup_NameIsRequiredAndUniqueUnderItsCompany()
        Const db As String = "mst_cogroup_test"
        ' NORTH UNIT belongs to company 1 and SOUTH UNIT to company 9, so only company 1's names
        ' count when checking the group under test.
        Exec("DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";" &
             "CREATE TABLE " & db & ".companymaster (TrnasID INT, CoName VARCHAR(60), MasterCoID INT);" &
             "INSERT INTO " & db & ".companymaster VALUES (1,'ACME',0),(2,'NORTH UNIT',1),(3,'SOUTH UNIT',9);")
        Try
            Using CloseDialogsSoon()
                Using f As New CompanyGpBasic.CompnyGpBasic()
                    ' Services and the company id are set directly on private fields, in place of
                    ' the form's own start-up, so validation reads the scratch database for
                    ' company 1.
                    SetField(f, "Services", New RaldaDor.Services.Fetch(db))
                    SetField(f, "_CompanyTransID", 1)
                    Dim txt As TextBox = CType(Member(f, "txtCoGpName"), TextBox)
                    Dim errs As ErrorProvider = CType(Member(f, "ErrProvidr"), ErrorProvider)
                    ' A name of only spaces counts as empty.
                    txt.Text = "  "
                    ' The Validating handler is called with Nothing for its event arguments.
                    Run(f, "txtCoGpName_Validating", txt, Nothing)
                    Assert.Equal("Company group should be provided.", errs.GetError(txt))
                    ' The lower-case "north unit" still matches company 1's NORTH UNIT.
                    txt.Text = "north unit"
                    Run(f, "txtCoGpName_Validating", txt, Nothing)
                    Assert.Equal("Group reference already exist with this Company", errs.GetError(txt))
                    ' The same name under another company is free.
                    txt.Text = "SOUTH UNIT"
                    Run(f, "txtCoGpName_Validating", txt, Nothing)
                    ' An empty error string means the error provider was cleared for the box.
                    Assert.Equal("", errs.GetError(txt))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub ChequeBook_StartingSerialOfAnotherBankOfTheCompanyIsFlagged()
        Const db As String = "mst_cheque_test"
        Exec("DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";" &
             "CREATE TABLE " & db & ".chequemaster (TrnasID INT, BankAcID INT, AccountNo VARCHAR(20), Chq_Serial_Starts INT, Chq_Serial_Ends INT, Current_Chq_No INT, CompanyID INT);" &
             "INSERT INTO " & db & ".chequemaster VALUES (1,10,'',1001,1050,0,1),(2,12,'',2001,2050,0,2);")
        Try
            Using CloseDialogsSoon()
                Using f As New ChequeMaster.ChequeMasterfrm()
                    SetField(f, "Services", New RaldaDor.Services.Fetch(db))
                    SetField(f, "_CompanyID", 1)
                    Dim bank As ComboBox = CType(Member(f, "cmb_BankName"), ComboBox)
                    Dim txtFrom As TextBox = CType(Member(f, "txt_Chq_Se_From"), TextBox)
                    Dim errs As ErrorProvider = CType(Member(f, "ErrPrvdr"), ErrorProvider)
                    ' The bank combo's Tag holds the bank account id used by the serial check.
                    bank.Tag = 11
                    txtFrom.Text = "1001"
                    ' Serial 1001 for bank 11 of company 1 collides with bank 10's book of the
                    ' same company, so an error is set.
                    Run(f, "txt_Chq_Se_From_Validating", txtFrom, Nothing)
                    Assert.NotEqual("", errs.GetError(txtFrom))
                    ' The bank's own book, and another company's book, are not duplicates.
                    bank.Tag = 10
                    Run(f, "txt_Chq_Se_From_Validating", txtFrom, Nothing)
                    Assert.Equal("", errs.GetError(txtFrom))
                    bank.Tag = 11
                    txtFrom.Text = "2001"
                    Run(f, "txt_Chq_Se_From_Validating", txtFrom, Nothing)
                    Assert.Equal("", errs.GetError(txtFrom))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub ChequeBook_BankWithoutABookAfterALoadedOne_IsSavedAsANewBook()
        Const db As String = "mst_cheque_new_test"
        ' Each procedure body is a single statement without BEGIN and END, so the ';' after it
        ' ends the CREATE PROCEDURE inside this batch.
        Exec("DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";" &
             "CREATE TABLE " & db & ".accountmaster (TrnasID INT, AcName VARCHAR(50), AC_TR_TYPE VARCHAR(20));" &
             "INSERT INTO " & db & ".accountmaster VALUES (10,'HDFC','BANK'),(11,'SBI','BANK');" &
             "CREATE TABLE " & db & ".chequemaster (TrnasID INT, BankAcID INT, AccountNo VARCHAR(20), Chq_Serial_Starts INT, Chq_Serial_Ends INT, Current_Chq_No INT, CompanyID INT);" &
             "INSERT INTO " & db & ".chequemaster VALUES (1,10,'',1001,1050,1020,1);" &
             "CREATE PROCEDURE " & db & ".Insert_ChequeMaster(pTrnasID INT, pBankAcID INT, pAccountNo VARCHAR(150), pChq_Serial_Starts DECIMAL(15,3), pChq_Serial_Ends DECIMAL(15,3), pCurrent_Chq_No DECIMAL(15,3), pCompanyID INT) " &
             "INSERT INTO chequemaster VALUES (pTrnasID, pBankAcID, pAccountNo, pChq_Serial_Starts, pChq_Serial_Ends, pCurrent_Chq_No, pCompanyID);" &
             "CREATE PROCEDURE " & db & ".Update_ChequeMaster(pBankAcID INT, pAccountNo VARCHAR(150), pChq_Serial_Starts DECIMAL(15,3), pChq_Serial_Ends DECIMAL(15,3), pCurrent_Chq_No DECIMAL(15,3), pTrnasID INT) " &
             "UPDATE chequemaster SET BankAcID = pBankAcID, AccountNo = pAccountNo, Chq_Serial_Starts = pChq_Serial_Starts, Chq_Serial_Ends = pChq_Serial_Ends, Current_Chq_No = pCurrent_Chq_No WHERE TrnasID = pTrnasID;")
        Try
            Using CloseDialogsSoon()
                Using f As New ChequeMaster.ChequeMasterfrm()
                    ' Company id 1 is passed here, so the saved book belongs to company 1.
                    f.ShowMeNow(Nothing, db, 1)
                    Dim bank As ComboBox = CType(Member(f, "cmb_BankName"), ComboBox)
                    Dim enter As New KeyEventArgs(Keys.Enter)
                    ' HDFC's book is loaded, then SBI, which has none, is chosen and given a book.
                    bank.SelectedIndex = 0
                    ' Enter on the combo loads the chosen bank's book; HDFC is at index 0 and has
                    ' book 1.
                    Run(f, "cmb_BankName_KeyDown", bank, enter)
                    bank.SelectedIndex = 1
                    ' SBI has no book, so the form must stop treating the HDFC book as the one
                    ' being edited.
                    Run(f, "cmb_BankName_KeyDown", bank, enter)
                    CType(Member(f, "txt_Chq_Se_From"), TextBox).Text = "2001"
                    CType(Member(f, "txt_Chq_Se_to"), TextBox).Text = "2050"
                    Run(f, "btn_Save_Click", f, EventArgs.Empty)
                    Dim rows As DataTable = Table("SELECT BankAcID, Chq_Serial_Starts, Current_Chq_No FROM " & db & ".chequemaster ORDER BY TrnasID")
                    ' Two rows show the save inserted a new book rather than overwriting book 1.
                    ' HDFC's row keeps 1001, and the new SBI book starts with current cheque 0
                    ' rather than HDFC's 1020.
                    Assert.Equal(2, rows.Rows.Count)
                    Assert.Equal(10, CInt(rows.Rows(0)("BankAcID")))
                    Assert.Equal(1001, CInt(rows.Rows(0)("Chq_Serial_Starts")))
                    Assert.Equal(11, CInt(rows.Rows(1)("BankAcID")))
                    Assert.Equal(0, CInt(rows.Rows(1)("Current_Chq_No")))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub TdsLimit_SavesTrimmedCertificate_ResaveReplacesUnderItsId_ZeroAmountIsRefused()
        Const db As String = "mst_tdslimit_test"
        ' Only an insert procedure is created; the assertions fix only that a second save leaves
        ' one row holding the new amount.
        Exec("DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";" &
             "CREATE TABLE " & db & ".tdslimit (TrnasID INT, CompanyID INT, UserID INT, AcTrID INT, CertNo VARCHAR(60), TdAmount DOUBLE, TdRate DOUBLE, TdFromDate DATE, TdToDate DATE);" &
             "CREATE PROCEDURE " & db & ".Insert_TdsLimit(pTrnasID INT, pCompanyID INT, pUserID INT, pAcTrID INT, pCertNo VARCHAR(60), pTdAmount DOUBLE, pTdRate DOUBLE, pTdFromDate DATE, pTdToDate DATE) " &
             "INSERT INTO tdslimit VALUES (pTrnasID, pCompanyID, pUserID, pAcTrID, pCertNo, pTdAmount, pTdRate, pTdFromDate, pTdToDate);")
        Dim oldCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' en-GB makes "01/04/2024" read as 1 April, which the stored TdFromDate below
            ' confirms; the old culture is restored in Finally.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Masters.tdslmtform(db)
                    ' The company and year are set directly on private fields, as the form would
                    ' otherwise receive them when shown.
                    SetField(f, "coid", 1)
                    SetField(f, "AcYear", "2024-2025")
                    ' The account box's Tag is the account id stored as AcTrID.
                    CType(Member(f, "TxtAccount_Name"), TextBox).Tag = 15
                    CType(Member(f, "TxtCertif_No"), TextBox).Text = " ab12 "
                    Dim amount As Control = CType(Member(f, "NumTds_Amount"), Control)
                    amount.Text = "5000"
                    CType(Member(f, "NumTds_Rate"), Control).Text = "1"
                    CType(Member(f, "msktxtFrom_Date"), MaskedTextBox).Text = "01/04/2024"
                    CType(Member(f, "msktxtTo_Date"), MaskedTextBox).Text = "31/03/2025"
                    ' A return value of 1 means the save succeeded; the argument 0 saves a new
                    ' limit, and 1 on the next call saves over it.
                    Assert.Equal(1, CInt(Run(f, "saveTdsLimit", 0)))
                    amount.Text = "6000"
                    Assert.Equal(1, CInt(Run(f, "saveTdsLimit", 1)))
                    Dim rows As DataTable = Table("SELECT TrnasID, AcTrID, CertNo, TdAmount, TdFromDate FROM " & db & ".tdslimit")
                    Assert.Equal(1, rows.Rows.Count)
                    ' The padded, lower-case certificate " ab12 " is stored trimmed and
                    ' upper-cased.
                    Assert.Equal("AB12", rows.Rows(0)("CertNo"))
                    Assert.Equal(6000.0, CDbl(rows.Rows(0)("TdAmount")))
                    Assert.Equal(New Date(2024, 4, 1), CDate(rows.Rows(0)("TdFromDate")))
                    ' Save refuses an entry without an amount and writes nothing.
                    amount.Text = "0"
                    ' The Save button path is used here so that its check for a zero amount runs
                    ' before anything is written.
                    Run(f, "Btn_Save_Click", f, EventArgs.Empty)
                    Assert.Equal(6000.0, CDbl(Table("SELECT TdAmount FROM " & db & ".tdslimit").Rows(0)(0)))
                End Using
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

    <Fact>
    Public Sub TdsLimit_ResaveWithABlankDateKeepsTheSavedLimit()
        Const db As String = "mst_tdslimit_blank"
        Exec("DROP DATABASE IF EXISTS " & db & "; CREATE DATABASE " & db & ";" &
             "CREATE TABLE " & db & ".tdslimit (TrnasID INT, CompanyID INT, UserID INT, AcTrID INT, CertNo VARCHAR(60), TdAmount DOUBLE, TdRate DOUBLE, TdFromDate DATE, TdToDate DATE);" &
             "CREATE PROCEDURE " & db & ".Insert_TdsLimit(pTrnasID INT, pCompanyID INT, pUserID INT, pAcTrID INT, pCertNo VARCHAR(60), pTdAmount DOUBLE, pTdRate DOUBLE, pTdFromDate DATE, pTdToDate DATE) " &
             "INSERT INTO tdslimit VALUES (pTrnasID, pCompanyID, pUserID, pAcTrID, pCertNo, pTdAmount, pTdRate, pTdFromDate, pTdToDate);" &
             "INSERT INTO " & db & ".tdslimit VALUES (1, 1, 1, 15, 'AB12', 5000, 1, '2024-04-01', '2025-03-31');")
        Try
            Using CloseDialogsSoon()
                Using f As New GARRETRA.Masters.tdslmtform(db)
                    SetField(f, "coid", 1)
                    SetField(f, "AcYear", "2024-2025")
                    CType(Member(f, "TxtAccount_Name"), TextBox).Tag = 15
                    CType(Member(f, "NumTds_Amount"), Control).Text = "6000"
                    CType(Member(f, "NumTds_Rate"), Control).Text = "1"
                    CType(Member(f, "msktxtFrom_Date"), MaskedTextBox).Text = ""
                    CType(Member(f, "msktxtTo_Date"), MaskedTextBox).Text = "31/03/2025"
                    ' With the From date blank, the save returns 0.
                    Assert.Equal(0, CInt(Run(f, "saveTdsLimit", 1)))
                    ' The stored 5000 survives, so a failed re-save does not remove the old limit.
                    Assert.Equal(5000.0, CDbl(Table("SELECT TdAmount FROM " & db & ".tdslimit WHERE TrnasID=1").Rows(0)(0)))
                End Using
            End Using
        Finally
            Exec("DROP DATABASE IF EXISTS " & db)
        End Try
    End Sub

End Class
