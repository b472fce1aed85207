' Sends SMS messages and reads facts from an attached GSM modem, choosing between a local modem
' and an HTTP gateway. SendSMS picks the route from a marker file beside the executable. The modem
' route finds the port by matching registry modem entries against the serial ports present
' (GetModemPort) and sends a PDU through GsmComm. The web routes go through SendingWebMessage,
' using either a URL template from the file or a URL built from per-company credentials read from
' MySQL. Operator lookups read the IMSI from the modem and resolve its country and network codes
' against an MNCS table. Failures come back as SMSStatus values or empty strings, several of them
' after a message box.
Imports System.IO.Ports
Imports Microsoft.Win32
Imports GARRETRA.Core
Imports MySql.Data.MySqlClient
Imports ATSMS
''' <summary>
''' Base for SMS, giving it a Dispose that callers can reach through Using; neither branch of the
''' disposing pattern releases anything.
''' </summary>
Public Class SMSDispose
    Implements IDisposable

    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue makes a second Dispose call a no-op, although the first call has nothing
        ' to clean up either.
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。 
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。 
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
''' <summary>
''' Every public member routes into the private helpers below; each modem-facing helper resolves its
''' own port through GetModemPort on each call, so the registry is scanned again every time.
''' </summary>
Public Class SMS : Inherits SMSDispose
    ''' <summary>
    ''' Result codes from SendSMS and the send helpers; PORTERROR is also returned by the web route
    ''' when its URL is blank.
    ''' </summary>
    Public Enum SMSStatus
        SMSSEND = 0
        SMSUNSEND = 1
        SMSERROR = 2
        PORTERROR = 3
        MOBNOMISSING = 4
        EMPTYMSG = 5
        SMSKEYERROR = 6
    End Enum

    ''' <summary>
    ''' Get All COM Ports Name in Computer 
    ''' </summary>
    ''' <value></value>
    ''' <returns>Ports Name</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property COMMPorts() As Array
        Get
            ' Mono on Linux lists the serial ports as /dev/ttyS0, /dev/ttyS1...: COM1, COM2... as a modem's AttachedTo names them.
            Return Array.ConvertAll(SerialPort.GetPortNames(), Function(p) If(p.StartsWith("/dev/ttyS"), "COM" & (Val(p.Substring(9)) + 1), p))
        End Get
    End Property
    ''' <summary>
    ''' Getting Modem Port 
    ''' </summary>
    ''' <value> String Blank "" Or Proper Modem Name Required</value>
    ''' <returns>Com Port No</returns>
    ''' <remarks>Com Port No : 1 and more</remarks>
    ReadOnly Property ModemPort(Optional pModemName As String = "") As Integer
        Get
            ' Returns 0 when no present port carries a matching modem entry, or when the registry
            ' scan fails.
            Return GetModemPort(pModemName)
        End Get
    End Property
    ''' <summary>
    ''' Getting Modem Name _ Without Parameter 
    ''' </summary>
    ''' <value></value>
    ''' <returns>String</returns>
    ''' <remarks>Modem Name</remarks>
    ReadOnly Property ModemName As String
        Get
            ' Returns the Model of the last present modem found, ignoring any name filter.
            Return GetModemName()
        End Get
    End Property

    ''' <summary>
    ''' Sending SMS
    ''' </summary>
    ''' <param name="pMobile"></param>
    ''' <param name="pMsg"></param>
    ''' <param name="pModemName"></param>
    ''' <returns>SMS status</returns>
    ''' <remarks></remarks>
    ReadOnly Property SendSMS(pMobile As String, pMsg As String, CompanyID As Integer, mysqlconn As MySql.Data.MySqlClient.MySqlConnection, Optional pModemName As String = "") As SMSStatus
        Get
            ' The presence of OSMS.garretra beside the executable selects the web route. Without
            ' it, the message goes out through the local modem. The file's size then picks the
            ' kind of web route.
            If IO.File.Exists(My.Application.Info.DirectoryPath & "\OSMS.garretra") Then
                Dim taf As New System.IO.FileInfo(My.Application.Info.DirectoryPath & "\OSMS.garretra")
                ' More than 50 bytes means the file holds a URL template; 50 bytes or fewer,
                ' including an empty file, switches to the per-company gateway using database
                ' credentials.
                If taf.Length > 50 Then
                    Dim tmpref As String = ""
                    Using t = New System.IO.StreamReader(My.Application.Info.DirectoryPath & "\OSMS.garretra")
                        Do While Not t.EndOfStream
                            ' Each read overwrites the last, so only the file's final line is
                            ' used; a file whose last line is blank yields an empty URL and
                            ' SendingWebMessage returns PORTERROR.
                            tmpref = t.ReadLine
                        Loop
                    End Using
                    ' False tells SendingWebMessage to fill the SASMOB and SASMSG placeholders in
                    ' the template.
                    Return SendingWebMessage(pMobile, pMsg, tmpref, False)
                Else
                    Return SendWebServiceProviderMsg(pMobile, pMsg, mysqlconn, CompanyID)
                End If
            Else
                ' With no marker file, the send goes through the GSM modem on the port found for
                ' pModemName.
                Return SendThroughMobile(pMobile, pMsg, pModemName)
            End If
        End Get
    End Property
    ''' <summary>
    ''' SMS send using web service provide 
    ''' </summary>
    ''' <param name="mobile">mobile no.</param>
    ''' <param name="pMsg">output message</param>
    ''' <param name="company_id">company_id, this id use for SMS unique company id and sender id value read from companymaster </param>
    ''' <returns>Status of the SMS</returns>
    ''' <remarks>this function internally using SendingWebMessage method</remarks>
    Public Function SendWebServiceProviderMsg(mobile As String, pMsg As String, mysqlconn As MySql.Data.MySqlClient.MySqlConnection, company_id As Integer) As SMSStatus
        ' Every path below overwrites this value: a send result, SMSKEYERROR or SMSERROR.
        Dim tmpsmsstatus As SMSStatus = SMSStatus.EMPTYMSG
        Dim tmpdt As New DataTable
        Dim smsuid = "", SMSKey = "", SMSSenderId = ""
        Dim SMSPrividerUrlName = ""
        Try
            smsuid = "" : SMSKey = "" : SMSSenderId = ""
            tmpdt = GetCompanySMSID(company_id, mysqlconn)
            ' If several companymaster rows match, the last row's values win; no rows leave all
            ' three blank and the send ends as SMSKEYERROR.
            For Each row As DataRow In tmpdt.Rows
                smsuid = row.Item("sms_uid")
                SMSKey = row.Item("sms_key")
                SMSSenderId = row.Item("sms_sdr_id")
            Next

            ' All three values must be non-blank after trimming, otherwise no request is made.
            If smsuid.Trim.Length > 0 And SMSKey.Trim.Length > 0 And SMSSenderId.Trim.Length > 0 Then
                ' The message and mobile number are escaped here. The user id, key and sender id
                ' are inserted as stored.
                SMSPrividerUrlName = "http://www.alots.in/sms-panel/api/http/index.php?username=" & smsuid & "&apikey=" & SMSKey & "&apirequest=Text&sender=" & SMSSenderId & "&mobile=" & Uri.EscapeDataString(mobile) & "&message=" & Uri.EscapeDataString(pMsg) & "&route=TRANS&format=JSON"
                ' True skips placeholder replacement, since the URL above already carries the
                ' escaped mobile and message.
                tmpsmsstatus = Me.SendingWebMessage(mobile, pMsg, SMSPrividerUrlName, True)
            Else
                tmpsmsstatus = SMSStatus.SMSKEYERROR
            End If

        Catch ex As Exception
            tmpsmsstatus = SMSStatus.SMSERROR
            ' The message box blocks the calling thread until it is dismissed, before the SMSERROR
            ' status is returned.
            MessageBox.Show("[SendWebServiceProviderMsg]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(tmpdt) Then
                tmpdt.Dispose()
            End If
        End Try
        Return tmpsmsstatus
    End Function
    ''' <summary>
    ''' getting sms uid, 
    ''' getting sms key, 
    ''' getting sms sdrid
    ''' 
    ''' </summary>
    ''' <param name="coid"></param>
    ''' <param name="mysqlconn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCompanySMSID(coid As Integer, mysqlconn As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        Dim tmpdt As New DataTable
        Dim tmpstr As String = ""
        Try
            ' coid is an Integer, so only a number can reach the WHERE clause.
            tmpstr = "select sms_uid,sms_key,sms_sdr_id from companymaster where (trnasid=" & coid & ");"
            Using tmpsa = New MySqlDataAdapter(tmpstr, mysqlconn)
                ' The command waits as long as the connection's own timeout setting allows.
                tmpsa.SelectCommand.CommandTimeout = mysqlconn.ConnectionTimeout
                tmpsa.Fill(tmpdt)
            End Using
        Catch ex As Exception
            ' After a failure the empty table is still returned, which SendWebServiceProviderMsg
            ' then reports as SMSKEYERROR.
            MessageBox.Show("[GetCompanySMSID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return tmpdt
    End Function

    ''' <summary>
    ''' Get Current Operator 
    ''' </summary>
    ''' <value></value>
    ''' <returns>String</returns>
    ''' <remarks> if modem not found then return string is blank </remarks>
    ReadOnly Property GetCurrentOperatorCode(Optional pModemName As String = "") As String
        Get
            ' Returns the modem's IMSI, or an empty string when the modem cannot be reached.
            Return GetOperatorCode(pModemName)
        End Get
    End Property
    ''' <summary>
    ''' Get Signal Strength 
    ''' </summary>
    ''' <value></value>
    ''' <returns>String</returns>
    ''' <remarks>if modem not found then return String  is Blank</remarks>
    ReadOnly Property GetSignal(Optional pModemName As String = "", Optional inDB As Boolean = False) As String
        Get
            ' Passing inDB as True returns the bit error rate instead of the signal strength.
            Return GetGSMSignal(pModemName, inDB)
        End Get
    End Property
    ReadOnly Property GetCurrentOperator(Optional pModemName As String = "", Optional mysqlconn As MySql.Data.MySqlClient.MySqlConnection = Nothing) As String
        Get
            Return GetOperator(pModemName, mysqlconn)
        End Get
    End Property

    Function CheckObject() As String
        Dim tmpstr As String = ""
        Using gsmModem As GSMModem = New GSMModem()
            ' With no modem found, GetModemPort gives 0 and the port becomes "COM0"; nothing here
            ' catches the resulting connect failure, so the exception reaches the caller.
            gsmModem.Port = "COM" & GetModemPort("").ToString()

            If Not gsmModem.IsConnected Then gsmModem.Connect()
            tmpstr = gsmModem.IMEI
        End Using
        Return tmpstr
    End Function

#Region "Class Private Property"
    Private Function GetOperator(Optional pModemName As String = "", Optional mysqlconn As MySql.Data.MySqlClient.MySqlConnection = Nothing) As String
        Dim operator_name = ""
        ' The operator code is the IMSI read from the modem.
        Dim tmpcode As String = GetOperatorCode(pModemName)
        Dim MCC = "", MNC = "", MNC12 = ""
        Dim tmpdt As New DataTable
        Dim sqlstr = ""
        Try
            If tmpcode.Trim.Length > 0 Then
                ' The IMSI is split by position: for "404451234567890", MCC is "404", MNC is "451"
                ' and MNC12 is "45".
                MCC = Mid(tmpcode, 1, 3)
                MNC = Mid(tmpcode, 4, 3)
                MNC12 = Mid(tmpcode, 4, 2)
                ' Matching either the three-digit or two-digit network code covers operators whose
                ' MNC has either length; the values carry no wildcards, so LIKE compares them as
                ' plain text.
                sqlstr = "SELECT TRIM(CONCAT(OPERATOR,', ',CIRCLE)) AS OPR FROM MNCS WHERE (MCC LIKE @mcc) AND (MNC LIKE @mnc OR MNC LIKE @mnc12);"
                If Not IsNothing(mysqlconn) Then
                    Using tmpsa = New MySqlDataAdapter(sqlstr, mysqlconn)
                        tmpsa.SelectCommand.Parameters.AddWithValue("@mcc", MCC)
                        tmpsa.SelectCommand.Parameters.AddWithValue("@mnc", MNC)
                        tmpsa.SelectCommand.Parameters.AddWithValue("@mnc12", MNC12)
                        tmpsa.Fill(tmpdt)
                    End Using
                Else
                    ' Without a supplied connection, a separate "defaultsas" connection is opened
                    ' for this one query and closed afterwards.
                    Using tmpserver = New Server("defaultsas")
                        Using tmpsa = New MySqlDataAdapter(sqlstr, tmpserver.CreateConnection)
                            tmpsa.SelectCommand.Parameters.AddWithValue("@mcc", MCC)
                            tmpsa.SelectCommand.Parameters.AddWithValue("@mnc", MNC)
                            tmpsa.SelectCommand.Parameters.AddWithValue("@mnc12", MNC12)
                            tmpsa.Fill(tmpdt)
                        End Using
                        tmpserver.CloseConnection()
                    End Using
                End If
                If tmpdt.Rows.Count > 0 Then
                    ' Only the first matching row is used, formatted as "operator, circle".
                    operator_name = tmpdt.Rows(0).Item("OPR")
                End If
            End If
        Catch ex As Exception
            ' Any failure, from the modem read or the database, yields an empty name rather than
            ' an exception.
            operator_name = ""
        Finally
            tmpdt.Dispose()
        End Try
        Return operator_name
    End Function
    ''' <summary>
    ''' Same decoding and lookup as GetOperator, but for a code the caller supplies, and always on
    ''' the "defaultsas" connection.
    ''' </summary>
    Public Function GetOperatorName(pOperatorCode As String) As String
        Dim operator_name = ""
        Dim tmpcode As String = pOperatorCode
        Dim MCC = "", MNC = "", MNC12 = ""
        Dim tmpdt As New DataTable
        Dim sqlstr = ""
        Try
            ' An empty or all-blank code skips the query and returns an empty string.
            If tmpcode.Trim.Length > 0 Then
                MCC = Mid(tmpcode, 1, 3)
                MNC = Mid(tmpcode, 4, 3)
                MNC12 = Mid(tmpcode, 4, 2)
                sqlstr = "SELECT TRIM(CONCAT(OPERATOR,', ',CIRCLE)) AS OPR FROM MNCS WHERE (MCC LIKE @mcc) AND (MNC LIKE @mnc OR MNC LIKE @mnc12);"
                Using tmpserver = New Server("defaultsas")
                    Using tmpsa = New MySqlDataAdapter(sqlstr, tmpserver.CreateConnection)
                        tmpsa.SelectCommand.Parameters.AddWithValue("@mcc", MCC)
                        tmpsa.SelectCommand.Parameters.AddWithValue("@mnc", MNC)
                        tmpsa.SelectCommand.Parameters.AddWithValue("@mnc12", MNC12)
                        tmpsa.Fill(tmpdt)
                    End Using
                    tmpserver.CloseConnection()
                End Using
                If tmpdt.Rows.Count > 0 Then
                    operator_name = tmpdt.Rows(0).Item("OPR")
                End If
            End If
        Catch ex As Exception
            operator_name = ""
        Finally
            tmpdt.Dispose()
        End Try
        Return operator_name
    End Function
    Private Function GetOperatorCode(Optional pModemName As String = "") As String
        Dim operator_code = ""
        Try
            Using gsmModem As GSMModem = New GSMModem()
                gsmModem.Port = "COM" & GetModemPort(pModemName).ToString()
                If Not gsmModem.IsConnected Then gsmModem.Connect()
                ' Connect is attempted on whatever port GetModemPort returns, so a missing modem
                ' surfaces as an exception and an empty code.
                operator_code = gsmModem.IMSI
            End Using
        Catch ex As Exception
            operator_code = ""
        Finally
        End Try
        Return operator_code
    End Function

    Private Function GetGSMSignal(Optional pModemName As String = "", Optional inDB As Boolean = False) As String
        Dim tmpsignal As String = ""
        Dim reqimdisplay As Boolean = GetReqImDisplay()
        Dim useunicode As Boolean = Me.UseUnicode()
        Dim Pport As Integer = GetModemPort(pModemName)
        Dim GSM As GsmComm.GsmCommunication.GsmCommMain = Nothing
        Try
            ' Baud rate and timeout come from the server configuration, with 9600 and 500 as
            ' fallbacks.
            GSM = New GsmComm.GsmCommunication.GsmCommMain(Pport, GetBaudRate, GetTimeOut)
            GSM.Open()
            If inDB Then
                ' The bit error rate is returned here even though the caller asked for a value "in
                ' DB".
                tmpsignal = GSM.GetSignalQuality.BitErrorRate.ToString
            Else
                tmpsignal = GSM.GetSignalQuality.SignalStrength.ToString
            End If
        Catch ex As Exception
            ' A modem that cannot be opened or queried yields an empty string.
            tmpsignal = ""
        Finally
            If Not IsNothing(GSM) Then
                ' Only an opened connection is closed; the object is dropped either way when the
                ' method returns.
                If GSM.IsOpen Then
                    GSM.Close()
                    GSM = Nothing
                End If
            End If
        End Try
        Return tmpsignal
    End Function
    Private Function SendThroughMobile(pMobile As String, pMsg As String, Optional pModemName As String = "") As SMSStatus
        Dim ss As SMSStatus
        Dim pdu As GsmComm.PduConverter.SmsSubmitPdu
        Dim reqimdisplay As Boolean = GetReqImDisplay()
        Dim useunicode As Boolean = Me.UseUnicode()
        Dim Pport As Integer = GetModemPort(pModemName)
        Dim GSM As GsmComm.GsmCommunication.GsmCommMain = Nothing
        Try
            'Open GSM Modem
            If Pport <= 0 Then
                ' Returning inside Try still runs Finally, where GSM is still Nothing, so nothing
                ' is closed.
                Return SMSStatus.PORTERROR
            End If
            GSM = New GsmComm.GsmCommunication.GsmCommMain(Pport, GetBaudRate, GetTimeOut)

            Dim cod As Byte
            ' With both flags false the PDU uses GsmComm's default encoding; otherwise an explicit
            ' coding byte is passed.
            If reqimdisplay = False And useunicode = False Then
                pdu = New GsmComm.PduConverter.SmsSubmitPdu(pMsg, pMobile, "")
            Else
                If reqimdisplay = False And useunicode = True Then
                    cod = &H8
                ElseIf reqimdisplay = True And useunicode = False Then
                    cod = &H10
                ElseIf reqimdisplay = True And useunicode = True Then
                    ' &H18 is &H8 combined bitwise with &H10, the case where both flags are set.
                    cod = &H18
                Else
                    cod = 0
                End If
                pdu = New GsmComm.PduConverter.SmsSubmitPdu(pMsg, pMobile, "", cod)
            End If
            GSM.Open()
            ' The same PDU is submitted once per count from GetSendTimes, which returns 1.
            Dim i = GetSendTimes()
            For l As Integer = 1 To i
                GSM.SendMessage(pdu)
            Next
            ' SMSSEND is reached only if every submission returned without an exception.
            ss = SMSStatus.SMSSEND
        Catch ex As Exception
            ss = SMSStatus.SMSERROR
        Finally
            If Not IsNothing(GSM) Then
                If GSM.IsOpen Then
                    GSM.Close()
                    GSM = Nothing
                End If
            End If
        End Try
        Return ss
    End Function
    Private Function SendingWebMessage(pMobile As String, pMessage As String, URI As String, SMSWebServiceProviderCall As Boolean) As SMSStatus
        Dim tmpsmsstatus As SMSStatus = SMSStatus.EMPTYMSG
        Dim tmpuri As Uri
        Dim tmprequest As System.Net.WebRequest
        Dim tmpresponse As System.Net.HttpWebResponse
        Dim tmpreader As System.IO.StreamReader = Nothing
        Dim tmpdataStream As System.IO.Stream
        Dim tmpresponsefromserver As String = ""
        Try
            ' Checks run in order (mobile, then message, then URL), so a blank mobile wins even
            ' when the message is also empty; each return still runs Finally.
            If pMobile.Trim.Length = 0 Then
                'Mobile No Missing 
                Return SMSStatus.MOBNOMISSING
            End If
            If pMessage.Trim.Length = 0 Then
                'Empty Message
                Return SMSStatus.EMPTYMSG
            End If
            If URI.Trim.Length = 0 Then
                'Web Service Url Missing
                Return SMSStatus.PORTERROR
            End If
            If SMSWebServiceProviderCall = False Then
                ' The mobile number goes into the template unescaped, while the message is
                ' percent-encoded: with "?to=SASMOB&text=SASMSG", mobile "98765" and message "Hi
                ' there", the URL becomes "?to=98765&text=Hi%20there".
                URI = URI.Replace("SASMOB", pMobile)
                URI = URI.Replace("SASMSG", System.Uri.EscapeDataString(pMessage))
            End If
            ' A template that is not an absolute URI throws here and ends in SMSERROR.
            tmpuri = New Uri(URI)
            tmprequest = System.Net.WebRequest.Create(tmpuri)
            ' HttpWebResponse throws WebException for error HTTP statuses, so those become
            ' SMSERROR; the cast also assumes an HTTP or HTTPS URI.
            tmpresponse = tmprequest.GetResponse()
            tmpdataStream = tmpresponse.GetResponseStream()
            tmpreader = New System.IO.StreamReader(tmpdataStream)
            ' The body is read but never inspected, so any successful HTTP response counts as
            ' SMSSEND whatever the gateway reports.
            tmpresponsefromserver = tmpreader.ReadToEnd()
            tmpresponse.Close()
            tmpdataStream.Close()
            tmpreader.Close()
            tmpsmsstatus = SMSStatus.SMSSEND
        Catch ex As Exception
            tmpsmsstatus = SMSStatus.SMSERROR
            MessageBox.Show("[SendingWebMessage]" & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            tmpuri = Nothing
            tmprequest = Nothing
            tmpresponse = Nothing
            tmpdataStream = Nothing
            If Not IsNothing(tmpreader) Then
                ' The reader is disposed even when an exception skipped the explicit Close calls
                ' above.
                tmpreader.Dispose()
            End If
        End Try
        Return tmpsmsstatus
    End Function

    ''' <summary>
    ''' Writes the current modem and port into the single sms row with TrnasID=1, or blanks both
    ''' when port is "0".
    ''' </summary>
    Private Sub SaveModemData(port As String)
        Dim tmpstr As String = ""
        Dim tmpmodemname As String = ""
        Try
            ' port is a String, so VB converts it for this numeric comparison; text that is not
            ' numeric throws and is reported in the catch below.
            If port = 0 Then
                tmpstr = "UPDATE sms SET modemname='',port='' WHERE TrnasID=1;"
            Else
                ' The stored model comes from GetModemName, which picks the last present modem
                ' rather than the one on this port.
                tmpmodemname = GetModemName()
                tmpstr = "UPDATE sms SET modemname=@modemname,port=@port WHERE TrnasID=1;"
            End If
            Using tmpserver As New Server("defaultsas")
                Using tmpcomm = New MySqlCommand(tmpstr, tmpserver.CreateConnection)
                    tmpcomm.Parameters.AddWithValue("@modemname", tmpmodemname)
                    ' The parameter is added in both cases, but only the UPDATE with @port uses
                    ' it.
                    tmpcomm.Parameters.AddWithValue("@port", "COM" & port)
                    tmpcomm.ExecuteNonQuery()
                End Using
                tmpserver.CloseConnection()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GARRETRA SMS - SaveModemData]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Function GetBaudRate() As Integer
        Dim tmpbaud As Integer = 9600
        Try
            Using tmpserver As New serverconfigurationreader
                ' A configuration read failure of any kind falls back to 9600.
                tmpbaud = tmpserver.GetSMSBaud
            End Using
        Catch ex As Exception
            tmpbaud = 9600
        Finally

        End Try
        Return tmpbaud
    End Function
    Private Function GetTimeOut() As Integer
        Dim tmptime As Integer = 500
        Try
            Using tmpserver As New serverconfigurationreader
                ' A configuration read failure of any kind falls back to 500.
                tmptime = tmpserver.GetSMSTimeout
            End Using
        Catch ex As Exception
            tmptime = 500
        Finally
        End Try
        Return tmptime
    End Function


    Private Function GetSendTimes() As Integer
        ' The value stays 1, so SendThroughMobile submits each message once.
        Dim i As Integer = 1
        Try

        Catch ex As Exception
            i = 1
        Finally


        End Try
        Return i
    End Function

    Private Function GetReqImDisplay() As Boolean
        Dim tmpreqimordisplay As Boolean = False
        Try

            tmpreqimordisplay = False


        Finally


        End Try
        ' Returns False, which leaves the request flag off in the coding choice of
        ' SendThroughMobile.
        Return tmpreqimordisplay
    End Function
    Private Function UseUnicode() As Boolean
        Dim tmpuseunicode As Boolean = False
        Try

        Catch ex As Exception
            tmpuseunicode = False
        Finally


        End Try
        ' Returns False, so SendThroughMobile uses the default-encoding PDU unless GetReqImDisplay
        ' is true.
        Return tmpuseunicode
    End Function

    Private Function GetModemPort(Optional pModemName As String = "") As Integer
        Dim tmpcom As Integer = 0
        Dim PortNames As Array
        Dim tmpregi As RegistryKey = Nothing
        Try
            'Get the Available Ports 
            PortNames = COMMPorts
            If Not IsNothing(PortNames) Then            'Registry Call
                tmpregi = Registry.LocalMachine
                ' A missing key returns Nothing, and the GetSubKeyNames call below then throws,
                ' leading to port 0 and a message box.
                tmpregi = tmpregi.OpenSubKey("SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}")

                Dim tmp As Integer = 0
                'This Array contains the list of values of the subKeys in the Selected key 
                Dim SubKeyValues As String() = tmpregi.GetSubKeyNames()
                Dim GuidArray(SubKeyValues.Length - 1) As String
                Dim AttachedTo As String = Nothing
                Dim Model As String = Nothing

                For Each sk In SubKeyValues
                    ' Each iteration first closes the previously opened key (the class key on the
                    ' first pass) before opening the next subkey.
                    tmpregi.Close()
                    ' Reaching a subkey named Properties ends the scan, so any subkeys listed
                    ' after it are never examined.
                    If sk.ToUpper = "PROPERTIES" Then Exit For
                    tmpregi = Registry.LocalMachine
                    Dim skname As String = "SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}" & "\" & sk
                    tmpregi = tmpregi.OpenSubKey(skname)

                    ' A missing AttachedTo or Model value reads as an empty string. A blank
                    ' AttachedTo matches no present port, so that subkey is skipped.
                    AttachedTo = tmpregi.GetValue("AttachedTo", "").ToString
                    Model = tmpregi.GetValue("Model", "").ToString

                    ' Only entries whose AttachedTo names a port that is present now are
                    ' considered.
                    If Array.IndexOf(PortNames, AttachedTo) < 0 Then Continue For

                    If pModemName.Trim.Length > 0 Then
                        ' Model names compare case-insensitively; a non-matching model leaves
                        ' tmpcom as found so far.
                        If Model.ToUpper = pModemName.ToUpper Then
                            tmpcom = CInt(AttachedTo.Replace("COM", ""))
                        End If
                    Else
                        ' Without a name, later matches overwrite earlier ones: modems on COM3 and
                        ' COM5 yield 5, since "COM5" with "COM" removed is 5.
                        tmpcom = CInt(AttachedTo.Replace("COM", ""))
                    End If
                Next
            End If
        Catch ex As Exception
            tmpcom = 0
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GARRETRA SMS - GetModemPort]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            PortNames = Nothing
            ' The last opened subkey, or the class key if the loop never ran, is closed here.
            If Not IsNothing(tmpregi) Then tmpregi.Close()

        End Try
        Return tmpcom
    End Function


    ''' <summary>
    ''' Uses the same registry scan as GetModemPort but takes no name filter and returns a model
    ''' instead of a port.
    ''' </summary>
    Private Function GetModemName() As String
        Dim tmpmodemname As String = ""
        Dim PortNames As Array
        Dim MN As String = ""
        Dim tmpregi As RegistryKey = Nothing
        Try
            'Get the Available Ports 
            PortNames = COMMPorts
            If Not IsNothing(PortNames) Then            'Registry Call
                tmpregi = Registry.LocalMachine
                tmpregi = tmpregi.OpenSubKey("SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}")

                Dim tmp As Integer = 0
                'This Array contains the list of values of the subKeys in the Selected key 
                Dim SubKeyValues As String() = tmpregi.GetSubKeyNames()
                Dim GuidArray(SubKeyValues.Length - 1) As String
                Dim AttachedTo As String = Nothing
                Dim Model As String = Nothing

                For Each sk In SubKeyValues
                    tmpregi.Close()
                    If sk.ToUpper = "PROPERTIES" Then Exit For
                    tmpregi = Registry.LocalMachine
                    Dim skname As String = "SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}" & "\" & sk
                    tmpregi = tmpregi.OpenSubKey(skname)

                    AttachedTo = tmpregi.GetValue("AttachedTo", "").ToString
                    Model = tmpregi.GetValue("Model", "").ToString

                    If Array.IndexOf(PortNames, AttachedTo) < 0 Then Continue For

                    ' Later present modems overwrite earlier ones, so the last match before any
                    ' Properties subkey is returned.
                    tmpmodemname = Model
                Next
            End If
        Catch ex As Exception
            ' On failure the name is blank, which SaveModemData then stores as an empty modemname.
            tmpmodemname = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GARRETRA SMS - GetModemName]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            PortNames = Nothing
            If Not IsNothing(tmpregi) Then tmpregi.Close()

        End Try
        Return tmpmodemname
    End Function


#End Region

End Class

''' <summary>
''' A separate copy of the same empty dispose pattern used by SMSDispose; Dispose records only that
''' it was called.
''' </summary>
Public Class SMSSCHEMADispose
    Implements IDisposable

    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        ' The flag is set on every call, but the pattern has no resources to guard.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。 
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。 
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
