' Gathers the shared plumbing used by the forms. A small Server.xml file beside the executable
' holds host, port and user, and GetConnectionString merges these with a password decrypted in
' code to build MySQL connection strings. Query helpers (ExecuteQuery, GetData and their @p0, @p1
' parameter versions) run text against a caller-owned open MySqlConnection. Like most methods
' here, they report failures in a message box and return a default (False, 0, "" or an empty
' table) instead of throwing. The save methods read a table's column list through GetSchema, let
' GetValueToSave and GetDefaultColumnValue format a value for every column in the same order, and
' send one delete-then-insert batch ending in commit, issuing rollback when ExecuteQuery fails.
' Further groups cover VAT summaries from an invoice grid, login and sign-in flags, open-form
' lookup, grid styling, voucher numbering and stock counts.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports System.Drawing
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Mask

Public Class SASIMS

    ''' <summary>
    ''' Result type of GetApplicationWorkZone: INDIA when the machine's standard time zone name
    ''' contains that word, OTHER for every other zone.
    ''' </summary>
    Public Enum AppWorkZone
        INDIA
        OTHER
    End Enum

    ''' <summary>
    ''' Selects which child of the CPANEL element GetCPanelElementValue and SetCPanelElementValue
    ''' read or change. The member names match the element names written by
    ''' WriteControlPanelSettings, so adding a member also needs a matching Case branch and element.
    ''' </summary>
    Public Enum xmlTag
        HOST
        PORT
        USER
    End Enum
    ''' <summary>
    ''' Picks the menu_for filter in GetMenuData: TRANSACTIONS maps to 'T' and INVENTORIES to 'I'.
    ''' </summary>
    Public Enum MENUTYPE
        TRANSACTIONS
        INVENTORIES
    End Enum
    Public Enum Language
        ENGLISH
        ARABIC
    End Enum
    ''' <summary>
    ''' Used only by ValidateUser, which passes the typed password through its EncryptString before
    ''' comparing it with the stored value.
    ''' </summary>
    Private _CORE As Core
    ''' <summary>
    ''' Full path of Server.xml in the application folder, fixed once in the constructor. Every
    ''' control-panel read and write opens this same file, so the folder must be writable for the
    ''' defaults to be created.
    ''' </summary>
    Private _CPLFile As String
    ''' <summary>
    ''' Used by GenerateItemwiseVATTable to test whether the grid has a VATPERCENTAGE column before
    ''' reading it.
    ''' </summary>
    Private _COMN As comfunc

    ''' <summary>
    ''' Only creates helpers and fixes the file path; nothing is read from disk or the database
    ''' here. InitializeCPanelSettings should therefore run before the first property or
    ''' connection-string call if the file may be missing.
    ''' </summary>
    Public Sub New()
        _COMN = New comfunc
        _CPLFile = My.Application.Info.DirectoryPath & "\Server.xml"
        _CORE = New Core
    End Sub

#Region "CONTROL PANEL RELATED STUFF..."
    ''' <summary>
    ''' Builds the connection string from three separate reads of Server.xml (host, user, port) plus
    ''' the decrypted password, so each call parses the file three times. A blank or whitespace
    ''' databasename selects the defaultsas schema. The builder emits the pairs as key=value
    ''' separated by semicolons, in the order added. Any exception shows a dialog and the method
    ''' returns "".
    ''' </summary>
    Public Function GetConnectionString(Optional databasename As String = "") As String
        Dim sRet As String = ""
        ' DbConnectionStringBuilder quotes values that contain separators such as a semicolon, so
        ' a host or password holding one still yields a parsable string.
        Dim sb As New System.Data.Common.DbConnectionStringBuilder
        Dim sec As New GARRETRA.Core.Security
        Dim XDATA As String = "OLD_ENCRYPTED_PASSWORD_PLACEHOLDER"
        Dim pass As String = ""

        Try
            XDATA = "ENCRYPTED_PASSWORD_PLACEHOLDER"
            ' The password never comes from Server.xml. It is the result of Security.Decrypt on a
            ' string and key held in this method, so a changed server password has to be changed
            ' here, not in the control panel file.
            pass = sec.Decrypt(XDATA, "DECRYPTION_KEY_PLACEHOLDER")
            With sb
                .Add("server", GetCPanelElementValue(xmlTag.HOST))
                .Add("user", GetCPanelElementValue(xmlTag.USER))
                .Add("password", pass)
                .Add("port", GetCPanelElementValue(xmlTag.PORT))
                ' Trim on a Nothing argument would throw and land in the Catch, returning "". The
                ' Optional default of "" avoids that for callers that omit the argument.
                If databasename.Trim.Length = 0 Then
                    .Add("database", "defaultsas")
                Else
                    .Add("database", databasename)
                End If

                ' With pooling off, every Open creates a new physical connection and Close ends
                ' it. The 28800-second (eight-hour) timeout also becomes the command timeout,
                ' because ExecuteQuery and ExecuteParamQuery copy ConnectionTimeout into
                ' CommandTimeout.
                .Add("Pooling", False)
                .Add("connection timeout", 28800)
                sRet = .ConnectionString
            End With
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetConnectionString]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            sec = Nothing
        End Try
        Return sRet
    End Function

    ''' <summary>
    ''' Returns True when Server.xml already exists or was just written with defaults. An existing
    ''' file is never overwritten here, so settings the user has changed survive restarts.
    ''' </summary>
    Public Function InitializeCPanelSettings() As Boolean
        Dim bResult As Boolean = False
        Try
            bResult = IO.File.Exists(_CPLFile)
            If Not bResult Then bResult = WriteControlPanelSettings()
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - InitializeCPanelSettings]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bResult
    End Function
    ''' <summary>
    ''' Writes Server.xml from scratch with default values, replacing whatever was there, and
    ''' returns True only when the whole document was written. It is also the recovery path
    ''' GetCPanelElementValue takes when the file is missing. The result is a standalone XML
    ''' declaration and a CPANEL root holding HOST "Server Here", PORT "3310" and USER "root".
    ''' </summary>
    Public Function WriteControlPanelSettings() As Boolean
        Dim bResult As Boolean = False
        Dim writer As Xml.XmlTextWriter
        Try
            If Not IO.File.Exists(_CPLFile) Then
                IO.File.Create(_CPLFile).Close()
            End If
            writer = New Xml.XmlTextWriter(_CPLFile, System.Text.Encoding.UTF8)
            ' WriteStartDocument(True) marks the declaration standalone="yes". Indented formatting
            ' with two spaces per level keeps the file readable for hand editing.
            writer.WriteStartDocument(True)
            writer.Formatting = Xml.Formatting.Indented
            writer.Indentation = 2

            ' These element names are what GetCPanelElementValue and SetCPanelElementValue look up
            ' by name, so renaming one here breaks reading unless the Item lookups change too.
            writer.WriteStartElement("CPANEL")
            CreateNode("HOST", "Server Here", writer)
            CreateNode("PORT", "3310", writer)
            CreateNode("USER", "root", writer)
            writer.WriteEndElement()
            writer.WriteEndDocument()
            writer.Close()
            bResult = True
        Catch ex As Exception
            bResult = False
            Dim sMessage As String = "[SASIMS - WriteControlPanelSettings]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            writer = Nothing
        End Try
        Return bResult
    End Function
    ''' <summary>
    ''' Emits &lt;pNode&gt;pValue&lt;/pNode&gt;. WriteString escapes characters such as &amp; and
    ''' &lt;, so any text can be stored as a value.
    ''' </summary>
    Private Sub CreateNode(ByVal pNode As String, ByVal pValue As String, ByVal writer As Xml.XmlTextWriter)
        writer.WriteStartElement(pNode)
        writer.WriteString(pValue)
        writer.WriteEndElement()
    End Sub
    ''' <summary>
    ''' Each read reopens and parses Server.xml, so cache the value if it is needed in a loop.
    ''' </summary>
    Public ReadOnly Property Server() As String
        Get
            Return GetCPanelElementValue(xmlTag.HOST)
        End Get
    End Property
    ''' <summary>
    ''' GetCPanelElementValue returns an Object holding text, which VB converts to Integer here. A
    ''' missing file yields Nothing and so 0, while non-numeric PORT text throws from this getter,
    ''' because the conversion lies outside that method's Catch.
    ''' </summary>
    Public ReadOnly Property Port() As Integer
        Get
            Return GetCPanelElementValue(xmlTag.PORT)
        End Get
    End Property
    ''' <summary>
    ''' Reads USER from Server.xml on every access, like Server.
    ''' </summary>
    Public ReadOnly Property User() As String
        Get
            Return GetCPanelElementValue(xmlTag.USER)
        End Get
    End Property

    ''' <summary>
    ''' Opens Server.xml read-only, finds every CPANEL element and returns the inner text of the
    ''' requested child; if several CPANEL elements exist, the last one wins. A missing child
    ''' element makes Item return Nothing and the InnerText access throw, which shows a dialog and
    ''' returns Nothing. When the file itself is missing, the open fails and the Catch writes the
    ''' default file, but this call still returns Nothing; only later calls see the defaults.
    ''' </summary>
    Private Function GetCPanelElementValue(ByVal xmlTags As xmlTag) As Object
        Dim Result As Object = Nothing
        Dim CoreFile As New Xml.XmlDataDocument
        Dim xmlnode As Xml.XmlNodeList
        Dim fs As IO.FileStream = Nothing
        Try
            fs = New IO.FileStream(_CPLFile, IO.FileMode.Open, IO.FileAccess.Read)
            CoreFile.Load(fs)
            ' GetElementsByTagName matches at any depth, so a CPANEL element nested anywhere in
            ' the document counts, not only the root.
            xmlnode = CoreFile.GetElementsByTagName("CPANEL")
            For i As Integer = 0 To xmlnode.Count - 1
                Select Case xmlTags
                    Case xmlTag.HOST
                        Result = xmlnode(i).Item("HOST").InnerText
                    Case xmlTag.PORT
                        Result = xmlnode(i).Item("PORT").InnerText
                    Case xmlTag.USER
                        Result = xmlnode(i).Item("USER").InnerText
                End Select
            Next
            ' Closing right after Load releases the file so a following SetCPanelElementValue or
            ' WriteControlPanelSettings can reopen it. The Dispose in Finally covers the path
            ' where an exception skipped this line.
            fs.Close()
        Catch ex As Exception
            If IO.File.Exists(_CPLFile) Then
                Dim sMessage As String = "[SASIMS - GetCPanelElementValue]" & vbCrLf & ex.Message
                XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                WriteControlPanelSettings()
            End If
        Finally
            If Not IsNothing(fs) Then
                fs.Dispose()
            End If
            CoreFile = Nothing
            xmlnode = Nothing

        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Loads Server.xml, sets the chosen child of every CPANEL element to the trimmed value and
    ''' saves the whole document back; for example SetCPanelElementValue(xmlTag.PORT, " 3306 ")
    ''' stores "3306". Unlike the reader, a missing file is not recreated here: the open fails and
    ''' only a dialog is shown, so call InitializeCPanelSettings first.
    ''' </summary>
    Public Sub SetCPanelElementValue(ByVal xmlTags As xmlTag, ByVal oValue As String)
        Dim Result As Object = Nothing
        Dim CoreFile As New Xml.XmlDataDocument
        Dim xmlnode As Xml.XmlNodeList
        Dim fs As IO.FileStream = Nothing
        Try
            fs = New IO.FileStream(_CPLFile, IO.FileMode.Open, IO.FileAccess.Read)
            CoreFile.Load(fs)
            xmlnode = CoreFile.GetElementsByTagName("CPANEL")
            For i As Integer = 0 To xmlnode.Count - 1
                Select Case xmlTags
                    Case xmlTag.HOST
                        xmlnode(i).Item("HOST").InnerText = oValue.Trim
                    Case xmlTag.PORT
                        xmlnode(i).Item("PORT").InnerText = oValue.Trim
                    Case xmlTag.USER
                        xmlnode(i).Item("USER").InnerText = oValue.Trim

                End Select
            Next
            ' The read stream must be closed before Save, because Save opens the same path for
            ' writing and would otherwise collide with the handle still held here.
            fs.Close()
            CoreFile.Save(_CPLFile)
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - SetCPanelElementValue]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(fs) Then
                fs.Dispose()
            End If
            CoreFile = Nothing
            xmlnode = Nothing
        End Try
        Return
    End Sub


#End Region

    ''' <summary>
    ''' Does nothing when the path does not exist, leaving the current picture in place. The file
    ''' bytes are copied into a MemoryStream that is never disposed, because Image.FromStream needs
    ''' its stream to stay open for the life of the image. This lets the FileStream be released in
    ''' Finally without leaving the file locked on disk.
    ''' </summary>
    Public Sub LoadImage(ByVal ImagePath As String, ByVal PicEdit As DevExpress.XtraEditors.PictureEdit)
        Dim mStream As IO.FileStream = Nothing
        Try
            If IO.File.Exists(ImagePath) Then
                mStream = New IO.FileStream(ImagePath, IO.FileMode.Open, IO.FileAccess.Read)
                Dim memStream As New IO.MemoryStream
                mStream.CopyTo(memStream)
                ' CopyTo leaves the memory stream positioned at its end; rewinding to 0 is needed,
                ' or FromStream would see no data.
                memStream.Position = 0
                PicEdit.Image = System.Drawing.Image.FromStream(memStream)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadImage]" & vbCrLf, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(mStream) Then
                mStream.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Based on the local machine's standard time zone name, uppercased before the test. A name
    ''' such as "India Standard Time" gives INDIA, and any zone name without that word gives OTHER.
    ''' </summary>
    Public ReadOnly Property GetApplicationWorkZone() As AppWorkZone
        Get
            Dim sTimeZone As String = TimeZone.CurrentTimeZone.StandardName.ToUpper
            If sTimeZone.Contains("INDIA") Then
                Return AppWorkZone.INDIA
            Else
                Return AppWorkZone.OTHER
            End If
        End Get

    End Property
    ''' <summary>
    ''' Returns one row per column of the table with the aliases colname, datatype, fielddesc,
    ''' coldefault and col_type, ordered by column comment. SaveUserMaster and SaveProductMaster
    ''' walk these rows twice, once for the column list and once for the values. That order
    ''' therefore fixes the column order of every generated INSERT and keeps the two lists aligned.
    ''' An unknown table or schema gives an empty table with no dialog.
    ''' </summary>
    Public Function GetSchema(ByVal Databasename As String, ByVal TableName As String, ByVal mySqlConn As MySqlConnection) As DataTable
        Dim tmpDataTable As New DataTable
        Dim Query As String = "select column_name as colname, data_type as datatype, " & _
                                "column_comment as fielddesc, column_default as coldefault," & _
                                "column_type as col_type " & _
                                "from information_schema.columns " & _
                                "where table_name =@tname " & _
                                "and table_schema = @tschema " & _
                                "and column_name like '%' " & _
                                 "order by column_comment;"
        Try
            Using da As New MySqlDataAdapter(Query, mySqlConn)
                da.SelectCommand.Parameters.AddWithValue("@tname", TableName)
                da.SelectCommand.Parameters.AddWithValue("@tschema", Databasename)
                da.Fill(tmpDataTable)
            End Using
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetSchema]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
        Return tmpDataTable
    End Function

