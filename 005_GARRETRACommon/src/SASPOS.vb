Imports System.Data.Common
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraReports.UI
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core.AppInfo


''' <summary>
''' GARRETRA library for POS Point.
''' </summary>
Public Class SASPOS
    ''' <summary>
    ''' Used only by ValidateUser, which encrypts the typed password with EncryptString and compares
    ''' the result with the stored column, so stored passwords must be in that same encrypted form.
    ''' </summary>
    Private _CORE As Core
    ''' <summary>
    ''' Full path of Server.xml beside the executable. Every read of host, port or user reopens this
    ''' file; nothing is cached between calls.
    ''' </summary>
    Private _CPLFile As String   'Control Panel XML File
    ''' <summary>
    ''' Supplies IsGridColumnExist, which GenerateItemwiseVATTable uses to skip all work when the
    ''' grid has no VATPERCENTAGE column.
    ''' </summary>
    Private _COMN As New GARRETRA.Common.comfunc

    Public Enum Language
        ENGLISH = 0
        ARABIC = 1
    End Enum

#Region "Enumerations"
    ''' <summary>
    ''' Selects which child of the CPANEL element GetCPanelElementValue reads and
    ''' SetCPanelElementValue writes; each member is looked up under the element name of the same
    ''' spelling.
    ''' </summary>
    Public Enum xmlTag
        HOST = 0
        PORT = 1
        USER = 2
    End Enum

    ''' <summary>
    ''' Chooses the menu_for filter in GetMenuData: TRANSACTIONS reads rows marked T and INVENTORIES
    ''' reads rows marked I.
    ''' </summary>
    Public Enum MENUTYPE
        TRANSACTIONS = 0
        INVENTORIES = 1
    End Enum

    ''' <summary>
    ''' Returned by GetApplicationWorkZone, which decides between the two members only from the
    ''' machine's time-zone name.
    ''' </summary>
    Public Enum AppWorkZone
        INDIA = 0
        OTHER = 1
    End Enum

#End Region

    Public Sub New()
        '-----Setting Control Panel File
        _CPLFile = My.Application.Info.DirectoryPath & "\" & "Server.xml"
        _CORE = New Core()
    End Sub

#Region "Connectivity"


    ''' <summary>
    ''' Return Connection String with Credentials
    ''' </summary>
    ''' <returns>Returns the connection string.</returns>
    Public Function GetConnectionString(Optional databasename As String = "") As String
        ' Stays empty if anything below throws, so after the error message callers receive an
        ' empty connection string, not an exception; a Nothing database name also lands here
        ' because Trim is called on it.
        Dim _connString As String = ""
        Dim myBuilder = New DbConnectionStringBuilder
        Dim _SEC = New GARRETRA.Core.Security

        Dim sUerPassBase64 As String = "<ENCRYPTED_DB_PASSWORD>"
        Dim sPass As String = ""

        Try
            sUerPassBase64 = "<ENCRYPTED_DB_PASSWORD>"
            ' The stored password is kept encrypted and is decrypted through the Security helper
            ' on every call, so the plain text only lives in this local and in the returned
            ' connection string.
            sPass = _SEC.Decrypt(sUerPassBase64, "<DECRYPTION_KEY>")

            With (myBuilder)
                ' Host, user and port each cause a separate read of Server.xml. If the file is
                ' missing or malformed, that read rewrites it with defaults and returns Nothing
                ' for the value.
                .Add("server", GetCPanelElementValue(xmlTag.HOST))
                .Add("user", GetCPanelElementValue(xmlTag.USER))
                .Add("password", sPass)
                .Add("port", GetCPanelElementValue(xmlTag.PORT))
                ' A blank name falls back to the defaultsas database, which also holds the company
                ' list, users, system parameters and print defaults that other methods query with
                ' a defaultsas prefix.
                If databasename.Trim.Length = 0 Then
                    .Add("database", "defaultsas")
                Else
                    .Add("database", databasename)
                End If
                ' With pooling off, each Open makes a new server connection and each Close ends
                ' it. The timeout added next is also reused as the command timeout, because
                ' ExecuteQuery copies ConnectionTimeout onto every command.
                .Add("Pooling", False)
                .Add("connection timeout", 28800)
                _connString = .ConnectionString
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GetConnectionString]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _SEC = Nothing
        End Try
        Return _connString
    End Function
#End Region

