' Lets a user pick recipients from one of two contact sources, list them in a checkable grid, and
' send one typed message to every checked mobile number, while showing the state of an attached
' GSM modem. WndProc reacts to device arrival and removal: WinModemDetect finds the modem's port
' in the registry and stores port, baud rate and timeout in fields, and SetCommunication then
' reads model, operator and signal, enables the buttons and starts a timer that repeats the
' reading. xShow must be the entry point, because it builds the grid columns and filter lists and
' runs modem detection before showing the form modally. A single MySQL connection opened in the
' constructor serves every query and is closed in CloseMe when the form closes. Loading turns the
' filter controls into SQL and fills the grid, and sending walks the checked rows, passing each to
' an SMS object and writing its status.
Imports RaldaDor.Services
Imports System.Security.Permissions
Imports GARRETRA.Core
Imports MySql
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports GsmComm
Imports GsmComm.GsmCommunication
Imports GsmComm.PduConverter
Imports Microsoft.Win32
Imports C1.Win.C1FlexGrid
Imports System.Xml
Imports DevExpress.XtraEditors

Public Class xtraGroupSMS
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Built from the database name in the constructor; this form uses it for the connection
    ''' string, for ExecuteQuery in LoadSMSData and for the grid styling in SetGrdCols.
    ''' </summary>
    Private _Services As Fetch
    ''' <summary>
    ''' Opened once in the constructor and shared by every query and send in the form; if opening
    ''' fails the error is only shown and the form carries on with this connection unopened.
    ''' </summary>
    Private _CONN As MySqlConnection


    ''' <summary>
    ''' Used only in FLX_AfterEdit, to store a mobile number typed into the grid against the row's
    ''' ID.
    ''' </summary>
    Private _Messaging As ManageMessages


    ''' <summary>
    ''' Port, baud rate and timeout are set together by WinModemDetect, and every GsmCommMain
    ''' created in this form is built from these three fields.
    ''' </summary>
    Private _Port As Integer
    Private _baudRate As Integer
    Private _timeOut As Integer
    '=========================================
    Public Enum WM_DEVICECHANGE_WPPARAMS As Integer
        DBT_CONFIGCHANGECANCELED = 25
        DBT_CONFIGCHANGED = 24
        DBT_CUSTOMEVENT = 32774
        DBT_DEVICEARRIVAL = 32768
        DBT_DEVICEQUERYREMOVE = 32769
        DBT_DEVICEQUERYREMOVEFAILED = 32770
        DBT_DEVICEREMOVECOMPLETE = 32772
        DBT_DEVICEREMOVEPENDING = 32771
        DBT_DEVICETYPESPECIFIC = 32773
        DBT_DEVNODES_CHANGED = 7
        DBT_QUERYCHANGECONFIG = 23
        DBT_USERDEFINED = 65535
    End Enum

    ' i.e. WM_DEVICECHANGE
    Private WM_DEVICECHANGE As Integer = &H219

    '<Define the Windows Message, that is "catched", there is special syntax!>
    <SecurityPermission(SecurityAction.Demand)> _
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Only device-change messages are inspected: a device arrival re-runs modem detection and
        ' a completed removal clears the modem display.
        If (m.Msg = WM_DEVICECHANGE) Then

            Select Case m.WParam
                Case WM_DEVICECHANGE_WPPARAMS.DBT_DEVICEARRIVAL
                    WinModemDetect()
                Case WM_DEVICECHANGE_WPPARAMS.DBT_DEVICEREMOVECOMPLETE
                    ResetCtrls()
            End Select
        End If

        ' Every message, handled or not, is passed on so the form keeps its default window
        ' behaviour.
        MyBase.WndProc(m)
    End Sub

    ''' <summary>
    ''' The timer is stopped first so a tick cannot probe a modem that is gone. Clearing the model
    ''' and operator labels matters, because GetModemInfo and GetOperatorInfo skip the modem when
    ''' those labels already hold text; an empty label forces a fresh query on the next detection.
    ''' </summary>
    Private Sub ResetCtrls()
        TMR.Enabled = False
        LBL_OPERATOR.Text = ""
        LBL_MODEL.Text = ""
        LBL_BAR1.Visible = False
        LBL_BAR2.Visible = False
        LBL_BAR3.Visible = False
        LBL_BAR4.Visible = False
        LBL_BAR5.Visible = False
        BTN_LOAD.Enabled = False
        BTN_SEND.Enabled = False
    End Sub

    ''' <summary>
    ''' A port number above zero means the registry scan matched a present port. The baud rate and
    ''' timeout are fixed at 19200 and 300 here rather than taken from GetBaudRate or GetTimeOut.
    ''' </summary>
    Public Sub WinModemDetect()
        Dim _portno As Integer = 0
        _portno = GetModemPort()

        If _portno > 0 Then
            _Port = _portno
            _baudRate = 19200
            _timeOut = 300
            SetCommunication()
        Else
            ' Assigning Nothing to an Integer stores 0, so all three fields become 0. Load is
            ' still enabled so the grid can be filled without a modem.
            _Port = Nothing
            _baudRate = Nothing
            _timeOut = Nothing
            BTN_LOAD.Enabled = True

        End If
    End Sub


    ''' <summary>
    ''' The model is read first, then the operator; signal quality is read and the buttons and timer
    ''' enabled only if the operator query succeeded, otherwise everything is disabled. Any
    ''' exception is shown with the method tag.
    ''' </summary>
    Private Sub SetCommunication()

        Try
            GetModemInfo()
            Dim getOP As Boolean = GetOperatorInfo()
            If getOP Then
                GetSignalQualityInfo()
                BTN_LOAD.Enabled = True
                ' Send is enabled only if the grid already has a checked row, so a modem plugged
                ' in before anything is loaded leaves Send disabled.
                BTN_SEND.Enabled = IsItemSelected(False)

                ' Blocks the UI thread for half a second before the timer is started.
                System.Threading.Thread.Sleep(500)
                If Not TMR.Enabled Then
                    TMR.Enabled = True
                End If

            Else
                BTN_LOAD.Enabled = False
                BTN_SEND.Enabled = False
                TMR.Enabled = False
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[SetCommunication]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try
    End Sub


    ''' <summary>
    ''' Returns True without touching the modem when the operator label already holds a name other
    ''' than "Detecting..."; GetSignalQualityInfo writes "Detecting..." on zero signal to force this
    ''' method to query again. Otherwise it opens the port, and a non-numeric operator is shown as
    ''' is, while a numeric one is looked up in mncs.xml.
    ''' </summary>
    Private Function GetOperatorInfo() As Boolean
        Dim ret_OK As Boolean = False
        Dim objOperator As GsmCommunication.OperatorInfo
        Dim _gsm As GsmCommMain = Nothing
        Try

            If LBL_OPERATOR.Text.Trim.Length > 0 Then
                If LBL_OPERATOR.Text <> "Detecting..." Then
                    ret_OK = True

                    Return ret_OK
                End If
            End If

            _gsm = New GsmCommMain(_Port, _baudRate, _timeOut)
            _gsm.Open()
            objOperator = _gsm.GetCurrentOperator()
            If Not IsNumeric(objOperator.TheOperator) Then
                LBL_OPERATOR.Text = objOperator.TheOperator
                ret_OK = True
            Else
                Dim _dtls As New DataSet
                Dim _rows() As DataRow
                Try
                    ' Mid is 1-based: the first three characters become mcc and up to ten
                    ' characters from the fourth become mnc, so an operator of "12345" gives mcc
                    ' "123" and mnc "45".
                    Dim mcc_val As String = Mid(objOperator.TheOperator.ToString, 1, 3)
                    Dim mnc_val As String = Mid(objOperator.TheOperator.ToString, 4, 10)

                    ' The file is read from the application folder with an inferred schema; a
                    ' missing file or a missing ROW table throws into the empty inner Catch,
                    ' leaving ret_OK False and the label unchanged.
                    _dtls.ReadXml(My.Application.Info.DirectoryPath & "\mncs.xml", XmlReadMode.InferSchema)
                    ' Rows of the ROW table are matched as text on both mcc and mnc; the first
                    ' match supplies the operator and circle columns.
                    _rows = _dtls.Tables("ROW").Select("mcc='" & mcc_val & "' and mnc='" & mnc_val & "'")
                    If _rows.Length > 0 Then
                        ' StrConv with vbProperCase capitalises each word, so "ABC NET" shows as
                        ' "Abc Net", and the circle is appended after a comma.
                        LBL_OPERATOR.Text = StrConv(_rows(0)("operator").ToString, vbProperCase) & ", " & StrConv(_rows(0)("circle").ToString, vbProperCase)
                    Else
                        ' An operator absent from the file still counts as success, so the timer
                        ' starts with "[Unknown]" shown.
                        LBL_OPERATOR.Text = "[Unknown]"
                    End If
                    ret_OK = True
                Catch ex As Exception

                Finally
                    _dtls.Dispose()
                    _rows = Nothing
                End Try
            End If

        Catch ex As Exception
            ' Clearing the label on failure makes the next call, for example from a timer tick,
            ' query the modem again instead of taking the cached path.
            ret_OK = False
            LBL_OPERATOR.Text = ""
        Finally
            objOperator = Nothing
            ' The port is closed whenever it was opened, so the next probe or send can open the
            ' same port again.
            If Not IsNothing(_gsm) Then
                If _gsm.IsOpen Then
                    _gsm.Close()
                    _gsm = Nothing
                End If
            End If
        End Try
        Return ret_OK
    End Function

    ''' <summary>
    ''' Queries the modem only while the model label is empty; once it holds "Manufacturer | Model"
    ''' timer ticks skip the port, and ResetCtrls clears it on removal. A failure leaves the label
    ''' empty so the next call retries.
    ''' </summary>
    Private Sub GetModemInfo()
        Dim objInfo As GsmCommunication.IdentificationInfo
        Dim _modem As GsmCommMain = Nothing
        Try
            If LBL_MODEL.Text.Trim.Length = 0 Then
                _modem = New GsmCommMain(_Port, _baudRate, _timeOut)
                _modem.Open()
                objInfo = _modem.IdentifyDevice
                LBL_MODEL.Text = objInfo.Manufacturer & " | " & objInfo.Model
            End If
        Catch ex As Exception
            LBL_MODEL.Text = ""
        Finally
            objInfo = Nothing
            If Not IsNothing(_modem) Then
                If _modem.IsOpen Then
                    _modem.Close()
                    _modem = Nothing
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens the port, reads SignalStrength and maps it to one to five visible bars. Ranges: 1–5
    ''' one bar, 6–10 two, 11–15 three, 16–22 four, above 22 five; a reading of 12 shows three bars.
    ''' A reading of zero or below hides every bar and sets the operator label to "Detecting...",
    ''' which makes the next GetOperatorInfo call query the modem again.
    ''' </summary>
    Private Sub GetSignalQualityInfo()
        Dim objSQ As GsmCommunication.SignalQualityInfo
        Dim _sq As Int32 = 0
        Dim _modem As GsmCommMain = Nothing

        Try
            _modem = New GsmCommMain(_Port, _baudRate, _timeOut)
            _modem.Open()
            objSQ = _modem.GetSignalQuality()
            _sq = objSQ.SignalStrength


            If _sq > 0 Then
                If _sq >= 1 And _sq <= 5 Then
                    LBL_BAR1.Visible = True
                    LBL_BAR2.Visible = False
                    LBL_BAR3.Visible = False
                    LBL_BAR4.Visible = False
                    LBL_BAR5.Visible = False

                ElseIf _sq > 5 And _sq <= 10 Then
                    LBL_BAR1.Visible = True
                    LBL_BAR2.Visible = True
                    LBL_BAR3.Visible = False
                    LBL_BAR4.Visible = False
                    LBL_BAR5.Visible = False

                ElseIf _sq > 10 And _sq <= 15 Then
                    LBL_BAR1.Visible = True
                    LBL_BAR2.Visible = True
                    LBL_BAR3.Visible = True
                    LBL_BAR4.Visible = False
                    LBL_BAR5.Visible = False

                ElseIf _sq > 15 And _sq <= 22 Then
                    LBL_BAR1.Visible = True
                    LBL_BAR2.Visible = True
                    LBL_BAR3.Visible = True
                    LBL_BAR4.Visible = True
                    LBL_BAR5.Visible = False

                ElseIf _sq > 22 Then
                    LBL_BAR1.Visible = True
                    LBL_BAR2.Visible = True
                    LBL_BAR3.Visible = True
                    LBL_BAR4.Visible = True
                    LBL_BAR5.Visible = True

                End If
            Else
                LBL_BAR1.Visible = False
                LBL_BAR2.Visible = False
                LBL_BAR3.Visible = False
                LBL_BAR4.Visible = False
                LBL_BAR5.Visible = False
                LBL_OPERATOR.Text = "Detecting..."
            End If
        Catch ex As Exception
            LBL_BAR1.Visible = False
            LBL_BAR2.Visible = False
            LBL_BAR3.Visible = False
            LBL_BAR4.Visible = False
            LBL_BAR5.Visible = False

        Finally
            objSQ = Nothing
            If Not IsNothing(_modem) Then
                If _modem.IsOpen Then
                    _modem.Close()
                    _modem = Nothing
                End If
            End If
        End Try

    End Sub



    ''' <summary>
    ''' The returned names are compared with exact string matching against registry AttachedTo
    ''' values in GetModemPort and GetModemName; "/dev/ttyS2" has "2" after its first nine
    ''' characters, giving Val 2 + 1 = "COM3", and names without that prefix pass through unchanged.
    ''' </summary>
    Public ReadOnly Property COMMPorts As Array
        Get
            ' Mono on Linux lists the serial ports as /dev/ttyS0, /dev/ttyS1...: COM1, COM2... as a modem's AttachedTo names them.
            Return Array.ConvertAll(System.IO.Ports.SerialPort.GetPortNames(), Function(p) If(p.StartsWith("/dev/ttyS"), "COM" & (Val(p.Substring(9)) + 1), p))
        End Get
    End Property

    ''' <summary>
    ''' Public access to the registry scan; with a model name only a modem of that model is matched,
    ''' otherwise any modem on a present port.
    ''' </summary>
    Public ReadOnly Property ModemPort(Optional ByVal pModemName As String = "") As Integer
        Get
            Dim val As Integer = GetModemPort(pModemName)
            Return val
        End Get
    End Property

    ''' <summary>
    ''' Public access to the model name of the modem found on a present port, or an empty string.
    ''' </summary>
    Public ReadOnly Property ModemName As String
        Get
            Return GetModemName()
        End Get
    End Property

#Region " READING MODEM && SIM INFO "

    ''' <summary>
    ''' Returns 9600; the Try holds no statements, so the value is always the initial one.
    ''' </summary>
    Private Function GetBaudRate() As Integer
        Dim pBaud As Integer = 9600
        Try
        Catch ex As Exception
            pBaud = 9600
        Finally
        End Try
        Return pBaud
    End Function

    ''' <summary>
    ''' Returns 500; nothing in the Try can change the initial value.
    ''' </summary>
    Private Function GetTimeOut() As Integer
        Dim pTimeOut As Integer = 500
        Try
        Catch ex As Exception
            pTimeOut = 500

        Finally

        End Try
        Return pTimeOut
    End Function

    ''' <summary>
    ''' Returns 1; nothing in the Try can change the initial value.
    ''' </summary>
    Private Function GetSendTimes() As Integer
        Dim sendtimes As Integer = 1
        Try
        Catch ex As Exception
            sendtimes = 1
        Finally
        End Try
        Return sendtimes
    End Function

    ''' <summary>
    ''' Returns False.
    ''' </summary>
    Private Function GetReqImDisplay() As Boolean
        Dim val As Boolean = False
        Try
            val = False
        Finally
        End Try
        Return val
    End Function

    ''' <summary>
    ''' Returns False; nothing in the Try can change the initial value.
    ''' </summary>
    Private Function UseUnicode() As Boolean
        Dim val As Boolean = False
        Try
        Catch ex As Exception
            val = False
        Finally
        End Try
        Return val
    End Function


    ''' <summary>
    ''' To get Port number where modem is connected
    ''' </summary>
    ''' <param name="pModemName">Model Name of the Modem</param>
    ''' <returns>Port Number</returns>
    ''' <remarks></remarks>
    Private Function GetModemPort(Optional ByVal pModemName As String = "") As Integer

        ' Enumerates the subkeys of the registry class key and opens each to read its AttachedTo
        ' and Model values. A subkey counts when its AttachedTo names a present port and, if
        ' pModemName is given, its Model matches ignoring case. The loop does not stop at a match,
        ' so the last matching subkey wins. Any registry failure is shown and 0 is returned.
        Dim portnumber As Integer = 0
        Dim portlist As Array
        Try
            portlist = Me.COMMPorts
            If Not IsNothing(portlist) Then
                Dim keyCOMM As RegistryKey = Registry.LocalMachine
                keyCOMM = keyCOMM.OpenSubKey("SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}")
                Dim i As Integer = 0
                Dim subnames As String() = keyCOMM.GetSubKeyNames()
                Dim subnames1 As String() = New String(subnames.Length - 1) {}
                Dim _attachto As String = Nothing
                Dim _modelname As String = Nothing
                For Each subname As String In subnames
                    ' Closes the class key on the first pass and the previous subkey on later
                    ' passes; the last subkey opened is closed after the loop.
                    keyCOMM.Close()
                    ' A subkey named Properties ends the scan, so subkeys listed after it are
                    ' never examined.
                    If subname.ToUpper = "PROPERTIES" Then
                        Exit For
                    End If
                    keyCOMM = Registry.LocalMachine
                    Dim RegPath As String = "SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}\" & subname
                    keyCOMM = keyCOMM.OpenSubKey(RegPath)
                    _attachto = Convert.ToString(keyCOMM.GetValue("AttachedTo"))
                    _modelname = Convert.ToString(keyCOMM.GetValue("Model"))
                    ' Array.IndexOf compares with Equals, so the match is exact and
                    ' case-sensitive: "COM7" matches only "COM7".
                    If Array.IndexOf(portlist, _attachto) >= 0 Then
                        If pModemName.Trim.Length > 0 Then
                            If _modelname.ToUpper = pModemName.ToUpper Then
                                ' Stripping "COM" leaves the digits, which are converted
                                ' implicitly to the Integer result, so "COM7" gives 7; a value
                                ' that does not convert throws into the Catch and 0 is returned.
                                portnumber = _attachto.Replace("COM", "")
                            End If
                        Else
                            portnumber = _attachto.Replace("COM", "")
                        End If
                    End If
                Next
                keyCOMM.Close()
            End If
        Catch ex As Exception
            portnumber = 0
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " [GARRETRA SMS - GetModemPort]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            portlist = Nothing
        End Try
        Return portnumber


    End Function

    ''' <summary>
    ''' Same registry scan as GetModemPort without a model filter; returns the Model of the last
    ''' subkey whose AttachedTo is a present port, or "" when none matches or the scan fails.
    ''' </summary>
    Private Function GetModemName() As String
        Dim modemname As String = ""

        Dim portlist As Array
        Dim _value As String = ""
        Try
            portlist = Me.COMMPorts
            If Not IsNothing(portlist) Then
                Dim keyCOMM As RegistryKey = Registry.LocalMachine
                keyCOMM = keyCOMM.OpenSubKey("SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}")
                Dim i As Integer = 0
                Dim subnames As String() = keyCOMM.GetSubKeyNames()
                Dim subnames1 As String() = New String(subnames.Length - 1) {}
                Dim _attachto As String = Nothing
                Dim _modelname As String = Nothing
                For Each subname As String In subnames
                    keyCOMM.Close()
                    If subname.ToUpper = "PROPERTIES" Then
                        Exit For
                    End If
                    keyCOMM = Registry.LocalMachine
                    Dim RegPath As String = "SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}\" & subname
                    keyCOMM = keyCOMM.OpenSubKey(RegPath)
                    _attachto = Convert.ToString(keyCOMM.GetValue("AttachedTo"))
                    _modelname = Convert.ToString(keyCOMM.GetValue("Model"))
                    If Array.IndexOf(portlist, _attachto) >= 0 Then
                        modemname = _modelname
                    End If
                Next
                keyCOMM.Close()
            End If
        Catch ex As Exception
            modemname = ""
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " [GARRETRA SMS - GetModemName]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            portlist = Nothing
        End Try
        Return modemname
    End Function