#Region "SUPPORTING FUNCTIONS..."

    ''' <summary>
    ''' Returns the next free number: MAX(fldName)+1 over the chosen rows, 1 when nothing matches,
    ''' and 0 when the query fails, which SaveUserMaster and SaveProductMaster treat as a signal to
    ''' stop. Without a condition, only values above zero are considered; with one, the caller's
    ''' text goes after WHERE as is and replaces that filter. Example: ids 1, 2 and 5 give 6, and an
    ''' empty table gives 1.
    ''' </summary>
    Public Function GetMaxNo(ByVal tableName As String, ByVal fldName As String, ByVal mySqlConn As MySqlConnection, Optional ByVal WhereCondition_WITHOUT_WHERE As String = "") As Long
        Dim retORn As Long = 1
        Dim dr As MySqlDataReader = Nothing
        Dim mSql As String = ""
        Try
            If WhereCondition_WITHOUT_WHERE = "" Then
                mSql = "SELECT MAX(" & fldName & ") AS MAXNUM FROM " & tableName & " where (" & fldName & ">0);"
            Else
                mSql = "SELECT MAX(" & fldName & ") AS MAXNUM FROM " & tableName & " WHERE " & WhereCondition_WITHOUT_WHERE & ";"
            End If

            Using cmd As New MySqlCommand(mSql, mySqlConn)
                dr = cmd.ExecuteReader
                ' MAX over no matching rows still returns one row holding NULL, so the IsDBNull
                ' test is what keeps the starting value of 1 for an empty table.
                If dr.HasRows Then
                    While dr.Read
                        If Not dr.IsDBNull(0) Then
                            retORn = dr("MAXNUM") + 1
                        End If
                    End While
                End If
            End Using
        Catch ex As Exception
            retORn = 0
            Dim sMessage As String = "[SASIMS - GetMaxNo]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The reader is closed here rather than by the Using block. It must be closed before
            ' the connection runs another command, since a MySqlConnection allows only one open
            ' reader at a time.
            If Not IsNothing(dr) Then dr.Close()
        End Try
        Return retORn
    End Function

    ''' <summary>
    ''' Sends the whole text through ExecuteNonQuery, so it may hold several statements separated by
    ''' semicolons, as the save and delete methods build. The command timeout is taken from the
    ''' connection's ConnectionTimeout, which is 28800 seconds for strings made by
    ''' GetConnectionString. Callers that started a transaction respond to False by sending
    ''' "rollback;" themselves.
    ''' </summary>
    Public Function ExecuteQuery(ByVal Query As String, ByVal mySqlConn As MySqlConnection) As Boolean
        Dim RetVal As Boolean = False

        'RETURNS TRUE IF EXECUTION IS CORRECT, FALSE IF GOT ERROR
        Try
            Using mySqlCmd As New MySqlCommand(Query, mySqlConn)
                mySqlCmd.CommandTimeout = mySqlConn.ConnectionTimeout
                mySqlCmd.ExecuteNonQuery()
            End Using
            RetVal = True
        Catch ex As Exception
            RetVal = False
            Dim sMessage As String = "[SASIMS - ExecuteQuery]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetVal
    End Function

    Private Function ExecuteParamQuery(ByVal Query As String, ByVal mySqlConn As MySqlConnection, ByVal ParamArray Values() As Object) As Boolean
        Dim RetVal As Boolean = False
        Try
            Using mySqlCmd As New MySqlCommand(Query, mySqlConn)
                mySqlCmd.CommandTimeout = mySqlConn.ConnectionTimeout
                For pi As Integer = 0 To Values.Length - 1
                    mySqlCmd.Parameters.AddWithValue("@p" & pi, Values(pi))
                Next
                mySqlCmd.ExecuteNonQuery()
            End Using
            RetVal = True
        Catch ex As Exception
            RetVal = False
            Dim sMessage As String = "[SASIMS - ExecuteQuery]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetVal
    End Function

    ''' <summary>
    ''' An error shows a dialog and still returns the empty table. Callers such as IsEntryExists or
    ''' IsAnyCompanyExist therefore cannot tell a failed query from one with no rows, and they
    ''' answer False in both cases.
    ''' </summary>
    Public Function GetData(ByVal Query As String, ByVal mySqlConn As MySqlConnection) As DataTable
        Dim mDataTable As New DataTable
        Try
            Using da As New MySqlDataAdapter(Query, mySqlConn)
                da.Fill(mDataTable)
            End Using
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetData]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mDataTable
    End Function

    Private Function GetParamData(ByVal Query As String, ByVal mySqlConn As MySqlConnection, ByVal ParamArray Values() As Object) As DataTable
        Dim mDataTable As New DataTable
        Try
            Using da As New MySqlDataAdapter(Query, mySqlConn)
                For pi As Integer = 0 To Values.Length - 1
                    da.SelectCommand.Parameters.AddWithValue("@p" & pi, Values(pi))
                Next
                da.Fill(mDataTable)
            End Using
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetData]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mDataTable
    End Function

    ''' <summary>
    ''' Turns one value into SQL literal text for the named column, using the first three letters of
    ''' the column's data type from the GetSchema rows. INT, DOU and DEC types give an unquoted
    ''' number through Val, so "12.5kg" becomes 12.5 and non-numeric text becomes 0. DAT types give
    ''' the parsed date in quotes, written year/month/day. All other types, including tinyint and
    ''' bigint, are quoted with every apostrophe and backslash replaced by a space, so O'Neil is
    ''' written as 'O Neil'. DBNull falls through to GetDefaultColumnValue, and a column missing
    ''' from the schema gives "".
    ''' </summary>
    Private Function GetValueToSave(ByVal pColName As String, ByVal pColValue As Object, ByVal schemaTable As DataTable) As String
        Dim RetValue As String = ""
        Dim dtRow() As DataRow
        Try
            ' The schema aliases are lower case (colname, datatype). DataTable column lookups fall
            ' back to a case-insensitive match when there is no exact-case one, so ColName and
            ' DataType still resolve.
            dtRow = schemaTable.Select("ColName='" & pColName & "'")
            If dtRow.Length > 0 Then
                If IsDBNull(pColValue) Then
                    RetValue = GetDefaultColumnValue(pColName, schemaTable)
                Else
                    Select Case Mid(dtRow(0)("DataType").ToString, 1, 3).ToUpper
                        Case "INT", "DOU", "DEC"
                            RetValue = Val(pColValue)
                        Case "DAT"
                            RetValue = "'" & Date.Parse(CStr(pColValue)).ToString("yyyy/MM/dd") & "'"
                        Case Else
                            'NOT A NUMBER
                            RetValue = "'" & pColValue.ToString.Replace("'", " ").Replace("\", " ") & "'"
                    End Select
                End If
            End If
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetValueToSave]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtRow = Nothing
        End Try
        Return RetValue
    End Function

    ''' <summary>
    ''' Produces the literal written for columns a save method does not supply and for DBNull
    ''' values. INT, DOU and DEC types give 0, tinyint gives '0', DAT types give a fixed date
    ''' formatted with the invariant culture, and any other type gives the column's own default in
    ''' quotes. A column whose default is NULL gives '', because DBNull converts to an empty string.
    ''' The result is trimmed, and a column not found in the schema gives "".
    ''' </summary>
    Private Function GetDefaultColumnValue(ByVal pColName As String, ByVal schemaTable As DataTable) As String
        Dim RetValue As String = ""
        Dim dtRow() As DataRow
        Try
            dtRow = schemaTable.Select("ColName='" & pColName & "'")
            If dtRow.Length > 0 Then
                Select Case Mid(dtRow(0)("DataType").ToString, 1, 3).ToUpper
                    Case "INT", "DOU", "DEC"
                        RetValue = 0
                    Case "TIN"       '//FOR TINYINT
                        RetValue = "'0'"
                    Case "DAT"
                        RetValue = "'" & New Date(1979, 5, 26).ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "'"
                    Case Else
                        RetValue = "'" & dtRow(0)("coldefault").ToString & "'"
                End Select
            End If
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetDefaultColumnValue]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtRow = Nothing
        End Try
        Return RetValue.Trim
    End Function

    ''' <summary>
    ''' Condition is placed after WHERE exactly as given, and the table name goes inside backticks.
    ''' Returns True when at least one row comes back, and False on no rows or any error.
    ''' </summary>
    Public Function IsEntryExists(ByVal TableName As String, ByVal Condition As String, ByVal mySqlConn As MySqlConnection) As Boolean
        Dim RetValue As Boolean = False
        Dim Query As String = ""
        Try
            Query = "select * from `" & TableName & "` where " & Condition & ";"
            RetValue = GetData(Query, mySqlConn).Rows.Count > 0
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - IsEntryExists]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetValue
    End Function

    ''' <summary>
    ''' Looks up TrnasID of the first row whose column equals Value, sent as a bound parameter after
    ''' being turned into text with "" &amp; Value, so Nothing becomes "". Returns 0 when nothing
    ''' matches, which SaveProductMaster and SaveProductGroup read as not found. The selected column
    ''' is TrnasID whatever the table, so the table must have that column.
    ''' </summary>
    Public Function GetMasterPrimaryID(ByVal TableName As String, ByVal ColumnName As String, ByVal Value As Object, ByVal mySqlConn As MySqlConnection) As Integer
        Dim RetValue As Integer = 0
        Dim Query As String = ""
        Dim Rs As New DataTable
        Try
            Query = "select TrnasID from `" & TableName & "` where (`" & ColumnName & "`=@p0);"
            Rs = GetParamData(Query, mySqlConn, "" & Value)
            If Rs.Rows.Count > 0 Then
                RetValue = Rs.Rows(0)("TrnasID")
            End If
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetMasterPrimaryID]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Rs.Dispose()
        End Try
        Return RetValue
    End Function

    ''' <summary>
    ''' Reads from the defaultsas schema by name, so it works whatever database the connection
    ''' currently uses. The group by returns each accounting year once, in ascending order.
    ''' </summary>
    Public Function GetExistedAccountingYears(ByVal mySqlConn As MySqlConnection) As DataTable
        Dim RetTable As New DataTable
        Dim Query As String = ""
        Try
            Query = "select coayear from defaultsas.existedcompanyinfo group by coayear order by coayear;"     'UPPER LOWER ISSUE...........
            RetTable = GetData(Query, mySqlConn)
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetExistedAccountingYears]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
        Return RetTable
    End Function

    ''' <summary>
    ''' Returns the account's ac_tr_type uppercased, or "OTHR" when no row matches or the lookup
    ''' fails. The stock accounts created by ManageStockInwardBook and ManageStockOutwardBook carry
    ''' IMSI and IMSO here.
    ''' </summary>
    Public Function GetAccountTransactionType(ByVal accountid As Integer, ByVal mysqlConn As MySqlConnection) As String
        Dim oResult As String = "OTHR"
        Dim Query As String = "select ac_tr_type from accountmaster where (trnasid=" & accountid & ");"
        Dim tmpTable As New DataTable
        Try
            tmpTable = GetData(Query, mysqlConn)
            If tmpTable.Rows.Count > 0 Then
                oResult = tmpTable.Rows(0)("ac_tr_type")
            End If
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetAccountTransactionType]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmpTable.Dispose()
        End Try
        Return oResult.ToUpper
    End Function
    ''' <summary>
    ''' Lists the companies registered for one accounting year, with id, database name and display
    ''' name, ordered by trnasid. sYear is bound as a parameter.
    ''' </summary>
    Public Function GetExistedCompanies(ByVal sYear As String, ByVal mySqlConn As MySqlConnection) As DataTable
        Dim RetTable As New DataTable
        Dim Query As String = ""
        Try
            Query = "select coid,databasenme,coname from defaultsas.existedcompanyinfo where (coayear=@p0) order by trnasid;"
            RetTable = GetParamData(Query, mySqlConn, sYear)
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetExistedCompanies]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
        Return RetTable
    End Function
