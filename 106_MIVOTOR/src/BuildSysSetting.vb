' Holds a hard-coded catalogue of table column definitions, plus a small builder that collects
' field values into a SQL statement and runs it. SqlFileClass fills two separate catalogues in its
' constructor, one through AddSysTable and one through AddTable. Each catalogue keeps a list of
' distinct table names and a flat array of column rows, which GetSysTableStr and GetTableStr later
' filter by table name. SqlStatement is used in a fixed order: AddField once per column, then
' PrepareStatment to turn the collected fields into text through Class1.PrepareStatement, then
' Execute to run that text through Class1.DatabaseExecute. Both classes grow their arrays by one
' slot per call with ReDim Preserve.
Option Explicit On

''' <summary>
''' Keeps two independent column catalogues, the system set and the regular set, which never share
''' rows, so a table registered in one is not found by the other's lookup.
''' </summary>
Public Class SqlFileClass
    ''' <summary>
    ''' Distinct regular table names in first-registration order; after construction it holds
    ''' ChqReturnMst, UserMst and UserDet.
    ''' </summary>
    Private aTableList As ArrayList = New ArrayList
    ''' <summary>
    ''' Distinct system table names in first-registration order; after construction it holds six
    ''' names, starting with COMPANY, PRIMEMST and CFasMast.
    ''' </summary>
    Private aSysTableList As ArrayList = New ArrayList
    ''' <summary>
    ''' One row per AddTable call: table, column, type letter, width and decimals, all as strings
    ''' because the array is String typed and the integers are converted on assignment.
    ''' </summary>
    Private aTableStru()() As String
    Private aSysTableStru()() As String
    ''' <summary>
    ''' Next free index in aTableStru, which is also the number of rows stored; nSysCounter plays
    ''' the same role for aSysTableStru.
    ''' </summary>
    Private nCounter As Integer = 0
    Private nSysCounter As Integer = 0
    ''' <summary>
    ''' Every column is registered here in a fixed order, and the lookups return columns in this
    ''' same order, so moving a line changes the column order callers see.
    ''' </summary>
    Public Sub New()
        AddSysTable("COMPANY", "CompanyId", "C", 10, 0)
        AddSysTable("COMPANY", "CompanyCode", "C", 10, 0)
        AddSysTable("COMPANY", "CompanyNo", "N", 10, 0)
        AddSysTable("COMPANY", "Category", "C", 15, 0)

        AddSysTable("COMPANY", "Year_Id", "C", 10, 0)
        AddSysTable("COMPANY", "Status", "N", 2, 0)

        AddSysTable("COMPANY", "CompanyName", "C", 60, 0)
        AddSysTable("COMPANY", "Addr1", "C", 60, 0)
        AddSysTable("COMPANY", "Addr2", "C", 60, 0)
        AddSysTable("COMPANY", "Addr3", "C", 60, 0)
        AddSysTable("COMPANY", "Phone", "C", 30, 0)
        AddSysTable("COMPANY", "Mobile", "C", 30, 0)
        AddSysTable("COMPANY", "Email", "C", 30, 0)
        AddSysTable("COMPANY", "Website", "C", 40, 0)
        AddSysTable("COMPANY", "FBeg", "D", 10, 0)
        AddSysTable("COMPANY", "FEnd", "D", 10, 0)

        AddSysTable("COMPANY", "Offholiday", "C", 10, 0)
        AddSysTable("COMPANY", "Firmnature", "C", 30, 0)
        AddSysTable("COMPANY", "FaxNo", "C", 30, 0)

        AddSysTable("COMPANY", "Country", "C", 30, 0)
        AddSysTable("COMPANY", "City", "C", 30, 0)
        AddSysTable("COMPANY", "State", "C", 30, 0)

        AddSysTable("COMPANY", "Selected", "C", 1, 0)

        AddSysTable("COMPANY", "GstNo", "C", 20, 0)
        AddSysTable("COMPANY", "CstNo", "C", 20, 0)
        AddSysTable("COMPANY", "GstDt", "D", 10, 0)
        AddSysTable("COMPANY", "CstDt", "D", 10, 0)
        AddSysTable("COMPANY", "PanNo", "C", 20, 0)

        AddSysTable("COMPANY", "PrevYear", "C", 20, 0)
        AddSysTable("COMPANY", "NextYear", "C", 20, 0)

        AddSysTable("COMPANY", "DrugNo1", "C", 30, 0)
        AddSysTable("COMPANY", "DrugNo2", "C", 30, 0)
        AddSysTable("COMPANY", "DrugDate1", "D", 10, 0)
        AddSysTable("COMPANY", "DrugDate2", "D", 10, 0)

        AddSysTable("COMPANY", "EccNo", "C", 30, 0)
        AddSysTable("COMPANY", "TdsNature", "C", 30, 0)
        AddSysTable("COMPANY", "Division", "C", 30, 0)
        AddSysTable("COMPANY", "Range", "C", 30, 0)
        AddSysTable("COMPANY", "RangeAddr", "C", 50, 0)
        AddSysTable("COMPANY", "Collector", "C", 30, 0)
        AddSysTable("COMPANY", "CollAddr", "C", 50, 0)
        AddSysTable("COMPANY", "SrvTaxNo", "C", 50, 0)
        AddSysTable("COMPANY", "Comm", "N", 10, 0)
        AddSysTable("COMPANY", "TdsLmt", "N", 10, 0)
        AddSysTable("COMPANY", "RoiCr", "N", 10, 0)
        AddSysTable("COMPANY", "RoiDr", "N", 10, 0)
        AddSysTable("COMPANY", "LocalOgs", "C", 7, 0)

        AddSysTable("COMPANY", "Ward", "C", 30, 0)
        AddSysTable("COMPANY", "RegNo", "C", 30, 0)

        ' PRIMEMST has a single column.
        AddSysTable("PRIMEMST", "PrimeId", "N", 20, 0)



        ' Lookup scans every row, so a table's columns would still be found if they were
        ' scattered, but here each table's columns are kept together.
        AddSysTable("CFasMast", "Account_Id", "N", 6, 0)
        AddSysTable("CFasMast", "Name", "C", 40, 0)
        AddSysTable("CFasMast", "lnk_Account_Id", "N", 10, 0)
        AddSysTable("CFasMast", "A_Id", "C", 10, 0)
        AddSysTable("CFasMast", "Op_Balance", "N", 14, 2)
        AddSysTable("CFasMast", "Current_Bal", "N", 14, 2)
        AddSysTable("CFasMast", "PrvCloseBal", "N", 14, 2)
        AddSysTable("CFasMast", "Budget", "N", 10, 0)
        AddSysTable("CFasMast", "SchCode", "N", 10, 0)
        AddSysTable("CFasMast", "Location", "C", 1, 0)
        AddSysTable("CFasMast", "Heading", "C", 2, 0)
        AddSysTable("CFasMast", "Share", "N", 10, 5)
        AddSysTable("CFasMast", "Op_Interest", "N", 10, 2)
        AddSysTable("CFasMast", "FullName", "C", 60, 0)
        AddSysTable("CFasMast", "Group_Id", "N", 10, 0)
        AddSysTable("CFasMast", "Net_debit", "N", 14, 2)
        AddSysTable("CFasMast", "Net_Credit", "N", 14, 2)
        AddSysTable("CFasMast", "DrLimit", "N", 14, 2)
        AddSysTable("CFasMast", "Program_Grp", "C", 15, 0)
        AddSysTable("CFasMast", "ContactPerson", "C", 30, 0)
        AddSysTable("CFasMast", "ContactPerson2", "C", 30, 0)
        AddSysTable("CFasMast", "BloodGrp", "C", 15, 0)
        AddSysTable("CFasMast", "BusinessType", "C", 25, 0)
        AddSysTable("CFasMast", "Addr1", "C", 40, 0)
        AddSysTable("CFasMast", "Addr2", "C", 40, 0)
        AddSysTable("CFasMast", "Addr3", "C", 40, 0)
        AddSysTable("CFasMast", "City", "C", 30, 0)
        AddSysTable("CFasMast", "PinCode", "C", 10, 0)
        AddSysTable("CFasMast", "District", "C", 15, 0)
        AddSysTable("CFasMast", "State", "C", 15, 0)
        AddSysTable("CFasMast", "Country", "C", 15, 0)
        AddSysTable("CFasMast", "Area", "C", 15, 0)
        AddSysTable("CFasMast", "Phone", "C", 40, 0)
        AddSysTable("CFasMast", "Phone2", "C", 40, 0)
        AddSysTable("CFasMast", "Phone3", "C", 40, 0)
        AddSysTable("CFasMast", "Fax", "C", 40, 0)
        AddSysTable("CFasMast", "DueDays", "C", 3, 0)
        AddSysTable("CFasMast", "Dhara", "N", 5, 2)
        AddSysTable("CFasMast", "Discount", "N", 6, 2)
        AddSysTable("CFasMast", "DOB", "D", 10, 0)
        AddSysTable("CFasMast", "DOM", "N", 10, 0)
        AddSysTable("CFasMast", "DOJ", "D", 10, 0)

        AddSysTable("CFasMast", "TdsId", "N", 10, 0)
        AddSysTable("CFasMast", "Remraks", "C", 100, 0)
        AddSysTable("CFasMast", "RefBy", "C", 40, 0)

        AddSysTable("CFasMast", "Category", "C", 20, 0)
        AddSysTable("CFasMast", "Mobile", "C", 40, 0)
        AddSysTable("CFasMast", "EMail", "C", 30, 0)
        AddSysTable("CFasMast", "Web", "C", 30, 0)
        AddSysTable("CFasMast", "Active", "C", 1, 0)
        AddSysTable("CFasMast", "RelativeFlg", "C", 1, 0)
        AddSysTable("CFasMast", "GSTNO", "C", 20, 0)
        AddSysTable("CFasMast", "CSTNo", "C", 20, 0)
        AddSysTable("CFasMast", "GSTDt", "D", 10, 0)
        AddSysTable("CFasMast", "CSTDt", "D", 10, 0)
        AddSysTable("CFasMast", "PANNo", "C", 30, 0)
        AddSysTable("CFasMast", "Ward", "C", 10, 0)
        AddSysTable("CFasMast", "ROI", "N", 5, 2)
        AddSysTable("CFasMast", "Agent", "C", 30, 0)
        AddSysTable("CFasMast", "AgentID", "N", 10, 0)
        AddSysTable("CFasMast", "TranspID", "N", 10, 0)
        AddSysTable("CFasMast", "Station", "C", 20, 0)
        AddSysTable("CFasMast", "RefAccNo", "C", 15, 0)
        AddSysTable("CFasMast", "LocalOgs", "C", 1, 0)
        AddSysTable("CFasMast", "ECCNo", "C", 25, 0)
        AddSysTable("CFasMast", "RegNo", "C", 25, 0)
        AddSysTable("CFasMast", "Division", "C", 25, 0)
        AddSysTable("CFasMast", "Range", "C", 15, 0)
        AddSysTable("CFasMast", "RangeAddr", "C", 25, 0)
        AddSysTable("CFasMast", "Collector", "C", 25, 0)
        AddSysTable("CFasMast", "CollecAddr", "C", 40, 0)
        AddSysTable("CFasMast", "ServTaxNo", "C", 30, 0)
        AddSysTable("CFasMast", "AccTaxType", "C", 1, 0)
        AddSysTable("CFasMast", "TdsNature", "C", 15, 0)
        AddSysTable("CFasMast", "TdsPtg", "N", 7, 4)
        AddSysTable("CFasMast", "Tdslimit", "N", 10, 2)
        AddSysTable("CFasMast", "CommPtg", "N", 6, 2)
        AddSysTable("CFasMast", "Decperctg", "N", 6, 2)
        AddSysTable("CFasMast", "FAddr1", "C", 40, 0)
        AddSysTable("CFasMast", "FAddr2", "C", 40, 0)
        AddSysTable("CFasMast", "FAddr3", "C", 40, 0)
        AddSysTable("CFasMast", "IsCompany", "C", 1, 0)
        AddSysTable("CFasMast", "DL1No", "C", 20, 0)
        AddSysTable("CFasMast", "DL2No", "C", 20, 0)
        AddSysTable("CFasMast", "DL1Dt", "D", 10, 0)
        AddSysTable("CFasMast", "DL2Dt", "D", 10, 0)
        AddSysTable("CFasMast", "CostCenter", "C", 20, 0)
        AddSysTable("CFasMast", "LstChqNo", "C", 15, 0)
        AddSysTable("CFasMast", "AccountCode", "C", 10, 0)
        AddSysTable("CFasMast", "TINNo1", "C", 25, 0)
        AddSysTable("CFasMast", "TINDate1", "D", 10, 0)
        AddSysTable("CFasMast", "TINNo2", "C", 25, 0)
        AddSysTable("CFasMast", "TINDate2", "D", 20, 0)
        AddSysTable("CFasMast", "AAddr1", "C", 40, 0)
        AddSysTable("CFasMast", "AAddr2", "C", 40, 0)
        AddSysTable("CFasMast", "AAddr3", "C", 40, 0)
        AddSysTable("CFasMast", "BAddr1", "C", 40, 0)
        AddSysTable("CFasMast", "BAddr2", "C", 40, 0)
        AddSysTable("CFasMast", "BAddr3", "C", 40, 0)
        AddSysTable("CFasMast", "CAddr1", "C", 40, 0)
        AddSysTable("CFasMast", "CAddr2", "C", 40, 0)
        AddSysTable("CFasMast", "CAddr3", "C", 40, 0)
        AddSysTable("CFasMast", "DAddr1", "C", 40, 0)
        AddSysTable("CFasMast", "DAddr2", "C", 40, 0)
        AddSysTable("CFasMast", "DAddr3", "C", 40, 0)
        AddSysTable("CFasMast", "EAddr1", "C", 40, 0)
        AddSysTable("CFasMast", "EAddr2", "C", 40, 0)
        AddSysTable("CFasMast", "EAddr3", "C", 40, 0)
        AddSysTable("CFasMast", "Year_Id", "C", 10, 0)
        AddSysTable("CFasMast", "AccNo", "C", 20, 0)


        AddSysTable("ReportSetting", "RptCaption", "C", 100, 0)
        AddSysTable("ReportSetting", "ColName", "C", 40, 0)
        AddSysTable("ReportSetting", "Title", "C", 40, 0)
        AddSysTable("ReportSetting", "Width", "N", 10, 2)
        AddSysTable("ReportSetting", "Align", "C", 1, 0)
        AddSysTable("ReportSetting", "Visible", "C", 1, 0)
        AddSysTable("ReportSetting", "SrNo", "N", 3, 0)
        AddSysTable("ReportSetting", "OrgWidth", "N", 10, 2)

        ' SysSettingId appears in both SysSettingMst and SysSettingDet; lookups match on table
        ' name, so each table returns its own row for it.
        AddSysTable("SysSettingMst", "SysSettingId", "C", 1, 0)
        AddSysTable("SysSettingMst", "Synchronization", "C", 1, 0)
        AddSysTable("SysSettingDet", "SysSettingId", "C", 1, 0)
        AddSysTable("SysSettingDet", "Status", "C", 1, 0)
        AddSysTable("SysSettingDet", "AccType", "C", 15, 0)

        ' From here on, columns go into the regular catalogue through AddTable. The trailing "C"
        ' fills the optional level argument, but the stored row holds only the first five
        ' arguments.
        AddTable("ChqReturnMst", "ChqRetid", "N", 15, 0, "C")
        AddTable("ChqReturnMst", "ChqNo", "C", 20, 0, "C")
        AddTable("ChqReturnMst", "BankId", "N", 15, 0, "C")
        AddTable("ChqReturnMst", "IssRec", "C", 1, 0, "C")
        AddTable("ChqReturnMst", "IssRecDate", "D", 10, 0, "C")
        AddTable("ChqReturnMst", "RetDate", "D", 10, 0, "C")
        AddTable("ChqReturnMst", "PartyId", "N", 15, 0, "C")
        AddTable("ChqReturnMst", "Amount", "N", 12, 2, "C")
        AddTable("ChqReturnMst", "Remarks", "C", 40, 0, "C")
        AddTable("ChqReturnMst", "RetChrg", "N", 12, 2, "C")
        AddTable("ChqReturnMst", "RecPayId", "N", 15, 0, "C")

        AddTable("UserMst", "UserId", "N", 15, 0, "C")
        AddTable("UserMst", "UserName", "C", 40, 0, "C")
        AddTable("UserMst", "UserCode", "C", 40, 0, "C")
        AddTable("UserMst", "Password", "C", 15, 0, "C")
        AddTable("UserMst", "GroupId", "N", 15, 0, "C")
        AddTable("UserMst", "Designation", "C", 30, 0, "C")
        AddTable("UserMst", "Remarks", "C", 40, 0, "C")
        AddTable("UserMst", "ImageFile", "C", 40, 0, "C")
        AddTable("UserMst", "Addr1", "C", 40, 0, "C")
        AddTable("UserMst", "Addr2", "C", 40, 0, "C")
        AddTable("UserMst", "City", "C", 40, 0, "C")
        AddTable("UserMst", "Phone", "N", 15, 0, "C")
        AddTable("UserMst", "EDate", "D", 11, 0, "C")
        AddTable("UserMst", "State", "D", 11, 0, "C")

        AddTable("UserDet", "UserId", "N", 15, 0, "C")
        AddTable("UserDet", "UserDetId", "N", 15, 0, "C")
        AddTable("UserDet", "Alias", "C", 300, 0, "C")
        AddTable("UserDet", "Rights", "N", 1, 0, "C")


    End Sub
    ''' <summary>
    ''' Appends one column row for cTable and records the table name the first time it is seen. The
    ''' name check uses ArrayList.Contains, which compares strings exactly, so "UserMst" and
    ''' "usermst" would be listed as two tables even though GetTableStr treats them as one.
    ''' </summary>
    Public Function AddTable(ByVal cTable As String, ByVal cColName As String, ByVal cDataType As String, ByVal nWidth As Integer, ByVal nDecimal As Integer, Optional ByVal cLvl As String = "C") As Boolean
        If Not aTableList.Contains(cTable) Then
            aTableList.Add(cTable)
        End If
        ' Grows the array by exactly one slot so that index nCounter is valid; ReDim Preserve
        ' copies the existing rows each time.
        ReDim Preserve aTableStru(nCounter)
        ' nWidth and nDecimal become strings here; for example, 12 and 2 become "12" and "2" for
        ' the ChqReturnMst Amount column.
        aTableStru(nCounter) = New String() {cTable, cColName, cDataType, nWidth, nDecimal}
        nCounter += 1
    End Function

    ''' <summary>
    ''' System-catalogue counterpart of AddTable, with the same name rule and row layout but no
    ''' level argument.
    ''' </summary>
    Public Function AddSysTable(ByVal cTable As String, ByVal cColName As String, ByVal cDataType As String, ByVal nWidth As Integer, ByVal nDecimal As Integer) As Boolean
        If Not aSysTableList.Contains(cTable) Then
            aSysTableList.Add(cTable)
        End If
        ReDim Preserve aSysTableStru(nSysCounter)
        aSysTableStru(nSysCounter) = New String() {cTable, cColName, cDataType, nWidth, nDecimal}
        nSysCounter += 1
    End Function
    ''' <summary>
    ''' Returns the list object itself, not a copy, so a caller that adds or removes names changes
    ''' what later callers see; the rows in aSysTableStru are not affected.
    ''' </summary>
    Public Function GetSysTableList() As ArrayList
        Return aSysTableList
    End Function
    Public Function GetFullTableList() As ArrayList
        Return aTableList
    End Function

    ''' <summary>
    ''' Scans every regular row and returns the matching table's columns as {column, type letter,
    ''' width, decimals}, dropping the table name. Both sides are trimmed and upper-cased through
    ''' Class1.Alltrim and UCase, so "usermst" matches UserMst. For "UserDet" the result has four
    ''' rows, the third being {"Alias","C","300","0"}. If nothing matches, the return value is never
    ''' assigned and the caller gets Nothing.
    ''' </summary>
    Public Function GetTableStr(ByVal cTable As String) As String()()
        Dim i As Integer
        ' This local counter shadows the field nCounter, so it restarts at 0 on every call and the
        ' field AddTable uses as its next index is left unchanged.
        Dim nCounter As Integer = 0
        Dim cCol As String
        Dim cDataType As String
        Dim nWidth As Integer
        Dim nDecimal As Integer

        For i = 0 To UBound(aTableStru, 1)
            If UCase(Class1.Alltrim(cTable)) = UCase(Class1.Alltrim(aTableStru(i)(0))) Then
                ' Growing the implicit return variable by one per match keeps the result exactly
                ' as long as the number of matching columns.
                ReDim Preserve GetTableStr(nCounter)
                cCol = aTableStru(i)(1)
                cDataType = aTableStru(i)(2)
                ' Width and decimals go from string to Integer here and back to string in the
                ' result row, so the returned text matches what was stored, e.g. "300" for Alias.
                nWidth = aTableStru(i)(3)
                nDecimal = aTableStru(i)(4)
                GetTableStr.SetValue(New String() {cCol, cDataType, nWidth, nDecimal}, nCounter)
                nCounter += 1
            End If
        Next
    End Function
    ''' <summary>
    ''' Same scan as GetTableStr, but over the system catalogue. GetSysTableStr("reportsetting")
    ''' returns eight rows in registration order, from {"RptCaption","C","100","0"} to
    ''' {"OrgWidth","N","10","2"}.
    ''' </summary>
    Public Function GetSysTableStr(ByVal cTable As String) As String()()
        Dim i As Integer
        Dim nCounter As Integer = 0
        Dim cCol As String
        Dim cDataType As String
        Dim nWidth As Integer
        Dim nDecimal As Integer

        For i = 0 To UBound(aSysTableStru, 1)
            If UCase(Class1.Alltrim(cTable)) = UCase(Class1.Alltrim(aSysTableStru(i)(0))) Then
                ReDim Preserve GetSysTableStr(nCounter)
                cCol = aSysTableStru(i)(1)
                cDataType = aSysTableStru(i)(2)
                nWidth = aSysTableStru(i)(3)
                nDecimal = aSysTableStru(i)(4)
                GetSysTableStr.SetValue(New String() {cCol, cDataType, nWidth, nDecimal}, nCounter)
                nCounter += 1
            End If
        Next
    End Function
End Class
''' <summary>
''' Pairs a column name with a value of any type.
''' </summary>
Friend Class FieldItem
    Public FieldName As String
    Public FieldValue As Object