#Region "Control Panel XML File Manipulations"
    ''' <summary>
    ''' Check if the Server.xml file exists, happens if application runs for the first time.
    ''' </summary>
    ''' <returns>Returns boolean value for success or failure.</returns>
    Public Function InitializeCPanelSettings() As Boolean
        Dim Result As Boolean = False
        Try
            ' True when Server.xml already exists; otherwise the result of writing a fresh default
            ' file, so False means the file could not be created.
            Result = IO.File.Exists(_CPLFile)
            If Result = False Then Result = WriteControlPanelSettings()
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - InitializeCPanelSettings]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Result
    End Function


    ''' <summary>
    ''' Write Server.xml control panel settings file.
    ''' </summary>
    ''' <returns>Returns boolean value for success or failure.</returns>
    Public Function WriteControlPanelSettings() As Boolean
        Dim Result As Boolean = False
        Dim _Writer As XmlTextWriter

        Try
            ' XmlTextWriter replaces any existing content of the path, so calling this discards
            ' saved host, port and user values and writes the defaults. GetCPanelElementValue
            ' relies on this to repair an unreadable file.
            If IO.File.Exists(_CPLFile) = False Then IO.File.Create(_CPLFile).Close()
            _Writer = New XmlTextWriter(_CPLFile, System.Text.Encoding.UTF8)
            _Writer.WriteStartDocument(True)
            _Writer.Formatting = Formatting.Indented
            _Writer.Indentation = 2

            '========================================================================

            '-----Server Host, Port and User
            _Writer.WriteStartElement("CPANEL")
            ' These element names must match the tags the reader and writer look up, giving a file
            ' with one CPANEL element that holds HOST, PORT and USER in that order.
            CreateNode("HOST", "Server Here", _Writer)
            CreateNode("PORT", "3310", _Writer)
            CreateNode("USER", "root", _Writer)
            _Writer.WriteEndElement()
            '========================================================================

            _Writer.WriteEndDocument()
            _Writer.Close()
            ' Only set after Close has flushed the writer, so True means the whole document
            ' reached the disk.
            Result = True
        Catch ex As Exception
            Result = False
            XtraMessageBox.Show("[SASPOS - WriteControlPanelSettings]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _Writer = Nothing
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Writes one leaf element into whatever element is open on the writer; for example
    ''' CreateNode("PORT", "3310", w) produces &lt;PORT&gt;3310&lt;/PORT&gt;.
    ''' </summary>
    Private Sub CreateNode(pNode As String, pValue As String, writer As XmlTextWriter)
        writer.WriteStartElement(pNode)
        writer.WriteString(pValue)
        writer.WriteEndElement()
    End Sub

    Public ReadOnly Property Server() As String
        Get
            ' Each read reopens Server.xml, so a value changed through SetCPanelElementValue shows
            ' up on the very next read.
            Server = CStr(GetCPanelElementValue(xmlTag.HOST))
        End Get
    End Property

    Public ReadOnly Property Port() As Integer
        Get
            ' CInt of Nothing gives 0, so a missing or unreadable file yields Port 0 after the
            ' file is rewritten, while non-numeric PORT text makes CInt throw to the caller.
            Port = CInt(GetCPanelElementValue(xmlTag.PORT))
        End Get
    End Property

    Public ReadOnly Property User As String
        Get
            User = CStr(GetCPanelElementValue(xmlTag.USER))
        End Get
    End Property

    ''' <summary>
    ''' Returns the requested node element value of Control Panel.
    ''' </summary>
    ''' <returns>Returns object value found .</returns>
    Private Function GetCPanelElementValue(xmlTags As xmlTag) As Object
        ' Stays Nothing unless a CPANEL element is found. If the document holds several CPANEL
        ' elements, the loop overwrites it each time, so the last one wins.
        Dim Result As Object = Nothing
        Dim _xDoc As New XmlDataDocument
        Dim _xList As XmlNodeList
        Dim _fStream As System.IO.FileStream = Nothing

        Try
            ' Opened read-only and closed on success; Finally disposes it again, which is harmless
            ' on a closed stream.
            _fStream = New System.IO.FileStream(_CPLFile, IO.FileMode.Open, IO.FileAccess.Read)
            _xDoc.Load(_fStream)
            _xList = _xDoc.GetElementsByTagName("CPANEL")
            For a As Integer = 0 To _xList.Count - 1
                Select Case xmlTags
                    ' Item returns Nothing for a missing child element, and reading InnerText on
                    ' it throws, which sends control to the Catch and resets the whole file.
                    Case xmlTag.HOST : Result = _xList(a).Item("HOST").InnerText
                    Case xmlTag.PORT : Result = _xList(a).Item("PORT").InnerText
                    Case xmlTag.USER : Result = _xList(a).Item("USER").InnerText
                End Select
            Next
            _fStream.Close()
        Catch ex As Exception
            ' The stream is released before WriteControlPanelSettings so the file is not held open
            ' while it is overwritten. The caller then gets Nothing, or any value read before the
            ' failure, and no message is shown.
            If IsNothing(_fStream) = False Then _fStream.Dispose()
            WriteControlPanelSettings()
        Finally
            If IsNothing(_fStream) = False Then _fStream.Dispose()
            _xDoc = Nothing
            _xList = Nothing
        End Try
        Return Result
    End Function


    ''' <summary>
    ''' Try to change the value of requested element.
    ''' </summary>
    Public Sub SetCPanelElementValue(xmlTags As xmlTag, oValue As String)
        ' Sets the matching child of every CPANEL element to the trimmed value. Unlike the reader,
        ' a missing file or missing child shows an error and saves nothing; the file is never
        ' recreated here.
        Dim Result As Object = Nothing
        Dim xDoc As New XmlDataDocument
        Dim xList As XmlNodeList
        Dim fStream As System.IO.FileStream = Nothing

        Try
            fStream = New System.IO.FileStream(_CPLFile, IO.FileMode.Open, IO.FileAccess.Read)
            xDoc.Load(fStream)
            xList = xDoc.GetElementsByTagName("CPANEL")
            For a As Integer = 0 To xList.Count - 1
                Select Case xmlTags
                    Case xmlTag.HOST : xList(a).Item("HOST").InnerText = oValue.Trim
                    Case xmlTag.PORT : xList(a).Item("PORT").InnerText = oValue.Trim
                    Case xmlTag.USER : xList(a).Item("USER").InnerText = oValue.Trim
                End Select
            Next
            ' The read stream must be closed before Save writes to the same path; otherwise the
            ' open handle would make the save fail.
            fStream.Close()
            xDoc.Save(_CPLFile)
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - SetCPanelElementValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(fStream) = False Then fStream.Dispose()
            xDoc = Nothing
            xList = Nothing
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' load image from specified location to DevExpress.XtraEditors.PictureEdit
    ''' </summary>
    ''' <param name="ImagePath">Image File location.</param>
    ''' <param name="PicEdit">DevExpress.XtraEditors.PictureEdit to which image will be set.</param>
    Public Sub LoadImage(ImagePath As String, PicEdit As DevExpress.XtraEditors.PictureEdit)
        Dim _fs As System.IO.FileStream = Nothing

        Try
            ' A missing file leaves the current picture untouched and shows no message.
            If System.IO.File.Exists(ImagePath) Then
                _fs = New System.IO.FileStream(ImagePath, IO.FileMode.Open, IO.FileAccess.Read)
                ' The bytes are copied to a memory stream because Image.FromStream needs its
                ' stream for the image's whole life. The file handle can then be released in
                ' Finally while the memory stream stays with the image.
                Dim _ms As New System.IO.MemoryStream()
                _fs.CopyTo(_ms)
                _ms.Position = 0
                PicEdit.Image = Image.FromStream(_ms)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadImage]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(_fs) = False Then _fs.Dispose()
        End Try
    End Sub

    Public ReadOnly Property GetApplicationWorkZone() As AppWorkZone
        Get
            ' Matches on the upper-cased standard time-zone name: India Standard Time gives INDIA,
            ' and every other zone gives OTHER.
            Dim zoneName As String = TimeZone.CurrentTimeZone.StandardName.ToUpper
            If zoneName.Contains("INDIA") Then Return AppWorkZone.INDIA Else Return AppWorkZone.OTHER
        End Get
    End Property


    ''' <summary>
    ''' Returns the schema table with column information of queried table.
    ''' </summary>
    ''' <param name="Databasename">Simple Name of Database.</param>
    ''' <param name="TableName">Simple Name of Table.</param>
    ''' <param name="mySqlConn">Queried MySQL Connection.</param>
    ''' <returns>Returns DataTable</returns>
    Public Function GetSchema(Databasename As String, TableName As String, mySqlConn As MySqlConnection) As DataTable
        Dim Result As New DataTable
        ' The aliases colname, datatype, fielddesc, coldefault and col_type are the names
        ' GetValueToSave, GetDefaultColumnValue, ResetVATColumns and the save methods read. Rows
        ' come back ordered by column comment; the save methods only need both of their passes to
        ' see that same order.
        Dim Query As String =
                "select " &
                "column_name as colname, " &
                "data_type as datatype, " &
                "column_comment as fielddesc, " &
                "column_default as coldefault," &
                "column_type as col_type " &
                "from information_schema.columns " &
                "where table_name ='" & EscapeSql(TableName) & "' and " &
                "table_schema = '" & EscapeSql(Databasename) & "' and " &
                "column_name like '%' " &
                "order by column_comment;"

        ' On failure the message is shown and the empty table is returned, so callers see zero
        ' columns instead of an exception.
        Try
            Using _da As New MySqlDataAdapter(Query, mySqlConn)
                _da.Fill(Result)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GetSchema]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Result
    End Function


    ''' <summary>
    ''' Generates sequence number by incrementing. 
    ''' </summary>
    ''' <param name="tableName">Simple Name of Table.</param>
    ''' <param name="fldName">Simple Name of Column.</param>
    ''' <param name="mySqlConn">Queried MySQL Connection.</param>
    ''' <returns>Returns sequence value found by increment.</returns>
    Public Function GetMaxNo(tableName As String, fldName As String, mySqlConn As MySqlConnection, Optional WhereCondition_WITHOUT_WHERE As String = "") As Long
        ' Starts at 1, so an empty table, or one whose MAX is NULL, gives 1 as the first number.
        ' The Catch sets 0, which SaveUserMaster and SaveProductMaster treat as failure and stop
        ' on.
        Dim Maxnum As Long = 1
        Dim _reader As MySqlDataReader = Nothing
        Dim _sql As String = ""

        Try
            ' Without a condition only positive values count. With one, the caller's text replaces
            ' that filter entirely and is inserted as written, for example CoID=3 and MenuType in
            ' (5,7) from GenerateVoucherInvoiceNumber.
            If WhereCondition_WITHOUT_WHERE = "" Then
                _sql = "SELECT MAX(" & fldName & ") AS MAXNUM FROM " & tableName & " where (" & fldName & ">0);"
            Else
                _sql = "SELECT MAX(" & fldName & ") AS MAXNUM FROM " & tableName & " WHERE " & WhereCondition_WITHOUT_WHERE & ";"
            End If

            Using _cmd = New MySqlCommand(_sql, mySqlConn)
                _reader = _cmd.ExecuteReader()
                If _reader.HasRows Then
                    While _reader.Read()
                        If _reader.IsDBNull(0) = False Then
                            ' Example: a MAXNUM of 41 returns 42.
                            Maxnum = _reader("MAXNUM") + 1
                        End If
                    End While
                End If
            End Using
        Catch ex As Exception
            Maxnum = 0
            XtraMessageBox.Show("[SASPOS - GetMaxNo]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The reader is closed explicitly because a MySQL connection allows only one open
            ' reader, and callers go on to run further commands on the same connection.
            If IsNothing(_reader) = False Then
                _reader.Close()
            End If
        End Try
        Return Maxnum
    End Function


    ''' <summary>
    ''' Execute any Query by passing only commandline string.
    ''' </summary>
    ''' <param name="Query">Simple Query String.</param>
    ''' <param name="mySqlConn">MySql Connection.</param>
    ''' <returns>Returns boolean value for success or failure.</returns>
    Public Function ExecuteQuery(Query As String, mySqlConn As MySqlConnection) As Boolean
        Dim _result As Boolean = False

        Try
            Using _cmd As New MySqlCommand(Query, mySqlConn)
                ' Statements may run as long as the connection's own timeout allows. Query may
                ' hold several statements separated by semicolons, as the save and delete methods
                ' send in one call.
                _cmd.CommandTimeout = mySqlConn.ConnectionTimeout
                _cmd.ExecuteNonQuery()
            End Using
            ' True only means the command ran without throwing; a delete or update that matches no
            ' rows still returns True.
            _result = True
        Catch ex As Exception
            _result = False
            XtraMessageBox.Show("[SASPOS - ExecuteQuery]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _result
    End Function


    ''' <summary>
    ''' Fill data into Datatable by passing only commandline string.
    ''' </summary>
    ''' <param name="Query">Simple Query String.</param>
    ''' <param name="mySqlConn">MySql Connection.</param>
    ''' <returns>Returns DataTable.</returns>
    Public Function GetData(Query As String, mySqlConn As MySqlConnection) As DataTable
        Dim _result As New DataTable

        Try
            Using adp As New MySqlDataAdapter(Query, mySqlConn)
                ' The adapter opens a closed connection for the fill and restores its state
                ' afterwards. Errors leave the empty table, so callers that test Rows.Count treat
                ' a failed query as no rows.
                adp.Fill(_result)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GetData]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _result
    End Function


    ''' <summary>
    ''' Escapes a text value to be placed inside quotes of a MySQL statement.
    ''' </summary>
    Private Function EscapeSql(value As String) As String
        ' Nothing becomes an empty string. MySqlHelper.EscapeString escapes quotes and backslashes
        ' for text placed between single quotes, not for names or unquoted numbers.
        If value Is Nothing Then Return ""
        Return MySqlHelper.EscapeString(value)
    End Function


    ''' <summary>
    ''' Escapes a name to be placed inside backticks of a MySQL statement.
    ''' </summary>
    Private Function EscapeSqlName(value As String) As String
        If value Is Nothing Then Return ""
        ' MySQL writes a literal backtick inside a quoted identifier by doubling it, so a`b
        ' becomes a``b and can sit inside `...`.
        Return value.Replace("`", "``")
    End Function


    ''' <summary>
    ''' Returns object(string type) value for any value to save in table.
    ''' </summary>
    ''' <param name="pColName">Column Name to find value.</param>
    ''' <param name="pColValue">New value to be set.</param>
    ''' <param name="schemaTable">Output result from Function GetSchema.</param>
    ''' <returns>Returns string value.</returns>
    Private Function GetValueToSave(pColName As String, pColValue As Object, schemaTable As DataTable) As String
        Dim _validValue As String = ""
        Dim oRows As DataRow()
        Dim DataType As String

        Try
            ' Returns literal SQL text ready for a VALUES list. A column missing from the schema
            ' gives an empty string, and a DBNull value takes the column default from
            ' GetDefaultColumnValue.
            oRows = schemaTable.Select("ColName='" & pColName & "'")
            If oRows.Length > 0 Then
                If IsDBNull(pColValue) Then
                    _validValue = GetDefaultColumnValue(pColName, schemaTable)
                Else
                    ' Only the first three letters of the MySQL type are compared. int, double and
                    ' decimal map to INT, DOU and DEC and pass through Val unquoted, so 12.50
                    ' becomes 12.5 and text like abc becomes 0; date and datetime both map to DAT,
                    ' while tinyint, bigint or float fall to the quoted branch.
                    DataType = Mid(oRows(0).Item("DataType").ToString, 1, 3).ToUpper
                    Select Case DataType
                        Case "INT", "DOU", "DEC"
                            _validValue = CStr(Val(pColValue))
                        Case "DAT"
                            ' DateTime.Parse follows the current culture and throws on text it
                            ' cannot read, which ends in the Catch with an empty string; any time
                            ' part is dropped.
                            _validValue = "'" & DateTime.Parse(pColValue).ToString("yyyy/MM/dd") & "'"
                        Case Else   '-----For All Other Data Type Columns
                            ' Single quotes and backslashes are replaced by spaces rather than
                            ' escaped, so O'Neil is stored as O Neil.
                            _validValue = "'" & pColValue.ToString.Replace("'", " ").Replace("\", " ") & "'"
                    End Select
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GetValueToSave]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            oRows = Nothing
        End Try
        Return _validValue
    End Function


    ''' <summary>
    ''' Returns string value for any value to save in table.
    ''' </summary>
    ''' <param name="pColName">Column Name to find default value.</param>
    ''' <param name="schemaTable">Output result from Function GetSchema.</param>
    ''' <returns>Returns string value.</returns>
    Private Function GetDefaultColumnValue(pColName As String, schemaTable As DataTable) As String
        Dim _validValue As String = ""
        Dim _oRows As DataRow()
        Dim DataType As String

        Try
            ' Used both for DBNull values and for every column a save method does not set itself.
            ' An unknown column gives an empty string.
            _oRows = schemaTable.Select("ColName='" & pColName & "'")
            If _oRows.Length > 0 Then
                DataType = Mid(_oRows(0).Item("DataType").ToString, 1, 3).ToUpper
                Select Case DataType
                    Case "INT", "DOU", "DEC"
                        _validValue = CStr(0)
                    ' tinyint gets a quoted zero, while int, double and decimal get a bare 0.
                    Case "TIN"
                        _validValue = "'0'"
                    Case "DAT"
                        ' Date columns with no value get one fixed placeholder date instead of
                        ' NULL.
                        _validValue = "'" & New DateTime(1979, 5, 26).ToString("yyyy/MM/dd") & "'"
                    Case Else   '-----For All Other Data Type Columns
                        ' Other types reuse the default from information_schema; a NULL default
                        ' becomes an empty quoted string ''.
                        _validValue = "'" & _oRows(0).Item("coldefault").ToString & "'"
                End Select
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GetDefaultColumnValue]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _oRows = Nothing
        End Try
        Return _validValue.Trim
    End Function


    ''' <summary>
    ''' Check if any data existed on Master table.
    ''' </summary>
    ''' <param name="TableName">Simple Name of Master Table.</param>
    ''' <param name="Condition">Condition to Check the values.</param>
    ''' <param name="mySqlConn">MySql Connection.</param>
    ''' <returns>Returns boolean value for success or failure.</returns>
    Public Function IsEntryExists(TableName As String, Condition As String, mySqlConn As MySqlConnection) As Boolean
        Dim _result As Boolean = False
        Dim _sql As String = ""

        Try
            ' TableName is backtick-quoted, but Condition goes in after WHERE exactly as given, so
            ' the caller must pass a complete condition such as id=5 with any text values already
            ' escaped.
            _sql = "select * from `" & EscapeSqlName(TableName) & "` where " & Condition & ";"
            ' Counts rows from GetData, so a failed query reads as no entry.
            _result = GetData(_sql, mySqlConn).Rows.Count > 0
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - IsEntryExists]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _result
    End Function


    ''' <summary>
    ''' Check if any data existed on Master table and returns the Primary ID on Master table.
    ''' </summary>
    ''' <param name="TableName">Simple Name of Master Table.</param>
    ''' <param name="ColumnName">Simple Name of Column.</param>
    ''' <param name="Value">Set a Value of the Column to Find the ID.</param>
    ''' <param name="mySqlConn">MySql Connection.</param>
    ''' <returns>Returns ID of any master table.</returns>
    Public Function GetMasterPrimaryID(TableName As String, ColumnName As String,
                                       Value As Object, mySqlConn As MySqlConnection) As Integer
        Dim _ID As Integer = 0
        Dim _sql As String = ""
        Dim _tbl As New DataTable

        Try
            ' Every table looked up here must have a TrnasID column, and the value is compared as
            ' quoted text. The first matching row's id is returned, or 0 when nothing matches or
            ' the query fails.
            _sql = "select TrnasID from `" & EscapeSqlName(TableName) & "` where (`" & EscapeSqlName(ColumnName) & "`='" & EscapeSql(Convert.ToString(Value)) & "');"
            _tbl = GetData(_sql, mySqlConn)
            If _tbl.Rows.Count > 0 Then
                _ID = CInt(_tbl.Rows(0).Item("TrnasID"))
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GetMasterPrimaryID]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _tbl.Dispose()
        End Try

        Return _ID
    End Function

