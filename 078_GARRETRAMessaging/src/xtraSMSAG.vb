' Shows outgoing SMS messages in a check-box grid and lets the user load, edit, send or delete
' them, writing each send result back to the database. The constructor opens one MySQL connection,
' and every query, update and send on the form uses it; xShow shows the dialog modally only when
' that connection is open and SetGrdCols succeeds, otherwise CloseMe releases everything.
' SetGrdCols must run first because it assigns the _fcols column indexes that the loaders and grid
' events use. BTN_LOAD fills the grid either from pending rows of the sms table (bill mode) or by
' building one payment message per party from receipt data (payment mode). BTN_OK sends each
' checked row through SMS.SendSMS and records the outcome through ManageMessages, BTN_CANCEL
' deletes rejected rows, and closing the form closes the shared connection.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports GARRETRA.Core
Imports System.Net

Public Class xtraSMSAG

#Region "MODEM SETTINGS..."

    ''' <summary>
    ''' Returns the serial port names the system reports now, such as "COM3"; GetModemPort and
    ''' GetModemName accept a registry entry only when its AttachedTo value appears in this array.
    ''' </summary>
    Public ReadOnly Property COMMPorts() As Array
        Get
            COMMPorts = System.IO.Ports.SerialPort.GetPortNames
        End Get
    End Property

    ''' <summary>
    ''' Passes the name to GetModemPort: an empty name accepts any device on a live port, and 0
    ''' means nothing matched or the lookup failed.
    ''' </summary>
    Public ReadOnly Property ModemPort(Optional ByVal pModemName As String = "") As Integer
        Get
            Dim hPort As Integer
            hPort = GetModemPort(pModemName)
            ModemPort = hPort
        End Get
    End Property

    ''' <summary>
    ''' Model text of the last registry device whose attached port is present, or an empty string
    ''' when none is found.
    ''' </summary>
    Public ReadOnly Property ModemName() As String
        Get
            ModemName = GetModemName()
        End Get
    End Property

    ''' <summary>
    ''' Returns 9600 on every path.
    ''' </summary>
    Private Function GetBaudRate() As Integer
        GetBaudRate = 9600
        Try
        Catch ex As Exception
            GetBaudRate = 9600
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns 500 on every path.
    ''' </summary>
    Private Function GetTimeOut() As Integer
        GetTimeOut = 500
        Try
        Catch ex As Exception
            GetTimeOut = 500
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns 1 on every path.
    ''' </summary>
    Private Function GetSendTimes() As Integer
        GetSendTimes = 1
        Try
        Catch ex As Exception
            GetSendTimes = 1
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns False on every path.
    ''' </summary>
    Private Function GetReqImDisplay() As Boolean
        GetReqImDisplay = False
        Try
            GetReqImDisplay = False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Returns False on every path.
    ''' </summary>
    Private Function UseUnicode() As Boolean
        UseUnicode = False
        Try
        Catch ex As Exception
            UseUnicode = False
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Opens the fixed device-class key, then reads AttachedTo and Model from each subkey in turn.
    ''' A subkey counts when its AttachedTo is a live port and either no name was given or its model
    ''' equals the name, ignoring case. Later matches overwrite earlier ones, so the result is the
    ''' last match in subkey order. Example: AttachedTo "COM4" with a matching model gives 4.
    ''' </summary>
    Private Function GetModemPort(Optional ByVal pModemName As String = "") As Integer
        GetModemPort = 0
        Dim hReskey As Microsoft.Win32.RegistryKey = Nothing
        Dim ports As Array = Nothing
        Try
            ports = COMMPorts
            If Not IsNothing(ports) Then
                hReskey = Microsoft.Win32.Registry.LocalMachine
                ' OpenSubKey returns Nothing when the key is absent, so GetSubKeyNames then throws
                ' and the Catch returns 0 after showing the message.
                hReskey = hReskey.OpenSubKey("SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}")
                Dim iCount As Integer = 0
                Dim subArr() As String = hReskey.GetSubKeyNames
                Dim subRes() As String = New String(subArr.Length - 1) {}
                Dim strPort As String = Nothing
                Dim strModel As String = Nothing
                For Each cKey As String In subArr
                    ' Closes the key opened on the previous pass before the next subkey is opened,
                    ' so only one handle is held at a time; the Finally closes whichever key is
                    ' open last.
                    hReskey.Close()
                    ' The scan stops completely at a subkey named Properties, in any case, and
                    ' never examines the subkeys after it.
                    If cKey.ToUpper = "PROPERTIES" Then
                        Exit For
                    End If
                    hReskey = Microsoft.Win32.Registry.LocalMachine
                    hReskey = hReskey.OpenSubKey("SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}\" & cKey)
                    strPort = Convert.ToString(hReskey.GetValue("AttachedTo"))
                    strModel = Convert.ToString(hReskey.GetValue("Model"))
                    ' Array.IndexOf compares strings exactly, so "com4" does not match a live
                    ' "COM4".
                    If System.Array.IndexOf(ports, strPort) >= 0 Then
                        If pModemName.Trim.Length > 0 Then
                            If strModel.ToUpper = pModemName.ToUpper Then
                                ' Stripping "COM" and converting turns "COM12" into 12; text that
                                ' does not convert throws, and the Catch returns 0.
                                GetModemPort = CInt(strPort.Replace("COM", ""))
                            End If
                        Else
                            GetModemPort = CInt(strPort.Replace("COM", ""))
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any failure gives 0 and shows the exception text with the method name in the title.
            GetModemPort = 0
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " [GARRETRA SMS - GetModemPort]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(hReskey) Then
                hReskey.Close()
            End If
            ports = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs the same registry scan as GetModemPort without a model filter, so the result is the
    ''' model of the last subkey before any Properties subkey whose port is live.
    ''' </summary>
    Private Function GetModemName() As String
        GetModemName = ""
        Dim hReskey As Microsoft.Win32.RegistryKey = Nothing
        Dim ports As Array = Nothing
        Dim strModem As String = ""
        Try
            ports = COMMPorts
            If Not IsNothing(ports) Then
                hReskey = Microsoft.Win32.Registry.LocalMachine
                hReskey = hReskey.OpenSubKey("SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}")
                Dim iCount As Integer = 0
                Dim subArr() As String = hReskey.GetSubKeyNames
                Dim subRes() As String = New String(subArr.Length - 1) {}
                Dim strPort As String = Nothing
                Dim strModel As String = Nothing
                For Each cKey As String In subArr
                    hReskey.Close()
                    If cKey.ToUpper = "PROPERTIES" Then
                        Exit For
                    End If
                    hReskey = Microsoft.Win32.Registry.LocalMachine
                    hReskey = hReskey.OpenSubKey("SYSTEM\CurrentControlSet\Control\Class\{4D36E96D-E325-11CE-BFC1-08002BE10318}\" & cKey)
                    strPort = Convert.ToString(hReskey.GetValue("AttachedTo"))
                    strModel = Convert.ToString(hReskey.GetValue("Model"))
                    If System.Array.IndexOf(ports, strPort) >= 0 Then
                        GetModemName = strModel
                    End If
                Next
            End If
        Catch ex As Exception
            GetModemName = ""
            XtraMessageBox.Show(ex.Message, My.Application.Info.Title & " [GARRETRA SMS - GetModemName]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(hReskey) Then
                hReskey.Close()
            End If
            ports = Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' _Services supplies the connection string and runs queries, _CONN is the single connection
    ''' shared by every database call, _Messaging writes send status and mobile numbers, and
    ''' _CTRLBIND fills the filter combos.
    ''' </summary>
    Dim _Services As RaldaDor.Services.Fetch
    Dim _CONN As MySqlConnection
    Dim _Messaging As ManageMessages
    Dim _CTRLBIND As ControlBindings

    ''' <summary>
    ''' Grid column indexes, all zero until SetGrdCols assigns 0 to 9; TRNASID and SNDTOID become
    ''' hidden columns that carry the sms row id and the recipient account id.
    ''' </summary>
    Private Structure fcols
        Dim SRNO As Int32
        Dim SEL As Int32
        Dim REJCT As Int32
        Dim SENDTO As Int32
        Dim CITY As Int32
        Dim MOBNO As Int32
        Dim MSG As Int32
        Dim TRNASID As Int32
        Dim SNDTOID As Int32
        Dim STATUS As Int32
    End Structure
    Private _fcols As fcols
    ''' <summary>
    ''' Company id handed to every SendSMS call.
    ''' </summary>
    Private _companyid As Int32

    ''' <summary>
    ''' A failure to open the connection is shown but not rethrown, so the form still exists with a
    ''' closed connection, and xShow then skips the dialog and calls CloseMe.
    ''' </summary>
    Public Sub New(ByVal databasename As String, ByVal companyid As Int32)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        _companyid = companyid
        _Services = New RaldaDor.Services.Fetch(databasename)
        _Messaging = New ManageMessages
        _CTRLBIND = New ControlBindings
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' Drops the helper references and disposes the form. The Catch swallows any error, and the
    ''' Finally then closes the shared connection if it is not already closed. FormClosing and a
    ''' failed xShow both call this.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Messaging = Nothing
            _Services = Nothing
            _CTRLBIND = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the sms rows flagged OK='0', left-joined to accountmaster for the name and city (a
    ''' single space when no account matches), ordered by TRNASID. Each row becomes a grid row
    ''' numbered from 1, and rows whose mobile has a numeric value above 0 start checked for
    ''' sending.
    ''' </summary>
    Private Sub LoadBillSMSData()
        Dim dtSMS As New DataTable
        Dim strSQL As String = ""
        Dim slno As Int32 = 0

        Try

            PBAR.EditValue = 0

            strSQL = "select sms.*,ifnull(accountmaster.acname,space(1)) as sendto," & _
                     "ifnull(accountmaster.cityname,space(1)) as city " & _
                     "from sms " & _
                     "left join accountmaster on (accountmaster.TRNASID=sms.SNDTOID) " & _
                     "where (OK='0') " & _
                     "order by sms.TRNASID;"
            dtSMS = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)

            PBAR.Properties.Maximum = dtSMS.Rows.Count

            With FLX
                ' One more than the result count leaves room for the fixed header row 0 and
                ' discards the rows of any earlier load; for example, 3 results give 4 grid rows.
                .Rows.Count = dtSMS.Rows.Count + 1
                .BeginUpdate()
                For Each dRow As DataRow In dtSMS.Rows
                    slno += 1
                    ' The "00" format pads to two digits: 7 becomes "07", and 123 stays "123".
                    .Item(slno, _fcols.SRNO) = slno.ToString("00")
                    ' Val reads only leading digits, so an empty or non-numeric mobile gives 0 and
                    ' the row stays unchecked.
                    If Val(dRow("MOBNO")) > 0 Then
                        .SetCellCheck(slno, _fcols.SEL, CheckEnum.Checked)
                        BTN_OK.Enabled = True
                    Else
                        .SetCellCheck(slno, _fcols.SEL, CheckEnum.Unchecked)
                    End If
                    .SetCellCheck(slno, _fcols.REJCT, CheckEnum.Unchecked)
                    .Item(slno, _fcols.SENDTO) = dRow("sendto")
                    .Item(slno, _fcols.CITY) = dRow("city")
                    .Item(slno, _fcols.MOBNO) = dRow("MOBNO")
                    .Item(slno, _fcols.MSG) = dRow("MSG")
                    .Item(slno, _fcols.TRNASID) = dRow("TRNASID")
                    .Item(slno, _fcols.SNDTOID) = dRow("SNDTOID")
                    .Item(slno, _fcols.STATUS) = ""
                    PBAR.EditValue = slno
                    ' Keeps the current row on the first data row, which FLX_AfterRowColChange
                    ' uses to show that row's message in MEMEDIT; DoEvents lets the progress bar
                    ' repaint inside the loop.
                    FLX.Row = 1
                    Application.DoEvents()
                Next
                .EndUpdate()
            End With
            ' Send is enabled only if at least one row actually ended up checked.
            BTN_OK.Enabled = IsItemSelected(False)
        Catch ex As Exception
            ' Only the method name is shown, not the exception text.
            XtraMessageBox.Show("[LoadBillSMSData]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtSMS.Dispose()
            PBAR.EditValue = 0
            PBAR.Refresh()
        End Try

    End Sub

    ''' <summary>
    ''' Starts the filter with the date range, then adds an IN condition for each filter combo that
    ''' shows text. The query groups receipts by party and returns the absolute debit minus credit
    ''' of typeid -1 entries as the payment, the EXCESS add/less total, and the party's name, city
    ''' and mobile. The message text comes from GeneratePaymentMessage.
    ''' </summary>
    Private Sub LoadPaymentSMSData()
        Dim dtSMS As New DataTable
        Dim strSQL As String = ""
        Dim slno As Int32 = 0
        ' Both dates are parsed from the editor text and formatted yyyy/MM/dd. This happens before
        ' the Try, so a parse exception reaches BTN_LOAD_Click instead of the Catch here.
        Dim vwhere As String = "where (recdtrn_ag.transdate between '" & Date.Parse(TXT_FROM_DT.Text).ToString("yyyy/MM/dd") & "' and " & _
                               "'" & Date.Parse(TXT_TO_DT.Text).ToString("yyyy/MM/dd") & "') "

        Try

            Cursor = Cursors.WaitCursor

            If CMB_SUPP.Text.Trim.Length > 0 Then
                ' The combo's EditValue is inserted as the IN list exactly as it stands.
                vwhere = vwhere & "and (recdtrn_ag.mnuactransid in (" & CMB_SUPP.EditValue & ")) "
            End If

            If CMB_CUST.Text.Trim.Length > 0 Then
                vwhere = vwhere & "and (recdtrn_ag.actransid in (" & CMB_CUST.EditValue & ")) "
            End If

            If CMB_CITY.Text.Trim.Length > 0 Then
                vwhere = vwhere & "and (accountmaster.CityCode in (" & CMB_CITY.EditValue & ")) "
            End If

            If CMB_STATE.Text.Trim.Length > 0 Then
                vwhere = vwhere & "and (accountmaster.acstate in (" & CMB_STATE.EditValue & ")) "
            End If

            PBAR.EditValue = 0

            ' vwhere already begins with "where", so the fixed typeid condition is added with "
            ' and". The payment is abs(sum dr - sum cr): debits of 5000 and credits of 6000 give
            ' 1000. The exces subquery totals the EXCESS add/less lines for each receipt slip.
            strSQL = "select accountmaster.trnasid as sndtoid,accountmaster.acname as sendto," & _
                     "ifnull(accountmaster.cityname,space(1)) as city," & _
                     "accountmaster.mobile as mobno," & _
                     "abs(ifnull(sum(recdtrn_trans_ag.dramount)-sum(recdtrn_trans_ag.cramount),0)) as paymt_amt," & _
                     "companymaster.coname as com_name," & _
                     "companymaster.coexciseno as com_gstin,0 as comm_amt," & _
                     "ifnull(exces.amt,0) as exces_amt," & _
                     "recdtrn_ag.actransid as party_id " & _
                     "from recdtrn_ag " & _
                     "left join recdtrn_trans_ag on (recdtrn_ag.trnasid=recdtrn_trans_ag.slipid) " & _
                     "left join (select sum(ifnull(abs(recdtrn_trans_ag.dramount-recdtrn_trans_ag.cramount),0)) as amt,recdtrn_trans_ag.slipid " & _
                                    "from recdtrn_trans_ag " & _
                                    "left join addless_master on (addless_master.trnasid=recdtrn_trans_ag.altransid) " & _
                                    "where (addless_master.albehavior='EXCESS') " & _
                                    "group by recdtrn_trans_ag.slipid) exces on (exces.slipid=recdtrn_trans_ag.slipid) " & _
                     "left join companymaster on (companymaster.trnasid=recdtrn_ag.companyid) " & _
                     "left join accountmaster on (accountmaster.trnasid=recdtrn_ag.actransid) " & vwhere & _
                     " and (recdtrn_trans_ag.typeid=-1) " & _
                     "group by recdtrn_ag.actransid " & _
                     "order by accountmaster.acname;"
            dtSMS = _Services.ExecuteQuery(strSQL, _CONN).Tables(0)

            PBAR.Properties.Maximum = dtSMS.Rows.Count

            With FLX
                .Rows.Count = dtSMS.Rows.Count + 1
                .BeginUpdate()
                For Each dRow As DataRow In dtSMS.Rows
                    slno += 1
                    .Item(slno, _fcols.SRNO) = slno.ToString("00")
                    If Val(dRow("mobno")) > 0 Then
                        .SetCellCheck(slno, _fcols.SEL, CheckEnum.Checked)
                        BTN_OK.Enabled = True
                    Else
                        .SetCellCheck(slno, _fcols.SEL, CheckEnum.Unchecked)
                    End If
                    .SetCellCheck(slno, _fcols.REJCT, CheckEnum.Unchecked)
                    .Item(slno, _fcols.SENDTO) = dRow("sendto")
                    .Item(slno, _fcols.CITY) = dRow("city")
                    .Item(slno, _fcols.MOBNO) = dRow("mobno")
                    ' The same filter clause is passed on so that the commission total covers the
                    ' same dates and parties as the payment.
                    .Item(slno, _fcols.MSG) = GeneratePaymentMessage(dRow, vwhere)
                    ' Payment rows have no sms record, so their hidden id is 0, and BTN_OK later
                    ' passes 0 to UpdateMsgStatus for them.
                    .Item(slno, _fcols.TRNASID) = 0
                    .Item(slno, _fcols.SNDTOID) = dRow("sndtoid")
                    .Item(slno, _fcols.STATUS) = ""
                    PBAR.EditValue = slno
                    FLX.Row = 1
                    Application.DoEvents()
                Next
                .EndUpdate()
            End With
            BTN_OK.Enabled = IsItemSelected(False)
        Catch ex As Exception
            XtraMessageBox.Show("[LoadPaymentSMSData]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtSMS.Dispose()
            PBAR.EditValue = 0
            PBAR.Refresh()
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Sums brok over the party's receipts under the caller's filter clause; brok values of 100 and
    ''' 250 give 350. The result is 0 when the query returns no row or fails.
    ''' </summary>
    Private Function GetCommissionAmount(ByVal partyid As Integer, ByVal swhere As String) As Double
        GetCommissionAmount = 0.0
        Dim dt As New DataTable
        Dim str As String = ""
        Try

            str = "select ifnull(sum(recdtrn_ag.brok),0) as brok " & _
                  "from recdtrn_ag " & _
                  "left join accountmaster on (accountmaster.trnasid=recdtrn_ag.actransid) " & swhere & _
                  " and (recdtrn_ag.actransid=" & partyid & ") " & _
                  "group by recdtrn_ag.actransid;"

            dt = _Services.ExecuteQuery(str, _CONN).Tables(0)

            If dt.Rows.Count > 0 Then
                ' The brok column value is converted to Double by the implicit assignment.
                GetCommissionAmount = dt.Rows(0).Item("brok")
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetCommissionAmount]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then
                dt.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' GST is 18% of the commission, rounded to whole units: 350 gives 63 for a total of 413, and
    ''' 355 gives 63.9, rounded to 64, for 419. Math.Round rounds halves to even, so 25 gives 4.5,
    ''' which becomes 4.
    ''' </summary>
    Private Function GeneratePaymentMessage(ByVal dRow As DataRow, ByVal where As String) As String
        GeneratePaymentMessage = ""
        Dim paymtamt As Double = Val(dRow("paymt_amt"))
        Dim commamt As Double = GetCommissionAmount(dRow("party_id"), where)
        Dim gstamt As Double = Math.Round(((commamt * 18) / 100), 0)
        Dim totamt As Double = commamt + gstamt
        Dim exces As Double = Val(dRow("exces_amt"))
        Try
            GeneratePaymentMessage = dRow("sendto") & ", "
            ' The amounts use Double.ToString, so 5000 prints as "5000" and 5000.5 as "5000.5",
            ' with no thousands separator.
            GeneratePaymentMessage = GeneratePaymentMessage & "COLLECT YOUR PAYMENT OF RS." & paymtamt.ToString & "/- FROM US AND PAY TOTAL COM. OF RS." & commamt.ToString & " GST " & gstamt.ToString & "/-TOTAL:" & totamt.ToString & "/-." & vbCrLf
            GeneratePaymentMessage = GeneratePaymentMessage & "TIME: 11:10AM TO 4:00PM. ANY QUERY CALL 5550100100" & vbCrLf
            GeneratePaymentMessage = GeneratePaymentMessage & "COLLECTION AGENT-EXAMPLE TRADERS [00AAAAA0000A0Z0] SAMPLE CITY"

        Catch ex As Exception
            XtraMessageBox.Show("[GeneratePaymentMessage]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Turns off the send, update-message and cancel buttons before the dialog opens; later loads
    ''' and grid edits turn them back on.
    ''' </summary>
    Overloads Sub xShow(ByVal parant As Form)
        Text = "Send SMS - Agency"
        BTN_OK.Enabled = False
        BTN_UPDATEMSG.Enabled = False
        BTN_CANCEL.Enabled = False
        ' AndAlso skips SetGrdCols entirely when the connection is not open.
        If _CONN.State = ConnectionState.Open AndAlso SetGrdCols() Then
            Me.ShowDialog(parant)
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Sets both dates to today and disables them to match the default bill mode, fills the four
    ''' filter combos, and then requires a settings file in the application folder plus internet
    ''' access before laying out the grid. It returns False when the file is missing, when there is
    ''' no internet or when an exception occurs, and the combos have already been filled by then.
    ''' </summary>
    Private Function SetGrdCols() As Boolean
        SetGrdCols = False
        Dim fdsTWdth As Int32 = 0
        Dim iniPath As String = My.Application.Info.DirectoryPath & "\OSMS.garretra"
        Dim ini As IO.FileInfo
        Try
            TXT_FROM_DT.Value = Now.Date
            TXT_TO_DT.Value = Now.Date
            LabelControl1.Enabled = False
            TXT_FROM_DT.Enabled = False
            LabelControl7.Enabled = False
            TXT_TO_DT.Enabled = False
            PBAR.EditValue = 0
            _CTRLBIND.SetAccountCheckedCmbList(CMB_SUPP, _CONN, Enumerations.ACCOUNTTYPES.CREDITORS, "")
            _CTRLBIND.SetAccountCheckedCmbList(CMB_CUST, _CONN, Enumerations.ACCOUNTTYPES.DEBTORS, "")
            _CTRLBIND.SetCityCheckedComboList(CMB_CITY, _CONN)
            _CTRLBIND.SetStateCheckedComboList(CMB_STATE, _CONN, False)
            ini = New IO.FileInfo(iniPath)
            ' The file is not read here; only its existence and a size over 50 bytes are checked.
            If ini.Exists AndAlso ini.Length > 50 Then
                ' Offline, setup fails without a message, and xShow closes the form.
                If Not CheckForInternetConnection() Then
                    Exit Function
                End If
            Else
                XtraMessageBox.Show("Invalid api.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            ' STATUS is column 7, ahead of the hidden TRNASID (8) and SNDTOID (9) columns.
            With _fcols

                .SRNO = 0
                .SEL = 1
                .REJCT = 2
                .SENDTO = 3
                .CITY = 4
                .MOBNO = 5
                .MSG = 6
                .STATUS = 7
                .TRNASID = 8
                .SNDTOID = 9

            End With

            With FLX

                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 10
                .Cols.Fixed = 1

                .Cols.Item(_fcols.SRNO).Caption = "SRNO"
                .Cols.Item(_fcols.SEL).Caption = "SELECT"
                .Cols.Item(_fcols.REJCT).Caption = "CANCEL"
                .Cols.Item(_fcols.SENDTO).Caption = "SEND TO"
                .Cols.Item(_fcols.CITY).Caption = "CITY"
                .Cols.Item(_fcols.MOBNO).Caption = "MOBILE"
                .Cols.Item(_fcols.MSG).Caption = "MESSAGE"
                .Cols.Item(_fcols.STATUS).Caption = "STATUS"
                .Cols.Item(_fcols.TRNASID).Caption = "TRNASID"
                .Cols.Item(_fcols.SNDTOID).Caption = "SNDTOID"

                .Cols.Item(_fcols.TRNASID).Visible = False
                .Cols.Item(_fcols.SNDTOID).Visible = False

                .Cols.Item(_fcols.SRNO).Width = 50
                .Cols.Item(_fcols.SEL).Width = 70
                .Cols.Item(_fcols.REJCT).Width = 75
                .Cols.Item(_fcols.SENDTO).Width = 200
                .Cols.Item(_fcols.CITY).Width = 150
                .Cols.Item(_fcols.MOBNO).Width = 150
                ' A placeholder width; the real MSG width is computed below from the other
                ' columns.
                .Cols.Item(_fcols.MSG).Width = 0
                .Cols.Item(_fcols.STATUS).Width = 100

                ' The header-row check boxes act as select-all toggles, which FLX_AfterEdit
                ' handles.
                .SetCellCheck(0, _fcols.SEL, CheckEnum.Unchecked)
                .SetCellCheck(0, _fcols.REJCT, CheckEnum.Unchecked)
                .Cols(_fcols.MOBNO).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                .Cols(_fcols.STATUS).StyleNew.ForeColor = Drawing.Color.Red
                .Cols(_fcols.STATUS).StyleNew.Font = New Font(Me.Font.FontFamily, 9, FontStyle.Bold)
                .Cols(_fcols.STATUS).StyleNew.TextAlign = TextAlignEnum.CenterCenter

                ' Adds up the visible widths except MSG: 50+70+75+200+150+150+100 = 795, so MSG
                ' gets the grid width minus 815.
                For I As Int32 = 0 To .Cols.Count - 1
                    If .Cols(I).Visible Then
                        If I <> _fcols.MSG Then
                            fdsTWdth = fdsTWdth + .Cols.Item(I).Width
                        End If
                    End If
                Next

                .Cols.Item(_fcols.MSG).Width = .Width - fdsTWdth - 20

            End With

            _Services.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)

            SetGrdCols = True

        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdCols]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ini = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns True if a fixed web address can be opened and False on any exception; the call
    ''' blocks the UI thread until it answers or fails.
    ''' </summary>
    Shared Function CheckForInternetConnection() As Boolean
        Try
            Using client = New WebClient()
                Using stream = client.OpenRead("http://www.google.com")
                    Return True
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Closing the form closes the shared connection through CloseMe.
    ''' </summary>
    Private Sub xtraSMS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_LOAD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_LOAD.Click
        ' Index 0 loads bill messages and index 1 builds payment messages; any other index does
        ' nothing.
        Select Case RB_SMSTYPE.SelectedIndex
            Case 0
                LoadBillSMSData()
            Case 1
                LoadPaymentSMSData()
        End Select
    End Sub

    ''' <summary>
    ''' Shows the character count and turns it red above 160 characters, so 161 is red; the count is
    ''' only shown and does not limit sending.
    ''' </summary>
    Private Sub MEMEDIT_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MEMEDIT.EditValueChanged
        BTN_UPDATEMSG.Enabled = MEMEDIT.Text.Trim.Length > 0
        LBL_MSG_LENGTH.Text = MEMEDIT.Text.Length.ToString & " Chrs."
        If MEMEDIT.Text.Length > 160 Then
            LBL_MSG_LENGTH.ForeColor = Drawing.Color.Red
        Else
            LBL_MSG_LENGTH.ForeColor = Drawing.Color.Black
        End If
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks the SEL column when pCancel is False and the REJCT column when it is True, stopping
    ''' at the first checked row; a grid with only its header row gives False.
    ''' </summary>
    Private Function IsItemSelected(ByVal pCancel As Boolean) As Boolean
        IsItemSelected = False
        Try
            With FLX
                For I As Integer = 1 To .Rows.Count - 1
                    If Not pCancel Then
                        If .GetCellCheck(I, _fcols.SEL) = CheckEnum.Checked Then
                            IsItemSelected = True
                            Exit For
                        End If
                    Else
                        If .GetCellCheck(I, _fcols.REJCT) = CheckEnum.Checked Then
                            IsItemSelected = True
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsItemSelected]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Counts checked rows in one column; BTN_OK and CancelSMS use the count as the progress-bar
    ''' maximum.
    ''' </summary>
    Private Function SelectedMessages(Optional ByVal Cancel As Boolean = False) As Int32
        SelectedMessages = 0
        Try
            With FLX
                For I As Int32 = 1 To .Rows.Count - 1
                    If Cancel Then
                        If .GetCellCheck(I, _fcols.REJCT) = CheckEnum.Checked Then
                            SelectedMessages = SelectedMessages + 1
                        End If
                    Else
                        If .GetCellCheck(I, _fcols.SEL) = CheckEnum.Checked Then
                            SelectedMessages = SelectedMessages + 1
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SelectedMessages]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' A header-row check applies to its whole column through SelectColAll. Editing a mobile number
    ''' with a value above 0 copies it to every row for the same account, saves it, and checks the
    ''' row for sending unless it is marked to cancel. Both buttons are then re-evaluated.
    ''' </summary>
    Private Sub FLX_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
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
                Case _fcols.REJCT
                    If e.Row = 0 Then
                        If .GetCellCheck(0, e.Col) = CheckEnum.Checked Then
                            SelectColAll(True, True)
                        Else
                            SelectColAll(False, True)
                        End If
                    End If
                Case _fcols.MOBNO
                    If Val(.GetDataDisplay(e.Row, _fcols.MOBNO)) > 0 Then
                        ' The grid rows are updated before the database call, so they show the new
                        ' number even if UpdateMobile reports failure.
                        SetMobileNo(CInt(.GetDataDisplay(e.Row, _fcols.SNDTOID)), .GetDataDisplay(e.Row, _fcols.MOBNO))
                        If _Messaging.UpdateMobile(.GetDataDisplay(e.Row, e.Col), CInt(.GetDataDisplay(e.Row, _fcols.SNDTOID)), _CONN) Then
                            If .GetCellCheck(e.Row, _fcols.REJCT) = CheckEnum.Unchecked Then
                                .SetCellCheck(e.Row, _fcols.SEL, CheckEnum.Checked)
                            End If
                        End If
                    Else
                        XtraMessageBox.Show("Mobile number not valid ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
            End Select
        End With
        BTN_OK.Enabled = IsItemSelected(False)
        BTN_CANCEL.Enabled = IsItemSelected(True)
    End Sub

    ''' <summary>
    ''' Select-all in one column skips rows already checked in the other column, so no row is ever
    ''' both sent and cancelled; clearing clears only the named column. Example: a row with CANCEL
    ''' checked stays unchecked when SELECT is toggled on for all rows.
    ''' </summary>
    Private Sub SelectColAll(ByVal pSelectAll As Boolean, ByVal pCancel As Boolean)
        Try
            With FLX
                For I As Int32 = 1 To .Rows.Count - 1
                    If pSelectAll Then
                        If Not pCancel Then
                            If .GetCellCheck(I, _fcols.REJCT) = CheckEnum.Checked Then
                                .SetCellCheck(I, _fcols.SEL, CheckEnum.Unchecked)
                            Else
                                .SetCellCheck(I, _fcols.SEL, CheckEnum.Checked)
                            End If
                        Else
                            If .GetCellCheck(I, _fcols.SEL) = CheckEnum.Checked Then
                                .SetCellCheck(I, _fcols.REJCT, CheckEnum.Unchecked)
                            Else
                                .SetCellCheck(I, _fcols.REJCT, CheckEnum.Checked)
                            End If
                        End If
                    Else
                        If Not pCancel Then
                            .SetCellCheck(I, _fcols.SEL, CheckEnum.Unchecked)
                        Else
                            .SetCellCheck(I, _fcols.REJCT, CheckEnum.Unchecked)
                        End If
                    End If
                Next
            End With
            BTN_OK.Enabled = IsItemSelected(False)
            BTN_CANCEL.Enabled = IsItemSelected(True)
        Catch ex As Exception
            XtraMessageBox.Show("[SelectColAll]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the current row's message into MEMEDIT when the row changes, and always when the new
    ''' row is row 1; moving between columns on any other row leaves the editor alone. A failure
    ''' clears the editor.
    ''' </summary>
    Private Sub FLX_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles FLX.AfterRowColChange
        Try
            If e.NewRange.r1 = 1 Then
                MEMEDIT.Text = FLX.GetDataDisplay(e.NewRange.r1, _fcols.MSG)
            Else
                If e.NewRange.r1 <> e.OldRange.r1 Then
                    MEMEDIT.Text = FLX.GetDataDisplay(e.NewRange.r1, _fcols.MSG)
                End If
            End If
        Catch ex As Exception
            MEMEDIT.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Only the SELECT, CANCEL and MOBILE columns can be edited. On a data row SELECT cannot be
    ''' toggled while CANCEL is checked, or the reverse, which keeps the two boxes mutually
    ''' exclusive; header-row toggles are never cancelled.
    ''' </summary>
    Private Sub FLX_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.BeforeEdit
        With FLX
            Select Case e.Col
                Case _fcols.SEL
                    If e.Row <> 0 Then
                        If .GetCellCheck(e.Row, _fcols.REJCT) = CheckEnum.Checked Then
                            e.Cancel = True
                        End If
                    End If
                Case _fcols.REJCT
                    If e.Row <> 0 Then
                        If .GetCellCheck(e.Row, _fcols.SEL) = CheckEnum.Checked Then
                            e.Cancel = True
                        End If
                    End If
                ' No condition, so mobile cells stay editable.
                Case _fcols.MOBNO

                Case Else
                    e.Cancel = True
            End Select
        End With
    End Sub

    ''' <summary>
    ''' After a confirmation that defaults to No, locks the buttons and sends each checked row in
    ''' grid order, with a new SMS object per row that the Using block disposes. A successful send
    ''' unchecks the row and records "1"; a failure records "0" and leaves the row checked, so
    ''' pressing Send again retries only the failures.
    ''' </summary>
    Private Sub BTN_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_OK.Click
        Dim sresp As SMS.SMSStatus
        If XtraMessageBox.Show("Are you sure you want to send SMS?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

            With FLX

                PBAR.Properties.Maximum = SelectedMessages(False)
                PBAR.EditValue = 0

                BTN_LOAD.Enabled = False
                BTN_CANCEL.Enabled = False
                BTN_OK.Enabled = False
                BTN_UPDATEMSG.Visible = False
                Me.Refresh()
                PBAR.Focus()

                For I As Int32 = 1 To .Rows.Count - 1
                    If .GetCellCheck(I, _fcols.SEL) = CheckEnum.Checked Then
                        .Row = I
                        .Item(I, _fcols.STATUS) = "Sending..."
                        Application.DoEvents()
                        Using objSMS As New SMS
                            ' Sends the displayed mobile and message text, including any edit
                            ' applied with BTN_UPDATEMSG.
                            sresp = objSMS.SendSMS(.GetDataDisplay(I, _fcols.MOBNO), .GetDataDisplay(I, _fcols.MSG), _companyid, _CONN, "")
                            If sresp = SMS.SMSStatus.SMSSEND Then
                                .SetCellCheck(I, _fcols.SEL, CheckEnum.Unchecked)
                                ' Val of the hidden id gives 0 for payment rows and for an empty
                                ' cell.
                                _Messaging.UpdateMsgStatus("1", CInt(Val(.GetDataDisplay(I, _fcols.TRNASID))), _CONN)
                                .Item(I, _fcols.STATUS) = "OK"
                            Else
                                _Messaging.UpdateMsgStatus("0", CInt(Val(.GetDataDisplay(I, _fcols.TRNASID))), _CONN)
                                .Item(I, _fcols.STATUS) = "ERROR"
                            End If
                        End Using
                        PBAR.EditValue += 1
                        Application.DoEvents()
                    End If
                Next

                PBAR.EditValue = 0

                BTN_LOAD.Enabled = True
                BTN_OK.Enabled = IsItemSelected(False)
                BTN_CANCEL.Enabled = IsItemSelected(True)
                BTN_UPDATEMSG.Visible = True

                Me.Refresh()

            End With

        End If
    End Sub

    ''' <summary>
    ''' Writes the trimmed editor text into the current row's message; the change exists only in the
    ''' grid and is what BTN_OK sends. Blank text is ignored.
    ''' </summary>
    Private Sub BTN_UPDATEMSG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_UPDATEMSG.Click
        If MEMEDIT.Text.Trim.Length > 0 Then
            FLX.Item(FLX.Row, _fcols.MSG) = MEMEDIT.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Every row whose hidden account id equals pid gets the number; Val makes "12" match 12.
    ''' </summary>
    Private Sub SetMobileNo(ByVal pid As Integer, ByVal pMobile As String)
        Try
            With FLX
                For I As Int32 = 1 To .Rows.Count - 1
                    If Val(.GetDataDisplay(I, _fcols.SNDTOID)) = pid Then
                        .Item(I, _fcols.MOBNO) = pMobile
                    End If
                Next
            End With
        Catch ex As Exception
            MessageBox.Show("[SetMobileNo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' F5 loads, F8 sends and F9 closes, but only when neither Ctrl nor Alt is held.
    ''' </summary>
    Private Sub xtraSMS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Not e.Control And Not e.Alt And e.KeyCode = Keys.F5 Then
            BTN_LOAD.PerformClick()
        End If
        If Not e.Control And Not e.Alt And e.KeyCode = Keys.F8 Then
            BTN_OK.PerformClick()
        End If
        If Not e.Control And Not e.Alt And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, deletes the rows marked to cancel and then reloads the bill list,
    ''' whichever SMS type is selected.
    ''' </summary>
    Private Sub BTN_CANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CANCEL.Click
        If XtraMessageBox.Show("Do you want to clear the Message?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            If CancelSMS() Then
                XtraMessageBox.Show("Message cancel process completed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                LoadBillSMSData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the sms row for each CANCEL-checked grid row, committing each delete separately. The
    ''' first failed delete returns False at once, and the deletes before it stay committed.
    ''' </summary>
    Private Function CancelSMS() As Boolean
        CancelSMS = False
        Dim strSQL As String = ""
        Try
            PBAR.EditValue = 0

            PBAR.Properties.Maximum = SelectedMessages(True)

            With FLX
                For I As Int32 = 1 To .Rows.Count - 1
                    If .GetCellCheck(I, _fcols.REJCT) = CheckEnum.Checked Then
                        strSQL = "delete from sms " & _
                                 "where trnasid=" & .GetDataDisplay(I, _fcols.TRNASID) & ";commit;"
                        If Not _Services.ExecuteQuery(strSQL, True, _CONN) Then
                            Exit Function
                        End If
                    End If
                    PBAR.EditValue += 1
                    Application.DoEvents()
                Next
            End With
            CancelSMS = True
        Catch ex As Exception
            MessageBox.Show("[CancelSMS]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' The date range is enabled only for payment mode (index 1), the only loader that filters by
    ''' date.
    ''' </summary>
    Private Sub RB_SMSTYPE_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_SMSTYPE.SelectedIndexChanged
        LabelControl1.Enabled = RB_SMSTYPE.SelectedIndex = 1
        TXT_FROM_DT.Enabled = LabelControl1.Enabled
        LabelControl7.Enabled = LabelControl1.Enabled
        TXT_TO_DT.Enabled = LabelControl1.Enabled
    End Sub

    ''' <summary>
    ''' Enter in the From date sends a Tab to move focus on; only the From date editor is wired to
    ''' this handler.
    ''' </summary>
    Private Sub TXT_DT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_FROM_DT.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

End Class