End Class
''' <summary>
''' Accumulates column values, turns them into a statement string and runs it on a connection.
''' Fields are never cleared, so further AddField calls after PrepareStatment add to the same list
''' used by the next prepare.
''' </summary>
Public Class SqlStatement
    Private nCounter As Integer = 0
    ''' <summary>
    ''' One row per AddField call: name, value, decimals, update type and data type, each held as a
    ''' string.
    ''' </summary>
    Private aField()() As String
    ''' <summary>
    ''' Starts empty, so calling Execute or ShowSqlString before PrepareStatment uses an empty
    ''' string.
    ''' </summary>
    Private cSqlStatement As String = ""
    ''' <summary>
    ''' Set by Execute and kept after it returns.
    ''' </summary>
    Private oSqlConnection As SLSqlConnection

    Public Sub New()
        nCounter = 0
    End Sub
    ''' <summary>
    ''' The value arrives as Object but is stored in its string form, and the update type enum is
    ''' stored as its numeric text; nDecimal and cDataType default to 0 and an empty string.
    ''' </summary>
    Public Sub AddField(ByVal SqlField As String, ByVal SqlValue As Object, Optional ByVal nDecimal As Integer = 0, Optional ByVal nUpdtType As Class1.UpdtType = Class1.UpdtType.NONE, Optional ByVal cDataType As String = "")
        ReDim Preserve aField(nCounter)
        aField(nCounter) = New String() {SqlField, SqlValue, nDecimal, nUpdtType, cDataType}
        nCounter += 1
    End Sub
    ''' <summary>
    ''' The flag, table name and condition are passed unchanged to Class1.PrepareStatement together
    ''' with every field added so far, and the returned text replaces any earlier statement.
    ''' </summary>
    Public Sub PrepareStatment(ByVal lInsert As Boolean, ByVal cTable As String, Optional ByVal cCond As String = "")
        cSqlStatement = Class1.PrepareStatement(lInsert, cTable, aField, cCond)
    End Sub
    ''' <summary>
    ''' Displays the last prepared statement in a message box so its text can be inspected before
    ''' Execute.
    ''' </summary>
    Public Sub ShowSqlString()
        MessageBox.Show(cSqlStatement, "Statement Class", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    ''' <summary>
    ''' Returns True only when Class1.DatabaseExecute reports success for the stored statement;
    ''' otherwise it returns False.
    ''' </summary>
    Public Function Execute(ByVal oConnection As SLSqlConnection) As Boolean
        oSqlConnection = oConnection
        If Class1.DatabaseExecute(oSqlConnection, cSqlStatement) Then
            Return True
        End If
        Return False
    End Function
End Class