#End Region

#Region "SAVING USER DETAILS TO DATABASE..."

    ''' <summary>
    ''' Writes one user row into common.usermst and returns its id, or 0 on any failure. The
    ''' connection is switched to the common database for the work and switched back in Finally,
    ''' even after an early Return or an error. With ID above 0, the existing row is deleted and
    ''' reinserted inside one transaction, so every column is rewritten; with ID 0 or less, a new id
    ''' comes from GetMaxNo. The image file is copied by GetImageName while the values are built,
    ''' before the database write, so it stays on disk even when the insert fails.
    ''' </summary>
    Public Function SaveUserMaster(ByVal ID As Long, ByVal UNAME As String, ByVal ULOGIN As String, ByVal PASS As String, ByVal NEWIMAGE_PATH As String, ByVal mySqlConn As MySqlConnection) As Long
        Dim RetID As Long = 0
        Dim Query As String = ""
        Dim sSQK As String = ""
        Dim sVLUE As String = ""
        Dim schemaTable As New DataTable
        Dim CurrentDatabasename As String = mySqlConn.Database
        Try
            Cursor.Current = Cursors.WaitCursor
            mySqlConn.ChangeDatabase("common")
            schemaTable = GetSchema(mySqlConn.Database, "usermst", mySqlConn)
            'BUILDING SQK
            sSQK = "INSERT INTO `usermst` ("
            For Each dRow As DataRow In schemaTable.Rows

                ' Column names are uppercased for the column list; MySQL column names are not
                ' case-sensitive, so this still matches the table.
                sSQK &= "`" & dRow("colname").ToString.ToUpper & "`,"
            Next
            ' Mid drops the trailing comma left by the loop, giving for example INSERT INTO
            ' `usermst` (`ID`,`UNAME`,`ULOGIN`) VALUES.
            sSQK = Mid(sSQK, 1, sSQK.Length - 1) & ") VALUES "

            'BUILDING VLUES
            sVLUE = "("

            ' Editing starts a transaction and deletes the old row first, so the following INSERT
            ' with the same id does not collide. A new user skips this step, yet the batch still
            ' ends with commit.
            If ID > 0 Then
                Query = "start transaction; delete from usermst where (id=" & ID & "); "
            Else
                ID = GetMaxNo("usermst", "id", mySqlConn)
                ' GetMaxNo returns 0 only on a query error, meaning no id could be reserved; the
                ' Finally block still restores the database and cursor.
                If ID = 0 Then Return 0
            End If
            RetID = ID
            For Each dRow As DataRow In schemaTable.Rows
                ' Names are compared uppercased. Every usermst column not named in a Case gets its
                ' default from GetDefaultColumnValue, which keeps the value list as long as the
                ' column list.
                Select Case dRow("colname").ToString.ToUpper
                    Case "ID"
                        sVLUE &= GetValueToSave(dRow("colname"), ID, schemaTable) & ","
                    Case "UNAME" 'USERS NAME
                        sVLUE &= GetValueToSave(dRow("colname"), UNAME.Trim, schemaTable) & ","
                    Case "ULOGIN" 'USERS LOGIN
                        sVLUE &= GetValueToSave(dRow("colname"), ULOGIN.Trim, schemaTable) & ","
                    Case "PASS" 'PASSWORD
                        sVLUE &= GetValueToSave(dRow("colname"), PASS, schemaTable) & ","
                    Case "IMGE" 'IMAGE
                        sVLUE &= GetValueToSave(dRow("colname"), GetImageName(ID, NEWIMAGE_PATH), schemaTable) & ","

                    Case Else
                        sVLUE &= GetDefaultColumnValue(dRow("colname").ToString, schemaTable) & ","
                End Select
            Next
            ' Worked trace: after the loop, sVLUE is "(5,'ANN',". Mid drops the last comma to give
            ' "(5,'ANN'", the next line appends ")," plus a carriage return, and the line after
            ' removes those last two characters again. The result is "(5,'ANN')" followed by ";
            ' commit;".
            sVLUE = Mid(sVLUE, 1, sVLUE.Length - 1)
            sVLUE &= ")," & vbCr
            sVLUE = Mid(sVLUE, 1, sVLUE.Length - 2) & "; commit;"
            Query &= sSQK & vbCr & sVLUE
            ' A failed batch gets a separate rollback, which undoes the delete still pending in
            ' the open transaction when editing, so the old row remains.
            If Not ExecuteQuery(Query, mySqlConn) Then
                ExecuteQuery("rollback;", mySqlConn)
                RetID = 0
            End If
        Catch ex As Exception
            RetID = 0
            Dim sMessage As String = "[SASIMS - SaveUserMaster]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            schemaTable.Dispose()
            mySqlConn.ChangeDatabase(CurrentDatabasename)
            Cursor.Current = Cursors.Default
        End Try
        Return RetID
    End Function

    Private Function GetImageName(ByVal NewID As Integer, ByVal NewImagePath As String) As String
        Dim RetImageName As String = "default.png"
        Dim OldImageFileInfo As IO.FileInfo
        Dim packlocation As String = My.Application.Info.DirectoryPath & "\images\users\"
        Dim NewImagePath_NEW As String = ""
        Dim NewImageFileInfo As IO.FileInfo

        Try
            If NewImagePath.Trim.Length > 0 Then
                OldImageFileInfo = New IO.FileInfo(NewImagePath)
                NewImagePath_NEW = packlocation & NewID.ToString & OldImageFileInfo.Extension
                NewImageFileInfo = New IO.FileInfo(NewImagePath_NEW)
                OldImageFileInfo.CopyTo(NewImagePath_NEW, True)
                RetImageName = NewImageFileInfo.Name
            End If
        Catch ex As Exception
            RetImageName = "default.png"
            Dim sMessage As String = "[SASIMS - GetImageName]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            OldImageFileInfo = Nothing
            NewImageFileInfo = Nothing
        End Try
        Return RetImageName
    End Function

    ''' <summary>
    ''' Saves one item row into itemmaster of the connection's current database and returns its
    ''' TrnasID, or 0 on failure. First, the group name is resolved through SaveProductGroup, which
    ''' commits a new subitemgrp row on its own when the name is unknown, so that row remains even
    ''' if the item save fails. Next, the tax description decides ADDLESS_ID and ENABLE_VAT. The
    ''' INSERT is then built like SaveUserMaster's: an existing TRNASID is deleted and reinserted in
    ''' one transaction, while 0 takes the next number from GetMaxNo.
    ''' </summary>
    Public Function SaveProductMaster(ByVal TRNASID As Integer, _
                                      ByVal ITEMNAME As String, _
                                      ByVal ITEMDESC As String, _
                                      ByVal ITEMRATE As Double, _
                                      ByVal ITEMSALERATE As Double, _
                                      ByVal RATEINCOFVAT As String, _
                                      ByVal GPNAME As String, _
                                      ByVal COMPANYID As Integer, _
                                      ByVal ITCODE As String, _
                                      ByVal ADDLESS_DESC As String, _
                                      ByVal STOCK As String, _
                                      ByVal RL_01 As Double, _
                                      ByVal RL_02 As Double, _
                                      ByVal BRAND As String, _
                                      ByVal MTRDTAIL As String, _
                                      ByVal ITEMVATPER As Double, _
                                      ByVal GST_SGR As Integer, _
                                      ByVal GCES_ALID As Integer, _
                                      ByVal HSNCODE As String, _
                                      ByVal CUT As Double, _
                                      ByVal mySQLConn As MySql.Data.MySqlClient.MySqlConnection, _
                                      Optional ByVal PARTY_ID As Integer = 0) As Integer

        Dim RETNID As Integer = 0
        Dim SQRY As String = ""
        Dim schemaTable As New DataTable
        Dim sVLUE As String = ""
        Dim sSQK As String = ""
        Dim SUBGRPID As Integer = SaveProductGroup(GPNAME, mySQLConn)
        Dim ADDLESS_ID As Integer = 0
        Dim ENABLE_VAT As Integer = 0
        Try
            Cursor.Current = Cursors.WaitCursor
            ' "NO TAX" in any letter case clears the description and leaves both ADDLESS_ID and
            ' ENABLE_VAT at 0. Any other text is looked up in addless_master, and only a match
            ' switches ENABLE_VAT to 1, the flag GetVATDataOfProduct later checks. An unknown
            ' description is stored as typed, with ADDLESS_ID 0.
            If ADDLESS_DESC.ToUpper = "NO TAX" Then
                ADDLESS_DESC = ""
            Else
                ADDLESS_ID = GetMasterPrimaryID("addless_master", "ALDescptn", ADDLESS_DESC, mySQLConn)
                If ADDLESS_ID > 0 Then
                    ENABLE_VAT = 1
                End If
            End If

            schemaTable = GetSchema(mySQLConn.Database, "itemmaster", mySQLConn)
            SQRY = ""
            sVLUE = ""
            If TRNASID = 0 Then
                TRNASID = GetMaxNo("itemmaster", "TRNASID", mySQLConn)
                If TRNASID = 0 Then Return 0
            Else
                SQRY = "start transaction; delete from itemmaster where (TRNASID=" & TRNASID & "); "
            End If
            RETNID = TRNASID
            'BUILD SQK
            sSQK = "insert into `itemmaster` ("
            For Each dRow As DataRow In schemaTable.Rows
                ' Column names are lowercased here, unlike SaveUserMaster; either case matches in
                ' MySQL.
                sSQK &= "`" & dRow("colname").ToString.ToLower & "`,"
            Next
            ' Unlike SaveUserMaster, the opening parenthesis of the values goes on the column list
            ' here, so sVLUE holds only the comma-separated values.
            sSQK = Mid(sSQK, 1, sSQK.Length - 1) & ") values ("

            For Each dRow As DataRow In schemaTable.Rows
                Select Case dRow("colname").ToString.ToUpper
                    Case "TRNASID"
                        sVLUE &= GetValueToSave(dRow("colname"), TRNASID, schemaTable) & ","
                    Case "ITEMNAME"
                        sVLUE &= GetValueToSave(dRow("colname"), ITEMNAME, schemaTable) & ","
                    Case "ITEMDESC"
                        sVLUE &= GetValueToSave(dRow("colname"), ITEMDESC, schemaTable) & ","
                    Case "ITEMRATE"
                        sVLUE &= GetValueToSave(dRow("colname"), ITEMRATE, schemaTable) & ","
                    Case "ITEMSALERATE"
                        sVLUE &= GetValueToSave(dRow("colname"), ITEMSALERATE, schemaTable) & ","
                    Case "RATEINCOFVAT"
                        sVLUE &= GetValueToSave(dRow("colname"), RATEINCOFVAT, schemaTable) & ","
                    Case "GPNAME"
                        sVLUE &= GetValueToSave(dRow("colname"), GPNAME, schemaTable) & ","
                    Case "SUBGRPID"
                        sVLUE &= GetValueToSave(dRow("colname"), SUBGRPID, schemaTable) & ","
                    Case "COMPANYID"
                        sVLUE &= GetValueToSave(dRow("colname"), COMPANYID, schemaTable) & ","
                    Case "ITCODE"
                        sVLUE &= GetValueToSave(dRow("colname"), ITCODE, schemaTable) & ","
                    Case "ENABLE_VAT"
                        sVLUE &= GetValueToSave(dRow("colname"), ENABLE_VAT, schemaTable) & ","
                    Case "ADDLESS_ID"
                        sVLUE &= GetValueToSave(dRow("colname"), ADDLESS_ID, schemaTable) & ","
                    Case "ADDLESS_DESC"
                        sVLUE &= GetValueToSave(dRow("colname"), ADDLESS_DESC, schemaTable) & ","
                    Case "ITEMVATPER"
                        sVLUE &= GetValueToSave(dRow("colname"), ITEMVATPER, schemaTable) & ","
                    Case "STOCK"
                        sVLUE &= GetValueToSave(dRow("colname"), STOCK, schemaTable) & ","
                    Case "RL_01"
                        sVLUE &= GetValueToSave(dRow("colname"), RL_01, schemaTable) & ","
                    Case "RL_02"
                        sVLUE &= GetValueToSave(dRow("colname"), RL_02, schemaTable) & ","
                    Case "BRAND"
                        sVLUE &= GetValueToSave(dRow("colname"), BRAND, schemaTable) & ","
                    Case "MTRDTAIL"
                        sVLUE &= GetValueToSave(dRow("colname"), MTRDTAIL, schemaTable) & ","


                    Case "GST_SGR"
                        sVLUE &= GetValueToSave(dRow("colname"), GST_SGR, schemaTable) & ","
                    Case "GCES_ALID"
                        sVLUE &= GetValueToSave(dRow("colname"), GCES_ALID, schemaTable) & ","

                    Case "HSNCODE"
                        sVLUE &= GetValueToSave(dRow("colname"), HSNCODE, schemaTable) & ","
                    Case "CUT"
                        sVLUE &= GetValueToSave(dRow("colname"), CUT, schemaTable) & ","

                    Case "PARTY_ID"
                        sVLUE &= GetValueToSave(dRow("colname"), PARTY_ID, schemaTable) & ","
                    Case Else
                        sVLUE &= GetDefaultColumnValue(dRow("colname").ToString, schemaTable) & ","
                End Select
            Next
            ' Drops the trailing comma and closes the row; for example "12,'BOLT',4.5," becomes
            ' "12,'BOLT',4.5); commit;".
            sVLUE = Mid(sVLUE, 1, sVLUE.Length - 1) & "); commit;"
            SQRY &= sSQK & vbCr & sVLUE
            If Not ExecuteQuery(SQRY, mySQLConn) Then
                ExecuteQuery("rollback;", mySQLConn)
                RETNID = 0
            End If

        Catch ex As Exception
            RETNID = 0
            Dim sMessage As String = "[SASIMS - SaveProductMaster]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            schemaTable.Dispose()
            Cursor.Current = Cursors.Default
        End Try
        Return RETNID
    End Function

    Function SaveProductGroup(ByVal GPNAME As String, ByVal mySQLConn As MySql.Data.MySqlClient.MySqlConnection) As Integer
        Dim RETNID As Integer = 0
        Dim SQRY As String = ""
        Try
            RETNID = GetMasterPrimaryID("subitemgrp", "GPNAME", GPNAME, mySQLConn)
            If RETNID = 0 Then
                RETNID = GetMaxNo("subitemgrp", "TrnasID", mySQLConn)
                SQRY = "insert into subitemgrp (TrnasID,GPNAME,SUBGPNAME) " & _
                       "values (" & RETNID & ",@p0,@p0); commit;"
                If Not ExecuteParamQuery(SQRY, mySQLConn, GPNAME) Then
                    RETNID = 0
                End If
            End If
        Catch ex As Exception
            RETNID = 0
            Dim sMessage As String = "[SASIMS - SaveProductGroup]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
        Return RETNID
    End Function