#End Region


    ''' <summary>
    ''' Constraction Method
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal databasename As String)

        InitializeComponent()
        ' The connection string for the shared connection comes from this object, so it must be
        ' created before _CONN.
        _Services = New Fetch(databasename)
        _Messaging = New ManageMessages
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            ' The connection is opened once here and left open for the whole life of the form.
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Called from FormClosing. The timer is stopped first so no modem probe runs during teardown,
    ''' and the helpers are released before the form is disposed.
    ''' </summary>
    Private Sub CloseMe()
        Try


            TMR.Enabled = False
            _Messaging = Nothing
            _Services = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)

        Catch ex As Exception

        Finally
            ' Runs even if Dispose throws, so the shared connection is closed on every path
            ' through CloseMe.
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Purpose: When the  Account Group of combo box is shown then this method call 
    ''' for enlisting account groups. Here in Dropdown checked listbox. User can check/uncheck desired items
    ''' from this list 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetACGroupCheckedCmbList()

        ' Fills the account-group checked combo with ID as each item's value and the upper-cased
        ' group name as its text, sorted by group type and then name. Because the edit value is
        ' synchronised with checked items, EditValue becomes a comma-separated list of IDs, which
        ' LoadSMSData places directly into an IN clause for the account-master search.
        Dim _dt As New DataTable
        Dim _sql = ""

        Try

            CMB_ACGROUP.Properties.Items.Clear()
            ' The comma separator matters: for this combo the checked list is used as is inside IN
            ' (...), and for the area and state combos GetComaSeperatedString splits it on commas.
            CMB_ACGROUP.Properties.SeparatorChar = ","c

            _sql = "select `TrnasID` as ID,`AcGpName` as GRPNAME from acgroupmaster order by AcGpType,AcGpName;"
            Using _da As New MySqlDataAdapter(_sql, _CONN)
                _da.Fill(_dt)
            End Using

            For Each _row As DataRow In _dt.Rows
                CMB_ACGROUP.Properties.Items.Add(_row("ID"), _row("GRPNAME").ToString.ToUpper, System.Windows.Forms.CheckState.Unchecked, True)
            Next
            CMB_ACGROUP.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
            CMB_ACGROUP.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            CMB_ACGROUP.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick
            CMB_ACGROUP.Properties.SynchronizeEditValueWithCheckedItems = True
            CMB_ACGROUP.Properties.DropDownRows = 15
            CMB_ACGROUP.EnterMoveNextControl = True
            CMB_ACGROUP.Properties.IncrementalSearch = True

        Catch ex As Exception
            XtraMessageBox.Show("[SetACGroupCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Purpose: in this Area  of combo box. User can check/uncheck desired items
    ''' from this list 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetAreaCheckedCmbList()

        ' GROUP BY gives one entry per distinct c_add1. The table is bound as the DataSource with
        ' the same column as display and value, so checked items yield the raw texts, which
        ' LoadSMSData quotes through GetComaSeperatedString.
        Dim _dt As New DataTable
        Dim _sql = ""

        Try

            CMB_AREA.Properties.Items.Clear()
            CMB_AREA.Properties.SeparatorChar = ","c

            _sql = "select c_add1 from defaultsas.contacts group by c_add1 order by c_add1;"
            Using _da As New MySqlDataAdapter(_sql, _CONN)
                _da.Fill(_dt)
            End Using
            CMB_AREA.Properties.DataSource = _dt
            CMB_AREA.Properties.DisplayMember = "c_add1"
            CMB_AREA.Properties.ValueMember = "c_add1"

            CMB_AREA.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
            CMB_AREA.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            CMB_AREA.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick
            CMB_AREA.Properties.SynchronizeEditValueWithCheckedItems = True
            CMB_AREA.Properties.DropDownRows = 15
            CMB_AREA.EnterMoveNextControl = True
            CMB_AREA.Properties.IncrementalSearch = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetAreaCheckedCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Purpose: in this State  of combo box. User can check/uncheck desired items
    ''' from this list 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetStateCheckedCmbList()

        ' Same pattern as the area list but for distinct c_add2 values in CMB_OTHERS, which
        ' LoadSMSData uses as a second filter on the contacts table.
        Dim _dt As New DataTable
        Dim _sql = ""

        Try

            CMB_OTHERS.Properties.Items.Clear()
            CMB_OTHERS.Properties.SeparatorChar = ","c

            _sql = "select c_add2 from defaultsas.contacts group by c_add2 order by c_add2;"
            Using _da As New MySqlDataAdapter(_sql, _CONN)
                _da.Fill(_dt)
            End Using
            CMB_OTHERS.Properties.DataSource = _dt
            CMB_OTHERS.Properties.DisplayMember = "c_add2"
            CMB_OTHERS.Properties.ValueMember = "c_add2"
            CMB_OTHERS.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
            CMB_OTHERS.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            CMB_OTHERS.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick
            CMB_OTHERS.Properties.SynchronizeEditValueWithCheckedItems = True
            CMB_OTHERS.Properties.DropDownRows = 15
            CMB_OTHERS.EnterMoveNextControl = True
            CMB_OTHERS.Properties.IncrementalSearch = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetStateCheckedCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Converts collection of strings as coma sepereted string
    ''' </summary>
    ''' <param name="pString">String To convert</param>
    ''' <returns>Converted coma sepereted string</returns>
    ''' <remarks></remarks>
    Private Function GetComaSeperatedString(ByVal pString As String) As String
        ' Trims, escapes and single-quotes each comma-separated part, then drops the trailing
        ' comma: "A, B" becomes "'A','B'" and a single "A" becomes "'A'". An empty or blank input
        ' returns ""; a Nothing input throws into the Catch, which shows the error and returns "".
        Dim val As String = ""
        Try
            If pString.Trim.Length > 0 Then
                If pString.Contains(",") Then ' double value
                    Dim vv() As String
                    vv = pString.Split(",")
                    Dim i As Integer
                    For i = 0 To vv.Length - 1
                        val = val & "'" & MySqlHelper.EscapeString(vv(i).Trim.ToString) & "',"
                    Next
                Else
                    val = val & "'" & MySqlHelper.EscapeString(pString.Trim) & "',"
                End If
                ' Removes the final comma, turning "'A','B'," into "'A','B'".
                val = Mid(val, 1, val.Length - 1)
            End If
        Catch ex As Exception
            val = ""
            XtraMessageBox.Show("[GetComaSeperatedString]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return val
    End Function


    ''' <summary>
    '''    Load SMS accoding to Screen condition
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadSMSData()

        ' Builds the query from the selected source and filters, runs it on the shared connection,
        ' and writes each row into the grid with its select check, party, city, mobile, a copy of
        ' the message and an empty status.
        Dim _dt As New DataTable
        Dim _sql As String = ""
        Dim rcount As Integer = 0

        ' Starts with an always-true condition so the account-master branch can append " and ..."
        ' clauses unconditionally; the contacts branch resets it to "" because its SQL already has
        ' its own WHERE.
        Dim cond As String = " where (1=1) "
        Try
            PBAR.EditValue = 0
            ' Keeping only the header row clears the results of any previous load.
            FLX.Rows.Count = 1

            ' Index 0 searches the contacts table by area and state; any other index searches the
            ' account master by group and name.
            Dim n As Integer = RB_OPTNS.SelectedIndex
            Select Case n
                Case 0
                    cond = ""

                    If CMB_AREA.Text.Trim.Length > 0 Then
                        ' Assignment rather than appending is equivalent here, since cond was just
                        ' reset to "".
                        cond = " and (c_add1 in (" & GetComaSeperatedString(CMB_AREA.EditValue) & ")) "
                    End If

                    If CMB_OTHERS.Text.Trim.Length > 0 Then
                        cond = cond & " and (c_add2 in (" & GetComaSeperatedString(CMB_OTHERS.EditValue) & ")) "
                    End If

                    ' Only contacts with a non-empty c_mob1 are read, and GROUP BY c_mob1 gives
                    ' one row per mobile number.
                    _sql = "select id,c_name as party,c_mob1 as mobno,c_add1 as city from defaultsas.contacts where (c_mob1<>'') " & cond & " group by c_mob1 order by c_name;"


                Case Else
                    '*** Loads sastable GARRETRA_TRADEING

                    If CMB_ACGROUP.Text.Trim.Length > 0 Then
                        ' Group IDs are inserted unquoted as the combo's comma-separated
                        ' EditValue.
                        cond = cond & " And (AcTypeGrpID in (" & CMB_ACGROUP.EditValue & ")) "
                    End If

                    ' Checked gives a contains search and unchecked a starts-with search: "ab"
                    ' becomes '%ab%' or 'ab%'. Empty search text gives '%' and matches every name.
                    If CHK_CONTAN.Checked Then
                        cond = cond & " and (AcName like '%" & MySqlHelper.EscapeString(TXT_SEARCH.Text) & "%') "
                    Else
                        cond = cond & " and (AcName like '" & MySqlHelper.EscapeString(TXT_SEARCH.Text) & "%') "
                    End If

                    ' GROUP BY mobile gives one row per mobile value; rows with no usable number
                    ' are kept and left unchecked by the loop below.
                    _sql = "select TrnasID as ID,AcName as PARTY,mobile as MOBNO,CityName as CITY from accountmaster " & cond & " group by mobile order by AcName,CityName; "

            End Select

            '(2) Reading Data From DB
            _dt = _Services.ExecuteQuery(_sql, _CONN).Tables(0)

            ' The grid gets one extra row for the header, and the progress bar's maximum is the
            ' number of rows read.
            If _dt.Rows.Count > 0 Then
                PBAR.Properties.Maximum = _dt.Rows.Count
                'Lets set the number of rows
                With FLX
                    .Rows.Count = _dt.Rows.Count + 1

                    .BeginUpdate()
                    For Each _row As DataRow In _dt.Rows
                        rcount = rcount + 1
                        ' The serial number is padded to two digits: row 3 shows "03" and row 120
                        ' shows "120".
                        .Item(rcount, _fcols.SRNO) = rcount.ToString("00")
                        .Item(rcount, _fcols.ID) = _row("ID")
                        ' Val reads leading digits only: "98x" gives 98 and the row is checked,
                        ' while "" or "abc" gives 0 and the row stays unchecked.
                        If Val(_row("MOBNO")) > 0 Then
                            .SetCellCheck(rcount, _fcols.SEL, C1.Win.C1FlexGrid.CheckEnum.Checked)
                            BTN_SEND.Enabled = True
                        Else
                            .SetCellCheck(rcount, _fcols.SEL, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        End If
                        .Item(rcount, _fcols.PARTY) = _row("PARTY")
                        .Item(rcount, _fcols.CITY) = _row("CITY")
                        .Item(rcount, _fcols.MOBNO) = _row("MOBNO")
                        ' The message text is copied into each row at load time, and sending reads
                        ' this column, so editing the message after loading does not change what
                        ' is sent until the grid is reloaded.
                        .Item(rcount, _fcols.MSG) = TXT_MSG.Text.Trim
                        .Item(rcount, _fcols.STATUS) = ""

                        PBAR.EditValue = rcount

                        ' Lets the progress bar repaint during a long load, but also lets other UI
                        ' events run in the middle of it.
                        Application.DoEvents()
                    Next
                    If .Rows.Count > 1 Then
                        .Row = 1
                    End If

                End With

                ' Recomputed from the grid so Send reflects whether any row ended up checked.
                BTN_SEND.Enabled = IsItemSelected(False)
            Else
                XtraMessageBox.Show("There are no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            ' Only the method tag is shown, not the exception text.
            XtraMessageBox.Show("[LoadSMSData]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The progress bar is reset and the grid's update mode ended whether the load
            ' succeeded or failed.
            _dt.Dispose()
            PBAR.EditValue = 0
            PBAR.Refresh()
            FLX.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Holds the grid column index of each field; SetGrdCols assigns them, and every grid access in
    ''' the form goes through these names.
    ''' </summary>
    Dim _fcols As fcols
    Private Structure fcols
        Dim SRNO As Integer
        Dim SEL As Integer
        Dim PARTY As Integer
        Dim CITY As Integer
        Dim MOBNO As Integer
        Dim MSG As Integer
        Dim STATUS As Integer
        Dim ID As Integer
    End Structure
    ''' <summary>
    ''' Passed to each SMS send.
    ''' </summary>
    Private _companyid As Integer
    ''' <summary>
    ''' Resets the modem labels, bars and buttons, then builds the grid columns and the three filter
    ''' lists before modem detection, so button states set by detection override those set in
    ''' SetGrdCols. The form is then shown modally over the given parent.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal companyid As Integer)
        Me.Text = "Send Group SMS"
        LBL_OPERATOR.Text = ""
        LBL_MODEL.Text = ""
        LBL_MSG_LENGTH.Text = "0 Chrs."

        LBL_BAR1.Visible = False
        LBL_BAR2.Visible = False
        LBL_BAR3.Visible = False
        LBL_BAR4.Visible = False
        LBL_BAR5.Visible = False
        BTN_SEND.Enabled = False
        TMR.Enabled = False
        BTN_LOAD.Enabled = False
        _companyid = companyid

        SetGrdCols()
        SetACGroupCheckedCmbList()
        SetAreaCheckedCmbList()
        SetStateCheckedCmbList()

        WinModemDetect()
        Me.ShowDialog(parant)
    End Sub


    ''' <summary>
    ''' Chooses between two sending modes: an OSMS.garretra file larger than 50 bytes shows the
    ''' internet panel and hides the modem panel, enabling Load only if the connectivity check
    ''' passes. It then lays out eight grid columns and gives the message column the width left
    ''' over.
    ''' </summary>
    Private Sub SetGrdCols()
        Dim t_width As Integer = 0
        Dim _file As String = My.Application.Info.DirectoryPath & "\OSMS.garretra"
        Dim fileinfo As System.IO.FileInfo
        Try

            ' The internet panel takes the modem panel's position and the retail filter panel
            ' takes the trade panel's, so only one of each pair appears in that place; the trade
            ' panel starts hidden.
            GRP_INTERNET.Location = GRP_MODEM.Location
            GRP_SASRETAIL.Location = GRP_SASTRADE.Location
            GRP_SASTRADE.Visible = False

            fileinfo = New System.IO.FileInfo(_file)
            If fileinfo.Exists AndAlso fileinfo.Length > 50 Then
                GRP_INTERNET.Visible = True
                GRP_MODEM.Visible = False
                If CheckForInternetConnection() Then
                    Try
                        ' AddressList(1) is the second address of the host; with fewer than two
                        ' addresses it throws, and the fallback text is shown instead.
                        LBL_ISP.Text = "IP: " & System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(1).ToString
                    Catch ex As Exception
                        LBL_ISP.Text = "IP: " & "Not Listed, but connection is ready"
                    End Try
                    BTN_LOAD.Enabled = True
                Else
                    LBL_ISP.Text = "Internet not connected"
                    BTN_LOAD.Enabled = False
                End If

            Else
                GRP_INTERNET.Visible = False
                GRP_MODEM.Visible = True
            End If

            With _fcols
                .SRNO = 0
                .SEL = 1
                .PARTY = 2
                .CITY = 3
                .MOBNO = 4
                .MSG = 5
                .STATUS = 6
                .ID = 7
            End With


            With FLX
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' Eight columns hold indexes 0 to 7 from _fcols, with column 0, the serial number,
                ' fixed.
                .Cols.Count = 8
                .Cols.Fixed = 1

                .Cols(_fcols.SRNO).Caption = "SRNO"
                .Cols(_fcols.SEL).Caption = "SELECT"
                .Cols(_fcols.PARTY).Caption = "SEND TO"
                .Cols(_fcols.CITY).Caption = "CITY"
                .Cols(_fcols.MOBNO).Caption = "MOBILE"
                .Cols(_fcols.MSG).Caption = "MESSAGE"
                .Cols(_fcols.STATUS).Caption = "STATUS"
                .Cols(_fcols.ID).Caption = "ID"

                .Cols(_fcols.SRNO).Width = 45
                .Cols(_fcols.SEL).Width = 70
                .Cols(_fcols.PARTY).Width = 200
                .Cols(_fcols.CITY).Width = 150
                .Cols(_fcols.MOBNO).Width = 150
                .Cols(_fcols.MSG).Width = 0
                .Cols(_fcols.STATUS).Width = 100

                .Cols(_fcols.ID).Visible = False

                ' The header cell of the select column gets a check box; FLX_AfterEdit treats
                ' toggling it as select or clear all.
                .SetCellCheck(0, _fcols.SEL, CheckEnum.Unchecked)

                .Cols(_fcols.MOBNO).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                .Cols(_fcols.STATUS).StyleNew.ForeColor = Color.Red
                .Cols(_fcols.STATUS).StyleNew.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Bold)
                .Cols(_fcols.STATUS).StyleNew.TextAlign = TextAlignEnum.LeftCenter


                ' Sums the widths of visible columns other than MESSAGE: 45 + 70 + 200 + 150 + 150
                ' + 100 = 715, the hidden ID column excluded.
                For ic As Integer = 0 To .Cols.Count - 1
                    If .Cols(ic).Visible Then
                        If ic <> _fcols.MSG Then
                            t_width = t_width + .Cols(ic).Width
                        End If
                    End If
                Next

                ' The message column fills the rest: a grid 1000 wide gives 1000 − 715 − 20 = 265.
                .Cols(_fcols.MSG).Width = .Width - t_width - 20
            End With
            _Services.SetFlexGridAppearance(Me)
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdCols]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            fileinfo = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns True if a stream to a public web address opens, False on any exception; the call
    ''' blocks the calling thread until it connects or fails.
    ''' </summary>
    Public Shared Function CheckForInternetConnection() As Boolean
        Try
            Using client = New System.Net.WebClient()
                Using stream = client.OpenRead("http://www.google.com")
                    Return True
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function


    '(3)
    Private Sub xtraSMS_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Closing by any means runs CloseMe, which stops the timer and closes the shared
        ' connection.
        CloseMe()
    End Sub

    ''' <summary>
    ''' Loading requires message text because each loaded row stores a copy of it for sending.
    ''' </summary>
    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        If TXT_MSG.Text.Trim.Length > 0 Then
            LoadSMSData()
        Else
            XtraMessageBox.Show("There is no message specified to send.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TXT_MSG.SelectAll()
            TXT_MSG.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Shows the current length and turns the counter red once it passes 160 characters: 160 stays
    ''' black, 161 is red.
    ''' </summary>
    Private Sub MEMEDIT_EditValueChanged(sender As Object, e As EventArgs) Handles TXT_MSG.EditValueChanged

        LBL_MSG_LENGTH.Text = TXT_MSG.Text.Length.ToString & " Chrs."
        If TXT_MSG.Text.Length > 160 Then
            LBL_MSG_LENGTH.ForeColor = Color.Red
        Else
            LBL_MSG_LENGTH.ForeColor = Color.Black
        End If
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Re-runs the three probes. Model and operator skip the modem while their labels hold text, so
    ''' most ticks open the port only for signal quality, and a zero signal sets "Detecting..." to
    ''' force the operator query on the next tick.
    ''' </summary>
    Private Sub TMR_Tick(sender As Object, e As EventArgs) Handles TMR.Tick
        GetModemInfo()
        GetOperatorInfo()
        GetSignalQualityInfo()
    End Sub

    ''' <summary>
    ''' Returns True at the first checked data row. With pCancel True the check is skipped and False
    ''' is returned; every call in this form passes False.
    ''' </summary>
    Private Function IsItemSelected(pCancel As Boolean) As Boolean
        Dim val As Boolean = False
        Try
            With FLX
                For ir As Integer = 1 To .Rows.Count - 1
                    If Not pCancel Then
                        If .GetCellCheck(ir, _fcols.SEL) = CheckEnum.Checked Then
                            val = True
                            Exit For
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[IsItemSelected]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return val
    End Function

    ''' <summary>
    ''' Counts every checked data row; used as the progress bar maximum for a send run.
    ''' </summary>
    Private Function SelectedMessages() As Integer
        Dim val As Integer = 0
        Try
            With FLX
                For ir As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(ir, _fcols.SEL) = CheckEnum.Checked Then
                        val = val + 1
                    End If
                Next
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[SelectedMessages]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return val
    End Function


    ''' <summary>
    ''' Toggling the header check selects or clears every row. In account-master mode (index 1) an
    ''' edited mobile number with a value above zero is stored against the row's hidden ID, and the
    ''' row is checked only if that update succeeds.
    ''' </summary>
    Private Sub FLX_AfterEdit(sender As Object, e As RowColEventArgs) Handles FLX.AfterEdit
        With FLX
            Select Case e.Col
                Case _fcols.SEL
                    If e.Row = 0 Then
                        If .GetCellCheck(0, e.Col) = CheckEnum.Checked Then
                            SelectColAll(True, False)
                        Else
                            SelectColAll(False, False)
                        End If
                    End If
                Case _fcols.MOBNO
                    If Me.RB_OPTNS.SelectedIndex = 1 Then
                        If Val(.GetDataDisplay(e.Row, _fcols.MOBNO)) > 0 Then
                            ' The hidden ID column holds the record ID loaded in LoadSMSData and
                            ' is converted with CInt.
                            If _Messaging.UpdateMobile(.GetDataDisplay(e.Row, e.Col), CInt(.GetDataDisplay(e.Row, _fcols.ID)), _CONN) Then
                                .SetCellCheck(e.Row, _fcols.SEL, CheckEnum.Checked)
                            End If
                        Else
                            XtraMessageBox.Show("Mobile number not valid ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
            End Select
        End With

        ' Re-evaluated after every edit so Send matches the grid's checks.
        BTN_SEND.Enabled = IsItemSelected(False)
    End Sub

    ''' <summary>
    ''' Sets the check on every data row, leaving the header row 0 unchanged, then updates the Send
    ''' button.
    ''' </summary>
    Private Sub SelectColAll(ByVal pSelectAll As Boolean, pCancel As Boolean)
        Try
            With FLX
                For ir As Integer = 1 To .Rows.Count - 1
                    If pSelectAll Then
                        .SetCellCheck(ir, _fcols.SEL, CheckEnum.Checked)
                    Else
                        .SetCellCheck(ir, _fcols.SEL, CheckEnum.Unchecked)
                    End If
                Next
            End With
            BTN_SEND.Enabled = IsItemSelected(False)
        Catch ex As Exception
            XtraMessageBox.Show("[SelectColAll]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' After a confirmation that defaults to No, the timer and the Load and Send buttons are turned
    ''' off so no modem probe or reload runs during the loop. Each checked row is marked SENDING...,
    ''' sent through a new SMS object with its mobile and message columns, the company id and the
    ''' shared connection, and then marked OK or ERROR.
    ''' </summary>
    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_SEND.Click


        Dim result As SMS.SMSStatus

        If XtraMessageBox.Show("Are you sure you want to send SMS?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Dim _rowcount As Integer = 0
            With FLX
                PBAR.Properties.Maximum = SelectedMessages()
                PBAR.EditValue = 0
                TMR.Enabled = False
                BTN_LOAD.Enabled = False
                BTN_SEND.Enabled = False
                Me.Refresh()
                PBAR.Focus()
                For ir As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(ir, _fcols.SEL) = CheckEnum.Checked Then
                        .Row = ir
                        .Item(ir, _fcols.STATUS) = "SENDING..."
                        ' Lets the SENDING... status paint before the send call runs.
                        Application.DoEvents()

                        Using _sms As New SMS

                            result = _sms.SendSMS(.GetDataDisplay(ir, _fcols.MOBNO), .GetDataDisplay(ir, _fcols.MSG), _companyid, _CONN, "")
                            Select Case result
                                Case SMS.SMSStatus.SMSSEND
                                    ' A sent row is unchecked, so clicking Send again retries only
                                    ' the rows that failed.
                                    .SetCellCheck(ir, _fcols.SEL, CheckEnum.Unchecked)
                                    .Item(ir, _fcols.STATUS) = "OK"
                                Case Else
                                    .Item(ir, _fcols.STATUS) = "ERROR"
                            End Select

                        End Using
                        ' Advances only for checked rows, matching the maximum set from
                        ' SelectedMessages.
                        PBAR.EditValue += 1

                        Application.DoEvents()
                    End If
                    ' Scrolls every row to the top as the loop passes it, keeping the current
                    ' position in view.
                    .TopRow = ir
                Next

                ' The timer is switched back on after the loop, and Send is re-enabled only if
                ' some rows are still checked.
                TMR.Enabled = True
                PBAR.EditValue = 0
                BTN_LOAD.Enabled = True
                BTN_SEND.Enabled = IsItemSelected(False)
                Me.Refresh()
            End With
        End If
    End Sub


    ''' <summary>
    ''' Sends one message through the modem on the stored port: builds a submit PDU from text and
    ''' number, opens the port, sends, and closes it in Finally. Returns False for an empty number
    ''' or message without opening the port, and on any exception after showing it.
    ''' </summary>
    Private Function SendSMS(ByVal pMobile As String, ByVal pMsg As String, Optional ByVal pModemName As String = "") As Boolean
        Dim issend As Boolean = False
        Dim _pdu As SmsSubmitPdu
        Dim _iserror As Boolean = True 'To check error
        Dim _gsm As GsmCommMain = Nothing
        Try

            If pMobile.Trim.Length = 0 Then
                ' Exit Function returns issend, still False; the Finally block still runs, with
                ' _gsm still Nothing.
                Exit Function
            End If

            If pMsg.Trim.Length = 0 Then
                Exit Function
            End If

            _pdu = New SmsSubmitPdu(pMsg, pMobile, "") 'Here RequestStatusReport Property denotes that exactly you are asknig for delivery report or recept..very important

            '''can not send message to same mobile number on same time using more than one modem
            _gsm = New GsmCommMain(_Port, _baudRate, _timeOut)
            _gsm.Open()

            _gsm.SendMessage(_pdu)
            issend = True

        Catch ex As Exception
            issend = False
            MessageBox.Show("[SendSMS]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            _pdu = Nothing
            If Not IsNothing(_gsm) Then
                If _gsm.IsOpen Then
                    _gsm.Close()
                    _gsm = Nothing
                End If
            End If

        End Try
        Return issend
    End Function

    ''' <summary>
    ''' Switches the visible filter panel: index 0 shows the retail panel and any other index the
    ''' trade panel. The grid is not reloaded.
    ''' </summary>
    Private Sub RB_OPTNS_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RB_OPTNS.SelectedIndexChanged
        Dim n As Integer = RB_OPTNS.SelectedIndex

        Select Case n
            Case 0
                GRP_SASTRADE.Visible = False
                GRP_SASRETAIL.Visible = True
            Case Else
                GRP_SASTRADE.Visible = True
                GRP_SASRETAIL.Visible = False

        End Select
    End Sub

    ''' <summary>
    ''' Without modifier keys F5 loads, F8 sends and F9 closes; Ctrl+P prints. Each goes through
    ''' PerformClick on its button.
    ''' </summary>
    Private Sub xtraGroupSMS_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F5 Then
                BTN_LOAD.PerformClick()
            End If
            If e.KeyCode = Keys.F8 Then
                BTN_SEND.PerformClick()
            End If
            If e.KeyCode = Keys.F9 Then
                BTN_CLOSE.PerformClick()
            End If
        End If

        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.P Then
                Call BTN_PRINT.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Every change to the search text reloads the grid from the database, with the same message
    ''' check as the Load button.
    ''' </summary>
    Private Sub TXT_SEARCH_TextChanged(sender As Object, e As EventArgs) Handles TXT_SEARCH.TextChanged
        If TXT_MSG.Text.Trim.Length > 0 Then
            LoadSMSData()
        Else
            XtraMessageBox.Show("There is no message specified to send.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TXT_MSG.SelectAll()
            TXT_MSG.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Prints only when there is at least one data row. The select, message and status columns are
    ''' hidden and the mobile column widened to 500 for printing, then the three columns are shown
    ''' again and the saved mobile width restored.
    ''' </summary>
    Private Sub BTN_PRINT_Click(sender As Object, e As EventArgs) Handles BTN_PRINT.Click

        With FLX
            Dim _mobilewidth As Integer = 0
            If FLX.Rows.Count > 1 Then
                _mobilewidth = FLX.Cols(_fcols.MOBNO).Width
                .Cols(_fcols.SEL).Visible = False
                .Cols(_fcols.MSG).Visible = False
                .Cols(_fcols.STATUS).Visible = False
                .Cols(_fcols.MOBNO).Width = 500
                Me.FLX.PrintGrid("GSMS", 21)
                .Cols(_fcols.SEL).Visible = True
                .Cols(_fcols.MSG).Visible = True
                .Cols(_fcols.STATUS).Visible = True
                .Cols(_fcols.MOBNO).Width = _mobilewidth
            End If
        End With

    End Sub
End Class
