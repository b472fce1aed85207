' Decides whether the application is licensed, and whether a transaction date falls inside the
' licensed period, from values in the MySQL sysparam table and the registry. The constructor fixes
' the thread culture and loads the activation date and day count through GetDBExtenders.
' IsLicensed opens a fresh connection, reloads the ID, key and edition through GetDBValues, then
' hands control to CheckLicense. CheckLicense picks a path by srv.IsthisServer and combines
' registry checks from Kernel, the remaining-day count and key validation through Security. Each
' private method catches its exceptions and shows them in a message box instead of throwing.
Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Public Class Licensing
    Inherits LicensingDispose
#Region " MEMBERS DECLARATION "

    ''' <summary>
    ''' Stored SOFT_ID value, filled by GetDBValues; on the server path it must equal the serial
    ''' Security generates.
    ''' </summary>
    Private _SOFT_ID As String
    Private _SOFT_KEY As String
    Private _DB_SOFT_ID As String
    ''' <summary>
    ''' Activation date as text, from the row named after the SOFT_ID value plus _DT.
    ''' </summary>
    Private _SOFT_DT As String
    ''' <summary>
    ''' Licensed day count as text, from the row named after the SOFT_ID value plus _DA.
    ''' </summary>
    Private _SFT_DAY As String
    ''' <summary>
    ''' Passed to ValidateApplicationKey: 0 for the EDU edition or when no SOFT_EDITION row exists,
    ''' 1 for any other edition.
    ''' </summary>
    Private APP_MODE As Integer

    Public Sub New()
        ' en-GB makes IsDate and Date.Parse read stored and entered dates as day/month/year,
        ' whatever the machine's regional settings.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB", False)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("en-GB", False)
        _SOFT_ID = ""
        _SOFT_KEY = ""
        _DB_SOFT_ID = ""
        _SOFT_DT = ""
        _SFT_DAY = ""
        APP_MODE = 0

        GetDBExtenders()
    End Sub

#End Region