#End Region

#Region "FUNCTIONS FOR INVOICE..."

    ''' <summary>
    ''' For one bill, sets to 0 every billmaster column whose name begins with an underscore, found
    ''' through GetSchema, running and committing one UPDATE per column. A failure on one column
    ''' makes the result False, but the loop still resets the rest. A table with no such columns
    ''' returns True.
    ''' </summary>
    Public Function ResetVATColumns(ByVal billid As Integer, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim RetValue As Boolean = False
        Dim Query As String = ""
        Dim StructureTable As New DataTable
        Try
            StructureTable = GetSchema(mysqlconn.Database, "billmaster", mysqlconn)
            RetValue = True
            For Each dRow As DataRow In StructureTable.Rows
                If dRow("colname").ToString.Substring(0, 1) = "_" Then
                    Query = "update billmaster set " & dRow("colname") & "=0 where (trnasid=" & billid & "); commit;"
                    If Not ExecuteQuery(Query, mysqlconn) Then RetValue = False
                End If
            Next
        Catch ex As Exception
            RetValue = False
            Dim sMessage As String = "[SASIMS - ResetVATColumns]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            StructureTable.Dispose()
        End Try
        Return RetValue
    End Function

    ''' <summary>
    ''' Summarises the invoice grid into one row per VAT percentage. Row 0 is the grid header, so
    ''' scanning starts at 1, and only rows with both DESC1 and ITEMCODE filled count. A row with a
    ''' positive VATPERCENTAGE is kept only when it also has an AL_ID above 0 and an AL_DESC. A row
    ''' whose percentage is 0 or not a number becomes a TAX_LESS row with AL_ID -999 and POST "0". A
    ''' grid without a VATPERCENTAGE column yields an empty table with the nine columns.
    ''' </summary>
    Public Function GenerateItemwiseVATTable(ByVal GridControl As C1FlexGrid, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        Dim FinalTable As New DataTable
        Dim orgTable As New DataTable
        Dim selectTable As New DataTable
        Dim dRow As DataRow
        Dim dRows() As DataRow

        Dim TempGrosssAmount As Double = 0
        Dim TempVatAmount As Double = 0
        Try
            'FinalTable: AL_DESC,GROSSAMT,VATPERCENTAGE,VATAMT
            FinalTable.Columns.Add("AL_DESC", GetType(System.String))
            FinalTable.Columns.Add("GROSSAMT", GetType(System.Double))
            FinalTable.Columns.Add("VATPERCENTAGE", GetType(System.Double))
            FinalTable.Columns.Add("VATAMT", GetType(System.Double))
            FinalTable.Columns.Add("KIND", GetType(System.String))
            FinalTable.Columns.Add("CAL_BILL_AMT", GetType(System.String))
            FinalTable.Columns.Add("POST", GetType(System.String))
            FinalTable.Columns.Add("AL_ID", GetType(System.Int32))
            FinalTable.Columns.Add("AL_AC_ID", GetType(System.Int32))

            ' orgTable gets the same columns as FinalTable, so per-line rows and summary rows
            ' share one layout.
            For Each orgColumn As DataColumn In FinalTable.Columns
                orgTable.Columns.Add(orgColumn.ColumnName, orgColumn.DataType)
            Next
            With GridControl
                'SEE WHETHER VATPERCENTAGE COLUMN IS PRESENT IN GRID..
                If _COMN.IsGridColumnExist(GridControl, "VATPERCENTAGE") Then
                    For ri As Integer = 1 To .Rows.Count - 1
                        ' Display text is read rather than raw cell data, and Val reads only
                        ' leading digits, so "5%" counts as 5 and a blank cell as 0.
                        If .GetDataDisplay(ri, "DESC1").Trim.Length > 0 Then
                            If .GetDataDisplay(ri, "ITEMCODE").Trim.Length > 0 Then
                                If Val(.GetDataDisplay(ri, "VATPERCENTAGE")) > 0 Then
                                    If Val(.GetDataDisplay(ri, "AL_ID")) > 0 Then
                                        If .GetDataDisplay(ri, "AL_DESC").Trim.Length > 0 Then
                                            dRow = orgTable.NewRow
                                            dRow("AL_DESC") = .GetDataDisplay(ri, "AL_DESC").Trim.ToUpper
                                            dRow("VATPERCENTAGE") = Val(.GetDataDisplay(ri, "VATPERCENTAGE"))
                                            dRow("GROSSAMT") = Val(.GetDataDisplay(ri, "GROSSAMT"))
                                            dRow("VATAMT") = Val(.GetDataDisplay(ri, "VATAMT"))
                                            dRow("KIND") = .GetDataDisplay(ri, "KIND").Trim.ToUpper
                                            ' Lines with a positive rate are marked both to count
                                            ' in the bill amount and to post to accounts; the
                                            ' TAX_LESS lines below also count but do not post.
                                            dRow("CAL_BILL_AMT") = "1"
                                            dRow("POST") = "1"
                                            dRow("AL_ID") = Val(.GetDataDisplay(ri, "AL_ID"))
                                            dRow("AL_AC_ID") = Val(.GetDataDisplay(ri, "AL_AC_ID"))
                                            orgTable.Rows.Add(dRow)
                                        End If
                                    End If
                                Else
                                    dRow = orgTable.NewRow
                                    dRow("AL_DESC") = "TAX_LESS"
                                    dRow("VATPERCENTAGE") = 0
                                    dRow("GROSSAMT") = Val(.GetDataDisplay(ri, "GROSSAMT"))
                                    dRow("VATAMT") = Val(.GetDataDisplay(ri, "GROSSAMT"))   'DON'T WONDER WHY...GRID IS TOTAL LEVEL
                                    dRow("KIND") = "VAT"
                                    dRow("CAL_BILL_AMT") = "1"
                                    dRow("POST") = "0"
                                    dRow("AL_ID") = -999 'TAX_LESS
                                    dRow("AL_AC_ID") = 0
                                    orgTable.Rows.Add(dRow)
                                End If

                            End If
                        End If
                    Next
                    ' Distinct list of the percentages present, each used once below as a group
                    ' key.
                    selectTable = orgTable.DefaultView.ToTable(True, "VATPERCENTAGE")

                    For Each smDRow As DataRow In selectTable.Rows
                        TempGrosssAmount = 0
                        TempVatAmount = 0
                        ' Worked example: lines at 5% with gross 100 and VAT 5 and with gross 200
                        ' and VAT 10, plus a tax-free line with gross 50, give two rows. These are
                        ' 5% with gross 300 and VAT 15, and TAX_LESS at 0% with gross 50 and VAT
                        ' 50. Rows with the same percentage but different AL_DESC are merged, and
                        ' the descriptive fields come from the first row of the group.
                        dRows = orgTable.Select("VATPERCENTAGE='" & smDRow("VATPERCENTAGE") & "'")
                        For sj As Integer = 0 To dRows.Length - 1
                            TempGrosssAmount += Val(dRows(sj)("GROSSAMT"))
                            TempVatAmount += Val(dRows(sj)("VATAMT"))
                        Next
                        dRow = FinalTable.NewRow
                        dRow("AL_DESC") = dRows(0)("AL_DESC")
                        dRow("VATPERCENTAGE") = dRows(0)("VATPERCENTAGE")
                        dRow("GROSSAMT") = Math.Round(TempGrosssAmount, 2)
                        dRow("VATAMT") = Math.Round(TempVatAmount, 2)
                        dRow("KIND") = dRows(0)("KIND")
                        dRow("CAL_BILL_AMT") = dRows(0)("CAL_BILL_AMT")
                        dRow("POST") = dRows(0)("POST")
                        dRow("AL_ID") = dRows(0)("AL_ID")
                        dRow("AL_AC_ID") = dRows(0)("AL_AC_ID")
                        FinalTable.Rows.Add(dRow)
                    Next
                End If

            End With
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GenerateItemwiseVATTable]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dRow = Nothing
            dRows = Nothing
            orgTable.Dispose()
            selectTable.Dispose()
        End Try
        Return FinalTable
    End Function

    ''' <summary>
    ''' Stores one numeric value in a named column of one billmaster row, first creating the column
    ''' when the current database's billmaster lacks it. A new column is added as double(15,3) with
    ''' default 0, so other bills read 0 in it. Returns True only when the final UPDATE succeeds; a
    ''' failed ALTER returns False without updating. Errors here show a warning icon and a DataSaver
    ''' caption, unlike the rest of the class.
    ''' </summary>
    Public Function SaveTaxColumnInBillMaster(ByVal BillID As Integer, ByVal ColumnName As String, ByVal ColumnValue As Double, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim RetValue As Boolean = False
        Dim Query As String = ""
        Dim structureTable As New DataTable
        Try
            'CHECK FOR COLUMN...............
            Query = "select * from information_schema.columns where (table_schema='" & mysqlconn.Database & "') and (table_name='billmaster') and (column_name='" & ColumnName & "');"
            structureTable = GetData(Query, mysqlconn)
            If structureTable.Rows.Count > 0 Then
                'COLUMN EXISTS..NOW UPDATE THE FIELD VALUE..
                Query = "update `billmaster` set `" & ColumnName & "`=" & ColumnValue & " where (trnasid=" & BillID & "); commit;"
                RetValue = ExecuteQuery(Query, mysqlconn)
            Else
                'COLUMN DOES NOT EXISTS...NOW CREATE COLUMN AND THEN UPDATE ITS VALUE...
                Query = "alter table `billmaster` add `" & ColumnName & "` double(15,3) default '0'; commit;"
                If ExecuteQuery(Query, mysqlconn) Then
                    Query = "update `billmaster` set `" & ColumnName & "`=" & ColumnValue & " where (trnasid=" & BillID & "); commit;"
                    RetValue = ExecuteQuery(Query, mysqlconn)
                End If
            End If

        Catch ex As Exception
            Dim sMessage As String = "[DataSaver : SaveTaxColumnInBillMaster]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            structureTable.Dispose()
        End Try
        Return RetValue
    End Function

#End Region

#Region "FUNCTIONS FOR LOGIN AND USER MANAGEMENT..."

    ''' <summary>
    ''' Checks defaultsas.usermster with ulogname bound as a parameter; this is a different table
    ''' from the common.usermst that SaveUserMaster writes.
    ''' </summary>
    Public Function IsUserExist(ByVal userName As String, ByVal mySqlConn As MySqlConnection) As Boolean
        Dim RetValue As Boolean = False
        Dim Query As String = ""
        Try
            Query = "select * from defaultsas.usermster where (ulogname=@p0);"
            RetValue = GetParamData(Query, mySqlConn, userName).Rows.Count > 0
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - IsUserExist]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetValue
    End Function

    ''' <summary>
    ''' The typed password is passed through the EncryptString of _CORE and compared with ulogpass,
    ''' so stored passwords must be in that same encoded form to match. On success, a second query
    ''' fills UserID through GetUserID; on failure, UserID keeps whatever the caller passed in.
    ''' </summary>
    Public Function ValidateUser(ByVal userName As String, ByVal password As String, ByVal mySqlConn As MySqlConnection, Optional ByRef UserID As Integer = 0) As Boolean
        Dim RetValue As Boolean = False
        Dim Query As String = ""
        Dim Mpassword As String = ""

        Try
            Mpassword = _CORE.EncryptString(password)
            Query = "select * from defaultsas.usermster where (ulogname=@p0) and (ulogpass=@p1);"
            RetValue = GetParamData(Query, mySqlConn, userName, Mpassword).Rows.Count > 0
            If RetValue Then
                UserID = GetUserID(userName, mySqlConn)
            End If

        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - ValidateUser]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetValue
    End Function

    ''' <summary>
    ''' Returns the uid of the last row matched by login name, or 0 when none matches; with unique
    ''' login names, that is the single match.
    ''' </summary>
    Public Function GetUserID(ByVal userName As String, ByVal mySqlConn As MySqlConnection) As Integer
        Dim RetValue As Integer = 0
        Dim RsTable As New DataTable
        Dim Query As String = ""

        Try
            Query = "select uid from defaultsas.usermster where (ulogname=@p0);"
            RsTable = GetParamData(Query, mySqlConn, userName)
            For Each dDrow As DataRow In RsTable.Rows
                RetValue = dDrow("uid")
            Next

        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - ValidateUser]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            RsTable.Dispose()
        End Try
        Return RetValue
    End Function

    ''' <summary>
    ''' Returns every column of the user's defaultsas.usermster row, or an empty table when none
    ''' matches or the query fails.
    ''' </summary>
    Public Function GetUserData(ByVal UserID As Integer, ByVal mySqlConn As MySqlConnection) As DataTable
        Dim RetValue As New DataTable
        Dim Query As String = ""
        Try
            Query = "select * from defaultsas.usermster where (uid=" & UserID & ");"
            RetValue = GetData(Query, mySqlConn)

        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetUserData]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetValue
    End Function

    ''' <summary>
    ''' Marks the user as signed in with this machine's name and a time text built from the short
    ''' date, a colon and the short time, in the current culture's formats. ReleaseUserSigned resets
    ''' exactly these three columns.
    ''' </summary>
    Public Sub SetUserSigned(ByVal userid As Integer, ByVal mySqlConn As MySqlConnection)
        Dim Query As String = ""
        Try
            Query = "update defaultsas.usermster set uloggedin='1',upcname='" & My.Computer.Name & "',uloggedtime='" & Now.ToShortDateString & ":" & Now.ToShortTimeString & "' where (uid=" & userid & "); commit;"
            ExecuteQuery(Query, mySqlConn)
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - SetUserSigned]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the sign-in flag and writes a single space, not an empty string, into the machine
    ''' name and time columns.
    ''' </summary>
    Public Sub ReleaseUserSigned(ByVal userid As Integer, ByVal mySqlConn As MySqlConnection)
        Dim Query As String = ""
        Try
            Query = "update defaultsas.usermster set uloggedin='0',upcname=' ',uloggedtime=' ' where (uid=" & userid & "); commit;"
            ExecuteQuery(Query, mySqlConn)
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - ReleaseUserSigned]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


