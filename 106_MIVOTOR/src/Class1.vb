' Shared helpers for a SQL Server desktop application: a connection routine fills the shared
' connection and company fields, and backup, schema update and window-title code then work through
' those fields. MakeSqlConnection must run first, because BackUpDatabase, UpdateDatabase and
' AppWindowHeading read odSystem, odDatabase, oCompany, cSystemDatabase or cSqlServer without
' setting them. Three connections are kept: oMaster stays on master, odSystem moves to the system
' (years) database, and odDatabase moves to the chosen company database. Smaller helpers cover
' array-to-text conversion, settings read from an ini file beside the executable, SQL and display
' date strings, and toggling a form's edit buttons.
Imports System.ComponentModel
Imports Account

Imports System.Data.SqlClient

Imports Microsoft.VisualBasic.FileIO.FileSystem

Imports System.Math
Imports System.Drawing.Printing

Imports Xceed.Editors
Imports Xceed.Grid
Imports Xceed.Grid.Reporting
Imports Xceed.Grid.Printing
Imports System.IO
Imports Xceed.Validation
Imports Xceed.Zip
Imports JCS
Imports MIVOTOR.UserManagement

Partial Public Class Class1

#Region "Arrays"

    ''' <summary>
    ''' Builds a text form of a 1- or 2-dimensional array; a 2x2 array a,b / c,d with default
    ''' delimiters gives "{ a,b,&lt;col&gt;c,d,&lt;col&gt; }", where &lt;col&gt; is the sDelimCols
    ''' character and a delimiter follows every item and every row.
    ''' </summary>
    Public Shared Function ArrayToString(ByVal avInArray As Object, Optional ByVal sDelimRows As String = ",", Optional ByVal sDelimCols As String = ChrW(129)) As String

        'Converts an Array to a String

        'Variables
        Dim I As Long, J As Long, lMin As Long, lMax As Long, lCount As Long
        Dim lDimensions As Long

        ' Any runtime error jumps to ExitPoint and returns whatever text was built up to that
        ' point.
        On Error GoTo ExitPoint

        ' A non-array gives 0 dimensions and so an empty string.
        lDimensions = Class1.ArrayNumDimensions(avInArray)

        Select Case lDimensions

            Case 0
                ArrayToString = ""
            Case 1
                ArrayToString = "{ "
                lMin = LBound(avInArray, 1)
                lMax = UBound(avInArray, 1)
                lCount = lMax - lMin
                ' The upper limit is lMax - lMin, which equals the last index when the lower bound
                ' is 0.
                For I = LBound(avInArray, 1) To lCount
                    ' Each element is joined to its delimiter before being passed through Alltrim.
                    ArrayToString = ArrayToString & Alltrim(avInArray(I) & sDelimRows)
                Next I
                ArrayToString = ArrayToString & " }"
            Case 2
                ArrayToString = "{ "
                lMin = LBound(avInArray, 2)
                lMax = UBound(avInArray, 2)
                lCount = LBound(avInArray, 1)
                For I = LBound(avInArray, 1) To UBound(avInArray, 1)
                    For J = lMin To lMax
                        ArrayToString = ArrayToString & avInArray(I, J) & sDelimRows
                    Next J
                    ' sDelimCols marks the end of each first-dimension row, after that row's last
                    ' sDelimRows.
                    ArrayToString = ArrayToString & sDelimCols
                Next I
                ArrayToString = ArrayToString & " }"

            ' Arrays of three or more dimensions show a message and return " Error Array ";
            ' execution then falls through ExitPoint.
            Case Else
                GoTo ErrHandler

        End Select

        Exit Function

ErrHandler:
        MsgBox("ArrayToString: Invalid array structure", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
        ArrayToString = " Error Array "

ExitPoint:
        On Error GoTo 0

    End Function

    ''' <summary>
    ''' Counts dimensions by asking UBound for dimension 1, 2, 3… until one raises an error; for a
    ''' 2-D array the call for dimension 3 fails and 2 is returned.
    ''' </summary>
    Public Shared Function ArrayNumDimensions(ByVal avInArray As Object) As Long

        'Counts the Dimensions of an Array

        'Variables
        Dim lDimensions As Long, lUBound As Long

        If IsArray(avInArray) Then
            ' The error from the first missing dimension ends the otherwise endless loop by
            ' jumping to DimensionsFound.
            On Error GoTo DimensionsFound
            Do While True
                lUBound = UBound(avInArray, lDimensions + 1)
                lDimensions = lDimensions + 1
            Loop
        End If

DimensionsFound:
        On Error GoTo 0
        ArrayNumDimensions = lDimensions

    End Function

    ''' <summary>
    ''' Enters edit mode: shows Save and Cancel and hides Add, Edit, Spec, Delete and Exit. Only
    ''' buttons directly in the form's Controls collection are checked, matched by lowercase name.
    ''' </summary>
    Public Shared Function HideMainbuttons(ByVal FrmMain As Form) As Integer
        Dim cotrol As Object
        'HIDING INITIAL BUTTONS
        For Each cotrol In FrmMain.Controls
            If TypeOf cotrol Is Button Then
                Select Case LCase(cotrol.name)
                    Case "click_save", "click_cancel"
                        cotrol.visible = True
                    Case "click_add", "click_edit", "click_spec", "click_delete", "click_exit"
                        cotrol.visible = False
                End Select
            End If
        Next
    End Function

    ''' <summary>
    ''' Mirror of HideMainbuttons for leaving edit mode: hides Save and Cancel and shows the other
    ''' five buttons.
    ''' </summary>
    Public Shared Function showMainbuttons(ByVal FrmMain As Form) As Integer
        Dim cotrol As Object
        'SHOWING INITIAL BUTONS
        For Each cotrol In FrmMain.Controls
            If TypeOf cotrol Is Button Then
                Select Case LCase(cotrol.name)
                    Case "click_save", "click_cancel"
                        cotrol.visible = False
                    Case "click_add", "click_edit", "click_spec", "click_delete", "click_exit"
                        cotrol.visible = True
                End Select
            End If
        Next

    End Function

    ''' <summary>
    ''' Connection set to the system (years) database by MakeSqlConnection; holds the Company table.
    ''' </summary>
    Public Shared odSystem As SLSqlConnection

    ''' <summary>
    ''' Prefix "&lt;database&gt;.Dbo." for naming objects in the system database from another
    ''' connection.
    ''' </summary>
    Public Shared cYearsDbo As String
    ''' <summary>
    ''' Connection switched to the selected company's database.
    ''' </summary>
    Public Shared odDatabase As SLSqlConnection

    Public Shared oMaster As SLSqlConnection

    ''' <summary>
    ''' Cursor over the current company row, with an extra "year" column; read by AppWindowHeading.
    ''' </summary>
    Public Shared oCompany As sqlCursor
    ''' <summary>
    ''' Width used for the Category column in the COMPANY structure.
    ''' </summary>
    Public Const IDLEN As Integer = 15


    ''' <summary>
    ''' Runs a statement and returns True on success. On failure it shows the error and the
    ''' statement, and a Yes answer retries by calling itself, so each further failure asks again
    ''' until it succeeds or the user says No.
    ''' </summary>
    Public Shared Function DatabaseExecute(ByVal oConnection As SLSqlConnection, ByVal strSelect As String) As Boolean

        Try
            oConnection.Execute(strSelect, CommandType.Text)
            DatabaseExecute = True
        Catch exp As Exception
            MsgBox(exp.ToString & vbCrLf & "Error Occurred In Follwing String " & vbCrLf & Alltrim(strSelect), MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)

            If MsgBox("ReExecute Statement ?", MessageBoxButtons.YesNo, "Execute?", MessageBoxIcon.Asterisk) = MsgBoxResult.Yes Then
                DatabaseExecute = DatabaseExecute(oConnection, strSelect)
            Else
                DatabaseExecute = False
            End If

        End Try

    End Function

    Public Const VK_CAPS As Integer = 20

    ''' <summary>
    ''' Linear search returning the index of the first item equal to str, or -1; for items "A","B"
    ''' and str "B" it returns 1. For an empty list UBound is -1, the loop never runs, and -1 is
    ''' returned.
    ''' </summary>
    Public Shared Function aScan(ByVal array As ArrayList, ByVal str As String) As Integer
        Dim arraysize = array.ToArray()

        Dim flag As Boolean = False
        Dim i = 0
        For i = 0 To UBound(arraysize)
            If array.Item(i) = str Then
                flag = True
                Exit For
            End If
        Next
        ' i keeps the matching index only because Exit For leaves the loop before i is incremented
        ' again.
        aScan = IIf(flag, i, -1)
    End Function

    ''' <summary>
    ''' Returns the names of all installed printers, in the order PrinterSettings.InstalledPrinters
    ''' lists them.
    ''' </summary>
    Public Shared Function GetPrinterList() As ArrayList
        Dim ps As New PrinterSettings
        Dim PrinterName As String

        '***Get Default Printer From Win.ini***
        Dim DefaultPrinter As String = ""

        GetPrinterList = New System.Collections.ArrayList
        GetPrinterList.Clear()

        '***Fill List With Installed Printers***
        For Each PrinterName In PrinterSettings.InstalledPrinters
            GetPrinterList.Add(PrinterName)
        Next

    End Function
#End Region

#Region "IniFile"

    ''' <summary>
    ''' Writes a key to an ini file whose path is taken relative to the application's startup
    ''' folder.
    ''' </summary>
    Public Shared Function SetIniValue(ByVal Section As String, ByVal Keyname As String, ByVal lpString As String, ByVal IniFilePath As String) As String
        Return Class1.WritePrivateProfileString(Section, Keyname, lpString, Application.StartupPath & "\" & IniFilePath)
    End Function

    ''' <summary>
    ''' Reads a key from an ini file in the startup folder into a 35-character buffer and returns
    ''' the buffer as it is. Values longer than the buffer are cut, and MakeSqlConnection trims the
    ''' result before testing it for empty.
    ''' </summary>
    Public Shared Function GetIniValue(ByVal Section As String, ByVal Keyname As String, ByVal IniFilePathName As String) As String
        Dim Buffer As String = Space(35)
        Dim StrLength As Integer
        Dim Default_Renamed As String
        Default_Renamed = ""
        StrLength = Len(Buffer)

        Class1.GetPrivateProfileString(Section, Keyname, Default_Renamed, Buffer, StrLength, Application.StartupPath & "\" & IniFilePathName)

        GetIniValue = Buffer
    End Function

#End Region

#Region "Sql WHERE CONDITION"
    ''' <summary>
    ''' Makes a SQL date literal in "MMM dd yyyy" form passed through V2C. Anything that is not a
    ''' date gives the bare word NULL, so it can be put straight into a statement.
    ''' </summary>
    Public Shared Function SqlDate(ByVal dDate) As String
        If IsDate(dDate) Then
            SqlDate = V2C(Format(CDate(dDate), "MMM dd yyyy"))
        Else
            SqlDate = "NULL"
        End If

    End Function

    ''' <summary>
    ''' Display form of a date as day/month/year; non-dates give the text "NULL".
    ''' </summary>
    Public Shared Function vbDate(ByVal dDate) As String
        If IsDate(dDate) Then
            vbDate = Format(CDate(dDate), "dd/MM/yyyy")
        Else
            vbDate = "NULL"
        End If

    End Function
#End Region

#Region "Time Function"
    ''' <summary>
    ''' Seconds since midnight, with fractions; the value starts again from zero at midnight.
    ''' </summary>
    Public Shared Function Seconds() As Double

        Seconds = Now.TimeOfDay.TotalSeconds

    End Function

#End Region

#Region "BackUp Database"
    ''' <summary>
    ''' Backs up every active company database (Status = 0) and then the system database to .Bak
    ''' files in the BackUp folder, then zips them into the file the user picks. The zip is made
    ''' only if every backup statement succeeded.
    ''' </summary>
    Public Shared Function BackUpDatabase() As Boolean
        'DATABASE BACKUP

        Dim odSave As New SaveFileDialog
        Dim oCursor As MIVOTOR.sqlCursor
        Dim lOk As Boolean = True
        Dim cString As String

        ' Day, month, year, hour and minute are joined without padding to make the default file
        ' name unique per minute.
        Dim strDateStamp = System.DateTime.Now.Day.ToString & System.DateTime.Now.Month.ToString & _
                                  System.DateTime.Now.Year.ToString & System.DateTime.Now.Hour.ToString & _
                                   System.DateTime.Now.Minute.ToString

        ' Backup database to this machine file.
        IO.Directory.CreateDirectory(AppPath() & "\BackUp")
        With odSave
            .AddExtension = True
            .CreatePrompt = True
            .OverwritePrompt = True
            .InitialDirectory = AppPath() & "\BackUp"
            .FileName = Application.ProductName & strDateStamp
            .DefaultExt = ""
            .Filter = "Backup files (*.ZIP)|*.ZIP"
        End With


        If odSave.ShowDialog() = Windows.Forms.DialogResult.OK Then

            If Alltrim(odSave.FileName) <> "" Then

                Dim myOpBar As New FrmOpBar
                With myOpBar
                    .Show()
                    .SetCaption("Deleting Existing Backup file...")

                    'delete old backup files to save disk space
                    Dim filePaths() As String = Directory.GetFiles(AppPath() & "\BackUp\", "*.Bak")
                    ' Old .Bak files are removed first so the zip pattern picks up only this run's
                    ' backups.
                    For Each filePath As String In filePaths
                        File.Delete(filePath)
                    Next

                    .SetCaption("Backup Database.....")
                    ' The Zip object is given the target name and the *.Bak pattern now, but it
                    ' builds the archive only when CreateZip is called after all backups.
                    Dim objZip As New Zip(odSave.FileName, AppPath() & "\Backup\*.Bak")

                    cString = " Select * From Company Where Status = 0 "
                    oCursor = odSystem.SqlCursor(cString)

                    Do While Not oCursor.EOF
                        .SetCaption("BackUp Database ... " & oCursor("CompanyID").ToString)
                        ' Progress percent from record position; record 3 of 4 gives 75.
                        .SetValue((oCursor.RecNo * 100) / oCursor.RecordCount)
                        cString = " BackUp Database " & oCursor("CompanyID").ToString & _
                                  " to Disk = '" & AppPath() & "\BackUp\" & oCursor("CompanyId") & "Data.Bak'"
                        ' A failed backup clears lOk without stopping the loop, so the other
                        ' companies are still backed up.
                        If Not DatabaseExecute(odDatabase, cString) Then lOk = False
                        oCursor.MoveNext()

                    Loop
                    oCursor.Close()
                    .SetCaption("BackUp Database ... " & cSystemDatabase)
                    cString = " BackUp Database " & cSystemDatabase & " to Disk = '" & AppPath() & "\BackUp\" & cSystemDatabase & "Data.Bak'"
                    If Not DatabaseExecute(odDatabase, cString) Then lOk = False

                    .SetCaption("Creating Zip File")
                    If lOk Then objZip.CreateZip()
                    Donil(myOpBar)

                    If lOk Then MsgBox("Database backzed up successfully.", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
                End With

            End If

        End If
        odSave.Dispose()
    End Function

#End Region

    Public Shared oSqlTable As SqlFileClass
    Public Shared cSystemDatabase As String

    Public Shared cSqlServer As String


#Region "Sql Server Connection"

    ''' <summary>
    ''' Opens the three shared connections and chooses the system and company databases. On success
    ''' it sets the window title and returns True; any exception closes the progress form, shows the
    ''' message and returns False.
    ''' </summary>
    Public Shared Function MakeSqlConnection(ByVal frm As Form, Optional ByVal cServer As String = "") As Boolean
        Dim cString As String
        Dim cDatabase As String
        Dim nStatus As Integer
        Dim sDBName As String
        Dim oCursor As sqlCursor

        Dim oConnect As New FrmAction
        aFormList.Clear()
        Try

            ' The en-GB culture is set before any date handling so parsing and formatting follow
            ' day/month/year.
            My.Application.ChangeCulture("en-GB")
            ' Server order: the argument, then SERVER from Settings.ini, then this machine's name.
            If Alltrim(cServer) = "" Then
                cServer = GetIniValue("DATABASE : YEARS", "SERVER", "Settings.ini")
                If Alltrim(cServer) = "" Then
                    cServer = My.Computer.Name
                End If
            End If

            cSqlServer = cServer

            oConnect.SetCaption("Making Sql Connection " & cServer)
            oConnect.Show("CONNECTING SERVER...")

            ' All three connections use Windows integrated security with no initial catalog; each
            ' is moved to master next.
            odSystem = New SLSqlConnection("Persist Security Info=False;Integrated Security=SSPI;Initial Catalog=;server=" & cServer)
            odDatabase = New SLSqlConnection("Persist Security Info=False;Integrated Security=SSPI;Initial Catalog=;server=" & cServer)
            oMaster = New SLSqlConnection("Persist Security Info=False;Integrated Security=SSPI;Initial Catalog=;server=" & cServer)

            oConnect.SetCaption("Connecting To Master Database....")
            cString = " use Master"
            oMaster.Execute(cString, CommandType.Text)
            odDatabase.Execute(cString, CommandType.Text)
            odSystem.Execute(cString, CommandType.Text)


            cDatabase = Space(35)
            ' The return value is the count of characters read; the default "0" gives 1, which is
            ' treated as "no database stored yet".
            nStatus = GetPrivateProfileString("DATABASE : YEARS", "DATABASE", "0", cDatabase, Len(cDatabase), Application.StartupPath & "\" & "Settings.ini")
            oConnect.SetCaption("Checking Years Database....")
            sDBName = GetExeName() & "_" & "Years"
            cYearsDbo = sDBName & ".Dbo."
            cSystemDatabase = sDBName

            WritePrivateProfileString("DATABASE : YEARS", "SERVER", cServer, Application.StartupPath & "\" & "Settings.ini")
            ' First run: the name <exe>_Years is saved to the ini file and created on the server
            ' if missing.
            If nStatus = 1 Then

                WritePrivateProfileString("DATABASE : YEARS", "DATABASE", sDBName, Application.StartupPath & "\" & "Settings.ini")
                If Not IsDatabaseExists(sDBName) Then
                    oMaster.Execute("Create Database " & sDBName, CommandType.Text)
                End If
                cString = "use " & sDBName
                odSystem.Execute(cString, CommandType.Text)

            Else
                ' A stored name is cut to the length actually read, dropping the buffer's padding.
                cDatabase = cDatabase.Substring(0, nStatus)
                cYearsDbo = cDatabase & ".Dbo."
                cSystemDatabase = cDatabase
                cString = " use " & cDatabase
                odSystem.Execute(cString, CommandType.Text)
            End If

            ' The Company table is created in the system database if absent, since the company
            ' selection below queries it.
            If Not IsTableExists("Company", True) Then
                CreateTable("Company", True, False)
            End If

            oConnect.Close()
            oConnect = Nothing
            oCursor = odSystem.SqlCursor("select * from company where Status = 0 ")

            ' Zero active companies opens CompanyMaster to create one. Exactly one is selected
            ' directly if its database exists, otherwise the application exits. More than one is
            ' left to CompanyChange.
            Select Case oCursor.RecordCount
                Case 0
                    With New CompanyMaster
                        .lOnLine = True
                        .ShowDialog()
                        cDatabase = .cCompanyId
                    End With
                Case 1

                    If Not IsDatabaseExists(oCursor("Companyid")) Then
                        MsgBox(oCursor("Companyid") & " Company Database does not exist, Application Will Terminate Now", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
                        Application.Exit()
                        Return False
                    End If

                    cString = " use " & oCursor("Companyid")
                    odDatabase.Execute(cString, CommandType.Text)
                    cDatabase = oCursor("Companyid")
                    'clear common screen array in multi user 
                    aMasterModule.Clear()


                Case Else
                    cDatabase = CompanyChange(frm)
            End Select

            oCursor.Close()
            oCursor = Nothing
            AccountBase.oRecCode = New ReceiptCode
            ' SubString(Year_Id,3,2) takes characters 3 and 4 of Year_Id (1-based), so "XY1234"
            ' gives "12" as year.
            oCompany = odSystem.SqlCursor(" select SubString( Year_Id,3, 2) As year, * from Company Where CompanyId = " & V2C(cDatabase))
            AppWindowHeading(frm)
            MakeSqlConnection = True
        Catch ex As Exception

            If oConnect IsNot Nothing Then oConnect.Close()
            MsgBox(ex.Message, MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)
            MakeSqlConnection = False

        End Try
    End Function

#End Region
#Region "Common Table Structure"

    ''' <summary>
    ''' Returns the field list for a shared table as arrays of {name, type code, width, decimals},
    ''' with type codes C, N and D. An unknown name returns a one-element array whose only entry is
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetCommonTableStr(ByVal cTableName As String)
        cTableName = Trim(UCase(cTableName))
        Dim aCommonStructure(0)() As String
        Select Case cTableName
            Case "COMPANY"
                ReDim aCommonStructure(21)
                aCommonStructure(0) = New String() {"CompanyId", "C", "10", "0"}
                aCommonStructure(1) = New String() {"CompanyCode", "C", "10", "0"}
                aCommonStructure(2) = New String() {"CompanyNo", "N", "10", "0"}
                ' IDLEN is an Integer, so it is converted to the string "15" in this array.
                aCommonStructure(3) = New String() {"Category", "C", IDLEN, "0"}
                aCommonStructure(4) = New String() {"Year_Id", "C", "10", "0"}
                aCommonStructure(5) = New String() {"Status", "N", "2", "0"}
                aCommonStructure(6) = New String() {"CompanyName", "C", "60", "0"}
                aCommonStructure(7) = New String() {"Addr1", "C", "30", "0"}
                aCommonStructure(8) = New String() {"Addr2", "C", "30", "0"}
                aCommonStructure(9) = New String() {"Addr3", "C", "30", "0"}
                aCommonStructure(10) = New String() {"Phone", "C", "30", "0"}
                aCommonStructure(11) = New String() {"Mobile", "C", "30", "0"}
                aCommonStructure(12) = New String() {"Email", "C", "40", "0"}
                aCommonStructure(13) = New String() {"Website", "C", "40", "0"}
                aCommonStructure(14) = New String() {"FBeg", "D", "10", "0"}
                aCommonStructure(15) = New String() {"FEnd", "D", "10", "0"}
                aCommonStructure(16) = New String() {"Offholiday", "C", "10", "0"}
                aCommonStructure(17) = New String() {"Firmnature", "C", "30", "0"}
                aCommonStructure(18) = New String() {"FaxNo", "C", "30", "0"}
                aCommonStructure(19) = New String() {"Country", "C", "30", "0"}
                aCommonStructure(20) = New String() {"City", "C", "30", "0"}
                aCommonStructure(21) = New String() {"State", "C", "30", "0"}
            Case "PRIMEMST"
                ReDim aCommonStructure(0)
                aCommonStructure(0) = New String() {"PrimeId", "N", "20", "0"}

        End Select
        Return aCommonStructure
    End Function


#End Region

#Region "Screen"
    ''' <summary>
    ''' Sets and returns the main window title from the current company row and the server name;
    ''' oCompany must already be open.
    ''' </summary>
    Public Shared Function AppWindowHeading(ByVal frmMain As Form) As String
        frmMain.Text = oCompany("Companyname") & " " & oCompany("Year_Id") & " " & "NORTHWIND TECHNOLOGIES - EVERY STEP COUNTS" & " [" & Alltrim(oCompany("CompanyId")) & "]" & " SQL SERVER : " & cSqlServer
        frmMain.Refresh()
        AppWindowHeading = frmMain.Text
    End Function
#End Region

#Region "Update Database"
    ''' <summary>
    ''' After the user confirms, brings table structures up to date. Each listed table is altered
    ''' with ModifyStructure if it exists, or created with CreateTable if not.
    ''' </summary>
    Public Shared Function UpdateDatabase(Optional ByVal nCall As Integer = 1) As Boolean

        'nCall= 0 - Common Table Updating Only, 
        'nCall= 1 - Current Database Table Updating Only
        'nCall= 2 - Common Table and  All Database Update 

        Dim aTableList = New ArrayList
        Dim i As Integer
        Dim cTable As String

        Dim myOpBar As New FrmOpBar
        If MsgBox("Do you want to proceess update database ?", MessageBoxButtons.YesNo, "UpDate Database ?", MessageBoxIcon.Asterisk) = MsgBoxResult.Yes Then
            myOpBar.SetCaption("Update database is in process...")
            myOpBar.Show()

            ' Three lists are processed in turn: current common tables (second flag True), the
            ' full table list, then the system tables (first flag True, as used for Company).
            If nCall = 1 Or nCall = 2 Then
                myOpBar.SetCaption("Update Current database is in process...")

                aTableList = GetCurrentCommonTableList()
                For i = LBound(aTableList.ToArray) To UBound(aTableList.ToArray)

                    cTable = Trim(aTableList(i))
                    Dim cDbTable = Trim(aTableList(i))
                    myOpBar.SetLabel("Updating Table " & cTable)
                    ' Progress percent from position; table 2 of 8 gives 25.
                    myOpBar.SetValue(((i + 1) * 100) / (UBound(aTableList.ToArray) + 1))
                    If IsTableExists(cTable, False) Then
                        ModifyStructure(cTable, False, True)
                    Else
                        CreateTable(cTable, False, True)
                    End If
                Next i


                aTableList = oSqlTable.GetFullTableList
                For i = LBound(aTableList.ToArray) To UBound(aTableList.ToArray)


                    cTable = Trim(aTableList(i))

                    If cTable = "JobRcvSubDet" Then
                        Debug.WriteLine(cTable)
                    End If

                    myOpBar.SetLabel("Updating Table " & cTable)
                    myOpBar.SetValue(((i + 1) * 100) / (UBound(aTableList.ToArray) + 1))
                    If IsTableExists(cTable, False) Then
                        ModifyStructure(cTable, False, False)
                    Else
                        CreateTable(cTable, False, False)
                    End If
                Next i

                aTableList = oSqlTable.GetSysTableList
                For i = LBound(aTableList.ToArray) To UBound(aTableList.ToArray)


                    cTable = Trim(aTableList(i))
                    myOpBar.SetLabel("Updating Table " & cTable)
                    myOpBar.SetValue(((i + 1) * 100) / (UBound(aTableList.ToArray) + 1))


                    If IsTableExists(cTable, True) Then
                        ModifyStructure(cTable, True, False)
                    Else
                        CreateTable(cTable, True, False)
                    End If


                Next i

                ' Reached only when nCall is 1 or 2, so only nCall 2 sets this caption.
                If nCall = 0 Or nCall = 2 Then
                    myOpBar.SetCaption("Update Common database is in process...")

                End If
            End If

            MsgBox("Update Database Processed Successfully", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Asterisk)

        End If
        myOpBar.Dispose()
        myOpBar.Close()

    End Function

#End Region
    ''' <summary>
    ''' Cleared when the single company is selected in MakeSqlConnection.
    ''' </summary>
    Public Shared aMasterModule As System.Collections.ArrayList
    ''' <summary>
    ''' Cleared at the start of every MakeSqlConnection call.
    ''' </summary>
    Public Shared aFormList As System.Collections.ArrayList
End Class
