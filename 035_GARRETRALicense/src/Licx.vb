' Stores, reads and checks a single-row license record in the licx table of the defaultsas schema
' over a caller-supplied MySQL connection, and logs applied keys in usdkeys. Each field of that
' row is encrypted through Crypto. The activation date parts use the built-in passphrase. The day
' limit, extension flag, passphrase copy and running date use _sysSerial, which ties them to one
' machine's hardware serial or to the stored serial. IsLicxExisted fills _sysSerial, so it has to
' run before any method that decrypts with it. ValidateLicense layers the copy flag, a registry
' developer key, the free-license flag and the day count from ValidateTrialPeriod, while ExtendDay
' and ResetLicense change the row from decoded activation keys. Most failures show a warning box
' and come back as False, zero or an empty string rather than being thrown.
Imports System.Windows.Forms
Imports System.IO
Imports MySql.Data.MySqlClient
Imports System.Data
Imports Microsoft.Win32
Imports DevExpress.XtraEditors
Imports System.Management
Imports DevExpress.Utils
Public Class Licx
    ''' <summary>
    ''' Shared Crypto instance used for every encrypt and decrypt call in the class; it is created
    ''' once in the constructor.
    ''' </summary>
    Dim _Crypt As Crypto = Nothing
    ''' <summary>
    ''' Registry path under HKLM; CheckDeveloperKey joins it with REG_KEY_APP to find the value it
    ''' reads.
    ''' </summary>
    Const REG_KEY As String = "SOFTWARE\MICROSOFT\WINDOWS NT\CURRENTVERSION\SETUP"
    Const REG_KEY_APP As String = "ADOBEPREMIER"
    ''' <summary>
    ''' Passphrase that encrypts the OD, OM and OY date parts and the hardware serial; GetPassKey1
    ''' also returns it when KEY1 cannot be read.
    ''' </summary>
    Private _KeyPass1 As String = "<LICENSE_PASSPHRASE>"
    ''' <summary>
    ''' Key for every machine-bound field (EXD, KEY1, EXT, RDT and stored activation keys);
    ''' IsLicxExisted fills it, so call that first.
    ''' </summary>
    Private _sysSerial As String = ""

    Sub New()
        _Crypt = New Crypto
    End Sub
    ''' <summary>
    ''' Returns the next ID for usdkeys as the current maximum plus one. An empty table or a NULL
    ''' maximum gives 1, a maximum of 7 gives 8, and a query error gives 0 after a warning.
    ''' </summary>
    Private Function GetKeyMax(ByVal pCONN As MySqlConnection) As Long
        GetKeyMax = 0
        Dim sql As String = "select max(ID) as maxid from defaultsas.usdkeys;"
        Dim dt As New DataTable
        Try
            Using da As New MySqlDataAdapter(sql, pCONN)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                If IsDBNull(dt.Rows(0)("maxid")) Then
                    GetKeyMax = (1)
                Else
                    GetKeyMax = (Val(dt.Rows(0)("maxid")) + 1)
                End If
            Else
                GetKeyMax = (1)
            End If
        Catch ex As Exception
            GetKeyMax = 0
            XtraMessageBox.Show("[Licx : GetKeyMax]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Records an applied activation key in usdkeys under the ID from GetKeyMax, so that IsKeyUsed
    ''' can reject the key later. A blank or whitespace-only key inserts nothing but still returns
    ''' True; only an exception returns False.
    ''' </summary>
    Public Function SaveUserKeys(ByVal pactiveKey As String, ByVal pCONN As MySqlConnection) As Boolean
        SaveUserKeys = False
        Dim sqlqry As String = ""
        Dim keyid As Long = 0
        Try
            If pactiveKey.Trim.Length > 0 Then
                keyid = GetKeyMax(pCONN)
                sqlqry = "insert into defaultsas.usdkeys (ID,GUID) values (" & keyid & ",@GUID);commit;"
                Using command As New MySqlCommand(sqlqry, pCONN)
                    command.Parameters.AddWithValue("@GUID", pactiveKey)
                    command.CommandTimeout = pCONN.ConnectionTimeout
                    command.ExecuteNonQuery()
                End Using
            End If
            SaveUserKeys = True
        Catch ex As Exception
            SaveUserKeys = False
            XtraMessageBox.Show("[Licx : SaveUserKeys]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Replaces the whole licx table with one fresh row; every reader depends on this because they
    ''' all take row 0. The day, month and four-digit year of the activation date are each encrypted
    ''' with the passphrase. The 60-day limit, the passphrase copy, an extension flag of "0" and
    ''' today's running date are encrypted with _sysSerial, so IsLicxExisted must already have set
    ''' that field.
    ''' </summary>
    Public Function SaveLicx(ByVal activeDate As Date, ByVal pSerialKey As String, ByVal pactiveKey As String, ByVal pCONN As MySqlConnection) As Boolean
        SaveLicx = False
        Dim sqlqry As String = ""
        Try
            Dim eday As String = _Crypt.Encrypt(_KeyPass1, activeDate.Day.ToString("00"))
            Dim emonth As String = _Crypt.Encrypt(_KeyPass1, activeDate.Month.ToString("00"))
            Dim eyear As String = _Crypt.Encrypt(_KeyPass1, activeDate.Year.ToString("0000"))
            ' Keeps only the text before the first hyphen, uppercased and trimmed; "ab12-cd34"
            ' stores "AB12" as KEY2, the value GetDBSerial later returns for comparison with the
            ' machine serial.
            Dim SerialKey As String = (pSerialKey.ToUpper.Trim.Split("-")(0))
            Dim GUID As String = (pactiveKey.ToUpper.Trim)
            Dim ExDays As String = _Crypt.Encrypt(_sysSerial, "60")
            Dim PassKey As String = _Crypt.Encrypt(_sysSerial, _KeyPass1)
            Dim Extend As String = _Crypt.Encrypt(_sysSerial, "0")
            Dim LastRn As String = _Crypt.Encrypt(_sysSerial, Now.Date.ToString("dd/MM/yyyy"))
            ' Deleting before inserting keeps the table at exactly one row; KEY2 and GUID are
            ' bound as parameters, and the encrypted values are concatenated into the statement.
            sqlqry = "delete from defaultsas.licx; commit; insert into defaultsas.licx (OD,OM,OY,EXD,KEY1,KEY2,GUID,EXT,RDT) values ('" & eday & "','" & emonth & "','" & eyear & "','" & ExDays & "','" & PassKey & "',@KEY2,@GUID,'" & Extend & "','" & LastRn & "'); commit;"
            Using command As New MySqlCommand(sqlqry, pCONN)
                command.Parameters.AddWithValue("@KEY2", SerialKey)
                command.Parameters.AddWithValue("@GUID", GUID)
                command.CommandTimeout = pCONN.ConnectionTimeout
                command.ExecuteNonQuery()
            End Using
            SaveLicx = True
        Catch ex As Exception
            SaveLicx = False
            XtraMessageBox.Show("[Licx : SaveLicx]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Writes one value into the chosen column of every licx row, with the key chosen per column.
    ''' OD, OM and OY use the passphrase; EXD, KEY1, EXT and RDT use _sysSerial; KEY2 and GUID are
    ''' stored as given; CF10 is stored as a number through Val. A field not listed leaves the query
    ''' empty, so nothing runs, yet the result is still True.
    ''' </summary>
    Public Function UpdateLicx(ByVal pLicxFileds As Common.Enumerations.LicxFileds, ByVal pValue As String, ByVal pCONN As MySqlConnection) As Boolean
        UpdateLicx = False
        Dim sqlqry As String = ""
        Dim enval As String = ""
        Try
            Select Case pLicxFileds
                Case Common.Enumerations.LicxFileds.OD 'UPDATE LICX
                    enval = _Crypt.Encrypt(_KeyPass1, pValue)
                    sqlqry = "update defaultsas.licx set OD='" & enval & "';commit;"
                Case Common.Enumerations.LicxFileds.OM 'UPDATE LICX
                    enval = _Crypt.Encrypt(_KeyPass1, pValue)
                    sqlqry = "update defaultsas.licx set OM='" & enval & "';commit;"
                Case Common.Enumerations.LicxFileds.OY 'UPDATE LICX
                    enval = _Crypt.Encrypt(_KeyPass1, pValue)
                    sqlqry = "update defaultsas.licx set OY='" & enval & "';commit;"
                Case Common.Enumerations.LicxFileds.EXD 'UPDATE LICX
                    enval = _Crypt.Encrypt(_sysSerial, pValue)
                    sqlqry = "update defaultsas.licx set EXD='" & enval & "';commit;"
                Case Common.Enumerations.LicxFileds.KEY1 'UPDATE LICX
                    enval = _Crypt.Encrypt(_sysSerial, pValue)
                    sqlqry = "update defaultsas.licx set KEY1='" & enval & "';commit;"
                Case Common.Enumerations.LicxFileds.EXT 'UPDATE LICX
                    enval = _Crypt.Encrypt(_sysSerial, pValue)
                    sqlqry = "update defaultsas.licx set EXT='" & enval & "';commit;"
                Case Common.Enumerations.LicxFileds.KEY2 'UPDATE LICX
                    enval = pValue
                    sqlqry = "update defaultsas.licx set KEY2=@val;commit;"
                Case Common.Enumerations.LicxFileds.GUID 'UPDATE LICX
                    enval = pValue
                    sqlqry = "update defaultsas.licx set GUID=@val;commit;"
                Case Common.Enumerations.LicxFileds.RDT 'UPDATE LICX
                    ' RDT only moves forward: the later of pValue and the stored running date is
                    ' written back. If the stored date is 5 days after pValue, the stored date is
                    ' rewritten unchanged; if pValue is 3 days later, pValue wins. Both are
                    ' formatted dd/MM/yyyy so that GetRunningDate can parse them back.
                    Dim currentRunningDate As Date = GetRunningDate(pCONN)
                    If Date.Parse(pValue) > currentRunningDate Then
                        enval = _Crypt.Encrypt(_sysSerial, Date.Parse(pValue).ToString("dd/MM/yyyy"))
                        sqlqry = "update defaultsas.licx set RDT='" & enval & "';commit;"
                    Else
                        enval = _Crypt.Encrypt(_sysSerial, currentRunningDate.ToString("dd/MM/yyyy"))
                        sqlqry = "update defaultsas.licx set RDT='" & enval & "';commit;"
                    End If
                Case Common.Enumerations.LicxFileds.CF10
                    ' Val turns non-numeric text into 0 before it is concatenated.
                    sqlqry = "update defaultsas.licx set CF10=" & Val(pValue) & ";commit;"
            End Select
            If sqlqry.Trim.Length > 0 Then
                Using command As New MySqlCommand(sqlqry, pCONN)
                    ' The @val parameter is added in every branch, but only the KEY2 and GUID
                    ' statements reference it.
                    command.Parameters.AddWithValue("@val", enval)
                    command.CommandTimeout = pCONN.ConnectionTimeout
                    command.ExecuteNonQuery()
                End Using
            End If
            UpdateLicx = True
        Catch ex As Exception
            UpdateLicx = False
            XtraMessageBox.Show("[Licx : SaveLicx]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Besides reporting whether a licx row exists, this sets _sysSerial, the key for all
    ''' machine-bound fields. When the database server runs on this machine it is the local hardware
    ''' serial; otherwise it is the KEY2 serial stored in the database. Call it before
    ''' ValidateLicense, ExtendDay or any reader of EXD, KEY1, EXT or RDT.
    ''' </summary>
    Public Function IsLicxExisted(ByVal pCONN As MySqlConnection) As Boolean
        IsLicxExisted = False
        Dim sqlqry As String = "select * from defaultsas.licx;"
        Dim dt As New DataTable
        Try
            Using da As New MySqlDataAdapter(sqlqry, pCONN)
                da.Fill(dt)
            End Using
            If IsthisServer(pCONN) Then
                _sysSerial = GetSystemSerial()
            Else 'its remote connection
                _sysSerial = GetDBSerial(pCONN)
            End If
            IsLicxExisted = (dt.Rows.Count > 0)
        Catch ex As Exception
            IsLicxExisted = False
            XtraMessageBox.Show("[Licx : IsLicxExisted]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the activation date by joining the three separately decrypted parts as day, slash,
    ''' month, slash, year. It returns the default Date when there is no row, when the text is not a
    ''' date, or on error.
    ''' </summary>
    Public Function GetActivatedDate(ByVal pCONN As MySqlConnection) As Date
        GetActivatedDate = (Nothing)
        Dim sqlqry As String = "select OD,OM,OY from defaultsas.licx;"
        Dim dt As New DataTable
        Dim dd() As String
        Dim oday As String = ""
        Dim omonth As String = ""
        Dim oyear As String = ""
        Dim strOrigDate As String = ""
        Try
            Using da As New MySqlDataAdapter(sqlqry, pCONN)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                dd = New String() {dt.Rows(0)("OD").ToString, dt.Rows(0)("OM").ToString, dt.Rows(0)("OY").ToString}
                oday = _Crypt.Decrypt(_KeyPass1, dd(0))
                omonth = _Crypt.Decrypt(_KeyPass1, dd(1))
                oyear = _Crypt.Decrypt(_KeyPass1, dd(2))
                strOrigDate = oday & "/" & omonth & "/" & oyear
                ' The joined text is in day-first order; IsDate and Date.Parse read it under the
                ' current culture.
                If IsDate(strOrigDate) Then
                    GetActivatedDate = (Date.Parse(strOrigDate))
                Else
                    GetActivatedDate = (Nothing)
                End If
            End If
        Catch ex As Exception
            GetActivatedDate = (Nothing)
            XtraMessageBox.Show("[Licx : GetActivatedDate]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Decrypts KEY1 with _sysSerial; when there is no row or an error occurs, it falls back to the
    ''' built-in passphrase.
    ''' </summary>
    Public Function GetPassKey1(ByVal pCONN As MySqlConnection) As String
        Dim sqlqry As String = "select KEY1 from defaultsas.licx;"
        Dim dt As New DataTable
        Dim strPK1 As String = ""
        Try
            Using da As New MySqlDataAdapter(sqlqry, pCONN)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                strPK1 = _Crypt.Decrypt(_sysSerial, dt.Rows(0)("KEY1").ToString)
            Else
                strPK1 = _KeyPass1
            End If
        Catch ex As Exception
            strPK1 = _KeyPass1
            XtraMessageBox.Show("[Licx : GetPassKey1]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
        Return strPK1
    End Function
    ''' <summary>
    ''' Returns the stored GUID exactly as saved, with no trimming or case change; empty when there
    ''' is no row or the query fails.
    ''' </summary>
    Public Function GetGUID(ByVal pCONN As MySqlConnection) As String
        Dim sqlqry As String = "select GUID from defaultsas.licx;"
        Dim dt As New DataTable
        Dim strGUID As String = ""
        Try
            Using da As New MySqlDataAdapter(sqlqry, pCONN)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                strGUID = dt.Rows(0)("GUID").ToString
            Else
                strGUID = ""
            End If
        Catch ex As Exception
            strGUID = ""
            XtraMessageBox.Show("[Licx : GetGUID]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
        Return strGUID
    End Function
    ''' <summary>
    ''' Returns KEY2 trimmed and uppercased, the form ValidateLicense compares with _sysSerial;
    ''' empty when there is no row or on error.
    ''' </summary>
    Public Function GetDBSerial(ByVal pCONN As MySqlConnection) As String
        Dim sqlqry As String = "select KEY2 from defaultsas.licx;"
        Dim dt As New DataTable
        Dim strkey2 As String = ""
        Try
            Using da As New MySqlDataAdapter(sqlqry, pCONN)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                strkey2 = dt.Rows(0)("KEY2").ToString.Trim.ToUpper
            Else
                strkey2 = ""
            End If
        Catch ex As Exception
            strkey2 = ""
            XtraMessageBox.Show("[Licx : GetDBSerial]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
        Return strkey2
    End Function
    ''' <summary>
    ''' Starts from today's date and replaces it with the decrypted RDT when that column is
    ''' non-empty. If the result is not a valid date, a fixed fallback date is used instead. The
    ''' value is reformatted dd/MM/yyyy and parsed again for the return, so a query error still
    ''' yields today.
    ''' </summary>
    Public Function GetRunningDate(ByVal pCONN As MySqlConnection) As Date
        Dim strRunningDate As String = (Date.Now.Date.ToString("dd/MM/yyyy"))
        Dim sqlqry As String = "select RDT from defaultsas.licx;"
        Dim dt As New DataTable
        Try
            Using da As New MySqlDataAdapter(sqlqry, pCONN)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                If dt.Rows(0)("RDT").ToString.Trim.Length > 0 Then
                    strRunningDate = _Crypt.Decrypt(_sysSerial, dt.Rows(0)("RDT").ToString)
                End If
            End If
            If IsDate(strRunningDate) Then
                strRunningDate = Date.Parse(strRunningDate).ToString("dd/MM/yyyy")
            Else
                strRunningDate = (Date.Parse("26/05/1979")).ToString("dd/MM/yyyy")
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Licx : GetRunningDate]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
        Return Date.Parse(strRunningDate)
    End Function
    ''' <summary>
    ''' Reads the same GUID as GetGUID, but with showSeperator False every hyphen is removed, so
    ''' "AB-CD-EF" comes back as "ABCDEF".
    ''' </summary>
    Public Function GetActivationKey(ByVal pCONN As MySqlConnection, ByVal showSeperator As Boolean) As String
        Dim sqlqry As String = "select GUID from defaultsas.licx;"
        Dim dt As New DataTable
        Dim strACTKEY As String = ""
        Try
            Using da As New MySqlDataAdapter(sqlqry, pCONN)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                If showSeperator Then
                    strACTKEY = dt.Rows(0)("GUID").ToString
                Else
                    strACTKEY = dt.Rows(0)("GUID").ToString.Replace("-", "")
                End If
            Else
                strACTKEY = ""
            End If
        Catch ex As Exception
            strACTKEY = ""
            XtraMessageBox.Show("[Licx : GetActivationKey]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
        Return strACTKEY
    End Function
    ''' <summary>
    ''' Builds the machine serial from the motherboard ID followed by the processor ID, encrypts it
    ''' with the passphrase and shapes it with Crypto.FormatKey. Returns an empty string on any
    ''' error.
    ''' </summary>
    Public Function GetSystemSerial() As String
        Dim objHWINFO As New HardwareInfo
        Dim uniqueID As String = ""
        Try
            uniqueID = objHWINFO.GetMotherBoardID & objHWINFO.GetProcessorId
            uniqueID = _Crypt.Encrypt(_KeyPass1, uniqueID)
            uniqueID = _Crypt.FormatKey(uniqueID, False)
        Catch ex As Exception
            uniqueID = ""
            XtraMessageBox.Show("[Licx : GetSystemSerial]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            objHWINFO = Nothing
        End Try
        Return uniqueID
    End Function
    ''' <summary>
    ''' Decides whether the application may run and sets pStatus, checking in this order. A copy
    ''' flag with high totals sets copiedapp and leaves at once with False. A valid developer key
    ''' gives "Developer Machine", the free-license flag gives "Free License", and a missing licx
    ''' row gives "Not Activated". Otherwise the day count decides, and on the server the stored
    ''' serial must also equal _sysSerial. Every other outcome leaves the result False.
    ''' </summary>
    Public Function ValidateLicense(ByVal pCONN As MySqlConnection, ByRef pStatus As String, ByVal ComparingDate As Date, ByRef pbalDays As Integer, ByRef DaysRemains_clintUpd As Integer, ByRef copiedapp As Boolean) As Boolean
        ValidateLicense = False 'key not found not valid
        Dim sqlqry As String = "select * from defaultsas.licx;"
        Dim dt As New DataTable
        Dim strSerial As String = ""
        ' Read before the try block; for the comparison below, _sysSerial must already have been
        ' set by IsLicxExisted.
        Dim dbSerial As String = GetDBSerial(pCONN)
        Dim balDays As Integer = 0
        Try
            copiedapp = False
            If CheckCopiedfromOutside(pCONN) Then 'C: Copy App from Outsider
                copiedapp = True
                Exit Function
            End If
            If Not CheckDeveloperKey() Then
                If Not CheckFreeLicense(pCONN) Then 'Non Valid Free License
                    pStatus = ("")
                    Using da As New MySqlDataAdapter(sqlqry, pCONN)
                        da.Fill(dt)
                    End Using
                    If dt.Rows.Count > 0 Then 'if license already parched
                        If IsthisServer(pCONN) Then
                            ' A mismatch means the stored serial belongs to another machine. The
                            ' pcopy flag is set so that CheckCopiedfromOutside can block later
                            ' runs, and the result is whatever that update returned.
                            If dbSerial = _sysSerial Then
                                If ValidateTrialPeriod(pCONN, ComparingDate, balDays, pStatus, DaysRemains_clintUpd) Then
                                    ' Ten or more days left gives a fixed status; fewer gives the
                                    ' count so the caller can warn. With a 60-day limit and 52
                                    ' days used, balDays is 8, so pStatus becomes "8" and pbalDays
                                    ' 8; pbalDays is untouched when 10 or more remain.
                                    If balDays >= 10 Then
                                        pStatus = ("Key Applied")
                                    Else
                                        pbalDays = balDays
                                        pStatus = (balDays.ToString) 'status
                                    End If
                                    ValidateLicense = True
                                End If
                            Else
                                ValidateLicense = SetCopiedfromOutsideFlag(pCONN)
                                pStatus = ("Free License (P)")
                            End If
                        Else
                            ' On a client connection the serial is not compared, because
                            ' _sysSerial was taken from the database itself; only the day count
                            ' decides.
                            If ValidateTrialPeriod(pCONN, ComparingDate, balDays, pStatus, DaysRemains_clintUpd) Then
                                If balDays >= 10 Then
                                    pStatus = ("Trial Version")
                                Else
                                    pbalDays = balDays
                                    pStatus = (balDays.ToString) 'status
                                End If
                                ValidateLicense = True
                            End If
                        End If
                    Else
                        pStatus = ("Not Activated")
                    End If
                Else 'yes
                    pStatus = ("Free License")
                    ValidateLicense = True
                End If
            Else
                pStatus = ("Developer Machine")
                ValidateLicense = True
            End If
        Catch ex As Exception
            strSerial = ""
            XtraMessageBox.Show("[Licx : ValidateLicense]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Follows the same branch order as ValidateLicense but only returns the days left. Developer
    ''' and free licenses, a missing row, a serial mismatch on the server, an expired period and
    ''' errors all give 0. The copy flag is neither checked nor set here.
    ''' </summary>
    Public Function GetLicenseRemainingDays(ByVal pCONN As MySqlConnection, ByVal CurrentDate As Date, ByRef DaysRemains_clintUpd As Integer) As Integer
        GetLicenseRemainingDays = 0 'key not found not valid
        Dim sqlqry As String = "select * from defaultsas.licx;"
        Dim dt As New DataTable
        Dim strSerial As String = ""
        Dim dbSerial As String = GetDBSerial(pCONN)
        Dim balDays As Integer = 0
        Try
            If Not CheckDeveloperKey() Then
                If Not CheckFreeLicense(pCONN) Then 'Non Valid Free License
                    Using da As New MySqlDataAdapter(sqlqry, pCONN)
                        da.Fill(dt)
                    End Using
                    If dt.Rows.Count > 0 Then 'if license already parched
                        If (IsthisServer(pCONN)) Then
                            If dbSerial = _sysSerial Then
                                ' A literal is passed to the ByRef status parameter, so VB passes
                                ' a temporary and the status text is discarded.
                                If ValidateTrialPeriod(pCONN, CurrentDate, balDays, "", DaysRemains_clintUpd) Then
                                    GetLicenseRemainingDays = balDays
                                End If
                            End If
                        Else
                            If ValidateTrialPeriod(pCONN, CurrentDate, balDays, "", DaysRemains_clintUpd) Then
                                GetLicenseRemainingDays = balDays
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            strSerial = ""
            XtraMessageBox.Show("[Licx : GetLicenseRemainingDays]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Counts whole days from the activation date to ComparingDate and compares them with the EXD
    ''' limit. DaysRemains_clintUpd is set to limit minus used whenever the count runs, even when
    ''' the result is negative. BalanceDays and True are produced only while days remain; with a
    ''' limit of 60 and 60 days used, the status becomes "License Expired" and the result is False.
    ''' </summary>
    Public Function ValidateTrialPeriod(ByVal pCONN As MySqlConnection, ByVal ComparingDate As Date, Optional ByRef BalanceDays As Integer = 0, Optional ByRef pStatusMsg As String = "", Optional ByRef DaysRemains_clintUpd As Integer = 0) As Boolean
        Dim database As String = pCONN.Database
        ValidateTrialPeriod = False
        Dim totDaysUsed As Integer = 0
        Dim OrigDate As Date
        Dim MaxDbUseDays As Integer = 0
        Try
            OrigDate = GetActivatedDate(pCONN)
            If Not IsNothing(OrigDate) Then
                MaxDbUseDays = GetMaxTrialDays(pCONN)
                totDaysUsed = GetTotalDays(OrigDate.Day.ToString, OrigDate.Month.ToString, OrigDate.Year.ToString, ComparingDate)
                DaysRemains_clintUpd = (MaxDbUseDays - totDaysUsed)
                If totDaysUsed >= MaxDbUseDays Then 'Trial Period is Over
                    pStatusMsg = ("License Expired")
                    If Not IsthisServer(pCONN) Then
                        ' Only clients get the expiry message box here; on the server only pStatus
                        ' carries the expiry.
                        XtraMessageBox.Show(pStatusMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else 'Trial Period is Under Running
                    BalanceDays = (MaxDbUseDays - totDaysUsed)
                    pStatusMsg = (BalanceDays.ToString)
                    Return True
                End If
            End If
        Catch ex As Exception
            ValidateTrialPeriod = False
            XtraMessageBox.Show("[Licx : ValidateTrialPeriod]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Reads the day limit by decrypting EXD with _sysSerial, defaulting to 60 when there is no
    ''' row. Val turns an unreadable decryption into 0, and an error also gives 0;
    ''' ValidateTrialPeriod then counts the period as over once zero or more days have passed.
    ''' </summary>
    Public Function GetMaxTrialDays(ByVal pCONN As MySqlConnection) As Integer
        Dim sqlqry As String = "select EXD from defaultsas.licx;"
        Dim dt As New DataTable
        GetMaxTrialDays = 0
        Dim strdays As String = ""
        Try
            Using da As New MySqlDataAdapter(sqlqry, pCONN)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                strdays = _Crypt.Decrypt(_sysSerial, dt.Rows(0)("EXD").ToString)
            Else
                strdays = "60"
            End If
            GetMaxTrialDays = Val(strdays)
        Catch ex As Exception
            GetMaxTrialDays = 0
            XtraMessageBox.Show("[Licx : GetMaxTrialDays]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Reads a value under the setup registry key in HKLM, decrypts it with this machine's serial
    ''' and compares it with a fixed literal. A stored value therefore only matches on the machine
    ''' whose serial encrypted it. The key is opened for writing, and a failure such as missing
    ''' access rights shows a warning and returns False.
    ''' </summary>
    Public Function CheckDeveloperKey() As Boolean
        CheckDeveloperKey = False
        Dim regkey As RegistryKey = Nothing
        Dim strdeveloper As String = ""
        Dim strKEY As String = ""
        Try
            regkey = Registry.LocalMachine.OpenSubKey(REG_KEY & "\" & REG_KEY_APP, True)
            If Not IsNothing(regkey) Then
                strdeveloper = regkey.GetValue("PRIRALIO")
                If Not IsNothing(strdeveloper) Then
                    strKEY = _Crypt.Decrypt(GetSystemSerial(), strdeveloper)
                    CheckDeveloperKey = (strKEY = "GAN@Q")
                End If
            End If
        Catch ex As Exception
            CheckDeveloperKey = False
            XtraMessageBox.Show("[Licx : CheckDeveloperKey]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(regkey) Then regkey.Close()
        End Try
    End Function
    ''' <summary>
    ''' True only when flicx in the first licx row equals 1; any error returns False without a
    ''' message.
    ''' </summary>
    Private Function CheckFreeLicense(ByVal mysqlconn As MySqlConnection) As Boolean
        CheckFreeLicense = False
        Dim sqlqry As String = ""
        Dim dt As New DataTable
        Dim objComFunc As New Common.comfunc
        Try
            sqlqry = "select flicx from defaultsas.licx;"
            dt = objComFunc.GetData(sqlqry, mysqlconn, False)
            If dt.Rows.Count > 0 Then CheckFreeLicense = (Val(dt.Rows(0)("flicx")) = 1)
        Catch ex As Exception
            CheckFreeLicense = False
        Finally
            objComFunc = Nothing
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' True only when EXT decrypts with _sysSerial to "1"; ExtendDay writes that value after an
    ''' extension, while SaveLicx starts the flag at "0".
    ''' </summary>
    Public Function IsDatedExtended(ByVal pCONN As MySqlConnection) As Boolean
        IsDatedExtended = False
        Dim sqlqry As String = "select EXT from defaultsas.licx;"
        Dim dt As New DataTable
        Dim strext As String = ""
        Try
            Using da As New MySqlDataAdapter(sqlqry, pCONN)
                da.Fill(dt)
            End Using
            If dt.Rows.Count > 0 Then
                strext = _Crypt.Decrypt(_sysSerial, dt.Rows(0)("EXT").ToString)
            Else
                strext = ("")
            End If
            IsDatedExtended = (strext = "1")
        Catch ex As Exception
            strext = ("")
            XtraMessageBox.Show("[Licx : IsDatedExtended]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Parses the three parts as day/month/year text and returns DateDiff in days up to
    ''' ComparingDate. The result is negative when ComparingDate is earlier, and a parse failure
    ''' returns 0 after a warning.
    ''' </summary>
    Private Function GetTotalDays(ByVal OrigDay As String, ByVal OrigMonth As String, ByVal OrigYear As String, ByVal ComparingDate As Date) As Integer
        GetTotalDays = 0
        Try
            Dim OrigDate As Date = Date.Parse(OrigDay.ToString & "/" & OrigMonth.ToString & "/" & OrigYear.ToString)
            GetTotalDays = Convert.ToInt32(DateDiff(DateInterval.Day, OrigDate, ComparingDate))
        Catch ex As Exception
            GetTotalDays = 0
            XtraMessageBox.Show("[Licx : GetTotalDays]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Looks the value up in usdkeys by exact GUID match through a parameter; any matching row
    ''' means the key was applied before. On error it shows a warning and returns False.
    ''' </summary>
    Public Function IsKeyUsed(ByVal pCONN As MySqlConnection, ByVal pKeyValue As String) As Boolean
        IsKeyUsed = False
        Dim sqlqry As String = "select id from defaultsas.usdkeys where (GUID=@GUID);"
        Dim dt As New DataTable
        Try
            Using da As New MySqlDataAdapter(sqlqry, pCONN)
                da.SelectCommand.Parameters.AddWithValue("@GUID", pKeyValue)
                da.Fill(dt)
            End Using
            IsKeyUsed = (dt.Rows.Count > 0)
        Catch ex As Exception
            XtraMessageBox.Show("[Licx : IsKeyUsed]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    Public Function ExtendDay(ByVal pCONN As MySqlConnection, ByVal pKeyValue As String, Optional ByVal pDays As Integer = 0) As Boolean
        ExtendDay = False
        Dim sqlqry As String = ""
        Dim dt As New DataTable
        Dim dKeyValue As String = ""
        ' Read before the key is decoded, so extensions accumulate: a limit of 60 plus a key worth
        ' 30 days gives 90.
        Dim MaxDbUseDays As Integer = GetMaxTrialDays(pCONN)
        Dim getDays As Integer = 0
        Try
            If pDays = 0 Then
                pKeyValue = pKeyValue.Replace("-", "")
                dKeyValue = _Crypt.Decrypt(_sysSerial, pKeyValue)
                If dKeyValue.Contains("@Q") Then
                    dKeyValue = (dKeyValue.Split("@"))(0)
                    ' The key that is stored and logged is the decoded day part re-encrypted with
                    ' _sysSerial, not the text the user typed, so IsKeyUsed compares keys in that
                    ' form.
                    pKeyValue = FilterActivationKey(dKeyValue)
                    pKeyValue = pKeyValue.Replace("-", "")
                    If dKeyValue.ToUpper = "RSET" Then
                        If ResetLicense(pCONN) Then
                            ExtendDay = True
                            XtraMessageBox.Show("Restart " & My.Application.Info.Title & " to get effect.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        If IsNumeric(dKeyValue) Then
                            If IsKeyUsed(pCONN, pKeyValue) Then
                                XtraMessageBox.Show("Invalid activation key.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Function
                            Else
                                getDays = Val(dKeyValue)
                                ' A leading digit adds the count directly. A leading sign goes
                                ' through the second test, where a negative count is subtracted
                                ' and so also adds: "-15" gives getDays -15 and grows the limit by
                                ' 15, while "+15" adds 15.
                                If IsNumeric(Mid(dKeyValue, 1, 1)) Then
                                    MaxDbUseDays = (MaxDbUseDays + getDays)
                                Else
                                    If getDays > 0 Then
                                        MaxDbUseDays = (MaxDbUseDays + getDays)
                                    Else
                                        MaxDbUseDays = (MaxDbUseDays - getDays)
                                    End If
                                End If
                                ' Sets the flag that IsDatedExtended reports, before EXD is
                                ' written; the result of this call is not checked.
                                UpdateLicx(Common.Enumerations.LicxFileds.EXT, "1", pCONN)
                            End If
                        Else
                            XtraMessageBox.Show("Invalid activation key.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Function
                        End If
                    End If
                Else
                    XtraMessageBox.Show("Invalid activation key. Key is obsolete.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Function
                End If
            Else
                ' A non-zero pDays skips key decoding entirely and applies the same
                ' add-or-subtract rule, so -20 also adds 20 days.
                getDays = pDays
                If getDays > 0 Then
                    MaxDbUseDays = (MaxDbUseDays + getDays)
                Else
                    MaxDbUseDays = (MaxDbUseDays - getDays)
                End If
                UpdateLicx(Common.Enumerations.LicxFileds.EXT, "1", pCONN)
            End If
            ' After a reset the row no longer exists, so the EXD, GUID and usdkeys updates are
            ' skipped; with pDays set, pKeyValue is stored and logged exactly as passed in.
            If dKeyValue.ToUpper <> "RSET" Then
                If (UpdateLicx(Common.Enumerations.LicxFileds.EXD, MaxDbUseDays.ToString, pCONN)) Then
                    If UpdateLicx(Common.Enumerations.LicxFileds.GUID, pKeyValue, pCONN) Then
                        If SaveUserKeys(pKeyValue, pCONN) Then
                            ExtendDay = True
                            XtraMessageBox.Show("Restart " & My.Application.Info.Title & " to get effect.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            XtraMessageBox.Show("[UKeys]" & ControlChars.NewLine & "Activation failed!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                Else
                    XtraMessageBox.Show("[ULicx]" & ControlChars.NewLine & "Activation failed!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            ExtendDay = False
            XtraMessageBox.Show("[Licx : ExtendDay]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Encrypts the given text with _sysSerial to produce the form stored in GUID and usdkeys;
    ''' returns an empty string on error.
    ''' </summary>
    Public Function FilterActivationKey(ByVal actualValue As String) As String
        FilterActivationKey = ""
        Try
            FilterActivationKey = _Crypt.Encrypt(_sysSerial, actualValue)
        Catch ex As Exception
            FilterActivationKey = ""
            XtraMessageBox.Show("[Licx : FilterActivationKey]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Clears the license row, the applied-key log and the tracking table, and sets
    ''' conature.sales_tax to 'false', all in one multi-statement call. The settings file beside the
    ''' executable is removed only if that call succeeded, so IsPiratedVersion writes a new one on
    ''' its next run.
    ''' </summary>
    Public Function ResetLicense(ByVal pCONN As MySqlConnection) As Boolean
        ResetLicense = False
        Dim sqlqry As String = ""
        Dim dt As New DataTable
        Try
            sqlqry = "delete from defaultsas.licx;commit; update defaultsas.conature set sales_tax='false';commit; delete from defaultsas.usdkeys;commit;delete from defaultsas.app_track;commit;"
            '                  sales_tax : rollback in license reset
            '                   usdkeys : user used key clean up for reset
            '                  app_track : tracking closing application event(Feb12025 : Suppressing Not Activated Popup Box On Starting Premier GARRETRA)
            ResetLicense = Execute(sqlqry, pCONN)
            If ResetLicense Then
                File.Delete(My.Application.Info.DirectoryPath & "\appsettings.xml")
            End If
        Catch ex As Exception
            ResetLicense = False
            XtraMessageBox.Show("[Licx : ResetLicense]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Asks the MySQL server for its basedir and reports whether that folder exists on this
    ''' machine, which the class takes to mean the server runs locally. Each row's value overwrites
    ''' the previous one, and any error returns False without a message.
    ''' </summary>
    Public Function IsthisServer(ByVal pCONN As MySqlConnection) As Boolean
        IsthisServer = False
        Dim sqlqry As String = "show variables like 'basedir';"
        Dim dr As MySqlDataReader = Nothing
        Dim strValue As String = ""
        Try
            Using command As New MySqlCommand(sqlqry, pCONN)
                dr = command.ExecuteReader
                Do While dr.Read
                    If Not dr.IsDBNull(0) Then
                        strValue = dr.GetString("value")
                    End If
                Loop
            End Using
            IsthisServer = Directory.Exists(strValue)
        Catch
            IsthisServer = False
        Finally
            If Not IsNothing(dr) Then dr.Close()
        End Try
    End Function
    ''' <summary>
    ''' Passes pDate to UpdateLicx for RDT, where the forward-only rule keeps the later of pDate and
    ''' the stored running date; the date read here is not used further.
    ''' </summary>
    Public Sub UpdateSysDate(ByVal pDate As Date, ByVal pCONN As MySqlConnection)
        Try
            Dim currentRunningDate As Date = GetRunningDate(pCONN)
            UpdateLicx(Common.Enumerations.LicxFileds.RDT, pDate.ToString("dd/MM/yyyy"), pCONN)
        Catch ex As Exception
            XtraMessageBox.Show("[Licx : UpdateSysDate]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces each digit and slash with a single symbol, after first normalizing date text to
    ''' dd/MM/yyyy; any other character is dropped. Some characters have two symbols, chosen by what
    ''' the output already holds. For "100", "1" gives "4", the first "0" gives "3", and the second
    ''' "0", with "3" already present, gives "W", producing "43W".
    ''' </summary>
    Public Function EncryMyString(ByVal pText As String) As String
        EncryMyString = ""
        Dim myText As String = pText
        Dim actualChar As String = ""
        Try
            If IsDate(pText) Then myText = (Date.Parse(pText)).ToString("dd/MM/yyyy")
            For i As Integer = 1 To myText.Length
                actualChar = Mid(myText, i, 1)
                Select Case actualChar
                    Case "/"
                        If EncryMyString.Contains("/") = False Then
                            EncryMyString = (EncryMyString & "A")
                        Else
                            EncryMyString = (EncryMyString & "0")
                        End If
                    Case "0"
                        If EncryMyString.Contains("3") = False Then
                            EncryMyString = (EncryMyString & "3")
                        Else
                            EncryMyString = (EncryMyString & "W")
                        End If
                    Case "1"
                        If EncryMyString.Contains("1") = False Then
                            EncryMyString = (EncryMyString & "4")
                        Else
                            EncryMyString = (EncryMyString & "X")
                        End If
                    Case "2"
                        EncryMyString = (EncryMyString & "U")
                    Case "3"
                        EncryMyString = (EncryMyString & "Q")
                    Case "4"
                        EncryMyString = (EncryMyString & "6")
                    Case "5"
                        EncryMyString = (EncryMyString & "9")
                    Case "6"
                        EncryMyString = (EncryMyString & "O")
                    Case "7"
                        EncryMyString = (EncryMyString & "Z")
                    Case "8"
                        If EncryMyString.Contains("8") = False Then
                            EncryMyString = (EncryMyString & "8")
                        Else
                            EncryMyString = (EncryMyString & "R")
                        End If
                    Case "9"
                        EncryMyString = (EncryMyString & "G")
                End Select
            Next
        Catch
        End Try
    End Function
    ''' <summary>
    ''' Reverses EncryMyString by mapping each symbol back; both symbols for "/", "0", "1" and "8"
    ''' map to the same character, so "43W" returns "100". Unknown symbols are dropped, and an error
    ''' returns whatever was built so far.
    ''' </summary>
    Public Function DecryMyString(ByVal EncString As String) As String
        DecryMyString = ""
        Dim myText As String = EncString
        Dim actualChar As String = ""
        Try
            For i As Integer = 1 To myText.Length
                actualChar = Mid(myText, i, 1)
                Select Case actualChar
                    Case "A"
                        DecryMyString = (DecryMyString & "/")
                    Case "0"
                        DecryMyString = (DecryMyString & "/")
                    Case "3"
                        DecryMyString = (DecryMyString & "0")
                    Case "W"
                        DecryMyString = (DecryMyString & "0")
                    Case "4"
                        DecryMyString = (DecryMyString & "1")
                    Case "X"
                        DecryMyString = (DecryMyString & "1")
                    Case "U"
                        DecryMyString = (DecryMyString & "2")
                    Case "Q"
                        DecryMyString = (DecryMyString & "3")
                    Case "6"
                        DecryMyString = (DecryMyString & "4")
                    Case "9"
                        DecryMyString = (DecryMyString & "5")
                    Case "O"
                        DecryMyString = (DecryMyString & "6")
                    Case "Z"
                        DecryMyString = (DecryMyString & "7")
                    Case "8"
                        DecryMyString = (DecryMyString & "8")
                    Case "R"
                        DecryMyString = (DecryMyString & "8")
                    Case "G"
                        DecryMyString = (DecryMyString & "9")
                End Select
            Next
        Catch
        End Try
    End Function
    ''' <summary>
    ''' Runs one statement batch with the connection's timeout; returns True on success, otherwise
    ''' shows a warning and returns False.
    ''' </summary>
    Private Function Execute(ByVal Qry As String, ByVal mySqlConn As MySqlConnection) As Boolean
        Execute = False
        Try
            Using command As New MySqlCommand(Qry, mySqlConn)
                command.CommandTimeout = mySqlConn.ConnectionTimeout
                command.ExecuteNonQuery()
            End Using
            Execute = True
        Catch ex As Exception
            Execute = False
            XtraMessageBox.Show("[Licx : Execute]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Guards a settings file beside the executable that holds a marker encrypted with the part of
    ''' SystemSerial before its first hyphen. If the file exists, the text inside the braces on the
    ''' first line containing "GUID{" is decrypted and compared with the marker. A match shows the
    ''' pirated-copy message and returns False; anything else returns True. If the file is missing,
    ''' it is written with the encrypted marker and True is returned.
    ''' </summary>
    Function IsPiratedVersion(ByVal SystemSerial As String, ByVal mysqlConn As MySqlConnection) As Boolean
        IsPiratedVersion = False
        Dim innerBytes As String = My.Application.Info.DirectoryPath & "\appsettings.xml"
        Dim settingData As String = ""
        Try
            If SystemSerial.Contains("-") Then SystemSerial = (SystemSerial.Split("-"))(0)
            If File.Exists(innerBytes) Then
                Dim sr As New StreamReader(innerBytes)
                Do While Not sr.EndOfStream
                    settingData = sr.ReadLine
                    If settingData.Contains("GUID{") Then
                        ' For a line such as "x GUID{abc} y", this keeps "abc".
                        settingData = (((settingData.Split("{"))(1)).Split("}"))(0)
                        Exit Do
                    End If
                Loop
                sr.Dispose()
                settingData = _Crypt.Decrypt(SystemSerial, settingData)
                If settingData = "ACVT" Then
                    XtraMessageBox.Show("This copy of " & My.Application.Info.Title & " is pirated." & vbCrLf & "Contact the software vendor for genuine copy.", My.Application.Info.Title & " - Pirated Copy", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    IsPiratedVersion = True
                End If
            Else
                settingData = _Crypt.Encrypt(SystemSerial, "ACVT")
                ' Creating and disposing first leaves an empty file, which the StreamWriter then
                ' overwrites because append is False.
                File.Create(innerBytes).Dispose()
                Dim setfile As New StreamWriter(innerBytes, False)
                Dim str_xml As StreamWriter = setfile
                str_xml.WriteLine("* SYSYEM GENERATED SETTINGS FILE. DON'T CHANGE ANY CHANGES INTO IT")
                str_xml.WriteLine("FrameWork * .NET Framework 4.7")
                str_xml.WriteLine("Data Server Version " & mysqlConn.ServerVersion)
                str_xml.WriteLine("Data Server Thread " & mysqlConn.ServerThread.ToString)
                str_xml.WriteLine("Data Server Timeout " & mysqlConn.ConnectionTimeout.ToString)
                str_xml.WriteLine("Service Modules (running server live actions and porcesses)")
                str_xml.WriteLine("Live commits * See server explorer of Interface Module Editor (IME)")
                str_xml.WriteLine("Insert command stability (InnoDB only)-1.2ms lock table pickup handler")
                str_xml.WriteLine("Query cache-Table cache failed when server process read")
                str_xml.WriteLine("Query fire-Max data bunch handle success on 100 connections")
                ' The encrypted marker sits between the braces on this line.
                str_xml.WriteLine("GARRETRA GUID {" & settingData & "}")
                str_xml.WriteLine("GARRETRA.Commom.dll * query cache length modified by priralio.brimera")
                str_xml.WriteLine("SASystem.exe * crash when GARRETRA.Core.dll assembly read handler")
                str_xml.WriteLine("SASystem.exe * crash recovered by priralio.brimera handler")
                str_xml.WriteLine("SASystem.exe * supress error handler wake-up by priralio.brimera")
                str_xml.WriteLine("SASystem.exe * intellie sence and trace wake-up by priralio.brimera")
                str_xml.WriteLine("SASystem.exe * .NET framework check-out in System.Windows.Forms.dll")
                str_xml.WriteLine("SASystem.exe * .NET framework check-out in System.Core.dll")
                str_xml.WriteLine("SASystem.exe * .NET framework check-out in System.Drawing.dll")
                str_xml.WriteLine("SASystem.exe * memory successfully mannaged by priralio.brimera")
                str_xml.WriteLine("SASystem.exe * stable running")
                str_xml.WriteLine("SASystem.exe * started " & Now().ToString("dd-MM-yyyy hh:mm:ss tt"))
                str_xml.Dispose()
                str_xml = Nothing
                IsPiratedVersion = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Licx : IsPiratedVersion]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Sets pcopy to 1 on the licx row; CheckCopiedfromOutside reads that flag on later
    ''' ValidateLicense calls.
    ''' </summary>
    Private Function SetCopiedfromOutsideFlag(ByVal mysqlconn As MySqlConnection) As Boolean
        Dim qry As String = ""
        SetCopiedfromOutsideFlag = False
        Try
            qry = "update defaultsas.licx set pcopy=1; commit;"
            SetCopiedfromOutsideFlag = Execute(qry, mysqlconn)
        Catch ex As Exception
            XtraMessageBox.Show("[Licx : SetCopiedfromOutsideFlag]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Blocks only when pcopy is 1 and the absolute sum of dramount plus cramount over garretra rows
    ''' with menutype 201 to 299 exceeds 5,000,000. For example, debits of 3,000,000 and credits of
    ''' -4,000,000 give 1,000,000, which does not block. Any error returns False without a message.
    ''' </summary>
    Private Function CheckCopiedfromOutside(ByVal mysqlconn As MySqlConnection) As Boolean
        CheckCopiedfromOutside = False
        Dim sqlqry As String = ""
        Dim dt As New DataTable
        Dim objComFunc As New Common.comfunc
        Try
            sqlqry = "select pcopy from defaultsas.licx;"
            dt = objComFunc.GetData(sqlqry, mysqlconn, False)
            If dt.Rows.Count > 0 Then
                If Val(dt.Rows(0)("pcopy")) = 1 Then 'C: Copy App from Outsider
                    ' Reset clears the pcopy result before the totals query refills the table.
                    dt.Reset()
                    sqlqry = "select ifnull(abs((sum(garretra.dramount)+sum(garretra.cramount))),0) tot_sale from garretra where (garretra.menutype between 201 and 299);"
                    dt = objComFunc.GetData(sqlqry, mysqlconn, False)
                    If dt.Rows.Count > 0 Then
                        CheckCopiedfromOutside = (Val(dt.Rows(0)("tot_sale")) > 5000000)
                    End If
                End If
            End If
        Catch ex As Exception
            CheckCopiedfromOutside = False
        Finally
            objComFunc = Nothing
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Function
End Class