#End Region

#Region "FORM FUNCTIONS..."

    ''' <summary>
    ''' Matches Form.Name over Application.OpenForms, ignoring case. The first match is brought to
    ''' the front with Activate and True is returned, so callers can reuse an open window instead of
    ''' creating a second one.
    ''' </summary>
    Public Function IsFormOpened(ByVal ChildFormName As String) As Boolean
        Dim RetOpen As Boolean = False
        Try
            For Each frm As Form In Application.OpenForms
                If frm.Name.ToUpper = ChildFormName.ToUpper Then
                    frm.Activate()
                    RetOpen = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - IsFormOpened]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetOpen
    End Function
    ''' <summary>
    ''' Changes Enabled on the first open form with that name, ignoring case; when no form matches,
    ''' nothing happens.
    ''' </summary>
    Public Sub EnableOpenedForm(ByVal ChildFormName As String, ByVal Enable As Boolean)
        Dim RetOpen As Boolean = False
        Try
            For Each frm As Form In Application.OpenForms
                If frm.Name.ToUpper = ChildFormName.ToUpper Then
                    frm.Enabled = Enable
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - EnableOpenedForm]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Closes the first open form with that name. Leaving the loop right after Close matters,
    ''' because closing removes the form from Application.OpenForms, and continuing to enumerate a
    ''' changed collection would throw.
    ''' </summary>
    Public Sub CloseOpenedForm(ByVal ChildFormName As String)
        Dim RetOpen As Boolean = False
        Try
            For Each frm As Form In Application.OpenForms
                If frm.Name.ToUpper = ChildFormName.ToUpper Then
                    frm.Close()
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - CloseOpenedForm]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "FUNCTIONS IN UC OF CONTAINER FORM..."

    ''' <summary>
    ''' True when defaultsas.existedcompanyinfo holds any row, for any year.
    ''' </summary>
    Public Function IsAnyCompanyExist(ByVal mySqlConn As MySqlConnection) As Boolean
        Dim RetValue As Boolean = False
        Dim Query As String = ""
        Try
            Query = "select * from defaultsas.existedcompanyinfo;"
            RetValue = GetData(Query, mySqlConn).Rows.Count > 0
        Catch ex As Exception
            RetValue = False
            Dim sMessage As String = "[SASIMS - IsAnyCompanyExist]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetValue
    End Function

    ''' <summary>
    ''' Checks companymaster in the connection's current database, not the defaultsas registry used
    ''' by IsAnyCompanyExist.
    ''' </summary>
    Public Function IsCompanyExist(ByVal CompanyID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Dim RetValue As Boolean = False
        Dim Query As String = ""
        Try
            Query = "select * from companymaster where (TrnasID=" & CompanyID & ");"
            RetValue = GetData(Query, mySqlConn).Rows.Count > 0
        Catch ex As Exception
            RetValue = False
            Dim sMessage As String = "[SASIMS - IsCompanyExist]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetValue
    End Function
#End Region

#Region "FORM INITIALIZER..."
    Public Sub SetAppearance(ByVal frm As Form, ByVal Lng As Language)


        Try
            With frm
                For Each ctrln As Control In .Controls
                    If TypeOf (ctrln) Is SimpleButton Then
                    End If
                Next
            End With
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - SetAppearance]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Puts a C1FlexGrid into the shared look. Adding, deleting, dragging, filtering, freezing,
    ''' merging and sorting are all switched off, only column resizing stays, and editing and
    ''' selection follow the arguments. Header cells get white bold centred text on cornflower blue,
    ''' and both header and normal cells get light grey borders.
    ''' </summary>
    Public Sub SetGridApperance(ByVal GridControl As C1FlexGrid, _
                                ByVal SelectionMode As SelectionModeEnum, _
                                ByVal AllowEditing As Boolean)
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
                .Styles.Fixed.BackColor = Color.CornflowerBlue
                .Styles.Fixed.ForeColor = Color.White
                .Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
                .Styles.Fixed.Font = New Font("Segoe UI Semibold", 9.75, FontStyle.Bold, GraphicsUnit.Point)
                .Styles.Fixed.Border.Direction = BorderDirEnum.Both
                .Styles.Fixed.Border.Color = Color.LightGray
                .Styles.Normal.Font = New Font("Segoe UI Semibold", 9.75, FontStyle.Regular, GraphicsUnit.Point)
                .Styles.Normal.Border.Direction = BorderDirEnum.Both
                .Styles.Normal.Border.Color = Color.LightGray
                .Styles.Highlight.BackColor = Color.RoyalBlue
            End With
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - SetGridApperance]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stretches one column to fill the space left in the grid: grid width minus the widths of the
    ''' other visible columns minus 20 pixels. Example: an 800-pixel grid whose other visible
    ''' columns are 150 and 200 wide gives the chosen column 430. Hidden columns are ignored, and an
    ''' index outside Cols makes the lookup throw into the Catch.
    ''' </summary>
    Public Sub SetGridColumnWidth(ByVal GridControl As C1FlexGrid, ByVal SetColumnIndex As Integer)
        Dim GridTotWdth As Integer = 0
        Try
            With GridControl
                For ij As Integer = 0 To .Cols.Count - 1
                    If .Cols(ij).Visible Then
                        If ij <> SetColumnIndex Then GridTotWdth += .Cols(ij).Width
                    End If
                Next
                .Cols(SetColumnIndex).Width = .Width - GridTotWdth - 20
            End With
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - SetGridColumnWidth]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GridTotWdth = 0
        End Try
    End Sub

    ''' <summary>
    ''' Colours that forms use for read-only grid cells: a pale grey background with black text.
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

    ''' <summary>
    ''' Fills an about or status panel. Company, product and major.minor version come from the
    ''' assembly. Host and server version come from the given connection or, when that is Nothing,
    ''' from a connection opened here with GetConnectionString and closed in Finally. If that
    ''' connection cannot be opened, the host, licence and database-version labels are blanked
    ''' without a dialog. The SOFT_OWNER and SOFT_DBVER rows of defaultsas.sysparam fill the
    ''' licence-to and database-version labels.
    ''' </summary>
    Public Sub SetApplicationInfo(ByVal LBLCOMPANY As LabelControl, _
                                  ByVal LBLPRODUCT As LabelControl, _
                                  ByVal LBLVERSION As LabelControl, _
                                  ByVal LBLLICENSETO As LabelControl, _
                                  ByVal LBLLICENSETYPE As LabelControl, _
                                  ByVal LBLDBVERSION As LabelControl, _
                                  ByVal LBLHOST As LabelControl, ByVal MYSQLCONN As MySql.Data.MySqlClient.MySqlConnection, _
                                  Optional ByVal LICX_BALANCE_DAYS As Integer = -1, Optional ByVal LICX_STATUS_MSG As String = "")
        Dim Query As String = ""
        Dim tmpTable As New DataTable
        Dim mySQLConX As MySqlConnection = Nothing
        Try
            LBLCOMPANY.Text = My.Application.Info.CompanyName
            LBLPRODUCT.Text = My.Application.Info.ProductName
            LBLVERSION.Text = My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString
            Query = "select * from defaultsas.sysparam;"
            If IsNothing(MYSQLCONN) Then
                mySQLConX = New MySqlConnection(GetConnectionString())
                Try
                    mySQLConX.Open()
                    tmpTable = GetData(Query, mySQLConX)
                    ' Server and Port reread Server.xml, so the host line shows the file's values
                    ' together with the server version of whichever connection was used.
                    LBLHOST.Text = mySQLConX.ServerVersion & "  " & Server & ":" & Port.ToString

                Catch ex As Exception
                    LBLHOST.Text = ""
                    LBLLICENSETO.Text = ""
                    LBLDBVERSION.Text = ""
                End Try

            Else
                tmpTable = GetData(Query, MYSQLCONN)
                LBLHOST.Text = MYSQLCONN.ServerVersion & "  " & Server & ":" & Port.ToString
            End If
            If tmpTable.Rows.Count > 0 Then
                For Each tmpDrow As DataRow In tmpTable.Rows
                    Select Case tmpDrow("parname").ToString.ToUpper
                        Case "SOFT_OWNER"
                            LBLLICENSETO.Text = tmpDrow("parvalue").ToString.ToUpper
                        Case "SOFT_DBVER"
                            LBLDBVERSION.Text = tmpDrow("parvalue").ToString.ToUpper
                    End Select
                Next
            End If
            ' The licence text is chosen by the first phrase found in LICX_STATUS_MSG, ignoring
            ' case, in this order: DEVELOPER, PIRATED, LICENSE REMAINING, NEW ACTIVATION. All of
            ' these stay red; only an unmatched message gives "ERP" in black. For example,
            ' "License remaining" with LICX_BALANCE_DAYS 12 shows "12 day(s) Remaining", and an
            ' empty message shows "ERP".
            LBLLICENSETYPE.ForeColor = Color.Red
            If LICX_STATUS_MSG.ToUpper.Contains("DEVELOPER") Then
                LBLLICENSETYPE.Text = "Development Mode"
            Else
                If LICX_STATUS_MSG.ToUpper.Contains("PIRATED") Then
                    LBLLICENSETYPE.Text = "Pirated Version"
                Else
                    If LICX_STATUS_MSG.ToUpper.Contains("LICENSE REMAINING") Then
                        LBLLICENSETYPE.Text = LICX_BALANCE_DAYS & " day(s) Remaining"
                    Else
                        If LICX_STATUS_MSG.ToUpper.Contains("NEW ACTIVATION") Then
                            LBLLICENSETYPE.Text = "Activation Pending"
                        Else
                            LBLLICENSETYPE.ForeColor = Color.Black
                            LBLLICENSETYPE.Text = "ERP"
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - SetApplicationInfo]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmpTable.Dispose()
            If Not IsNothing(mySQLConX) Then
                If Not mySQLConX.State = ConnectionState.Closed Then
                    mySQLConX.Close()
                End If
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Builds an item code from the first two characters of the name, uppercased and trimmed, plus
    ''' a serial of at least three digits: one more than the largest cdnum among items whose itcode
    ''' starts with that prefix. "Bolt" with existing serials 1 and 2 gives "BO003", and no match
    ''' gives "BO001". Serials from 1000 up print all their digits, as in "BO1000". A name such as
    ''' "A bolt" gives the prefix "A" after trimming, and if GetMaxNo fails the code ends in "000".
    ''' </summary>
    Public Function GenerateProductCode(ByVal ProductName As String, ByVal mySqlConn As MySqlConnection) As String
        Dim RetCode As String = ""
        Dim tmpStr As String = ""
        Dim RsTableP As New DataTable
        Dim iPart As String = Mid(ProductName, 1, 2).ToUpper.Trim
        Dim iSeries As Integer = 0
        Try
            ' The prefix is escaped with MySqlHelper.EscapeString before going into the LIKE text,
            ' and the trailing % makes it a starts-with match.
            iSeries = GetMaxNo("itemmaster", "cdnum", mySqlConn, "itcode like '" & MySqlHelper.EscapeString(iPart) & "%'")
            RetCode = iPart & iSeries.ToString("000")
        Catch ex As Exception
            RetCode = ""
            Dim sMessage As String = "[SASIMS - GenerateProductCode]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            RsTableP.Dispose()
        End Try
        Return RetCode
    End Function