#Region "CORE Sub Initializers"

    ''' <summary>
    ''' Get saved accounting years from MySQL database.
    ''' </summary>
    ''' <param name="mySqlConn">MySql Connection.</param>
    ''' <returns>Returns datatable of list of accounting years.</returns>
    Public Function GetExistedAccountingYears(mySqlConn As MySqlConnection) As DataTable
        Dim _tbl As New DataTable
        Dim _sql As String = ""

        Try
            ' Grouping collapses repeated years, so each accounting year appears once, in sorted
            ' order.
            _sql = "select coayear from defaultsas.existedcompanyinfo group by coayear order by coayear;"
            _tbl = GetData(_sql, mySqlConn)
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GetExistedAccountingYears]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _tbl
    End Function


    ''' <summary>
    ''' Get the transaction type of the account.
    ''' </summary>
    ''' <param name="accountid">Account Transid.</param>
    ''' <param name="mysqlconn">MySql Connection.</param>
    ''' <returns>Returns string value.</returns>
    Public Function GetAccountTransactionType(accountid As Integer, mysqlconn As MySqlConnection) As String
        Dim _result As String = "OTHR"
        ' Defaults to OTHR when the account is missing. The stored value is upper-cased on return;
        ' a NULL ac_tr_type fails the string assignment and also ends with the message and OTHR.
        Dim _sql As String = "select ac_tr_type from accountmaster where (trnasid=" & accountid & ");"
        Dim _tbl As New DataTable
        Try
            _tbl = GetData(_sql, mysqlconn)
            If _tbl.Rows.Count > 0 Then
                _result = _tbl.Rows(0).Item("ac_tr_type")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GetAccountTransactionType]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _tbl.Dispose()
        End Try
        Return _result.ToUpper
    End Function


    ''' <summary>
    ''' Get list of companies of specified accounting year from MySQL database.
    ''' </summary>
    ''' <param name="sYear">Simple textvalue of Accounting year.</param>
    ''' <param name="mySqlConn">MySql Connection.</param>
    ''' <returns>Returns datatable of list of companies of specified accounting year.</returns>
    Public Function GetExistedCompanies(sYear As String, mySqlConn As MySqlConnection) As DataTable
        Dim _tbl As New DataTable
        Dim _sql As String = ""

        Try
            ' Returns coid, databasenme and coname for the year, compared as text, in insertion
            ' order of trnasid.
            _sql = "select coid,databasenme,coname from defaultsas.existedcompanyinfo where (coayear='" & EscapeSql(sYear) & "') order by trnasid;"
            _tbl = GetData(_sql, mySqlConn)
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GetExistedCompanies]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _tbl
    End Function


    ''' <summary>
    ''' Save or Update User Master on MySQL Server.
    ''' </summary>
    ''' <param name="ID">If Passed value is not zero, then try to update on table, else insert as a new data.</param>
    ''' <param name="UNAME">User Full Name to save. Max. value is 150 chars.</param>
    ''' <param name="ULOGIN">User login name.</param>
    ''' <param name="PASS">Base Password String.</param>
    ''' <param name="NEWIMAGE_PATH">New Image Path to generate Image name by assigning ID value.</param>
    ''' <param name="mysqlConn">MySql Connection.</param>
    ''' <returns>Returns Long value of assigned ID.</returns>
    Public Function SaveUserMaster(ID As Long, UNAME As String, ULOGIN As String, PASS As String,
                                   NEWIMAGE_PATH As String, mySqlConn As MySqlConnection) As Long
        Dim _result As Long = 0     '-----New ID to assign
        Dim _sql As String = "", _insert As String = "", _values As String = ""
        Dim _tblSchema As New DataTable
        ' The caller's database is remembered so Finally can switch back after the work in common.
        ' This runs on every path, including the early Exit Function when no new id can be issued.
        Dim CURRENT_DATABASE As String = mySqlConn.Database

        Try
            Cursor.Current = Cursors.WaitCursor

            ' usermst lives in the common database, so the schema lookup and every statement below
            ' run after this switch, and GetSchema is handed the new Database name.
            mySqlConn.ChangeDatabase("common")

            '-----Fetching Schema Table
            _tblSchema = GetSchema(mySqlConn.Database, "usermst", mySqlConn)

            '-----Preparing Insert Query
            _insert = "INSERT INTO `usermst` ("
            ' The column list and the value list walk the same schema rows in the same order,
            ' which keeps each value under its column.
            For Each Row As DataRow In _tblSchema.Rows
                _insert = _insert & "`" & Row("colname").ToString.ToUpper & "`,"
            Next
            _insert = Mid(_insert, 1, _insert.Length - 1) & ") VALUES "

            '-----Preparing Values Query
            _values = "("
            If ID > 0 Then
                ' Editing deletes the old row and inserts a full new one in one batch that opens a
                ' transaction. Columns not named in the Select Case below are written with their
                ' schema defaults, so they do not keep their old values.
                _sql = "start transaction; delete from usermst where (id=" & ID & "); "
            Else
                ' A new user gets the next id from GetMaxNo. A result of 0 means the lookup
                ' failed, and the function returns 0 with nothing written.
                ID = GetMaxNo("usermst", "id", mySqlConn)
                If ID = 0 Then Exit Function
            End If

            _result = ID        '-----To Send Back Defined New ID
            For Each Row As DataRow In _tblSchema.Rows
                Select Case Row("colname").ToString.ToUpper
                    Case "ID" : _values = _values & GetValueToSave(Row("colname"), ID, _tblSchema) & ","
                    Case "UNAME" : _values = _values & GetValueToSave(Row("colname"), UNAME.Trim, _tblSchema) & ","
                    Case "ULOGIN" : _values = _values & GetValueToSave(Row("colname"), ULOGIN.Trim, _tblSchema) & ","
                    Case "PASS" : _values = _values & GetValueToSave(Row("colname"), PASS, _tblSchema) & ","
                    ' GetImageName copies the chosen picture into the users image folder under the
                    ' id and stores only the file name, or default.png when no path is given.
                    Case "IMGE" : _values = _values & GetValueToSave(Row("colname"), GetImageName(ID, NEWIMAGE_PATH), _tblSchema) & ","
                    Case Else
                        _values = _values & GetDefaultColumnValue(Row("colname").ToString, _tblSchema) & ","
                End Select
            Next
            ' Trace: (1,'A', loses its last comma to give (1,'A', then becomes (1,'A'), plus a
            ' carriage return, and cutting two characters leaves (1,'A') before ; commit; is
            ' appended.
            _values = Mid(_values, 1, _values.Length - 1)
            _values = _values & ")," & vbCr  '-----Append closing brace, comma and line break
            _values = Mid(_values, 1, _values.Length - 2) & "; commit;"

            '-----Execute Query
            _sql = _sql & _insert & vbCr & _values
            ' On failure 0 is returned and a separate rollback is sent. For an edited user this
            ' undoes the uncommitted delete when the insert fails.
            If ExecuteQuery(_sql, mySqlConn) = False Then
                _result = 0
                ExecuteQuery("rollback;", mySqlConn)
            End If
        Catch ex As Exception
            _result = 0
            XtraMessageBox.Show("[SASPOS - SaveUserMaster]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _tblSchema.Dispose()
            mySqlConn.ChangeDatabase(CURRENT_DATABASE)
            Cursor.Current = Cursors.Default
        End Try
        Return _result
    End Function

    Private Function GetImageName(NewID As Integer, NewImagePath As String) As String
        Dim _result As String = "default.png"
        Dim _fInfo As IO.FileInfo
        Dim _folder As String = My.Application.Info.DirectoryPath & "\images\users\"
        Dim _savepath As String = ""
        Dim _outInfo As IO.FileInfo

        Try
            If NewImagePath.Trim.Length > 0 Then
                _fInfo = New IO.FileInfo(NewImagePath)
                _savepath = _folder & NewID.ToString & _fInfo.Extension
                _outInfo = New IO.FileInfo(_savepath)
                _fInfo.CopyTo(_savepath, True)
                _result = _outInfo.Name
            End If
        Catch ex As Exception
            _result = "default.png"
            XtraMessageBox.Show("[SASPOS - GetImageName]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _fInfo = Nothing
            _outInfo = Nothing
        End Try

        Return _result
    End Function


    ''' <summary>
    ''' Save or Update Main Product on MySQL Server.
    ''' </summary>
    ''' <param name="TRNASID">ID of the product; zero to insert a new product.</param>
    ''' <param name="mySQLConn">MySql Connection.</param>
    ''' <returns>Returns Boolean </returns>
    Public Function SaveProductMaster(TRNASID As Integer, ITEMNAME As String, ITEMDESC As String, ITEMRATE As Double,
                                      ITEMSALERATE As Double, RATEINCOFVAT As String, GPNAME As String, COMPANYID As Integer,
                                      ITCODE As String, ADDLESS_DESC As String, STOCK As String, RL_01 As Double, RL_02 As Double,
                                      BRAND As String, MTRDTAIL As String, ITEMVATPER As Double, GST_SGR As Integer, GCES_ALID As Integer,
                                      mySQLConn As MySqlConnection) As Boolean
        Dim _result As Boolean = False
        Dim _sql As String = "", _insert As String = "", _values As String = ""
        Dim _tblSchema As New DataTable
        ' The group is found or created before the Try with its own commit, so a new group row
        ' stays in place even if the product save fails later.
        Dim GroupID As Integer = SaveProductGroup(GPNAME, mySQLConn)
        Dim AddLessID As Integer = 0
        Dim enbl_vat As Integer = 0

        Try
            Cursor.Current = Cursors.WaitCursor

            ' NO TAX in any case stores an empty description, add-less id 0 and ENABLE_VAT 0. Any
            ' other text is looked up in addless_master, and ENABLE_VAT becomes 1 only when a
            ' matching row is found; GetVATDataOfProduct later reads both ADDLESS_ID and
            ' ENABLE_VAT.
            If ADDLESS_DESC.ToUpper = "NO TAX" Then
                ADDLESS_DESC = ""
            Else
                '-----Check For AddLess ID if any special addless rules selected and get VAT Active Status
                AddLessID = GetMasterPrimaryID("addless_master", "ALDescptn", ADDLESS_DESC, mySQLConn)
                If AddLessID > 0 Then enbl_vat = 1
            End If

            '-----Fetching Schema Table
            _tblSchema = GetSchema(mySQLConn.Database, "itemmaster", mySQLConn)

            '-----Preparing Insert Query
            _sql = ""
            _values = ""

            '-----Get the New Primary ItemMaster ID
            If TRNASID = 0 Then
                ' A new product takes the next TRNASID and is inserted without a transaction. An
                ' existing one is deleted and reinserted inside a transaction, so columns not
                ' passed in are reset to schema defaults.
                TRNASID = GetMaxNo("itemmaster", "TRNASID", mySQLConn)
                If TRNASID = 0 Then Exit Function
            Else
                _sql = "start transaction; delete from itemmaster where (TRNASID=" & TRNASID & "); "
            End If

            _insert = "insert into `itemmaster` ("
            For Each Row As DataRow In _tblSchema.Rows
                ' MySQL column names are case-insensitive, so lower-casing here and upper-casing
                ' in SaveUserMaster both reach the right columns.
                _insert = _insert & "`" & Row("colname").ToString.ToLower & "`,"
            Next
            _insert = Mid(_insert, 1, _insert.Length - 1)
            _insert = _insert & ") values ("

            For Each Row As DataRow In _tblSchema.Rows
                ' Arguments are matched to columns by upper-cased name. SUBGRPID takes the id from
                ' SaveProductGroup, and any column not listed gets its default.
                Select Case Row("colname").ToString.ToUpper
                    Case "TRNASID" : _values = _values & GetValueToSave(Row("colname"), TRNASID, _tblSchema) & ","
                    Case "ITEMNAME" : _values = _values & GetValueToSave(Row("colname"), ITEMNAME, _tblSchema) & ","
                    Case "ITEMDESC" : _values = _values & GetValueToSave(Row("colname"), ITEMDESC, _tblSchema) & ","
                    Case "ITEMRATE" : _values = _values & GetValueToSave(Row("colname"), ITEMRATE, _tblSchema) & ","
                    Case "ITEMSALERATE" : _values = _values & GetValueToSave(Row("colname"), ITEMSALERATE, _tblSchema) & ","
                    Case "RATEINCOFVAT" : _values = _values & GetValueToSave(Row("colname"), RATEINCOFVAT, _tblSchema) & ","
                    Case "GPNAME" : _values = _values & GetValueToSave(Row("colname"), GPNAME, _tblSchema) & ","
                    Case "SUBGRPID" : _values = _values & GetValueToSave(Row("colname"), GroupID, _tblSchema) & ","
                    Case "COMPANYID" : _values = _values & GetValueToSave(Row("colname"), COMPANYID, _tblSchema) & ","
                    Case "ITCODE" : _values = _values & GetValueToSave(Row("colname"), ITCODE, _tblSchema) & ","
                    Case "ENABLE_VAT" : _values = _values & GetValueToSave(Row("colname"), enbl_vat, _tblSchema) & ","
                    Case "ADDLESS_ID" : _values = _values & GetValueToSave(Row("colname"), AddLessID, _tblSchema) & ","
                    Case "ADDLESS_DESC" : _values = _values & GetValueToSave(Row("colname"), ADDLESS_DESC, _tblSchema) & ","
                    Case "ITEMVATPER" : _values = _values & GetValueToSave(Row("colname"), ITEMVATPER, _tblSchema) & ","
                    Case "STOCK" : _values = _values & GetValueToSave(Row("colname"), STOCK, _tblSchema) & ","
                    Case "RL_01" : _values = _values & GetValueToSave(Row("colname"), RL_01, _tblSchema) & ","
                    Case "RL_02" : _values = _values & GetValueToSave(Row("colname"), RL_02, _tblSchema) & ","
                    Case "BRAND" : _values = _values & GetValueToSave(Row("colname"), BRAND, _tblSchema) & ","
                    Case "MTRDTAIL" : _values = _values & GetValueToSave(Row("colname"), MTRDTAIL, _tblSchema) & ","
                    Case "GST_SGR" : _values = _values & GetValueToSave(Row("colname"), GST_SGR, _tblSchema) & ","
                    Case "GCES_ALID" : _values = _values & GetValueToSave(Row("colname"), GCES_ALID, _tblSchema) & ","
                    Case Else
                        _values = _values & GetDefaultColumnValue(Row("colname").ToString, _tblSchema) & ","
                End Select
            Next
            _values = Mid(_values, 1, _values.Length - 1)
            ' Here the tuple is closed directly. For an edit the commit ends the transaction
            ' opened with the delete; for a new product it only follows the insert.
            _values = _values & "); commit;"

            '-----Execute Query
            _sql = _sql & _insert & vbCr & _values
            _result = ExecuteQuery(_sql, mySQLConn)
            ' A failed batch is followed by a rollback so an edited product's uncommitted delete
            ' is undone.
            If _result = False Then ExecuteQuery("rollback;", mySQLConn)
        Catch ex As Exception
            _result = False
            XtraMessageBox.Show("[SASPOS - SaveProductMaster]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _tblSchema.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return _result
    End Function

    Public Function SaveProductGroup(GPNAME As String, mySQLConn As MySqlConnection) As Integer
        Dim _result As Integer = 0
        Dim _sql As String = ""

        Try
            ' Returns the existing subitemgrp id for the name. Otherwise it inserts a row under
            ' the next TrnasID using the name as both GPNAME and SUBGPNAME, and returns 0 if that
            ' insert or a lookup fails.
            _result = GetMasterPrimaryID("subitemgrp", "GPNAME", GPNAME, mySQLConn)
            If _result = 0 Then
                _result = GetMaxNo("subitemgrp", "TrnasID", mySQLConn)
                _sql = "insert into subitemgrp (TrnasID,GPNAME,SUBGPNAME) values (" & CStr(_result) & ",'" & EscapeSql(GPNAME) & "','" & EscapeSql(GPNAME) & "'); commit;"
                If ExecuteQuery(_sql, mySQLConn) = False Then _result = 0
            End If
        Catch ex As Exception
            _result = 0
            XtraMessageBox.Show("[SASPOS - SaveProductGroup]" & vbCrLf &
                                  ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _result
    End Function

    ''' <summary>
    ''' Reset Fields Value to 0, used on Products. Fields should be defined as double(x,x).
    ''' </summary>
    ''' <param name="billid">Bill TransactionID.</param>
    ''' <param name="mysqlconn">MySql Connection.</param>
    ''' <returns>Returns boolean value for success or failure.</returns>
    Public Function ResetVATColumns(billid As Integer, mysqlconn As MySqlConnection) As Boolean
        Dim _result As Boolean = False
        Dim _sql As String = ""
        Dim _tbl As New DataTable

        Try
            _tbl = GetSchema(mysqlconn.Database, "billmaster", mysqlconn)
            _result = True
            ' Every billmaster column whose name begins with an underscore is set to 0 for this
            ' bill, one update per column. A failed update makes the result False, but the loop
            ' carries on with the remaining columns.
            For Each _row As DataRow In _tbl.Rows
                If _row("colname").ToString.Substring(0, 1) = "_" Then
                    _sql = "update billmaster set " & _row("colname") & "=0 where (trnasid=" & billid & "); commit;"
                    If ExecuteQuery(_sql, mysqlconn) = False Then _result = False
                End If
            Next
        Catch ex As Exception
            _result = False
            XtraMessageBox.Show("[SASPOS - ResetVATColumns]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _tbl.Dispose()
        End Try
        Return _result
    End Function


    ''' <summary>
    ''' Returns Datatable with Column names as: AL_ID, AL_DESC, 
    ''' ,VATPERCENTAGE, GROSSAMT, VATAMT, AL_AC_ID, 
    ''' KIND, CAL_BILL_AMT, POST.
    ''' </summary>
    ''' <param name="GridControl">C1Flexgrid.</param>
    ''' <param name="mysqlconn">MySql Connection.</param>
    ''' <returns>Returns " DataTable ".</returns>
    Public Function GenerateItemwiseVATTable(GridControl As C1.Win.C1FlexGrid.C1FlexGrid, mysqlconn As MySqlConnection) As DataTable
        ' Builds one summary row per distinct VAT percentage from the item lines of a bill grid.
        ' The grid must offer DESC1, ITEMCODE, VATPERCENTAGE, AL_ID, AL_DESC, GROSSAMT, VATAMT,
        ' KIND and AL_AC_ID; without VATPERCENTAGE the result keeps its columns but has no rows.
        Dim Result As New DataTable
        Dim _tbl As New DataTable
        Dim _rowaddless As New DataTable
        Dim _row As DataRow
        Dim _rows As DataRow()
        Dim AL_VALUE As Double = 0.0#
        Dim vat_amt As Double = 0.0#

        Try
            '-----Scheme of the datatable
            Result.Columns.Add("AL_DESC", GetType(String))
            Result.Columns.Add("GROSSAMT", GetType(Double))
            Result.Columns.Add("VATPERCENTAGE", GetType(Double))
            Result.Columns.Add("VATAMT", GetType(Double))
            Result.Columns.Add("KIND", GetType(String))    ''-----As PV or VAT
            Result.Columns.Add("CAL_BILL_AMT", GetType(String))    ''-----0/1
            Result.Columns.Add("POST", GetType(String))   ''-----A/C Posting Type

            '-----Vat AL Code
            Result.Columns.Add("AL_ID", GetType(Integer))
            Result.Columns.Add("AL_AC_ID", GetType(Integer))  ''-----Vat A/C CreditID

            ' _tbl mirrors Result's columns and collects one row per qualifying grid line before
            ' they are grouped.
            For Each _col As DataColumn In Result.Columns
                _tbl.Columns.Add(_col.ColumnName, _col.DataType)
            Next

            '-----Generating Addless Categories
            With GridControl
                If _COMN.IsGridColumnExist(GridControl, "VATPERCENTAGE") Then
                    ' Row 0 is skipped, and lines without both a description and an item code are
                    ' ignored entirely.
                    For a As Integer = 1 To .Rows.Count - 1
                        If .GetDataDisplay(a, "DESC1").Trim.Length > 0 Then
                            If .GetDataDisplay(a, "ITEMCODE").Trim.Length > 0 Then
                                ' A positive rate is kept only when the line also names an
                                ' add-less entry, with AL_ID above 0 and a description; a positive
                                ' rate without one is dropped and adds nothing to the totals.
                                If Val(.GetDataDisplay(a, "VATPERCENTAGE")) > 0 Then
                                    If Val(.GetDataDisplay(a, "AL_ID")) > 0 Then
                                        If .GetDataDisplay(a, "AL_DESC").Trim.Length > 0 Then
                                            _row = _tbl.NewRow
                                            _row.Item("AL_DESC") = .GetDataDisplay(a, "AL_DESC").Trim.ToUpper()
                                            _row.Item("VATPERCENTAGE") = Val(.GetDataDisplay(a, "VATPERCENTAGE"))
                                            _row.Item("GROSSAMT") = Val(.GetDataDisplay(a, "GROSSAMT"))
                                            _row.Item("VATAMT") = Val(.GetDataDisplay(a, "VATAMT"))
                                            _row.Item("KIND") = .GetDataDisplay(a, "KIND").Trim.ToUpper()
                                            _row.Item("CAL_BILL_AMT") = "1"
                                            _row.Item("POST") = "1"
                                            _row.Item("AL_ID") = Val(.GetDataDisplay(a, "AL_ID"))
                                            _row.Item("AL_AC_ID") = Val(.GetDataDisplay(a, "AL_AC_ID"))
                                            _tbl.Rows.Add(_row)
                                        End If
                                    End If
                                Else
                                    '-----The Value is 0, i.e Including Tax(Tax is Less)
                                    _row = _tbl.NewRow
                                    ' Lines with a zero or unreadable rate become TAX_LESS rows
                                    ' whose VATAMT is the full gross amount and whose POST is 0.
                                    ' Their negative AL_ID differs from every id the branch above
                                    ' accepts.
                                    _row.Item("AL_DESC") = "TAX_LESS"
                                    _row.Item("VATPERCENTAGE") = 0
                                    _row.Item("GROSSAMT") = Val(.GetDataDisplay(a, "GROSSAMT"))
                                    _row.Item("VATAMT") = Val(.GetDataDisplay(a, "GROSSAMT"))
                                    _row.Item("KIND") = "VAT"
                                    _row.Item("CAL_BILL_AMT") = "1"
                                    _row.Item("POST") = "0"
                                    _row.Item("AL_ID") = -999
                                    _row.Item("AL_AC_ID") = 0
                                    _tbl.Rows.Add(_row)
                                End If
                            End If
                        End If
                    Next

                    '-----Details the Addless table now
                    _rowaddless = _tbl.DefaultView.ToTable(True, "VATPERCENTAGE")
                    For Each _arow As DataRow In _rowaddless.Rows
                        AL_VALUE = 0.0#
                        vat_amt = 0.0#
                        _rows = _tbl.Select("VATPERCENTAGE='" & _arow("VATPERCENTAGE") & "'")
                        For a As Integer = 0 To _rows.Length - 1
                            AL_VALUE = AL_VALUE + Val(_rows(a).Item("GROSSAMT"))
                            vat_amt = vat_amt + Val(_rows(a).Item("VATAMT"))
                        Next
                        '-----Generate New Row
                        _row = Result.NewRow()
                        ' Description, kind, flags and ids come from the first line of each group,
                        ' so two add-less entries sharing a rate are merged under the first one's
                        ' id.
                        _row.Item("AL_DESC") = _rows(0).Item("AL_DESC")
                        _row.Item("VATPERCENTAGE") = _rows(0).Item("VATPERCENTAGE")
                        _row.Item("GROSSAMT") = Math.Round(AL_VALUE, 2)
                        _row.Item("VATAMT") = Math.Round(vat_amt, 2)
                        _row.Item("KIND") = _rows(0).Item("KIND")
                        _row.Item("CAL_BILL_AMT") = _rows(0).Item("CAL_BILL_AMT")
                        _row.Item("POST") = _rows(0).Item("POST")
                        _row.Item("AL_ID") = _rows(0).Item("AL_ID")
                        _row.Item("AL_AC_ID") = _rows(0).Item("AL_AC_ID")
                        Result.Rows.Add(_row)
                    Next
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GenerateItemwiseVATTable]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _row = Nothing
            _rows = Nothing
            _tbl.Dispose()
            _rowaddless.Dispose()
        End Try
        Return Result
    End Function


    ''' <summary>
    ''' Save Tax Related Data to BillMaster Table. 
    ''' </summary>
    ''' <param name="BillID">Bill TransactionID.</param>
    ''' <param name="ColumnName">ALDescription saved as ColumnName.</param>
    ''' <param name="ColumnValue">Value of the ColumnName.</param>
    ''' <param name="mysqlconn">MySql Connection.</param>
    ''' <returns>Returns boolean value for success or failure.</returns>
    Public Function SaveTaxColumnInBillMaster(BillID As Integer, ColumnName As String, ColumnValue As Double, mysqlconn As MySqlConnection) As Boolean
        Dim _result As Boolean = False
        Dim _sql As String = ""
        Dim _tbl As New DataTable

        Try
            ' The description is used as a billmaster column name in the connection's current
            ' database. If that column is missing, it is first added as double(15,3) defaulting to
            ' 0 and then set for the bill.
            _sql = "select * from information_schema.columns where (table_schema='" & EscapeSql(mysqlconn.Database) &
                   "') and (table_name='billmaster') and (column_name='" & EscapeSql(ColumnName) & "');"
            _tbl = GetData(_sql, mysqlconn)
            If _tbl.Rows.Count > 0 Then
                _sql = "update `billmaster` set `" & EscapeSqlName(ColumnName) & "`=" & ColumnValue & " where (trnasid=" & BillID & "); commit;"
                _result = ExecuteQuery(_sql, mysqlconn)
            Else
                _sql = "alter table `billmaster` add `" & EscapeSqlName(ColumnName) & "` double(15,3) default '0'; commit;"
                ' When the ALTER fails, the update is skipped and the result stays False;
                ' ExecuteQuery has already shown its own message.
                If ExecuteQuery(_sql, mysqlconn) Then
                    _sql = "update `billmaster` set `" & EscapeSqlName(ColumnName) & "`=" & ColumnValue & " where (trnasid=" & BillID & "); commit;"
                    _result = ExecuteQuery(_sql, mysqlconn)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[DataSaver : SaveTaxColumnInBillMaster]" & vbCrLf &
                      ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            _tbl.Dispose()
        End Try
        Return _result
    End Function


    ''' <summary>
    ''' Check if Specified user existed on MySQL Server.
    ''' </summary>
    ''' <param name="userName">Simple String value of Username.</param>
    ''' <param name="mySqlConn">MySql Connection.</param>
    ''' <returns>Returns boolean value for success or failure.</returns>
    Public Function IsUserExist(userName As String, mySqlConn As MySqlConnection) As Boolean
        Dim _result As Boolean = False
        Dim _sql As String = ""

        Try
            ' Looks in defaultsas.usermster, a different table from the common.usermst that
            ' SaveUserMaster writes.
            _sql = "select * from defaultsas.usermster where (ulogname='" & EscapeSql(userName) & "');"
            _result = GetData(_sql, mySqlConn).Rows.Count > 0
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - IsUserExist]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return _result
    End Function


    ''' <summary>
    ''' Validate the SASS User credentials.
    ''' </summary>
    ''' <param name="userName">Simple String value of Username.</param>
    ''' <param name="password">Simple String value of Password.</param>
    ''' <param name="mySqlConn">MySql Connection.</param>
    ''' <returns>Returns boolean value for success or failure.</returns>
    Public Function ValidateUser(userName As String, password As String, mySqlConn As MySqlConnection, Optional ByRef UserID As Integer = 0) As Boolean
        Dim _result As Boolean = False
        Dim _sql As String = ""
        Dim _pwd As String = ""

        Try
            ' The typed password is encrypted and then compared with ulogpass as text. On success
            ' the id comes from a second query through GetUserID; on failure UserID keeps the
            ' value passed in.
            _pwd = _CORE.EncryptString(password)
            _sql = "select * from defaultsas.usermster where (ulogname='" & EscapeSql(userName) & "') and (ulogpass='" & EscapeSql(_pwd) & "');"
            _result = GetData(_sql, mySqlConn).Rows.Count > 0
            If _result = True Then UserID = GetUserID(userName, mySqlConn)
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - ValidateUser]" & vbCrLf &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return _result
    End Function


    ''' <summary>
    ''' Get Specified user id.
    ''' </summary>
    ''' <param name="userName">Simple String value of Username.</param>
    ''' <param name="mySqlConn">MySql Connection.</param>
    ''' <returns>Returns the ID of the user.</returns>
    Public Function GetUserID(userName As String, mySqlConn As MySqlConnection) As Integer
        Dim _id As Integer = 0
        Dim _tbl As New DataTable
        Dim _sql As String = ""

        Try
            _sql = "select uid from defaultsas.usermster where (ulogname='" & EscapeSql(userName) & "');"
            _tbl = GetData(_sql, mySqlConn)
            For Each _row As DataRow In _tbl.Rows
                ' If several rows share the login, the loop keeps the last uid; no match leaves 0.
                _id = _row("uid")
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - ValidateUser]" & vbCrLf &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _tbl.Dispose()
        End Try

        Return _id
    End Function


    ''' <summary>
    ''' Get Specified data of the user.
    ''' </summary>
    ''' <param name="UserID">ID of the user.</param>
    ''' <param name="mySqlConn">MySql Connection.</param>
    ''' <returns>Returns DataTable with the data of the user.</returns>
    Public Function GetUserData(UserID As Integer, mySqlConn As MySqlConnection) As DataTable
        Dim _result As New DataTable
        Dim _sql As String = ""

        Try
            ' All columns for one user id; an unknown id or a failed query gives an empty table.
            _sql = "select * from defaultsas.usermster where (uid=" & UserID & ");"
            _result = GetData(_sql, mySqlConn)
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GetUserData]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return _result
    End Function


    ''' <summary>
    ''' Set user Logged In.
    ''' </summary>
    ''' <param name="userid">ID of the user.</param>
    ''' <param name="mySqlConn">MySql Connection.</param>
    Public Sub SetUserSigned(userid As Integer, mySqlConn As MySqlConnection)
        Dim _sql As String = ""

        Try
            ' Marks the user as logged in from this computer and stores the time as short date, a
            ' colon, then short time, both in the current culture's format. Whether the update
            ' worked is not reported to the caller.
            _sql = "update defaultsas.usermster set uloggedin='1',upcname='" & My.Computer.Name & "',uloggedtime='" & Now.ToShortDateString & ":" &
                   Now.ToShortTimeString & "' where (uid=" & userid & "); commit;"
            ExecuteQuery(_sql, mySqlConn)
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - SetUserSigned]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Set user Logged Out.
    ''' </summary>
    ''' <param name="userid">ID of the user.</param>
    ''' <param name="mySqlConn">MySql Connection.</param>
    Public Sub ReleaseUserSigned(userid As Integer, mySqlConn As MySqlConnection)
        Dim _sql As String = ""

        Try
            ' Logging out blanks the computer and time with single spaces rather than empty
            ' strings.
            _sql = "update defaultsas.usermster set uloggedin='0',upcname=' ',uloggedtime=' ' where (uid=" & userid & "); commit;"
            ExecuteQuery(_sql, mySqlConn)
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - ReleaseUserSigned]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Check if Specified window already exist and activate it if found.
    ''' </summary>
    ''' <param name="ChildFormName">Simple Name of the Child window. 
    ''' This name as property will be matched with each window from CHILD form collection.</param>
    ''' <returns>Returns boolean value for success or failure.</returns>
    Public Function IsFormOpened(ChildFormName As String) As Boolean
        Dim _result As Boolean = False

        Try
            For Each _frm As Form In Application.OpenForms
                ' Names are compared case-insensitively. Only the first match is activated, and
                ' True means a form with that name was found and brought forward.
                If _frm.Name.ToUpper = ChildFormName.ToUpper Then
                    _frm.Activate()
                    _result = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - IsFormOpened]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return _result
    End Function


    ''' <summary>
    ''' Check if Specified window already exist and turn Enable or Disable.
    ''' </summary>
    ''' <param name="ChildFormName">Simple Name of the Child window. This name as property will be matched
    ''' with each window from CHILD form collection.</param>
    ''' <param name="Enable">Boolean value to enable or disable.</param>
    Public Sub EnableOpenedForm(ChildFormName As String, Enable As Boolean)
        Dim _result As Boolean = False

        Try
            For Each _frm As Form In Application.OpenForms
                ' Only the first form with the name is enabled or disabled; a missing name changes
                ' nothing.
                If _frm.Name.ToUpper = ChildFormName.ToUpper Then
                    _frm.Enabled = Enable
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - EnableOpenedForm]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Check if Specified window already exist and close it.
    ''' </summary>
    ''' <param name="ChildFormName">Simple Name of the Child window. This name as property will be matched
    ''' with each window from CHILD form collection.</param>
    Public Sub CloseOpenedForm(ChildFormName As String)
        Dim _result As Boolean = False

        Try
            For Each _frm As Form In Application.OpenForms
                If _frm.Name.ToUpper = ChildFormName.ToUpper Then
                    _frm.Close()
                    ' Leaving right after Close keeps the loop from continuing over OpenForms,
                    ' which closing a form can change.
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - CloseOpenedForm]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Check if any Company Exists.
    ''' </summary>
    ''' <param name="mySqlConn">MySql Connection.</param>
    Public Function IsAnyCompanyExist(mySqlConn As MySqlConnection) As Boolean
        Dim _result As Boolean = False
        Dim _sql As String = ""

        Try
            _sql = "select * from defaultsas.existedcompanyinfo;"
            ' Any row in the shared company list counts; a failed query also gives False.
            _result = GetData(_sql, mySqlConn).Rows.Count > 0
        Catch ex As Exception
            _result = False
            XtraMessageBox.Show("[SASPOS - IsAnyCompanyExist]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _result
    End Function


    ''' <summary>
    ''' Check if Company Exists.
    ''' </summary>
    ''' <param name="CompanyID">ID of the Company.</param>
    ''' <param name="mySqlConn">MySql Connection.</param>
    Public Function IsCompanyExist(CompanyID As Integer, mySqlConn As MySqlConnection) As Boolean
        Dim _result As Boolean = False
        Dim _sql As String = ""

        Try
            ' Checks companymaster in the connection's current database, unlike the shared
            ' defaultsas company list above.
            _sql = "select * from companymaster where (TrnasID=" & CompanyID & ");"
            _result = GetData(_sql, mySqlConn).Rows.Count > 0
        Catch ex As Exception
            _result = False
            XtraMessageBox.Show("[SASPOS - IsCompanyExist]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _result
    End Function

#End Region

#Region "Appearance"

    ''' <summary>
    ''' Set Appearance for WINFORM.
    ''' </summary>
    ''' <param name="frm">WinForm object.</param>
    Public Sub SetAppearance(frm As Form, Lng As Language)
        Try
            With frm
                For Each _ctrl As Control In .Controls
                    If TypeOf (_ctrl) Is SimpleButton Then

                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - SetAppearance]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub SetGridApperance(GridControl As C1FlexGrid, SelectionMode As SelectionModeEnum, AllowEditing As Boolean)

        Try
            With GridControl
                ' Adding, deleting, dragging, filtering, freezing, merging and sorting are
                ' switched off, leaving column resizing as the only layout change users can make;
                ' editing and selection follow the arguments.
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

                '-----Fixed Style
                .Styles.Fixed.BackColor = System.Drawing.Color.DodgerBlue
                .Styles.Fixed.ForeColor = System.Drawing.Color.White
                .Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
                .Styles.Fixed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
                .Styles.Fixed.Border.Direction = BorderDirEnum.Both
                .Styles.Fixed.Border.Color = System.Drawing.Color.LightGray

                '-----Normal Style
                .Styles.Normal.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
                .Styles.Normal.Border.Direction = BorderDirEnum.Both
                .Styles.Normal.Border.Color = System.Drawing.Color.LightGray
                .Styles.Highlight.BackColor = System.Drawing.Color.DodgerBlue
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - SetGridApperance]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Calculate column width of C1FlexGrid to fill the grid.
    ''' </summary>
    ''' <param name="GridControl">C1Flexgrid.</param>
    ''' <param name="SetColumnIndex">Index of column which needed to be filled.</param>
    Public Sub SetGridColumnWidth(GridControl As C1FlexGrid, SetColumnIndex As Integer)
        Dim _othersTotalWidth As Integer = 0

        Try
            With GridControl
                ' Only visible columns other than the target are summed. Example: a grid 600 wide
                ' with other visible columns of 250 and 150 sets the target to 600 minus 400 minus
                ' 20, which is 180.
                For a As Integer = 0 To .Cols.Count - 1
                    If .Cols(a).Visible = True Then
                        If Not a = SetColumnIndex Then _othersTotalWidth = _othersTotalWidth + .Cols(a).Width
                    End If
                Next
                .Cols(SetColumnIndex).Width = .Width - _othersTotalWidth - 20  '--For Vertical ScrollBar Place
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - SetGridColumnWidth]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _othersTotalWidth = 0
        End Try
    End Sub

    Public ReadOnly Property SetGridReadOnlyBackColour As System.Drawing.Color
        Get
            ' These properties only return fixed colours for callers to apply to read-only cells;
            ' they change nothing themselves.
            Return System.Drawing.Color.WhiteSmoke
        End Get
    End Property

    Public ReadOnly Property SetGridReadOnlyForeColour As System.Drawing.Color
        Get
            Return System.Drawing.Color.Black
        End Get
    End Property

    ''' <summary>
    ''' Set labels Caption of the Opening Form.
    ''' </summary>
    Public Sub SetApplicationInfo(LBLCOMPANY As LabelControl, LBLPRODUCT As LabelControl, LBLVERSION As LabelControl, LBLLICENSETO As LabelControl,
                                  LBLLICENSETYPE As LabelControl, LBLDBVERSION As LabelControl, LBLHOST As LabelControl, MYSQLCONN As MySqlConnection,
                                  Optional LICX_BALANCE_DAYS As Integer = -1, Optional LICX_STATUS_MSG As String = "")
        Dim _sql As String = ""
        Dim _tbl As New DataTable
        Dim _tblconn As MySqlConnection = Nothing

        Try
            LBLCOMPANY.Text = My.Application.Info.CompanyName
            LBLPRODUCT.Text = My.Application.Info.ProductName
            LBLVERSION.Text = My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString

            '*****Fetch Data as System Parameters
            _sql = "select * from defaultsas.sysparam;"
            ' With no connection passed, a temporary one is built from Server.xml and closed in
            ' Finally. If it cannot open or query, the host, licensee and database-version labels
            ' are blanked and no message is shown.
            If IsNothing(MYSQLCONN) Then
                _tblconn = New MySqlConnection(GetConnectionString())
                Try
                    _tblconn.Open()
                    _tbl = GetData(_sql, _tblconn)
                    ' Server and Port each reread Server.xml. The label shows the server version,
                    ' two spaces, then host:port.
                    LBLHOST.Text = _tblconn.ServerVersion & "  " & Server & ":" & Port.ToString
                Catch ex As Exception
                    LBLHOST.Text = ""
                    LBLLICENSETO.Text = ""
                    LBLDBVERSION.Text = ""
                End Try
            Else
                _tbl = GetData(_sql, MYSQLCONN)
                LBLHOST.Text = MYSQLCONN.ServerVersion & "  " & Server & ":" & Port.ToString
            End If


            ' System parameters are name and value rows; only SOFT_OWNER and SOFT_DBVER are shown,
            ' upper-cased, and other names are ignored.
            If _tbl.Rows.Count > 0 Then
                For Each _row As DataRow In _tbl.Rows
                    Select Case _row("parname").ToString.ToUpper
                        Case "SOFT_OWNER" : LBLLICENSETO.Text = _row("parvalue").ToString.ToUpper
                        Case "SOFT_DBVER" : LBLDBVERSION.Text = _row("parvalue").ToString.ToUpper
                    End Select
                Next
            End If

            LBLLICENSETYPE.ForeColor = Color.Red
            ' The checks run in this order and the first phrase found wins, so a message
            ' containing both DEVELOPER and PIRATED shows Development Mode. The four special
            ' states stay red, anything else, including an empty message, shows ERP in black, and
            ' the days text uses -1 when the caller passes no count.
            If LICX_STATUS_MSG.ToUpper.Contains("DEVELOPER") = True Then
                LBLLICENSETYPE.Text = "Development Mode"
            ElseIf LICX_STATUS_MSG.ToUpper.Contains("PIRATED") = True Then
                LBLLICENSETYPE.Text = "Pirated Version"
            ElseIf LICX_STATUS_MSG.ToUpper.Contains("LICENSE REMAINING") = True Then
                LBLLICENSETYPE.Text = LICX_BALANCE_DAYS & " day(s) Remaining"
            ElseIf LICX_STATUS_MSG.ToUpper.Contains("NEW ACTIVATION") = True Then
                LBLLICENSETYPE.Text = "Activation Pending"
            Else
                LBLLICENSETYPE.ForeColor = Color.Black
                LBLLICENSETYPE.Text = "ERP"
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - SetApplicationInfo]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _tbl.Dispose()
            If IsNothing(_tblconn) = False Then
                If _tblconn.State <> ConnectionState.Closed Then _tblconn.Close()
            End If
        End Try
    End Sub


