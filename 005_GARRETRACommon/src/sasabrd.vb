' Keeps MySQL connection settings in a small XML file beside the executable and builds connection
' strings from them. It also holds MySQL helpers for schema lookup from information_schema,
' next-id calculation, statement execution and table filling, plus WinForms helpers for open forms
' and C1FlexGrid styling. The two save routines fetch a table's schema, build the INSERT column
' list and value list from it in one order, and send delete, insert and commit as one batch. Every
' method catches its own exceptions, shows them in an XtraMessageBox and returns an empty string,
' False, 0, Nothing or an empty table, so callers must check results. The settings file must exist
' before the host, port or user values are read; InitializeCPanelSettings creates it when missing.
Imports MySql.Data.MySqlClient
Imports System.Xml
Imports System.Xml.XPath
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraBars
Imports System.ServiceProcess
Imports C1.Win.C1FlexGrid

''' <summary>
''' Holds the settings-file path and a Core instance; all other state lives in the database, the XML
''' file or the open forms.
''' </summary>
Public Class sasabrd
    ''' <summary>
    ''' Used only by ValidateUser, which encrypts the typed password with it before comparing it to
    ''' the stored value.
    ''' </summary>
    Private _CORE As Core
    ''' <summary>
    ''' Full path of Server.xml in the application folder; set once in the constructor and reopened
    ''' by every settings read and write.
    ''' </summary>
    Private _CPLFile As String