#Region "COMMON FUNCTIONS FOR TRANSACTIONS..."

    ''' <summary>
    ''' Fills in the next voucher and invoice numbers for a company and menu type. The voucher
    ''' number is GetMaxNo over VoucherNo, and Tag 0 on that box marks the voucher as new. When
    ''' IsThisPurchase is False, the invoice number is the next billno, prefixed with the non-digit
    ''' characters of the previous voucher's Bill text. For example, if voucher 41 had Bill "INV41"
    ''' and the largest billno is 41, the box shows "INV42" and its Tag holds "42". A purchase keeps
    ''' the invoice text the user typed and copies it into Tag.
    ''' </summary>
    Public Sub GenerateVoucherInvoiceNumber(ByVal Parant As Form,
                                            ByVal VoucherTextEdit As TextEdit,
                                            ByVal InvoiceTextEdit As TextEdit,
                                            ByVal CompanyID As Integer,
                                            ByVal MenuType As Integer, ByVal mySqlConn As MySqlConnection, Optional ByVal IsThisPurchase As Boolean = False)
        Dim Query As String = ""
        Dim VoucherNo As Long = 0
        Dim RetStrInvoice As String = ""
        Dim RetStrInvoice_X As String = ""
        Dim tmpInvoiceStr As String = ""
        Dim RsTable As New DataTable

        Try
            VoucherNo = GetMaxNo("billmaster", "VoucherNo", mySqlConn, "CoID=" & CompanyID & " and MenuType=" & MenuType)
            VoucherTextEdit.Text = VoucherNo
            VoucherTextEdit.Tag = 0
            If Not IsThisPurchase Then
                RetStrInvoice = GetMaxNo("billmaster", "billno", mySqlConn, "CoID=" & CompanyID & " and MenuType=" & MenuType)
                ' The first voucher (number 1) has no predecessor, so the invoice gets no prefix;
                ' a purely numeric previous Bill also leaves the prefix empty.
                If VoucherNo > 1 Then
                    Query = "select Bill from billmaster where (CoID=" & CompanyID & ") and (MenuType=" & MenuType & ") and (VoucherNo=" & VoucherNo - 1 & ");"
                    RsTable = GetData(Query, mySqlConn)
                    If RsTable.Rows.Count > 0 Then
                        tmpInvoiceStr = RsTable.Rows(0)("Bill")
                        If Not IsNumeric(tmpInvoiceStr) Then
                            ' Every non-digit is collected wherever it stands, so a previous Bill
                            ' of "A12B" gives the prefix "AB".
                            For ij As Integer = 1 To tmpInvoiceStr.Length
                                If Not IsNumeric(Mid(tmpInvoiceStr, ij, 1)) Then
                                    RetStrInvoice_X &= Mid(tmpInvoiceStr, ij, 1)
                                End If
                            Next
                        Else


                        End If
                    End If
                End If
                ' The text shows prefix plus number, while Tag keeps only the number.
                InvoiceTextEdit.Text = RetStrInvoice_X & RetStrInvoice
                InvoiceTextEdit.Tag = RetStrInvoice

            Else
                InvoiceTextEdit.Tag = InvoiceTextEdit.Text
            End If

        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GenerateVoucherInvoiceNumber]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            RsTable.Dispose()
        End Try
    End Sub

    Public Function GetReferenceMenuType(ByVal menuType As Integer, ByVal mysqlConn As MySqlConnection) As Integer
        Dim RetValue As Integer = 0
        Dim qText As String = ""
        Dim tmpTable As New DataTable
        Dim dr As MySqlDataReader = Nothing
        Try
            qText = "select "

        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetReferenceMenuType]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dr) Then dr.Close()
            tmpTable.Dispose()
        End Try
        Return RetValue
    End Function