#End Region

#Region "Voucher And Code Generation"

    ''' <summary>
    ''' Generates sequence number for new product. 
    ''' </summary>
    ''' <param name="ProductName">Product Name.</param>
    ''' <param name="mySqlConn">Queried MySQL Connection.</param>
    ''' <returns>Returns String product code found by increment.</returns>
    Public Function GenerateProductCode(ProductName As String, mySqlConn As MySqlConnection) As String
        Dim _result As String = ""
        Dim _sql As String = ""
        Dim _tbl As New DataTable
        ' The prefix is the first two characters, upper-cased and trimmed; a one-character name
        ' gives a one-letter prefix.
        Dim FirstSig As String = Mid(ProductName, 1, 2).ToUpper.Trim
        Dim _number As Integer = 0

        Try
            ' The number is one more than the largest cdnum among items whose itcode starts with
            ' the prefix. Example: milk powder with a top MI cdnum of 7 gives MI008; numbers pad
            ' to at least three digits, so 1000 gives MI1000, and a failed lookup gives MI000.
            _number = GetMaxNo("itemmaster", "cdnum", mySqlConn, "itcode like '" & EscapeSql(FirstSig) & "%'")
            _result = FirstSig & _number.ToString("000")
        Catch ex As Exception
            _result = ""
            XtraMessageBox.Show("[SASPOS - GenerateProductCode]" & vbCrLf &
                                  ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _tbl.Dispose()
        End Try
        Return _result
    End Function


    ''' <summary>
    ''' Generates sequence number for Voucher or Invoice No (Bill Tables and Recent Findup Tables). 
    ''' </summary>
    ''' <param name="Parant">Parant form which is called this Function.</param>
    ''' <param name="VoucherTextEdit">Queried DevExpress.XtraEditors.TextEdit.</param>
    ''' <param name="InvoiceTextEdit">Queried DevExpress.XtraEditors.TextEdit.</param>
    ''' <param name="CompanyID">ID of Company.</param>
    ''' <param name="MenuType">Type of Menu.</param>
    ''' <param name="mySqlConn">MySql Connection.</param>
    ''' <param name="IsThisPurchase">If the cancel option of Menu was purchase or added less. For Purchase type
    ''' Voucher or Bill not generated but assigned manually in TextBox.</param>
    ''' <param name="ParantMenu">Parant Menu to filter recent document.</param>
    Public Sub GenerateVoucherInvoiceNumber(Parant As Form, VoucherTextEdit As TextEdit, InvoiceTextEdit As TextEdit, CompanyID As Integer, MenuType As Integer,
                                            mySqlConn As MySqlConnection, Optional IsThisPurchase As Boolean = False, Optional ParantMenu As String = "")
        Dim _sql As String = ""
        Dim _number As Long = 0
        Dim sInitial As String = ""
        Dim _invno As String = ""
        Dim _getbill As String = ""
        Dim _tblrec As New DataTable
        ' Runs before the Try; GetConnectedMenuTypes handles its own errors and falls back to the
        ' single menu type.
        Dim _sMenuType As String = GetConnectedMenuTypes(MenuType, mySqlConn)

        Try
            '=====Voucher Number
            _number = GetMaxNo("billmaster", "VoucherNo", mySqlConn, "CoID=" & CompanyID & " and MenuType in (" & _sMenuType & ")")
            VoucherTextEdit.Text = _number
            VoucherTextEdit.Tag = 0   '-----Reset Tag Property

            If IsThisPurchase = False Then
                '=====Get the Last Sequence Number from MAX(BillNo) 
                sInitial = GetMaxNo("billmaster", "billno", mySqlConn, "CoID=" & CompanyID & " and MenuType in (" & _sMenuType & ")")
                ' The invoice prefix is taken from the previous voucher's Bill by keeping every
                ' non-digit character. INV42 gives INV, so with a top billno of 42 the new invoice
                ' reads INV43; a first voucher or an all-numeric bill gives no prefix, and inner
                ' digits are dropped too, so A1B7 gives AB.
                If _number > 1 Then
                    _sql = "select Bill from billmaster where (CoID=" & CompanyID & ") and (MenuType in (" & _sMenuType & ")) and (VoucherNo=" & _number - 1 & ");"
                    _tblrec = GetData(_sql, mySqlConn)
                    If _tblrec.Rows.Count > 0 Then
                        _getbill = _tblrec.Rows(0).Item("Bill")
                        If Not IsNumeric(_getbill) Then
                            For I As Integer = 1 To _getbill.Length
                                If Not IsNumeric(Mid(_getbill, I, 1)) Then
                                    _invno = _invno & Mid(_getbill, I, 1)
                                End If
                            Next
                        End If
                    End If
                End If
                InvoiceTextEdit.Text = _invno & sInitial
                ' The Tag keeps the bare number without the prefix, for example 43 for INV43.
                InvoiceTextEdit.Tag = sInitial   '-----This Sequence value is for File Init 
            Else
                '-----For Purchase type InvoiceTextEdit manually updating and the current value is saving on Tag Property
                InvoiceTextEdit.Tag = InvoiceTextEdit.Text
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GenerateVoucherInvoiceNumber]" & vbCrLf &
                                  ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _tblrec.Dispose()
        End Try
    End Sub


    Private Function GetConnectedMenuTypes(MenuType As Integer, mysqlConn As MySqlConnection) As String
        ' Returns a comma-separated list for an SQL IN clause. Example: menu type 5 with mtype 2,
        ' where types 5 and 7 both have mtype 2, returns 5,7; a missing row, an mtype of 0 or a
        ' failed query returns just 5.
        Dim _result As String = MenuType.ToString
        Dim _sql As String = ""
        Dim _tbl As New DataTable
        Dim _values As String = ""
        Dim _mtype As Integer = 0

        Try
            _sql = "select menumaster.mtype from menumaster where (menumaster.MenuType=" & MenuType & ");"
            _tbl = GetData(_sql, mysqlConn)
            If _tbl.Rows.Count > 0 Then
                If Val(_tbl.Rows(0).Item("mtype")) > 0 Then _mtype = Val(_tbl.Rows(0).Item("mtype"))
            End If
            _tbl.Reset()
            If _mtype > 0 Then
                _sql = "select menumaster.MenuType as mnutypes from menumaster where (menumaster.mtype=" & _mtype & ");"
                _tbl = GetData(_sql, mysqlConn)
                For Each row As DataRow In _tbl.Rows
                    _values = _values & row("mnutypes").ToString & ","
                Next
                _values = _values.Trim
                If _values.Trim.Length > 0 Then
                    ' Drops the trailing comma left by the loop.
                    _result = Mid(_values, 1, _values.Length - 1)
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GetConnectedMenuTypes]" & vbCrLf &
                     ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(_tbl) = False Then _tbl.Dispose()
        End Try

        Return _result
    End Function


    ''' <summary>
    ''' Increment and Decrement C1FlexGrid Row Selector Set by Index
    ''' </summary>
    ''' <param name="GridControl">C1Flexgrid.</param>
    ''' <param name="e">KeyEventArgs.</param>
    ''' <param name="IDColumnIndex">ID Column Index.</param>
    Public Function PointGridControlRow(GridControl As C1FlexGrid, e As KeyEventArgs, k As Keys, IDColumnIndex As Integer, EditMode As Boolean) As Integer
        ' Returns 0 when the key only moved the selection or did nothing, the row's id when Enter
        ' picks a row with a nonzero id outside edit mode, and -1 when Enter should fall through:
        ' in edit mode, on a row whose id is 0, or when the grid holds only row 0.
        Dim _ID As Integer = 0

        Try
            If GridControl.Rows.Count > 1 Then
                ' Any Ctrl, Shift or Alt modifier disables all handling. The key tested is k,
                ' passed separately from e, and Up stops at row 1 while Down stops at the last
                ' row, so the selection never reaches row 0.
                If e.Control = False And e.Shift = False And e.Alt = False Then
                    If k = Keys.Up Then
                        If GridControl.Row > 1 Then GridControl.Row -= 1
                    End If
                    If k = Keys.Down Then
                        If GridControl.Row < GridControl.Rows.Count - 1 Then GridControl.Row += 1
                    End If
                    If k = Keys.Enter Then
                        If EditMode = False Then
                            _ID = Val(GridControl.GetDataDisplay(GridControl.Row, IDColumnIndex))
                            ' An id of 0 leaves e.Handled unset, so Enter also reaches the grid,
                            ' while a real id or edit mode consumes the key.
                            If _ID = 0 Then
                                _ID = -1
                            Else
                                e.Handled = True
                            End If
                        Else
                            _ID = -1
                            e.Handled = True
                        End If
                    End If
                End If
            Else
                If k = Keys.Enter Then _ID = -1
            End If
        Catch ex As Exception
            _ID = 0
            XtraMessageBox.Show("[SASPOS - PointGridControlRow]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _ID
    End Function

#End Region


    Public Function GetMenuData(MENUTYPES As MENUTYPE, mySQLConn As MySqlConnection) As DataTable
        Dim _result As New DataTable
        Dim _sql As String = ""

        Try
            Select Case MENUTYPES
                ' Rows with MenuType 0 are left out, and the rest keep the order of TrnasID.
                Case MENUTYPE.TRANSACTIONS : _sql = "select * from menumaster where (menu_for='T') and (MenuType>0) order by TrnasID;"
                Case MENUTYPE.INVENTORIES : _sql = "select * from menumaster where (menu_for='I') and (MenuType>0) order by TrnasID;"
            End Select
            _result = GetData(_sql, mySQLConn)
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GetMenuData]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _result
    End Function