#Region "Initial"
    ''' <summary>
    ''' Result of GetApplicationWorkZone, which picks a value from the local time zone's name.
    ''' </summary>
    Public Enum AppWorkZone
        INDIA
        OTHER
    End Enum
    Public Sub New()
        ' The path is built from the executable's folder, so the settings file goes with the
        ' installed application, not the working directory.
        _CPLFile = My.Application.Info.DirectoryPath & "\Server.xml"
        _CORE = New Core()
    End Sub
    ''' <summary>
    ''' Passed to SetAppearance.
    ''' </summary>
    Public Enum Language
        ENGLISH
        ARABIC
    End Enum
    '=== Returns XLoginVariable ConnectionString
    Public Function GetConnectionString(Optional ByVal databasename As String = "") As String
        ' Host, user and port each come from a separate GetCPanelElementValue call, so the XML
        ' file is opened and parsed three times per connection string. An error here leaves the
        ' result as the empty string it was set to above.
        GetConnectionString = ""
        Dim ConnectionBuilder As New Data.Common.DbConnectionStringBuilder()
        Try
            With ConnectionBuilder
                .Add("server", GetCPanelElementValue(xmlTag.HOST))
                .Add("user", GetCPanelElementValue(xmlTag.USER))
                .Add("password", "<db-password>")
                .Add("port", GetCPanelElementValue(xmlTag.PORT))
                ' Trim means a name of only spaces is handled like an empty one and falls back to
                ' defaultsas.
                If databasename.Trim.Length = 0 Then
                    .Add("database", "defaultsas")
                Else
                    .Add("database", databasename)
                End If
                ' With pooling off, each Open makes a new physical connection instead of reusing
                ' one from a pool.
                .Add("Pooling", False)
                ' This value, in seconds, is also copied into each command's timeout by
                ' ExecuteQuery, so it limits statement run time as well as connecting.
                .Add("connection timeout", 50000)
                GetConnectionString = .ConnectionString
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[Common - WriteControlPanelSettings]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns True as soon as the file exists, without checking its contents; otherwise it writes
    ''' a default file and returns whether that worked.
    ''' </summary>
    Public Function InitializeCPanelSettings() As Boolean
        InitializeCPanelSettings = False
        Try
            InitializeCPanelSettings = IO.File.Exists(_CPLFile)
            If (Not InitializeCPanelSettings) Then
                InitializeCPanelSettings = WriteControlPanelSettings()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Common - InitializeCPanelSettings]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Creates or overwrites the settings file with a CPANEL root holding HOST, PORT and USER
    ''' elements. These element names must match the ones GetCPanelElementValue and
    ''' SetCPanelElementValue look up through xmlTag. No password is written to the file.
    ''' </summary>
    Public Function WriteControlPanelSettings() As Boolean
        WriteControlPanelSettings = False
        Dim writer As XmlTextWriter
        Try
            ' Passing the file path and the encoding of the XML file within the constructor method.
            writer = New XmlTextWriter(_CPLFile, System.Text.Encoding.UTF8)

            '  Writes the start of the document. It writes the processing instruction "<?xml version="1.0" encoding="UTF-8" standalone="yes"?>"
            writer.WriteStartDocument(True)

            ' Specifies formatting
            writer.Formatting = Formatting.Indented
            ' Indented output with two spaces per level keeps the file readable and editable by
            ' hand.
            writer.Indentation = 2


            ' Writes out the given start tag
            writer.WriteStartElement("CPANEL")


            ' Calls the CreateNode method to create a region node.
            CreateNode("HOST", "Server Here", writer)
            ' The port is stored as text; the Port property converts it to Integer when it is
            ' read.
            CreateNode("PORT", "3310", writer)
            CreateNode("USER", "root", writer)

            ' Writes out the full end element
            writer.WriteEndElement()

            ' Ends the document.
            writer.WriteEndDocument()
            ' Close flushes the buffered XML to disk; the file is not complete until it runs.
            writer.Close()
            WriteControlPanelSettings = True
        Catch ex As Exception
            WriteControlPanelSettings = False
            XtraMessageBox.Show("[Common - WriteControlPanelSettings]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Clears only the local reference.
            writer = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Writes one element in the form &lt;pNode&gt;pValue&lt;/pNode&gt;; WriteString escapes XML
    ''' special characters in the value.
    ''' </summary>
    Private Sub CreateNode(ByVal pNode As String, ByVal pValue As String, ByVal writer As XmlTextWriter)
        writer.WriteStartElement(pNode)
        writer.WriteString(pValue)
        writer.WriteEndElement()
    End Sub
    ''' <summary>
    ''' Each read of this property opens and parses the settings file again.
    ''' </summary>
    Public ReadOnly Property Server() As String
        Get
            Return GetCPanelElementValue(xmlTag.HOST)
        End Get
    End Property
    ''' <summary>
    ''' The Object returned by the lookup is converted to Integer on return. A missing value
    ''' (Nothing) becomes 0. Non-numeric text makes the conversion throw here, outside any Try.
    ''' </summary>
    Public ReadOnly Property Port() As Integer
        Get
            Return GetCPanelElementValue(xmlTag.PORT)
        End Get
    End Property
    Public ReadOnly Property User() As String
        Get
            Return GetCPanelElementValue(xmlTag.USER)
        End Get
    End Property


    ''' <summary>
    ''' Each member names one child element of CPANEL, spelled the same way.
    ''' </summary>
    Public Enum xmlTag
        HOST
        PORT
        USER
    End Enum
    ''' <summary>
    ''' Loads the whole file read-only and visits every CPANEL element, taking the inner text of the
    ''' requested child. If there are several CPANEL elements, the last one wins. Returns Nothing
    ''' when the file cannot be read or has no CPANEL. If a CPANEL lacks the requested child, Item
    ''' returns Nothing and the InnerText access throws, which the Catch reports.
    ''' </summary>
    Private Function GetCPanelElementValue(ByVal xmlTags As xmlTag) As Object
        GetCPanelElementValue = Nothing
        Dim xmlDoc As New XmlDataDocument
        Dim nodeList As XmlNodeList
        Dim fileStream As IO.FileStream = Nothing
        Try
            fileStream = New IO.FileStream(_CPLFile, IO.FileMode.Open, IO.FileAccess.Read)
            xmlDoc.Load(fileStream)

            nodeList = xmlDoc.GetElementsByTagName("CPANEL")
            For i As Integer = 0 To nodeList.Count - 1
                Select Case xmlTags
                    Case xmlTag.HOST
                        GetCPanelElementValue = nodeList(i).Item("HOST").InnerText
                    Case xmlTag.PORT
                        GetCPanelElementValue = nodeList(i).Item("PORT").InnerText
                    Case xmlTag.USER
                        GetCPanelElementValue = nodeList(i).Item("USER").InnerText
                End Select
            Next
            fileStream.Close()
        Catch ex As Exception
            XtraMessageBox.Show("[Common - GetCPanelElementValue]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Disposing in Finally releases the file even when Load throws on malformed XML.
            If Not IsNothing(fileStream) Then fileStream.Dispose()
            xmlDoc = Nothing
            nodeList = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Sets the trimmed value on the matching child of every CPANEL element and writes the whole
    ''' document back. For example, " 3310 " is stored as "3310".
    ''' </summary>
    Public Sub SetCPanelElementValue(ByVal xmlTags As xmlTag, ByVal oValue As String)
        Dim obj As Object = Nothing
        Dim xmlDoc As New XmlDataDocument
        Dim nodeList As XmlNodeList
        Dim fileStream As IO.FileStream = Nothing

        Try
            fileStream = New IO.FileStream(_CPLFile, IO.FileMode.Open, IO.FileAccess.Read)
            xmlDoc.Load(fileStream)
            nodeList = xmlDoc.GetElementsByTagName("CPANEL")
            For i As Integer = 0 To nodeList.Count - 1
                Select Case xmlTags
                    Case xmlTag.HOST
                        nodeList(i).Item("HOST").InnerText = oValue.Trim()
                    Case xmlTag.PORT
                        nodeList(i).Item("PORT").InnerText = oValue.Trim()
                    Case xmlTag.USER
                        nodeList(i).Item("USER").InnerText = oValue.Trim()
                End Select
            Next
            ' The read stream on the same path must be closed before Save reopens the file for
            ' writing; otherwise the save fails because the file is still held open.
            fileStream.Close()
            xmlDoc.Save(_CPLFile)
        Catch ex As Exception
            XtraMessageBox.Show("[Common - SetCPanelElementValue]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(fileStream) Then fileStream.Dispose()
            xmlDoc = Nothing
            nodeList = Nothing
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Does nothing when the path does not exist, so the control keeps its current image. The
    ''' picture is copied into a new Bitmap because an Image made by FromStream needs its stream for
    ''' its whole life, and the stream is disposed in Finally.
    ''' </summary>
    Public Sub LoadImage(ByVal ImagePath As String, ByVal PicEdit As PictureEdit)
        Dim fStream As IO.FileStream = Nothing
        Try
            If IO.File.Exists(ImagePath) Then
                fStream = New IO.FileStream(ImagePath, IO.FileMode.Open, IO.FileAccess.Read)
                Using img As Drawing.Image = Drawing.Image.FromStream(fStream)
                    PicEdit.Image = New Drawing.Bitmap(img)
                End Using
            End If
        Catch ex As Exception
            ' The message shows only the method tag, not the exception text.
            XtraMessageBox.Show("[LoadImage]" & vbNewLine, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(fStream) Then fStream.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Matches on the uppercased standard name of the local time zone. For example, "India Standard
    ''' Time" contains INDIA and gives AppWorkZone.INDIA; any other name gives OTHER.
    ''' </summary>
    Public ReadOnly Property GetApplicationWorkZone() As AppWorkZone
        Get
            Dim WorkZone As String = TimeZone.CurrentTimeZone.StandardName.ToUpper()
            If WorkZone.Contains("INDIA") Then
                Return AppWorkZone.INDIA
            Else
                Return AppWorkZone.OTHER
            End If
        End Get
    End Property

#Region "Release_1.0.5"
    ''' <summary>
    ''' Returns one row per column, with the aliases colname, datatype, fielddesc, coldefault and
    ''' col_type that the save helpers read by name. Rows are ordered by column comment, and both
    ''' the INSERT column list and the value list walk this same order, so they stay aligned. On
    ''' error the table comes back empty, which the save methods treat as a reason to stop.
    ''' </summary>
    Public Function GetSchema(ByVal Databasename As String, ByVal TableName As String, ByVal mySqlConn As MySqlConnection) As DataTable
        Dim schemaTable As New DataTable
        Dim Query As String = "select column_name as colname, data_type as datatype, column_comment as fielddesc, column_default as coldefault,column_type as col_type from information_schema.columns where table_name =@TableName and table_schema = @Databasename and column_name like '%' order by column_comment;"
        Try
            Using SQ As New MySqlDataAdapter(Query, mySqlConn)
                SQ.SelectCommand.Parameters.AddWithValue("@TableName", TableName)
                SQ.SelectCommand.Parameters.AddWithValue("@Databasename", Databasename)
                SQ.Fill(schemaTable)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[Common - GetSchema]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return schemaTable
    End Function
    ''' <summary>
    ''' Returns the highest value plus one, 1 when no row qualifies, or 0 on error. Callers treat 0
    ''' as failure. Without a condition only positive values count: ids 1, 2 and 7 give 8, and an
    ''' empty table gives 1. A condition is placed after WHERE as given, so it must be a complete
    ''' predicate without the keyword.
    ''' </summary>
    Public Function GetMaxNo(ByVal tableName As String, ByVal fldName As String, ByVal mySqlConn As MySqlConnection, Optional ByVal WhereCondition_WITHOUT_WHERE As String = "") As Long
        GetMaxNo = 1
        Dim dataReader As MySqlDataReader = Nothing
        Dim Query As String = ""
        Try
            If WhereCondition_WITHOUT_WHERE = "" Then
                Query = "SELECT MAX(" & fldName & ") AS MAXNUM FROM " & tableName & " where (" & fldName & ">0);"
            Else
                Query = "SELECT MAX(" & fldName & ") AS MAXNUM FROM " & tableName & " WHERE " & WhereCondition_WITHOUT_WHERE & ";"
            End If
            Using CMD As New MySqlCommand(Query, mySqlConn)
                dataReader = CMD.ExecuteReader
                If dataReader.HasRows Then
                    While dataReader.Read
                        If Not dataReader.IsDBNull(0) Then
                            ' MAX returns a single row, so this runs once; a NULL maximum skips it
                            ' and keeps the default of 1.
                            GetMaxNo = dataReader!MAXNUM + 1
                        End If
                    End While
                End If
            End Using
        Catch ex As Exception
            GetMaxNo = 0
            XtraMessageBox.Show("[Common - GetMaxNo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The reader is closed in Finally because an open data reader blocks other commands on
            ' the same MySQL connection.
            If Not IsNothing(dataReader) Then dataReader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Runs the text as given, which may be several semicolon-separated statements; the save
    ''' methods send start transaction, delete, insert and commit in one call. The timeout comes
    ''' from the connection string's connection timeout.
    ''' </summary>
    Public Function ExecuteQuery(ByVal Query As String, ByVal mySqlConn As MySqlConnection) As Boolean
        ExecuteQuery = False
        Try
            Using CMD As New MySqlCommand(Query, mySqlConn)
                CMD.CommandTimeout = mySqlConn.ConnectionTimeout
                CMD.ExecuteNonQuery()
            End Using
            ExecuteQuery = True
        Catch ex As Exception
            ExecuteQuery = False
            XtraMessageBox.Show("[Common - ExecuteQuery]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Fill opens the connection if it is closed and returns it to that state afterwards. On error
    ''' the table may hold any rows read before the failure, or none.
    ''' </summary>
    Public Function GetData(ByVal Query As String, ByVal mySqlConn As MySqlConnection) As DataTable
        GetData = New DataTable
        Try
            Using SQ As New MySqlDataAdapter(Query, mySqlConn)
                SQ.Fill(GetData)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[Common - GetData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same as GetData, but binds the given parameters to the select command, so values stay out of
    ''' the SQL text.
    ''' </summary>
    Private Function GetDataWithParameters(ByVal Query As String, ByVal mySqlConn As MySqlConnection, ByVal ParamArray Params() As MySqlParameter) As DataTable
        GetDataWithParameters = New DataTable
        Try
            Using SQ As New MySqlDataAdapter(Query, mySqlConn)
                SQ.SelectCommand.Parameters.AddRange(Params)
                SQ.Fill(GetDataWithParameters)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[Common - GetData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Turns one value into a SQL literal based on the first three letters of the column's data
    ''' type. INT, DOU and DEC give an unquoted Val result, so "1,234" gives 1 and "abc" gives 0.
    ''' DAT gives a quoted yyyy/MM/dd date with the time dropped. Any other type, including tinyint
    ''' and bigint, is quoted with quotes and backslashes replaced by spaces, so O'Brien becomes 'O
    ''' Brien'. DBNull uses the column default. A column not in the schema gives an empty string.
    ''' </summary>
    Private Function GetValueToSave(ByVal pColName As String, ByVal pColValue As Object, ByVal schemaTable As DataTable) As String
        GetValueToSave = ""
        Dim R() As DataRow
        Try
            R = schemaTable.Select("ColName='" & pColName & "'")
            If R.Length > 0 Then
                If IsDBNull(pColValue) Then
                    GetValueToSave = GetDefaultColumnValue(pColName, schemaTable)
                Else
                    ' information_schema reports data types in lower case, so the prefix is
                    ' uppercased before matching.
                    Select Case Mid(R(0)("DataType").ToString, 1, 3).ToUpper
                        Case "INT", "DOU", "DEC"
                            GetValueToSave = Val(pColValue)
                        Case "DAT"
                            ' Parse uses the current culture, so how a date string is read depends
                            ' on the machine's regional settings.
                            GetValueToSave = "'" & DateTime.Parse((pColValue)).ToString("yyyy/MM/dd") & "'"
                        Case Else
                            GetValueToSave = "'" & pColValue.ToString.Replace("'", " ").Replace("\", " ") & "'"
                    End Select
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Common - GetValueToSave]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            R = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Supplies a value for columns the caller has no data for. Numeric types give 0, tinyint gives
    ''' '0', date types give a fixed quoted date, and anything else gives the column's default in
    ''' quotes. A NULL default becomes '' because DBNull converts to an empty string.
    ''' </summary>
    Private Function GetDefaultColumnValue(ByVal pColName As String, ByVal schemaTable As DataTable) As String
        GetDefaultColumnValue = ""
        Dim R() As DataRow
        Try
            R = schemaTable.Select("ColName='" & pColName & "'")
            If R.Length > 0 Then
                Select Case Mid(R(0)("DataType").ToString, 1, 3).ToUpper
                    Case "INT", "DOU", "DEC"
                        ' The integer 0 is stored in the String result as "0".
                        GetDefaultColumnValue = 0
                    Case "TIN"
                        GetDefaultColumnValue = "'0'"
                    Case "DAT"
                        GetDefaultColumnValue = "'" & New DateTime(1979, 5, 26).ToString("yyyy/MM/dd") & "'"
                    Case Else
                        GetDefaultColumnValue = "'" & R(0)("coldefault").ToString & "'"
                End Select
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Common - GetDefaultColumnValue]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            R = Nothing
        End Try
        ' Trimming removes stray spaces; it does not touch spaces inside quotes.
        Return GetDefaultColumnValue.Trim
    End Function
    ''' <summary>
    ''' The condition is inserted after WHERE as given and the table name is wrapped in backticks.
    ''' All matching rows are fetched only to be counted. A failing query makes GetData return an
    ''' empty table, so the result is False.
    ''' </summary>
    Public Function IsEntryExists(ByVal TableName As String, ByVal Condition As String, ByVal mySqlConn As MySqlConnection) As Boolean
        IsEntryExists = False
        Dim Query As String = ""
        Try
            Query = "select * from `" & TableName & "` where " & Condition & ";"
            IsEntryExists = (GetData(Query, mySqlConn).Rows.Count > 0)
        Catch ex As Exception
            XtraMessageBox.Show("[Common - IsEntryExists]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' GROUP BY reduces the rows to one per year, in ascending order.
    ''' </summary>
    Public Function GetExistedAccountingYears(ByVal mySqlConn As MySqlConnection) As DataTable
        GetExistedAccountingYears = New DataTable
        Dim Query As String = ""
        Try
            Query = "select coayear from defaultsas.existedcompanyinfo group by coayear order by coayear;"
            GetExistedAccountingYears = GetData(Query, mySqlConn)
        Catch ex As Exception
            XtraMessageBox.Show("[Common - GetExistedAccountingYears]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The year is bound as a parameter. Results are ordered by the trnasid column.
    ''' </summary>
    Public Function GetExistedCompanies(ByVal sYear As String, ByVal mySqlConn As MySqlConnection) As DataTable
        GetExistedCompanies = New DataTable
        Dim Query As String = ""
        Try
            Query = "select coid,databasenme,coname from defaultsas.existedcompanyinfo where (coayear=@coayear) order by trnasid;"
            GetExistedCompanies = GetDataWithParameters(Query, mySqlConn, New MySqlParameter("@coayear", sYear))
        Catch ex As Exception
            XtraMessageBox.Show("[Common - GetExistedCompanies]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Switches the connection to the common database, reads the usermst schema, and builds one
    ''' INSERT with every schema column. Columns matching a parameter get that value; all others get
    ''' their default. Suppose the schema order is ID, UNAME, PASS and ID is 5. The batch becomes
    ''' "start transaction; delete from usermst where (id=5);" followed by "INSERT INTO `usermst`
    ''' (`ID`,`UNAME`,`PASS`) VALUES (5,'name','pw'); commit;". The method returns the id, or 0 on
    ''' any failure.
    ''' </summary>
    Public Function SaveUserMaster(ByVal ID As Long, ByVal UNAME As String, ByVal ULOGIN As String, ByVal PASS As String, ByVal NEWIMAGE_PATH As String, ByVal mySqlConn As MySqlConnection) As Long
        SaveUserMaster = 0
        Dim Query As String = ""
        Dim pStr As String = ""
        Dim vStr As String = ""
        Dim schemaTable As New DataTable
        ' Remembered so Finally can put the caller's connection back on its own database.
        Dim oldDB As String = mySqlConn.Database
        Try
            Cursor.Current = Cursors.WaitCursor
            mySqlConn.ChangeDatabase("common")
            schemaTable = GetSchema(mySqlConn.Database, "usermst", mySqlConn)
            ' Leaving here returns 0; Finally still restores the database and cursor.
            If schemaTable.Rows.Count = 0 Then Exit Function
            pStr = "INSERT INTO `usermst` ("
            For Each R As System.Data.DataRow In schemaTable.Rows
                pStr += "`" & R("colname").ToString.ToUpper & "`,"
            Next
            ' Drops the trailing comma left by the loop.
            pStr = Mid(pStr, 1, pStr.Length - 1) & ") VALUES "
            vStr = "("

            ' An existing id is saved by deleting its row and inserting it again inside one
            ' transaction. A new record skips the delete and the transaction start, but the
            ' trailing commit is still sent.
            If ID > 0 Then ' Delete all previous entries
                pStr = "start transaction; delete from usermst where (id=" & ID & ");" & vbCr & pStr
            Else
                ID = GetMaxNo("usermst", "id", mySqlConn)
                ' GetMaxNo returns 0 only on error, so nothing is written.
                If ID = 0 Then Exit Function
            End If
            ' Set before the statement runs; reset to 0 below if execution fails.
            SaveUserMaster = ID
            For Each R As System.Data.DataRow In schemaTable.Rows
                Select Case R("colname").ToString.ToUpper
                    Case "ID"
                        vStr += GetValueToSave(R("colname"), ID, schemaTable) & ","
                    Case "UNAME"
                        vStr += GetValueToSave(R("colname"), UNAME.Trim, schemaTable) & ","
                    Case "ULOGIN"
                        vStr += GetValueToSave(R("colname"), ULOGIN.Trim, schemaTable) & ","
                    Case "PASS"
                        vStr += GetValueToSave(R("colname"), PASS, schemaTable) & ","
                    Case "IMGE"
                        ' The image file is copied while the value list is built, before the
                        ' statement is sent to the server.
                        vStr += GetValueToSave(R("colname"), GetImageName(ID, NEWIMAGE_PATH), schemaTable) & ","
                    Case Else
                        vStr += GetDefaultColumnValue(R("colname").ToString, schemaTable) & ","
                End Select
            Next
            ' Drops the trailing comma before the closing parenthesis.
            vStr = Mid(vStr, 1, vStr.Length - 1)
            vStr = vStr & ")," & vbCr
            ' Removes the ")," and line-break pair's last two characters, leaving ")" before ";
            ' commit;" is appended.
            vStr = Mid(vStr, 1, vStr.Length - 2) & "; commit;"
            Query = pStr & vbCr & vStr
            If Not ExecuteQuery(Query, mySqlConn) Then
                SaveUserMaster = 0
                ' Ends the transaction opened by start transaction when the batch fails, so the
                ' connection is not left inside it.
                ExecuteQuery("rollback;", mySqlConn)
            End If
        Catch ex As Exception
            SaveUserMaster = 0
            XtraMessageBox.Show("[Common - SaveUserMaster]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            schemaTable.Dispose()
            ' Runs on every path, including errors and early exits, so the connection always
            ' returns to the database it was on.
            mySqlConn.ChangeDatabase(oldDB)
            Cursor.Current = Cursors.Default
        End Try
    End Function
    Private Function GetImageName(ByVal NewID As Integer, ByVal NewImagePath As String) As String
        GetImageName = "default.png"
        Dim USER_Folder As String = My.Application.Info.DirectoryPath & "\images\users\"
        Dim New_ImageFileName As String = ""
        Dim fInfo As IO.FileInfo = Nothing
        Dim NewFileInfo As IO.FileInfo = Nothing
        Try
            If NewImagePath.Trim.Length > 0 Then
                fInfo = New IO.FileInfo(NewImagePath)
                New_ImageFileName = USER_Folder & NewID.ToString & fInfo.Extension
                NewFileInfo = New IO.FileInfo(New_ImageFileName)
                fInfo.CopyTo(New_ImageFileName, True)
                GetImageName = NewFileInfo.Name
            End If
        Catch ex As Exception
            GetImageName = "default.png"
            XtraMessageBox.Show("[Common - GetImageName]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            fInfo = Nothing
            NewFileInfo = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Follows the same schema-driven delete-and-insert pattern as SaveUserMaster, but on estmst in
    ''' the connection's current database, without switching databases. The estate name is trimmed
    ''' and uppercased and the flat number is trimmed; all other values are passed on as given.
    ''' Returns the saved id, or 0 on failure.
    ''' </summary>
    Public Function SaveEstablishment(ByVal ID As Long, ByVal ESTNAME As String,
                                      ByVal FLATNO As String,
                                      ByVal LNDMRK As String,
                                      ByVal CITY As String,
                                      ByVal STATE As String,
                                      ByVal DISRCT As String,
                                      ByVal POSTOFF As String,
                                      ByVal PAN As String,
                                      ByVal SRVTAX As String,
                                      ByVal ESINO As String,
                                      ByVal PFCODE As String,
                                      ByVal GST As String,
                                      ByVal CST As String,
                                      ByVal TIN As String,
                                      ByVal TANNO As String,
                                      ByVal STDCD As String,
                                      ByVal PHONE As String,
                                      ByVal EMAIL1 As String,
                                      ByVal EMAIL2 As String,
                                      ByVal WEB As String,
                                      ByVal mySqlConn As MySqlConnection) As Long
        SaveEstablishment = 0
        Dim Query As String = ""
        Dim pStr As String = ""
        Dim vStr As String = ""
        Dim schemaTable As New DataTable
        Try
            Cursor.Current = Cursors.WaitCursor
            schemaTable = GetSchema(mySqlConn.Database, "estmst", mySqlConn)
            If schemaTable.Rows.Count = 0 Then Exit Function
            pStr = "INSERT INTO `estmst` ("
            For Each R As System.Data.DataRow In schemaTable.Rows
                pStr += "`" & R("colname").ToString.ToUpper & "`,"
            Next
            pStr = Mid(pStr, 1, pStr.Length - 1) & ") VALUES "
            vStr = "("

            ' An existing id replaces its row inside a transaction; otherwise a new id comes from
            ' GetMaxNo, where 0 means the lookup failed.
            If ID > 0 Then ' Delete all previous entries
                pStr = "start transaction; delete from estmst where (id=" & ID & ");" & vbCr & pStr
            Else
                ID = GetMaxNo("estmst", "id", mySqlConn)
                If ID = 0 Then Exit Function
            End If
            SaveEstablishment = ID
            For Each R As System.Data.DataRow In schemaTable.Rows
                Select Case R("colname").ToString.ToUpper
                    Case "ID"
                        vStr += GetValueToSave(R("colname"), ID, schemaTable) & ","
                    Case "ESTNAME"
                        vStr += GetValueToSave(R("colname"), ESTNAME.Trim.ToUpper, schemaTable) & ","
                    Case "FLATNO"
                        vStr += GetValueToSave(R("colname"), FLATNO.Trim, schemaTable) & ","
                    Case "LNDMRK"
                        vStr += GetValueToSave(R("colname"), LNDMRK, schemaTable) & ","
                    Case "CITY"
                        vStr += GetValueToSave(R("colname"), CITY, schemaTable) & ","
                    Case "STATE"
                        vStr += GetValueToSave(R("colname"), STATE, schemaTable) & ","
                    Case "DISRCT"
                        vStr += GetValueToSave(R("colname"), DISRCT, schemaTable) & ","
                    Case "POSTOFF"
                        vStr += GetValueToSave(R("colname"), POSTOFF, schemaTable) & ","
                    Case "PAN"
                        vStr += GetValueToSave(R("colname"), PAN, schemaTable) & ","
                    Case "SRVTAX"
                        vStr += GetValueToSave(R("colname"), SRVTAX, schemaTable) & ","
                    Case "ESINO"
                        vStr += GetValueToSave(R("colname"), ESINO, schemaTable) & ","
                    Case "PFCODE"
                        vStr += GetValueToSave(R("colname"), PFCODE, schemaTable) & ","
                    Case "GST"
                        vStr += GetValueToSave(R("colname"), GST, schemaTable) & ","
                    Case "CST"
                        vStr += GetValueToSave(R("colname"), CST, schemaTable) & ","
                    Case "TIN"
                        vStr += GetValueToSave(R("colname"), TIN, schemaTable) & ","
                    Case "TANNO"
                        vStr += GetValueToSave(R("colname"), TANNO, schemaTable) & ","
                    Case "STDCD"
                        vStr += GetValueToSave(R("colname"), STDCD, schemaTable) & ","
                    Case "PHONE"
                        vStr += GetValueToSave(R("colname"), PHONE, schemaTable) & ","
                    Case "EMAIL1"
                        vStr += GetValueToSave(R("colname"), EMAIL1, schemaTable) & ","
                    Case "EMAIL2"
                        vStr += GetValueToSave(R("colname"), EMAIL2, schemaTable) & ","
                    Case "WEB"
                        vStr += GetValueToSave(R("colname"), WEB, schemaTable) & ","
                    Case Else
                        vStr += GetDefaultColumnValue(R("colname").ToString, schemaTable) & ","
                End Select
            Next
            vStr = Mid(vStr, 1, vStr.Length - 1)
            vStr = vStr & ")," & vbCr
            ' Removes the last comma and line break so the values end with ")" and the batch ends
            ' with "; commit;".
            vStr = Mid(vStr, 1, vStr.Length - 2) & "; commit;"
            Query = pStr & vbCr & vStr
            If Not ExecuteQuery(Query, mySqlConn) Then
                SaveEstablishment = 0
                ' Sent only after a failed batch, to close the transaction that start transaction
                ' may have left open.
                ExecuteQuery("rollback;", mySqlConn)
            End If
        Catch ex As Exception
            SaveEstablishment = 0
            XtraMessageBox.Show("[Common - SaveEstablishment]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            schemaTable.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Matches the login name exactly through a bound parameter; any matching row counts.
    ''' </summary>
    Public Function IsUserExist(ByVal userName As String, ByVal mySqlConn As MySqlConnection) As Boolean
        IsUserExist = False
        Dim Query As String = ""
        Try
            Query = "select * from defaultsas.usermster where (ulogname=@ulogname);"
            IsUserExist = (GetDataWithParameters(Query, mySqlConn, New MySqlParameter("@ulogname", userName)).Rows.Count > 0)
        Catch ex As Exception
            XtraMessageBox.Show("[Common - IsUserExist]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Encrypts the typed password with Core and looks for a row with both the login name and that
    ''' encrypted value, so stored passwords must come from the same encryption. On success a second
    ''' query fills UserID; on failure UserID keeps the value the caller passed in.
    ''' </summary>
    Public Function ValidateUser(ByVal userName As String, ByVal password As String, ByVal mySqlConn As MySqlConnection, Optional ByRef UserID As Integer = 0) As Boolean
        ValidateUser = False
        Dim Query As String = ""
        Dim EPASS As String = ""
        Try
            EPASS = _CORE.EncryptString(password)
            Query = "select * from defaultsas.usermster where (ulogname=@ulogname) and (ulogpass=@ulogpass);"
            ValidateUser = (GetDataWithParameters(Query, mySqlConn, New MySqlParameter("@ulogname", userName), New MySqlParameter("@ulogpass", EPASS)).Rows.Count > 0)
            If ValidateUser Then UserID = GetUserID(userName, mySqlConn)
        Catch ex As Exception
            XtraMessageBox.Show("[Common - ValidateUser]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns the uid of the last matching row, or 0 when no row matches or the query fails.
    ''' </summary>
    Public Function GetUserID(ByVal userName As String, ByVal mySqlConn As MySqlConnection) As Integer
        GetUserID = 0
        Dim dt As New DataTable
        Dim Query As String = ""
        Try
            Query = "select uid from defaultsas.usermster where (ulogname=@ulogname);"
            dt = GetDataWithParameters(Query, mySqlConn, New MySqlParameter("@ulogname", userName))
            For Each R As System.Data.DataRow In dt.Rows
                GetUserID = R("uid")
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[Common - ValidateUser]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' The numeric id is concatenated into the query. An unknown id gives an empty table.
    ''' </summary>
    Public Function GetUserData(ByVal UserID As Integer, ByVal mySqlConn As MySqlConnection) As DataTable
        GetUserData = New DataTable
        Dim Query As String = ""
        Try
            Query = "select * from defaultsas.usermster where (uid=" & UserID & ");"
            GetUserData = GetData(Query, mySqlConn)
        Catch ex As Exception
            XtraMessageBox.Show("[Common - GetUserData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Marks the user as logged in and stores the machine name and a "date:time" text built from
    ''' culture-specific short formats. ExecuteQuery's result is not checked, so a failure shows
    ''' only its message box.
    ''' </summary>
    Public Sub SetUserSigned(ByVal userid As Integer, ByVal mySqlConn As MySqlConnection)
        Dim Query As String = ""
        Try
            Query = "update defaultsas.usermster set uloggedin='1',upcname='" & My.Computer.Name & "',uloggedtime='" & Now.ToShortDateString & ":" & Now.ToShortTimeString & "' where (uid=" & userid & "); commit;"
            ExecuteQuery(Query, mySqlConn)
        Catch ex As Exception
            XtraMessageBox.Show("[Common - SetUserSigned]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub ReleaseUserSigned(ByVal userid As Integer, ByVal mySqlConn As MySqlConnection)
        Dim Query As String = ""
        Try
            ' Clears the logged-in flag and replaces machine name and time with single spaces.
            Query = "update defaultsas.usermster set uloggedin='0',upcname=' ',uloggedtime=' ' where (uid=" & userid & "); commit;"
            ExecuteQuery(Query, mySqlConn)
        Catch ex As Exception
            XtraMessageBox.Show("[Common - ReleaseUserSigned]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Compares form names without regard to case, brings the first match to the front and returns
    ''' True; returns False if no open form matches.
    ''' </summary>
    Public Function IsFormOpened(ByVal ChildFormName As String) As Boolean
        IsFormOpened = False
        Try
            For Each F As Form In Application.OpenForms
                If F.Name.ToUpper = ChildFormName.ToUpper Then
                    F.Activate()
                    IsFormOpened = True
                    Exit Function
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[Common - IsFormOpened]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Changes only the first matching form, then stops.
    ''' </summary>
    Public Sub EnableOpenedForm(ByVal ChildFormName As String, ByVal Enable As Boolean)
        Dim R As Boolean = False
        Try
            For Each F As Form In Application.OpenForms
                If F.Name.ToUpper = ChildFormName.ToUpper Then
                    F.Enabled = Enable
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[Common - EnableOpenedForm]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Leaving the loop right after Close matters, because closing a form changes
    ''' Application.OpenForms, and continuing a For Each over a changed collection throws.
    ''' </summary>
    Public Sub CloseOpenedForm(ByVal ChildFormName As String)
        Dim R As Boolean = False
        Try
            For Each F As Form In Application.OpenForms
                If F.Name.ToUpper = ChildFormName.ToUpper Then
                    F.Close()
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[Common - CloseOpenedForm]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' True as soon as the company table has any row. A query error also gives False.
    ''' </summary>
    Public Function IsAnyCompanyExist(ByVal mySqlConn As MySqlConnection) As Boolean
        IsAnyCompanyExist = False
        Dim Query As String = ""
        Try
            Query = "select * from defaultsas.existedcompanyinfo;"
            IsAnyCompanyExist = (GetData(Query, mySqlConn).Rows.Count > 0)
        Catch ex As Exception
            IsAnyCompanyExist = False
            XtraMessageBox.Show("[Common - IsAnyCompanyExist]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Only the direct child controls of the form are visited; controls nested inside panels or
    ''' group boxes are not reached.
    ''' </summary>
    Public Sub SetAppearance(ByVal frm As Form, ByVal Lng As Language)
        Try
            With frm
                For Each C As Control In .Controls
                    If TypeOf C Is SimpleButton Then
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[Common - SetAppearance]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Locks the grid against adding, deleting, dragging, filtering, freezing, merging and sorting,
    ''' and allows only column resizing. Editing and selection mode come from the caller. Fixed
    ''' cells get a blue background, white centred bold text and light grey borders; normal cells
    ''' get the same typeface, regular weight. New Font objects are created on every call.
    ''' </summary>
    Public Sub SetGridApperance(ByVal GridControl As C1FlexGrid, ByVal SelectionMode As SelectionModeEnum, ByVal AllowEditing As Boolean)
        Try
            With GridControl
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowFiltering = False
                .AllowFreezing = AllowFreezingEnum.None
                .AllowMerging = AllowMergingEnum.None
                .AllowMergingFixed = AllowMergingEnum.None
                .AllowResizing = AllowResizingEnum.Columns
                .AllowSorting = AllowSortingEnum.None
                .AllowEditing = AllowEditing
                .SelectionMode = SelectionMode
                .Styles.Fixed.BackColor = Color.DodgerBlue
                .Styles.Fixed.ForeColor = Color.White
                .Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
                .Styles.Fixed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
                .Styles.Fixed.Border.Direction = BorderDirEnum.Both
                .Styles.Fixed.Border.Color = Color.LightGray
                .Styles.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
                .Styles.Normal.Border.Direction = BorderDirEnum.Both
                .Styles.Normal.Border.Color = Color.LightGray
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[Common - SetGridApperance]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the same constant colour on every read.
    ''' </summary>
    Public ReadOnly Property SetGridReadOnlyBackColour() As Color
        Get
            Return Color.WhiteSmoke
        End Get
    End Property
    Public ReadOnly Property SetGridReadOnlyForeColour() As Color
        Get
            Return Color.Black
        End Get
    End Property
#End Region
End Class