#End Region

#Region "COMMON FUNCTIONS FOR GRID CONTROL..."

    ''' <summary>
    ''' Key handler result for list grids, with three outcomes. A positive number is the id read
    ''' from IDColumnIndex of the current row when Enter is pressed outside edit mode. -1 means
    ''' Enter was pressed but there is no usable id: edit mode, an id of 0 or blank, or a grid with
    ''' only its header row. 0 means nothing to act on, such as arrow keys or any key with Ctrl,
    ''' Shift or Alt held. Example: Enter on a row whose id cell shows "17" returns 17 and marks the
    ''' key handled.
    ''' </summary>
    Public Function PointGridControlRow(ByVal GridControl As C1FlexGrid, ByVal e As KeyEventArgs, ByVal k As Keys, ByVal IDColumnIndex As Integer, ByVal EditMode As Boolean) As Integer
        Dim RetVlue As Integer = 0
        Try
            If GridControl.Rows.Count > 1 Then
                If Not e.Control And Not e.Shift And Not e.Alt Then
                    ' Row 0 is the header, so Up stops at row 1 and Down stops at the last row.
                    If k = Keys.Up Then
                        If GridControl.Row > 1 Then
                            GridControl.Row -= 1
                            e.Handled = False
                        End If
                    End If
                    If k = Keys.Down Then   'NEED TO DOUBLE THE CODE...DUE TO CONFUSION CREATED FROM THE GRID
                        If GridControl.Row < GridControl.Rows.Count - 1 Then
                            GridControl.Row += 1
                            e.Handled = False
                        End If
                    End If
                    If k = Keys.Enter Then
                        If Not EditMode Then
                            RetVlue = Val(GridControl.GetDataDisplay(GridControl.Row, IDColumnIndex))
                            If RetVlue = 0 Then
                                RetVlue = -1
                            Else
                                e.Handled = True
                            End If
                        Else
                            RetVlue = -1
                            e.Handled = True
                        End If
                    End If

                End If
            Else
                If k = Keys.Enter Then
                    RetVlue = -1
                End If
            End If

        Catch ex As Exception
            RetVlue = 0
            Dim sMessage As String = "[SASIMS - PointGridControlRow]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetVlue
    End Function

#End Region