#Region "Print Configure"
    Public Function GetDefaultPrintLayout(MENUTYPE As Integer, COMPANYID As Integer, mysqlconn As MySqlConnection) As String
        Dim _result As String = ""
        Dim _sql As String = ""
        Dim _tbl As New DataTable

        Try
            ' One default layout name per menu type and company; an empty string means none is set
            ' or the query failed.
            _sql = "select prn_name from defaultsas.prn_default where (menutype=" & MENUTYPE & ") and (coid=" & COMPANYID & ");"
            _tbl = GetData(_sql, mysqlconn)
            If _tbl.Rows.Count > 0 Then _result = _tbl.Rows(0).Item("prn_name")
        Catch ex As Exception
            _result = ""
            XtraMessageBox.Show("[SASPOS - GetDefaultPrintLayout]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _tbl.Dispose()
        End Try
        Return _result
    End Function
#End Region


    Public Function GetRateLevelFromMaster(acid As Integer, mysqlConn As MySqlConnection) As Integer
        Dim _result As Integer = 0
        Dim _sql As String = ""
        Dim _tbl As New DataTable

        Try
            _sql = "select LEVELS from accountmaster where (TrnasID=" & acid & ");"
            _tbl = GetData(_sql, mysqlConn)
            If _tbl.Rows.Count > 0 Then
                ' Val turns a NULL or non-numeric LEVELS into 0, the same value returned for an
                ' unknown account.
                _result = Val(_tbl.Rows(0).Item("LEVELS"))
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - GetRateLevelFromMaster]" & vbCrLf &
                                ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _tbl.Dispose()
        End Try
        Return _result
    End Function