#Region " PROPERTIES DECLARATION "

    Public ReadOnly Property AllowThisDate(ByVal pEntryDate As String) As Boolean
        Get
            AllowThisDate = False
            Dim REPORT As String = ""

            If IsDate(pEntryDate) Then
                ' The last allowed day is the activation date plus TotalDays. With 30 days, an
                ' entry 30 days after activation passes and one 31 days after shows the expiry
                ' message. Text that is not a date returns False with no message.
                If Date.Parse(pEntryDate) <= DateAdd(DateInterval.Day, TotalDays, Date.Parse(ActivatedDate)) Then
                    AllowThisDate = True
                Else
                    REPORT = My.Application.Info.Title & " has expired. You can't make any more transactions." & vbCrLf & vbCrLf & _
                             "To register or license extension, contact below address: " & vbCrLf & My.Application.Info.CompanyName.ToUpper & vbCrLf & _
                             "12 EXAMPLE STREET, SAMPLE CITY." & vbCrLf & "Phone: 555-0100."
                    MessageBox.Show(REPORT, My.Application.Info.Title & " - Licensing", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivatedDate() As String
        Get
            Return _SOFT_DT
        End Get
    End Property

    Public ReadOnly Property TotalDays() As Integer
        Get
            ' Val reads leading digits, so blank text gives 0.
            Return CInt(Val(_SFT_DAY))
        End Get
    End Property

    Public ReadOnly Property RemainingDays() As Long
        Get
            'C'est dans le cas ou les enregistrements sont dans la base de donnees et on effectue pas une activation
            If _SFT_DAY.Trim.Length = 0 And _SOFT_DT.Trim.Length = 0 Then
                Return 0
            End If
            Dim remains As Long = 0
            ' Expiry day is the activation date plus the licensed days. The count runs in whole
            ' days from today, so it turns negative once the period has passed.
            Dim MajorityDate As Date = DateAdd(DateInterval.Day, Val(_SFT_DAY), Date.Parse(_SOFT_DT))

            remains = DateDiff(DateInterval.Day, Now.Date, MajorityDate)
            ' A count above the licensed total means today is before the activation date, which
            ' gives 0. Example: 30 days activated 10 days ago gives 20; activated 35 days ago
            ' gives -5.
            If remains > Val(_SFT_DAY) Then
                Return (0)
            End If
            Return (remains)
        End Get
    End Property

    Public ReadOnly Property IsLicensed() As Boolean
        Get
            ' Each read reruns the full check, opening a new connection and re-reading sysparam.
            Return Me.License
        End Get
    End Property

#End Region

#Region " METHODS DECLARATION "
    Private Function License() As Boolean
        License = False
        Dim CONN As MySqlConnection = Nothing
        Try
            Using srv As New Server("defaultsas")
                CONN = srv.CreateConnection
                Dim gettings As Boolean = GetDBValues(CONN)
                ' If sysparam could not be read, CheckLicense is skipped and the result stays
                ' False.
                If gettings Then
                    Dim _idThisServer As Boolean = srv.IsthisServer
                    License = CheckLicense(_idThisServer)
                End If
                srv.CloseConnection()
            End Using
        Catch ex As Exception
            License = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Licensing [License]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Closes the connection if an exception left it open.
            If Not IsNothing(CONN) Then
                If Not CONN.State = ConnectionState.Closed Then
                    CONN.Close()
                End If
            End If
        End Try
    End Function

    Private Function CheckLicense(ByVal pIsServer As Boolean) As Boolean
        ' Select Case compares pIsServer with this True value. The first branch is therefore the
        ' server path, and Case Else is the other path.
        Dim ALLOW_APP_LAUNCHER As Boolean = True
        CheckLicense = False
        Try
            Select Case pIsServer
                Case ALLOW_APP_LAUNCHER
                    Using regKernel As New Kernel
                        ' On the server the registry subkey must open, or the result stays False.
                        If regKernel.CheckRegOpenSubKey() Then
                            ' A matching development key grants the license without the day,
                            ' registry-key or database-key checks.
                            If regKernel.DecryptDevelopmentKey.ToUpper <> "GALNEREN" Then
                                ' Zero or negative remaining days block the license before any key
                                ' is checked.
                                If RemainingDays > 0 Then
                                    Dim RegValidation As Boolean = ValidateRegSerialKeys(regKernel.GetRegSerialKey, regKernel.GetRegProductKey)
                                    If RegValidation Then CheckLicense = ValidateDBKeys(pIsServer)
                                End If
                            Else
                                CheckLicense = True
                            End If
                        End If
                    End Using
                Case Else
                    Using regKernel As New Kernel
                        ' Off the server there is no day check. Without the subkey, the database
                        ' keys alone decide.
                        If regKernel.CheckRegOpenSubKey() Then
                            If regKernel.DecryptDevelopmentKey.ToUpper <> "GALNEREN" Then
                                CheckLicense = ValidateDBKeys(pIsServer)
                            Else
                                CheckLicense = True
                            End If
                        Else
                            CheckLicense = ValidateDBKeys(pIsServer)
                        End If
                    End Using
            End Select
        Catch ex As Exception
            CheckLicense = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Licensing [CheckLicense]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    Private Function ValidateRegSerialKeys(ByVal pserialKey As String, ByVal pRegKey As String) As Boolean
        ValidateRegSerialKeys = False
        Try
            Using super_key As New Security
                ' The registry serial must equal a freshly generated serial before the product key
                ' is validated in the current APP_MODE.
                If pserialKey = super_key.GenerateApplicationSerial() Then
                    ValidateRegSerialKeys = super_key.ValidateApplicationKey(pRegKey, pserialKey, APP_MODE)
                End If
            End Using
        Catch ex As Exception
            ValidateRegSerialKeys = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Licensing [ValidateRegSerialKeys]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    Private Function ValidateDBKeys(ByVal pIsServer As Boolean) As Boolean
        ValidateDBKeys = False
        Try
            ' A blank ID or key leaves the result False without calling Security.
            If _SOFT_ID.Trim.Length > 0 And _SOFT_KEY.Trim.Length > 0 Then
                Using super_key As New Security
                    Select Case pIsServer
                        Case True
                            Dim MYKEY As String = super_key.GenerateApplicationSerial()
                            ' Only the server compares the stored ID with a generated serial.
                            ' Elsewhere the stored key is validated against the stored ID as
                            ' given.
                            If _SOFT_ID = MYKEY Then
                                ValidateDBKeys = super_key.ValidateApplicationKey(_SOFT_KEY, _SOFT_ID, APP_MODE)
                            End If
                        Case False
                            ValidateDBKeys = super_key.ValidateApplicationKey(_SOFT_KEY, _SOFT_ID, APP_MODE)
                    End Select
                End Using
            End If
        Catch ex As Exception
            ValidateDBKeys = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Licensing [ValidateDBKeys]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    Private Function GetDBValues(ByVal pCONN As MySqlConnection) As Boolean
        GetDBValues = False
        Using sysparam_tbl As New DataTable
            Try
                Using _da As New MySqlDataAdapter("SELECT * FROM sysparam;", pCONN)
                    _da.Fill(sysparam_tbl)
                End Using
                If sysparam_tbl.Rows.Count > 0 Then
                    For Each sysparam As DataRow In sysparam_tbl.Rows
                        ' Names are matched trimmed and case-insensitively. When a name repeats,
                        ' the last row wins.
                        If sysparam("parname").ToString.Trim.ToUpper = "SOFT_ID" Then _SOFT_ID = sysparam("parvalue").ToString
                        If sysparam("parname").ToString.Trim.ToUpper = "SOFT_KEY" Then _SOFT_KEY = sysparam("parvalue").ToString
                        If sysparam("parname").ToString.Trim.ToUpper = "SOFT_EDITION" Then
                            ' The value is upper-cased but not trimmed.
                            If sysparam("parvalue").ToString.ToUpper = "EDU" Then
                                APP_MODE = 0
                            Else
                                APP_MODE = 1
                            End If
                        End If
                    Next
                End If
                ' An empty table still returns True with the fields unchanged, so ValidateDBKeys
                ' then fails on a blank ID or key.
                GetDBValues = True
            Catch ex As Exception
                GetDBValues = False
                MessageBox.Show(ex.Message, My.Application.Info.Title & " - Licensing [GetDBValues]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Using
    End Function

    Private Sub GetDBExtenders()
        Dim ID As String = ""
        Using _db_table As New DataTable
            Dim sql_query As String = ""
            Try
                ' The SOFT_ID value names the other two rows: the next queries look up that value
                ' followed by _DT and then _DA.
                sql_query = "SELECT parvalue FROM sysparam WHERE (parname LIKE 'SOFT_ID');"
                Using srv As New Server("defaultsas")
                    Using _da As New MySqlDataAdapter(sql_query, srv.CreateConnection)
                        ' All three fills append to one table. Row 0 therefore stays the ID row
                        ' that later names are built from, and rows 1 and 2 hold the date and day
                        ' count when each query finds one row.
                        _da.Fill(_db_table)
                    End Using
                    sql_query = "SELECT parvalue FROM sysparam WHERE (parname LIKE @parname);"
                    Using _da As New MySqlDataAdapter(sql_query, srv.CreateConnection)
                        _da.SelectCommand.Parameters.AddWithValue("@parname", _db_table.Rows(0).Item("parvalue") & "_DT")
                        _da.Fill(_db_table)
                    End Using
                    sql_query = "SELECT parvalue FROM sysparam WHERE (parname LIKE @parname);"
                    Using _da As New MySqlDataAdapter(sql_query, srv.CreateConnection)
                        _da.SelectCommand.Parameters.AddWithValue("@parname", _db_table.Rows(0).Item("parvalue") & "_DA")
                        _da.Fill(_db_table)
                    End Using
                    srv.CloseConnection()
                End Using

                ' One row means no activation rows were found, so the date and day count stay
                ' blank and RemainingDays returns 0.
                If _db_table.Rows.Count = 1 Then
                    _DB_SOFT_ID = _db_table.Rows(0).Item(0)
                ElseIf _db_table.Rows.Count > 1 Then
                    _DB_SOFT_ID = _db_table.Rows(0).Item(0)
                    _SOFT_DT = _db_table.Rows(1).Item(0)
                    _SFT_DAY = _db_table.Rows(2).Item(0)
                End If
            Catch ex As Exception
                ' The error is only reported; construction still completes with whatever fields
                ' were already set.
                MessageBox.Show(ex.Message, My.Application.Info.Title & " - Licensing [GetDBExtenders]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End Using
    End Sub

#End Region

End Class