#Region "VOUCHER SPECIFIC FUNCTIONS..."

    ''' <summary>
    ''' Returns menu rows for transactions (menu_for 'T') or inventories ('I'), in TrnasID order,
    ''' leaving out rows whose MenuType is 0 or less.
    ''' </summary>
    Public Function GetMenuData(ByVal MENUTYPES As MENUTYPE, ByVal mySQLConn As MySqlConnection) As DataTable
        Dim RetTable As New DataTable
        Dim Query As String = ""
        Try
            Select Case MENUTYPES
                Case MENUTYPE.TRANSACTIONS
                    Query = "select * from menumaster where (menu_for='T') and (MenuType>0) order by TrnasID;"
                Case MENUTYPE.INVENTORIES
                    Query = "select * from menumaster where (menu_for='I') and (MenuType>0) order by TrnasID;"
            End Select
            RetTable = GetData(Query, mySQLConn)
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetMenuData]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
        Return RetTable
    End Function

    ''' <summary>
    ''' Returns the print layout name stored for a menu type and company in defaultsas.prn_default,
    ''' or "" when none is set or the lookup fails.
    ''' </summary>
    Public Function GetDefaultPrintLayout(ByVal MENUTYPE As Integer, ByVal COMPANYID As Integer, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As String
        Dim RetValue As String = ""
        Dim Query As String = ""
        Dim tmpTable As New DataTable
        Try
            Query = "select prn_name from defaultsas.prn_default where (menutype=" & MENUTYPE & ") and (coid=" & COMPANYID & ");"
            tmpTable = GetData(Query, mysqlconn)
            If tmpTable.Rows.Count > 0 Then
                RetValue = tmpTable.Rows(0)("prn_name")
            End If
        Catch ex As Exception
            RetValue = ""
            Dim sMessage As String = "[SASIMS - GetDefaultPrintLayout]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmpTable.Dispose()
        End Try
        Return RetValue
    End Function

    ''' <summary>
    ''' Returns the account's LEVELS value through Val, so blank or non-numeric text gives 0, as
    ''' does a missing account.
    ''' </summary>
    Public Function GetRateLevelFromMaster(ByVal acid As Integer, ByVal mysqlConn As MySqlConnection) As Integer
        Dim RetValue As Integer = 0
        Dim Query As String = ""
        Dim tmpTable As New DataTable
        Try
            Query = "select LEVELS from accountmaster where (TrnasID=" & acid & ");"
            tmpTable = GetData(Query, mysqlConn)
            If tmpTable.Rows.Count > 0 Then
                RetValue = Val(tmpTable.Rows(0)("LEVELS"))
            End If
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetRateLevelFromMaster]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmpTable.Dispose()
        End Try
        Return RetValue
    End Function

    ''' <summary>
    ''' Deletes the ledger lines of one voucher from garretra. A non-zero ALCODE limits the delete
    ''' to lines with that ALCode, while 0 removes every line of the voucher.
    ''' </summary>
    Public Function DeleteLedgerEntries(ByVal VOUCHER As Integer, ByVal COMPANYID As Integer, ByVal MENUTYPE As Integer, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection, Optional ByVal ALCODE As Integer = 0) As Boolean
        Dim RetValue As Boolean = False
        Dim Query As String = ""
        Try
            If ALCODE <> 0 Then
                Query = "delete from garretra where (VoucherNo=" & VOUCHER & ") and (CompanyID=" & COMPANYID & ") and (MenuType=" & MENUTYPE & ") and (ALCode=" & ALCODE & "); commit;"
            Else
                Query = "delete from garretra where (VoucherNo=" & VOUCHER & ") and (CompanyID=" & COMPANYID & ") and (MenuType=" & MENUTYPE & "); commit;"
            End If
            RetValue = ExecuteQuery(Query, mysqlconn)

        Catch ex As Exception
            RetValue = False
            Dim sMessage As String = "[SASIMS - DeleteLedgerEntries]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
        Return RetValue
    End Function

    ''' <summary>
    ''' Removes every add/less line tied to one bill and commits at once.
    ''' </summary>
    Public Function DeleteBillAddLessTransactions(ByVal BILLID As Integer, ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As Boolean
        Dim RetValue As Boolean = False
        Dim Query As String = ""
        Try
            Query = "delete from bill_add_less_trans where (billtransid=" & BILLID & "); commit;"
            RetValue = ExecuteQuery(Query, mysqlconn)
        Catch ex As Exception
            RetValue = False
            Dim sMessage As String = "[SASIMS - DeleteBillAddLessTransactions]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
        Return RetValue
    End Function
    ''' <summary>
    ''' Fills the tax fields of an existing row for one item. The row is first reset to neutral
    ''' values (blank description, 0 percent, POST "0" and so on), so an item without a matching
    ''' addless_master entry, or with ENABLE_VAT other than 1, reads as untaxed. The inner join
    ''' returns nothing when ADDLESS_ID matches no addless_master row. dRow must already have all
    ''' eight columns set here, or the first assignment throws into the Catch, which shows a
    ''' warning.
    ''' </summary>
    Public Sub GetVATDataOfProduct(ByVal itemID As Integer, ByVal dRow As DataRow, ByVal mySqlConn As MySqlConnection)
        Dim ratesTable As New DataTable
        Dim Query As String = ""
        Try

            dRow("AL_DESC") = " "
            dRow("VATPERCENTAGE") = 0
            dRow("KIND") = " "
            dRow("CAL_BILL_AMT") = "0"
            dRow("POST") = "0"
            dRow("AL_ID") = 0
            dRow("AL_AC_ID") = 0
            dRow("RATEINCVAT") = "0"
            Query = "select addless_master.ALDescptn AS AL_DESC," & _
                        "addless_master.RateAmount as VATPERCENTAGE," & _
                        "addless_master.ALBehavior AS KIND," & _
                        "addless_master.ALCalWithBillAmt AS CAL_BILL_AMT," & _
                        "addless_master.ALAcPosting AS POST," & _
                        "addless_master.TrnasID AS AL_ID," & _
                        "addless_master.AcTrnasID AS AL_AC_ID," & _
                        "itemmaster.RATEINCOFVAT AS RATEINCVAT," & _
                        "itemmaster.ENABLE_VAT AS ENBL" & _
                        " from itemmaster inner join addless_master on (addless_master.TrnasID=itemmaster.ADDLESS_ID) where (itemmaster.trnasid=" & itemID & ");"
            ratesTable = GetData(Query, mySqlConn)

            For Each ratesDRow As DataRow In ratesTable.Rows
                ' ENABLE_VAT is 1 only when SaveProductMaster found the tax description, so this
                ' check follows that rule.
                If Val(ratesDRow("ENBL")) = 1 Then
                    dRow("AL_DESC") = ratesDRow("AL_DESC")
                    dRow("VATPERCENTAGE") = ratesDRow("VATPERCENTAGE")
                    dRow("KIND") = ratesDRow("KIND")
                    dRow("CAL_BILL_AMT") = ratesDRow("CAL_BILL_AMT")
                    dRow("POST") = ratesDRow("POST")
                    dRow("AL_ID") = ratesDRow("AL_ID")
                    dRow("AL_AC_ID") = ratesDRow("AL_AC_ID")
                    dRow("RATEINCVAT") = ratesDRow("RATEINCVAT")
                End If
            Next
        Catch ex As Exception
            Dim sMessage As String = "[GetVATDataOfProduct]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ratesTable.Dispose()
        End Try
    End Sub

    Public Function LoadInvoiceMaster(ByVal VHNO As Integer, ByVal COMPANYID As Integer, _
                                      ByVal MENUTYPE As Integer, _
                                      ByVal mysqlconn As MySqlConnection, _
                                      Optional ByVal BILNO As String = "", _
                                      Optional ByVal MSTID As Integer = 0) As DataTable
        Dim RetTable As New DataTable
        Dim Query As String = ""
        Try
            If MSTID = 0 Then
                If BILNO.Trim.Length = 0 Then
                    Query = "select ifnull(concat(b.acname,' [',b.accode,']'),space(1)) as book," & _
                            "ifnull(concat(p.acname,' [',p.accode,']'),space(1)) as party,billmaster.* from billmaster " & _
                            "left join accountmaster b on (b.trnasid=billmaster.mnuactransid) left join accountmaster p " & _
                            "on (p.trnasid=billmaster.actrnasid) where " & _
                            "(billmaster.voucherno=" & VHNO & ") and " & _
                            "(billmaster.coid=" & COMPANYID & ") and " & _
                            "(billmaster.menutype=" & MENUTYPE & ");"
                Else
                    Query = "select ifnull(concat(b.acname,' [',b.accode,']'),space(1)) as book," & _
                            "ifnull(concat(p.acname,' [',p.accode,']'),space(1)) as party,billmaster.* from billmaster " & _
                            "left join accountmaster b on (b.trnasid=billmaster.mnuactransid) left join accountmaster p " & _
                            "on (p.trnasid=billmaster.actrnasid) where " & _
                            "(billmaster.Bill=@p0) and " & _
                            "(billmaster.coid=" & COMPANYID & ") and " & _
                            "(billmaster.menutype=" & MENUTYPE & ");"
                End If

            Else
                Query = "select ifnull(concat(b.acname,' [',b.accode,']'),space(1)) as book," & _
                            "ifnull(concat(p.acname,' [',p.accode,']'),space(1)) as party,billmaster.* from billmaster " & _
                            "left join accountmaster b on (b.trnasid=billmaster.mnuactransid) left join accountmaster p " & _
                            "on (p.trnasid=billmaster.actrnasid) where " & _
                            "(billmaster.TrnasID=" & MSTID & ");"
            End If
            RetTable = GetParamData(Query, mysqlconn, BILNO)
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - LoadInvoiceMaster]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetTable
    End Function

    ''' <summary>
    ''' Returns all line rows of a bill from btrans, or from the table named in READINGTABLE when
    ''' given, ordered by trnasid. The table must have a billtransid column.
    ''' </summary>
    Public Function LoadInvoiceTransactions(ByVal BILLID As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal READINGTABLE As String = "btrans") As DataTable
        Dim RetTable As New DataTable
        Dim Query As String = "select * from `" & READINGTABLE & "` where (billtransid=" & BILLID & ") order by trnasid;"
        Try
            RetTable = GetData(Query, mysqlconn)

        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - LoadInvoiceTransactions]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return RetTable
    End Function


    ''' <summary>
    ''' After a Yes/No confirmation whose default button is No, deletes a bill and its dependent
    ''' rows: header, add/less lines, btrans and ctrans lines, and garretra ledger lines for the
    ''' same menu type and company. Each statement is followed by its own commit, so deletes that
    ''' already ran stay in place if a later one fails. A TRNASID of 0 or less, a No answer or a
    ''' TBLE other than BILLMASTER returns False and sends nothing.
    ''' </summary>
    Public Function DeleteVoucher(ByVal TBLE As Enumerations.SYNC_TBLE, ByVal VHNO As Integer, ByVal COID As Integer, ByVal MENUTYPE As Integer, ByVal TRNASID As Integer, ByVal mysqlConn As MySqlConnection) As Boolean
        Dim RetValue As Boolean = False
        Dim Query As String = ""
        Dim DataSaver As New DataSaver
        Try

            If TRNASID > 0 Then
                If XtraMessageBox.Show("Are you sure you want to delete this voucher?", My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Select Case TBLE
                        Case Enumerations.SYNC_TBLE.BILLMASTER
                            Query = "delete from billmaster where (trnasid=" & TRNASID & "); commit;"
                            ' All statements are collected into one text and sent in a single
                            ' ExecuteQuery call, so a failure produces one dialog for the whole
                            ' batch.
                            Query &= "delete from bill_add_less_trans where (billtransid=" & TRNASID & "); commit;"
                            Query &= "delete from btrans where (billtransid=" & TRNASID & "); commit;"
                            Query &= "delete from ctrans where (billtransid=" & TRNASID & "); commit;"

                            Query &= "delete from garretra where (billid=" & TRNASID & ") and (menutype=" & MENUTYPE & ") and (companyid=" & COID & "); commit;"

                    End Select
                    If Query.Trim.Length > 0 Then RetValue = ExecuteQuery(Query, mysqlConn)
                End If
            Else

            End If
        Catch ex As Exception
            RetValue = False
            Dim sMessage As String = "[SASIMS - DeleteVoucher]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DataSaver = Nothing
        End Try
        Return RetValue
    End Function

#End Region

#Region "IMPORTANT FUNCTION FOR IMS MODULE..."
    'CREATING AND RETURNING VOUCHER ID FOR STOCK INWARD
    Public Function ManageStockInwardBook(ByRef AccountName As String, ByVal mysqlConn As MySqlConnection) As Integer
        ' Returns the id of the account whose accode is XSTKINW and passes its stored name back
        ' through AccountName, creating the account first when absent. A new account takes its id
        ' from GetMaxNo, uses that id as its own group id, and gets actype 1, ac_tr_type IMSI and
        ' the default name. A failed insert returns 0 and sets AccountName to "". An existing
        ' account keeps its stored name, even if it was renamed.
        Dim AcID As Integer = 0
        Dim Query As String = ""
        Dim res As New DataTable
        Dim UNQ_IDT As String = "XSTKINW"
        Dim ACNAME As String = "STOCK INWARD ACCOUNT (IMS)"
        Try

            Query = "select trnasid,acname from accountmaster where (accode='" & UNQ_IDT & "');"
            res = GetData(Query, mysqlConn)
            If res.Rows.Count > 0 Then
                ACNAME = res.Rows(0)("acname")
                AcID = Val(res.Rows(0)("trnasid"))
            Else
                AcID = GetMaxNo("accountmaster", "trnasid", mysqlConn)
                Query = "insert into accountmaster (trnasid,acgrpid,acname,accode,actype,ac_tr_type) values (" & AcID & "," & AcID & ",'" & ACNAME & "','" & UNQ_IDT & "'," & 1 & ",'IMSI'); commit;"
                If Not ExecuteQuery(Query, mysqlConn) Then
                    ACNAME = ""
                    AcID = 0
                End If
            End If
            AccountName = ACNAME
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - ManageStockInwardBook]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(res) Then res.Dispose()
        End Try
        Return AcID
    End Function
    'CREATING AND RETURNING VOUCHER ID FOR STOCK OUTWARD
    Public Function ManageStockOutwardBook(ByRef AccountName As String, ByVal mysqlConn As MySqlConnection) As Integer
        ' Same as ManageStockInwardBook, but for the outward account, keyed by accode XSTKOUT and
        ' created with ac_tr_type IMSO.
        Dim AcID As Integer = 0
        Dim Query As String = ""
        Dim res As New DataTable
        Dim UNQ_IDT As String = "XSTKOUT"
        Dim ACNAME As String = "STOCK OUTWARD ACCOUNT (IMS)"
        Try

            Query = "select trnasid,acname from accountmaster where (accode='" & UNQ_IDT & "');"
            res = GetData(Query, mysqlConn)
            If res.Rows.Count > 0 Then
                ACNAME = res.Rows(0)("acname")
                AcID = Val(res.Rows(0)("trnasid"))
            Else
                AcID = GetMaxNo("accountmaster", "trnasid", mysqlConn, "")
                Query = "insert into accountmaster (trnasid,acgrpid,acname,accode,actype,ac_tr_type) values (" & AcID & "," & AcID & ",'" & ACNAME & "','" & UNQ_IDT & "'," & 1 & ",'IMSO'); commit;"
                If Not ExecuteQuery(Query, mysqlConn) Then
                    ACNAME = ""
                    AcID = 0
                End If
            End If
            AccountName = ACNAME
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - ManageStockOutwardBook]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(res) Then res.Dispose()
        End Try
        Return AcID
    End Function

    ''' <summary>
    ''' Stock is total pieces in (ppcs) minus total pieces out (spcs) over the item's ims_biltrans
    ''' rows, so purchases of 10 and 5 with a sale of 4 give 11. An item with no rows returns 0. Val
    ''' gives a Double that VB rounds to the nearest integer on assignment, with halves going to the
    ''' even number.
    ''' </summary>
    Public Function GetProductStock(ByVal itemcode As Integer, ByVal mysqlConn As MySqlConnection) As Integer
        Dim RetValue As Integer = 0
        Dim Query As String = ""
        Dim Res As New DataTable
        Try
            Query = "select ifnull(sum(ims_biltrans.ppcs)-sum(ims_biltrans.spcs),0) as stock " & _
                    "from ims_biltrans " & _
                    "where (ims_biltrans.itemcode = " & itemcode & ") group by ims_biltrans.itemcode;"
            Res = GetData(Query, mysqlConn)
            If Res.Rows.Count > 0 Then
                RetValue = Val(Res.Rows(0)("stock"))
            End If
        Catch ex As Exception
            Dim sMessage As String = "[SASIMS - GetProductStock]" & vbCrLf & ex.Message
            XtraMessageBox.Show(sMessage, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(Res) Then Res.Dispose()
        End Try
        Return RetValue
    End Function

    ''' <summary>
    ''' Pure arithmetic with no database access: inward adds the pieces to the stock and outward
    ''' subtracts them, so 11 in stock with 4 going out gives 7. The result may go below zero.
    ''' </summary>
    Public Function GetCurrentProductStock(ByVal IsthisInward As Boolean, ByVal current_stock As Integer, ByVal current_pcs As Integer) As Integer
        Dim retVal As Integer = 0
        If IsthisInward Then
            retVal = current_stock + current_pcs
        Else
            retVal = current_stock - current_pcs
        End If
        Return retVal
    End Function
#End Region

End Class