#Region "Delete Posible Entries"

    Public Function DeleteLedgerEntries(VOUCHER As Integer, COMPANYID As Integer, MENUTYPE As Integer, mysqlconn As MySqlConnection,
                                        Optional ALCODE As Integer = 0) As Boolean
        Dim _sql As String = ""
        Dim _result As Boolean = False

        Try
            ' ALCODE 0 removes every ledger line of the voucher for that company and menu type;
            ' any other value removes only the lines of that add-less code.
            If ALCODE <> 0 Then
                _sql = "delete from garretra where (VoucherNo=" & VOUCHER & ") and (CompanyID=" & COMPANYID & ") and (MenuType=" & MENUTYPE & ") and (ALCode=" & ALCODE & "); commit;"
            Else
                _sql = "delete from garretra where (VoucherNo=" & VOUCHER & ") and (CompanyID=" & COMPANYID & ") and (MenuType=" & MENUTYPE & "); commit;"
            End If
            _result = ExecuteQuery(_sql, mysqlconn)
        Catch ex As Exception
            _result = False
            XtraMessageBox.Show("[SASPOS - DeleteLedgerEntries]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _result
    End Function

    Public Function DeleteBillAddLessTransactions(BILLID As Integer, mysqlconn As MySqlConnection) As Boolean
        Dim _sql As String = ""
        Dim _result As Boolean = False

        Try
            ' Removes every add-less line of the bill; True even when there were none.
            _sql = "delete from bill_add_less_trans where (billtransid=" & BILLID & "); commit;"
            _result = ExecuteQuery(_sql, mysqlconn)
        Catch ex As Exception
            _result = False
            XtraMessageBox.Show("[SASPOS - DeleteBillAddLessTransactions]" & vbCrLf &
                                 ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _result
    End Function

#End Region

    Public Sub GetVATDataOfProduct(itemID As Integer, dRow As DataRow, mySqlConn As MySqlConnection)
        Dim _tbl As New DataTable
        Dim _sql As String = ""

        Try
            ' dRow must already have AL_DESC, VATPERCENTAGE, KIND, CAL_BILL_AMT, POST, AL_ID,
            ' AL_AC_ID and RATEINCVAT columns. They are reset to neutral values first, so a
            ' product without an enabled add-less entry ends with these; apart from RATEINCVAT
            ' they match the grid fields GenerateItemwiseVATTable reads.
            dRow.Item("AL_DESC") = " "
            dRow.Item("VATPERCENTAGE") = 0
            dRow.Item("KIND") = " "
            dRow.Item("CAL_BILL_AMT") = "0"
            dRow.Item("POST") = "0"
            dRow.Item("AL_ID") = 0
            dRow.Item("AL_AC_ID") = 0
            dRow.Item("RATEINCVAT") = "0"

            _sql = "select addless_master.ALDescptn AS AL_DESC," &
                   "addless_master.RateAmount as VATPERCENTAGE," &
                   "addless_master.ALBehavior AS KIND," &
                   "addless_master.ALCalWithBillAmt AS CAL_BILL_AMT," &
                   "addless_master.ALAcPosting AS POST," &
                   "addless_master.TrnasID AS AL_ID," &
                   "addless_master.AcTrnasID AS AL_AC_ID," &
                   "itemmaster.RATEINCOFVAT AS RATEINCVAT," &
                   "itemmaster.ENABLE_VAT AS ENBL " &
                   "from itemmaster inner join addless_master on (addless_master.TrnasID=itemmaster.ADDLESS_ID) where (itemmaster.trnasid=" & itemID & ");"
            ' The inner join returns no row when ADDLESS_ID matches no addless_master TrnasID, and
            ' products saved as NO TAX carry ENABLE_VAT 0, so in both cases the defaults above
            ' remain.
            _tbl = GetData(_sql, mySqlConn)
            For Each row As DataRow In _tbl.Rows
                If Val(row.Item("ENBL")) = 1 Then
                    dRow.Item("AL_DESC") = row.Item("AL_DESC")
                    dRow.Item("VATPERCENTAGE") = row.Item("VATPERCENTAGE")
                    dRow.Item("KIND") = row.Item("KIND")
                    dRow.Item("CAL_BILL_AMT") = row.Item("CAL_BILL_AMT")
                    dRow.Item("POST") = row.Item("POST")
                    dRow.Item("AL_ID") = row.Item("AL_ID")
                    dRow.Item("AL_AC_ID") = row.Item("AL_AC_ID")
                    dRow.Item("RATEINCVAT") = row.Item("RATEINCVAT")
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[GetVATDataOfProduct]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            _tbl.Dispose()
        End Try

    End Sub


    Public Function LoadInvoiceMaster(VHNO As Integer, COMPANYID As Integer, MENUTYPE As Integer, mysqlconn As MySqlConnection,
                                  Optional BILNO As String = "", Optional MSTID As Integer = 0) As DataTable
        Dim _result As New DataTable
        Dim _sql As String = ""

        Try
            ' A nonzero MSTID selects by primary id. Otherwise a blank BILNO selects by voucher
            ' number and any other BILNO by invoice text, within the company and menu type.
            If MSTID = 0 Then
                If BILNO.Trim.Length = 0 Then
                    ' The book and party columns show the linked accounts as name followed by the
                    ' code in brackets, for example Cash [C01], or a single space when no account
                    ' matches.
                    _sql = "select ifnull(concat(b.acname,' [',b.accode,']'),space(1)) as book," &
                           "ifnull(concat(p.acname,' [',p.accode,']'),space(1)) as party," &
                           "billmaster.* from billmaster left join accountmaster b on (b.trnasid=billmaster.mnuactransid)" &
                           " left join accountmaster p on (p.trnasid=billmaster.actrnasid)" &
                           " where (billmaster.voucherno=" & VHNO & ") and (billmaster.coid=" & COMPANYID & ") and (billmaster.menutype=" & MENUTYPE & ");"
                Else
                    _sql = "select ifnull(concat(b.acname,' [',b.accode,']'),space(1)) as book," &
                           "ifnull(concat(p.acname,' [',p.accode,']'),space(1)) as party," &
                           "billmaster.* from billmaster left join accountmaster b on (b.trnasid=billmaster.mnuactransid)" &
                           " left join accountmaster p on (p.trnasid=billmaster.actrnasid)" &
                           " where (billmaster.Bill='" & EscapeSql(BILNO) & "') and (billmaster.coid=" & COMPANYID & ") and (billmaster.menutype=" & MENUTYPE & ");"
                End If
            Else
                _sql = "select ifnull(concat(b.acname,' [',b.accode,']'),space(1)) as book," &
                       "ifnull(concat(p.acname,' [',p.accode,']'),space(1)) as party," &
                       "billmaster.* from billmaster left join accountmaster b on (b.trnasid=billmaster.mnuactransid)" &
                       " left join accountmaster p on (p.trnasid=billmaster.actrnasid)" &
                       " where (billmaster.TrnasID=" & MSTID & ");"
            End If
            _result = GetData(_sql, mysqlconn)
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - LoadInvoiceMaster]" & vbCrLf &
                                  ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _result
    End Function

    Public Function LoadInvoiceTransactions(BILLID As Integer, mysqlconn As MySqlConnection,
                                            Optional ByVal READINGTABLE As String = "btrans") As DataTable
        Dim _result As New DataTable
        ' Defaults to btrans. Any other table given here is backtick-quoted and must have
        ' billtransid and trnasid columns.
        Dim _sql As String = "select * from `" & EscapeSqlName(READINGTABLE) & "` where (billtransid=" & BILLID & ") order by trnasid;"

        Try
            _result = GetData(_sql, mysqlconn)
        Catch ex As Exception
            XtraMessageBox.Show("[SASPOS - LoadInvoiceTransactions]" & vbCrLf &
                                  ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return _result
    End Function

    Public Function DeleteVoucher(TBLE As Enumerations.SYNC_TBLE, VHNO As Integer, COID As Integer, MENUTYPE As Integer,
                                  TRNASID As Integer, mysqlConn As MySqlConnection) As Boolean
        Dim _result As Boolean = False
        Dim _sql As String = ""
        Dim saver As New DataSaver

        Try
            ' Nothing happens unless TRNASID is positive and the user confirms, and the dialog
            ' defaults to No. Only the BILLMASTER kind builds statements, so any other kind leaves
            ' the SQL empty and returns False.
            If TRNASID > 0 Then
                If XtraMessageBox.Show("Are you sure you want to delete this voucher?", My.Application.Info.Title &
                                   " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                   MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    Select Case TBLE
                        Case Enumerations.SYNC_TBLE.BILLMASTER
                            ' The master, add-less, btrans, ctrans and ledger rows of the bill go
                            ' in one batch, each delete followed by its own commit, so if a later
                            ' statement fails the earlier deletes stay done.
                            _sql = "delete from billmaster where (trnasid=" & TRNASID & "); commit;"
                            _sql = _sql & "delete from bill_add_less_trans where (billtransid=" & TRNASID & "); commit;"
                            _sql = _sql & "delete from btrans where (billtransid=" & TRNASID & "); commit;"
                            _sql = _sql & "delete from ctrans where (billtransid=" & TRNASID & "); commit;"
                            _sql = _sql & "delete from garretra where (billid=" & TRNASID & ") and (menutype=" & MENUTYPE & ") and (companyid=" & COID & "); commit;"
                    End Select
                    If _sql.Trim.Length > 0 Then _result = ExecuteQuery(_sql, mysqlConn)
                End If

            End If
        Catch ex As Exception
            _result = False
            XtraMessageBox.Show("[SASPOS - DeleteVoucher]" & vbCrLf &
                                  ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            saver = Nothing
        End Try
        Return _result
    End Function

End Class
